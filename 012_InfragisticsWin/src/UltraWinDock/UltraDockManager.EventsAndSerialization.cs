using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.IO;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Security.Permissions;
using System.Runtime.Serialization;
using System.Windows.Forms;
using System.Runtime.Serialization.Formatters.Soap;

using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win;
using Infragistics.Win.UltraWinDock.Design;


using System.ComponentModel.Design.Serialization;

namespace Infragistics.Win.UltraWinDock
{
	#region UltraDockManager

	/// <summary>
	/// An component that provides docking and floating window (similar to the design-mode docking feature of Microsoft Visual Studio) support to forms.
	/// </summary>
	/// <remarks>
	/// <p class="body">The <b>UltraDockManager</b> component allows you to create dockable.floating windows on forms similar to the Microsoft Visual Studio 6.0 environment.
	/// Like the Visual Studio environment, the UltraDockManage provides the ability to open floating windows, resize them, and dock them anywhere
	/// on a Windows Form. If your application requires control windows, or container controls that contain these controls, to be attached to
	/// the edge of a form, or float in a window that is separate from the main application window, the UltraDockManager provides you with that functionality.</p>
	/// <p class="body">The UltraDockManager component allows you to fix a window on a form, or on another window.
	/// A user can place new window in different locations while they are using the program. </p>
	/// <p class="body">Dockable windows have knobs that you use to attach the windows. 
	/// A user drags a knob to move the window or attach a window to the edge of another window. The dockable windows can be tabbed both vertically (side to side) and horizontally (one above the other).
	/// The names on the vertical and horizontal tabs correspond to the Window titles.</p>
	/// </remarks>
	/// <seealso cref="Infragistics.Win.UltraWinDock.UltraDockManager"/>
	/// <seealso cref="Infragistics.Win.UltraWinDock.DockAreaPane"/>
	/// <seealso cref="Infragistics.Win.UltraWinDock.DockAreasCollection"/>
	/// <seealso cref="Infragistics.Win.UltraWinDock.DockManagerEventManager"/>
	public partial class UltraDockManager : Infragistics.Win.UltraComponentControlManagerBase, IUltraLicensedComponent, ISerializable, IDeserializationCallback, ISupportInitialize, IImageListProvider
	{
		#region Constants

		/// <summary>
		/// Pairs a pane with the action chosen from a context menu item. It is a struct, so each
		/// tag holds its own copy of both values.
		/// </summary>
		private struct MenuItemTag
		{
			public MenuAction Action;
			public DockablePaneBase Pane;

			internal MenuItemTag(DockablePaneBase pane, MenuAction action)
			{
				this.Action = action;
				this.Pane = pane;
			}
		}

		/// <summary>
		/// Returning a bool lets the visitor tell the caller whether to continue with the control
		/// and element found at the point.
		/// </summary>
		internal delegate bool ElementVisitor(Control control, UIElement element, Point pt);

		/// <summary>
		/// The criteria are passed as an untyped object, so each filter must cast them itself.
		/// </summary>
		private delegate bool PaneFilter(DockablePaneBase pane, object criteria );

		private enum MenuAction
		{
			First,
			Second,
			Third,			
			Fourth,
			NotifyMenuItemKind_Close = First,
			NotifyMenuItemKind_Floating = Second,
			NotifyMenuItemKind_AutoHide = Third,
			NotifyMenuItemKind_Activate = Fourth
		}

		#endregion // Constants

		#region Properties

		#region About

