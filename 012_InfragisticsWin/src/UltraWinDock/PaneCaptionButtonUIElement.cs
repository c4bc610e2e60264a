#region Using directives

using System;
using System.Windows.Forms;
using System.Drawing;

using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinDock;

#endregion Using directives

namespace Infragistics.Win.UltraWinDock
{
	#region PaneCaptionButtonUIElement

	/// <summary>
	/// PaneCaptionButtonUIElement for the docking functionality
	/// </summary>
	public class PaneCaptionButtonUIElement : ButtonUIElementBase
	{
		#region Private Methods


		#region Pane
		private DockablePaneBase Pane
		{
			get
			{
				// The pane is found by walking up the element's context, so it is null when the
				// button is not inside a pane element.
				return this.GetContext( typeof( DockablePaneBase ), true ) as DockablePaneBase;
			}
		}
		#endregion Pane

		#region PaneButton
		internal PaneButton PaneButton
		{
			get
			{
				return this.paneButton;
			}
			set
			{
				if ( this.paneButton != value )
				{
					this.paneButton = value;

					// Invalidating during a paint would request another paint in the middle of the
					// current one, so it is skipped while drawing.
					if ( false == base.IsDrawing )
						this.Invalidate();
				}
			}
		}
		#endregion PaneButton

		#region UltraDockManager

		/// <summary>
		/// Returns the UltraDockManager
		/// </summary>
		private UltraDockManager UltraDockManager
		{
			get
			{
				return base.ControlElement.UltraControl as UltraDockManager;
			}
		}
		#endregion UltraDockManager

		#region ButtonStyle

		/// <summary>
		/// ButtonStyle
		/// </summary>
		public override UIElementButtonStyle ButtonStyle
		{
			get
			{
				UltraDockManager dockManager = this.UltraDockManager;

				if ( null != dockManager )
					return dockManager.CaptionButtonStyleResolved;
				else
					return base.ButtonStyle;
			}
		}
		#endregion ButtonStyle

		#region WantsMouseHoverNotification
		/// <summary>
		/// Property: WantsMouseHoverNotification, Providers flag indicating interest
		/// in MouseHover/MouseLeave notifications
		/// </summary>
		protected override bool WantsMouseHoverNotification { get { return true; } }
		#endregion // WantsMouseHoverNotification

		#region Enabled

		/// <summary>
		/// Returns whether the button is enabled
		/// </summary>
		public override bool Enabled
		{
			get
			{
				if ( !base.Enabled )
					return false;

				DockablePaneBase pane = this.Pane;

				// A button with no owning pane is always reported disabled.
				return null != pane && pane.IsButtonAllowed( this.PaneButton );
			}
		}
		#endregion Enabled

		#region ImageElement
		private Infragistics.Win.ImageUIElementBase ImageElement
		{
			get
			{
				if ( this.imageElement == null )
					this.imageElement = new CaptionButtonImageUIElement( this );

				return this.imageElement;
			}
		}
		#endregion ImageElement

		#region DrawTheme

		/// <summary>
		/// Draws the buttons with theme
		/// </summary>
		/// <param name="drawParams"></param>
		/// <returns></returns>
		protected override bool DrawTheme( ref UIElementDrawParams drawParams )
		{
			// The pin glyph shows the pinned state, so it is drawn as pressed-in when the pane is
			// not unpinned.
			if ( PaneButton.Pin == this.PaneButton )
				return Infragistics.Win.XPThemes.Explorer.DrawPinButton( false == this.Pane.IsUnpinned,
					this.ButtonState,
					ref drawParams,
					this.Rect,
					drawParams.InvalidRect,
					true ); // hovering
			else
			{
				ThemedWindow.SystemButtonType systemButtonType;

				switch ( this.PaneButton )
				{
					case PaneButton.Minimize:

						systemButtonType = ThemedWindow.SystemButtonType.Minimize;
						break;

					case PaneButton.Maximize:

						systemButtonType = ThemedWindow.SystemButtonType.Maximize;
						break;

					// Any other button value is drawn as a close button.
					default:
					case PaneButton.Close:

						systemButtonType = ThemedWindow.SystemButtonType.Close;
						break;
				}

				return Infragistics.Win.XPThemes.Window.DrawButton( systemButtonType,
					this.ButtonState,
					false,
					ref drawParams,
					this.Rect,
					drawParams.InvalidRect );
			}
		}
		#endregion DrawTheme

