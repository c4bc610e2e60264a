using System;
using System.IO;
using System.Data;
using System.Runtime;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Security.Permissions;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;


namespace Infragistics.Win.UltraWinDock
{
	#region UltraDockManager

	/// <summary>
	/// 	<para>Component that allows end-users to arrange controls by "docking" or anchoring
	/// 	them to the edge of the form or each other. </para>
	/// </summary>
	/// <remarks>
	///		<para><B>UltraDockManager</B> exposes a method and properties to get dockable control pane information.</para>
	///		<para>This class provides a common mechanism for creating a collection of ControlPanes. 
	///			A ControlPane is an encapsulation of a Control such as a TreeView or grid. The ControlPane object
	///			also has information about where it will be located when it is docked. The location is specified by
	///			a DockedLocation value. The type of DockedLocation to use is specified by assigning a value to the
	///			DockedLocation property of the ControlPane object. The UltraDockManager uses the Dockable and
	///			DockedLocation information to allow a developer to build a very sophisticated user interface in a 
	///			fairly straightforward manner.</para>
	/// </remarks>
	public partial class UltraDockManager : UltraComponentControlManagerBase, IUltraLicensedComponent, ISupportInitialize, ISerializable, IDeserializationCallback, IImageListProvider
	{
		/// <summary>
		/// Copies the settings of the specified <see cref="UltraDockManager"/> into this instance.
		/// </summary>
		/// <param name="source">The dock manager to copy from.</param>
		protected virtual void InitializeFrom(UltraDockManager source)
		{
			// Panes are repositioned before any settings are replaced.
			this.RepositionAllPanes();

			bool oldIsCopying = this.isCopying;
			this.isCopying = true;

			// The handler is removed from the outgoing object so that it no longer raises change
			// notifications on this manager.
			if (this.appearances != null)
				((SubObjectBase)this.appearances).SubObjectPropChanged -= this.SubObjectPropChangeHandler;

			// The source's collections and appearance holders are assigned by reference, so both
			// managers share these objects afterwards.
			this.appearances = source.appearances;

			if (this.appearances != null)
			{
				// The shared appearances object is bound to this manager before its handler is
				// attached.
				this.appearances.Initialize(this);
				((SubObjectBase)this.appearances).SubObjectPropChanged += this.SubObjectPropChangeHandler;
			}

			if (this.controlPaneCollection != null)
				((SubObjectBase)this.controlPaneCollection).SubObjectPropChanged -= this.SubObjectPropChangeHandler;

			this.controlPaneCollection = source.controlPaneCollection;

			if (this.controlPaneCollection != null)
				((SubObjectBase)this.controlPaneCollection).SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.ShouldSerializeDefaultPaneSettings() || source.ShouldSerializeDefaultPaneSettings())
				this.DefaultPaneSettings.InitializeFrom(source.paneSettings);

			if (this.ShouldSerializeDefaultGroupSettings() || source.ShouldSerializeDefaultGroupSettings())
				this.DefaultGroupSettings.InitializeFrom(source.groupSettings);

			//DockAreas

			if (this.dockAreaCollection != null)
				((SubObjectBase)this.dockAreaCollection).SubObjectPropChanged -= this.SubObjectPropChangeHandler;

			this.dockAreaCollection = source.dockAreaCollection;

			if (this.dockAreaCollection != null)
				((SubObjectBase)this.dockAreaCollection).SubObjectPropChanged += this.SubObjectPropChangeHandler;

			//Appearances

			if (this.splitterBarAppearanceHolder != null)
				this.splitterBarAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

			this.splitterBarAppearanceHolder = source.splitterBarAppearanceHolder;

			if (this.splitterBarAppearanceHolder != null)
                this.splitterBarAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
            
            
			if (this.unpinnedTabAppearanceHolder != null)
                this.unpinnedTabAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

			this.unpinnedTabAppearanceHolder = source.unpinnedTabAppearanceHolder;

			if (this.unpinnedTabAppearanceHolder != null)
                this.unpinnedTabAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			this.autoHideDelay = source.autoHideDelay;
			this.captionBorderStyle = source.captionBorderStyle;
			this.borderStyle = source.borderStyle;

			this.dragWindowStyle = source.dragWindowStyle;

			this.captionImageSize = source.captionImageSize;
			this.imageSizeTab = source.imageSizeTab;

			this.scaleImage = source.scaleImage;

			this.isAutoHideAllowed = source.isAutoHideAllowed;
			this.isDockingAllowed = source.isDockingAllowed;
			this.isPinningAllowed = source.isPinningAllowed;
			this.isCaptionVisible = source.isCaptionVisible;
			this.isFloatingAllowed = source.isFloatingAllowed;
			this.isTabsVisible = source.isTabsVisible;

			this.defaultableFlag = source.defaultableFlag;

			this.splitterBarWidth = source.splitterBarWidth;

			this.contextMenuEnabled = source.contextMenuEnabled;

			this.buttonStyle = source.buttonStyle;
			this.hotTracking = source.hotTracking;

			this.captionColor = source.captionColor;
			this.autoHideDelay2 = source.autoHideDelay2;

			this.captionButtonAlignment = source.captionButtonAlignment;

			this.isSplitterVisible = source.isSplitterVisible;
			this.animationEnabled = source.animationEnabled;

			this.animationSpeed = source.animationSpeed;

			this.storedWindowStyle = source.storedWindowStyle;
			this.captionStyle = source.captionStyle;
			this.captionTextColor = source.captionTextColor;
			this.allowDropFlag = source.allowDropFlag;

			// isCopying is held true while the base properties are set and is then restored to its
			// saved value.
			this.isCopying = true;
            
            base.SupportThemes = source.SupportThemes;
			base.AlphaBlendMode = source.AlphaBlendMode;
			base.FlatMode = source.FlatMode;
			base.Cursor = source.Cursor;

			this.isCopying = oldIsCopying;

			// Runs after every field has been copied, so it sees the complete new state.
			this.CompleteInitialization();
		}

