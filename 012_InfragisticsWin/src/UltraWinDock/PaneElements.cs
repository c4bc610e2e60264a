using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>
	/// Base class of the splitter bars between panes and beside docking areas; dragging one
	/// resizes the panes on either side.
	/// </summary>
	public abstract class PaneSplitterUIElementBase : SplitterUIElement
	{
		protected PaneSplitterUIElementBase( UIElement parent, bool verticalSplit ) : base( parent, verticalSplit )
		{
		}

		/// <summary>The panes the bar lies between.</summary>
		protected abstract DockablePaneBase[] Panes { get; }

		/// <summary>Whether the bar runs up and down.</summary>
		public bool IsVerticalSplitterBar
		{
			get { return this.Vertical; }
		}

		/// <summary>The dock manager of the control the bar is on.</summary>
		public UltraDockManager UltraDockManager
		{
			get
			{
				DockControlBase control = this.Control as DockControlBase;
				return control == null ? null : control.Owner;
			}
		}

		/// <summary>A double click on the bar raises the manager's DoubleClickSplitterBar.</summary>
		protected override void OnDoubleClick( bool adjustableArea )
		{
			UltraDockManager manager = this.UltraDockManager;
			if ( manager != null )
				manager.RaiseDockManagerEvent( DockManagerEventIds.DoubleClickSplitterBar, new PanesEventArgs( this.Panes ) );
		}
	}

	/// <summary>
	/// The element of the part of a pane that holds its content: for a group, the child panes
	/// (with splitter bars between them when split, or only the selected one when tabbed); for a
	/// control pane, the place of its window.
	/// </summary>
	public class PaneControlAreaUIElement : UIElement
	{
		public PaneControlAreaUIElement( UIElement parent ) : base( parent )
		{
		}

		protected override void PositionChildElements()
		{
			this.childElementsCollection = null;
			DockablePaneBase pane = this.GetContext( typeof( DockablePaneBase ), true ) as DockablePaneBase;
			DockableControlPane controlPane = pane as DockableControlPane;
			if ( null != controlPane )
			{
				// The pane's control fills the area, in the pane's window.
				if ( null != controlPane.Control && controlPane.Control.Parent == this.Control )
					controlPane.Control.Bounds = this.Rect;
				return;
			}

			DockableGroupPane group = pane as DockableGroupPane;
			if ( null == group )
				return;

			Rectangle rect = this.Rect;
			bool vertical = group.ChildPaneStyle == ChildPaneStyle.VerticalSplit;
			bool split = vertical || group.ChildPaneStyle == ChildPaneStyle.HorizontalSplit;
			int splitterWidth = null == group.Manager ? 0 : group.Manager.SplitterBarWidth;
			int offset = vertical ? rect.X : rect.Y;
			DockablePaneBase previous = null;

			System.Collections.ArrayList shown = new System.Collections.ArrayList();
			foreach ( DockablePaneBase child in group.Panes )
				if ( child.IsVisible && !child.IsUnpinned && ( split || child == group.SelectedTabPane ) )
					shown.Add( child );

			foreach ( DockablePaneBase child in shown )
			{
				if ( split && null != previous && splitterWidth > 0 )
				{
					PaneSplitterUIElement splitter = new PaneSplitterUIElement( this, vertical, previous, child );
					splitter.Rect = vertical ? new Rectangle( offset, rect.Y, splitterWidth, rect.Height )
						: new Rectangle( rect.X, offset, rect.Width, splitterWidth );
					this.ChildElements.Add( splitter );
					offset += splitterWidth;
				}

				Rectangle childRect = rect;
				if ( split )
				{
					// The last pane takes what is left.
					Size display = child.DisplaySize;
					bool last = child == shown[ shown.Count - 1 ];
					childRect = vertical ? new Rectangle( offset, rect.Y, last ? rect.Right - offset : Math.Min( display.Width, rect.Right - offset ), rect.Height )
						: new Rectangle( rect.X, offset, rect.Width, last ? rect.Bottom - offset : Math.Min( display.Height, rect.Bottom - offset ) );
					offset += vertical ? childRect.Width : childRect.Height;
				}

				UIElement element;
				if ( child is DockableControlPane )
					element = new DockableWindowPlaceholderUIElement( (DockableControlPane)child, this );
				else
				{
					PaneUIElement paneElement = new PaneUIElement( this );
					paneElement.SetPane( child );
					element = paneElement;
				}
				element.Rect = childRect;
				this.ChildElements.Add( element );
				previous = child;
			}
		}

		protected override bool DrawsBackColor
		{
			get { return false; }
		}
	}

	/// <summary>The element of a pane's caption: its image and text.</summary>
	public class PaneCaptionUIElement : UIElement
	{
		private ImageAndTextUIElement imageAndTextElement = null;

		public PaneCaptionUIElement( UIElement parent ) : base( parent )
		{
		}

		public ImageAndTextUIElement ImageAndTextElement
		{
			get
			{
				if ( this.imageAndTextElement == null || this.imageAndTextElement.Disposed )
					this.imageAndTextElement = new ImageAndTextUIElement( this );
				return this.imageAndTextElement;
			}
		}

		protected override void PositionChildElements()
		{
			this.childElementsCollection = null;
			this.ImageAndTextElement.Rect = this.RectInsideBorders;
			this.ChildElements.Add( this.ImageAndTextElement );
		}
	}
}
