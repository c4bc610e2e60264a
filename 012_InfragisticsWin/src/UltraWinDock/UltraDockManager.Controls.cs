/*
 * Creates, recycles and parents the child controls that the dock manager places on its host:
 * unpinned tab areas, the auto-hide control, window docking areas, dockable windows and floating
 * windows. It also measures the host area left over by docked children, tracks which control pane
 * is active and follows the host form's activation events. The Acquire and Ensure methods first
 * take a control from a lazily created stock of unused ones, then create one through the designer
 * host when there is one, else with new. AttachControlToParent is the shared path for moving any
 * of these controls under a new parent. Form and host event handlers funnel into UpdateActivePane,
 * which a flag guards against reentry.
 */
#region Using directives

using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Resources;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;

using Infragistics.Win;
using Infragistics.Win.UltraWinDock.Design;
using Infragistics.Shared;

#endregion // Using directives

namespace Infragistics.Win.UltraWinDock
{
	public partial class UltraDockManager : UltraComponentControlManagerBase, IUltraLicensedComponent, ISupportInitialize, ISerializable, IDeserializationCallback, IImageListProvider
	{
		#region Coersion for UltraDockManager "additions/deletions"

		/// <summary>
		/// Returns null for a null type, for a type not derived from Control, or when there is no
		/// designer host, so callers fall back to constructing the control with new. Creating the
		/// control through the host makes it a sited designer component under the given name.
		/// </summary>
		private Control CreateDesignerControl( Type componentType, string name )
		{
			if (componentType == null || componentType.IsSubclassOf(typeof(Control)) == false)
				return null;

			IDesignerHost host = this.DesignerHost;
			return host == null ? null : host.CreateComponent( componentType, name ) as Control;
		}

        /// <summary>
        /// True when at least one slot of unpinnedTabAreas holds a tab area. A slot stays null
        /// until RegisterUnpinnedTabArea fills it.
        /// </summary>
        private bool HasUnpinnedTabAreas
        {
            get
            {
                foreach (UnpinnedTabArea tabArea in this.unpinnedTabAreas)
                    if (tabArea != null) return true;
                return false;
            }
        }

	    /// <summary>
	    /// Builds the name from the host control's name and the side: host "Form1" with
	    /// DockedSide.Left gives "_Form1UnpinnedTabAreaLeft". HostControl must be set, because its
	    /// Name is read directly.
	    /// </summary>
	    internal string BuildUnpinnedTabAreaName(DockedSide side)
	    {
			string containerName =  this.HostControl.Name;

			return string.Format("_{0}UnpinnedTabArea{1}", containerName, side.ToString());
	    }

	    /// <summary>
	    /// A stocked tab area is reused only if its Dock already matches the side. It is then taken
	    /// out of the stock and registered, skipping the Dock, Owner and parenting steps that a
	    /// newly created area goes through below.
	    /// </summary>
	    private void EnsureUnpinnedTabArea(DockedSide dockedSide)
        {
            UnpinnedTabArea tabArea = null;
			if (this.UnusedUnpinnedTabAreas.Count > 0)
			{
				DockStyle desiredDock = ToDockStyle(dockedSide);
				foreach (UnpinnedTabArea area in this.UnusedUnpinnedTabAreas)
				{
					if (area.Dock == desiredDock)
					{
						tabArea = area;
						break;
					}
				}

				if (tabArea != null)
				{
					this.UnusedUnpinnedTabAreas.Remove(tabArea);
					this.RegisterUnpinnedTabArea(tabArea);
					return;
				}
			}
            
            string name = this.BuildUnpinnedTabAreaName(dockedSide);
            tabArea = this.CreateDesignerControl(typeof(UnpinnedTabArea), name) as UnpinnedTabArea;

			if (tabArea == null)
			{
				tabArea = new UnpinnedTabArea();
				tabArea.Name = name;
			}

            // Dock must be set before RegisterUnpinnedTabArea, which derives the array slot from
            // it.
            tabArea.Dock = ToDockStyle(dockedSide);
            tabArea.Owner = this;
            this.RegisterUnpinnedTabArea(tabArea);
            this.AttachControlToParent(tabArea, this.HostControl);
        }

        /// <summary>
        /// Moves control under parent, or detaches it when parent is null. Window handles are
        /// created first, and layout stays suspended while the control is added. Every failure is
        /// swallowed, so the caller cannot tell whether the move happened.
        /// </summary>
        internal void AttachControlToParent(Control control, Control parent)
        {
			#region Handle special design-time scenario where the dock manager is placed on main form before HostControl is added

			if (control == null)
				return;

			// At design time, while the designer host has no root component yet, nothing is
			// parented.
			if (this.DesignerHost != null && this.DesignerHost.RootComponent == null)
				return;
			#endregion Handle special design-time scenario where the dock manager is placed on main form before HostControl is added
			
			#region Return if disposing or disposed
            // Make sure we aren't trying to move a disposed or disposing control into another control.

			if (!this.IsDesignMode)
			{
				// At run time nothing moves while the manager itself is being disposed. At design
				// time this check is skipped.
				if (this.IsDisposing)
					return;
			}

			if (control.Disposing || control.IsDisposed)
				return;

			if (parent != null)
			{
				if (parent.IsDisposed || parent.Disposing )
					return;
			}
			#endregion Return if disposing or disposed
			
			#region Make sure the window handle is created for the controls
            // Reading Handle forces the window handle to be created, and CreateControl then
            // creates the control if needed. Errors are ignored, so a control that cannot create
            // its handle is still parented.
            if ( !control.IsHandleCreated || !control.Created )
            {
				// Force handle creation.
                //
				try
				{
					IntPtr handle = control.Handle;
					control.CreateControl();
				}
				catch
				{
				}
            }

			// A parent that is a Form is left out, so it is not forced to create its window here.
			if ( parent != null && ! parent.IsHandleCreated && ! ( parent is Form ) )
			{
				// Force handle creation on the parent.
				//
				try
				{
					IntPtr handle = parent.Handle;
					parent.CreateControl();
				}
				catch
				{
				}
			}
			#endregion Make sure the window handle is created for the controls

			// The assertion covers the reparenting and focus calls that follow. The outer catch
			// swallows any exception, including one thrown by the assertion itself.
			try
			{
				// Give 'em permission
				//
				UIPermission uiPermission = new UIPermission( UIPermissionWindow.SafeTopLevelWindows );
				uiPermission.Assert();

				// if the new parent of the control is the same as the old one, just make sure the control
				// is in the control collection of the parent and return.
				//
				Control oldParent = control.Parent;
				// When the parent is unchanged, the control is only re-added if it has dropped out
				// of the collection, and tree view styles are re-applied. Focus and layout are
				// left alone. This branch also covers the case where both the old and the new
				// parent are null.
				if ( oldParent == parent )
				{
					if ( parent != null && ! parent.Contains( control ) )
						parent.Controls.Add( control );

					// Handle any TreeView among the controls
					//
					this.ApplyTreeViewStyles( control );
					return;
				}

				// Focus issues:
				// If the control holds the active control of its form, move the focus to its parent.
				//
				if ( oldParent != null )
				{
					Form oldParentForm = oldParent.FindForm( );

					// At run time, if the control or one of its descendants is the old form's
					// active control, focus is handed to the control's current parent before the
					// control is removed. That way the form does not keep an active control that
					// has left it. Failures here are ignored.
					if ( ! this.IsDesignMode && oldParentForm != null &&
						( oldParentForm.ActiveControl == control ||
						control.Contains( oldParentForm.ActiveControl ) ) )
					{
						try
						{
							oldParentForm.ActiveControl = control.Parent;
						}
						catch
						{
						}
					}

					// The control is removed from the old parent and its Parent cleared before it
					// is added anywhere else.
					oldParent.Controls.Remove( control );
					control.Parent = null;
				}

				if ( parent != null )
				{
					// Layout is suspended on both the parent and its form while the control is
					// added. It is resumed with false, so no immediate layout pass is forced. At
					// run time the form is then activated.
					parent.SuspendLayout( );
					Form parentForm = parent.FindForm( );
					if ( parentForm != null )
						parentForm.SuspendLayout( );

					parent.Controls.Add( control );
					// explicitly set the parent here because it's 
					// not always set correctly when adding controls to the collection.
					control.Parent = parent;

					if ( parentForm != null )
					{
						parent.ResumeLayout( false );
						
						parentForm.ResumeLayout( false );
						if ( ! this.IsDesignMode )
						{
							parentForm.Activate( );
						}
					}
					else
						parent.ResumeLayout( false );
				}
				else
					control.Parent = null;

				// Handle any TreeView among the controls
				//
				this.ApplyTreeViewStyles( control );

			}
			catch (Exception )
			{
			}
        }