		private void SerializeToStream( Stream stream, bool forceXml )
		{
			// The stream is checked before a formatter is created.
			if (stream == null)
				throw new ArgumentNullException(ResourceStringLookup.GetString("LE_V2_Exception_44"));

			// forceXml chooses between the XML and binary formatters.
			IFormatter formatter = this.CreateFormatter(forceXml);

			formatter.Serialize(stream, this);
		}

		/// <summary>
		/// Saves the docking configuration of the control panes to a stream in a binary format.
		/// </summary>
		/// <param name="stream">The stream to save the layout to</param>
		/// <remarks>
		/// 	<para class="body">Use this method to save the layout of the control panes-- including location, size, and docking state.</para>
		/// 	<para class="body">This allows you to create your own layout save format depending on your design. This may include XML, persisting binary objects to a database, or saving the stream to the file system.</para>
		/// </remarks>
		public void SaveAsBinary( Stream stream )
		{
			this.SerializeToStream(stream, false);
		}

		/// <summary>
		/// Saves the docking configuration of the control panes to a stream in xml.
		/// </summary>
		/// <param name="stream">The stream to save the layout to</param>
		/// <remarks>
		/// 	<para class="body">Use this method to save the layout of the control panes-- including location, size, and docking state.</para>
		/// 	<para class="body">This allows you to create your own layout save format depending on your design. This may include XML, persisting binary objects to a database, or saving the stream to the file system.</para>
		/// </remarks>
		public void SaveAsXML( Stream stream )
		{
			this.SerializeToStream(stream, true);
		}


		/// <summary>
		/// Returns the <see cref="DockableControlPane"/> related to the control.
		/// </summary>
		/// <param name="control">The control for which the pane is needed.</param>
		/// <returns>The <see cref="DockableControlPane"/> containing the control.</returns>
		public DockableControlPane PaneFromControl( Control control )
		{
			foreach ( DockableControlPane p in this.ControlPanes )
			{
				// if we find a control pane with the same control object return it
				//
				if ( p.Control == control )
					return p;
			}

			return null;
		}

		
		/// <summary>
		/// Returns the <see cref="DockablePaneBase"/> related to the key.
		/// </summary>
		/// <param name="key">The key of the pane.</param>
		/// <returns>The <see cref="DockablePaneBase"/> having the correct key that was passed in</returns>
		public DockablePaneBase PaneFromKey( string key )
		{
			return this.FindPaneByFilter(key, new PaneFilter(this.MatchesKey));
		}

		
		/// <summary>
		/// Returns the <see cref="DockablePaneBase"/> at the specified position.
		/// </summary>
		/// <param name="x">The x screen coordinate.</param>
		/// <param name="y">The y screen coordinate.</param>
		/// <param name="ignoreFloatingWindows">A value indicating whether floating windows should be ignored.</param>
		/// <returns>The <see cref="DockablePaneBase"/> at the specified position.</returns>
		public DockablePaneBase PaneFromPosition( int x, int y, bool ignoreFloatingWindows )
		{
			return this.PaneFromPosition(new Point(x, y), ignoreFloatingWindows);
		}

		
		/// <summary>
		/// Returns the <see cref="DockablePaneBase"/> at the specified position.
		/// </summary>
		/// <param name="pt">The screen position.</param>
		/// <param name="ignoreFloatingWindows">A value indicating whether floating windows should be ignored.</param>
		/// <returns>The <see cref="DockablePaneBase"/> at the specified position.</returns>
		public DockablePaneBase PaneFromPosition( Point pt, bool ignoreFloatingWindows )
		{
			return this.PaneFromPositionInternal(pt, ignoreFloatingWindows, false, false);
		}


		internal DockablePaneBase PaneFromPositionInternal( Point pt, bool ignoreFloatingWindows, bool flyOutOnly, bool suppressFlyOut )
		{
			return this.PaneFromPositionCore(pt, ignoreFloatingWindows, flyOutOnly, suppressFlyOut, null);
		}

		internal DockablePaneBase PaneFromPositionCore( Point pt, bool ignoreFloatingWindows, bool flyOutOnly, bool suppressFlyOut, WindowDockingArea dontCheckWindowDockingArea )
		{
			// The first match wins, so floating windows take precedence over the flyout and over
			// docked areas. The excluded docking area is skipped in both loops.
			if ( !ignoreFloatingWindows )
			{
				foreach ( FloatingWindowContainer window in this.FloatingWindows )
				{
					WindowDockingArea wda = window.DockingArea;
					if ( wda == dontCheckWindowDockingArea )
						continue;

					Rectangle bounds = wda.RectangleToScreen( wda.ClientRectangle );

					if ( window.Visible && bounds.Contains(pt) )
						return this.PaneFromControlAt( pt, wda, flyOutOnly );
				}
			}

			if (!suppressFlyOut && null != this.AutoHideControl && this.AutoHideControl.Visible)
			{
				DockableControlPane flyout = this.AutoHideControl.FlyoutPane;
				if (flyout != null)
				{
					Rectangle bounds1 = flyout.Container.RectangleToScreen(flyout.Container.DisplayRectangle);
					if (bounds1.Contains(pt))
						return flyout;
				}
			}

			foreach ( WindowDockingArea area in this.WindowDockingAreas )
			{
				// Floating areas are left out here because they are covered by the floating-window
				// loop. They are skipped entirely when ignoreFloatingWindows is set.
				if ( area.Visible && DockedState.Floating != area.DockAreaPane.DockedState &&
					area != dontCheckWindowDockingArea )
				{
					Rectangle bounds1 = area.RectangleToScreen( area.ClientRectangle );

					if ( bounds1.Contains(pt) )
						return this.PaneFromControlAt( pt, area, flyOutOnly );
				}
			}

			return null;
		}


