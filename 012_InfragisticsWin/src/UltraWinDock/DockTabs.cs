using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinTabs;

namespace Infragistics.Win.UltraWinDock
{
	#region DockTabItem

	/// <summary>The tab of a pane in a tabbed group or an unpinned tab area.</summary>
	public class DockTabItem : TabItemBase
	{
		private readonly DockablePaneBase pane;

		public DockTabItem( DockablePaneBase pane, bool isDockedTab )
		{
			this.pane = pane;
		}

		public DockablePaneBase Pane { get { return this.pane; } }

		/// <summary>The tabs the tab belongs to: those of the pane's group.</summary>
		public DockTabInfo TabInfo
		{
			get
			{
				DockableGroupPane group = this.pane.Parent;
				return group == null ? null : group.TabInfo;
			}
		}

		private string text = null;

		/// <summary>The text on the tab; the pane's text unless set.</summary>
		public new string Text
		{
			get { return this.text ?? this.pane.Text; }
			set { this.text = value; }
		}

		public string ToolTip { get; set; }

		public bool Disposed { get { return this.pane.Disposed; } }
	}

	#endregion DockTabItem

	#region DockTabInfo

	/// <summary>The tabs of a tabbed group: one for each of its visible panes, and the selected one.</summary>
	public class DockTabInfo
	{
		private readonly DockableGroupPane group;
		private readonly ArrayList tabs = new ArrayList();
		private readonly TabSettings settings = new TabSettings();

		public DockTabInfo( DockableGroupPane group )
		{
			this.group = group;
		}

		/// <summary>The tabs, one for each visible pane of the group, in the group's order.</summary>
		public IList Tabs
		{
			get
			{
				this.tabs.Clear();
				foreach ( DockablePaneBase pane in this.group.Panes )
					if ( pane.IsVisible )
						this.tabs.Add( pane.Tab );
				return this.tabs;
			}
		}

		public TabItemBase SelectedTab { get; set; }

		public TabSettings Settings { get { return this.settings; } }

		/// <summary>The control the tabs are shown on.</summary>
		public Control AssociatedControl { get; set; }

		/// <summary>The space the tabs have.</summary>
		public Size AvailableSize { get; set; }

		/// <summary>The tab of the pane, or null if the pane is not one of the group's.</summary>
		public TabItemBase TabFromPane( DockablePaneBase pane )
		{
			return pane != null && pane.Parent == this.group ? pane.Tab : null;
		}

		/// <summary>The size of one row of tabs.</summary>
		public Size GetRequiredSize()
		{
			Control control = this.AssociatedControl;
			Font font = control != null ? control.Font : Control.DefaultFont;
			return new Size( this.AvailableSize.Width, font.Height + 8 );
		}

		/// <summary>Orders the group's panes as the comparer orders them.</summary>
		public void Sort( IComparer comparer )
		{
			ArrayList list = new ArrayList( this.Tabs );
			list.Sort( comparer );
			this.tabs.Clear();
			this.tabs.AddRange( list );
		}
	}

	/// <summary>The tabs of one group of unpinned panes in an unpinned tab area.</summary>
	public class UnpinnedTabInfo
	{
		private readonly ArrayList tabs = new ArrayList();

		public IList Tabs { get { return this.tabs; } }
	}

	#endregion DockTabInfo

	#region DockEventManager

	/// <summary>Keeps which events of a dock manager are enabled and which are being raised.</summary>
	public class DockEventManager : EventManagerBase
	{
		private readonly UltraDockManager manager;

		public DockEventManager( UltraDockManager manager ) : base( Enum.GetValues( typeof( DockManagerEventIds ) ).Length + 1 )
		{
			this.manager = manager;
		}

		private static int Index( DockManagerEventIds eventId )
		{
			return Array.IndexOf( Enum.GetValues( typeof( DockManagerEventIds ) ), eventId );
		}

		public bool GetEnabled( DockManagerEventIds eventId ) { return this.IsEnabled( Index( eventId ) ); }

		public void SetEnabled( DockManagerEventIds eventId, bool enabled ) { this.SetEnabled( Index( eventId ), enabled ); }

		internal void IncrementInProgress( DockManagerEventIds eventId ) { this.IncrementInProgress( Index( eventId ) ); }

		internal void DecrementInProgress( DockManagerEventIds eventId ) { this.DecrementInProgress( Index( eventId ) ); }
	}

	#endregion DockEventManager

	#region DockDragController

	/// <summary>Keeps the state of a pane being dragged to a new place.</summary>
	internal class DockDragController
	{
		public DockDragController()
		{
		}

		public DockablePaneBase SourcePane { get; private set; }

		public DockablePaneBase DragPane { get; private set; }

		public DockableControlPane PreviousActivePane { get; set; }

		public bool IsDragPending { get; private set; }

		public bool IsDragging { get; private set; }

		/// <summary>
		/// Notes the pane under the element as the one a drag would move; no drag is carried out
		/// here, so the press goes on as a click.
		/// </summary>
		public bool StartDrag( UIElement element, MouseEventArgs e )
		{
			this.SourcePane = element.GetContext( typeof( DockablePaneBase ), true ) as DockablePaneBase;
			this.DragPane = this.SourcePane;
			this.IsDragPending = this.SourcePane != null;
			return false;
		}
	}

	#endregion DockDragController
}