		#region OnMouseHover
		/// <summary>
		/// Called when the mouse hovers over the element
		/// </summary>
		/// <remarks>
		/// <p class="body">The base OnMouseHover method raises 
		/// an event that can be handled by the application.</p>
		/// </remarks>
		protected override void OnMouseHover()
		{
			UltraDockManager dockManager = this.UltraDockManager;

			// Disabled buttons show no tooltip; OnMouseLeave hides it under the same condition.
			if ( null != dockManager && this.Enabled )
				dockManager.ShowPaneToolTip( this, this.ToolTipText, true );

			base.OnMouseHover();
		}

		#region ToolTipText

		private string ToolTipText
		{
			get
			{
				DockablePaneBase pane = this.Pane;

				if ( null == pane )
					return string.Empty;

				switch ( this.paneButton )
				{
					case PaneButton.Close:
						return ResourceStringLookup.GetString("PaneButtonToolTipClose");

					case PaneButton.Minimize:

						if ( pane.Minimized )
							return ResourceStringLookup.GetString("PaneButtonToolTipRestoreUp");
						else
							return ResourceStringLookup.GetString("PaneButtonToolTipMinimize");


					case PaneButton.Maximize:

						if ( pane.Maximized )
							return ResourceStringLookup.GetString("PaneButtonToolTipRestoreDown");
						else
							return ResourceStringLookup.GetString("PaneButtonToolTipMaximize");


					case PaneButton.Pin:

						if ( pane.IsUnpinned )
							return ResourceStringLookup.GetString("PaneButtonToolTipPin");
						else
							return ResourceStringLookup.GetString("PaneButtonToolTipUnpin");
				}

				return string.Empty;
			}
		}
		#endregion // ToolTipText

		#endregion OnMouseHover

		#region OnClick

		/// <summary>
		/// Called when the button is clicked
		/// </summary>
		protected override void OnClick()
		{
			// The pane action runs only for a left-button click on an enabled button; all other
			// clicks go to the base handling.
			if ( this.leftButtonDown && this.Enabled )
			{
				DockablePaneBase pane = this.Pane;

				if ( null == pane || pane.Manager == null )
					return;

				UltraDockManager dockManager = pane.Manager;

				CancelablePaneButtonEventArgs beforeEventArg = new CancelablePaneButtonEventArgs( pane, this.PaneButton );

				dockManager.RaiseDockManagerEvent( DockManagerEventIds.BeforePaneButtonClick, beforeEventArg );

				// A handler of the before event may cancel, dispose the pane or dispose the
				// manager, and the action must not run on a disposed object.
				if ( beforeEventArg.Cancel || pane.Disposed || dockManager.IsDisposing )
					return;

				pane.HandlePaneButton( this.PaneButton );

				PaneButtonEventArgs afterEventArg = new PaneButtonEventArgs( pane, this.PaneButton );

				dockManager.RaiseDockManagerEvent( DockManagerEventIds.AfterPaneButtonClick, afterEventArg );
			}
            else
                base.OnClick();
		}
		#endregion OnClick