		/// <summary>
		/// Walks control depth first and calls DockWindowNative.RefreshTreeView on each TreeView it
		/// finds. Children of a TreeView are not visited.
		/// </summary>
		internal void ApplyTreeViewStyles( Control control )
		{
			TreeView treeView = control as TreeView;

			if ( treeView != null )
			{
				DockWindowNative.RefreshTreeView( treeView );
				return;
			}

			// Recursive call for the child controls
			//
			foreach ( Control childControl in control.Controls )
				this.ApplyTreeViewStyles( childControl );
   		}

        /// <summary>
        /// For host "Form1" this gives "_Form1AutoHideControl". HostControl must not be null.
        /// </summary>
        internal string BuildAutoHideControlName()
        {
            string containerName =  this.HostControl.Name;

            return string.Format("_{0}AutoHideControl", containerName);
        }

        /// <summary>
        /// Only one auto-hide control is kept. If one already exists, including one recorded by
        /// ManagedControlInitialized, nothing is created. A new one is made through the designer
        /// when possible, owned by this manager and attached to the host control.
        /// </summary>
        private void EnsureAutoHideControl()
        {
            // If we already have one, exit.
            //
            if (this.AutoHideControl != null)
                return;

            string name = this.BuildAutoHideControlName();
            this.autoHideControl = this.CreateDesignerControl(typeof(AutoHideControl), name) as AutoHideControl;

            if (this.autoHideControl == null)
            {
                this.autoHideControl = new AutoHideControl();
                this.autoHideControl.Name = name;
            }
            
            this.autoHideControl.Owner = this;
            this.AttachControlToParent(this.autoHideControl, this.HostControl);
        }

        /// <summary>
        /// Creates all four side tab areas only when none is registered at all. If some slots are
        /// already filled, the empty ones are not created here. The auto-hide control is ensured in
        /// either case.
        /// </summary>
        private void EnsureDockingAreas()
        {
			// We must have all four.
			//
            if (!this.HasUnpinnedTabAreas)
            {
                this.EnsureUnpinnedTabArea(DockedSide.Left);
                this.EnsureUnpinnedTabArea(DockedSide.Right);
                this.EnsureUnpinnedTabArea(DockedSide.Top);
                this.EnsureUnpinnedTabArea(DockedSide.Bottom);
            }

			this.EnsureAutoHideControl();
        }

        /// <summary>
        /// The returned area is added to WindowDockingAreas and owned by this manager. It gets the
        /// manager's context menu, AllowDrop (when CanSetAllowDrop allows it) and the host
        /// control's font.
        /// </summary>
        private WindowDockingArea AcquireWindowDockingArea()
        {
            WindowDockingArea windowDockingArea = null;
            // get one from a stock of unused
            //
            if (this.UnusedWindowDockingAreas.Count > 0)
            {
                int lastIndex = this.UnusedWindowDockingAreas.Count - 1;
                windowDockingArea = this.UnusedWindowDockingAreas[lastIndex] as WindowDockingArea;
                this.UnusedWindowDockingAreas.RemoveAt(lastIndex);
                // The disposed area has already been removed from the stock, so the recursive call
                // moves on to the next entry. Once the stock is empty, a new area is created and
                // the recursion ends.
                if (windowDockingArea.IsDisposed || windowDockingArea.Disposing)
                {
                    // Do not maintain a reference to disposed Windows.Forms controls.  
                    // They can only be recreated, not reconstructed.
                    //
                    return this.AcquireWindowDockingArea();
                }
            }
            else
            {
                // With a designer host the area is created as a sited component; otherwise it is
                // constructed directly.
                IDesignerHost host = this.DesignerHost;
                if (host != null)
                    windowDockingArea = host.CreateComponent(typeof(WindowDockingArea)) as WindowDockingArea;
                else
                    windowDockingArea = new WindowDockingArea();
            }

            this.UpdateContextMenu(windowDockingArea);

			if (this.CanSetAllowDrop)
				windowDockingArea.AllowDrop = this.AllowDrop;
			
			if (this.HostControl != null)
				windowDockingArea.Font = this.HostControl.Font;

            this.WindowDockingAreas.Add(windowDockingArea);
            windowDockingArea.Owner = this;

            return windowDockingArea;
        }

        /// <summary>
        /// Returns a new DefaultFloatingWindowContainer. AcquireFloatingWindowContainer calls it
        /// under an UnmanagedCode assertion.
        /// </summary>
        private FloatingWindowContainer CreateFloatingWindowContainer()
        {
            return new DefaultFloatingWindowContainer();
		}

