using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
	#region UnpinnedTabArea

	/// <summary>
	/// The strip along a side of the form that shows a tab for each unpinned pane of that side.
	/// </summary>
	[ToolboxItem(false)]
	public class UnpinnedTabArea : DockControlBase
	{
		private readonly ArrayList tabGroups = new ArrayList();

		public UnpinnedTabArea()
		{
			this.Visible = false;
		}

		/// <summary>The groups of tabs, one for each group of unpinned panes.</summary>
		public IList TabGroups
		{
			get { return this.tabGroups; }
		}

		/// <summary>Adds a tab for the unpinned pane.</summary>
		internal void AddControlPaneAtNewLocation( DockableControlPane pane )
		{
			UnpinnedTabInfo group = new UnpinnedTabInfo();
			group.Tabs.Add( pane.Tab );
			this.tabGroups.Add( group );
			this.DirtyUnpinnedTabs();
		}

		/// <summary>Moves the pane into this area (as the pane is unpinned).</summary>
		internal void AddUnpinnedPane( DockableControlPane pane )
		{
			if ( this.FindGroup( pane ) == null )
				this.AddControlPaneAtNewLocation( pane );
		}

		/// <summary>Takes the pane out of this area (as the pane is pinned again).</summary>
		internal void RemoveUnpinnedPane( DockableControlPane pane )
		{
			UnpinnedTabInfo group = this.FindGroup( pane );
			if ( group == null )
				return;
			group.Tabs.Remove( pane.Tab );
			if ( group.Tabs.Count == 0 )
				this.tabGroups.Remove( group );
			this.DirtyUnpinnedTabs();
		}

		private UnpinnedTabInfo FindGroup( DockableControlPane pane )
		{
			foreach ( UnpinnedTabInfo group in this.tabGroups )
				if ( group.Tabs.Contains( pane.Tab ) )
					return group;
			return null;
		}

		/// <summary>The tabs changed: the area is shown while it holds any and redraws.</summary>
		internal void DirtyUnpinnedTabs()
		{
			this.Visible = this.tabGroups.Count > 0 && ( this.Owner == null || this.Owner.Visible );
			this.Invalidate();
		}

		/// <summary>The dock manager was shown or hidden.</summary>
		internal void OnManagerVisibleChanged()
		{
			this.DirtyUnpinnedTabs();
		}
	}

	#endregion UnpinnedTabArea

	#region AutoHideControl

	/// <summary>
	/// The control an unpinned pane flies out in, over the form, from its side's unpinned tab area.
	/// </summary>
	[ToolboxItem(false)]
	public class AutoHideControl : DockControlBase
	{
		private DockableControlPane flyoutPane = null;

		public AutoHideControl()
		{
			this.Visible = false;
		}

		/// <summary>The pane shown, or null.</summary>
		[Browsable(false)]
		public DockableControlPane FlyoutPane
		{
			get { return this.flyoutPane; }
		}

		/// <summary>Whether the pane is the one shown.</summary>
		internal bool IsFlyoutPane( DockableControlPane pane )
		{
			return pane != null && pane == this.flyoutPane;
		}

		/// <summary>Shows the pane, flying out from its side's tab area.</summary>
		internal void ShowFlyout( DockableControlPane pane, UnpinnedTabArea tabArea, bool animate, DefaultableBoolean autoDismiss )
		{
			this.flyoutPane = pane;
			this.Dock = tabArea == null ? DockStyle.Left : tabArea.Dock;
			if ( pane.Container != null )
			{
				pane.Container.Dock = DockStyle.Fill;
				pane.Container.Visible = true;
			}
			this.Visible = true;
			this.BringToFront();
		}

		/// <summary>Applies the animation setting; the flyout is shown at once here.</summary>
		internal void ApplyAnimation( bool animate )
		{
		}

		/// <summary>Hides the pane shown.</summary>
		internal void HideFlyout( bool slide, bool fireEvent )
		{
			this.flyoutPane = null;
			this.Visible = false;
		}

		/// <summary>Hides the pane shown.</summary>
		internal void Close( bool slide )
		{
			this.HideFlyout( slide, true );
		}

		/// <summary>Lays the shown pane out again.</summary>
		internal void InvalidateLayout()
		{
			this.PerformLayout();
			this.Invalidate();
		}
	}

	#endregion AutoHideControl

	#region DockableControlPanesCollection

	/// <summary>The panes of a dock manager that hold controls.</summary>
	public class DockableControlPanesCollection : SubObjectsCollectionBase
	{
		private UltraDockManager owner = null;

		public DockableControlPanesCollection()
		{
		}

		public override bool IsReadOnly { get { return false; } }

		public DockableControlPane this[int index]
		{
			get { return (DockableControlPane)this.GetItem( index ); }
		}

		internal void InitializeOwner( UltraDockManager owner )
		{
			this.owner = owner;
		}

		/// <summary>Binds the collection to its (initialized) dock manager.</summary>
		internal void InitFromOwner( UltraDockManager owner )
		{
			this.owner = owner;
		}

		public int Add( DockableControlPane pane )
		{
			return this.InternalAdd( pane );
		}

		public void Remove( DockableControlPane pane )
		{
			this.InternalRemove( pane );
		}

		public void Clear()
		{
			this.InternalClear();
		}

		public new DockableControlPaneEnumerator GetEnumerator()
		{
			return new DockableControlPaneEnumerator( this );
		}
	}

	/// <summary>Enumerates the panes of a <see cref="DockableControlPanesCollection"/>.</summary>
	public class DockableControlPaneEnumerator : DisposableObjectEnumeratorBase
	{
		public DockableControlPaneEnumerator( DockableControlPanesCollection collection ) : base( collection )
		{
		}

		public new DockableControlPane Current
		{
			get { return (DockableControlPane)base.Current; }
		}
	}

	#endregion DockableControlPanesCollection
}