		#region PositionChildElements
		/// <summary>
		/// When implemented in a derived class, repositions child elements according to the current 
		/// size and position of the 
		/// element.
		/// </summary>
		/// <remarks>
		/// <p class="body">Any class implementing this method must call PositionChildElements for each
		/// child element to ensure proper regeneration.</p>
		/// </remarks>
		protected override void PositionChildElements()
		{
			// Children are rebuilt on every layout; when no manager or image is available the
			// button is left with no image child.
			this.ChildElements.Clear();

			UltraDockManager dockManager = this.UltraDockManager;

			if ( dockManager != null )
			{
				System.Drawing.Image buttonImage = dockManager.GetPaneButtonImage( this.PaneButton, this.Pane );

				if ( null != buttonImage )
				{
					Rectangle borderRect = this.RectInsideButtonBorders;
					
					Size imageSize = buttonImage.Size;

					if ( imageSize.Width > borderRect.Width )
						imageSize.Width = borderRect.Width;

					if ( imageSize.Height > borderRect.Height )
						imageSize.Height = borderRect.Height;
                    
					// Create a square we can use
					if ( imageSize.Width > imageSize.Height )
						imageSize.Width = imageSize.Height;
					else
						imageSize.Height = imageSize.Width;


					Rectangle rectImage = new Rectangle( borderRect.Location, imageSize );

					DrawUtility.AdjustHAlign( Infragistics.Win.HAlign.Center, ref rectImage, borderRect );
					DrawUtility.AdjustVAlign( Infragistics.Win.VAlign.Middle, ref rectImage, borderRect );

                    this.ImageElement.Rect = rectImage;
					this.ChildElements.Add( this.ImageElement );
				}
			}
		}
		#endregion PositionChildElements

		#region GetButtonImage
		internal System.Drawing.Image GetButtonImage()
		{
			UltraDockManager ultraDockManager = this.UltraDockManager;

			if ( null != ultraDockManager )
				return ultraDockManager.GetPaneButtonImage( this.PaneButton, this.Pane );

			return null;
		}
		#endregion GetButtonImage

		#region ResetStateIfNotCaptured

		internal void ResetStateIfNotCaptured()
		{
			// A button still holding capture keeps its pressed state until the mouse is released.
			if ( !this.HasCapture )
				this.ResetButtonState( );
		}
		#endregion ResetStateIfNotCaptured

		#region OnMouseLeave

		/// <summary>
		/// Called when the mouse leaves the element
		/// </summary>
		protected override void OnMouseLeave()
		{
			if ( null != this.UltraDockManager && this.Enabled )
				this.UltraDockManager.HideToolTip();

			base.OnMouseLeave();
		}
		#endregion OnMouseLeave

		#region InitAppearance
		/// <summary>
		/// Initializes the appearance for the element
		/// </summary>
		/// <param name="appearance"></param>
		/// <param name="requestedProps"></param>
		protected override void InitAppearance( ref Infragistics.Win.AppearanceData appearance,
			ref Infragistics.Win.AppearancePropFlags requestedProps )
		{
			if ( null != this.UltraDockManager )
				this.UltraDockManager.ApplyCaptionAppearanceDefaults( ref appearance, ref requestedProps );
		}
		#endregion //InitAppearance

		#region OnMouseDown
		/// <summary>
		/// This method is called when the mouse button is pressed while the mouse is over the element.
		/// </summary>
		/// <param name="e"></param>
		/// <param name="adjustableArea"></param>
		/// <param name="captureMouseForElement"></param>
		/// <returns></returns>
		protected override bool OnMouseDown( MouseEventArgs e, bool adjustableArea,
			ref UIElement captureMouseForElement )
		{
			DockablePaneBase pane = this.Pane;

			if ( null != pane )
				pane.Activate( );

			return base.OnMouseDown( e, adjustableArea, ref captureMouseForElement );
		}

		#endregion OnMouseDown

		#endregion Private Methods

		#region Constructor
		/// <summary>
		/// Constructor
		/// </summary>
		public PaneCaptionButtonUIElement( UIElement parent ) : base( parent)
		{
		}
		#endregion // Constructor

		#region Member Variables

		private PaneButton paneButton = PaneButton.Close;

		private Infragistics.Win.ImageUIElementBase imageElement = null;