        /// <summary>
        /// Can return null. That happens when the UnmanagedCode assertion or the creation throws
        /// and the AllWindows assertion also fails; in that case nothing is created or added to
        /// FloatingWindows, so callers must check. Stocked containers are reused from the end of
        /// the list.
        /// </summary>
        private FloatingWindowContainer AcquireFloatingWindowContainer()
        {
            FloatingWindowContainer floatingWindow = null;
			// get one from a stock of unused
			//
			if (this.UnusedFloatingWindows.Count > 0)
			{
				int lastIndex = this.UnusedFloatingWindows.Count - 1;
				floatingWindow = this.UnusedFloatingWindows[ lastIndex ] as FloatingWindowContainer;
				this.UnusedFloatingWindows.RemoveAt( lastIndex );
			}
			else
			{
				// If asserting UnmanagedCode or creating the default container throws, the catch
				// falls back to a plain FloatingWindowContainer. It does so only if the AllWindows
				// permission can be asserted.
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				try
				{
					sp.Assert( );
					floatingWindow = this.CreateFloatingWindowContainer( );
				}
				catch ( Exception )
				{
					// If we don't have UnmanagedCode permission we will still be allowed to create a FloatingWindowContainer with no
					// fancy painting. We need to check for AllWindowsPermission in that case
					//
					UIPermission uiPermission = new UIPermission(UIPermissionWindow.AllWindows);
					try
					{
						uiPermission.Assert();
					}
					catch (Exception )
					{
						return null;
					}

					floatingWindow = new FloatingWindowContainer( );

				}
			}

			// Reused and new containers alike get AllowDrop and are added to FloatingWindows. The
			// floater's Owner is assigned separately, by AssignFloatingWindowOwners.
			if ( this.CanSetAllowDrop )
				floatingWindow.AllowDrop = this.AllowDrop;

			this.FloatingWindows.Add( floatingWindow );
            
			return floatingWindow;
      }

        /// <summary>
        /// Follows the same take-from-stock-then-create steps as AcquireWindowDockingArea, without
        /// the font step. The result is added to DockableWindows and owned by this manager.
        /// </summary>
        private DockableWindow AcquireDockableWindow()
        {
            DockableWindow dockableWindow = null;
            // get one from a stock of unused
            //
            if (this.UnusedDockableWindows.Count > 0)
            {
                int lastIndex = this.UnusedDockableWindows.Count - 1;
                dockableWindow = this.UnusedDockableWindows[lastIndex] as DockableWindow;
                this.UnusedDockableWindows.RemoveAt(lastIndex);
                // The disposed window is already out of the stock, so recursing moves on to the
                // next entry or, once the stock is empty, creates a new window.
                if (dockableWindow.IsDisposed || dockableWindow.Disposing)
                {
                    // Do not maintain a reference to disposed Windows.Forms controls.  
                    // They can only be recreated, not reconstructed.
                    //
                    return this.AcquireDockableWindow();
                }
            }
            else
            {
                IDesignerHost host = this.DesignerHost;
                if (host != null)
                    dockableWindow = host.CreateComponent(typeof(DockableWindow)) as DockableWindow;
                else
                    dockableWindow = new DockableWindow();
            }

            this.UpdateContextMenu(dockableWindow);

			if (this.CanSetAllowDrop)
				dockableWindow.AllowDrop = this.AllowDrop;

            this.DockableWindows.Add(dockableWindow);
            dockableWindow.Owner = this;

            return dockableWindow;
        }

        /// <summary>
        /// A pane whose container is missing or disposed gets a freshly acquired DockableWindow,
        /// linked both ways between window and pane. The container is then undocked (Dock None) and
        /// follows the manager's Enabled state. It is visible only when both the manager and the
        /// pane are visible.
        /// </summary>
        private void ArrangeControlPane(DockableControlPane pane, WindowDockingArea windowDockingArea)
        {
            DockableWindow dockableWindow = pane.Container;
            if (dockableWindow == null || dockableWindow.Disposing || dockableWindow.IsDisposed)
            {
                dockableWindow = this.AcquireDockableWindow();
                dockableWindow.ControlPane = pane;
                pane.Container = dockableWindow;
            }

            dockableWindow.Enabled = this.Enabled;
            dockableWindow.Dock = DockStyle.None;
            dockableWindow.Visible = this.Visible && pane.IsVisible;

            // The container is placed in the docking area before the pane's control is placed in
            // the container, so the control moves into a container that already sits in the
            // docking area.
            this.AttachControlToParent(pane.Container, windowDockingArea);
            this.AttachControlToParent(pane.Control, pane.Container);
        }
    	#endregion // Coersion for UltraDockManager "additions/deletions"

  		#region INTERNAL Methods and Properties

  		#region IsDisposing
		/// <summary>
		/// Returns the isDisposing field. AttachControlToParent reads it at run time to refuse
		/// moving controls while the manager is being disposed.
		/// </summary>
		internal bool IsDisposing
		{
			get
			{
				return this.isDisposing;
			}
		}
		#endregion IsDisposing

		#region ManagedControlInitialized (override)
            /// <summary>Called when a managed child control (such as a WindowDockingArea or DockableWindow) is initialized.</summary>
            /// <param name="control">The control being initialized.</param>
		protected override void ManagedControlInitialized( Control control )
		{
			// Sorts each initialized child into the manager's bookkeeping. Docking areas and
			// dockable windows go to their unused stocks, unless they are already tracked as used
			// or unused. An AutoHideControl replaces the current one, and other controls are
			// ignored.
			if ( control == null )
				return;

			if ( control is UnpinnedTabArea )
			{
                // Placed UnpinnedTabAreas shouldn't be stocked.
                //
                if (control.Dock == DockStyle.None)
                    this.UnusedUnpinnedTabAreas.Add(control);
                else
                    this.RegisterUnpinnedTabArea((UnpinnedTabArea)control);
                
				return;
			}

			if ( control is WindowDockingArea )
			{
				// The Contains checks keep a control from being stocked twice, or stocked while it
				// is in use. Either would let an Acquire method hand out the same control twice.
				if ( this.WindowDockingAreas.Contains( control ) ||
					this.UnusedWindowDockingAreas.Contains( control ) )
				{
					return;
				}

				this.UnusedWindowDockingAreas.Add( control );

				return;
			}

			if ( control is DockableWindow )
			{
				if ( this.DockableWindows.Contains( control ) ||
					this.UnusedDockableWindows.Contains( control ) )
				{
					return;
				}

				this.UnusedDockableWindows.Add( control );

				return;
			}

			if ( control is AutoHideControl )
			{
				this.autoHideControl = (AutoHideControl)control;
				return;
			}
		}
		#endregion  //ManagedControlInitialized

        #region ReinitializeControlPanes
        /// <summary>
        /// Passes ControlPanes as the collection and AddControlPaneToCollection as the PaneFilter
        /// callback to FindPaneByFilter, and discards the returned pane.
        /// </summary>
        private void ReinitializeControlPanes()
        {
            this.FindPaneByFilter(this.ControlPanes, new PaneFilter(this.AddControlPaneToCollection));
        }
        #endregion //ReinitializeControlPanes

        #region UpdateUnpinnedTabAreas
        /// <summary>
        /// Expects the slot array to have four entries, indexed by DockedSide. Empty slots are
        /// skipped, and each present area takes the manager's Enabled state and the visibility that
        /// IsUnpinnedTabAreaVisible computes.
        /// </summary>
        private void UpdateUnpinnedTabAreas()
        {
            for (int index = 0; index < 4; index++)
            {
                UnpinnedTabArea tabArea = this.unpinnedTabAreas[index];
                if (tabArea == null)
                    continue;
                tabArea.Enabled = this.Enabled;
                tabArea.Visible = this.IsUnpinnedTabAreaVisible(tabArea);
            }
        }
        #endregion //UpdateUnpinnedTabAreas