		private DockablePaneBase PaneFromControlAt( Point pt, Control ctl, bool flyOutOnly )
		{
			if ( ctl == null || ctl.IsDisposed || ctl.Disposing )
				return null;

			Point pt1 = ctl.PointToClient( pt );

			// With flyOutOnly, the hosted-window check is skipped and only the UI element hit test
			// of a WindowDockingArea can produce a pane.
			if ( !flyOutOnly )
			{
				Control control = ctl.GetChildAtPoint( pt1 );

				if ( control is DockableWindow )
					return ((DockableWindow)control).ControlPane;
			}

			// Controls other than a WindowDockingArea have no element fallback, so a point that
			// misses a DockableWindow child returns null.
			if ( !(ctl is WindowDockingArea) )
				return null;

			ControlUIElementBase mainElement = ((IUltraControlElement)ctl).MainUIElement;

			if ( mainElement != null )
			{
				UIElement element = mainElement.ElementFromPoint(pt1, false);

				if ( element != null )
					return element.GetContext(typeof(DockablePaneBase), true) as DockablePaneBase;
			}

			return null;
		}

		
		/// <summary>
		/// Suspends drawing and layout of <see cref="DockableControlPane"/> objects until a subsequent call of <see cref="ResumeLayout"/> is made.
		/// </summary>
		/// <returns>Returns a value indicating whether drawing and layout of <see cref="UltraDockManager"/> are suspended.</returns>
		public bool SuspendLayout()
		{
			// A suspend request made while layout is being resumed is refused, and it does not set
			// the flag.
			if ( this.isResumingLayout )
				return false;

			// The previous state is returned so that a caller can tell whether it did the
			// suspending and should resume later.
			bool wasLayoutSuspended = this.isLayoutSuspended;

			this.isLayoutSuspended = true;

			return wasLayoutSuspended;
		}


		/// <summary>
		/// Resumes the layout of previously suspended <see cref="UltraDockManager"/>.
		/// </summary>
		public void ResumeLayout()
		{
			// Suspension is a single flag rather than a count, so one ResumeLayout ends any number
			// of SuspendLayout calls.
			if ( !this.isLayoutSuspended || this.isResumingLayout )
				return;

			this.isLayoutSuspended = false;
			this.isResumingLayout = true;

			try
			{
				this.IncrementPanesVersion();

				this.RebuildPaneIndex();

				// Dock areas are pruned before pane sizes are reprocessed, so only the surviving
				// areas are sized.
				this.PruneDockAreas();

				
				foreach ( DockAreaPane areaPane in this.DockAreas )
				{
					areaPane.ReprocessPaneSize();
				}
			}
			finally
			{
				// The flag is reset even if a step throws, so later suspend and resume calls still
				// work.
				this.isResumingLayout = false;
			}
		}


		/// <summary>
		/// Shows the docked/floating panes if the Close, Minimize or Maximize/Restore button was used to close, minimize or maximize them
		/// </summary>
		public void ShowAll()
		{
			foreach ( DockAreaPane areaPane in this.DockAreas )
			{
				areaPane.ShowChildPanes();
			}
		}


		/// <summary>
		/// Shows the docked/floating panes if the Close, Minimize or Maximize/Restore button was used to close, minimize or maximize them
		/// </summary>
		/// <param name="pinUnpinnedPanes">Indciates whether to pin currently unpinned panes before trying to make them visible.</param>
		public void ShowAll( bool pinUnpinnedPanes )
		{
			foreach ( DockAreaPane areaPane in this.DockAreas )
				areaPane.ShowChildPanes( pinUnpinnedPanes );
		}


		/// <summary>
		/// Hides the docked/floating panes on the form.
		/// </summary>
		public void HideAll()
		{
			// Each area is closed with true, and the panes are brought back by ShowAll.
			foreach ( DockAreaPane areaPane in this.DockAreas )
				areaPane.Close(true);
		}


		/// <summary>
		/// Pins the docked/floating panes.
		/// </summary>
		public void PinAll()
		{
			foreach ( DockAreaPane areaPane in this.DockAreas )
			{
				// Floating areas are skipped because floating panes cannot be unpinned.
				if ( areaPane.DockedState != DockedState.Floating )
					areaPane.Pin();
			}
		}


		/// <summary>
		/// Unpins the docked/floating panes.
		/// </summary>
		public void UnpinAll()
		{
			foreach ( DockAreaPane areaPane in this.DockAreas )
			{
				if ( areaPane.DockedState != DockedState.Floating )
					areaPane.Unpin();
			}
		}


		/// <summary>
		/// Returns the <see cref="UIElement"/> from the given point.
		/// </summary>
		/// <param name="pt">The point.</param>
		/// <returns>The <see cref="UIElement"/> from the given point if none then null</returns>
		public UIElement ElementFromPoint( Point pt )
		{
			// Cleared first so that a previous result is not returned when nothing is hit.
			this.hitElement = null;

			this.HitTestElements(pt, new ElementVisitor(this.RecordHitElement));

			return this.hitElement;
		}


		internal void HitTestElements( Point pt , ElementVisitor callback)
		{
			// The first accepted hit ends the search. Floating windows come first, then the
			// autohide control, then docked areas, then unpinned tab areas.
			foreach ( FloatingWindowContainer window in this.floatingWindows )
			{
				if ( this.HitTestControl(pt, callback, window) )
					return;
			}

			if ( null != this.AutoHideControl && this.HitTestControl(pt, callback, this.AutoHideControl) )
				return;

			foreach ( WindowDockingArea area in this.WindowDockingAreas )
			{
				if ( DockedState.Floating != area.DockAreaPane.DockedState && this.HitTestControl(pt, callback, area) )
					return;
			}

			foreach ( UnpinnedTabArea tabArea in this.UnpinnedTabAreas )
			{
				if ( this.HitTestControl(pt, callback, tabArea) )
					return;
			}
		}
		
		private bool HitTestControl( Point pt , ElementVisitor callback, Control control )
		{
			if ( null == control ) return false;

			if ( !control.Visible ) return false;

			if ( control.IsDisposed ) return false;

			Point point = control.PointToClient( pt );

			Control childAtPoint = control.GetChildAtPoint( point );

			// The child under the point is tested before this control's own elements, so the
			// innermost control that accepts the point wins.
			if ( this.HitTestControl(pt, callback, childAtPoint) ) return true;

			IUltraControlElement uce = control as IUltraControlElement;

			if ( null == uce )
				return false;

			UIElement mainElement = uce.MainUIElement;
			
			if ( null == mainElement )
				return false;

			UIElement element = mainElement.ElementFromPoint( point );

			return this.HitTestUIElement(element, callback, control, pt);
		}

