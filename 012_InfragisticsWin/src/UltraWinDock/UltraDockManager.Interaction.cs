namespace Infragistics.Win.UltraWinDock
{
	using System;
	using System.Collections;
	using System.Diagnostics;
	using System.Drawing;
	using System.Windows.Forms;
	using System.Drawing.Design;
	using System.Runtime.InteropServices;
	using System.Runtime.Serialization;
	using System.ComponentModel;
	using System.ComponentModel.Design.Serialization;
	using System.Security.Permissions;
	using Infragistics.Shared;
	using Infragistics.Win;
	using Infragistics.Win.UltraWinTabs;
	using System.Collections.Generic;
	using Infragistics.Win.UltraWinDock.Design;
    using System.Text;
    using System.ComponentModel.Design;


	#region UltraDockManager

	public partial class UltraDockManager : Infragistics.Win.UltraComponentControlManagerBase, Infragistics.Shared.IUltraLicensedComponent, System.Runtime.Serialization.ISerializable, System.Runtime.Serialization.IDeserializationCallback, System.ComponentModel.ISupportInitialize, IImageListProvider
	{
		#region Events Section

		#region CancelablePaneEventHandler

		/// <summary>
		/// Event is generated when the expanded state of a pane is being changed.
		/// </summary>
		[DescriptionLocalized("LD_UltraDockManager_E_BeforeToggleDockState")]
		[CategoryLocalized("LC_Layout")]
		public event CancelablePaneEventHandler BeforeToggleDockState
		{ add { this.Events.AddHandler( UltraDockManager.beforeToggleDockStateKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.beforeToggleDockStateKey, value ); } }

		#endregion CancelablePaneEventHandler

		#region PaneEventHandler

		/// <summary>
		/// Event is generated when the expanded state of a pane is being changed.
		/// </summary>
		[DescriptionLocalized("LD_UltraDockManager_E_AfterToggleDockState")]
		[CategoryLocalized("LC_Layout")]
		public event PaneEventHandler AfterToggleDockState
		{ add { this.Events.AddHandler( UltraDockManager.afterToggleDockStateKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.afterToggleDockStateKey, value ); } }

		#endregion PaneEventHandler

		#region PaneEventHandler

		/// <summary>
		/// Occurs when the Dock Pane actually docks in its new Dock Area
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_AfterDockChange")]
		[CategoryLocalized("LC_Layout")]
		public event PaneEventHandler AfterDockChange
		{ add { this.Events.AddHandler( UltraDockManager.afterDockChangeKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.afterDockChangeKey, value ); } }

		#endregion PaneEventHandler

		#region PaneButtonEventHandler

		/// <summary>
		/// Event is generated when a pane button is clicked.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_AfterPaneButtonClick")]
		[CategoryLocalized("LC_Behavior")]
		public event PaneButtonEventHandler AfterPaneButtonClick
		{ add { this.Events.AddHandler( UltraDockManager.afterPaneButtonClickKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.afterPaneButtonClickKey, value ); } }

		#endregion PaneButtonEventHandler

		#region PanesEventHandler

		/// <summary>
		/// Occurs after a splitter between two panes has been dragged.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_AfterSplitterDrag")]
		[CategoryLocalized("LC_Layout")]
		public event PanesEventHandler AfterSplitterDrag
		{ add { this.Events.AddHandler( UltraDockManager.afterSplitterDragKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.afterSplitterDragKey, value ); } }

		#endregion PanesEventHandler

		#region CancelablePaneEventHandler

		/// <summary>
		/// Event is generated just before an attempt is made to change a pane's parent DockArea/DockablePane.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_BeforeDockChangeStart")]
		[CategoryLocalized("LC_Layout")]
		public event CancelablePaneEventHandler BeforeDockChangeStart
		{ add { this.Events.AddHandler( UltraDockManager.beforeDockChangeStartKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.beforeDockChangeStartKey, value ); } }

		#endregion CancelablePaneEventHandler

		#region BeforeDockChangeEventHandler

		/// <summary>
		/// Event is generated after the DockManager has completed its calculations for the Pane's new position (ProposedDockArea) but before the pane actually moves there.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_BeforeDockChange")]
		[CategoryLocalized("LC_Layout")]
		public event BeforeDockChangeEventHandler BeforeDockChange
		{ add { this.Events.AddHandler( UltraDockManager.beforeDockChangeKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.beforeDockChangeKey, value ); } }

		#endregion BeforeDockChangeEventHandler

		#region CancelablePaneButtonEventHandler

		/// <summary>
		/// Event is generated just before a pane button is clicked.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_BeforePaneButtonClick")]
		[CategoryLocalized("LC_Action")]
		public event CancelablePaneButtonEventHandler BeforePaneButtonClick
		{ add { this.Events.AddHandler( UltraDockManager.beforePaneButtonClickKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.beforePaneButtonClickKey, value ); } }

		#endregion CancelablePaneButtonEventHandler

		#region CancelablePanesEventHandler

		/// <summary>
		/// Event is generated when a splitter between two panes is about to be dragged.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_BeforeSplitterDrag")]
		[CategoryLocalized("LC_Layout")]
		public event CancelablePanesEventHandler BeforeSplitterDrag
		{ add { this.Events.AddHandler( UltraDockManager.beforeSplitterDragKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.beforeSplitterDragKey, value ); } }

		#endregion CancelablePanesEventHandler

		#region PanesEventHandler

		/// <summary>
		/// Event is generated when the splitter between two docked panes is double-clicked.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_DoubleClickSplitterBar")]
		[CategoryLocalized("LC_Action")]
		public event PanesEventHandler DoubleClickSplitterBar
		{ add { this.Events.AddHandler( UltraDockManager.doubleClickSplitterBarKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.doubleClickSplitterBarKey, value ); } }

		#endregion PanesEventHandler

		#region InitializePaneEventHandler

		/// <summary>
		/// Event is generated after the UltraDockManager has created and initialized a pane.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_InitializePane")]
		[CategoryLocalized("LC_Behavior")]
		public event InitializePaneEventHandler InitializePane
		{ add { this.Events.AddHandler( UltraDockManager.initializePaneKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.initializePaneKey, value ); } }

		#endregion InitializePaneEventHandler

		#region ControlPaneEventHandler

		/// <summary>
		/// Occurs when a pane becomes the active pane.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_PaneActivate")]
		[CategoryLocalized("LC_Focus")]
		public event ControlPaneEventHandler PaneActivate
		{ add { this.Events.AddHandler( UltraDockManager.paneActivateKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.paneActivateKey, value ); } }

		#endregion ControlPaneEventHandler

		#region ControlPaneEventHandler

		/// <summary>
		/// Occurs when a pane is no longer the active pane.
		/// </summary>
		[DescriptionLocalized("LD_MenuItemInfo_E_PaneDeactivate")]
		[CategoryLocalized("LC_Focus")]
		public event ControlPaneEventHandler PaneDeactivate
		{ add { this.Events.AddHandler( UltraDockManager.paneDeactivateKey, value ); }remove { this.Events.RemoveHandler( UltraDockManager.paneDeactivateKey, value ); } }

		#endregion ControlPaneEventHandler

		#endregion Events Section

		#region RefreshFloatingWindows2

		private void RefreshFloatingWindows2( )
		{
			this.BeginUpdate( );

			foreach ( FloatingWindowContainer floatingWindow in this.FloatingWindows )
			{
				// Disabling and re-enabling each floating window makes it refresh its enabled
				// state against its owner. BeginUpdate/EndUpdate around the loop hold back
				// repainting until every window has toggled.
				floatingWindow.Enabled = false;
				floatingWindow.Enabled = true;
			}

			this.EndUpdate( );
		}
		#endregion //RefreshFloatingWindows2

		#region OnHostFormEvent

		private void OnHostFormEvent( object sender, System.EventArgs e )
		{
			Form form = sender as Form;
			// Only modal forms, or senders that are not forms at all, get past this check.
			// Modeless host form events are ignored.
			if ( form != null && !form.Modal )
				return;
			
			if ( null != this.HostControl && !this.HostControl.Disposing && !this.HostControl.IsDisposed )
				this.HostControl.BeginInvoke( new System.Windows.Forms.MethodInvoker( this.RefreshFloatingWindows2 ) );

		}
		#endregion //OnHostFormEvent
		
		#region FormDeactivateHandler

		private EventHandler FormDeactivateHandler
		{
			get
			{
				// The delegate is created once and cached, so the same instance can later be
				// passed to an event's remove accessor and actually unhook.
				if ( this.activePaneChangedHandler == null )
					this.activePaneChangedHandler = new EventHandler(this.OnFormDeactivated);

				return this.activePaneChangedHandler;
			}
		}
		#endregion //FormDeactivateHandler	
    
		#region FormActivateHandler

		private EventHandler FormActivateHandler
		{
			get
			{
				// The delegate is cached so that later attach and detach calls use the same
				// instance.
				if ( this.dockAreaChangedHandler == null )
					this.dockAreaChangedHandler = new EventHandler(this.OnFormActivated);

				return this.dockAreaChangedHandler;
			}
		}
		#endregion //FormActivateHandler	

		#region FindNextFocusableControl
		static private Control FindNextFocusableControl(Control control)
		{
			// Starts at the first control after the container in tab order. Each later step
			// continues from the found control's parent.
			Control nextCtl = control.GetNextControl(control, true);

			for (;
				nextCtl != null;
				nextCtl = nextCtl.Parent.GetNextControl(nextCtl, true))
			{
				// Stops at the first selectable tab stop. It also stops at a control with no
				// parent, since the next step would have no parent to call GetNextControl on.
				if (nextCtl.CanSelect && nextCtl.TabStop || nextCtl.Parent == null)
					break;
			}

			if (nextCtl != null)
			{
				// The candidate is accepted only if it is the container itself or one of its
				// descendants. Otherwise null is returned, so focus never leaves the pane.
				for (Control control1 = nextCtl; control1 != null; control1 = control1.Parent)
				{
					if (control1 == control)
						return nextCtl;
				}
			}

			return null;
		}
		#endregion //FindNextFocusableControl	

		#region ActivatePaneControl

		internal bool ActivatePaneControl( DockableControlPane pane, bool bActivateForm )
		{
			// A pane with no control has nothing to activate or focus.
			if (pane.Control == null)
				return false;

			// If the pane is already active just return
			if ( false == bActivateForm && pane.IsActive)
				return true; 

			// At design time no focus is moved. The pane's control only becomes the designer
			// selection.
			if (this.IsDesignMode)
			{
				// Just set the selected components
				//
				ISelectionService selectionService = this.GetService(typeof(ISelectionService)) as ISelectionService;
				selectionService.SetSelectedComponents( new Component[] { pane.Control }, SelectionTypes.Replace );
				return true;
			}

			try
			{
				// The assert allows focus and window changes when the caller lacks top-level
				// window permission. Any failure past this point makes the method return false.
				UIPermission perm = new UIPermission(UIPermissionWindow.SafeTopLevelWindows);
				perm.Assert();

				// If the pane is unpinned we need to show it from the auto hide area instead of activating it
				//
				if ( pane.IsUnpinned)
				{
					// An unpinned pane that is not already the auto-hide pane is flown out instead
					// of having tabs selected.
					if ( !this.IsAutoHidePane(pane) )
						this.ShowControlPaneAutoHide(pane, true, true);
				}
				else
				{
					// cycle through the parents of the control and mark
					// the appropriate tabs as active
					//
					DockableGroupPane parentPane = pane.Parent;
					DockablePaneBase child = pane;
					// Walks up to the root, making each level's selected tab the branch that leads
					// to this pane. Otherwise the pane could stay hidden behind a sibling tab at
					// some level.
					while (parentPane != null)
					{
						parentPane.SelectedTabPane = child;
						child = parentPane;
						parentPane = parentPane.Parent;
					}

				}

				// If the container has no focusable descendant, pane.Control receives focus
				// instead.
				Control nextControl = FindNextFocusableControl( pane.Container );
				Control control1 = null;

				// Determine the control that needs focus.  If a focusable control was found
				// in the container use that control, otherwise default to the dock pane control.
				//
				if ( nextControl != null )
					control1 = nextControl;
				else
					control1 = pane.Control;

				// Make the control the active control of the form. If a form isn't found
				// use the container control
				Form form = pane.Container.FindForm();	

				// The form's ActiveControl is set before calling Focus, so the form's focus
				// tracking agrees with the real focus.
				if (form != null)
					form.ActiveControl = control1;
				else
				{
					IContainerControl icc = pane.Container.GetContainerControl();    
                    
					if (icc != null)
						icc.ActiveControl  = control1; 
					else
						pane.Container.ActiveControl = control1;
				}

				control1.Focus();
			}
			catch
			{
				// catch any exceptions in case we don't have proper permissions
				return false;
			}
			return true;
		}
		#endregion //ActivatePaneControl

		#region HostFont

		private void OnHostFontChanged( object sender, System.EventArgs e )
		{
			this.ApplyHostFont( );
		}

		private void ApplyHostFont( )
		{
			if ( null == this.HostControl )
				return;

			Font font = this.HostControl.Font;

			foreach ( UnpinnedTabArea area in this.UnpinnedTabAreas )
			{
				if ( null != area )
					area.Font = font;
			}

			foreach ( WindowDockingArea area in this.WindowDockingAreas )
			{
				if ( null != area )
					area.Font = font;
			}

			if ( null != this.AutoHideControl )
				this.AutoHideControl.Font = font;
		}
		#endregion //HostFont
    
		#region HotTrackCaption

		private bool CanHotTrack
		{
			get
			{
				// Hot tracking is suppressed while dragging or inside BeginUpdate, so no stale
				// highlight is painted during those operations.
				return this.HotTracking && !this.DragManager.IsDragging && !this.IsUpdating;
			}
		}

		/// <summary>
		/// Gets a value indicating whether the given pane is being hot tracked.
		/// </summary>
		/// <remarks>
		/// <p class="body">This method returns true if <see cref="UltraDockManager.HotTracking"/> is enabled 
		/// and the specified pane is being hot tracked.</p>
		/// </remarks>
		/// <param name="pane">DockablePaneBase to check if it's being hot tracked.</param>
		/// <param name="area">This is used to limit the hot tracking only to the specified pane area such as the caption, tab or sliding group.</param>
		/// <returns>Returns true if the specified pane is being hot tracked.</returns>
		internal bool IsHotTracked( DockablePaneBase pane, HotTrackPaneArea area )
		{
			if ( !this.CanHotTrack )
				return false;

			return pane == hotTrackPane && area == hotTrackArea;
		}

		internal void BeginHotTrack( Infragistics.Win.UIElementEventArgs e )
		{
			this.captionElement = e.Element;

			Infragistics.Win.UIElement uiElement = e.Element;

			// captionElement is recorded for any element, but hot-track state only changes for
			// captions, tabs and sliding groups.
			if ( ! ( uiElement is PaneCaptionUIElement || uiElement is Infragistics.Win.UltraWinTabs.TabItemUIElement || uiElement is PaneSlidingGroupUIElement ) )
				return;

			// The true argument lets the pane be taken from an ancestor element's context when the
			// element itself has none.
			this.hotTrackPane = uiElement.GetContext( typeof( DockablePaneBase ), true ) as DockablePaneBase;

			if ( uiElement is PaneCaptionUIElement ) 
				this.hotTrackArea = HotTrackPaneArea.Caption;
			else if ( uiElement is Infragistics.Win.UltraWinTabs.TabItemUIElement )
				this.hotTrackArea = HotTrackPaneArea.Tab;
			else if ( uiElement is PaneSlidingGroupUIElement )
				this.hotTrackArea = HotTrackPaneArea.SlidingGroup;

			// The element is invalidated only when hot tracking is active, since otherwise its
			// look does not change.
			if ( this.CanHotTrack )
				uiElement.Invalidate( );
		}

		internal void EndHotTrack( Infragistics.Win.UIElementEventArgs e )
		{
			captionElement = null;

			Infragistics.Win.UIElement uiElement = e.Element;

			if ( uiElement is PaneCaptionUIElement || uiElement is Infragistics.Win.UltraWinTabs.TabItemUIElement || uiElement is PaneSlidingGroupUIElement )
			{
				this.hotTrackPane = null;
				this.hotTrackArea = HotTrackPaneArea.None;

				if ( this.CanHotTrack )
					uiElement.Invalidate( );

				// Leaving a caption, tab or sliding group also removes any tooltip shown for it.
				this.HideToolTip( );
			}
		}
		#endregion HotTrackCaption	

		
		#region FlyoutPane

		/// <summary>
		/// <p class="body">Returns a reference to the currently flyout pane. A flyout pane is an unpinned pane.</p>
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public DockableControlPane FlyoutPane
		{
			get
			{
				if ( null == this.AutoHideControl )
					return null;

				return this.AutoHideControl.FlyoutPane;
			}
		}

		#endregion //FlyoutPane	

		private void InvalidateElementTree( Infragistics.Win.IUltraControlElement uiElement, bool dirtyUIElements, bool recurseChildControls, bool ensureMessageLoop )
		{
			// Either the control or its MainUIElement may be null, for example before elements
			// exist; both cases do nothing.
			if ( null == uiElement )
				return;

			Infragistics.Win.ControlUIElementBase mainElem = uiElement.MainUIElement;
			if ( null == mainElem )
				return;

			if ( dirtyUIElements )
				( ( UIElement )mainElem ).DirtyChildElements( );

			mainElem.Control.Invalidate( );

			// if recurseChildControls is true, then fetch all the children and invalidate them.
			if ( recurseChildControls )
			{
				foreach ( System.Windows.Forms.Control child in mainElem.Control.Controls )
				{
					// Recursion only enters child controls that are dock controls with an element
					// tree. Hosted user controls are skipped.
					if ( child is Infragistics.Win.IUltraControlElement && 
						child is DockControlBase  )
						InvalidateElementTree( child as Infragistics.Win.IUltraControlElement, dirtyUIElements, recurseChildControls, ensureMessageLoop );
				}
			}
		}

		private void InvalidateAutoHide( bool dirtyUIElements, bool invalidateLayout )
		{
			if ( null == this.AutoHideControl )
				return;

			// When requested, the layout is invalidated before the repaint so the new paint uses a
			// recalculated layout.
			if ( invalidateLayout )
				this.AutoHideControl.InvalidateLayout( );

			InvalidateElementTree( this.AutoHideControl, dirtyUIElements, false, true );
		}

		private void InvalidateUnpinnedTabs( bool dirtyUIElements, bool dirtyTabs )
		{
			// Repainting is skipped while initializing, since areas may still be half built.
			if ( this.IsInitializing)
				return;

			foreach( UnpinnedTabArea area in this.UnpinnedTabAreas )
			{
				// When requested, the cached unpinned tabs are rebuilt before the repaint.
				if ( dirtyTabs && null != area )
					area.DirtyUnpinnedTabs( );
				
				InvalidateElementTree( area, dirtyUIElements, false, false );
			}
		}

		private void InvalidateDockingAreas( bool dirtyUIElements, bool ensureMessageLoop , bool recurseChildControls)
		{
			if ( this.IsInitializing)
				return;

			foreach ( WindowDockingArea area in this.WindowDockingAreas )
			{
				this.InvalidateElementTree( area, dirtyUIElements, false, ensureMessageLoop );
			}

			foreach ( FloatingWindowContainer floatingPane in this.FloatingWindows )
			{
				this.InvalidateElementTree( floatingPane, dirtyUIElements, false, ensureMessageLoop );
			}

			// Dockable windows are only repainted when child controls are requested. Docking areas
			// and floating windows are always repainted.
			if ( recurseChildControls )
			{
				foreach ( DockableWindow dockableWindow in this.DockableWindows )
				{
					this.InvalidateElementTree( dockableWindow, dirtyUIElements, false, ensureMessageLoop );
				}
			}
		}

		// Increments the panes collection version.
		//
		private void IncrementPanesVersion( )
		{
			// Increment the panes collection version so that the next check
			// rebuilds the pane index.
			//
			if ( int.MaxValue == this.lowestSentinelValue )
				this.lowestSentinelValue = int.MinValue;
			else
				this.lowestSentinelValue++;

			// Dirty the cache.
			//
			if ( null != this.allPanes )
				this.allPanes.Clear( );
		}

		private void RebuildPaneIndex( )
		{
			// No rebuild happens while unhooking, so the index never holds panes that are being
			// torn down.
			if ( this.IsUnhooking )
				return;

			// Don't need to check if the version has not changed. Return right away.
			//
			if ( this.LastCheckedPanesCollectionVersion == this.PanesCollectionVersion )
				return;

			this.lowestSentinelValue = this.lastCheckedPanesVersion;

			if ( null == this.allPanes )
				this.allPanes = new System.Collections.Specialized.HybridDictionary( 10, false );
			else
				this.allPanes.Clear( );

			if ( null != this.dockAreaCollection )
			{
				foreach ( DockAreaPane pane in this.DockAreas )
				{
					// HybridDictionary.Add throws on a duplicate key, so every InternalIdString in
					// the dock area tree must be unique.
					this.allPanes.Add( pane.InternalIdString, pane );

					if ( pane.HasChildPanes( ) )
						IndexGroupPanes( pane );
				}
			}

			if ( null != this.controlPaneCollection )
			{
				// Add the control panes that are not in the dock areas.
				//
				for ( DockableControlPaneEnumerator paneEnum = this.controlPaneCollection.GetEnumerator( ); paneEnum.MoveNext( ); )
				{
					DockableControlPane pane = paneEnum.Current;

					// Control panes that were already indexed through a dock area are skipped, so
					// each pane is added only once.
					if ( !this.allPanes.Contains( pane.InternalIdString ) )
						this.allPanes.Add( pane.InternalIdString, pane );
				}
			}

			// Clear the parent references of panes whose parent is no longer known.
			//
			foreach ( System.Collections.DictionaryEntry entry in this.allPanes )
			{
				DockablePaneBase pane = entry.Value as DockablePaneBase;

				// Dock area panes have no parent to check. Panes without a DockAreaPane are also
				// left alone.
				if ( !( pane is DockAreaPane ) && null != pane.DockAreaPane )
				{
					if ( pane.DockedState == DockedState.Docked )
					{
						if ( pane.ParentDockedId != Guid.Empty )
						{
							// A docked pane whose docked parent id is no longer indexed loses its
							// docked parent reference. Guid.Empty means no parent, so such panes
							// are never checked.
							if ( !this.allPanes.Contains( pane.ParentDockedId.ToString( ) ) )
								pane.SetDockedParent( null );
						}
					}
					else if ( pane.ParentFloatingId != Guid.Empty )
					{
						// For panes that are not docked, the floating parent id is checked in the
						// same way.
						if ( !this.allPanes.Contains( pane.ParentFloatingId.ToString( ) ) )
							pane.SetFloatingParent( null );
					}
				}
			}
		}

		private void IndexGroupPanes( DockableGroupPane groupPane )
		{
			if ( null == groupPane )
				return;

			foreach ( DockablePaneBase pane in groupPane.Panes )
			{
				// Nested groups are indexed depth first. Add throws if a child id is already
				// present.
				this.allPanes.Add( pane.InternalIdString, pane );

				if ( pane is DockableGroupPane )
					IndexGroupPanes( (DockableGroupPane)pane );
			}
		}

		private int PanesCollectionVersion
		{
			get
			{
				return this.lowestSentinelValue;
			}
		}

		private int LastCheckedPanesCollectionVersion
		{
			get
			{
				return this.lastCheckedPanesVersion;
			}
		}

		/// <summary>
		/// Gets a component handling tooltips for <see cref="UltraDockManager.ShowToolTips"/> functionality.
		/// </summary>
		private System.Windows.Forms.ToolTip ToolTip
		{
			get
			{
				if ( null == this.toolTipControl )
				{
					this.toolTipControl = new System.Windows.Forms.ToolTip( );

					// All delays are zero, so the tip appears immediately on SetToolTip. An
					// AutoPopDelay of zero leaves the tip up until it is hidden by code.
					this.toolTipControl.AutoPopDelay	= 0;
					this.toolTipControl.ReshowDelay	= 0;
					this.toolTipControl.InitialDelay	= 0;
				}

				return this.toolTipControl;
			}
		}

		internal void ShowPaneToolTip( Infragistics.Win.UIElement element, string toolTipText, bool showAlways )
		{
			if ( this.IsDesignMode )
				return;

			if ( null == element )
				throw new ArgumentNullException( ResourceStringLookup.GetString( "LE_V2_Exception_49" ) );

			// HideToolTip disposes the ToolTip component, so the ToolTip getter below always
			// creates a fresh one.
			this.HideToolTip( );

			if ( !this.ShowToolTips )
				return;

			this.ToolTip.ShowAlways = showAlways;
			this.ToolTip.SetToolTip( element.Control, toolTipText );

			// Setting the cursor to its own position raises a mouse-move, which makes the newly
			// assigned tooltip show without waiting for the user to move the mouse.
			System.Windows.Forms.Cursor.Position = System.Windows.Forms.Cursor.Position;
		}

		internal void HideToolTip( )
		{
			if ( this.IsDesignMode )
				return;

			this.ToolTip.RemoveAll( );
			// The component is disposed on every hide and created again lazily. A tip can
			// therefore never carry over to a different control.
			this.toolTipControl.Dispose( );
			this.toolTipControl = null;
		}

		/// <summary>
		/// Gets the context menu of the UltraContextMenuManager.
		/// </summary>
		private Infragistics.Win.UltraWinDock.Menus.UltraContextMenuManager.UltraContextMenu ContextMenu
		{
			get
			{
				// Lazily create the UltraContextMenuManager.
				//
				if ( null == this.contextMenuManager )
				{
					this.contextMenuManager = new Menus.UltraContextMenuManager( );
					// The Popup handler is attached once, when the menu is created, because the
					// items are rebuilt on every popup.
					this.contextMenuManager.ContextMenu.Popup += new EventHandler( OnContextMenuPopup );
				}

				return this.contextMenuManager.ContextMenu;
			}
		}

		/// <summary>
		/// Connects the ContextMenu property to our ContextMenu
		/// </summary>
		private void SetContextMenu( System.Windows.Forms.Control control )
		{
			if ( this.IsDesignMode )
				return;

			if ( null == control )
				return;

			control.ContextMenu = this.ContextMenu;
		}

		/// <summary>
		/// Disconnects the ContextMenu property from our ContextMenu
		/// </summary>
		private void ClearContextMenu( System.Windows.Forms.Control control )
		{
			if ( this.IsDesignMode )
				return;

			// The menu is removed only when it is this manager's own, so a context menu the user
			// assigned stays in place.
			if ( null != control && control.ContextMenu == this.ContextMenu )
				control.ContextMenu = null;
		}

		/// <summary>
		/// Connects or disconnects the context menu of the control.
		/// </summary>
		private void UpdateContextMenu( System.Windows.Forms.Control control )
		{
			// All of UltraDockManager's own dock controls go through this helper, so toggling
			// contextMenuEnabled updates every one of them.
			if ( this.contextMenuEnabled )
			{
				this.SetContextMenu( control );
			}
			else
			{
				this.ClearContextMenu( control );
			}
		}

		private void UpdateAllContextMenus( )
		{
			if ( IsDesignMode )
				return;

			foreach ( UnpinnedTabArea uta in this.UnpinnedTabAreas )
			{
				this.UpdateContextMenu( uta );
			}

			foreach ( DockableWindow window in this.DockableWindows )
			{
				this.UpdateContextMenu( window );
			}

			foreach ( WindowDockingArea area in this.WindowDockingAreas )
			{
				this.UpdateContextMenu( area );
			}
		}

		/// <summary>
		/// Handler for clicking the context menu items.
		/// </summary>
		private EventHandler MenuItemClickHandler
		{
			get
			{
				if ( this.contextMenuHandler == null )
					this.contextMenuHandler = new EventHandler( OnMenuItemClick );
				return this.contextMenuHandler;
			}
		}

		private void OnMenuItemClick( object sender, System.EventArgs e )
		{
			Menus.UltraMenuItem item = sender as Menus.UltraMenuItem;
			if ( null == item )
				return;

			try
			{
				// A Tag that is not a MenuItemTag makes this cast throw. The empty catch below
				// swallows that and any exception raised by the pane action, so a click never
				// propagates an error.
				MenuItemTag info = (MenuItemTag)item.Tag;
				DockablePaneBase pane = info.Pane;
				MenuAction kind = info.Action;

				switch ( kind )
				{
					case MenuAction.NotifyMenuItemKind_Close:
						pane.HandlePaneButton( PaneButton.Close );
						break;
					case MenuAction.NotifyMenuItemKind_Floating:
						// Checked means the pane is floating, so clicking the item docks it again.
						// Otherwise the click floats the pane.
						if ( item.Checked )
							pane.Dock( true );
						else
							pane.Float( );
						break;
					case MenuAction.NotifyMenuItemKind_AutoHide:
						pane.HandlePaneButton( PaneButton.Pin );
						break;
					case MenuAction.NotifyMenuItemKind_Activate:
						DockableControlPane controlPane = pane as DockableControlPane;
						// An unpinned pane is flown out from its auto-hide tab, because activating
						// it in place would not show it.
						if ( null != controlPane && controlPane.IsUnpinned )
							controlPane.Flyout( true, true );
						else
							pane.Activate( );
						break;
				}
			}
			catch
			{
			}
		}


		/// <summary>
		/// Event handler for the Popup event of the SourceControl's ContextMenu.
		/// </summary>
		private void OnContextMenuPopup( object sender, System.EventArgs e )
		{
			Point mousePosition = Control.MousePosition;
			Control control = this.ContextMenu.SourceControl;

			// The items are cleared before any early return. A popup that is rejected therefore
			// shows an empty menu instead of stale items.
			this.ContextMenu.MenuItems.Clear( );

			// The SourceControl can be set to null in the Popup event so break it up into 2 checks
			if ( null == control )
				return;

			if ( control.IsDisposed )
				return;

			mousePosition = control.PointToClient( mousePosition );
			bool isMousePointerOnTheControl = control.ClientRectangle.Contains( mousePosition );

			// Don't display context menu if the mouse is over a child control.
			//
			if ( isMousePointerOnTheControl )
			{
				// A right-click over a hosted child control gets no dock menu, leaving it to that
				// control.
				Control activeChildControl = control.GetChildAtPoint( mousePosition );

				if ( null != activeChildControl )
					return;
			}

			if ( control is UnpinnedTabArea )
			{
				UnpinnedTabArea uta = (UnpinnedTabArea)control;

				foreach ( UnpinnedTabInfo tabGroup in uta.TabGroups )
				{
					foreach ( DockTabItem tab in tabGroup.Tabs )
					{
						DockablePaneBase pane = tab.Pane;

						Menus.UltraMenuItem item = new Menus.UltraMenuItem( );
						item.Text = tab.Text;
						item.Tag = new MenuItemTag( pane, MenuAction.NotifyMenuItemKind_Activate );
						item.Click += this.MenuItemClickHandler;
						this.ContextMenu.MenuItems.Add( item );
					}
				}
			}
			else if ( control is WindowDockingArea || control is DockableWindow )
			{
				// Hits on the control are resolved down to a specific pane element. Splitters and
				// empty space produce no menu.
				Infragistics.Win.UIElement tempElement = ( ( Infragistics.Win.IUltraControlElement )control ).MainUIElement.ElementFromPoint( mousePosition );
				if ( tempElement == null )
					return;

				if ( tempElement is PaneSplitterUIElementBase )
					return;


				DockablePaneBase pane = tempElement.GetContext( typeof( DockablePaneBase ) ) as DockablePaneBase;
				if ( null == pane )
					return;

				Infragistics.Win.UltraWinTabs.TabRowUIElement tabRowEl = tempElement.GetAncestor( typeof( Infragistics.Win.UltraWinTabs.TabRowUIElement ) ) as Infragistics.Win.UltraWinTabs.TabRowUIElement;
				// On a tab row the context resolves to the group, so the menu is retargeted to the
				// group's selected tab pane.
				if ( null != tabRowEl && pane is DockableGroupPane )
				{
					DockableGroupPane groupPane = (DockableGroupPane)pane;
					pane = groupPane.SelectedTabPane;
				}

				Menus.UltraMenuItem closeMenuItem = new Menus.UltraMenuItem( );
				Menus.UltraMenuItem floatingMenuItem = new Menus.UltraMenuItem( );
				Menus.UltraMenuItem autohideMenuItem = null;

				bool isPaneFloating = pane.DockedState == DockedState.Floating;

				closeMenuItem.Text = ResourceStringLookup.GetString( "ContextMenuHide" );
				floatingMenuItem.Text = ResourceStringLookup.GetString( "ContextMenuFloating" );
				closeMenuItem.Click += this.MenuItemClickHandler;
				floatingMenuItem.Click += this.MenuItemClickHandler;

				closeMenuItem.Tag = new MenuItemTag( pane, MenuAction.NotifyMenuItemKind_Close );
				floatingMenuItem.Tag = new MenuItemTag( pane, MenuAction.NotifyMenuItemKind_Floating );

				if ( pane.IsUnpinned )
				{
					// For unpinned panes both Hide and Floating are disabled.
					closeMenuItem.Enabled = false;
					floatingMenuItem.Enabled = false;
				}
				else
				{
					closeMenuItem.Enabled = pane.IsButtonAllowed( PaneButton.Close );

					// A pane that is already floating keeps Floating enabled so it can be docked
					// again. A docked pane may float only when AllowFloating resolves to True.
					if ( !isPaneFloating )
						floatingMenuItem.Enabled = ( pane.SettingsResolved.AllowFloating == DefaultableBoolean.True );
				}


				floatingMenuItem.Checked = isPaneFloating;

				// The auto-hide item is shown only for docked panes and only when pin buttons are
				// shown.
				if ( !isPaneFloating && this.ShowPinButton )
				{
					autohideMenuItem = new Menus.UltraMenuItem( );
					autohideMenuItem.Text = ResourceStringLookup.GetString( "ContextMenuAutoHide" );
					autohideMenuItem.Click += this.MenuItemClickHandler;
					autohideMenuItem.Tag = new MenuItemTag( pane, MenuAction.NotifyMenuItemKind_AutoHide );
					autohideMenuItem.Checked = pane.IsUnpinned;
					autohideMenuItem.Enabled = pane.IsButtonAllowed( PaneButton.Pin );

					this.ContextMenu.MenuItems.AddRange( new System.Windows.Forms.MenuItem[] { closeMenuItem, floatingMenuItem, autohideMenuItem } );
				}
				else
				{
					this.ContextMenu.MenuItems.AddRange( new System.Windows.Forms.MenuItem[] { closeMenuItem, floatingMenuItem } );
				}
			}
		}

		/// <summary>
		/// Invoked when a property changes.
		/// </summary>
		/// <param name="e">Event arguments</param>
		protected override void OnPropertyChanged( Infragistics.Win.PropertyChangedEventArgs e )
		{
			// Property change notifications are suppressed at design time once initialization has
			// started, and while disposing.
			if (this.IsDesignMode && initStarted)
				return;

			if (this.IsDisposing)
				return;

			base.OnPropertyChanged(e);
		}

		internal Rectangle ToScreenRectangle( Rectangle rect )
		{
			if ( null == this.HostControl )
				return rect;

			// With no host control, rectangles are returned unchanged in both directions.
			return this.HostControl.RectangleToScreen( rect );
		}

		internal Rectangle ToClientRectangle( Rectangle rect )
		{
			if ( null == this.HostControl )
				return rect;

			return this.HostControl.RectangleToClient( rect );
		}
		
		/// <summary>
		/// The method is Conditional on DEBUG, so in other builds the call and the evaluation of
		/// its argument are removed.
		/// </summary>
		[Conditional("DEBUG")]
		internal static void TraceDebug( string str )
		{
		}

		// Since ProcessDialogKey is never going to get called for mnemonic keys on unhosted
		// controls we need this method to give our visible unhosted controls
		// a chance to handle the mnemonic
		//
		/// <summary>
		/// Processes the mnemonic character for this control.
		/// </summary>
		/// <param name="charCode">The character to process.</param>
		/// <param name="control">The control owner.</param>
		/// <returns><b>true</b> if the character was processed as a mnemonic by the control; otherwise, <b>false</b>.</returns>
		protected internal virtual bool ProcessMnemonic(char charCode, Control control)
		{
			if (null == control ||
				!control.Visible )
				return false;

			// don't process if we are disabled or not visible
			if (!this.Enabled || !this.Visible)
				return false;


			// For the auto-hide control, the first unpinned pane that accepts the character
			// handles it.
			if (control is AutoHideControl)
			{
				foreach (DockableControlPane pane in this.ControlPanes)
				{
					if (pane.IsUnpinned &&
						pane.CanHandleMnemonic(charCode))
						return pane.ProcessMnemonic(charCode);
				}
			}
			else
			{
				if (control is DockableWindow)
				{
					DockableWindow window = (DockableWindow)control;
					DockablePaneBase pane = window.Pane;

					if (null == pane )
						return false;

					// A dockable window passes the character to its single pane, whether or not
					// that pane claims the character.
					return pane.ProcessMnemonic(charCode);
 
				}
				else if (control is UnpinnedTabArea)
				{
					UnpinnedTabArea area = (UnpinnedTabArea)control;
					foreach (UnpinnedTabInfo tabInfo in area.TabGroups)
					{
						foreach (DockTabItem tabItem in tabInfo.Tabs)
						{
							DockablePaneBase pane = tabItem.Pane;

							if (null != pane &&
								pane.CanHandleMnemonic(charCode))
								return pane.ProcessMnemonic(charCode);
						}
					}
				}
				else if (control is WindowDockingArea)
				{
					WindowDockingArea area = (WindowDockingArea)control;

					// For a docking area, the search starts at the area's root group pane.
					return this.ProcessMnemonicInGroup(charCode, area.Pane);
				}
			}
			return false;
		}

		// Helper method to test recursively into the window docking areas
		//
		private bool ProcessMnemonicInGroup(char charCode, DockableGroupPane pane)
		{
			if (null == pane)
				return false;

			foreach (DockablePaneBase childPane in pane.Panes)
			{
				if (childPane is DockableGroupPane )
				{
					// Nested groups are searched first, depth first. The search returns only when
					// the nested search handled the character; otherwise it goes on to this child.
					if (this.ProcessMnemonicInGroup(charCode, (DockableGroupPane)childPane))
						return true;
				}

				if (childPane.CanHandleMnemonic(charCode))
					return childPane.ProcessMnemonic(charCode);
			}

			// When no child claims the character, the group pane itself gets a chance to handle
			// it.
			return pane.ProcessMnemonic(charCode);
		}

		private void SetAllowDrop( bool allowDrop )
		{
			if ( !this.IsInitialized )
				return;

			// Setting Control.AllowDrop to true registers for OLE drag and drop, which throws on
			// threads that are not STA. On other threads no control is changed.
			if (false == CanSetAllowDrop)
				return;

			foreach( UnpinnedTabArea area in this.UnpinnedTabAreas )
			{
				if ( null != area )
					area.AllowDrop = allowDrop;
			}

			foreach ( WindowDockingArea area in this.WindowDockingAreas )
			{
				area.AllowDrop = allowDrop;
			}

			foreach ( DockableWindow window in this.DockableWindows )
			{
				window.AllowDrop = allowDrop;
			}

			foreach( FloatingWindowContainer floatingWindow in this.FloatingWindows )
			{
				floatingWindow.AllowDrop = allowDrop;
			}

			// AutoHideControl is used without a null check, so it must exist once the manager is
			// initialized.
			this.AutoHideControl.AllowDrop = allowDrop;
		}

		// Only allow setting AllowDrop if the thread apartment state is STA.
		//
		private bool CanSetAllowDrop
		{
			get
			{
				return System.Threading.ApartmentState.STA == 
						System.Threading.Thread.CurrentThread.ApartmentState;
			}
		}
	
		#region ProcessDragDropAction
		// Handles hot tracking for automatically selecting a tab when it's
		// being dragged over.
		//
		/// <summary>
		/// Processes a drag and drop action on one of the dock controls.
		/// </summary>
		/// <param name="control">The control the action occurred on.</param>
		/// <param name="e">Drag event arguments</param>
		/// <param name="action">The drag and drop action.</param>
		internal protected virtual void ProcessDragDropAction( DockControlBase control, System.Windows.Forms.DragEventArgs e, DragDropAction action )
		{
			// When the drag action is dropping or the drag is leaving the drop zone,
			// reset the last seen drag element so we can process the messages fresh next time.
			//
			switch ( action )
			{
				case DragDropAction.DragLeave:
				case DragDropAction.DragDrop:
					// Clearing the cached element on leave or drop lets the next drag react even
					// on the same element.
					this.dragTargetElement = null;
					break;
				default:
					// Only tab-bearing dock controls take part in drag-over tab selection.
					if ( ! ( control is UnpinnedTabArea || control is WindowDockingArea || control is DockableWindow ) )
						return;

					if ( null == control	|| 
						 control.IsDisposed	||
						 control.Disposing )
						return;

					// We need to see if the position of the mouse is over a tab and
					// if so select that tab as the active tab
					Infragistics.Win.IUltraControlElement uiCtrl = control as Infragistics.Win.IUltraControlElement;
					if ( null == uiCtrl || null == uiCtrl.MainUIElement )
						return;

					Infragistics.Win.ControlUIElementBase controlUI = uiCtrl.MainUIElement;
					Point clientPt = new Point( e.X, e.Y );
					// DragEventArgs coordinates are in screen space, so they are converted to
					// client coordinates before hit testing.
					clientPt = control.PointToClient( clientPt );

					// Get the element the mouse is over.
					//
					Infragistics.Win.UIElement element = controlUI.ElementFromPoint( clientPt );

					// Cache the last seen dragging element so we don't process drag drop actions
					// for the same element every time.
					// 
					if ( element == this.dragTargetElement )
						return;

					this.dragTargetElement = element;

					if ( null == element )
						return;

					// See if the mouse is over a tab
					//
					if ( null == element.GetAncestor( typeof( TabItemButtonUIElement ) ) &&
						null == element.GetAncestor( typeof( Infragistics.Win.UltraWinTabs.TabItemUIElement ) )  && 
						null == element.GetAncestor( typeof ( PaneSlidingGroupUIElement ) )  )
						return;

					DockablePaneBase overElement = element.GetContext( typeof( DockablePaneBase ), true ) as DockablePaneBase;

					if ( null == overElement )
						return;

					// If the pane is unpinned then show it
					//
					if ( overElement.IsUnpinned && overElement is DockableControlPane )
					{
						// An unpinned control pane is flown out instead of selected, which lets a
						// drag reach its contents.
						this.ShowControlPaneAutoHideInternal( (DockableControlPane)overElement, false, true, DefaultableBoolean.False );
						return;
					}

					// Otherwise select the tab
					overElement.IsSelectedTab = true;
					break;
			} // switch
		}
		#endregion // ProcessDragDropAction
	}

	#endregion // UltraDockManager
}