        #region IsUnpinnedTabAreaVisible
        /// <summary>
        /// A tab area is visible only when three things hold: the manager is visible,
        /// ShowUnpinnedTabAreasResolved is exactly DefaultableBoolean.True, and the area holds at
        /// least one tab group. A null area is never visible.
        /// </summary>
        internal bool IsUnpinnedTabAreaVisible(UnpinnedTabArea tabArea)
        {
            if (tabArea == null)
                return false;

            return (this.Visible && this.ShowUnpinnedTabAreasResolved == DefaultableBoolean.True &&
                tabArea.TabGroups.Count > 0);
        }
        #endregion //IsUnpinnedTabAreaVisible

        #region FindUnpinnedTabArea
        /// <summary>
        /// Converts the pane's dock area location to a DockStyle and returns the first registered
        /// area with that Dock, or null if none matches.
        /// </summary>
        private UnpinnedTabArea FindUnpinnedTabArea(DockableControlPane pane)
        {
            DockStyle dock = DockAreaPane.ToDockStyle(pane.DockAreaPane.DockedLocation);
            foreach (UnpinnedTabArea tabArea in this.UnpinnedTabAreas)
            {
                if (tabArea != null && tabArea.Dock == dock)
                    return tabArea;
            }

            return null;
        }
        #endregion //FindUnpinnedTabArea

        #region RefreshUnpinnedTabAreaVisibility
        /// <summary>
        /// Applies the same visibility rule as UpdateUnpinnedTabAreas but leaves Enabled unchanged.
        /// </summary>
        private void RefreshUnpinnedTabAreaVisibility()
        {
            // We will show/hide these guys based on their contents. 
            // If they have no controlpanes, we'll hide the tab area.
            //
            foreach (UnpinnedTabArea unpinnedTabArea in this.UnpinnedTabAreas)
            {
                if (unpinnedTabArea != null)
                    unpinnedTabArea.Visible = this.IsUnpinnedTabAreaVisible(unpinnedTabArea);
            }
        }
        #endregion //RefreshUnpinnedTabAreaVisibility

        #region SetFloatingWindowsVisible
        /// <summary>
        /// With false, every floating window is hidden. With true, windows with no dock area pane,
        /// or whose pane is not visible, are hidden; the rest are shown when the manager is visible
        /// and ShowFloatingWindows is set. At design time, HideFloatingWindowsAtDesignTime hides
        /// those as well.
        /// </summary>
        private void SetFloatingWindowsVisible(bool includeVisibleFloatingWindows)
        {
			foreach (FloatingWindowContainer floater in this.FloatingWindows)
			{
				if (!includeVisibleFloatingWindows
					|| floater.DockAreaPane == null || !floater.DockAreaPane.IsVisible)
				{
					floater.Visible = false;
				}
				else
				{
					if (this.IsDesignMode)
						floater.Visible = includeVisibleFloatingWindows && this.Visible && this.ShowFloatingWindows && !this.HideFloatingWindowsAtDesignTime;
					else
						floater.Visible = includeVisibleFloatingWindows && this.Visible && this.ShowFloatingWindows;
				}
			}
        }
        #endregion //SetFloatingWindowsVisible

        #region GetRemainingBounds
        /// <summary>
        /// Starts from the host's DisplayRectangle and cuts away each visible side-docked child
        /// whose priority level is at least minPriorityLevel. Fill and None children are ignored.
        /// Example: with a display of (0,0,800,600), a qualifying Left child 100 wide and a Bottom
        /// child 30 high give X=100, Width=700, Height=570. Returns Rectangle.Empty when there is
        /// no host.
        /// </summary>
        internal Rectangle GetRemainingBounds(int minPriorityLevel)
        {
            Control parent = this.HostControl;
            if (parent == null)
                return Rectangle.Empty;

            // check our host to see which controls get calculated.
            Rectangle hostRectangle = parent.DisplayRectangle;
            for (int index = 0; index < parent.Controls.Count; index++)
            {
                Control child = parent.Controls[index];
                if (!child.Visible) 
                    continue;
                int level = DockingAreaManager.GetPriorityLevel(child);
                
                // Children below the threshold stay inside the returned rectangle, so raising
                // minPriorityLevel yields a larger result.
                if (level < minPriorityLevel)
                    continue;
                
                Rectangle bounds = child.Bounds;
                switch (child.Dock)
                {
                    // Left and Top children shift the origin as well as shrinking the rectangle.
                    // Right and Bottom children only shrink it, because they sit at the far edge.
                    case DockStyle.Left:
                        hostRectangle.Width -= bounds.Width;
                        hostRectangle.X += bounds.Width;
                        break;
                    case DockStyle.Right:
                        hostRectangle.Width -= bounds.Width;
                        break;
                    case DockStyle.Top:
                        hostRectangle.Height -= bounds.Height;
                        hostRectangle.Y += bounds.Height;
                        break;
                    case DockStyle.Bottom:
                        hostRectangle.Height -= bounds.Height;
                        break;
                }
            }


            return hostRectangle;
        }
        #endregion //GetRemainingBounds

        #region OuterUnpinnedTabAreaBounds
        internal Rectangle OuterUnpinnedTabAreaBounds
        {
            get
            {
                // Only children with a priority strictly greater than
                // PRIORITY_LEVEL_UNPINNED_TAB_AREA_VERTICAL are cut away, so children at that
                // level remain inside the result.
                return this.GetRemainingBounds(DockingAreaManager.PRIORITY_LEVEL_UNPINNED_TAB_AREA_VERTICAL + 1);
            }
        }
        #endregion  //OuterUnpinnedTabAreaBounds

        #region InnerUnpinnedTabAreaBounds
        internal Rectangle InnerUnpinnedTabAreaBounds
        {
            get
            {
                // Children at one level below PRIORITY_LEVEL_UNPINNED_TAB_AREA_HORIZONTAL and
                // above are all cut away.
                return this.GetRemainingBounds(DockingAreaManager.PRIORITY_LEVEL_UNPINNED_TAB_AREA_HORIZONTAL - 1);
            }
		}
		#endregion //InnerUnpinnedTabAreaBounds

        #region InnerDockAreaBounds
		/// <summary>
		/// Gets the bounds of the part of the HostControl being used by the DockAreas.
		/// </summary>
		/// <returns>A Rectangle representing the docked area</returns>
        internal Rectangle InnerDockAreaBounds
        {
            get
            {
                // The threshold drops by one for each tracked docking area. For example, with
                // three areas, children at PRIORITY_LEVEL_DOCKED_WINDOW - 3 and above are cut
                // away.
                return this.GetRemainingBounds(DockingAreaManager.PRIORITY_LEVEL_DOCKED_WINDOW - this.WindowDockingAreas.Count);
            }
        }
        #endregion //InnerDockAreaBounds