		private bool HitTestUIElement( UIElement element, ElementVisitor callback, Control control, Point pt )
		{
			if ( element == null )
				return false;

			if ( callback(control, element, pt) )
				return true;

			// The walk goes up through the parent chain until the callback accepts an element or
			// the root is passed.
			return this.HitTestUIElement(element.Parent, callback, control, pt);
		}

		private bool RecordHitElement( Control control, UIElement element, Point pt )
		{
			// Only elements owned by a floating window or a dock control are accepted. A rejected
			// element sends the walk up to its parents and then on to the next control, so a hit
			// inside a hosted child control resolves to the element of the control that contains
			// it.
			if ( null != control && !(control is FloatingWindowContainer) && !(control is Infragistics.Win.UltraWinDock.DockControlBase) )
				return false;

			hitElement = element;

			return true;
		}

		
		/// <summary>
		/// Starts the flying in a pane stored in the <see cref="AutoHideControl"/> .
		/// </summary>
		/// <remarks>
		///	<para class="body">This method is used to start the flying in a pane stored in the <see cref="AutoHideControl"/>.
		///	It actually starts an animation process by which <see cref="AutoHideControl"/> gradually increases its size
		///	from nothing to the <see cref="DefaultPaneSettings"/> size if the <see cref="AnimationEnabled"/> is true.
		/// <seealso cref="AutoHideControl"/>
		/// <seealso cref="AnimationEnabled"/>
		/// </para>
		/// </remarks>
		public void FlyIn()
		{
			this.FlyIn(this.AnimationEnabled);
		}


		/// <summary>
		/// Starts the flying in a pane stored in the <see cref="AutoHideControl"/> .
		/// </summary>
		/// <param name="slide">An indicator whether the AnimationEnabled is true or false</param>
		/// <remarks>
		///	<para class="body">This method is used to start the flying in a pane stored in the <see cref="AutoHideControl"/>.
		///	It actually starts an animation process by which <see cref="AutoHideControl"/> gradually increases its size
		///	from nothing to the <see cref="DefaultPaneSettings"/> size if the <paramref name="slide"/> is true.
		/// <seealso cref="AutoHideControl"/>
		/// </para>
		/// </remarks>
		public void FlyIn( bool slide )
		{
			// Does nothing when there is no autohide control.
			this.AutoHideControl?.HideFlyout(slide, true);
		}


		internal DockablePaneBase GetPaneByGuid( Guid guid )
		{
			// The Guid is compared in its default ToString form: 32 hex digits with hyphens, 36
			// characters.
			return this.FindPaneByFilter(guid.ToString(), new PaneFilter(this.MatchesInternalId));
		}

		internal void RepositionPaneWithLayout( DockablePaneBase pane )
		{
			if (this.IsInitializing)
				return;

			if (pane.IsBeingRepositioned)
				return;

			this.RebuildPaneIndex();

			// BeginUpdate and EndUpdate are called only when no update is already in progress, so
			// a nested call does not end an outer update.
			bool oldIsUpdating = this.IsUpdating;

			if (!oldIsUpdating)
				this.BeginUpdate();

			this.HostControl.SuspendLayout();

			this.PlacePaneInLayout(pane);

			this.HostControl.ResumeLayout();

			if (!oldIsUpdating)
				this.EndUpdate();
		}

		internal void RemovePane( DockablePaneBase pane )
		{
			if (this.IsInitializing)
				return;

			if (pane.IsBeingRepositioned)
				return;

			this.RebuildPaneIndex();

			this.RemovePaneRecursive(pane);
		}

		private void RemoveDockAreaPane( DockAreaPane doesPane )
		{
			WindowDockingArea area = doesPane.Container;

			if ( null != area )
			{
				// The floating container is read before the area is detached and disposed, because
				// afterwards it can no longer be reached.
				FloatingWindowContainer fwc = area.Parent as FloatingWindowContainer;

				// The link is cleared in both directions before the area is removed.
				area.DockAreaPane = null;
				doesPane.Container = null;

                this.ClearContextMenu(area);

				this.WindowDockingAreas.Remove(area);

				this.DisposeOrRecycleControl(area);

				// The floating window is disposed only after the area it hosted has been removed.
				if ( null != fwc )
				{
					this.FloatingWindows.Remove( fwc );

					fwc.Dispose();
				}
			}
		}

		
		private void RemovePaneRecursive( DockablePaneBase pane )
		{
			if ( pane is DockableGroupPane )
			{
				DockableGroupPane group = (DockableGroupPane)pane;

				// first dispose all the children of the group
				//
				foreach ( DockablePaneBase child in group.Panes )
				{
					if ( pane.DockedState == DockedState.Floating )
						child.SetFloatingParent( null );
					else
						child.SetDockedParent( null );

					this.RemovePaneRecursive( child );
				}

				bool oldIsBeingRepositioned = group.IsBeingRepositioned;

				// The flag is raised while the child list is cleared so that the clear does not
				// trigger repositioning, and its old value is restored afterwards.
				group.IsBeingRepositioned = true;

				group.Panes.Clear();

				group.IsBeingRepositioned = oldIsBeingRepositioned;

				if ( pane is DockAreaPane )
				{
					this.RemoveDockAreaPane( (DockAreaPane)pane );
				}
			}
			else if ( pane is DockableControlPane )
			{
				DockableControlPane cp = (DockableControlPane)pane;

				if ( null != cp.Container )
				{
                    this.AttachControlToParent(cp.Container, this.AutoHideControl);
				}
			}
		}

