/*
 * Keeps the docked pane tree and the Windows Forms controls that display it in step with each
 * other. CollapseEmptyPanes and PruneDockAreas simplify the pane model by removing redundant group
 * panes and empty dock areas. RebuildWindowLayout, GetOrCreateDockingArea and PlacePaneInLayout
 * rebuild or reuse the container controls for that model, and DisposeOrRecycleControl either
 * destroys leftover containers or pools them in the Unused lists. Most of this work brackets
 * itself with BeginUpdate/EndUpdate or SuspendLayout/ResumeLayout, and is skipped while isCopying
 * marks initialization or isTabHovered marks a teardown. The pane index
 * (m_dockablePanesModelIdMap) is rebuilt before it is searched, and the panes version is bumped
 * whenever the tree changes.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Runtime.Serialization;
using Infragistics.Win.UltraWinDock.Design;
using Infragistics.Win;
using Infragistics.Shared;



namespace Infragistics.Win.UltraWinDock
{	
	public partial class UltraDockManager : Infragistics.Win.UltraComponentControlManagerBase, IUltraLicensedComponent, ISupportInitialize, ISerializable, IDeserializationCallback, IImageListProvider
	{
		
		
		/// <summary>
		/// Makes one pass over every group pane in the index and reports whether anything changed,
		/// so PruneDockAreas can repeat it until the tree is stable. It does nothing while a
		/// teardown or a layout suspension is in progress, or while the component is being disposed
		/// in design mode.
		/// </summary>
		private bool CollapseEmptyPanes()
		{
			if (this.IsUnhooking || this.IsLayoutSuspended || (this.IsDesignMode && this.IsDisposing))
				return false;

			// The version is bumped and the index rebuilt first, so the enumeration below sees the
			// current set of panes.
			this.IncrementPanesVersion();
			this.RebuildPaneIndex();

			// ResumeLayout at the end runs only when this call returned false.
			bool bLayout = this.SuspendLayout();

            bool bChanges = false;

			DockableGroupPane pane;
                
			foreach ( DictionaryEntry entry in this.m_dockablePanesModelIdMap )
			{
				pane = entry.Value as DockableGroupPane;

				if ( pane == null || pane.Disposed )
					continue;

				bool isDockArea	= pane is DockAreaPane;

				DockableGroupPane parent = pane.Parent;

				if ( parent == null && !isDockArea )
					continue;

				// Counts the control panes whose docked or floating parent is this group, whether
				// or not they are direct members of pane.Panes.
				int childPanesCount = 0;

				foreach ( DockableControlPane controlPane in this.ControlPanes )
					if ( controlPane.ParentDocked == pane || controlPane.ParentFloating == pane )
						childPanesCount++;

				// A group that owns several control panes stays unless its style matches its
				// parent. A dock area with several control panes always stays. Because isDockArea
				// is tested first, a dock area's null Parent is never read here.
				if ( childPanesCount > 1 && ( isDockArea || pane.ChildPaneStyle != pane.Parent.ChildPaneStyle ) )
					continue;

				if ( false == isDockArea )
				{
					DockablePanesCollection groupPanes = pane.Panes;

					// A group holding a single control pane is replaced by that pane. For example,
					// with parent [A, G, B] and G holding [C], C is inserted at index 1 to give
					// [A, C, G, B], then G is removed to leave [A, C, B].
					if ( groupPanes.Count == 1 && childPanesCount == 1 && groupPanes[0] is DockableControlPane )
					{
						int index = pane.Parent.Panes.IndexOf( pane );

 						this.MovePaneToGroup( pane.Panes[0], parent, index, false );
						pane.Parent.Panes.Remove( pane );

						bChanges = true;
					}
					else if ( groupPanes.Count == 0 && childPanesCount == 1 )
					{
						bool docked = pane.DockedState == DockedState.Docked;

						foreach ( DockableControlPane controlPane in this.ControlPanes )
						{
							bool controlDocked = controlPane.DockedState == DockedState.Docked;

							// The parent link is repointed only on the side the group belongs to,
							// floating or docked, so the pane's other parent link is left
							// unchanged.
							if ( docked == false && controlDocked != false && controlPane.ParentFloating == pane )
								controlPane.SetFloatingParent( parent );
							else if ( docked && controlDocked && controlPane.ParentDocked == pane )
								controlPane.SetDockedParent( parent );
						}

						pane.Parent.Panes.Remove( pane );

						bChanges = true;
					}
					else if ( groupPanes.Count == 0 && childPanesCount == 0 )
					{
						pane.Parent.Panes.Remove( pane );

						bChanges = true;
					}
					else if ( pane.ChildPaneStyle == pane.Parent.ChildPaneStyle &&
							  pane.ChildPaneStyle != ChildPaneStyle.TabGroup &&
							  pane.ChildPaneStyle != ChildPaneStyle.SlidingGroup )
					{
						int paneIndex = parent.Panes.IndexOf( pane );

						// Members are moved from last to first, all to the group's own index, so
						// their order is preserved. With [A, G, B] and G = [X, Y], Y is moved
						// first to give [A, Y, G, B], then X gives [A, X, Y, G, B], and removing G
						// leaves [A, X, Y, B].
						for ( int i = groupPanes.Count - 1; i >= 0; i-- )
							this.MovePaneToGroup( pane.Panes[i], parent, paneIndex, false );

						bool docked = pane.DockedState == DockedState.Docked;

						foreach ( DockableControlPane controlPane in this.ControlPanes )
						{
							bool controlDocked = controlPane.DockedState == DockedState.Docked;

							if ( docked == false && controlDocked != false && controlPane.ParentFloating == pane )
								controlPane.SetFloatingParent( parent );
							else if ( docked && controlDocked && controlPane.ParentDocked == pane )
								controlPane.SetDockedParent( parent );
						}

						parent.Panes.Remove( pane );

						bChanges = true;
					}
				}
				else
				{
					// A dock area that wraps a single group and has no control panes of its own
					// absorbs that group. It takes the group's settings and children but keeps its
					// own size.
					if ( isDockArea && childPanesCount == 0 && pane.Panes.Count == 1 && pane.Panes[0] is DockableGroupPane )
					{
						DockableGroupPane groupPane = pane.Panes[0] as DockableGroupPane;

					    Size paneSize = pane.Size;
						
						// Copying every property category would also copy the group's size, so the
						// size saved on the line above is put back afterwards.
						pane.InitializeFrom( groupPane, PropertyCategories.All );

                        pane.Size = paneSize;
												
						// Moving from the last index down places each child at its original index,
						// so the dock area ends up with the same order the group had.
						for ( int i = groupPane.Panes.Count - 1; i >= 0; i-- )
							this.MovePaneToGroup( groupPane.Panes[i], pane, i, false );

						bool docked = pane.DockedState == DockedState.Docked;

						foreach ( DockableControlPane controlPane in this.ControlPanes )
						{
							bool controlDocked = controlPane.DockedState == DockedState.Docked;

							if ( docked == false && controlDocked != false && controlPane.ParentFloating == groupPane )
								controlPane.SetFloatingParent( pane );
							else if ( docked && controlDocked == false && controlPane.ParentDocked == groupPane )
								controlPane.SetDockedParent( pane );
						}

						pane.Panes.Remove( groupPane );

						bChanges = true;
					}
				}
			}

			if ( bLayout == false )
				this.ResumeLayout();

			return bChanges;
		}

		
		
		internal void PruneDockAreas()
		{
			// Same guard as CollapseEmptyPanes, so pruning is skipped during a teardown, a layout
			// suspension or a design-time dispose.
			if (this.IsUnhooking || this.IsLayoutSuspended || (this.IsDesignMode && this.IsDisposing))
				return;

            // Multiple group panes can get routed to the same child pane style, leaving
            // empty group panes around, so keep collapsing until no more changes are made.
            do
			{
			} while ( this.CollapseEmptyPanes() );

			this.IncrementPanesVersion();

			UltraDockManager.PaneFilter handler = new PaneFilter(this.IsPaneInDockArea);

			// Walks from the end so that removing a dock area does not shift the ones not yet
			// visited. A dock area is dropped when no pane in the index passes IsPaneInDockArea
			// for it.
			for ( int i = this.DockAreas.Count - 1; i >= 0; i-- )
			{
				DockAreaPane pane = this.DockAreas[i];

				DockablePaneBase childPane = this.FindPaneByFilter(pane, handler);

				if ( childPane == null )
					this.DockAreas.Remove( pane );
			}
		}
	    
		/// <summary>
		/// PaneFilter callback for PruneDockAreas. A dock area never counts as content, even of
		/// itself. Any other pane counts when its docked or floating parent is the area, by
		/// reference or by InternalId, or when either parent lies inside that area.
		/// </summary>
		private bool IsPaneInDockArea( DockablePaneBase childPane, object oDockAreaPane )
		{
			if ( childPane is DockAreaPane )
				return false;

			DockAreaPane dockAreaPane = (DockAreaPane)oDockAreaPane;

			if ( childPane.ParentDocked == dockAreaPane ||
				 childPane.ParentDockedId == dockAreaPane.InternalId ||
				 childPane.ParentFloating == dockAreaPane ||
				 childPane.ParentFloatingId == dockAreaPane.InternalId )
			{
				return true;
			}

			// due to serialized pane, the parents may be different, but it may contain an area for the parent
			if ((null != childPane.ParentDocked && childPane.ParentDocked.DockAreaPane == dockAreaPane) ||
				(null != childPane.ParentFloating && childPane.ParentFloating.DockAreaPane == dockAreaPane))
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Asks each floating window currently tracked to refresh itself.
		/// </summary>
		internal void RefreshFloatingWindows()
		{
			foreach ( FloatingWindowContainer window in this.FloatingWindows )
				window.RefreshWindow();
		}

		/// <summary>
		/// Resolves the appearance's information taking into account the default values for the CaptionStyle
		/// </summary>
		/// <param name="appearance">Appearance to be resolved</param>
		/// <param name="propsToResolve">Properties to be resolved</param>
		internal void ApplyCaptionAppearanceDefaults( ref Infragistics.Win.AppearanceData appearance, ref Infragistics.Win.AppearancePropFlags propsToResolve )
		{
			// The VC6 and Windows caption styles get system control colours. Every other style
			// only gets a transparent back colour, which leaves fore colour and border for later
			// resolution.
			CaptionStyle captionStyle		= this.CaptionStyleResolved;

			bool VC6BackColor   = captionStyle == CaptionStyle.VC6;
			bool WinForeColor   = captionStyle == CaptionStyle.Windows;

			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor ) &&
				 ( propsToResolve & AppearancePropFlags.BackColor ) != 0 )
			{
				if( VC6BackColor || WinForeColor )
				{
					appearance.BackColor = SystemColors.Control;
				}
				else
				{
					appearance.BackColor = Color.Transparent;
				}
				
				// The flag is cleared only for properties this method actually assigned, so
				// unassigned ones are still resolved further along the chain.
				propsToResolve &= ~AppearancePropFlags.BackColor;
			}
			
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor	) &&
				 (propsToResolve & AppearancePropFlags.ForeColor) != 0				)
			{
				if( VC6BackColor || WinForeColor )
				{
					appearance.ForeColor   = SystemColors.ControlText;
					
					propsToResolve &= ~AppearancePropFlags.ForeColor;
				}
			}
			
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) &&
				( propsToResolve & AppearancePropFlags.BorderColor3DBase ) != 0	)
			{
				if( VC6BackColor || WinForeColor )
				{
					// The 3D border base copies BackColor, which by this point may be the
					// SystemColors.Control value just assigned above.
					appearance.BorderColor3DBase = appearance.BackColor;

					propsToResolve &= ~AppearancePropFlags.BorderColor3DBase;
				}
			}
		}

		/// <summary>
		/// Returns false for null. Under any caption style except VC6 every pane has a caption.
		/// Under VC6 the decision goes to IsPaneCaptionShown.
		/// </summary>
		internal bool HasVisibleCaption( DockablePaneBase paneBase )
		{
            if ( null == paneBase )
                return false;
            
            if ( CaptionStyleResolved != CaptionStyle.VC6 )
				return true; // Always using caption when the resolved caption style is something other than VC6.
			else
			{
				return this.IsPaneCaptionShown( paneBase );
			}
		}

		/// <summary>
		/// Checks the pane against its dock area in order. A floating dock area always has a
		/// caption, and a docked one never does. Otherwise the first visible pane, or any pane in a
		/// tab-group dock area, gets a caption.
		/// </summary>
		internal bool IsPaneCaptionShown( DockablePaneBase paneBase )
		{
			if ( paneBase is DockAreaPane && DockedState.Floating == paneBase.DockAreaPane.DockedState )
				return true; // Floating dock area pane has caption.

			DockAreaPane dockAreaPane = paneBase.DockAreaPane;

			if ( DockedState.Docked == dockAreaPane.DockedState )
				return false; // Docked dock area panes don't have captions inside dock area containers.

			if ( DefaultableBoolean.True == dockAreaPane.SettingsResolved.ShowCaption )
				return false;

            if ( dockAreaPane.FirstVisiblePane == paneBase )
                return true;

            if ( dockAreaPane.ChildPaneStyle == ChildPaneStyle.TabGroup )
            {
                return true;
            }

            return false;
		}
		
		/// <summary>
		/// Builds a one-entry GDI+ colour map that turns the transparent colour into
		/// Color.Transparent. For example, a key colour of Magenta produces a single map from
		/// Magenta to Transparent.
		/// </summary>
		internal System.Drawing.Imaging.ColorMap[] CreateImageColorMap( object image )
		{
			Color transColor = this.ImageTransparentColor;

			//	If the image comes from the ImageList, use the ImageList's transparent color
			if ( null != this.ImageList && 
					 this.ImageList.TransparentColor != Color.Transparent &&
					 null != image && !( image is System.Drawing.Image ) )
			{
				transColor = this.ImageList.TransparentColor;
			}

			//	If the transparent color is empty, then return null because there is no ColorMap to apply
			if ( Color.Transparent == transColor || Color.Empty == transColor )
				return null;

			//This ColorMap maps the transparent color to the target system colors.
			System.Drawing.Imaging.ColorMap[] mapTable;
			System.Drawing.Imaging.ColorMap  map;

			map = new ColorMap();
			map.NewColor = Color.Transparent;
			map.OldColor = transColor;

			mapTable = new System.Drawing.Imaging.ColorMap[1];

			mapTable[0] = map;

			return mapTable;
		}

		/// <summary>
		/// Overriden. Changes the visible state of the child controls.
		/// </summary>
		protected override void ChangeControlsVisibleState()
		{
			// Nothing is done before initialization finishes, because the containers may not exist
			// yet.
			if (!this.IsInitialized)
				return;

			this.RebuildPaneIndex();

			bool visible = this.Visible;
			// BeginUpdate/EndUpdate are paired only when no outer update is active, so a nested
			// call does not end the caller's update early. The finally block guarantees the
			// pairing.
			bool bInBeginUpdate = this.IsUpdating;

			if (!bInBeginUpdate)
				this.BeginUpdate();

			try
			{
				// unpinnedTabAreas has four slots, and empty slots stay null.
				for (int i = 0; i < 4; i++)
					if (this.unpinnedTabAreas[i] != null)
						this.unpinnedTabAreas[i].OnManagerVisibleChanged();

				foreach (WindowDockingArea windowDockingArea in this.WindowDockingAreas)
				{
					// A docking area is hidden when the manager is hidden or the area has no pane.
					// Otherwise it follows its pane's IsVisible.
					if (!visible || windowDockingArea.DockAreaPane == null)
                        windowDockingArea.Visible = false;
					else
						windowDockingArea.Visible = windowDockingArea.DockAreaPane.IsVisible;
				}
				this.SetFloatingWindowsVisible( visible );
			}
			finally
			{
				if (!bInBeginUpdate)
					this.EndUpdate();
			}
		}

		/// <summary>
		/// Overriden. Changes the enabled state of the child controls.
		/// </summary>
		protected override void ChangeControlsEnabledState()
		{
			if (!this.IsInitialized)
				return;

			// Same update bracketing as ChangeControlsVisibleState. Enabled is pushed down to
			// every unpinned tab area, docking area and floating window.
			this.RebuildPaneIndex();
			
			bool enabled = this.Enabled;
			bool bInBeginUpdate = this.IsUpdating;

			if (!bInBeginUpdate)
				this.BeginUpdate();

			try
			{
				for ( int i = 0; i < 4; i++ )
				{
					UnpinnedTabArea unpinnedTabArea = this.unpinnedTabAreas[i];
					if ( null != unpinnedTabArea )
						unpinnedTabArea.Enabled = enabled;
				}
				
				foreach ( WindowDockingArea windowDockingArea in this.WindowDockingAreas )
					windowDockingArea.Enabled = enabled;

				foreach ( FloatingWindowContainer windowContainer in this.FloatingWindows )
					windowContainer.Enabled = enabled;
			}
			finally
			{
				if (!bInBeginUpdate)
					this.EndUpdate();
			}
		}

    	/// <summary>
        /// Overriden. Invalidates the cached layout
        /// </summary>
		protected override void DirtyChildElements()
		{
			if (!this.IsInitialized)
				return;

			// Unlike InvalidateControls, this also invalidates the auto-hide area, and it passes
			// true as the first argument of each invalidate call.
			this.InvalidateAutoHide( true, false );
			this.InvalidateUnpinnedTabs( true, false );
			this.InvalidateDockingAreas( true, false, true );			
		}

		/// <summary>
        /// Overriden. Questions the object as to whether it wishes to invalidate its child controls
        /// </summary>
		protected override void InvalidateControls()
		{
			if (!this.IsInitialized)
				return;

			this.InvalidateUnpinnedTabs( false, false );
			this.InvalidateDockingAreas( false, false, true );
		}

		/// <summary>
		/// This method is called when a sub object on the UltraDockManager has generated a PropChange notification.
		/// </summary>
		/// <param name="propChangeInfo">The change notification.</param>
		protected virtual void OnSubObjectPropChanged(PropChangeInfo propChangeInfo)
		{
			// Removing or clearing control panes can leave dock areas empty, so they are pruned,
			// but only once initialization is over.
			if ( false == this.IsInitializing ) // ( have they been initialized yet?
			{
                switch ((PropertyIds)propChangeInfo.PropId)
				{
                    case PropertyIds.ControlPaneRemoved:
                    case PropertyIds.ControlPaneClear:
						this.PruneDockAreas();
						break;
				}
			}

			// FindTrigger walks to the property that started the change, so a Pinned change nested
			// deep in a pane still refreshes the unpinned tabs.
			Enum propid = propChangeInfo.FindTrigger( null ).PropId;
			
			if ( propid is PropertyIds && 
				(PropertyIds)propid == PropertyIds.Pinned )
			{
				this.InvalidateUnpinnedTabs( true, true );
			}

			// In design mode a size change stops here, before any of the notifications below are
			// forwarded.
			if (this.IsDesignMode
				&& propid is PropertyIds && (PropertyIds)propid == PropertyIds.Size)
			{
				return;
			}

			if ( this.HasSplitterBarAppearance && 
				 propChangeInfo.Source == this.splitterBarAppearanceHolder.RootAppearance )
			{
				this.InvalidateAutoHide( true, false );
				this.InvalidateDockingAreas( false, false, false );
				
				this.NotifyPropChange((Enum)PropertyIds.SplitterBarAppearance, propChangeInfo);
				return;
			}

			if ( this.HasUnpinnedTabAreaAppearance && 
				 propChangeInfo.Source == this.unpinnedTabAppearanceHolder.RootAppearance )
			{
				this.InvalidateUnpinnedTabs( true, false );
				this.NotifyPropChange((Enum)PropertyIds.UnpinnedTabAreaAppearance, propChangeInfo);
				return;
			}

			// A null Trigger means the change was raised by the collection itself rather than
			// passed up from a pane. Only then is the panes version bumped.
			if ( propChangeInfo.Source == this.controlPaneCollection )
			{
				if ( null == propChangeInfo.Trigger )
				{
					this.IncrementPanesVersion();
				}

				this.NotifyPropChange( (Enum)PropertyIds.ControlPanes, propChangeInfo );
			}
			else if ( propChangeInfo.Source == this.appearances ) 
			{
				this.NotifyPropChange( (Enum)PropertyIds.Appearances, propChangeInfo );
			}
			else if ( propChangeInfo.Source == this.dockAreaCollection ) 
			{
				this.IncrementPanesVersion();
				this.NotifyPropChange( (Enum)PropertyIds.DockAreas, propChangeInfo );
			}
			else if ( propChangeInfo.Source == this.groupSettings )
			{
				this.InvalidateDockingAreas(true, false, true);

				// A change to the default group or pane settings invalidates the docking areas,
				// then has every dock area reprocess its size under the new defaults.
				foreach(DockAreaPane pane in this.DockAreas)
					pane.ReprocessPaneSize();

				this.NotifyPropChange( PropertyIds.DefaultGroupSettings, propChangeInfo );
			}
			else if ( propChangeInfo.Source == this.paneSettings )
			{
				this.InvalidateUnpinnedTabs(true, true);
				this.InvalidateDockingAreas(true, false, true);

				foreach(DockAreaPane pane in this.DockAreas)
					pane.ReprocessPaneSize();

				this.NotifyPropChange( PropertyIds.DefaultPaneSettings, propChangeInfo );
			}
		}

		/// <summary>
		/// Disposes off the resources used by this object.
		/// </summary>
		/// <param name="disposing">True if disposing is called explicity</param>
		protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				// The flag is set first, so members called during teardown, such as
				// DisposeOrRecycleControl, stop pooling containers.
				this.isDisposing = true;

                // Unhook from hosting control
                //
                this.HostControl = null;

				if ( null != this.toolTipControl )
				{
					this.toolTipControl.Dispose();
					this.toolTipControl = null;
				}

				if ( null != this.unpinnedTabAppearanceHolder )
				{
					// Each sub-object is unhooked from SubObjectPropChangeHandler before it is
					// reset or disposed, so notifications raised during teardown do not reach
					// OnSubObjectPropChanged.
					this.unpinnedTabAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.unpinnedTabAppearanceHolder.Reset();
					this.unpinnedTabAppearanceHolder = null;
				}

				if ( null != this.splitterBarAppearanceHolder )
				{
					this.splitterBarAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.splitterBarAppearanceHolder.Reset();
					this.splitterBarAppearanceHolder = null;
				}

				if ( null != this.appearances && !this.appearances.Disposed )
				{
					this.appearances.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.appearances.Dispose();
					this.appearances = null;
				}
			
				if ( null != this.dockAreaCollection && !this.dockAreaCollection.Disposed )
				{
					this.dockAreaCollection.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.dockAreaCollection.Dispose();
					this.dockAreaCollection = null;
				}

				if ( null != this.controlPaneCollection && !this.controlPaneCollection.Disposed )
				{
					this.controlPaneCollection.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.controlPaneCollection.Dispose();
					this.controlPaneCollection = null;
				}

				if ( null != this.groupSettings && !this.groupSettings.Disposed )
				{
					this.groupSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.groupSettings.Dispose();
					this.groupSettings = null;
				}

				if ( null != this.paneSettings && !this.paneSettings.Disposed )
				{
					this.paneSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.paneSettings.Dispose();
					this.paneSettings = null;
				}

				// The backdrop streams are closed only inside this branch, so they are released
				// only when buttonImages is not null.
				if ( null != this.buttonImages )
				{
					foreach ( Image image in this.buttonImages )
					{
						if ( null != image )
							image.Dispose();
					}
					foreach ( Stream stream in this.m_backdropImageStreams)
					{
						if ( null != stream )
							stream.Close();
					}

					this.buttonImages = null;
					this.m_backdropImageStreams = null;
				}

				if ( null != this.contextMenuManager )
				{
					// A new EventHandler built from the same target and method compares equal to
					// the delegate that was subscribed, so this removal works.
					this.contextMenuManager.ContextMenu.Popup -= new EventHandler( this.OnContextMenuPopup );

					this.contextMenuManager.Dispose( );
					this.contextMenuManager = null;
				}

				this.ClearSavedState( );
			}

			base.Dispose (disposing);
		}// end Dispose()

		#region PlacePaneInLayout

		/// <summary>
		/// Places a pane, and any group's children recursively, into the container of its dock
		/// area. It creates that container if needed and raises InitializePane for panes not yet
		/// initialized.
		/// </summary>
		private void PlacePaneInLayout( DockablePaneBase childPane )
		{
			WindowDockingArea container = null;

			// load the container first
			DockAreaPane parent = childPane.DockAreaPane;

			container = this.GetOrCreateDockingArea( parent );
			
            // Recursive calls for child panes suspend and resume the same container again. Each
            // call resumes its own suspension.
            container.SuspendLayout( );

			if ( childPane is DockableControlPane )
			{
				DockableControlPane dcp = (DockableControlPane)childPane;
				
				if ( ! this.ControlPanes.Contains( childPane ) )
					this.ControlPanes.Add( dcp );

				this.ArrangeControlPane(dcp, container);

				// now load them into the container
				if (childPane.IsUnpinned)
				{
					UnpinnedTabArea unpinnedTabArea = this.FindUnpinnedTabArea( dcp );
					
					unpinnedTabArea.AddControlPaneAtNewLocation( dcp );
			
					this.AttachControlToParent(dcp.Container, this.AutoHideControl);
				}
				else
				{
					this.AttachControlToParent(dcp.Container, container);
				}
			}
			else if ( childPane is DockableGroupPane )
			{
				DockableGroupPane dgp = (DockableGroupPane)childPane;

				if ( dgp.HasChildPanes() )
				{
					foreach ( DockablePaneBase p in dgp.Panes )
						PlacePaneInLayout( p );
				}
			}
							
			// set the docking style of the container from the location of the pane
			container.Dock = DockAreaPane.ToDockStyle( parent.DockedLocation );
			// Passing true makes the container lay out now that its children and Dock style are
			// set.
			container.ResumeLayout( true );

			if ( ! childPane.IsInitialized )
				OnInitializePane( new InitializePaneEventArgs( childPane, childPane.AutomaticallyGenerated ) );
		}


        #endregion //PlacePaneInLayout
    
        #region RebuildWindowLayout

		/// <summary>
		/// Rebuilds every container from the pane model. Control panes without a control are
		/// dropped first, then dock areas are sized. Containers are then reconciled against the
		/// panes, sizes are reprocessed again, and InitializePane is raised for any pane still
		/// uninitialized.
		/// </summary>
		private void RebuildWindowLayout( )
		{
			// wire the new collections
			this.DockAreas.AttachManager( this );
			this.ControlPanes.InitializeOwner( this );
                
			this.UpdateUnpinnedTabAreas();
                
			// first fix up the container
			this.AttachControlToParent( this.AutoHideControl, this.HostControl );
			this.IncrementPanesVersion();
			this.RebuildPaneIndex();

			int i;

			// Remove the control panes with no control.
			//
			for (i = this.ControlPanes.Count - 1; i >= 0; i--)
			{
				DockableControlPane controlPane = this.ControlPanes[i];

				if (null == controlPane.Control)
					this.ControlPanes.Remove(controlPane);
			}

			// step 1: add the windows
			foreach( DockAreaPane pane in DockAreas )
			{
				this.VerifyParentFloatingPane_HelperMethod( pane );
			
				pane.ReprocessPaneSize();
			}

			// Mark the unused containers to be reused.
			// 
			try 
			{
				// Reconciliation: every current container goes into an Unused list, the lists are
				// cleared, and each container still referenced by a pane is taken back out of
				// Unused. Whatever remains in Unused is disposed or recycled further down.
				foreach( WindowDockingArea area in this.WindowDockingAreas )
					this.UnusedWindowDockingAreas.Add(area);

				this.WindowDockingAreas.Clear();


				foreach( DockAreaPane pane in this.DockAreas )
				{
					if ( this.UnusedWindowDockingAreas.Contains( pane.Container ) )
						this.UnusedWindowDockingAreas.Remove( pane.Container );
					
					this.WindowDockingAreas.Add( pane.Container );
				}

				foreach( DockableWindow dw in this.DockableWindows )
					this.UnusedDockableWindows.Add(dw);

				this.DockableWindows.Clear();

				foreach ( DockableControlPane controlPane in this.ControlPanes )
				{
					if ( this.UnusedDockableWindows.Contains( controlPane.Container ) )
						this.UnusedDockableWindows.Remove( controlPane.Container );
					
					this.DockableWindows.Add( controlPane.Container );
				}

				foreach ( FloatingWindowContainer window in this.FloatingWindows )
				{
					this.UnusedFloatingWindows.Add( window );
				}

				this.FloatingWindows.Clear();
				
				foreach( DockAreaPane pane in this.DockAreas )
				{
					if ( pane.DockedState != DockedState.Docked && 
						 null != pane.Container )
					{
						// A floating dock area's container sits inside a FloatingWindowContainer,
						// so the tracked window is the container's Parent.
						if ( this.UnusedFloatingWindows.Contains( pane.Container.Parent ) )
							this.UnusedFloatingWindows.Remove( pane.Container.Parent );

						this.FloatingWindows.Add( pane.Container.Parent);
					}
				}

				foreach ( DockableWindow dockableWindow in this.UnusedDockableWindows )
				{
					// The link back to the pane is cut first, so a recycled window no longer
					// refers to a pane it does not show.
					dockableWindow.ControlPane = null;

					this.DisposeOrRecycleControl( dockableWindow );
				}
				this.UnusedDockableWindows.Clear( );

				foreach ( WindowDockingArea windowDockingArea in this.UnusedWindowDockingAreas )
				{
					windowDockingArea.DockAreaPane = null;

					this.DisposeOrRecycleControl( windowDockingArea );
				}
				this.UnusedWindowDockingAreas.Clear( );

				foreach ( FloatingWindowContainer floatingContainer in this.UnusedFloatingWindows )
					this.DisposeOrRecycleControl( floatingContainer );

				this.UnusedFloatingWindows.Clear( );
			}
			catch( System.Exception ) 
			{
			}

			// step 2: reprocess the dock areas
			foreach( DockAreaPane pane in DockAreas )
			{
				this.VerifyParentFloatingPane_HelperMethod( pane );
			
				pane.ReprocessPaneSize();
			}

            // step 3: report unitialized panes
            IDictionaryEnumerator enumerator = this.m_dockablePanesModelIdMap.GetEnumerator();
            while (enumerator.MoveNext())
            {
                DictionaryEntry entry = (DictionaryEntry)enumerator.Current;

                DockablePaneBase pane = entry.Value as DockablePaneBase;

                // Any pane still uninitialized after the rebuild raises InitializePane, with the
                // automatically-generated flag set to false.
                if (false == pane.IsInitialized)
                    this.OnInitializePane(new InitializePaneEventArgs(pane, false));
            }
		}// end RebuildWindowLayout()

        #endregion //RebuildWindowLayout
	
        #region IsFloatingWindowVisible, IsDockingAreaVisible

		/// <summary>
		/// A floating window is hidden when it has no pane, when the manager is hidden, when
		/// floating windows are turned off, or when they are hidden at design time in design mode.
		/// Otherwise it follows the pane's IsVisible.
		/// </summary>
		internal bool IsFloatingWindowVisible( FloatingWindowContainer container )
		{
			if ( container.DockAreaPane == null )
				return false;

			if ( false == this.Visible || false == this.ShowFloatingWindows)
				return false;

			if ( this.HideFloatingWindowsAtDesignTime && this.IsDesignMode )
				return false;

			return container.DockAreaPane.IsVisible;
		}

		/// <summary>
		/// Same as IsFloatingWindowVisible, without the floating-only switches.
		/// </summary>
		internal bool IsDockingAreaVisible( WindowDockingArea container )
		{
			if ( container.DockAreaPane == null )
				return false;
			
			if ( false == this.Visible )
				return false;

			return container.DockAreaPane.IsVisible;
		}
	    
		#endregion //IsFloatingWindowVisible, IsDockingAreaVisible

        #region GetOrCreateDockingArea

        /// <summary>
        /// Reuses the pane's container unless it is null, disposing or disposed. A new one is
        /// linked both ways to the pane and sized from it. A floating one is placed in a floating
        /// window owned by hostForm; any other is attached to HostControl.
        /// </summary>
        private WindowDockingArea GetOrCreateDockingArea( DockAreaPane DockAreaPane )
		{
			bool isFloating = DockAreaPane.DockedLocation == DockedLocation.Floating;

			WindowDockingArea Container = DockAreaPane.Container;
            
			// if one doesn't exist
			if (Container == null
                || Container.Disposing
                || Container.IsDisposed)
			{
				// create the new one
				Container = this.AcquireWindowDockingArea();
			
				Container.DockAreaPane = DockAreaPane;
				DockAreaPane.Container = Container;

				Container.Size = DockAreaPane.Size;

				//	Load it directly into the parent's hosting control if this
				//	pane is NOT floating.  Otherwise put it in a new window and
				//	then put that window in the parent's hosting control
				if ( isFloating  )
				{
					FloatingWindowContainer window = this.AcquireFloatingWindowContainer();
					
					this.AttachControlToParent( Container, window );

					window.Owner = this.hostForm;
					window.ResetFloatingWindowLocation( DockAreaPane );
					
				}
				else
				{
					this.AttachControlToParent( Container, this.HostControl );
				}
			}

			// set the docking style of the container from the location of the pane
			Container.Dock = DockAreaPane.ToDockStyle( DockAreaPane.DockedLocation );

			return Container;
		}

		/// <summary>
		/// PaneFilter that collects control panes into the collection passed as the key, skipping
		/// duplicates. It always returns false, so FindPaneByFilter visits every pane and returns
		/// null.
		/// </summary>
		private bool AddControlPaneToCollection( DockablePaneBase paneBase, object oControlPanesCollection )
		{
			if ( paneBase is DockableControlPane )
			{
				DockableControlPanesCollection panes = oControlPanesCollection as DockableControlPanesCollection;
				if ( null != panes && ! panes.Contains( paneBase ) )
				{
					panes.Add( (DockableControlPane)paneBase );
				}
			}
				
			return false;
		}

		private bool MatchesInternalId( DockablePaneBase paneBase, object relatedKey )
		{
			// Case-sensitive culture comparison. A non-string key becomes null, and string.Compare
			// treats two nulls as equal, so such a key matches a pane whose InternalIdString is
			// null.
			return 0 == string.Compare( relatedKey as string, paneBase.InternalIdString, false, System.Globalization.CultureInfo.CurrentCulture);
		}

        private bool MatchesKey( DockablePaneBase paneBase, object key )
        {
            // Same comparison against Key, with the same null behaviour.
            return 0 == string.Compare( key as string, paneBase.Key, false, System.Globalization.CultureInfo.CurrentCulture );
        }

        /// <summary>
        /// Returns the first pane, in the map's enumeration order, that the filter accepts, or null
        /// if none does. The index is rebuilt first so recently changed panes are included.
        /// </summary>
        private DockablePaneBase FindPaneByFilter( object relatedKeyOrPane, UltraDockManager.PaneFilter handler )
		{
            if ( null == handler )
                throw new ArgumentNullException(ResourceStringLookup.GetString("LE_V2_Exception_48"));

			this.RebuildPaneIndex();

			foreach (DictionaryEntry entry in this.m_dockablePanesModelIdMap)
			{
				DockablePaneBase temp = entry.Value as DockablePaneBase;

				if (temp != null && handler(temp, relatedKeyOrPane) )
					return temp;
			}

            return null;
		}
	    #endregion //GetOrCreateDockingArea

		#region Initialization

		internal bool InitializingComponent
		{
			get { return this.initStarted; }
		}

		/// <summary>
		/// Runs the deferred setup once loading is complete. isCopying (IsInitializing) and
		/// initStarted stay true for the whole call and are cleared at the end.
		/// </summary>
		internal void CompleteInitialization()
		{
			if ( this.isLoadComplete )
				return;

			this.isCopying = true;
			this.initStarted = true;

			bool bInBeginUpdate = this.IsUpdating;

			if ( !bInBeginUpdate )
				this.BeginUpdate();

			if ( null != this.HostControl )
			{
				this.EnsureDockingAreas();

				// isCopying is lowered for the rebuild so that IsInitialized reads true while the
				// containers are recreated, then raised again for the remaining steps.
				this.isCopying = false;
				this.RebuildWindowLayout();
				this.isCopying = true;

				this.UpdateAllContextMenus();
				this.ApplyHostFont();
			}

			if ( null != this.autoHideControl )
				this.autoHideControl.Visible = false;

			this.SubscribeHostEvents();

			// The active pane is cleared before focus state and the active pane are recomputed.
			this.activePane = null;
			this.UpdateFormFocusState();
			this.UpdateActivePane();

			this.SetAllowDrop( this.AllowDrop );

			if ( !bInBeginUpdate )
				this.EndUpdate();

			this.isCopying = false;
			this.initStarted = false;
		}

		/// <summary>
		/// Reads isTabHovered, which RepositionAllPanes holds true while it tears down containers.
		/// CollapseEmptyPanes and PruneDockAreas do nothing while it is set.
		/// </summary>
		internal bool IsUnhooking
		{
			get { return this.isTabHovered; }
		}

		/// <summary>
		/// Removes every control pane container, every dock area's controls and the unpinned tab
		/// areas, with host events unsubscribed. isTabHovered is cleared in the finally block even
		/// if a removal throws.
		/// </summary>
		private void RepositionAllPanes()
		{
			if ( null == this.HostControl )
				return;

			bool bInBeginUpdate = this.IsUpdating;
			bool bLayout = this.SuspendLayout();

			if ( !bInBeginUpdate )
				this.BeginUpdate();

			try
			{
				this.isTabHovered = true;

				this.UnsubscribeHostEvents();

				foreach ( DockableControlPane controlPane in this.ControlPanes )
				{
					// The flag is set only for the duration of each container removal.
					controlPane.IsBeingRepositioned = true;
					this.RemoveControlPaneContainer( controlPane );
					controlPane.IsBeingRepositioned = false;
				}

				foreach ( DockAreaPane pane in this.DockAreas )
					this.RemoveDockAreaPane( pane );

				this.ReleaseUnpinnedTabAreas();
			}
			finally
			{
				this.isTabHovered = false;
			}

			if ( !bInBeginUpdate )
				this.EndUpdate();

			if ( bLayout == false )
				this.ResumeLayout();
		}

		/// <summary>
		/// IsInitializing and IsInitialized both come from isCopying and are always opposites.
		/// </summary>
		internal bool IsInitializing
		{
			get { return this.isCopying; }
		}

		internal bool IsInitialized
		{
			get { return !this.isCopying; }
		}

		#endregion // Initialization

		#region Container cleanup

		private void ReleaseUnpinnedTabAreas()
		{
			// Returns early once isLoadComplete is set. Otherwise each slot is handed to
			// DisposeOrRecycleControl, which ignores null slots, and the array is replaced with
			// four empty slots.
			if ( this.isLoadComplete )
				return;

			foreach ( UnpinnedTabArea tabArea in this.unpinnedTabAreas )
			{
				this.ClearContextMenu( tabArea );
				this.DisposeOrRecycleControl( tabArea );
			}

			this.unpinnedTabAreas = new UnpinnedTabArea[4];

			if ( null != this.autoHideControl )
			{
				this.DisposeOrRecycleControl( this.autoHideControl );
				this.autoHideControl = null;
			}
		}

		/// <summary>
		/// Null when the component is not sited in a designer that supplies IDesignerHost.
		/// </summary>
		private IDesignerHost DesignerHost
		{
			get { return this.GetService( typeof( IDesignerHost ) ) as IDesignerHost; }
		}

		/// <summary>
		/// Gets rid of a container control without losing the controls it hosts. Inherited
		/// containers are hidden and pooled, containers in a designer are destroyed through the
		/// designer host, and all others are detached and disposed.
		/// </summary>
		private void DisposeOrRecycleControl( Control container )
		{
			if ( null == container )
				return;

			IDesignerHost designerHost = this.DesignerHost;

			// move the hosted controls back to the host control before getting rid of the container
			if ( container is DockableWindow || container is WindowDockingArea || container is AutoHideControl )
			{
				// Works on a snapshot, because reparenting a child removes it from
				// container.Controls during the loop. Controls inside nested DockableWindows are
				// moved back to HostControl as well.
				foreach ( Control child in new ArrayList( container.Controls ) )
				{
					if ( null == child )
						continue;

					if ( child is DockableWindow )
					{
						foreach ( Control grandChild in new ArrayList( child.Controls ) )
						{
							if ( null != grandChild && ! grandChild.Disposing && ! grandChild.IsDisposed )
								this.AttachControlToParent( grandChild, this.HostControl );
						}
					}

					if ( ! child.Disposing && ! child.IsDisposed )
						this.AttachControlToParent( child, this.HostControl );
				}
			}

			if ( container.IsDisposed )
				return;

			// inherited containers cannot be destroyed so keep them around for reuse
			if ( this.IsInheritedComponent( container ) )
			{
				container.Visible = false;

				if ( ! this.IsDisposing )
				{
					if ( container is DockableWindow && ! this.UnusedDockableWindows.Contains( container ) )
					{
						this.UnusedDockableWindows.Add( container );
						return;
					}

					if ( container is WindowDockingArea && ! this.UnusedWindowDockingAreas.Contains( container ) )
					{
						this.UnusedWindowDockingAreas.Add( container );
						return;
					}

					if ( container is UnpinnedTabArea && ! this.UnusedUnpinnedTabAreas.Contains( container ) )
						this.UnusedUnpinnedTabAreas.Add( container );
				}

				return;
			}

			if ( null != designerHost )
			{
				try
				{
					// Failures from the designer host are discarded.
					designerHost.DestroyComponent( container );
				}
				catch 
				{
				}
			}
			else
			{
				// Outside a designer the container is detached before Dispose, unless it is
				// already disposing.
				if ( ! container.Disposing )
				{
					this.AttachControlToParent( container, null );

					container.Dispose( );
				}
			}
		}// end DisposeOrRecycleControl


		/// <summary>
		/// Returns false without a designer host. A DockableControlDesignerBase designer answers
		/// first. Otherwise the component counts as inherited when the inheritance service marks it
		/// Inherited or InheritedReadOnly.
		/// </summary>
		internal bool IsInheritedComponent( System.ComponentModel.Component component ) 
		{
			IDesignerHost designerHost = this.DesignerHost;

			if ( null == designerHost )
				return false;

			DockableControlDesignerBase designer = designerHost.GetDesigner( component ) as DockableControlDesignerBase;

			if ( null != designer )
				return designer.IsInheritedControl;

			IInheritanceService service = this.GetService( typeof( IInheritanceService ) ) as IInheritanceService;

			if ( null == service )
				return false;

			InheritanceAttribute inheritance = service.GetInheritanceAttribute( component );

			return  ( inheritance == InheritanceAttribute.Inherited || inheritance == InheritanceAttribute.InheritedReadOnly );
		}

		#region IsInheritedReadOnly

		/// <summary>
		/// True only when the manager itself is InheritedReadOnly. It is false when there is no
		/// inheritance service.
		/// </summary>
		private bool IsInheritedReadOnly
		{
			get 
			{
				IInheritanceService service = this.GetService( typeof( IInheritanceService ) ) as IInheritanceService;

				if ( null == service )
					return false;

				InheritanceAttribute inheritance = service.GetInheritanceAttribute( this );

				return ( inheritance == InheritanceAttribute.InheritedReadOnly );
			}
		}
		#endregion


		#endregion // Container cleanup
	}
}// end namespace