		#region InnerDockedControlsBounds
		/// <summary>
		/// Unlike GetRemainingBounds, this reads child edges instead of subtracting sizes, and it
		/// ignores priority levels. Despite their names, right holds the largest Right of the
		/// Left-docked children (the result's left edge) and left the smallest Left of the
		/// Right-docked children (its right edge). Likewise bottom holds the largest Bottom of the
		/// Top-docked children and top the smallest Top of the Bottom-docked ones.
		/// </summary>
		internal Rectangle InnerDockedControlsBounds
		{
			get
			{
				Rectangle hostRectangle = Rectangle.Empty;
				ContainerControl parent = this.HostControl;
				if (parent == null)
					return hostRectangle;

				// Reset bounds in preparation
				hostRectangle = parent.DisplayRectangle;

				int right, left, bottom, top;
				int invalid = -1;
				right = left = bottom = top = invalid;

				foreach (Control child in parent.Controls)
				{
					if ( ! child.Visible )
						continue;

					switch ( child.Dock )
					{
						case DockStyle.Left :
							if ( right != invalid && child.Right <= right )
								continue;

							right = child.Right;
							continue;
						case DockStyle.Right :
							if ( left != invalid && child.Left >= left )
								continue;

							left = child.Left;
							continue;

						case DockStyle.Top :
							if ( bottom != invalid && child.Bottom <= bottom )
								continue;

							bottom = child.Bottom;
							continue;

						case DockStyle.Bottom :
							if ( top != invalid && child.Top >= top )
								continue;

							top = child.Top;
							continue;
					}
				}

				// A side with no visible docked child falls back to the matching edge of the
				// display rectangle.
				if ( right == invalid )
					right = hostRectangle.Left;

				if ( left == invalid )
					left = hostRectangle.Right;

				if ( bottom == invalid )
					bottom =hostRectangle.Top;

				if ( top == invalid )
					top = hostRectangle.Bottom;

				// Example: with a display of (0,0,800,600), a Left child ending at x=200, a Top
				// child ending at y=50 and nothing on the other sides, this gives FromLTRB(200,
				// 50, 800, 600).
				Rectangle controlRectangle = Rectangle.FromLTRB( right, bottom, left, top );

				return controlRectangle;
			}
		}
		#endregion // InnerDockedControlsBounds
        
		#region UnpinnedTabAreas

		internal UnpinnedTabArea GetUnpinnedTabArea( DockedSide dockedSide ) 
		{
            // Indexes the slot array by the DockedSide value. Returns null when no area is
            // registered for that side.
            return this.unpinnedTabAreas[(int)dockedSide];
		}

        private void RegisterUnpinnedTabArea( UnpinnedTabArea unpinnedTabArea )
        {
            // The slot comes from the area's Dock, and any non-side Dock maps to Left, so the
            // caller must set Dock first. A second area for the same side replaces the first one
            // in the slot.
            DockedSide dockedSide = ToDockedSide(unpinnedTabArea.Dock);
            int index = (int)dockedSide;
            this.unpinnedTabAreas[index] = unpinnedTabArea;
        }
        #endregion //UnpinnedTabAreas

        #region AutoHideControl
        internal AutoHideControl AutoHideControl
        {
            get { return this.autoHideControl; }
        }
        #endregion //AutoHideControl

		#region Miscellaneous Collections
		internal ArrayList WindowDockingAreas
		{
			get
			{
                // Lazily created list of docking areas in use. AcquireWindowDockingArea adds to
                // it, and InnerDockAreaBounds counts it.
                if (this.windowDockingAreas == null)
                    this.windowDockingAreas = new System.Collections.ArrayList(4);

				return this.windowDockingAreas;
			}
		}

		internal ArrayList DockableWindows
		{
			get
			{
                // Lazily created list of the dockable windows handed out by AcquireDockableWindow.
                if (this.dockableWindows == null)
                    this.dockableWindows = new System.Collections.ArrayList(5);

				return this.dockableWindows;
			}
		}

		internal ArrayList FloatingWindows
		{
			get
			{
                // Lazily created. Every container that AcquireFloatingWindowContainer returns is
                // added here, and visibility updates, owner assignment and name lookup all walk
                // this list.
                if (this.floatingWindows == null)
                    this.floatingWindows = new ArrayList(5);

				return this.floatingWindows;
			}
		}

        internal UnpinnedTabArea[] UnpinnedTabAreas 
        {
            get
            {
                // Returns the slot array itself, so writes through it change the registered areas
                // directly.
                return this.unpinnedTabAreas;
            }
        }

        internal ArrayList UnusedDockableWindows
        {
            get
            {
                // Stock of unused dockable windows, kept in the captionList field.
                // ManagedControlInitialized fills it, and AcquireDockableWindow takes from its
                // end.
                if (this.captionList == null)
                    this.captionList = new ArrayList(3);

                return this.captionList;
            }
        }


        internal ArrayList UnusedWindowDockingAreas
        {
            get
            {
                // Stock of unused docking areas, kept in the pinnedPaneList field.
                // ManagedControlInitialized fills it, and AcquireWindowDockingArea takes from its
                // end.
                if (this.pinnedPaneList == null)
                    this.pinnedPaneList = new ArrayList(3);

                return this.pinnedPaneList;
            }
        }

        internal ArrayList UnusedFloatingWindows
        {
            get
            {
                // Stock of unused floating windows, kept in the unpinnedPaneList field.
                // AcquireFloatingWindowContainer takes from its end.
                if (this.unpinnedPaneList == null)
                    this.unpinnedPaneList = new ArrayList(3);

                return this.unpinnedPaneList;
            }
        }

        internal ArrayList UnusedUnpinnedTabAreas
        {
            get
            {
				// Stock of undocked tab areas, kept in the paneList field. EnsureUnpinnedTabArea
				// takes one only when its Dock matches the requested side.
				if (this.paneList == null)
                    this.paneList = new ArrayList(4);
                                
                return this.paneList;
            }
        }
		#endregion //Miscellaneous Collections

        #region FindControlByName
        internal Control FindControlByName(string name, bool includeContainers)
        {
            Control result = this.FindControlInHierarchy(name);
            // When includeContainers is false and the match is one of the manager's own container
            // types, the result is null. The search does not go on to look for another control
            // with the same name.
            if (includeContainers || result == null)
                return result;

            if (result is WindowDockingArea ||
                result is FloatingWindowContainer ||
                result is AutoHideControl ||
                result is DockableWindow ||
                result is UnpinnedTabArea)
            {
                return null;
            }

            return result;
        }
        /// <summary>
        /// Searches the host container first, then each floating window, each docking area and
        /// finally the auto-hide control; the first match wins. Returns null when hostContainer is
        /// null, even if a floating window holds the name.
        /// </summary>
        private Control FindControlInHierarchy(string name)
        {
            if ( this.hostContainer == null )
                return null;

            Control control = FindControlRecursive(this.hostContainer, name);

            if (control != null)
                return control;

            foreach (FloatingWindowContainer floater in this.FloatingWindows)
            {
                control = FindControlRecursive(floater, name);

                if (control != null)
                    return control;
            }

            foreach (WindowDockingArea windowDockingArea in this.WindowDockingAreas)
            {
                control = FindControlRecursive(windowDockingArea, name);

                if (control != null)
                    return control;
            }

            return FindControlRecursive(this.AutoHideControl, name);
		}