		internal void RemoveControlPane( DockableControlPane pane )
		{
			if (this.IsInitializing)
				return;

			// An unpinned pane is pinned before it is removed.
			if ( pane.IsUnpinned )
				pane.Pin();

			if ( null != pane.Parent )
				pane.Parent.Panes.Remove( pane );

			this.RemoveControlPaneContainer(pane);

			// Both remembered parents are cleared so that MoveControlPanesToParent cannot put the
			// pane back later.
			pane.SetDockedParent( null );
			pane.SetFloatingParent( null );
		}


		private void RemoveControlPaneContainer( DockableControlPane pane )
		{
			DockableWindow window = pane.Container;

			if ( null != window )
			{
                this.ClearContextMenu(window);

				// The window is removed from DockableWindows and unlinked from the pane before it
				// is disposed or recycled.
				this.DockableWindows.Remove( window );

				pane.Container = null;

				this.DisposeOrRecycleControl(window);
			}
		}

		
		/// <summary>
		/// Shows/Hides the unpinned window.
		/// </summary>
		/// <param name="pane">The control pane for which an unpinned window should be displayed or closed.</param>
		/// <param name="makeActive">A value indicating whether the flyout pane should be actvated once showned.</param>
		/// <param name="showWithAnimation">A value indicating whether hte animation should be used for the showing and hiding.</param>
		/// <param name="autoDismissFlyout">A <see cref="Infragistics.Win.DefaultableBoolean"/> that determines if the flyout is to be automatically dismissed or not.</param>
		internal void ShowControlPaneAutoHideInternal( DockableControlPane pane, bool makeActive, bool showWithAnimation, Infragistics.Win.DefaultableBoolean autoDismissFlyout )
		{
			if ( null == pane )
				throw new ArgumentNullException(ResourceStringLookup.GetString("LE_V2_Exception_17"));

			UnpinnedTabArea tabArea = this.FindUnpinnedTabArea(pane);

			// Animation is used only when the caller requests it and AnimationEnabled is also set.
			this.AutoHideControl.ShowFlyout(pane, tabArea, showWithAnimation && this.AnimationEnabled, autoDismissFlyout);

			// The pane is activated only if it ended up as the autohide pane.
			if (makeActive && this.IsAutoHidePane(pane))
				 pane.Activate();
		}

		/// <summary>
		/// Shows/Hides the unpinned window.
		/// </summary>
		/// <param name="pane">The control pane for which an unpinned window should be displayed or closed.</param>
		/// <param name="makeActive">A value indicating whether the flyout pane should be actvated once showned.</param>
		/// <param name="showWithAnimation">A value indicating whether hte animation should be used for the showing and hiding.</param>
		internal void ShowControlPaneAutoHide( DockableControlPane pane, bool makeActive, bool showWithAnimation )
		{
			// Passing makeActive also asks for the flyout to be dismissed automatically. Otherwise
			// the dismissal is left at Default.
			Infragistics.Win.DefaultableBoolean autoDismissFlyout = makeActive ? Infragistics.Win.DefaultableBoolean.True : Infragistics.Win.DefaultableBoolean.Default;
			this.ShowControlPaneAutoHideInternal(pane, makeActive, showWithAnimation, autoDismissFlyout);
		}


		internal bool IsAutoHidePane( DockableControlPane pCP )
		{
			// With no autohide control, no pane counts as autohide.
			if (null == this.AutoHideControl)
				return false;

			return this.AutoHideControl.IsFlyoutPane(pCP);
		}

		internal void ApplyAutoHideAnimation(bool showWithAnimation)
		{
			if (null != this.AutoHideControl)
				this.AutoHideControl.ApplyAnimation(showWithAnimation && this.AnimationEnabled);
		}
		
		
		internal void RestoreUnpinnedPane( DockableControlPane pane )
		{
			if ( false == pane.IsUnpinned )
				return;

			// first get rid of the autohide control
			//
			this.ApplyAutoHideAnimation(false);

			// if there is a window, make it a child of the parent's containing control
			//
			this.AttachControlToParent(pane.Container, pane.Parent.ContainingControl);

			if ( null != pane.Container )
			{
				// Once out of the autohide control, the container is undocked and its visibility
				// follows the pane.
				pane.Container.Dock = DockStyle.None;
				pane.Container.Visible = pane.IsVisible;
			}

			UnpinnedTabArea area = this.FindUnpinnedTabArea(pane);

			area.RemoveUnpinnedPane(pane);
		}
		
		
		internal void MoveToAutoHide( DockableControlPane pane )
		{
			if ( false != pane.IsUnpinned )
				return;

			// Floating panes cannot be unpinned.
			if ( DockedState.Floating == pane.DockedState )
				throw new NotSupportedException(ResourceStringLookup.GetString("LE_V2_Exception_45"));

			UnpinnedTabArea area = this.FindUnpinnedTabArea(pane);

			area.AddUnpinnedPane(pane);

			
			bool isActive = pane.IsActive;

			// The container is hidden before it is reparented into the autohide control, then
			// shown without activation or animation.
			pane.Container.Visible = false;
			this.AttachControlToParent(pane.Container, this.AutoHideControl);

			this.ShowControlPaneAutoHide(pane, false, false);
		}

		internal PaneUIElement GetPaneUIElement( DockablePaneBase pane, bool ignoreContainer)
		{
			if ( null == pane )
				throw new ArgumentNullException(ResourceStringLookup.GetString("LE_V2_Exception_46"));

			PaneUIElement paneElement = null;
			IUltraControlElement uce = null;

			// A control pane uses its own containing control unless ignoreContainer is set. Every
			// other case uses the containing control of the dock area.
			if ( pane is DockableControlPane && !ignoreContainer )
				uce = pane.ContainingControl;
			else
			{
				DockAreaPane areaPane = pane.DockAreaPane;

				if ( null != areaPane )
					uce = areaPane.ContainingControl;
			}

			if ( null != uce )
			{
				ControlUIElementBase mainElement = uce.MainUIElement;

				if ( null != mainElement )
					paneElement = this.FindUIElementWithContext(mainElement, typeof(PaneUIElement), pane) as PaneUIElement;
			}
			
			return paneElement;
		}