		#endregion
	}

	#endregion PaneCaptionButtonUIElement

	#region CaptionButtonImageUIElement
	/// <summary>
	/// UI element that displays the image for the PaneCaptionButtonUIElement
	/// </summary>
	public class CaptionButtonImageUIElement : ImageUIElementBase
	{
		#region Private Methods

		#region Constructor

		/// <summary>
		/// CaptionButtonImageUIElement constructor
		/// </summary>
		/// <param name="parent"></param>
		public CaptionButtonImageUIElement( PaneCaptionButtonUIElement parent ) 
			: base( parent )
		{
            this.parentButtonElement = parent;

			this.Scaled = true;
		}
		#endregion Constructor

		#region Image
		/// <summary>
		/// Image
		/// </summary>
		/// <remarks>
		/// <p class="body">Returns the image of the parent button. The only way to set the button images
		/// is via UltraDockManager's property.</p>
		/// </remarks>
		public override System.Drawing.Image Image
		{
			get
			{
				return this.parentButtonElement.GetButtonImage();
			}
			set
			{
				// The image always comes from the parent button, so setting it here is rejected.
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_37") );
			}
		}
		#endregion //Image

		#region ClipSelf
		/// <summary>
		/// ClipSelf
		/// </summary>
		protected override bool ClipSelf
		{
			get
			{
				return false;
			}
		}
		#endregion ClipSelf

		#region CanRenderDisabled
		/// <summary>
		/// CanRenderDisabled
		/// </summary>
		protected override bool CanRenderDisabled
		{
			get
			{
				return false;
			}
		}
		#endregion CanRenderDisabled

		#region DrawTheme
		/// <summary>
		/// Draws the element.
		/// </summary>
		protected override bool DrawTheme( ref UIElementDrawParams drawParams )
		{
			// Returning true skips themed drawing; the image is drawn by the normal path.
			return true;
		}

		#endregion DrawTheme

		#region AdjustImageDisplayRect
		/// <summary>
		/// Lets the derived elements adjust the display rect of the picture.
		/// </summary>
		/// <param name="displayRect"></param>
		protected override void AdjustImageDisplayRect( ref Rectangle displayRect )
		{
			Size imageOffset = DrawCache.GetButtonImageOffset( this.parentButtonElement.ButtonState,
				this.parentButtonElement.ButtonStyle, this.parentButtonElement.ButtonType,
				// We are not printing captions. This is always an onscreen image.
				//
				false );

			// The offset shifts the image to follow the button's state, so a pressed button shows
			// its image moved.
			if ( false == imageOffset.IsEmpty )
				displayRect.Offset( imageOffset.Width, imageOffset.Height );
		}
		#endregion AdjustImageDisplayRect

		#region GetImageAttributes
		/// <summary>
		/// Overriden. Returns image attributes based upon state properties
		/// </summary>
		/// <returns>An instance of System.Drawing.Imaging.ImageAttributes</returns>
		protected override System.Drawing.Imaging.ImageAttributes GetImageAttributes( ref UIElementDrawParams drawParams )
		{			
			System.Drawing.Imaging.ImageAttributes attr = base.GetImageAttributes( ref drawParams );

			if ( null != attr )
			{
				System.Drawing.Imaging.ColorMap cm = new System.Drawing.Imaging.ColorMap();
				cm.OldColor = Color.Black;
				cm.NewColor = drawParams.AppearanceData.GetForeColor( this.Enabled );
				// Black pixels are recoloured to the resolved fore colour so plain glyphs follow
				// the caption appearance and enabled state.
				attr.SetRemapTable( new System.Drawing.Imaging.ColorMap[]{ cm } );
			}

			return attr;
		}
		#endregion GetImageAttributes
		#endregion Private Methods

		#region Member Variables

		private PaneCaptionButtonUIElement parentButtonElement = null;
		#endregion
	}
	#endregion #CaptionButtonImageUIElement
}