        /// <summary>
        /// Searches depth first, checking the parent before its children. A control matches by its
        /// Name or by its designer Site name, and disposing subtrees are skipped.
        /// </summary>
        private Control FindControlRecursive(Control parent, string name)
        {
			if (parent == null || parent.Disposing)
				return null;

            if (parent.Name == name)
                return parent;

            if (parent.Site != null && parent.Site.Name == name)
                return parent;

            foreach (Control child in parent.Controls)
            {
                Control match = FindControlRecursive(child, name);

                if (match != null)
                    return match;
            }

            return null;	
        }
        #endregion //FindControlByName

		#region Conversion (Side/Style)
		internal static DockStyle ToDockStyle(DockedSide dockedSide)
		{
			// Any DockedSide value other than the four sides maps to DockStyle.None.
			switch (dockedSide)
			{
				case DockedSide.Left:
					return DockStyle.Left; 
				case DockedSide.Right:
					return DockStyle.Right;
				case DockedSide.Top:
					return DockStyle.Top; 
				case DockedSide.Bottom:
					return DockStyle.Bottom;
				default:
					return DockStyle.None;
			}
		}
		internal static DockedSide ToDockedSide(DockStyle dockedSide)
		{
			// Any style other than the four sides, such as Fill or None, maps to Left.
			switch (dockedSide)
			{
				case DockStyle.Left:
					return DockedSide.Left;
				case DockStyle.Right:
					return DockedSide.Right;
				case DockStyle.Top:
					return DockedSide.Top;
				case DockStyle.Bottom:
					return DockedSide.Bottom;
				default:
					return DockedSide.Left;
			}
		}
		#endregion // Conversion (Side/Style)

		#region ShowFloatingWindowContainers()
		internal void ShowFloatingWindowContainers()
		{
			// Shows the floating windows allowed by SetFloatingWindowsVisible's rules.
			// HideFloatingWindowContainers hides all of them.
			this.SetFloatingWindowsVisible(true);
			return;
		}
		#endregion // ShowFloatingWindowContainers()

		#region HideFloatingWindowContainers()
		internal void HideFloatingWindowContainers()
		{
			this.SetFloatingWindowsVisible(false);
		}
		#endregion // HideFloatingWindowContainers()

		#region DeactivatePaneIfInactive
        internal bool DeactivatePaneIfInactive(DockableControlPane pane)
		{		
			// Returns whether the pane still holds focus. Only when the pane is the recorded
			// active pane and has lost focus is activePane cleared and the pane repainted. No
			// events are raised here.
			bool wasActive = IsPaneActivelyFocused( pane );

			// If this pane is also the last active pane, we should set our pane to null
			// so that word can be passed in that we have removed focus/active state from
			// all DockableControlPanes.
			//
			if ( pane == this.activePane )
			{
				if ( ! wasActive )
				{
					this.activePane = null;
					this.InvalidatePane( pane );
				}
			}

			return wasActive;
		}
		#endregion // DeactivatePaneIfInactive

		#region IsPaneActivelyFocused
        /// <summary>
        /// The checks run in order. The result is false while initializing, and true for the drag,
        /// source or previously active pane during a drag or pending drag. At design time the
        /// selection service decides. When the drag manager's pane is a group pane, only the
        /// recorded active pane counts, and any other active drag makes every pane inactive.
        /// Otherwise the pane's form must hold focus and be the active form (or the active MDI
        /// child of the active parent), and its active control must lie in the pane's container.
        /// </summary>
        private bool IsPaneActivelyFocused(DockableControlPane pane)
		{
			// bail while initializing
			//
			if ( this.IsInitializing )
				return false;

			// the panes involved in a drag stay active.
			//
			if ( this.DragManager.IsDragging || this.DragManager.IsDragPending )
			{
				if ( this.DragManager.DragPane == pane )
					return true;

				if ( this.DragManager.SourcePane == pane )
					return true;

				if ( this.DragManager.PreviousActivePane == pane )
					return true;
			}

			if ( this.IsDesignMode)
				return this.IsPaneSelectedAtDesignTime( pane ); 

			if ( this.DragManager.DragPane is DockableGroupPane)
				return pane == this.activePane;

			if ( this.DragManager.IsDragging && this.DragManager.DragPane != null )
				return false;

			// do we have controls?
			//
			if ( pane.Container == null || 
				 pane.Control == null )
			{
				return false;
			}

			// Get the form of the control
			//
			Form form = null;
			try
			{
				// Make sure we can do this.
				//
				UIPermission uiPermission = new UIPermission( UIPermissionWindow.SafeTopLevelWindows );
				uiPermission.Assert();
				// If the assertion or FindForm throws, form stays null and the pane counts as not
				// focused.
				form = pane.Control.FindForm();

			}
			catch (Exception )
			{
			}

			// no form or not active
			//
			if ( form == null || ! form.ContainsFocus)
			{
				return false;
			}

			// make sure the form is our form
			//
			if ( form.IsMdiChild )
			{
				Form mdiParent = form.MdiParent;
				if ( mdiParent != System.Windows.Forms.Form.ActiveForm ||
					mdiParent.ActiveMdiChild != form )
					return false;
			}
			else if ( form != System.Windows.Forms.Form.ActiveForm )
			{
				return false;	
			}

			// search the parent of the active control for our
			// container. If its not there, we need to check the
			// active control itself in case it is the control
			// that contains the focus.
			//
			Control activeControl = form.ActiveControl;
			
			Control control = activeControl;
			// Walks up from the active control. The result is true when it or any ancestor is the
			// container or lies inside it.
			for ( ; control != null; control = control.Parent )
			{
				if ( pane.Container == control ||
					pane.Container.Contains( control ) )
				{
					return true;
				}
			}

			// take into account the active control of that container
			// in case it or one of its parents is the actual Container
			// control that has focus.
			//
			while ( activeControl != null )
			{
				// Walks down instead, following each nested container control's ActiveControl. It
				// stops with false at the first control that is not an IContainerControl.
				if ( activeControl == pane.Container )
					return true;

				if ( !(activeControl is IContainerControl) )
					return false;

				activeControl = ((IContainerControl)activeControl).ActiveControl;
			}

			return false;
		}

		#endregion // IsPaneActivelyFocused	