		/// <summary>
		/// Displays the About dialog at design time.
		/// </summary>
		[ DesignOnly(true) ]
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden) ]
		[ DescriptionLocalized("LD_MenuItemInfo_P_About") ]
		[ CategoryLocalized("LC_Design") ]
		[ EditorBrowsable(EditorBrowsableState.Never) ]
		[ Editor(typeof(AboutDialogEditor), typeof(UITypeEditor)) ]
		[ ParenthesizePropertyName(true) ]
		[ MergableProperty(false) ]
		public object About
		{
			// Always returns null. The property exists only so the designer can show the About
			// editor.
			get
			{
				return null;
			}
		}

		#endregion // About

		#region IUltraLicensedComponent.License

		UltraLicense IUltraLicensedComponent.License
		{
			get
			{
				return this.license;
			}
		}

		#endregion // IUltraLicensedComponent.License

		#region IImageListProvider.ImageList

		ImageList IImageListProvider.ImageList
		{
			get
			{
				return this.imageList;
			}
		}

		#endregion // IImageListProvider.ImageList

		#region IsInitializingCollections

		/// <summary>
		/// True only while BeginInit is clearing DockAreas and ControlPanes at design time.
		/// </summary>
		internal bool IsInitializingCollections
		{
			get
			{
				return this.initializingCollections;
			}
		}

		#endregion // IsInitializingCollections

		#endregion // Properties

		#region Events

		/// <summary>
		/// Occurs before the flyout of an unpinned pane is shown.
		/// </summary>
		[ CategoryLocalized("LC_Action") ]
		[ DescriptionLocalized("LD_UltraDockManager_E_BeforeShowFlyout") ]
		public event CancelableControlPaneEventHandler BeforeShowFlyout
		{
			add
			{
				this.Events.AddHandler( UltraDockManager.beforeShowFlyoutKey, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDockManager.beforeShowFlyoutKey, value );
			}
		}

		/// <summary>
		/// Occurs after the flyout of an unpinned pane has been hidden.
		/// </summary>
		[ CategoryLocalized("LC_Action") ]
		[ DescriptionLocalized("LD_UltraDockManager_E_AfterHideFlyout") ]
		public event ControlPaneEventHandler AfterHideFlyout
		{
			add
			{
				this.Events.AddHandler( UltraDockManager.afterHideFlyoutKey, value );
			}
			remove
			{
				this.Events.RemoveHandler( UltraDockManager.afterHideFlyoutKey, value );
			}
		}

		#endregion // Events

		#region Methods
		#region Internal methods

		/// <summary>
		/// Dispatches one event id to its matching On method. Disabled ids return without raising
		/// anything. The in-progress count for the id is incremented before the handler runs and is
		/// always decremented in finally, even when a handler throws.
		/// </summary>
		internal void RaiseDockManagerEvent( DockManagerEventIds eventId, EventArgs e )
		{
			if ( !this.EventManager.GetEnabled(eventId) ) 
				return;

			// Ids that are enabled but not defined in DockManagerEventIds are dropped here, before
			// the in-progress count is touched. The switch also ignores ids without a case, such
			// as the mouse-element ids, which are raised elsewhere.
			if ( !Enum.IsDefined(typeof (DockManagerEventIds), eventId) )
				return;

			this.EventManager.IncrementInProgress( eventId );
			try
			{
				// Each case casts e with "as". An argument of the wrong type becomes null, and the
				// On method then throws ArgumentException rather than an InvalidCastException.
				switch (eventId)
				{
					case DockManagerEventIds.AfterDockChange:
						this.OnAfterDockChange			( e as PaneEventArgs );
						break;

					case DockManagerEventIds.AfterPaneButtonClick:
						this.OnAfterPaneButtonClick	( e as PaneButtonEventArgs );
						break;

					case DockManagerEventIds.AfterSplitterDrag:
						this.OnAfterSplitterDrag		( e as PanesEventArgs );
						break;

					case DockManagerEventIds.BeforeDockChange:
						this.OnBeforeDockChange		( e as BeforeDockChangeEventArgs );
						break;

					case DockManagerEventIds.BeforeDockChangeStart:
						this.OnBeforeDockChangeStart	( e as CancelablePaneEventArgs );
						break;

					case DockManagerEventIds.BeforePaneButtonClick:
						this.OnBeforePaneButtonClick	( e as CancelablePaneButtonEventArgs );
						break;

					case DockManagerEventIds.BeforeSplitterDrag:
						this.OnBeforeSplitterDrag		( e as CancelablePanesEventArgs );
						break;

					case DockManagerEventIds.DoubleClickSplitterBar:
						this.OnDoubleClickSplitterBar	( e as PanesEventArgs );
						break;

					case DockManagerEventIds.InitializePane:
						this.OnInitializePane			( e as InitializePaneEventArgs );
						break;

					case DockManagerEventIds.PaneActivate:
						this.OnPaneActivate			( e as ControlPaneEventArgs );
						break;

					case DockManagerEventIds.PaneDeactivate:
						this.OnPaneDeactivate			( e as ControlPaneEventArgs );
						break;

					case DockManagerEventIds.BeforeToggleDockState:
						this.OnBeforeToggleDockState	( e as CancelablePaneEventArgs );
						break;

					case DockManagerEventIds.AfterToggleDockState:
						this.OnAfterToggleDockState	( e as PaneEventArgs );
						break;

					case DockManagerEventIds.BeforeShowFlyout:
						this.OnBeforeShowFlyout		( e as CancelableControlPaneEventArgs );
						break;

					case DockManagerEventIds.AfterHideFlyout:
						this.OnAfterHideFlyout			( e as ControlPaneEventArgs );
						break;
				}
			}
			catch (System.Exception ex)
			{
				throw (ex);
			}
			finally
			{
				this.EventManager.DecrementInProgress(eventId);
			}
		}

		#region OnMouseEnterElement

		/// <summary>
		/// Called when the mouse has entered a new element.
		/// </summary>
		/// <param name="e">A <see cref="Infragistics.Win.UIElementEventArgs" /> object associated with the event.</param>
		protected override void OnMouseEnterElement( UIElementEventArgs e )
		{
			// Hot tracking is started before the enabled check, so hover feedback works even when
			// MouseEnterElement events are disabled.
			this.BeginHotTrack( e );

			if ( !this.EventManager.GetEnabled(DockManagerEventIds.MouseEnterElement) )
				return;
			
			if( e == null )
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			// The count stays raised while base handlers run, so nested code can see that
			// MouseEnterElement is in progress. finally keeps the count balanced on exceptions.
			this.EventManager.IncrementInProgress( DockManagerEventIds.MouseEnterElement );
			try
			{
				base.OnMouseEnterElement( e );
			}
			catch 
			{
				throw;
			}
			finally
			{
				this.EventManager.DecrementInProgress(DockManagerEventIds.MouseEnterElement);
			}	
		}

		#endregion	// OnMouseEnterElement
		
		#region OnMouseLeaveElement

		/// <summary>
		/// Called when the mouse is no longer hovering over the same element.
		/// </summary>
		/// <param name="e">A <see cref="Infragistics.Win.UIElementEventArgs" /> object that the event was called with.</param>
		protected override void OnMouseLeaveElement( UIElementEventArgs e )
		{
			// Hot tracking is ended unconditionally, for the same reason as in
			// OnMouseEnterElement. It must pair with BeginHotTrack whether or not the event is
			// raised.
			this.EndHotTrack( e );

			if ( !this.EventManager.GetEnabled(DockManagerEventIds.MouseLeaveElement) )
				return;
			
			if( e == null )
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			// Mirrors OnMouseEnterElement. Increment and decrement must stay paired through
			// finally.
			this.EventManager.IncrementInProgress( DockManagerEventIds.MouseLeaveElement );
			try
			{
				base.OnMouseLeaveElement( e );
			}
			catch 
			{
				throw;
			}
			finally
			{
				this.EventManager.DecrementInProgress(DockManagerEventIds.MouseLeaveElement);
			}	
		}

		#endregion	// OnMouseLeaveElement
		
		
		#region OnAfterDockChange
		/// <summary>
		/// Called after the dockable pane(s) have been moved from one dock area to another.
		/// </summary>
		/// <param name="e">A <see cref="PaneEventArgs" /> that contains the event data.</param>
		/// <seealso cref="AfterDockChange"/>
		/// <seealso cref="PaneEventArgs"/>
		protected virtual void OnAfterDockChange(PaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			PaneEventHandler eh = (PaneEventHandler)this.Events[afterDockChangeKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnAfterDockChange

		#region OnAfterPaneButtonClick
		/// <summary>
		/// Called after a button in a pane caption bar has been clicked.
		/// </summary>
		/// <param name="e">A <see cref="PaneButtonEventArgs" /> that contains the event data.</param>
		/// <seealso cref="AfterPaneButtonClick"/>
		/// <seealso cref="PaneButtonEventArgs"/>
		protected virtual void OnAfterPaneButtonClick(PaneButtonEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			PaneButtonEventHandler eh = (PaneButtonEventHandler)this.Events[afterPaneButtonClickKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnAfterPaneButtonClick

		#region OnAfterSplitterDrag
		/// <summary>
		/// Called after a pane has been resized using a splitter bar.
		/// </summary>
		/// <param name="e">A <see cref="PanesEventArgs" /> that contains the event data.</param>
		/// <seealso cref="AfterSplitterDrag"/>
		/// <seealso cref="PanesEventArgs"/>
		protected virtual void OnAfterSplitterDrag(PanesEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			PanesEventHandler eh = (PanesEventHandler)this.Events[afterSplitterDragKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnAfterSplitterDrag

		#region OnAfterToggleDockState

		/// <summary>
		/// Called when after toggling the dock state of a pane.
		/// </summary>
		/// <param name="e">A <see cref="PaneEventArgs" /> that contains the event data.</param>
		protected virtual void OnAfterToggleDockState(PaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			PaneEventHandler eh = (PaneEventHandler)this.Events[afterToggleDockStateKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion	// OnAfterToggleDockState
		
		#region OnBeforeDockChangeStart
		/// <summary>
		/// Called before a dockable pane dragging operation starts.
		/// </summary>
		/// <param name="e">A <see cref="CancelablePaneEventArgs" /> that contains the event data.</param>
		/// <seealso cref="BeforeDockChangeStart"/>
		/// <seealso cref="CancelablePaneEventArgs"/>
		protected virtual void OnBeforeDockChangeStart(CancelablePaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			CancelablePaneEventHandler eh = (CancelablePaneEventHandler)this.Events[beforeDockChangeStartKey];
			if ( eh != null )
				eh(this, e);
		}
		#endregion // OnBeforeDockChangeStart

		#region OnBeforeDockChange
		/// <summary>
		/// Called before a dockable pane has been moved to a new dock area.
		/// </summary>
		/// <param name="e">A <see cref="BeforeDockChangeEventArgs" /> that contains the event data.</param>
		/// <seealso cref="BeforeDockChange"/>
		/// <seealso cref="BeforeDockChangeEventArgs"/>
		protected virtual void OnBeforeDockChange(BeforeDockChangeEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			BeforeDockChangeEventHandler eh = (BeforeDockChangeEventHandler)this.Events[beforeDockChangeKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnBeforeDockChange

		#region OnBeforePaneButtonClick
		/// <summary>
		/// Called when one of the buttons in a pane header has been clicked.
		/// </summary>
		/// <param name="e">A <see cref="CancelablePaneButtonEventArgs" /> that contains the event data.</param>
		/// <seealso cref="BeforePaneButtonClick"/>
		/// <seealso cref="CancelablePaneButtonEventArgs"/>
		protected virtual void OnBeforePaneButtonClick(CancelablePaneButtonEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			CancelablePaneButtonEventHandler eh = (CancelablePaneButtonEventHandler)this.Events[beforePaneButtonClickKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnBeforePaneButtonClick

		#region OnBeforeSplitterDrag
		/// <summary>
		/// Called before a pane is resized using a splitter bar.
		/// </summary>
		/// <param name="e">A <see cref="CancelablePanesEventArgs" /> that contains the event data.</param>
		/// <seealso cref="BeforeSplitterDrag"/>
		/// <seealso cref="CancelablePanesEventArgs"/>
		protected virtual void OnBeforeSplitterDrag(CancelablePanesEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			CancelablePanesEventHandler eh = (CancelablePanesEventHandler)this.Events[beforeSplitterDragKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnBeforeSplitterDrag

		#region OnBeforeToggleDockState

		/// <summary>
		/// Called before toggling the dock state a pane.
		/// </summary>
		/// <param name="e">A <see cref="CancelablePaneEventArgs" /> that contains the event data.</param>
		protected virtual void OnBeforeToggleDockState(CancelablePaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			CancelablePaneEventHandler eh = (CancelablePaneEventHandler)this.Events[beforeToggleDockStateKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion	// OnBeforeToggleDockState
		
		#region OnDoubleClickSplitterBar
		/// <summary>
		/// Called when a splitter bar has been double-clicked with the mouse.
		/// </summary>
		/// <param name="e">A <see cref="PanesEventArgs" /> that contains the event data.</param>
		/// <seealso cref="DoubleClickSplitterBar"/>
		/// <seealso cref="PanesEventArgs"/>
		protected virtual void OnDoubleClickSplitterBar(PanesEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			PanesEventHandler eh = (PanesEventHandler)this.Events[doubleClickSplitterBarKey];
			if ( eh != null )
				eh(this, e);
		}
		#endregion // OnDoubleClickSplitterBar

		#region OnPaneActivate
		/// <summary>
		/// Called a pane becomes the active pane, i.e. get input focus.
		/// </summary>
		/// <param name="e">A <see cref="ControlPaneEventArgs" /> that contains the event data.</param>
		/// <seealso cref="PaneActivate"/>
		/// <seealso cref="ControlPaneEventArgs"/>
		protected virtual void OnPaneActivate(ControlPaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			ControlPaneEventHandler eh = (ControlPaneEventHandler)this.Events[paneActivateKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnPaneActivate

		#region OnPaneDeactivate
		/// <summary>
		/// Called when a pane is no longer the active pane, i.e. lost input focus.
		/// </summary>
		/// <param name="e">A <see cref="ControlPaneEventArgs" /> that contains the event data.</param>
		/// <seealso cref="PaneDeactivate"/>
		/// <seealso cref="ControlPaneEventArgs"/>
		protected virtual void OnPaneDeactivate(ControlPaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			ControlPaneEventHandler eh = (ControlPaneEventHandler)this.Events[paneDeactivateKey];
			if ( eh != null )
				eh(this, e);
		}

		#endregion // OnPaneDeactivate

		#region OnInitializePane
		/// <summary>
		/// Called when a dock open docks for the first time.
		/// </summary>
		/// <param name="e">A <see cref="InitializePaneEventArgs" /> that contains the event data.</param>
		/// <seealso cref="InitializePane"/>
		/// <seealso cref="InitializePaneEventArgs"/>
		protected virtual void OnInitializePane(InitializePaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			// Handlers get the pane before it is marked initialized. They can therefore still
			// treat it as new while the event runs.
			InitializePaneEventHandler eh = (InitializePaneEventHandler)this.Events[initializePaneKey];
			if ( eh != null )
				eh(this, e);

			// Runs after the handlers, whether or not any handler is attached. A handler that
			// throws leaves the pane unmarked.
			e.Pane.MarkInitialized();
		}

		#endregion // OnInitializePane

		#region OnBeforeShowFlyout
		/// <summary>
		/// Called before toggling the state of a pane.
		/// </summary>
		/// <param name="e">A <see cref="CancelableControlPaneEventArgs" /> that contains the event data.</param>
		protected virtual void OnBeforeShowFlyout(CancelableControlPaneEventArgs e)
		{
			if ( e == null ) 
				throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));
			
			CancelableControlPaneEventHandler eh = (CancelableControlPaneEventHandler)this.Events[beforeShowFlyoutKey];
			if ( eh != null )
				eh(this, e);
		}

        #endregion    // OnBeforeShowFlyout

        #region OnAfterHideFlyout

        /// <summary>
        /// Called after the state of a pane has been changed.
        /// </summary>
        /// <param name="e">A <see cref="ControlPaneEventArgs" /> that contains the event data.</param>
        protected virtual void OnAfterHideFlyout(ControlPaneEventArgs e)
        {
            if (e == null)
                throw new ArgumentException(ResourceStringLookup.GetString("LE_V2_Exception_50"));

            ControlPaneEventHandler eh = (ControlPaneEventHandler)this.Events[afterHideFlyoutKey];
            if (eh != null)
                eh(this, e);
        }

		#endregion	// OnAfterHideFlyout
		
		#endregion // Internal methods

		#region Public methods
		
		#region Serialization

		#region ISerializable Members

		#region System.Runtime.Serialization.ISerializable.GetObjectData

		/// <summary>
		/// Only values that differ from their defaults are written. On load, a missing entry leaves
		/// the default in place, so every literal compared here must match the field's real
		/// default. For example, AutoHideDelay 500 and SplitterBarWidth 5 are omitted.
		/// </summary>
		void ISerializable.GetObjectData( System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context ) 
		{		
			// The stored assembly name is fixed, so the serialized data names this assembly as the
			// type's home regardless of which assembly is actually loaded.
			info.AssemblyName = "Infragistics.Win.UltraWinDock";
			
	
			if ( this.ShouldSerializeAppearances() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "Appearances", this.appearances );
	

			// Default auto-hide delay is 500. A value of 500 is not written and comes back as the
			// default on load.
			if ( this.autoHideDelay != 500)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "AutoHideDelay", this.autoHideDelay );
	

			if ( this.captionBorderStyle != UIElementBorderStyle.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "BorderStyleSplitterBars", this.captionBorderStyle );
	

			if ( this.borderStyle != UIElementBorderStyle.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "BorderStyleUnpinnedTabArea", this.borderStyle );
	

			if ( this.ShouldSerializeControlPanes() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ControlPanes", this.controlPaneCollection );
	

			if ( this.ShouldSerializeDefaultGroupSettings() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "DefaultGroupSettings", this.groupSettings );
	

			if ( this.ShouldSerializeDefaultPaneSettings() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "DefaultPaneSettings", this.paneSettings );
	

			if ( this.dragWindowStyle != DragWindowStyle.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "DragWindowStyle", this.dragWindowStyle );
	

			if (this.ShouldSerializeCursor())
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "Cursor", this.Cursor );
	
	
			if ( this.ShouldSerializeDockAreas() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "DockAreas", this.dockAreaCollection );		
	

			if ( this.ShouldSerializeImageSizeCaption() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ImageSizeCaption", this.captionImageSize );
	

			if ( this.ShouldSerializeImageSizeTab() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ImageSizeTab", this.imageSizeTab );
	

			if ( this.scaleImage != ScaleImage.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ScaleImages", this.scaleImage );
	

			if ( this.isDockingAllowed != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowCloseButton", this.isDockingAllowed );
	

			if ( this.isFloatingAllowed != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowFloatingWindows", this.isFloatingAllowed );
	

			if ( this.isPinningAllowed != false)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowMaximizeButton", this.isPinningAllowed );
	

			if ( this.isCaptionVisible != false)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowMinimizeButton", this.isCaptionVisible );
	

			if ( this.isAutoHideAllowed != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowPinButton", this.isAutoHideAllowed );
	

			if ( this.isTabsVisible != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowToolTips", this.isTabsVisible );
	

			if ( this.ShouldSerializeSplitterBarAppearance() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "SplitterBarAppearance", this.splitterBarAppearanceHolder );
	

			if ( this.ShouldSerializeUnpinnedTabAreaAppearance() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "UnpinnedTabAreaAppearance", this.unpinnedTabAppearanceHolder );
	

			if ( this.splitterBarWidth != 5)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "SplitterBarWidth", this.splitterBarWidth );
	

			if ( this.contextMenuEnabled != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "UseDefaultContextMenus", this.contextMenuEnabled );
	

			if ( this.defaultableFlag != Infragistics.Win.DefaultableBoolean.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowUnpinnedTabAreas", this.defaultableFlag );
	

			if ( this.buttonStyle != Infragistics.Win.UIElementButtonStyle.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "CaptionButtonStyle", this.buttonStyle );
	

			if ( this.hotTracking != false)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "HotTracking", this.hotTracking );
	

			if ( this.captionColor != UltraDockManager.defaultDragWindowColor)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "DragWindowColor", this.captionColor );
	

			// Default opacity is 0.5. The comparison is an exact floating-point one, so only
			// exactly 0.5 is omitted.
			if ( this.autoHideDelay2 != 0.5)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "DragWindowOpacity", this.autoHideDelay2 );
	

			if ( this.captionButtonAlignment != CaptionButtonAlignment.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "CaptionButtonAlignment", this.captionButtonAlignment );
	

			if ( this.isSplitterVisible != false)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ShowDisabledButtons", this.isSplitterVisible );
	

			// The public getter is compared with the default, but the backing field is what gets
			// written.
			if ( this.AnimationEnabled != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "AnimationEnabled", this.animationEnabled );
	

			if ( this.AnimationSpeed != Infragistics.Win.UltraWinDock.AnimationSpeed.StandardSpeed)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "AnimationSpeed", this.AnimationSpeed );
	

			if ( this.WindowStyle != WindowStyle.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "WindowStyle", this.WindowStyle );
	

			if ( this.CaptionStyle != CaptionStyle.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "CaptionStyle", this.CaptionStyle );
	

			if ( this.ShouldSerializeImageTransparentColor() )
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "ImageTransparentColor", this.ImageTransparentColor );
	

			if ( this.AllowDrop != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "AllowDrop", this.AllowDrop );	
	
			if ( this.AlphaBlendMode != Infragistics.Win.AlphaBlendMode.Default)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "AlphaBlendMode", this.AlphaBlendMode );
	
			if ( this.SupportThemes != true)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "SupportThemes", this.SupportThemes );
	
			if ( this.FlatMode != false)
				Infragistics.Shared.Serialization.Utils.SerializeProperty( info, "FlatMode", this.FlatMode );
		}

		#endregion	// System.Runtime.Serialization.ISerializable.GetObjectData

		#region System.Runtime.Serialization.IDeserializationCallback.OnDeserialization
		/// <summary>
		/// Runs after the whole object graph is deserialized. Each dock area finishes its own
		/// fixups first, and only then are the control panes reinitialized, since they depend on
		/// the restored areas.
		/// </summary>
		void IDeserializationCallback.OnDeserialization(object sender)
		{
			DockAreaPane dap;
			DockAreaPaneEnumerator e = this.DockAreas.GetEnumerator();

			while(e.MoveNext())
			{
				dap = e.Current;
				dap.DeserializationCallback(null);
			}

            this.ReinitializeControlPanes();
        }
		#endregion // System.Runtime.Serialization.IDeserializationCallback.OnDeserialization
		#endregion // ISerializable Memebers

		#endregion // Serialization

		#endregion // Public methods


		#endregion // Methods

		#region ISupportInitialize Members

		/// <summary>
		/// At design time, when the designer host is not loading, the pane collections are emptied
		/// and, for an inherited component, refilled from the in-memory snapshot. isCopying and
		/// initStarted are set in every case, including at run time.
		/// </summary>
		void ISupportInitialize.BeginInit()
		{
			if ( this.DesignMode )
			{
				IDesignerHost host			 = this.DesignerHost;

				bool isInherited = IsInheritedComponent(this); 

                // host.Loading is true while the designer deserializes the form. Clearing then
                // would discard panes that are being read in, so the reset happens only outside
                // loading.
                if (host != null && host.Loading == false )
                {
                    // The flag is raised only around the two Clear calls, so code that reads
                    // IsInitializingCollections can tell this reset apart from a user removing
                    // panes. It is lowered before LoadState runs, so restored panes are not
                    // treated as part of the reset.
                    this.initializingCollections = true;

                    this.DockAreas.Clear();
                    this.ControlPanes.Clear();

                    this.initializingCollections = false;

                    if (isInherited)
                    {
                        // isLoadComplete is forced true only for the duration of LoadState. The
                        // finally block restores it to false even if LoadFromBinary throws.
                        this.isLoadComplete = true;

                        try
                        {
                            this.LoadState();
                        }
                        finally
                        {
                            this.isLoadComplete = false;
                        }
                    }
                }
			}

			this.isCopying = true;
			this.initStarted = true;
		}

        /// <summary>
        /// Saves the designer state prior to serialization.
        /// </summary>
        private void SaveState()
        {
            // Any earlier buffer is closed first, so that at most one snapshot stream is held at a
            // time.
            this.ClearSavedState();

            this.serializationBuffer = new MemoryStream();

            this.SaveAsBinary(this.serializationBuffer);
        }

        /// <summary>
        /// Restores the layout from the snapshot taken by SaveState. It does nothing when no
        /// snapshot exists, for example when SaveState failed or was never called.
        /// </summary>
        private void LoadState()
        {
            if (this.serializationBuffer == null)
                return;

            // The stream is left positioned at its end after SaveAsBinary wrote it, so it must be
            // rewound. Without this, LoadFromBinary would read nothing. Rewinding also lets the
            // same snapshot be loaded any number of times.
            this.serializationBuffer.Position = 0;

            this.LoadFromBinary(this.serializationBuffer);
        }

        /// <summary>
        /// Closing releases the stream, and nulling the field makes LoadState a no-op until
        /// SaveState runs again.
        /// </summary>
        private void ClearSavedState()
        {
            if (this.serializationBuffer == null)
                return;

            this.serializationBuffer.Close();
            this.serializationBuffer = null;
        }

        /// <summary>
        /// Only one check is ever queued: once asyncResult is set, later calls return at once. The
        /// field is never cleared in this code, so the check runs at most once per instance.
        /// </summary>
        private void ScheduleAllowDropCheck()
        {
            if (this.asyncResult != null)
                return;

            //If the host is null, there is nothing to do.
            if (this.HostControl == null)
                return;

            //If the host doesn't have a handle then wait till it has been created and perform then.
            if (this.HostControl.IsHandleCreated == false)
            {
                // BeginInvoke needs a window handle. Without one it cannot marshal to the UI
                // thread, so the check waits for HandleCreated instead.
                this.HostControl.HandleCreated += new EventHandler(OnHostHandleCreated);
                return;
            }

            this.asyncResult = this.HostControl.BeginInvoke(new MethodInvoker(ShowAllowDropError));
        }

        /// <summary>
        /// The handler detaches itself first, so that recreating the handle does not queue the
        /// check a second time.
        /// </summary>
        private void OnHostHandleCreated(object window, EventArgs e)
        {
            Control control = window as Control;
            if (control != null)
                control.HandleCreated -= new EventHandler(OnHostHandleCreated);

            // asyncResult is assigned here as well, so that a later ScheduleAllowDropCheck sees
            // the pending check and does not queue a duplicate.
            this.asyncResult = this.HostControl.BeginInvoke(new MethodInvoker(ShowAllowDropError));
        }

        /// <summary>
        /// Shows an error message if AllowDrop is enabled but cannot be set on the host.
        /// This is deferred until the message queue is processed.
        /// </summary>
        private void ShowAllowDropError()
        {
            //Also check to see if we're in the process of disposing because we will have 
            //already have released our pointer and there is nothing more for us to do.
            if (this.DesignMode || this.IsDisposing || !this.AllowDrop || this.CanSetAllowDrop)
                return;

            string errorTitle = ResourceStringLookup.GetString("AllowDropErrorMessageTitle");
            string errorMessage = ResourceStringLookup.GetString("AllowDropErrorMessage");

            // The host is passed as the owner, so the dialog stays modal to the form that holds
            // the dock manager.
            MessageBox.Show(this.HostControl, errorMessage, errorTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

		/// <summary>
		/// Layout setup runs at design time as well as at run time; at design time the snapshot
		/// taken by SaveState is what BeginInit restores. CompleteInitialization comes first so
		/// that the snapshot reflects the finished pane layout rather than a partially built one.
		/// </summary>
		void ISupportInitialize.EndInit()
		{

			this.CompleteInitialization();

			// A failed snapshot must not stop initialization. When it fails, LoadState later
			// finds no buffer, or the buffer left from an earlier call, and returns without
			// restoring.
			try
			{
				this.SaveState();
			}
			catch
			{
				// skip any errors so we don't cause any havoc while loading/unloading. 
				// e.g. User removes and then adds the docking manager
				//
			}

			// The AllowDrop warning is scheduled last, after initialization. It is shown on a
			// later message-queue pass, not during EndInit, and never at design time.
			this.ScheduleAllowDropCheck();
		}
		#endregion
	}

	#endregion // UltraDockManager
}