		private UIElement FindUIElementWithContext( UIElement element, Type type, object context )
		{
			Type elementType = element.GetType();

			// Depth-first, parent before children: the first element of the requested type or a
			// subclass that carries the context is returned.
			if ( type == elementType || elementType.IsSubclassOf(type) )
			{
				if ( element.HasContext( context, false ) )
					return element;
			}

			for ( int i = 0; i < element.ChildElements.Count; i++ )
			{
				UIElement child = this.FindUIElementWithContext(element.ChildElements[i], type, context );

				if ( null != child )
					return child;
			}
			
			return null;
		}

		internal void MergeSplitterBarAppearance( ref AppearanceData appData, ref AppearancePropFlags flags )
		{
			if ( this.HasSplitterBarAppearance )
			{
				this.SplitterBarAppearance.MergeData(ref appData, ref flags);
			}
			// If BorderColor3D has not been set, default to background color
			//
			if (appData.HasPropertyBeenSet(AppearancePropFlags.BackColor)
				&& !appData.HasPropertyBeenSet(AppearancePropFlags.BorderColor3DBase)
				&& 0 != (flags & AppearancePropFlags.BorderColor3DBase) )
			{
				appData.BorderColor3DBase = appData.BackColor;
				flags &= ~AppearancePropFlags.BorderColor3DBase;
			}
		}

		internal void MergeUnpinnedTabAppearance( ref AppearanceData appData, ref AppearancePropFlags flags )
		{
			if ( this.HasUnpinnedTabAreaAppearance )
			{
				this.UnpinnedTabAreaAppearance.MergeData(ref appData, ref flags);
			}

			// If BackColor has not been set, default to a lightened control color
			//
			if (!appData.HasPropertyBeenSet(AppearancePropFlags.BackColor)
				&& 0 != (flags & AppearancePropFlags.BackColor) )
			{
				System.Drawing.Color c = System.Drawing.SystemColors.Control;
				// Brightness is raised by a factor of about 1.063 and capped at 1. For example,
				// 0.80 becomes about 0.850, and 0.95 becomes 1.0.
				float brightness = (float)Math.Min(c.GetBrightness() * 1.0627451f, 1f);
				appData.BackColor = XPItemColor.ColorFromHLS(c.GetHue(), brightness, c.GetSaturation());
				// The flag is cleared so that later merges leave this back color in place.
				flags &= ~AppearancePropFlags.BackColor;
			}
		}
		
		
		internal System.Drawing.Image GetPaneButtonImage( PaneButton btn, DockablePaneBase pane )
		{
			ButtonIcon btnImage;
			string fileName;

			
			switch ( btn )
			{
				case PaneButton.Maximize:
				{
					if ( pane.Maximized )
					{
						if ( this.IsVCStyleCaption )
						{
							fileName = "ExpandButtonVC.ico";

							btnImage = pane.HasVerticalCaption ? ButtonIcon.MaximizeWinVCRotated : ButtonIcon.MaximizeWinVC;
						}
						else
						{
							btnImage = ButtonIcon.Restore;
							fileName = "RestoreButton.ico";
						}
					}
					else
					{
						if ( this.IsVCStyleCaption )
						{
							fileName = "ExpandButtonVC.ico";
							btnImage = pane.HasVerticalCaption ? ButtonIcon.MinimizeWinVCRotated : ButtonIcon.MinimizeWinVC;
						}
						else
						{
							btnImage = ButtonIcon.Maximize;
							fileName = "MaximizeButton.ico";
						}
					}
					break;
				}
					
				case PaneButton.Minimize:
				{
					if ( this.IsVCStyleCaption )
					{
						fileName = "ExpandButtonVC.ico";
						btnImage = pane.HasVerticalCaption ? ButtonIcon.MinimizeWinVCRotated : ButtonIcon.MinimizeWinVC;
					}
					else if ( pane.Minimized )
					{
						btnImage = ButtonIcon.Restore;
						fileName = "RestoreButton.ico";
					}
					else
					{
						btnImage = ButtonIcon.Minimize;
						fileName = "MinimizeButton.ico";
					}
					break;
				}
					
				case PaneButton.Pin:
				{
					if ( pane.IsUnpinned )
					{
						btnImage = ButtonIcon.PinOut;
						fileName = "UnpinButton.ico";
					}
					else
					{
						btnImage = ButtonIcon.PinIn;
						fileName = "PinButton.ico";
					}
					break;
				}
					
				case PaneButton.Close:
				default:
				{
					if ( this.IsVCStyleCaption )
					{
						btnImage = ButtonIcon.CloseVC;
						fileName = "CloseButtonVC.ico";
					}
					else
					{
						btnImage = ButtonIcon.Close;

						if ( isDesignerHosted && Infragistics.Win.XPThemes.ThemesSupported &&
							Infragistics.Win.XPThemes.AppControlsThemeThemed &&
							Infragistics.Win.XPThemes.IsThemeActive )
							fileName = "CloseButtonXP.ico";
						else
							fileName = "CloseButton.ico";
					}
					break;
				}
			}

			// The enum value is used directly as an array index, so ButtonIcon values must run
			// from zero without gaps, and the arrays are sized to the enum's value count.
			int btnIndex = (int)btnImage;

			if ( null == buttonImages )
			{
				int count = Enum.GetValues(typeof(ButtonIcon)).Length;

				buttonImages = new Image[count];
				buttonImageStreams = new Stream[count];
			}
            			
			// Each icon is loaded and rotated once, then cached. The Close slot is shared by both
			// close file names, so whichever one loads first stays in use from then on.
			if ( null == buttonImages[ btnIndex ] )
			{
				Stream manifestStream = typeof(UltraDockManager).Module.Assembly.GetManifestResourceStream(typeof(UltraDockManager), fileName);
				// Image.FromStream needs its source stream to stay open for as long as the image
				// is used, so the stream is kept in buttonImageStreams, in the same slot as the cached image.
				buttonImageStreams[ btnIndex ] = manifestStream;

				buttonImages[ btnIndex ] = Image.FromStream( manifestStream );

				// The rotated and flipped variants come from the same file as their base icon.
				// They get their own cache slots so the rotation is applied only once per slot.
				switch ( btnImage )
				{
					case ButtonIcon.MaximizeWinVC:
					{
						buttonImages[ btnIndex ].RotateFlip( RotateFlipType.RotateNoneFlipY );
						break;
					}
						
					case ButtonIcon.MinimizeWinVCRotated:
					{
						buttonImages[ btnIndex ].RotateFlip( RotateFlipType.Rotate90FlipX );
						break;
					}

					case ButtonIcon.MaximizeWinVCRotated:
					{
						buttonImages[ btnIndex ].RotateFlip( RotateFlipType.Rotate90FlipNone );
						break;
					}
				}
			}

			return buttonImages[btnIndex];
		}
		