		#region IsPaneSelectedAtDesignTime
        /// <summary>
        /// True when any selected component is a Control that is the pane's container or lies
        /// inside it. False when there is no selection service, no selection or no container.
        /// </summary>
        private bool IsPaneSelectedAtDesignTime(DockableControlPane pane)
		{
			if ( ! this.IsDesignMode || pane.Container == null )
				return false;

			// Use the selection service if we can
			//
			ISelectionService ss = this.GetService( typeof( ISelectionService ) ) as ISelectionService;

			if ( ss == null )
				return false;

			ICollection selection = ss.GetSelectedComponents( );

			if ( selection == null )
				return false;

			// otherwise if they select a control, make sure our container
			// still contains the control.
			//
			foreach ( object o in selection )
			{
				Control control = o as Control;

				if ( control != null )
				{
					if ( ( pane.Container.Contains( control ) ||
						 pane.Container == control ) )
					{
						return true;
					}
				}
			}

			return false;
		}
		#endregion // IsPaneSelectedAtDesignTime

		#region RefreshActivePane
		internal void RefreshActivePane()
		{
			this.UpdateActivePane();
		}
		#endregion // RefreshActivePane

        #region InvalidatePane(DockablePaneBase pane)

		/// <summary>
		/// Repaints everything that shows the pane's active state: its UI element if one exists,
		/// the floating window holding its dock area container, that container's element tree and
		/// the auto-hide area.
		/// </summary>
		private void InvalidatePane( DockablePaneBase deactivatedPane )
		{
			if ( deactivatedPane == null )
				return;

			// Tell the pane's element (if any) to invalidate its paint
			Infragistics.Win.UIElement ctrlPaneUIElement = this.GetPaneUIElement( deactivatedPane, false );
			if ( ctrlPaneUIElement != null )
				ctrlPaneUIElement.Invalidate( );

			// Invalidate the dockareapane containers
			DockAreaPane pane = deactivatedPane.DockAreaPane;
			if ( pane != null )
			{
				if ( pane.Container != null )
				{
					if ( pane.Container.Parent is FloatingWindowContainer )
						pane.Container.Parent.Invalidate( );

					this.InvalidateElementTree( pane.Container, true, true, true );
				}
				
			}

			this.InvalidateAutoHide( true, false );
		}
        #endregion //InvalidatePane

		#region UpdateActivePane()
		internal void UpdateActivePane()
		{
			// At design time only the docking areas are repainted. At run time isRefreshSuppressed
			// makes a call made during an update, for example from an event handler, return at
			// once. Returning from inside the try still clears the flag in finally.
			if ( this.IsDesignMode )
			{
				this.InvalidateDockingAreas( false, false, true );
				return;
			}

			if ( this.isRefreshSuppressed )
				return;

			this.isRefreshSuppressed = true;

			try
			{
				// Get the existing active pane
				//
				if ( this.activePane != null )
				{
					DockableControlPane activePane = this.activePane;

					// If the recorded pane is still active, nothing changes and no events fire.
					if ( activePane.IsActive )
						return;

					ControlPaneEventArgs e2 = new ControlPaneEventArgs( activePane );
					// PaneDeactivate fires for the old pane before the pane is repainted and
					// cleared, and before PaneActivate fires for the new one.
					this.RaiseDockManagerEvent( DockManagerEventIds.PaneDeactivate, e2 );

					// paint after we've fired the event
					this.InvalidatePane( activePane );
					this.activePane = null;
				}

				// Asks FindPaneByFilter, with no collection given, for a control pane whose
				// IsActive is true. If none is found, activePane stays null and no PaneActivate is
				// raised.
				this.activePane = this.FindPaneByFilter( null, new PaneFilter( this.IsActiveControlPane ) ) as DockableControlPane;

				// if we found it, notify the pane of the change.
				//
				if ( this.activePane != null )
				{
					// Every TabGroup or SlidingGroup pane on the path from the active pane up
					// through its parents is marked as the selected tab.
					DockablePaneBase pane;
					// Select this pane if it is a tab
					//
					for ( pane = this.activePane; pane != null; pane = pane.Parent )
					{
						ChildPaneStyle paneStyle = pane.PaneStyle;

						if ( paneStyle == ChildPaneStyle.TabGroup ||
							paneStyle == ChildPaneStyle.SlidingGroup)
						{
							pane.IsSelectedTab = true;
						}
					}

					this.InvalidatePane( this.activePane );

					ControlPaneEventArgs e = new ControlPaneEventArgs( this.activePane );
					this.RaiseDockManagerEvent( DockManagerEventIds.PaneActivate, e );
				}
			}
			finally
			{
				this.isRefreshSuppressed = false;
			}
		}
		#endregion //UpdateActivePane()

		#region IsActiveControlPane(DockablePaneBase pane, object context)
		/// <summary>
		/// PaneFilter callback used by UpdateActivePane. The context argument is ignored.
		/// </summary>
		private bool IsActiveControlPane(DockablePaneBase pane, object context)
		{
			return pane is DockableControlPane && ( (DockableControlPane)pane ).IsActive;
		}
		#endregion // IsActiveControlPane(DockablePaneBase pane, object context)

		#region UpdateFormFocusState
		/// <summary>
		/// Stores in isDraggingPane whether the host's form currently contains focus. It is false
		/// when there is no form, or when anything in the try throws, including a null HostControl.
		/// </summary>
		private void UpdateFormFocusState()
		{
			try
			{
				// Make sure we can do this.
				//
				UIPermission uiPermission = new UIPermission( UIPermissionWindow.SafeTopLevelWindows );
				uiPermission.Assert();	
				Form form = this.HostControl.FindForm();
				this.isDraggingPane = form != null && form.ContainsFocus;
			}
			catch (Exception )
			{
				this.isDraggingPane = false;
			}
		}
		#endregion // UpdateFormFocusState

		#region SubscribeHostEvents
		/// <summary>
		/// Watching ParentChanged lets the form subscription follow the host when the host is moved
		/// to another form. FontChanged goes to OnHostFontChanged.
		/// </summary>
		private void SubscribeHostEvents( )
		{
			this.SubscribeFormEvents( );

			if ( this.HostControl != null )
			{
				this.HostControl.ParentChanged += new EventHandler( this.OnHostParentChanged );
				this.HostControl.FontChanged += new EventHandler( this.OnHostFontChanged );
			}
		}
        #endregion //SubscribeHostEvents

		#region UnsubscribeHostEvents
		private void UnsubscribeHostEvents( )
		{
			this.UnsubscribeFormEvents( );

			if ( this.HostControl != null )
			{
				// Removing a newly built delegate works because delegates compare equal when their
				// target and method match.
				this.HostControl.ParentChanged -= new EventHandler( this.OnHostParentChanged );
				this.HostControl.FontChanged -= new EventHandler( this.OnHostFontChanged );
			}
		}
        #endregion //UnsubscribeHostEvents

		#region OnHostParentChanged
		private void OnHostParentChanged( object sender, EventArgs e )
		{
			// Rebinds to whatever form the host now sits in, then rechecks the active pane.
			this.UnsubscribeFormEvents( );
			this.SubscribeFormEvents( );
			this.UpdateActivePane( );
		}
        #endregion //OnHostParentChanged

