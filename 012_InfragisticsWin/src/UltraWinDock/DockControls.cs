using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
	#region DockControlBase

	/// <summary>
	/// Base class of the controls the dock manager places on the form: it belongs to a dock
	/// manager and redraws when a pane it shows changes.
	/// </summary>
	[ToolboxItem(false)]
	public abstract class DockControlBase : UltraControlBase, IUltraControlElement
	{
		private UltraDockManager owner = null;
		private SubObjectPropChangeEventHandler subObjectPropChangeHandler = null;

		protected DockControlBase()
		{
		}

		/// <summary>The dock manager the control belongs to.</summary>
		[Browsable(false)]
		public UltraDockManager Owner
		{
			get { return this.owner; }
			set { this.owner = value; }
		}

		/// <summary>The child control that has the focus; setting it gives that control the focus.</summary>
		[Browsable(false)]
		public Control ActiveControl
		{
			get
			{
				foreach ( Control child in this.Controls )
					if ( child.ContainsFocus )
						return child;
				return null;
			}
			set
			{
				if ( value != null && value.CanFocus )
					value.Focus();
			}
		}

		/// <summary>The root of the control's element tree.</summary>
		ControlUIElementBase IUltraControlElement.MainUIElement
		{
			get { return this.ControlUIElement; }
		}

		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if ( this.subObjectPropChangeHandler == null )
					this.subObjectPropChangeHandler = new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );
				return this.subObjectPropChangeHandler;
			}
		}

		/// <summary>A pane the control shows changed: the control lays itself out again.</summary>
		protected virtual void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			if ( this.ControlUIElement != null )
				this.ControlUIElement.DirtyChildElements( true );
		}
	}

	#endregion DockControlBase

	#region PaneSizeHost

	/// <summary>A control whose size follows the size of the pane it hosts.</summary>
	internal interface PaneSizeHost
	{
		void OnAreaSizeChanged( Size size );
	}

	#endregion PaneSizeHost

	#region WindowDockingArea

	/// <summary>
	/// The control that holds the panes of one dock area on a side of the form (or in a floating
	/// window); its element lays the panes out with splitters between them.
	/// </summary>
	[ToolboxItem(false)]
	public class WindowDockingArea : DockControlBase, PaneSizeHost
	{
		private WindowDockingAreaUIElement element = null;
		private DockAreaPane dockAreaPane = null;

		public WindowDockingArea()
		{
		}

		/// <summary>The dock area the control shows.</summary>
		[Browsable(false)]
		public DockAreaPane DockAreaPane
		{
			get { return this.dockAreaPane; }
			set
			{
				if ( this.dockAreaPane == value )
					return;
				if ( this.dockAreaPane != null )
					this.dockAreaPane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.dockAreaPane = value;
				if ( this.dockAreaPane != null )
				{
					this.dockAreaPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					this.Dock = DockStyleOf( this.dockAreaPane.DockedLocation );
				}
			}
		}

		/// <summary>The dock area the control shows.</summary>
		[Browsable(false)]
		public DockAreaPane Pane
		{
			get { return this.dockAreaPane; }
		}

		protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				if ( this.element == null && this.Owner != null )
					this.element = new WindowDockingAreaUIElement( this, this.Owner );
				return this.element;
			}
		}

		private static DockStyle DockStyleOf( DockedLocation location )
		{
			switch ( location )
			{
				case DockedLocation.DockedLeft: return DockStyle.Left;
				case DockedLocation.DockedRight: return DockStyle.Right;
				case DockedLocation.DockedTop: return DockStyle.Top;
				case DockedLocation.DockedBottom: return DockStyle.Bottom;
				default: return DockStyle.Fill;
			}
		}

		/// <summary>The dock area took a new size: the control takes it too, across its docked side.</summary>
		void PaneSizeHost.OnAreaSizeChanged( Size size )
		{
			if ( this.Dock == DockStyle.Left || this.Dock == DockStyle.Right )
				this.Width = size.Width;
			else if ( this.Dock == DockStyle.Top || this.Dock == DockStyle.Bottom )
				this.Height = size.Height;
			else
				this.Size = size;
		}

		protected override void OnLayout( LayoutEventArgs levent )
		{
			if ( this.ControlUIElement != null )
			{
				this.ControlUIElement.Rect = this.ClientRectangle;
				this.ControlUIElement.VerifyChildElements( true );
			}
			base.OnLayout( levent );
		}
	}

	#endregion WindowDockingArea

	#region FloatingWindowContainer

	/// <summary>The window a floating dock area is shown in.</summary>
	public class FloatingWindowContainer : Form, IUltraControlElement
	{
		public FloatingWindowContainer()
		{
			this.FormBorderStyle = FormBorderStyle.SizableToolWindow;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.Manual;
		}

		/// <summary>The docking area the window holds.</summary>
		public WindowDockingArea DockingArea
		{
			get
			{
				foreach ( Control child in this.Controls )
					if ( child is WindowDockingArea )
						return (WindowDockingArea)child;
				return null;
			}
		}

		/// <summary>The window draws no elements of its own.</summary>
		ControlUIElementBase IUltraControlElement.MainUIElement
		{
			get { return null; }
		}

		/// <summary>The dock area the window shows.</summary>
		public DockAreaPane DockAreaPane
		{
			get { return this.DockingArea == null ? null : this.DockingArea.DockAreaPane; }
		}

		/// <summary>Shows the dock area's caption and redraws.</summary>
		public void RefreshWindow()
		{
			if ( this.DockAreaPane != null )
				this.Text = this.DockAreaPane.Text;
			this.Invalidate( true );
		}

		/// <summary>Puts the window where the dock area floats, at the dock area's size.</summary>
		public void ResetFloatingWindowLocation( DockAreaPane pane )
		{
			this.Bounds = new Rectangle( pane.FloatingLocation, pane.Size );
		}
	}

	/// <summary>The floating window the dock manager creates by default.</summary>
	public class DefaultFloatingWindowContainer : FloatingWindowContainer
	{
		public DefaultFloatingWindowContainer()
		{
		}
	}

	#endregion FloatingWindowContainer
}