		internal void InsertPaneIntoGroup( DockablePaneBase pane, DockableGroupPane destGroupPane, int index, bool ForceDragWholeWindow, bool recalculateAndReload )
		{
			// if the trying to move a dockAreaPane, create a group with the children of the pane
			// and move the group instead.
			//
			if ( pane is DockAreaPane && !ForceDragWholeWindow )
			{
				DockableGroupPane newGroupPane = new DockableGroupPane();

				newGroupPane.InitializeFrom( pane, PropertyCategories.All );

				DockAreaPane dockAreaPane = (DockAreaPane)pane;

				destGroupPane.Panes.Insert( newGroupPane, index );

				// Children are walked from the end because moving a child can remove it from this
				// collection, and removal would shift the entries not yet visited.
				for ( int i = dockAreaPane.Panes.Count - 1; i >= 0; i-- )
				{
					DockablePaneBase child = dockAreaPane.Panes[ i ];

					this.MovePaneToGroup(child, newGroupPane, i, ForceDragWholeWindow);
				}
			}
			else
				this.MovePaneToGroup(pane, destGroupPane, index, ForceDragWholeWindow);

			// Pruning is left to the caller when recalculateAndReload is false.
			if ( recalculateAndReload )
				this.PruneDockAreas();
		}

		
		internal void MovePaneToGroup( DockablePaneBase pane, DockableGroupPane destGroupPane, int index, bool ForceDragWholeWindow )
		{ 
			if ( pane.Closed || pane.IsUnpinned )
				return;

			if ( null != pane.Parent && pane is DockableControlPane )
			{
				// RemovePane and RepositionPaneWithLayout return early while this flag is set, so
				// taking the pane out of its old parent does not trigger those layout steps.
				pane.IsBeingRepositioned = true;

				// An index of -1 means keep the pane's current position. The position must be read
				// before the pane is removed from its old parent.
				if ( index == -1 )
					index = pane.Parent.Panes.IndexOf(pane);

				pane.Parent.Panes.Remove( pane );

				pane.IsBeingRepositioned = false;
			}

			// A pane with no previous parent and an index of -1 goes to the front.
			if ( index == -1 )
				index = 0;

			if ( pane is DockableControlPane )
			{
				destGroupPane.Panes.Insert( pane, index );
			}
			else if ( pane is DockableGroupPane && ((DockableGroupPane)pane).ContainsControlPane(true))
			{
				DockableGroupPane curGroupPane;
				DockableGroupPane newGroupPane;

				if ( ForceDragWholeWindow )
				{
					curGroupPane = (DockableGroupPane)pane;
					newGroupPane = destGroupPane;
				}
				else
				{
					curGroupPane = (DockableGroupPane)pane;

					// Unless the whole window is dragged, the children go into a clone of the
					// group that is added to the destination, instead of going straight into the
					// destination.
					newGroupPane = (DockableGroupPane)(pane as ICloneable).Clone();
					newGroupPane.AutomaticallyGenerated = true;

					destGroupPane.Panes.Add( newGroupPane );
				}

				for ( int i = curGroupPane.Panes.Count - 1; i >= 0; i-- )
				{
					DockablePaneBase child = curGroupPane.Panes[ i ];

					// Inserting at index 0 while walking backwards keeps the original order. For
					// children A, B, C: C goes in first, then B in front of it, then A, giving A,
					// B, C.
					this.MovePaneToGroup(child, newGroupPane, 0, ForceDragWholeWindow);
				}
			}
		}


		private void MoveControlPanesToParent( DockablePaneBase pane, bool floating )
		{
			if ( pane.Closed || pane.IsUnpinned )
				return;

			// Layout is suspended only if it was not already suspended, so this method never ends
			// a suspension that an outer caller started.
			bool shouldSupressLayout = !this.IsLayoutSuspended;
			if (shouldSupressLayout)
				this.SuspendLayout();
			
			DockableGroupPane group = pane as DockableGroupPane;

			if ( null != group )
			{
				// The group is only walked when some control pane in it has a remembered parent of
				// the requested kind.
				if ( (floating && group.HasControlPaneWithFloatingParent) ||
				     (!floating && group.HasControlPaneWithDockedParent ) )
				{
					for( int i = group.Panes.Count - 1; i >= 0; i-- )
					{
						DockablePaneBase child = group.Panes[i];

						this.MoveControlPanesToParent(child, floating);
					}
				}
			}
			else if ( pane is DockableControlPane )
			{
				// A control pane goes back into its remembered floating or docked parent, at the
				// index it was remembered at.
				if ( floating && pane.ParentFloating != null )
					this.MovePaneToGroup(pane, pane.ParentFloating, pane.ParentFloatingIndex, false);
				else if ( !floating && pane.ParentDocked != null )
					this.MovePaneToGroup(pane, pane.ParentDocked, pane.ParentDockedIndex, false);
			}

			if ( shouldSupressLayout )
				this.ResumeLayout();
		}

		

		private bool IsSameFloatingParent( DockablePaneBase pane, Object source )
		{
			// The source pane never matches itself. The source must be a DockablePaneBase for the
			// cast to succeed.
			if ( source == pane )
				return false;

			return pane.ParentFloating == ((DockablePaneBase)source).ParentFloating;
		}