		#region AssignFloatingWindowOwners
		/// <summary>
		/// Every floating window gets hostForm as Owner, which is null after UnsubscribeFormEvents
		/// has run.
		/// </summary>
		private void AssignFloatingWindowOwners( )
		{
			// Make sure they're all assigned
			//
			foreach ( FloatingWindowContainer floater in this.FloatingWindows )
			{
				floater.Owner = this.hostForm;
			}
		}
        #endregion //AssignFloatingWindowOwners

		#region SubscribeFormEvents
		private void SubscribeFormEvents( )
		{
			// Unsubscribes first, so handlers are never attached twice. When no form is found at
			// run time, the subscription is retried later through BeginInvoke on the host, and
			// that retry tries again if there is still no form. Any exception is swallowed,
			// including one from BeginInvoke.
			this.UnsubscribeFormEvents( );

			if ( this.HostControl == null )
				return;
			
			// Make sure we can do this.
			//
			try
			{
				UIPermission uiPermission = new UIPermission( UIPermissionWindow.SafeTopLevelWindows );
				uiPermission.Assert();

                Form form = this.HostControl.FindForm();
                if (form != null)
                {
                    this.hostForm = form;

                    form.Activated += this.FormActivateHandler;
                    form.Deactivate += this.FormDeactivateHandler;
                    form.ParentChanged += new EventHandler(this.OnFormParentChanged);

                    // A form that is not yet created waits for Load through FormLoadHandler. An
                    // already created modal form gets RefreshFloatingWindows2 at once.
                    if (!form.Created)
                        form.Load += this.FormLoadHandler;
                    else if (form.Modal)
                        this.RefreshFloatingWindows2();
                }
                else if (!this.DesignMode &&
                    !this.HostControl.Disposing &&
                    !this.HostControl.IsDisposed)
                {
                    this.HostControl.BeginInvoke(new MethodInvoker(this.ResubscribeFormEvents));
                }

				//We don't listen for floating panes FindForm because they should
				//be hidden unless the doc manager's host form is even active.
				//However, we do need to make sure that it has an owner to make
				//sure it's "owned" properly
                //
				this.AssignFloatingWindowOwners();
				this.SubscribeMdiParentEvents();
			}
			catch (Exception )
			{
				// Do nothing
			}
        }
		#endregion //SubscribeFormEvents	

		#region UnsubscribeFormEvents
		private void UnsubscribeFormEvents( )
		{
			// Detaches the MDI parent handlers first, then clears hostForm before removing the
			// form handlers. Removing the Load handler is harmless when it was never added.
			if ( this.hostForm == null )
				return;

			this.UnsubscribeMdiParentEvents();

			try
			{
				// Make sure we can do this.
				//
				UIPermission uiPermission = new UIPermission( UIPermissionWindow.SafeTopLevelWindows );
				uiPermission.Assert();

				Form form = this.hostForm;
				if ( form != null )
				{
					this.hostForm = null;
					form.Activated -= this.FormActivateHandler;
					form.Deactivate -= this.FormDeactivateHandler;
					form.ParentChanged -= new EventHandler(this.OnFormParentChanged);
					form.Load -= this.FormLoadHandler;
				}
			}
			catch (Exception )
			{
				// Do Nothing
			}
        }
		#endregion //UnsubscribeFormEvents	

		#region ResubscribeFormEvents
		private void ResubscribeFormEvents( )
		{
			// MethodInvoker target that SubscribeFormEvents queues when the host has no form yet.
			this.SubscribeFormEvents();
		}
		#endregion // ResubscribeFormEvents

		#region OnFormParentChanged
		private void OnFormParentChanged( object sender, EventArgs e)
		{
			// The form's parent decides whether it is an MDI child, so the MDI parent subscription
			// is rebuilt after the active pane is rechecked.
			this.UpdateActivePane( );
			this.SubscribeMdiParentEvents( );
		}
		#endregion //OnFormParentChanged

		#region OnMdiChildActivated(object sender, EventArgs e)
		private void OnMdiChildActivated( object sender, EventArgs e )
		{
			this.UpdateActivePane();
		}
		#endregion //OnMdiChildActivated(object sender, EventArgs e)

		#region SubscribeMdiParentEvents
		private void SubscribeMdiParentEvents()
		{
			// For an MDI child, the form's Parent is the MdiClient, and FindForm on it yields the
			// MDI parent. That form is stored in activeForm and gets the same activation handlers
			// as the host form, plus MdiChildActivate. A host form without a parent gets no MDI
			// subscription.
			this.UnsubscribeMdiParentEvents();

			//Attach us to our parent form if applicable
			//
			if ( this.hostForm == null )
				return;

			try
			{
				//Make sure we can do this.
				//
				UIPermission uiPermission = new UIPermission( UIPermissionWindow.SafeTopLevelWindows );
				uiPermission.Assert();	

				Control parent = this.hostForm.Parent;

				if ( parent == null )
					return;
        
				Form mdiForm = parent.FindForm();
                if (mdiForm != null)
                {
                    this.activeForm = mdiForm;

                    this.activeForm.Activated += this.FormActivateHandler;
                    this.activeForm.Deactivate += this.FormDeactivateHandler;
                    this.activeForm.MdiChildActivate += new EventHandler(this.OnMdiChildActivated);
                }
			}
			catch (Exception )
			{
				// Do Nothing
			}
		}
		#endregion //SubscribeMdiParentEvents	

		#region UnsubscribeMdiParentEvents
		private void UnsubscribeMdiParentEvents()
		{
			// Does nothing unless activeForm is set, and clears it afterwards, so a second call is
			// harmless.
			if ( this.activeForm == null )
				return;

			this.activeForm.Activated -= this.FormActivateHandler;
			this.activeForm.Deactivate -= this.FormDeactivateHandler;
			this.activeForm.MdiChildActivate -= new EventHandler(this.OnMdiChildActivated);
			this.activeForm = null;
		}
		#endregion //UnsubscribeMdiParentEvents	

		#region OnFormDeactivated
		private void OnFormDeactivated(object sender, EventArgs e)
		{
			// Deactivation clears isDraggingPane before the update, and OnFormActivated sets it.
			this.isDraggingPane = false;
			this.UpdateActivePane();
		}
		#endregion // OnFormDeactivated

		#region OnFormActivated
		private void OnFormActivated(object sender, EventArgs e)
		{
			this.isDraggingPane = true;
			this.UpdateActivePane();
		}
		#endregion // OnFormActivated
        
        #region FormLoadHandler

        private EventHandler FormLoadHandler
        {
            get
            {
                // Created on first use and cached in autoHideHandler, so subscribing and
                // unsubscribing use the same delegate, which wraps OnHostFormEvent.
                if (this.autoHideHandler == null)
                {
                    this.autoHideHandler = new EventHandler(this.OnHostFormEvent);
                }

                return this.autoHideHandler;
            }
        }
        #endregion //FormLoadHandler
		#endregion //INTERNAL Methods and Properties
	}
}