		internal void FloatPane( DockablePaneBase pane, bool oldParentTreeFloating, Rectangle newRect )
		{
			if ( pane.Closed || pane.IsUnpinned )
				return;

			

			DockableGroupPane group = pane as DockableGroupPane;


			// Sizes are recorded before the pane leaves its current parent.
			pane.RememberSizes();


			if ( null != group && !group.ContainsControlPane(true) )
				throw new NotSupportedException(ResourceStringLookup.GetString("LE_V2_Exception_47"));

			// Returning to old floating parents is attempted only if some pane actually has one.
			if ( oldParentTreeFloating && null != group && !group.HasControlPaneWithFloatingParent )
				oldParentTreeFloating = false;

			if ( pane is DockableControlPane && pane.ParentFloating == null )
				oldParentTreeFloating = false;

			if ( oldParentTreeFloating )
				this.MoveControlPanesToParent(pane, true);

			// A new floating dock area is created only for panes that cannot go back to a previous
			// floating parent.
			if ( !oldParentTreeFloating || ( null != group && group.HasControlPaneWithoutFloatingParent ) )
			{
				DockAreaPane newPane;

				if ( null != group )
				{
					newPane = new DockAreaPane(DockedLocation.Floating);
                    newPane.InitializeFrom(pane, PropertyCategories.All);
                    newPane.AutomaticallyGenerated = true;

					for( int i = group.Panes.Count - 1; i >= 0; i-- )
					{
						DockablePaneBase child = group.Panes[i];

						this.MovePaneToGroup(child, newPane, i, false);
					}
				}
				else
				{
					newPane = new DockAreaPane(DockedLocation.Floating);
					newPane.AutomaticallyGenerated = true;

					this.MovePaneToGroup(pane, newPane, 0, false);
				}
				
				// newRect supplies both the floating location and the size of the new area.
				newPane.FloatingLocation = newRect.Location;
				newPane.Size = newRect.Size;

				this.DockAreas.Add(newPane);
			}

			this.PruneDockAreas();
		}

		
		/// <summary>
		/// Docks the pane to the specified side of the container.
		/// </summary>
		/// <param name="pane">The pane.</param>
		/// <param name="side">The docked side to which the pane should be docked to.</param>
		/// <param name="index">The index/</param>
		/// <param name="size">The size.</param>
		internal void DockPane( DockablePaneBase pane, DockedSide side, int index, Size size )
		{
			DockAreaPane newPane = null;
			DockableGroupPane group = pane as DockableGroupPane;

			DockedLocation dockedLocation = DockAreaPane.ToDockedLocationFromSide(side);

			if ( null != group )
			{
				newPane = new DockAreaPane(dockedLocation);
				newPane.InitializeFrom(pane, PropertyCategories.All );
				newPane.AutomaticallyGenerated = true;
                
				for( int i = group.Panes.Count - 1; i >= 0; i-- )
				{
					DockablePaneBase child = group.Panes[i];

					this.MovePaneToGroup(child, newPane, i, false);
				}
			}
			else
			{
				newPane = new DockAreaPane(dockedLocation);
				newPane.AutomaticallyGenerated = true;

				this.MovePaneToGroup(pane, newPane, index, false);
			}

			// In this method, index sets both the child position in the new area (for a single
			// pane) and where the area goes in DockAreas.
			newPane.Size = size;

			this.DockAreas.Insert(newPane, index);

			this.PruneDockAreas();
		}


		

		
		/// <summary>
		/// Docks the pane to the specified side of the container.
		/// </summary>
		/// <param name="pane">The pane.</param>
		/// <param name="oldParentTreeDocked">Indicates whether the old parent tree is docked.</param>
		/// <param name="side">The docked side to which the pane should be docked to.</param>
		/// <param name="size">The size.</param>
		/// <returns>The newly created <see cref="DockAreaPane"/></returns>
		internal DockAreaPane DockPaneToArea( DockablePaneBase pane, bool oldParentTreeDocked, DockedSide side, Size size )
		{
			if ( pane.Closed || pane.IsUnpinned )
				return null;

			pane.RememberSizes();

			DockableGroupPane group = pane as DockableGroupPane;

			// No control panes are found in this heirarchy
			// 
			if ( null != group && !group.ContainsControlPane(true) )
				throw new NotSupportedException(ResourceStringLookup.GetString("LE_V2_Exception_47"));

			if ( oldParentTreeDocked && null != group && !group.HasControlPaneWithDockedParent )
				oldParentTreeDocked = false;

			if ( pane is DockableControlPane && pane.ParentDocked == null )
				oldParentTreeDocked = false;

			// Panes with a remembered docked parent are put back there first, and a new dock area
			// is created only for the rest.
			if ( oldParentTreeDocked )
				this.MoveControlPanesToParent(pane, false);
			
			DockAreaPane newPane = null;

			// Determine if we need to create a new DockArea Pane
			if ( !oldParentTreeDocked || ( null != group && group.HasControlPaneWithoutDockedParent ) )
			{
				DockedLocation dockedLocation = DockAreaPane.ToDockedLocationFromSide(side);

				if ( null != group )
				{
					newPane = new DockAreaPane(dockedLocation);
					newPane.InitializeFrom( pane, PropertyCategories.All );
					newPane.AutomaticallyGenerated = true;

					// IF: Create a new pane and set all the existing group's properties to it
					// AND
					// Remove all the children in the old group and place them in the new group
					//
					for( int i = group.Panes.Count - 1; i >= 0; i-- )
					{
						DockablePaneBase child = group.Panes[i];

						this.MovePaneToGroup(child, newPane, i, false);
					}
				}
				else
				{
					newPane = new DockAreaPane(dockedLocation);
					newPane.AutomaticallyGenerated = true;

					this.MovePaneToGroup(pane, newPane, 0, false);
				}
				
				
				newPane.Size = size;

				this.DockAreas.Add(newPane);
			}
		
			this.PruneDockAreas();

			// Null is returned when the pane is closed or unpinned, or when every pane went back
			// to its old docked parent.
			return newPane;
		}
	}

	#endregion UltraDockManager
}
