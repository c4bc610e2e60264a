using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Collections;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Security.Permissions;
using Infragistics.Shared;
using Microsoft.Win32;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// UltraStatusBar control.
	/// </summary>
	[ProvideProperty("StatusBarText", typeof(Component))]
	[DesignerAttribute(typeof(Infragistics.Win.UltraControlDesigner), typeof(System.ComponentModel.Design.IDesigner))]
    [ToolboxBitmapAttribute(typeof(UltraStatusBar))]
	[DefaultPropertyAttribute("Panels")]
	[DefaultEventAttribute("Click")]
	[ProductLicense("UltraStatusBar")]
	[LicenseProvider(typeof(UltraLicenseProvider))]
    public class UltraStatusBar : UltraControlBase, IExtenderProvider, IUIElementImageAndTextProvider, IUIElementProvider, Infragistics.Win.UltraWinDock.IDockingArea, IUltraLicensedComponent, IStatusBar, IImageListProvider
	{
        #region Static Members
        private const UIElementBorderStyle DEFAULT_BORDER_STYLE             = (UIElementBorderStyle)1;
        internal const UIElementBorderStyle FixedBorderStyle                 = (UIElementBorderStyle)4;
        private const ResizeStyle DEFAULT_RESIZE_STYLE                      = ResizeStyle.Immediate;
        private const bool DEFAULT_USE_MNEMONIC                             = true;
        private const UIElementButtonStyle DEFAULT_BUTTON_STYLE             = (UIElementButtonStyle)10;
        internal const PanelStyle DefaultPanelStyle                          = PanelStyle.Text;
        private const ScaleImage DEFAULT_SCALE_IMAGES                       = (ScaleImage)2;
        private const int DEFAULT_INTER_PANEL_SPACING                       = 2;
		private static readonly Size DEFAULT_SCALED_IMAGE_SIZE				= new Size(16, 16);
		private const bool DEFAULT_WRAP_TEXT                                = true;
		private const bool DEFAULT_SHOWTOOLTIPS                             = true;
		private static readonly UIElementMargins DEFAULT_PADDING			= new UIElementMargins(0, 0, 0, 0);

        private static readonly object EVENT_BEFORE_AUTO_SIZE_PANEL = new object();
        private static readonly object EVENT_AFTER_AUTO_SIZE_PANEL = new object();
        private static readonly object EVENT_AFTER_DISPLAY_CHARACTER_POSITION_DIALOG = new object();
        private static readonly object EVENT_BEFORE_DISPLAY_CHARACTER_POSITION_DIALOG = new object();
        private static readonly object EVENT_AFTER_DRAG_RESIZE = new object();
        private static readonly object EVENT_BEFORE_DRAG_RESIZE = new object();
        private static readonly object EVENT_PANEL_DOUBLE_CLICK = new object();
        private static readonly object EVENT_BUTTON_CLICK = new object();
        private static readonly object EVENT_BEFORE_DRAG_SIZE_GRIP = new object();
        private static readonly object EVENT_PANEL_CLICK = new object();

        #endregion Static Members
        #region Instance Members

        private StatusBarEventManager       eventManager  = null;
		private UltraLicense				license = null;
        private UltraStatusBarUIElement     controlUIElement = null;
        
		////////////////////////////
		// Logical model
		//
		private AppearancesCollection		appearances = null;	
		private AppearanceHolder			appearance = null;
		private AppearanceHolder 			panelAppearance = null;
		private UIElementBorderStyle		borderStyle = UIElementBorderStyle.Default;
		private UIElementBorderStyle		borderStylePanel = UIElementBorderStyle.Default;
		private ResizeStyle					resizeStyle = DEFAULT_RESIZE_STYLE;
		private bool						panelsVisible = true;
		private DefaultableBoolean			sizeGripVisible = DefaultableBoolean.Default;
		private UIElementButtonStyle		buttonStyle = UIElementButtonStyle.Default;
		private UltraStatusPanelsCollection collPanels = null;
		private SubObjectPropChangeEventHandler subObjectPropChanged = null;
		private System.Windows.Forms.ImageList imageListLargeImage = null;
		private ScaleImage					scaleImages = DEFAULT_SCALE_IMAGES;
		private int							interPanelSpacing = DEFAULT_INTER_PANEL_SPACING;
		private Size						scaledImageSize = DEFAULT_SCALED_IMAGE_SIZE;
		
		////////////////////////////
		// Helpers
		//
		private System.Windows.Forms.ToolTip toolTipPanelText = null;
		
        /// <summary>
        /// Padding
        /// </summary>
		private UIElementMargins			padding = null;

        private bool isMonitoringKeyState            = false;

		private StatusBarEventHandler keyStateChangedHandler = null;
		private bool isMonitoringTimedEvents         = false;
		private System.EventHandler timeElapsedHandler        = null;
		private System.EventHandler	extenderMenuSelectHandler = null;
		private System.EventHandler	extenderMouseEnterHandler = null;
		private System.EventHandler	extenderMouseLeaveHandler = null;
		private UserPreferenceChangedEventHandler userPreferenceChangedHandler = null;
		private Hashtable			statusBarTexts     = null;
		private bool				showToolTips       = DEFAULT_SHOWTOOLTIPS;
		private Form				parentForm         = null;
		private System.EventHandler	mdiChildActivateHandler = null;
		private bool				autoSense          = true;
		private string				extenderStatusBarText = string.Empty;		
		private string				statusBarText      = string.Empty;		
		private string				statusBarTextResolved = null;

		private bool				wrapText             = DEFAULT_WRAP_TEXT;

		private Color				imageTransparentColor = Color.Transparent;

		// Added UseMnemonic property.
		//
		private bool				useMnemonic           = DEFAULT_USE_MNEMONIC;
		#endregion Instance Members
		#region Constructors
		/// <summary>
		/// Creates an UltraStatusBar instance
		/// </summary>
		public UltraStatusBar() 
		{
			// The license is validated before any other setup, so an invalid license throws before
			// styles or system event hooks are applied.
			this.license = LicenseManager.Validate(typeof(UltraStatusBar), this) as UltraLicense;
			// Docked to the bottom by default. This must match the DefaultValue on Dock so the
			// designer does not serialize the default.
			this.Dock = DockStyle.Bottom;

			this.SetStyle( ControlStyles.AllPaintingInWmPaint, true );
			this.SetStyle( ControlStyles.ContainerControl, false );
			// The control's own double buffering is turned off. AllPaintingInWmPaint and
			// ResizeRedraw make the whole bar repaint on resize without a separate background
			// erase.
			this.SetStyle( ControlStyles.DoubleBuffer, false );
			this.SetStyle( ControlStyles.ResizeRedraw, true );
			// Not selectable and no tab stop, so the bar never takes keyboard focus through
			// tabbing. Mnemonics are still handled through ProcessMnemonic.
			this.SetStyle( ControlStyles.Selectable, false );
			this.SetStyle( ControlStyles.StandardClick, true );
			this.SetStyle( ControlStyles.SupportsTransparentBackColor, true );

			this.TabStop = false;

            // The system preference subscription is made under an asserted window permission. If
            // it fails, the control still works but does not refresh panel caches when system
            // settings change.
            try
            {
                UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
                perm.Assert();

                this.InitSystemMetricValues(); 
            }
            catch
            {				
            }
		}
		#endregion
		#region IExtenderProvider Members
		/// <summary>
		/// Only controls and menu items get the StatusBarText property in the designer. These are
		/// the only types that HookExtenderComponent can attach to.
		/// </summary>
		bool IExtenderProvider.CanExtend(object extendee)
		{
			if ( extendee is System.Windows.Forms.Control )
				return true;
			if ( extendee is System.Windows.Forms.MenuItem )
				return true;
			return false;
		}

		#endregion IExtenderProvider Members
		#region IUIElementProvider Implementation
		System.Windows.Forms.Border3DSide IUIElementProvider.GetBorderSides(UIElement element) 
		{
			return (Border3DSide.Left | Border3DSide.Right | Border3DSide.Top | Border3DSide.Bottom | Border3DSide.Middle); 

		}		
		
		UIElementBorderStyle IUIElementProvider.GetBorderStyle(UIElement element)
		{
			return DEFAULT_BORDER_STYLE;
		}
		
		System.Windows.Forms.Cursor IUIElementProvider.GetCursor( UIElement element )
		{
			return null;
		}

		void IUIElementProvider.InitElementAppearance(UIElement element, ref AppearanceData appDataFlags, ref AppearancePropFlags requestedProps) 
		{
			// Resolve panel appearance
			//
			if (null != element && null != element.GetAncestor(typeof(PanelUIElement)))
			{
				// Inside a panel, the panel appearance chain is used and the control-level chain
				// is only reached through it. The panel may be null if the element has no panel
				// context. ResolvePanelAppearance accepts that.
				UltraStatusPanel panel = element.GetContext(typeof(UltraStatusPanel)) as UltraStatusPanel;
				this.ResolvePanelAppearance( panel, ref appDataFlags, ref requestedProps );
				return;
			}
		
			// Resolve StatusBar appearance
			//
			this.ResolveAppearance( ref appDataFlags, ref requestedProps );
		}
		#endregion  // IUIElementProvider Implementation

        #region IUIElementImageAndTextProvider Members

        /// <summary>
        /// Determines if we should use text placement.
        /// </summary>
        /// <param name="buttonUIElement"></param>
        /// <returns></returns>
        bool IUIElementImageAndTextProvider.UseTextPlacement(ImageAndTextUIElement buttonUIElement)
        {
            return false;
        }

        /// <summary>
        /// Determines if we should reserve shadow space.
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        bool IUIElementImageAndTextProvider.ReserveShadowSpace(ImageAndTextUIElement uiElement)
        {
            return false;
        }

        /// <summary>
        /// Determines if we should shadow the image.
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        bool IUIElementImageAndTextProvider.ShadowImage(ImageAndTextUIElement uiElement)
        {
            return false;
        }

        /// <summary>
        /// Gets the TextPlacement
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        TextPlacement IUIElementImageAndTextProvider.GetTextPlacement(ImageAndTextUIElement uiElement)
        {
            return TextPlacement.Default;
        }

        /// <summary>
        /// The size of the image
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        Size IUIElementImageAndTextProvider.GetScaledImageSize(ImageAndTextUIElement uiElement)
        {
            return this.ScaledImageSize;
        }

        /// <summary>
        /// Gets the image
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        Image IUIElementImageAndTextProvider.GetImage ( ImageAndTextUIElement buttonUIElement )
        {
            // Form image of the MDI child belongs within an MDIButtonUIElement and so check if we are
            // within an MDIButtonUIElement, and if so get the image from it.
            //
            MDIButtonUIElement mdiButtonUIElement = buttonUIElement.GetAncestor( typeof(MDIButtonUIElement) ) as MDIButtonUIElement;
            // MDI child buttons show the child form's icon, not an appearance image, so the
            // appearance lookup is skipped.
            if ( null != mdiButtonUIElement )
                return mdiButtonUIElement.FormImage;

            AppearanceData appData = new AppearanceData();
            AppearancePropFlags flags = AppearancePropFlags.Image;
            ((IUIElementProvider)this).InitElementAppearance( buttonUIElement, ref appData, ref flags );
            // An image list index or key in the appearance is resolved against ImageList. With no
            // image list, such references give no image.
            return appData.GetImage( this.ImageList );
            
        }

        /// <summary>
        /// Custom bag to get the image padding.
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        Size IUIElementImageAndTextProvider.GetImagePadding(ImageAndTextUIElement uiElement)
        {
            return Size.Empty;
        }

        /// <summary>
        /// controls the ScaleImage property
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        ScaleImage IUIElementImageAndTextProvider.ScaleImage(ImageAndTextUIElement uiElement)
        {
            return this.ScaleImages;
        }

        /// <summary>
        /// Adjust Text Position
        /// </summary>
        /// <param name="uiElement"></param>
        /// <param name="rect"></param>
        void IUIElementImageAndTextProvider.AdjustTextDisplayRect(ImageAndTextUIElement uiElement, ref Rectangle rect)
        {
            DependentImageAndTextButtonUIElement imageAndTextButtonUIElement =
                uiElement.GetAncestor(typeof(DependentImageAndTextButtonUIElement)) as DependentImageAndTextButtonUIElement;

            if (null == imageAndTextButtonUIElement)
                return;

            // The offset follows the button state, so pressed buttons shift their text and image
            // by the same amount.
            Size offSet = DrawCache.GetButtonTextOffset(
                imageAndTextButtonUIElement.ButtonState,
                imageAndTextButtonUIElement.ButtonStyle,
                UIElementButtonType.Default);

            rect.Offset(offSet.Width, offSet.Height);
        }

        /// <summary>
        /// Adjust Image Rect
        /// </summary>
        /// <param name="uiElement"></param>
        /// <param name="rect"></param>
        void IUIElementImageAndTextProvider.AdjustImageDisplayRect(ImageAndTextUIElement uiElement, ref Rectangle rect)
        {
            DependentImageAndTextButtonUIElement imageAndTextButtonUIElement =
                uiElement.GetAncestor(typeof(DependentImageAndTextButtonUIElement)) as DependentImageAndTextButtonUIElement;

            if (null == imageAndTextButtonUIElement)
                return;

            Size offSet = DrawCache.GetButtonImageOffset(
                imageAndTextButtonUIElement.ButtonState,
                imageAndTextButtonUIElement.ButtonStyle,
                UIElementButtonType.Default);

            rect.Offset(offSet.Width, offSet.Height);
        }

        /// <summary>
        /// Gets the text
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        string IUIElementImageAndTextProvider.GetText(ImageAndTextUIElement uiElement)
        {
            if ((null != uiElement))
            {
                // The StatusBar MDI panel type shows the information about the current active MDI
                // child form. In the UIElement display list, it belongs within an MDIButtonUIElement.
                // Get the form from the MDIButtonUIElement element.
                //
                if ( null != uiElement.GetAncestor( typeof(MDIButtonUIElement) ) )
                {
                    // The MDI button's context holds the child form. Its caption is shown, or an
                    // empty string if no form is found.
                    Form form = uiElement.GetContext( typeof(Form), true ) as Form;
                    return null != form ? form.Text : string.Empty;
                }

                if ( null != uiElement.GetAncestor( typeof(PanelUIElement) ) )
                {
                    UltraStatusPanel panel = uiElement.GetContext( typeof(UltraStatusPanel) ) as UltraStatusPanel;
                    if (null != panel)
                        return panel.DisplayText;
                }

                // Elements outside any panel show the control's own Text.
                return this.Text;
            }

            return string.Empty;
        }

        /// <summary>
        /// Gets the text padding
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        Size IUIElementImageAndTextProvider.GetTextPadding(ImageAndTextUIElement uiElement )
        {
            return Size.Empty;
        }

        /// <summary>
        /// Gets the hotkey prefix
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        System.Drawing.Text.HotkeyPrefix IUIElementImageAndTextProvider.HotkeyPrefix(ImageAndTextUIElement uiElement)
        {
            // Post the hotprefix when UseMnemonic is true.
            //
            // ----------------------------------------------------------------
            if ( null != uiElement && this.UseMnemonic )
            {
                UltraStatusPanel panel = uiElement.GetContext( typeof(UltraStatusPanel) ) as UltraStatusPanel;
                if ( null != panel )
                {
                    // Only button and state button panels show the underlined mnemonic. Every
                    // other style draws an ampersand literally, even with UseMnemonic on.
                    switch ( panel.Style )
                    {
                        case PanelStyle.Button:
                        case PanelStyle.StateButton:																		
                            return System.Drawing.Text.HotkeyPrefix.Show;
                    }
                }
            }
            // ----------------------------------------------------------------

            return System.Drawing.Text.HotkeyPrefix.None;
        }

        /// <summary>
        /// Gets the IsMultiLine bool
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns>always false</returns>
        bool IUIElementImageAndTextProvider.IsMultiLine(ImageAndTextUIElement uiElement)
        {
            // no multiline on a status bar.
            return false;
        }

        /// <summary>
        /// Gets the IsVertical bool
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns>always false</returns>
        bool IUIElementImageAndTextProvider.IsVertical(ImageAndTextUIElement uiElement)
        {
            return false;
        }

        /// <summary>
        /// Determines whether the text should be wrapped 
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        bool IUIElementImageAndTextProvider.WrapText(ImageAndTextUIElement uiElement)
        {
            if (uiElement != null)
            {
                UltraStatusPanel panel = uiElement.GetContext(typeof(UltraStatusPanel)) as UltraStatusPanel;
                if (panel != null)
                {
                    // A panel setting of True or False overrides the control. Default falls
                    // through to the control's WrapText.
                    switch (panel.WrapText)
                    {
                        case DefaultableBoolean.True:
                            return true;
                        case DefaultableBoolean.False:
                            return false;
                    }
                }
            }

            return this.wrapText;

        }

        /// <summary>
        /// Gets the Padding property
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns></returns>
        Size IUIElementImageAndTextProvider.GetPadding(ImageAndTextUIElement uiElement)
        {
            return Size.Empty;
        }

        /// <summary>
        /// Gets the RotateText property
        /// </summary>
        /// <param name="uiElement"></param>
        /// <returns>always false</returns>
        bool IUIElementImageAndTextProvider.RotateText(ImageAndTextUIElement uiElement)
        {
            return false;
        }

        #endregion

        #region IDockingArea Implementation
        int Infragistics.Win.UltraWinDock.IDockingArea.PriorityLevel
        {
            get { return Infragistics.Win.UltraWinDock.DockingAreaManager.PRIORITY_LEVEL_STATUSBAR; }
        }

		#endregion IDockingArea Implementation

        #region IImageListProvider Implementation
        /// <summary>
        /// Gets the image list associated with this status bar.
        /// </summary>
        System.Windows.Forms.ImageList IImageListProvider.ImageList
        {
            get { return this.imageListLargeImage; }
        }

        #endregion // IImageListProvider Implementation

        #region About
        /// <summary>
        /// Displays the About dialog at design time.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignOnly(true)]
        [Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
        [ParenthesizePropertyName(true)]
        [LocalizedDescription("LD_UltraStatusBar_P_About")]
        [LocalizedCategory("LC_Design")]
        public object About
        {
            get { return null; }
        }
        #endregion // About

        #region IUltraLicensedComponent Members

        /// <summary>
        /// Returns the license object.
        /// </summary>
        Infragistics.Shared.UltraLicense Infragistics.Shared.IUltraLicensedComponent.License
        {
            get { return this.license; }			
        }

        #endregion // IUltraLicensedComponent Members

        #region IStatusBar Members

        /// <summary>
        /// Indicates whether or not the status bar should automatically synchronize the StatusBarText with the StatusBarText introduced via the Extender.
        /// </summary>
        bool IStatusBar.AutoSense
        {
            get { return this.autoSense; }
            set
            {
                this.autoSense = value;
                // Changing the source re-resolves the text right away, so AutoStatusText panels
                // switch without waiting for a mouse event.
                this.SynchronizeStatusBarText();
            }
        }

        /// <summary>
        /// Gets or sets the primary status bar text.
        /// </summary>
        string IStatusBar.StatusText
        {
            get { return this.statusBarText; }
            set
            {
                this.statusBarText = value;
                // With AutoSense on, the stored text changes but the display does not, because the
                // extender text is the one in effect.
                this.SynchronizeStatusBarText();
            }
        }

        #endregion // IStatusBar Members

        #region Base class overrides

        #region BackColor
        /// <summary>
        /// Hidden. The BackColor property is ignored. The color is controlled via the Appearance property.
		/// </summary>
        [Browsable( false )]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override System.Drawing.Color BackColor
		{
			get {return base.BackColor; } 
			set {base.BackColor = value; } 
		}
		#endregion // BackColor
		#region BackgroundImage		
        /// <summary>
        /// Hidden. The BackgroundImage property is ignored. The background image is controlled via the Appearance property.
		/// </summary>
        [Browsable( false )]
        [EditorBrowsable(EditorBrowsableState.Never)]
		public override System.Drawing.Image BackgroundImage
		{
			get {return base.BackgroundImage; } 
			set {base.BackgroundImage = value; } 
		}
		#endregion // BackgroundImage
        #region Font
        /// <summary>
        /// Hidden. The Font property is ignored.
        /// </summary>
        [Browsable( false )]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public override System.Drawing.Font Font
        {
            get {return base.Font; } 
            set {base.Font = value; } 
        }
        #endregion // Font
        #region ForeColor
        /// <summary>
        /// Hidden. The ForeColor property is ignored. The font color is controlled via the Appearance property.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override System.Drawing.Color ForeColor
		{
			get {return base.ForeColor; } 
			set {base.ForeColor = value; } 
		}
		#endregion // ForeColor
        #region Cursor
        /// <summary>
		/// Hidden. The Cursor property is ignored.
		/// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable( false )]
		public override Cursor Cursor
		{
			get{return base.Cursor;}
			set{base.Cursor = value;}
		}
		#endregion // Cursor

        #region KeyDown

        /// <summary>
		/// Hidden. KeyDown not supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable( false )]
		public new event KeyEventHandler KeyDown
		{
			add{base.KeyDown += value;}
			remove{base.KeyDown -= value;}
		}
        #endregion // KeyDown

        #region KeyUp

        /// <summary>
		/// Hidden. KeyUp not supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable( false )]
		public new event KeyEventHandler KeyUp
		{
			add{base.KeyUp += value;}
			remove{base.KeyUp -= value;}
		}

        #endregion // KeyUp

        #region KeyPress

        /// <summary>
		/// Hidden. KeyPress not supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable( false )]
		public new event KeyPressEventHandler KeyPress
		{
			add{base.KeyPress += value;}
			remove{base.KeyPress -= value;}
		}
        #endregion // KeyPress

        #region ControlUIElement
        /// <summary>
        /// Returns the UI element (used internally).
        /// </summary>
        protected override ControlUIElementBase ControlUIElement
        {
            // Rebuilt on demand. Code that holds on to the returned element can find it disposed
            // later, so callers should read this property each time.
            get
            {
                // don't return a disposed ControlUIElement
                if (this.controlUIElement == null || this.controlUIElement.Disposed)
                {
                    this.controlUIElement = new UltraStatusBarUIElement(this);
                }

                return this.controlUIElement;
            }

        }
        #endregion // ControlUIElement

        #region DefaultImeMode
        /// <summary>
		/// Returns the default IME mode
		/// </summary>
        protected override ImeMode DefaultImeMode
        {
            get { return ImeMode.Disable; }
        }
        #endregion // DefaultImeMode

        #region ImeMode
        /// <summary>
		/// Hidden. IMEMode not supported at this time. Use KeyPress event.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public new ImeMode ImeMode
		{
			get{return base.ImeMode;}
			set
			{				
				base.ImeMode = value;
			}
		}
        #endregion // ImeMode

        #region TabStop
        /// <summary>
		/// Gets/Sets a value indicating if the object receives input with the TAB key.
		/// </summary>
		[DefaultValue(false)]
		public new bool TabStop
		{
			get { return base.TabStop; }
			set { base.TabStop = value; }
		}
        #endregion // TabStop
        #region DefaultSize
        /// <summary>
        /// Specifies the size of the control when it is initially added to the form.  
        /// </summary>
        protected override Size DefaultSize
        {
            get 
            { 
                return base.DefaultSize;
            }
        }
        #endregion // DefaultSize

        #endregion // Base class overrides

        #region SubObjectPropChangeHandler

        private SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get 
			{
				if ( null == this.subObjectPropChanged )
					this.subObjectPropChanged = new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );
				return this.subObjectPropChanged; 
			}
		}

		#endregion // SubObjectPropChangeHandler

		#region Appearances
		/// <summary>
		/// Returns a collection used to manage appearances.
		/// </summary>
		[LocalizedDescription("LD_UltraStatusBar_P_Appearances")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearancesCollection Appearances
		{
			get 
			{ 
				if ( null == this.appearances )
				{
					this.appearances = new AppearancesCollection( this );
					this.appearances.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				
				return this.appearances; 
			}
		}

        protected bool ShouldSerializeAppearances()
		{
			return null != this.appearances && this.appearances.Count > 0;
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearances()
		{
			if ( null != this.appearances )
				this.appearances.Clear( );
		}

		#endregion // Appearances
		#region Appearance
		/// <summary>
		/// Returns an AppearanceBase object used to customize the element's appearance.
		/// </summary>
		/// <remarks>
		/// <p class="body">Appearances contain settings which are used for controlling the formatting and display of a UI Element. 
		/// If the Appearances property has not been set then the control will use the Appearance that is defined for the object.</p>
		/// </remarks>
		[LocalizedDescription("LD_UltraStatusBar_P_Appearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase Appearance
		{
			get 
			{ 
				// create the holder if it doesn't exist
				if ( null == this.appearance )
				{
					this.appearance = new AppearanceHolder( );
					this.appearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// tell the wrapper to sync the collection up
				// with the current one
				//
				this.appearance.Collection = this.Appearances; 

				return this.appearance.Appearance; 
			}
			set
			{
				// The assignment goes ahead when there is no holder, when the holder has no
				// appearance, or when a different appearance is given. Setting the same appearance
				// again causes no redraw or notification.
				if ( null == this.appearance ||
						!this.appearance.HasAppearance || 
						value != this.appearance.Appearance )
				{
					// create the holder if it doesn't exist
					//
					if ( null == this.appearance )
					{
						this.appearance = new AppearanceHolder( );
						this.appearance.SubObjectPropChanged 
							+= this.SubObjectPropChangeHandler;
					}

					// tell the wrapper to sync the collection up
					// with the current one
					//
					this.appearance.Collection = this.Appearances; 

					this.appearance.Appearance = value;

					this.ControlUIElement.Invalidate( );

					this.NotifyPropChange( StatusBarPropertyIds.Appearance );	
				}

			}
		}

		/// <summary>
		/// Indicates whether the <see cref="Appearance"/> property is set on the object.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasAppearance
		{
			get 
			{
				return ( null != this.appearance &&
					this.appearance.HasAppearance );
			}
		}

        protected bool ShouldSerializeAppearance()
		{
			return this.HasAppearance && this.appearance.ShouldSerialize( );
		}

		/// <summary>
		/// Resets the <see cref="Appearance"/> property back to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance() 
		{			
			if ( this.HasAppearance )
			{
				this.appearance.Reset( );
                this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.Appearance );
			}
		}

		#endregion // Appearance
		#region PanelAppearance
		/// <summary>
		/// Returns an AppearanceBase object used for controlling the default appearance of the status panel.
		/// </summary>
		/// <remarks>
		/// <p class="body">The PanelAppearance of an ultraWinStatusBar is used at design time (interactive and code based) to change the appearance of the StatusPanel.
		/// Unlike the Appearance property, this property only contains settings that affect the UI Element that are exposed by the StatusPanel. Generally the users would want to user
		/// the PanelAppeaearance and not the Appearance. These appearance properties are attached to each of the panels. Using these appearances, the panels appearance could be changed.
        /// Appearance properties nested by the control level appearance have precedence over those on the tool level.</p>
		/// </remarks>
		[LocalizedDescription("LD_UltraStatusBar_P_PanelAppearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase PanelAppearance
		{
			get 
			{ 
				// create the holder if it doesn't exist
				if ( null == this.panelAppearance )
				{
					this.panelAppearance = new AppearanceHolder( );
					this.panelAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// tell the wrapper to sync the collection up
				// with the current one
				//
				this.panelAppearance.Collection = this.Appearances; 

				return this.panelAppearance.Appearance; 
			}
			set
			{
				if ( null == this.panelAppearance ||
					!this.panelAppearance.HasAppearance || 
					value != this.panelAppearance.Appearance )
				{
					// create the holder if it doesn't exist
					//
					if ( null == this.panelAppearance )
					{
						this.panelAppearance = new AppearanceHolder( );
						this.panelAppearance.SubObjectPropChanged 
							+= this.SubObjectPropChangeHandler;
					}

					// tell the wrapper to sync the collection up
					// with the current one
					//
					this.panelAppearance.Collection = this.Appearances; 

					this.panelAppearance.Appearance = value;
					
					this.ControlUIElement.Invalidate( );
					
					this.NotifyPropChange( StatusBarPropertyIds.PanelAppearance );	
				}
				
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="PanelAppearance"/> property is set on the object.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasPanelAppearance
		{
			get 
			{
				return ( null != this.panelAppearance &&
					this.panelAppearance.HasAppearance );
			}
		}

        protected bool ShouldSerializePanelAppearance()
		{
			return this.HasPanelAppearance && this.panelAppearance.ShouldSerialize( );
		}

		/// <summary>
		/// Resets the <see cref="PanelAppearance"/> property back to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetPanelAppearance() 
		{			
			if ( this.HasPanelAppearance )
			{
				this.panelAppearance.Reset( );
                this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.PanelAppearance );
			}
		}

		#endregion // PanelAppearance
        #region ResizeStyle
        /// <summary>
        /// Gets or sets the resize style property.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [DefaultValue(DEFAULT_RESIZE_STYLE)]
        [LocalizedDescription("LD_UltraStatusBar_P_ResizeStyle")]
        public ResizeStyle ResizeStyle
        {
            get
            {
                return this.resizeStyle;
            }
            set
            {
                if (this.resizeStyle == value)
                    return;

                if (!Enum.IsDefined(typeof(ResizeStyle), value))
                    throw new InvalidEnumArgumentException("value", (int)value, typeof(ResizeStyle));

				this.resizeStyle = value;

                // Force children to be reinitialized, as the size can effect child visbility.
                this.ControlUIElement.DirtyChildElements();

                this.NotifyPropChange( StatusBarPropertyIds.ResizeStyle);
            }
        }
        #endregion // ResizeStyle
        #region BorderStyle
        /// <summary>
        /// Gets or sets the border style (this is the border that is around the entire Status Bar.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [DefaultValue(UIElementBorderStyle.Default)]
        [LocalizedDescription("LD_UltraStatusBar_P_BorderStyle")]
        public UIElementBorderStyle BorderStyle
        {
            get
            {
                return this.borderStyle;
            }
            set
            {
                if (this.borderStyle == value)
                    return;

                if (!Enum.IsDefined(typeof(UIElementBorderStyle), value))
                    throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementBorderStyle));

                this.borderStyle = value;

                // Force children to be reinitialized, as the size can effect child visbility.
                this.ControlUIElement.DirtyChildElements();

                this.NotifyPropChange( StatusBarPropertyIds.BorderStyle);
            }
        }

		/// <summary>
		/// Returns the border style used to actually draw the border
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public UIElementBorderStyle BorderStyleResolved
		{
            get
            {
                UIElementBorderStyle borderStyle = this.borderStyle;

                // Default maps to the control's default border style, and DrawUtility then adjusts
                // it for the current element, so the result can differ from both values.
                if (borderStyle == UIElementBorderStyle.Default)
                    borderStyle = DEFAULT_BORDER_STYLE;

				return DrawUtility.AdjustBorderStyle(borderStyle, this.ControlUIElement);
                
            }
		}

		#endregion // BorderStyle
        #region BorderStylePanel
        /// <summary>
        /// Gets or sets the border style used to draw the panels
        /// </summary>
        /// <remarks>
        /// <p class="body">The BorderStylePanel property determines the look of the borders around panels.</p>          
        /// <p class="body">This property can be set to any one of the UIElementBorderStyle enumerations.</p>
        /// <p class="note">Note: MultiColoredSolid is not supported at this time</p>
        /// </remarks>
        [LocalizedCategory("LC_Appearance")]
        [DefaultValue(UIElementBorderStyle.Default)]
        [LocalizedDescription("LD_UltraStatusBar_P_BorderStylePanel")]
        public UIElementBorderStyle BorderStylePanel
        {
            get
            {
                return this.borderStylePanel;
            }
            set
            {
                if (this.borderStylePanel == value)
                    return;

                if (!Enum.IsDefined(typeof(UIElementBorderStyle), value))
                    throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementBorderStyle));

                this.borderStylePanel = value;

                // Force children to be reinitialized, as the size can effect child visbility.
                this.ControlUIElement.DirtyChildElements();

                this.NotifyPropChange( StatusBarPropertyIds.BorderStylePanel);
            }
        }
        #endregion // BorderStylePanel
        #region PanelsVisible
        /// <summary>
        /// Gets or sets a value indicating whether or not panels should be displayed in the status bar.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraStatusBar_P_PanelsVisible")]
        [DefaultValue(true)]
        public bool PanelsVisible
        {
            get { return this.panelsVisible; }
            set
            {
                if (this.panelsVisible == value)
                    return;

                // Read the resolved visibility before changing the flag, so the comparison below
                // sees the state the control was actually showing.
                bool currentPanelsVisibleResolved = this.PanelsVisibleResolved;
                this.panelsVisible = value;
                // This compares against the raw flag, not the resolved value, so turning panels on
                // or off redraws only when the flag differs from the old resolved state. With
                // panels true but none visible, the old resolved value was false, so setting the
                // flag to false does not redraw.
                if (this.PanelsVisible != currentPanelsVisibleResolved)
                {
                    // Panels have been turned off/on so force everything to re-init.
                    this.ControlUIElement.DirtyChildElements();
                }

				// manage the keystate probing
				//
				this.ManageKeyStateProbing();

                // manage the time elapsed updating
                //
                this.ManageTimeElapsedUpdating();

                this.NotifyPropChange(StatusBarPropertyIds.PanelsVisible);
            }
        }

        /// <summary>
        /// Indicates whether the panels in this instance should be visible to the user (including context menu display) based on the display of panels as well as the visible setting for each individual panel
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool PanelsVisibleResolved
        {
            get
            {
                if (false == this.panelsVisible)
                    return false;

                // Before the collection is first accessed there are no panels, which counts as
                // hidden. This getter never creates the collection.
                if (null == this.collPanels)
                    return false;

                UltraStatusPanel panel;

                PanelsEnumerator allPanels = this.collPanels.GetEnumerator();

                while (allPanels.MoveNext())
                {
                    panel = allPanels.Current;

                    if ( panel.Visible )
                        return true;
                }

                return false;
            }
        }
        #endregion // PanelsVisible
        #region SizeGripVisible
        /// <summary>
        /// Gets or sets a value indicating whether the size grip should be displayed.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [DefaultValue(DefaultableBoolean.Default)]
        [LocalizedDescription("LD_UltraStatusBar_P_SizeGripVisible")]
        public DefaultableBoolean SizeGripVisible
        {
            get
            {
                return this.sizeGripVisible;
            }
            set
            {
                if (this.sizeGripVisible == value)
                    return;

                if (!Enum.IsDefined(typeof(DefaultableBoolean), value))
                    throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

                this.sizeGripVisible = value;

                // Force children to be reinitialized, as the size can effect child visbility.
                this.ControlUIElement.DirtyChildElements();

                this.NotifyPropChange(StatusBarPropertyIds.SizeGripVisible);
            }
        }
        
		/// <summary>
		/// Determines whether the size grip will actually be displayed
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public DefaultableBoolean SizeGripVisibleResolved
		{
			get
			{
                if (this.sizeGripVisible != DefaultableBoolean.Default)
                    return this.sizeGripVisible;

                // With Default, the grip appears only when the bar sits in the bottom-right corner
                // of a sizable, normal-state form. Explicit True or False always wins.
                if (this.IsDocked())
                    return DefaultableBoolean.True;

                return DefaultableBoolean.False;              
			}
		}
        #endregion // SizeGripVisible
		#region ButtonStyle
		/// <summary>
        /// Gets or sets the button style that should be used for buttons within the status bar. Will be used for buttons which are not themed.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [DefaultValue(UIElementButtonStyle.Default)]
        [LocalizedDescription("LD_UltraStatusBar_P_ButtonStyle")]
        public UIElementButtonStyle ButtonStyle
        {
            get
            {
                return this.buttonStyle;
            }
            set
            {
                if (this.buttonStyle == value)
                    return;

                if (!Enum.IsDefined(typeof(UIElementButtonStyle), value))
                    throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementButtonStyle));

                this.buttonStyle = value;

                // Force children to be reinitialized
                this.ControlUIElement.DirtyChildElements();

                this.NotifyPropChange(StatusBarPropertyIds.ButtonStyle);
            }
        }

		/// <summary>
		/// Resolved button style (mapping Default to the default button style)
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public UIElementButtonStyle ButtonStyleResolved
		{
			get 
            {
                UIElementButtonStyle style = this.buttonStyle;

                // The same resolution as the border style: Default becomes the control default,
                // and DrawUtility then adjusts it.
                if ( style == UIElementButtonStyle.Default )
                    style = DEFAULT_BUTTON_STYLE;

                return DrawUtility.AdjustedButtonStyle(style, this.ControlUIElement);
            }
		}
		#endregion				
		#region Panels
		/// <summary>
		/// Returns a collection of panels associated with this Status Bar.
		/// </summary>
		[LocalizedDescription("LD_UltraStatusBar_P_Panels")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UltraStatusPanelsCollection Panels
		{
			get 
			{ 
				if ( null == this.collPanels )
				{
					this.collPanels = new UltraStatusPanelsCollection( this );
					this.collPanels.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				
				return this.collPanels; 
			}
		}

        protected bool ShouldSerializePanels()
		{
			return null != this.collPanels && this.collPanels.Count > 0;
		}

		/// <summary>
		/// Resets the collection back to its default state (no panels).
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetPanels( )
		{
			if ( null == this.collPanels )
				return;

			this.collPanels.Clear( );
			this.ControlUIElement.DirtyChildElements();
			this.NotifyPropChange( StatusBarPropertyIds.Panels );
		}

		#endregion // Panels
		#region Text
		/// <summary>
		/// Gets or sets the text 
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraStatusBar_P_Text")]
		public override string Text
		{
			get { return base.Text; }
			set 
			{
				if ( value == base.Text )
					return;

				base.Text = value;

				// call invalidate if the panels are hidden so
				// we can make a decision about showing the the status bar area
				// because there is no text.
				//
				if ( false == this.PanelsVisibleResolved )
					this.ControlUIElement.Invalidate( );

				this.NotifyPropChange( StatusBarPropertyIds.Text);
			}
		}
		#endregion // Text
		#region UIElement

        /// <summary>
        /// Returns the control's UI Element (read only)
        /// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public UltraStatusBarUIElement UIElement
        {
			get { return this.ControlUIElement as UltraStatusBarUIElement; }
        }
		#endregion // UIElement
		#region Dock

		/// <summary>
		/// The DockStyle determines which edge of the control that the control is docked to.
		/// </summary>
        [LocalizedCategory("LC_Layout")]
        [LocalizedDescription("LD_UltraStatusBar_P_Dock")]
        [DefaultValue(DockStyle.Bottom)]
        public override DockStyle Dock
		{
			get{return base.Dock;}
			set{base.Dock = value;}
		}

		#endregion // Dock
		#region ImageList
		/// <summary>
		/// Gets or sets a reference to an image list control that provides the images that are used by controls on this StatusBar.
		/// </summary>
		/// <remarks>
		/// <p class="body">To use an image on a Status panel or within a DragOverUIElement you reference the image by its index within the object. To specify 
		/// the index you use the 'Image' property associated with the StatusPanle or or DragOverUIElement. This property is of type Object so you can use either a string or an integer
        /// Integers below 4094 or as usual be used as normal indexes into an image list. Integers above 4094 can be used 
		/// to reference an image in the 'DIBs' collection of the image list. Also if you use any other type besides an integer (such as a string)
		/// it will attempt to find an image with the same Key as they value of the objects ToString property.</p>
		/// <p class="body">To use the special 'DIBs' collection you assign the image to the DIBs Collection of the Image list as you normally would using the image list designer or the Images.Add method then you would
		/// use the same Images.Add method storing the value returned (which will be greater than 4094) as the value of the Image property. Be careful to insure that you don't change the order of the images in the images collection
		/// after calling Images.Add but before using the image since this could change the position of the image within the DIBs collection and thus make the index references invalid.</p>
		/// <p class="body">If you wish to use a common ImageList you can designate the ImageList to use at design-time with the ImageList Designer or at run-time using this property.</p> 
		/// </remarks>
		[LocalizedCategory("LC_Appearance")]
		[DefaultValue(null)]
		[LocalizedDescription("LD_UltraStatusBar_P_ImageList")]
		public ImageList ImageList
		{
			get { return this.imageListLargeImage; }
			set
			{
				if ( this.imageListLargeImage == value )
					return;

				this.imageListLargeImage = value;

				this.ControlUIElement.Invalidate();

				this.NotifyPropChange(StatusBarPropertyIds.ImageList );
			}
		}
		#endregion // ImageList
		#region ScaleImages
		/// <summary>
		/// Determine if image to be displayed should be scaled.
		/// </summary>
		[LocalizedCategory( "LC_Appearance" )]
		[LocalizedDescription("LD_UltraStatusBar_P_ScaleImages")]
		[DefaultValue(DEFAULT_SCALE_IMAGES)]
		public ScaleImage ScaleImages 
		{
			get{return this.scaleImages;}
			set
			{
				if ( this.scaleImages == value )
					return;

				if ( !Enum.IsDefined(typeof(ScaleImage), value ) )
					throw new InvalidEnumArgumentException("value", (int)value, typeof(ScaleImage));
					
				this.scaleImages = value;

                this.ControlUIElement.DirtyChildElements();

				this.NotifyPropChange(StatusBarPropertyIds.ScaleImages);

			}
		}
		#endregion // ScaleImages
		#region InterPanelSpacing
		/// <summary>
		/// Gets or sets the space in pixels between the panels within the status bar.
		/// </summary>
		[LocalizedDescription("LD_UltraStatusBar_P_InterPanelSpacing")]
		[LocalizedCategory("LC_Appearance")]
		[DefaultValue(DEFAULT_INTER_PANEL_SPACING)]
		public int InterPanelSpacing
		{
			get 
			{ 
				return this.interPanelSpacing; 
			}
			set
			{
				if ( this.interPanelSpacing == value )
					return;

				// Negative spacing is rejected. Zero is allowed and places panels edge to edge.
				if ( value < 0 )
					throw new ArgumentOutOfRangeException(StringResources.GetString("LE_V2_Exception_24"));

                this.interPanelSpacing = value;

                this.ControlUIElement.DirtyChildElements();

				this.NotifyPropChange( StatusBarPropertyIds.InterPanelSpacing );
			}
		}
		#endregion // InterPanelSpacing
		#region ScaledImageSize
		/// <summary>
		/// If scaling images the size the image will be scaled to. 
		/// </summary>
		/// <remarks>
		/// <p class="body">This property determines the size to scale any images that are displayed with this control. This property is only relevant if the ScaleImages property is set to the ThumbnailSize.</p>
		/// <p class="body">If the custom size images are stored in an ImageList control that is available at design-time then the size can be determined visually using the SizeEditor dialog.</p>
		/// </remarks>
		[LocalizedDescription("LD_UltraStatusBar_P_ScaledImageSize")]
		[LocalizedCategory("LC_Appearance")]
		public Size ScaledImageSize
		{
			get{ return this.scaledImageSize; }
			set
			{
				if ( this.scaledImageSize == value )
					return;

				// Zero width or height is allowed. Only negative sizes throw.
				if ( value.Width < 0 || value.Height < 0 )
					throw new ArgumentOutOfRangeException(StringResources.GetString("LE_V2_Exception_25") );

				this.scaledImageSize = value;

                this.ControlUIElement.DirtyChildElements();

				this.NotifyPropChange( StatusBarPropertyIds.ScaledImageSize );			
			}
		}

        protected bool ShouldSerializeScaledImageSize()
		{
			// A size of 16x16 is not serialized. Any other value is written by the designer.
			return this.scaledImageSize != DEFAULT_SCALED_IMAGE_SIZE;
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetScaledImageSize()
		{
			this.ScaledImageSize = DEFAULT_SCALED_IMAGE_SIZE;
		}

		#endregion // ScaleImageSize
        #region ToolTip

        /// <summary>
        /// Gets the tooltip - create one if needed.
        /// </summary>
        protected System.Windows.Forms.ToolTip ToolTip
        {
            get
            {
                // The tooltip is created lazily and disposed by HidePanelToolTip, so each access
                // may return a new instance. The delay and ShowAlways settings are applied again
                // on every access for that reason.
                if (null == this.toolTipPanelText)
                    this.toolTipPanelText = new System.Windows.Forms.ToolTip();
                this.toolTipPanelText.AutomaticDelay = 0;
                this.toolTipPanelText.ShowAlways = true;
                return this.toolTipPanelText;
            }
        } 
        #endregion // ToolTip

		#region Padding
		/// <summary>
		/// Inner spacing for a Status Bar control.
		/// </summary>
		[LocalizedDescription("LD_UltraStatusBar_P_Padding")]
		[LocalizedCategory("LC_Appearance")]
		public UIElementMargins Padding
		{
			get 
			{ 
				if ( null == this.padding )
				{
					// clone the constant object instead of assigning it to the actual member.
					//
					this.padding = (UIElementMargins)DEFAULT_PADDING.Clone( );
					this.padding.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.padding;
			}
			set
			{
				// Equal values and null-to-null assignments return early. Replacing the padding
				// moves the change subscription from the old object to the new one, so edits to a
				// discarded instance are not reported.
				if ( null != this.padding && this.padding.Equals( value ) ||
					null == this.padding && null == value )
					return;

				if ( null != this.padding )
					this.padding.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				
				this.padding = value;
				
				if ( null != this.padding )
					this.padding.SubObjectPropChanged += this.SubObjectPropChangeHandler;

				this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.Padding );
			}
		}

        protected bool ShouldSerializePadding()
		{
			// A null padding still reports true. When padding was never read, the serializer
			// writes it out.
			if ( null == this.padding )
				return true;

			return !this.padding.Equals( DEFAULT_PADDING );
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetPadding()
		{
			// A fresh clone is assigned, so the reset padding is not the shared default object.
			this.Padding = (UIElementMargins)DEFAULT_PADDING.Clone( );
		}
		#endregion // Padding

        #region TimeElapsedHandler
        private EventHandler TimeElapsedHandler
        {
            get
            {
                if ( null == this.timeElapsedHandler )
                    this.timeElapsedHandler = new EventHandler( this.OnTimeElapsed );

                return this.timeElapsedHandler;
            }
        }
        #endregion // TimeElapsedHandler

		#region KeyStateChangedHandler
		private StatusBarEventHandler KeyStateChangedHandler
		{
			get
			{
				if ( null == this.keyStateChangedHandler )
					this.keyStateChangedHandler = new StatusBarEventHandler( this.OnKeyStateChange );

				return this.keyStateChangedHandler;
			}
		}
		#endregion // KeyStateChangedHandler
        #region IsDesignMode

        internal bool IsDesignMode
        {
            get
            {
                return this.DesignMode;
            }
        }
        #endregion // IsDesignMode

		#region StatusBarTexts
        private System.Collections.Hashtable StatusBarTexts
		{
			get 
			{
				// Created lazily with room for 10 entries. The table grows past that as needed.
				if ( null == this.statusBarTexts )
					this.statusBarTexts = new Hashtable( 10 );

				return this.statusBarTexts;
			}

		}
		#endregion // StatusBarTexts

		#region ExtenderMenuSelectHandler
		private System.EventHandler ExtenderMenuSelectHandler
		{
			get
			{
				if ( null == this.extenderMenuSelectHandler )
					this.extenderMenuSelectHandler = new System.EventHandler( this.OnExtenderMenuSelect );

				return this.extenderMenuSelectHandler;
			}
		}
		#endregion // ExtenderMenuSelectHandler
		#region ExtenderMouseEnterHandler

		private System.EventHandler ExtenderMouseEnterHandler
		{
			get
			{
				if ( null == this.extenderMouseEnterHandler )
					this.extenderMouseEnterHandler = new System.EventHandler( this.OnExtenderMouseEnter );

				return this.extenderMouseEnterHandler;
			}
		}
		#endregion // ExtenderMouseEnterHandler
		#region ExtenderMouseLeaveHandler

		private System.EventHandler ExtenderMouseLeaveHandler
		{
			get
			{
				if ( null == this.extenderMouseLeaveHandler )
					this.extenderMouseLeaveHandler = new System.EventHandler( this.OnExtenderMouseLeave );

				return this.extenderMouseLeaveHandler;
			}
		}
		#endregion // ExtenderMouseLeaveHandler
		#region UserPreferenceChangedHandler
		private UserPreferenceChangedEventHandler UserPreferenceChangedHandler
		{
			get
			{
				if ( null == this.userPreferenceChangedHandler )
					this.userPreferenceChangedHandler = new UserPreferenceChangedEventHandler( this.OnUserPreferenceChanged );
				return this.userPreferenceChangedHandler;
			}
		}
		#endregion // UserPreferenceChangedHandler
		#region ShowToolTips
		/// <summary>
		/// Determines if the tooltip is shown or not
		/// </summary>
		[DefaultValue(DEFAULT_SHOWTOOLTIPS)]
		[LocalizedDescription("LD_UltraStatusBar_P_ShowToolTips")]
		[LocalizedCategory("LC_Behavior")]
		public bool ShowToolTips
		{
			get	{ return this.showToolTips; }
			set 
			{ 
				if ( this.showToolTips == value )
					return;

				this.showToolTips = value;

				// Turning tooltips off also removes one that is already showing. Turning them on
				// shows nothing until the mouse moves over a panel.
				if ( false == value )
					this.HidePanelToolTip( );

				this.NotifyPropChange(StatusBarPropertyIds.ShowToolTips);
			}
		}
		#endregion // ShowToolTips
		#region ParentForm
		internal Form ParentForm
		{
			get 
			{ 
				// Lazily finds and hooks the form. When the control is not on a form the lookup
				// gives null, so each access tries again.
				if ( null == this.parentForm )
					this.HookParentForm( );

				return this.parentForm; 
			}
		}
		#endregion // ParentForm

		#region MDIChildActivateHandler
		private System.EventHandler MDIChildActivateHandler
		{
			get
			{
				if ( null == this.mdiChildActivateHandler )
					this.mdiChildActivateHandler = new System.EventHandler( this.OnMDIChildActivate );

				return this.mdiChildActivateHandler;
			}
		}
		#endregion // MDIChildActivateHandler

		#region EventManager
        /// <summary>
        /// Not intended for general use. Provides information on whether an event is dirty.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public StatusBarEventManager EventManager
        {
            get
            {
                if (null == this.eventManager)
                    this.eventManager = new StatusBarEventManager(this);
                return this.eventManager;
            }
        }

        #endregion // EventManager
        #region WrapText
        /// <summary>
        /// Indicates whether any text appearing on an image and text UIElement can be wrapped
        /// </summary>
        [LocalizedDescription("LD_UltraStatusBar_P_WrapText")]
        [LocalizedCategory("LC_Appearance")]
        [DefaultValue(DEFAULT_WRAP_TEXT)]
        public bool WrapText
        {
            get
            {
                return this.wrapText;
            }
            set
            {
                if (this.wrapText == value)
                    return;

                this.wrapText = value;

                // Forces a refresh
                this.Invalidate();

                this.NotifyPropChange(StatusBarPropertyIds.WrapText);
            }
        }

        #endregion // WrapText
        #region ImageTransparentColor
        /// <summary>
        /// The transparent color that may be applied to Images displayed in the StatusBar or any of its panels.
        /// </summary>
        /// <remarks>
        /// <para>This property is used if the Image is an Image instead of an index into an ImageList.
        /// In these cases, the Image is drawn using an ImageAttributes object. If this property is
        /// set to a color, the color is set as the transparent color on the ImageAttributes object.
        /// <seealso cref="ResetImageTransparentColor"/>
        /// <seealso cref="ShouldSerializeImageTransparentColor"/>
        /// </para>
        /// </remarks>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraStatusBar_P_ImageTransparentColor")]
        public Color ImageTransparentColor
        {
            get
            {
                return this.imageTransparentColor;
            }
            set
            {
                if (this.imageTransparentColor == value)
                    return;

                this.imageTransparentColor = value;

                // Forces a refresh
                this.ControlUIElement.DirtyChildElements();

                this.NotifyPropChange(StatusBarPropertyIds.ImageTransparentColor);
            }
        }

        /// <summary>
        /// Indicates whether ImageTransparentColor should be persisted
        /// </summary>
        protected bool ShouldSerializeImageTransparentColor()
        {
            return this.ImageTransparentColor != Color.Transparent;
        }

        /// <summary>
        /// Resets ImageTransparentColor to its default state
        /// </summary>
        public void ResetImageTransparentColor()
        {
            this.ImageTransparentColor = Color.Transparent;
        }

        #endregion // ImageTransparentColor
		#region UseMnemonic

        /// <summary>
        /// Specifies whether it should use mnemonics in display of the panel text.
        /// An ampersand (&amp;) precedes the hotkey. 
        /// If this property is set to true, you can use an ampersand in the panel Text to set a mnemonic
        /// for those panels which are buttons.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Only the panels whose mnemonic is displayed can be toggled using the mnemonic key but the 
        /// status bar will get focus on pressing any valid mnemonic (associated with buttons or state buttons) 
        /// in the status bar.
        /// </para>
        /// </remarks>
		[DefaultValue( DEFAULT_USE_MNEMONIC )]
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_UltraStatusBar_P_UseMnemonic")]
        public bool UseMnemonic 
		{
			get
			{
				return this.useMnemonic;				
			}
			set
			{
				if ( this.useMnemonic == value )
					return;

				this.useMnemonic = value;
				
				// The StatusBar needs to dirty itself as otherwise while in design mode
				// changing UseMnemonic doesn't refresh.
				// 
				this.ControlUIElement.DirtyChildElements( );

                this.NotifyPropChange(StatusBarPropertyIds.UseMnemonic);
			}
		}

		#endregion UseMnemonic

        #region GetStatusBarTextValues
        internal System.Collections.ICollection GetStatusBarTextValues()
		{
            // Null means no text was ever registered. Callers get null rather than an empty
            // collection.
            if (null == this.statusBarTexts)
				return null;

            return this.statusBarTexts.Values;
        }
		#endregion // GetStatusBarTextValues

		#region InitSystemMetricValues
        private void InitSystemMetricValues()
        {
            // SystemEvents is static and holds this handler until it is removed. Dispose removes
            // it, or the control would stay reachable.
            SystemEvents.UserPreferenceChanged += this.UserPreferenceChangedHandler;
        }
        #endregion // InitSystemMetricValues

        #region UnHockSystemMetricValueChanged
        private void UnHockSystemMetricValueChanged()
        {
            SystemEvents.UserPreferenceChanged -= this.UserPreferenceChangedHandler;
        }
        #endregion // UnHockSystemMetricValueChanged

        #region OnUserPreferenceChanged
        /// <summary>
        /// System settings such as colors and fonts affect cached panel values. Disposed panels are
        /// skipped because their caches are gone. The Panels getter creates the collection if it
        /// does not exist yet.
        /// </summary>
        private void OnUserPreferenceChanged(object sender, UserPreferenceChangedEventArgs e)
		{
            UltraStatusPanel panel;

            PanelsEnumerator allPanels = this.Panels.GetEnumerator();

            while (allPanels.MoveNext())
            {
                panel = allPanels.Current;

                if (!panel.Disposed)
                    panel.OnResetCachePropertyValues();
            }

            // force a redraw
            this.ControlUIElement.DirtyChildElements();
        }
        #endregion // OnUserPreferenceChanged

        #region SynchronizeStatusBarText
        private void SynchronizeStatusBarText()
        {
            string text;

            // AutoSense chooses the source. When true, text from the hovered control or selected
            // menu item wins. When false, the text set through IStatusBar.StatusText is used.
            if (this.autoSense)
                text = this.extenderStatusBarText;
            else
                text = this.statusBarText;

            // The resolved text is cached so that repeated mouse enter and leave events with the
            // same text do not touch every panel. Null and empty are different values here:
            // leaving a control sets an empty string, while a component with no entry gives null.
            if (text == this.statusBarTextResolved)
                return;

            // The cache is updated before the disposal check, so a change that arrives during
            // disposal is remembered but not pushed to panels.
            this.statusBarTextResolved = text;

            if (this.Disposing || this.IsDisposed)
                return;

            UltraStatusPanel panel;
            PanelsEnumerator allPanels = this.Panels.GetEnumerator();

            while (allPanels.MoveNext())
            {
                panel = allPanels.Current;

                // Only AutoStatusText panels follow the extender text. Other panel styles keep
                // their own text.
                if (panel.Style == PanelStyle.AutoStatusText)
                    panel.UpdateDisplayText(text);
            }
        }
        #endregion // SynchronizeStatusBarText

        #region Extender handlers
        private void OnExtenderMenuSelect(object sender, System.EventArgs e)
        {
            // Before any panel collection exists there is nothing to update, so the extender text
            // is not recorded at all in that state.
            if (null == this.collPanels)
                return;

            // GetStatusBarText returns null when the sender is not registered or is not a
            // Component. The null then flows into the resolved text as it is.
            this.extenderStatusBarText = this.GetStatusBarText(sender as Component);
            this.SynchronizeStatusBarText();
        }

        private void OnExtenderMouseEnter(object sender, System.EventArgs e)
        {
            if (null == this.collPanels)
                return;

            this.extenderStatusBarText = this.GetStatusBarText(sender as Component);
            this.SynchronizeStatusBarText();
        }

        private void OnExtenderMouseLeave(object sender, System.EventArgs e)
        {
            if (null == this.collPanels)
                return;

            // Leaving a control clears the extender text, so with AutoSense on, AutoStatusText
            // panels go back to empty until another registered control is entered.
            this.extenderStatusBarText = string.Empty;
            this.SynchronizeStatusBarText();
        }

        /// <summary>
        /// A MenuItem reports hovering through Select, and a Control through MouseEnter and
        /// MouseLeave. The return after the MenuItem branch keeps a component from being hooked
        /// twice. CanExtend accepts only these two kinds.
        /// </summary>
        private void HookExtenderComponent(Component component)
        {
            if (component is System.Windows.Forms.MenuItem)
            {
                ((System.Windows.Forms.MenuItem)component).Select += this.ExtenderMenuSelectHandler;
                return;
            }

            if (component is Control)
            {
                Control control = (Control)component;
                control.MouseEnter += this.ExtenderMouseEnterHandler;
                control.MouseLeave += this.ExtenderMouseLeaveHandler;
            }
        }

        /// <summary>
        /// Mirror of HookExtenderComponent. Removing the same cached delegate instances is what
        /// detaches them, which is why the handlers are created once and kept in fields.
        /// </summary>
        private void UnhookExtenderComponent(Component component)
        {
            if (component is System.Windows.Forms.MenuItem)
            {
                ((System.Windows.Forms.MenuItem)component).Select -= this.ExtenderMenuSelectHandler;
                return;
            }

            if (component is Control)
            {
                Control control = (Control)component;
                control.MouseEnter -= this.ExtenderMouseEnterHandler;
                control.MouseLeave -= this.ExtenderMouseLeaveHandler;
            }
        }
        #endregion // Extender handlers

        #region GetStatusBarText
        /// <summary>
        /// Returns the status bar text associated with the specified component.
        /// </summary>
        [DefaultValue(null)]
        [LocalizedDescription("LD_UltraStatusBar_M_GetStatusBarText")]
        public string GetStatusBarText(Component component)
        {
            // An unregistered component gives null, not an empty string. Callers that compare
            // against empty must allow for both.
            if (!this.StatusBarTexts.Contains(component))
                return null;

            return (string)this.StatusBarTexts[component];
        }
        #endregion // GetStatusBarText

        #region SetStatusBarText
        /// <summary>
        /// Sets the status bar text associated with the specified component.
        /// </summary>
        public void SetStatusBarText(Component component, string text)
        {
            // The component is a Hashtable key, and a null key cannot be stored.
            if (null == component)
                throw new ArgumentNullException();

            // Four cases. Registered with empty text: unhook and remove. New with text: add and
            // hook. Registered with text: replace the text only, since the handlers are already
            // attached. New with empty text: nothing happens, so no hook is made for a component
            // that has no text.
            bool isRegistered = this.StatusBarTexts.Contains(component);
            bool isEmpty = null == text || 0 == text.Length;

            if (isRegistered && isEmpty)
            {
                this.UnhookExtenderComponent(component);
                this.StatusBarTexts.Remove(component);
                return;
            }

            if (!isRegistered && !isEmpty)
            {
                // Add comes before the hook so a mouse event raised right away already finds the
                // text.
                this.StatusBarTexts.Add(component, text);
                this.HookExtenderComponent(component);
                return;
            }

            // The handlers stay attached from the first registration, so only the stored string
            // changes.
            if (isRegistered && !isEmpty)
                this.StatusBarTexts[component] = text;
        }
        #endregion // SetStatusBarText

        #region OnTimeElapsed
        private void OnTimeElapsed(object sender, System.EventArgs e)
        {
            // Skipped while the mouse is captured, for example during a panel drag resize, so the
            // displayed text does not change underneath the drag. A later tick picks up the
            // current time.
            if (this.Disposing || this.Panels.Disposed || this.Capture)
                return;

            UltraStatusPanel panel;
            PanelsEnumerator allPanels = this.Panels.GetEnumerator();

            while (allPanels.MoveNext())
            {
                panel = allPanels.Current;

                if (!panel.Disposed && panel.Visible)
                {
                    // Each timer tick re-formats the current time for every visible Date or Time
                    // panel. How often this runs depends only on TimerManager.
                    if (panel.Style == PanelStyle.Date || panel.Style == PanelStyle.Time)
                        panel.UpdateDisplayText(panel.FormatDateTime(DateTime.Now));
                }
            }
        }
        #endregion // OnTimeElapsed

        #region OnKeyStateChange
        private void OnKeyStateChange(object sender, StatusBarEventArgs e)
        {
            if (this.Disposing || this.Panels.Disposed)
                return;

            UltraStatusPanel panel;
            PanelsEnumerator allPanels = this.Panels.GetEnumerator();

            while (allPanels.MoveNext())
            {
                panel = allPanels.Current;

                if (!panel.Disposed &&
                    panel.Visible &&
                    panel.Style == PanelStyle.KeyState &&
                    (int)panel.KeyStateInfo.Key == (int)e.KeyCode)
                {
                    // The panel's toggled state is taken from the event, not read from the
                    // keyboard, so it stays correct only while this handler is subscribed.
                    panel.KeyStateInfo.Toggled = e.IsKeyDown;
                    // Passing the current display text back in is meant to refresh the panel. The
                    // key's on and off look is applied later in ResolvePanelAppearance, based on
                    // Toggled.
                    panel.UpdateDisplayText(panel.DisplayText);
                }
            }
        }
        #endregion // OnKeyStateChange

        #region ManageTimeElapsedUpdating
        private void ManageTimeElapsedUpdating()
        {
            // determine if any panels visible are set to timeDate, if so then
            // we need to monitor the time elapsed event
            //

            bool updateTimedEvents = false;

			// Once the base is disposing, updateTimedEvents stays false, which makes the block
			// below unsubscribe. Dispose itself detaches from the static TimerManager directly.
			if ( false == base.Disposing && this.PanelsVisibleResolved )
			{
				// iterate the panels
				//
				UltraStatusPanel panel;
				
                PanelsEnumerator allPanels = this.Panels.GetEnumerator();

                while (allPanels.MoveNext())
				{
                    panel = allPanels.Current;

                    if (panel.Visible && false == panel.Disposed)
                    {
                        PanelStyle panelStyle = panel.Style;
                        if (panelStyle == PanelStyle.Date || panelStyle == PanelStyle.Time)
                        {
                            updateTimedEvents = true;
                            break;
                        }
                    }
                }
            }


			// The flag keeps the subscription to the static event to at most one, so the handler
			// never runs twice per tick. It also keeps the control from being unsubscribed when it
			// was never subscribed.
			if ( updateTimedEvents && false == this.isMonitoringTimedEvents )
			{
                // hock the elapsed event of the timermanager
                //
                TimerManager.TimeElapsed += this.TimeElapsedHandler;
				this.isMonitoringTimedEvents = true;
			}
			else if ( false == updateTimedEvents && this.isMonitoringTimedEvents )
			{
				TimerManager.TimeElapsed -= this.TimeElapsedHandler;
				this.isMonitoringTimedEvents = false;
			}
		}
		#endregion //ManageTimeElapsedUpdating

		#region ManageKeyStateProbing
		private void ManageKeyStateProbing()
		{
			bool probingForKeyState = false;

			// As with the timer, once the base is disposing this evaluates to false and the
			// branch below removes the static key state subscription; Dispose removes it directly.
			if ( false == base.Disposing && this.PanelsVisibleResolved )
			{
				// iterate the panels
				//
				UltraStatusPanel panel;
				
                PanelsEnumerator allPanels = this.Panels.GetEnumerator();

                while (allPanels.MoveNext())
                {
                    panel = allPanels.Current;

                    if (panel.Visible && false == panel.Disposed)
                    {
                        PanelStyle panelStyle = panel.Style;
                        if (panelStyle == PanelStyle.KeyState)
                        {
                            probingForKeyState = true;
                            break;
                        }
                    }
                }
            }

			// The same guard as for the timer: one subscription at most, and the flag must always
			// match the real subscription state.
			if ( probingForKeyState && false == this.isMonitoringKeyState )
			{
				// hock the key state changed event
				//
				KeyStateNotifier.KeyStateChanged += this.KeyStateChangedHandler;
				this.isMonitoringKeyState = true;
			}
			else if ( false == probingForKeyState && this.isMonitoringKeyState )
			{
				KeyStateNotifier.KeyStateChanged -= this.KeyStateChangedHandler;
				this.isMonitoringKeyState = false;
			}
		}
		#endregion //ManageKeyStateProbing

        #region OnSubObjectPropChanged
        /// <summary>
        /// Sub-objects share one cached handler, so the source reference tells which one changed.
        /// The checks return at the first match, so the order only matters if two sources were ever
        /// the same object.
        /// </summary>
        private void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			// Appearances
			//
			if ( propChange.Source == this.appearances )
			{
                this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.Appearances, propChange );
				return;
			}

			// Appearance
			//
			if ( this.HasAppearance && 
				propChange.Source == this.appearance.RootAppearance )
			{
                this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.Appearance, propChange );
				return;
			}

			// PanelAppearance
			//
			if ( this.HasPanelAppearance && 
				propChange.Source == this.panelAppearance.RootAppearance )
			{
				// Panels cache formatted text and resolved values derived from the shared
				// PanelAppearance. Both caches must be cleared or panels keep drawing the old
				// settings.
				foreach ( UltraStatusPanel panel in this.Panels )
				{
					if ( !panel.Disposed )
					{
						panel.ResetFormattedText();
						panel.OnResetCachePropertyValues();
					}
				}
                this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.PanelAppearance, propChange );
				return;
			}

			// Panels
			//
			if ( null != this.collPanels && null != propChange && propChange.Source == this.collPanels )
			{
                this.ControlUIElement.DirtyChildElements();
                this.ManageKeyStateProbing();
                this.ManageTimeElapsedUpdating();
				this.NotifyPropChange( StatusBarPropertyIds.Panels, propChange );
				return;
			}

			// padding
			//
			if ( object.ReferenceEquals( this.padding, propChange.Source ) )
			{
                this.ControlUIElement.DirtyChildElements();
				this.NotifyPropChange( StatusBarPropertyIds.Padding );
				return;
			}

		}
		#endregion // OnSubObjectPropChanged

        #region ResolveAppearance

        /// <summary>
        /// Internal use only: Resolves the appearance that will be used on the status box
        /// </summary>
        /// <param name="appearance"></param>
        /// <param name="requestedProps"></param>
        public void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            // merge data from our appearance settings (if the user has
            // appearance data on them)
            //

            if (this.HasAppearance)
                this.Appearance.MergeData(ref appearance, ref requestedProps);
           
            // Each default below is applied only when it was requested and still unset after
            // merging the user's appearance. The flag is then cleared so later resolvers do not
            // override it.
            if ( ( (int)AppearancePropFlags.BorderColor & (int)requestedProps ) > 0 && 
                !appearance.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) )
            {
                // Borders default to the system dark control color when no appearance supplies
                // one.
                appearance.BorderColor = SystemColors.ControlDark;
                requestedProps &= ~AppearancePropFlags.BorderColor;
            }

            // Added for completeness
            //
            if ( ( (int)AppearancePropFlags.TextHAlign & (int)requestedProps ) > 0 && 
                !appearance.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) )
            {
                appearance.TextHAlign = HAlign.Left;
                requestedProps &= ~AppearancePropFlags.TextHAlign;
            }
            if ( ( (int)AppearancePropFlags.TextVAlign & (int)requestedProps ) > 0 && 
                !appearance.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) )
            {
                appearance.TextVAlign = VAlign.Middle;
                requestedProps &= ~AppearancePropFlags.TextVAlign;
            }
            if ( ( (int)AppearancePropFlags.ImageHAlign & (int)requestedProps ) > 0 && 
                !appearance.HasPropertyBeenSet( AppearancePropFlags.ImageHAlign ) )
            {
                appearance.ImageHAlign = HAlign.Left;
                requestedProps &= ~AppearancePropFlags.ImageHAlign;
            }
            if ( ( (int)AppearancePropFlags.ImageVAlign & (int)requestedProps ) > 0 && 
                !appearance.HasPropertyBeenSet( AppearancePropFlags.ImageVAlign ) )
            {
                appearance.ImageVAlign = VAlign.Middle;
                requestedProps &= ~AppearancePropFlags.ImageVAlign;
            }
        }
        #endregion // ResolveAppearance

		#region ResolvePanelAppearance
		/// <summary>
		/// Internal use only: Resolves the appearance that will be used on a particular status
		/// panel
		/// </summary>
		/// <param name="panel"></param>
		/// <param name="appearance"></param>
		/// <param name="requestedProps"></param>
		public void ResolvePanelAppearance( 
			UltraStatusPanel panel,
			ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps )
		{
			// merge data from our appearance settings (if the user has
			// appearance data on them)
			//
			if ( null != panel && panel.HasAppearance)
				panel.Appearance.MergeData( ref appearance, ref requestedProps );
			
			// The panel's own appearance merges first, so its settings win over PanelAppearance.
			// Merging fills only properties that are still requested.
			if ( this.HasPanelAppearance)
				this.PanelAppearance.MergeData( ref appearance, ref requestedProps );

			// Remember the BackColor requestedProps flag before resolving appearance.
			// We need to know if the appearance did not obtain BackColor.
			bool wantBackColorReset = false;
			// This must be checked before ResolveAppearance runs, because the status bar's own
			// appearance may fill BackColor. The panel should then become transparent instead of
			// taking that color.
			if ( false == appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor ) &&
				(int) AppearancePropFlags.BackColor == ( (int) AppearancePropFlags.BackColor & (int) requestedProps ) )
			{
				wantBackColorReset = true;
			}

			// Set the TextTrimming on the cached appearance since if the text exceeds
			// the width we want the trimming to occur.
			// 
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.TextTrimming ) &&
				( (int) AppearancePropFlags.TextTrimming == ( (int) AppearancePropFlags.TextTrimming & (int) requestedProps ) ) )
			{
				// Panel text defaults to ellipsis trimming so text too wide for the panel is cut
				// off visibly instead of being clipped.
				appearance.TextTrimming = TextTrimming.EllipsisCharacter;
				requestedProps &= ~(AppearancePropFlags.TextTrimming );
			}
			
			// Border shadows are never requested for panels, whatever an appearance says.
			requestedProps &= ~(AppearancePropFlags.ShowBorderShadow);
			
			// Control-level settings fill only what the panel and PanelAppearance left unset, so
			// panel settings always take precedence.
			this.ResolveAppearance( ref appearance, ref requestedProps );

			// The 3D border base follows the panel's resolved BackColor when none was given, so
			// bevels match the fill.
			if ( ( (int) AppearancePropFlags.BorderColor3DBase & (int) requestedProps ) > 0 && 
				!appearance.HasPropertyBeenSet( AppearancePropFlags.BorderColor3DBase ) && 
				appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
			{
				appearance.BorderColor3DBase = appearance.BackColor;
				requestedProps &= ~AppearancePropFlags.BorderColor3DBase;
			}


			// If the BackColor was request but we did not obtain it, then set it to Transparent
			if ( wantBackColorReset )
			{
				appearance.BackColor = Color.Transparent;
				requestedProps &= ~AppearancePropFlags.BackColor;
			}


            // A KeyState panel that shows its off state and is not toggled is drawn with a gray
            // fore color. It uses the appearance's disabled fore color, or GrayText if that is
            // empty. This overrides any user fore color.
            if ( null != panel && PanelStyle.KeyState == panel.Style && KeyStateDisplayStyle.Off == panel.KeyStateInfo.DisplayStyle && !panel.KeyStateInfo.Toggled )
            {
                appearance.ForeColor = appearance.GetForeColor( false );
                if ( Color.Empty == appearance.ForeColor )
                    appearance.ForeColor = SystemColors.GrayText;
                requestedProps &= ~AppearancePropFlags.ForeColor;
            }

			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 
				( (int) AppearancePropFlags.ForeColor == ( (int) AppearancePropFlags.ForeColor & (int) requestedProps ) ) )
			{
				// Panels fall back to the control's ForeColor last. That is why ForeColor still
				// has an effect even though it is hidden from the designer.
				appearance.ForeColor = this.ForeColor;
				requestedProps &= ~AppearancePropFlags.ForeColor;
			}
		}

		#endregion // ResolvePanelAppearance
        #region Dispose
        /// <summary>
		/// Releases the unmanaged resources used by the control and optionally releases the managed resources.
		/// </summary>
		/// <param name="disposing"> true to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
		protected override void Dispose( bool disposing )
        {
            if ( disposing )
            {
				// dispose of the ui elements
				//
				this.ControlUIElement.Dispose( );
				this.controlUIElement = null;

				// Detached only when an appearance is set. A holder without an appearance keeps
				// its subscription.
				if ( this.HasAppearance )
				{
					this.appearance.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.appearance = null;
				}

				if ( this.HasPanelAppearance )
				{
					this.panelAppearance.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.panelAppearance = null;
				}
					
				if ( null != this.toolTipPanelText )
				{	
					this.toolTipPanelText.Dispose( );
					this.toolTipPanelText = null;
				}

				// Disposing is not yet true here, so both static subscriptions are removed
				// directly instead of through the monitors, which would still check the panels.
				if ( this.isMonitoringTimedEvents )
				{
					TimerManager.TimeElapsed -= this.TimeElapsedHandler;
					this.isMonitoringTimedEvents = false;
				}
				if ( this.isMonitoringKeyState )
				{
					KeyStateNotifier.KeyStateChanged -= this.KeyStateChangedHandler;
					this.isMonitoringKeyState = false;
				}

				try
				{
					UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
					perm.Assert();
					this.UnHockSystemMetricValueChanged();
				}
				catch
				{
				}

				if ( null != this.statusBarTexts )
				{
					// Every registered component still holds delegates to this control. They are
					// unhooked before the table is dropped so those controls do not keep the bar
					// alive.
					ICollection statusBarTextKeys = this.StatusBarTexts.Keys;

					foreach ( object key in statusBarTextKeys )
						this.UnhookExtenderComponent( key as System.ComponentModel.Component );

					this.statusBarTexts.Clear( );
					this.statusBarTexts = null;
				}

				// dispose off the panels now (which would dispose all the associated images and appearances).
				// 
				if ( null != this.collPanels )
				{
					// Each panel is disposed before the collection, skipping panels already
					// disposed, so a second Dispose does not dispose twice.
					foreach ( UltraStatusPanel panel in this.collPanels)
					{
						if ( !panel.Disposed )
							panel.Dispose();
					}
					if (!this.collPanels.Disposed)
						this.collPanels.Dispose();
				}

                // Runs last so the MDI hook is removed after panels are gone. Otherwise a child
                // activation could reach a disposed collection.
                this.RemoveFormHock( );
            }

            base.Dispose( disposing );
        }
        #endregion // Dispose

        #region IsPointDesignTimeActive
        /// <summary>
        /// Used to determine if the point can be processed by the control.
        /// </summary>        
        protected override bool IsPointDesignTimeActive(System.Drawing.Point pt)
        {
            // Derive from the adjustable area.
            //
            // ------------------------------------------------------------
            UIElement element = this.ControlUIElement.ElementFromPoint( pt, false );
            if ( null != element && element.PointInAdjustableArea( pt ) )
                return true;
            // ------------------------------------------------------------

            return base.IsPointDesignTimeActive( pt );
        }
        #endregion // IsPointDesignTimeActive

        #region DisplayPanelToolTip
        internal protected void DisplayPanelToolTip( UltraStatusPanel panel )
        {
            // Tool tips are not displayed at design time.
            //
            if (this.DesignMode)
				return;
            
            // do not disply empty or null tooltipText
            if ( null == panel.ToolTipText || 
				0 == panel.ToolTipText.Length ||
				false == this.showToolTips )
				return;

			// One tooltip is set for the whole control, not per panel. Showing a panel's tip
			// replaces whatever text was there before.
			this.ToolTip.SetToolTip( this, panel.ToolTipText );
            // Assigning the cursor position to itself makes Windows generate a mouse move, so the
            // tooltip text just set is shown at once without waiting for the user to move the
            // mouse.
            System.Windows.Forms.Cursor.Position = System.Windows.Forms.Cursor.Position;
		}
		#endregion // DisplayPanelToolTip

        #region HidePanelToolTip
        internal protected void HidePanelToolTip() 
		{
			// IF we are not in design mode, dispose off the tooltip.
			//
			if ( this.DesignMode )
				return;

			// Hiding disposes the tooltip instead of just clearing it. The next display creates a
			// new one through the ToolTip property. At design time no tooltip is ever created, so
			// this returns early.
			if ( null != this.toolTipPanelText )
			{
				this.ToolTip.RemoveAll( );
				this.toolTipPanelText.Dispose( );
				this.toolTipPanelText = null;
			}
		}
		#endregion //HidePanelToolTip

        #region DisplayMDIPanelToolTip
        internal protected void DisplayMDIPanelToolTip( UltraStatusPanel panel, string text )
        {
            // Tool tips are not displayed at design time.
            //
            if (this.DesignMode)
                return;            

            // do not disply empty, null tooltipText
            if ( null == text || 
				0 == text.Length || false == this.showToolTips )
                return;

			this.ToolTip.SetToolTip( this, text );
        }
        #endregion //DisplayMDIPanelToolTip

		#region OnDockChanged
		/// <summary>
		/// Called when the Dock property has changed.
		/// </summary>
        protected override void OnDockChanged(EventArgs e)
        {
			// CHANGING the dock/anchor cause the sizegrip to display - this code
			// refreshes the panels if we are not already resizing as a consequence of the resize event
			//
			if ( DefaultableBoolean.Default == this.SizeGripVisible )
				this.ControlUIElement.DirtyChildElements();

			base.OnDockChanged (e);
        }
		#endregion // OnDockChanged

		#region OnLocationChanged
		/// <summary>
		/// Called when the Location has changed.
		/// </summary>
		protected override void OnLocationChanged(EventArgs e)
		{
			// CHANGING the dock/anchor cause the sizegrip to display - this code
			// refreshes the panels if we are not already resizing as a consequence of the resize event
			//
			if ( DefaultableBoolean.Default == this.SizeGripVisible )
				this.ControlUIElement.DirtyChildElements();

			base.OnLocationChanged (e);
		}
		#endregion // OnLocationChanged

		#region OnMDIChildActivate
		private void OnMDIChildActivate( object sender, System.EventArgs e )
		{
			if ( null == this.collPanels || this.collPanels.Disposed )
				return;

			bool foundMDIPanel = false;
			foreach ( UltraStatusPanel panel in this.collPanels )
			{
				// The loop does not stop at the first match. Only whether any visible MDI list
				// panel exists matters.
				if ( panel.Style == PanelStyle.MDIList && panel.Visible )
				{
					foundMDIPanel = true;
				}
			}

			// don't do this unconditionally, because this is called as one of the form's
			// child activates is being done.
			//
			if ( foundMDIPanel && !this.UIElement.IsDrawing )
				this.ControlUIElement.DirtyChildElements();
		}
		#endregion // OnMDIChildActivate

		#region HookParentForm

		private void HookParentForm( ) 
		{
			// Any earlier form subscription is removed first, so moving the control between forms
			// never leaves it subscribed to two forms.
			this.RemoveFormHock( );

			// After the old hook is removed, a control that is being disposed does not subscribe
			// again.
			if ( this.Disposing )
				return;

			try
			{
				UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
				perm.Assert();

				this.UpdateParentForm();

				// Guard against the parent form being null in case the
				// status bar is not on a form
				//
				if (null != this.parentForm )
					this.parentForm.MdiChildActivate += this.MDIChildActivateHandler;

				// The assert is reverted only on success. On an exception it ends when the method
				// returns, because asserts last for the stack frame.
				UIPermission.RevertAssert();
			}
			catch {}
		}
		#endregion // HookParentForm

        #region UpdateParentForm
        private void UpdateParentForm() 
		{
			this.parentForm = base.FindForm();
		}
		#endregion // UpdateParentForm

        #region RemoveFormHock
		private void RemoveFormHock()
		{
            if (null == this.parentForm)
				return;

			try
			{
				UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
				perm.Assert();

				this.parentForm.MdiChildActivate -= this.MDIChildActivateHandler;

				UIPermission.RevertAssert();
			}
			catch{}

			// The field is cleared even if unsubscribing failed, so the next ParentForm access
			// looks up the form again.
			this.parentForm = null;
		}
        #endregion // RemoveFormHock

		#region OnParentChanged
		/// <summary>
		/// Called when the parent of the control has changed.
		/// </summary>
		protected override void OnParentChanged(EventArgs e)
		{
			base.OnParentChanged(e);
			// A new parent can mean a new form, so the MDI activation hook is moved after the base
			// has updated Parent.
			this.HookParentForm();
		}
		#endregion // OnParentChanged

        #region GetParentControlSafe
        /// <summary>
        /// For internal use only - gets the parent of the control
        /// </summary>
        /// <returns></returns>
        internal System.Windows.Forms.Control GetParentControlSafe()
        {
			try
			{
				UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
				perm.Assert();

				// The parent is read under an asserted UI permission. Any failure gives null
				// instead of throwing.
				return this.Parent;
			}
			catch {} 

			return null;
        }
        #endregion // GetParentControlSafe

        #region IsDocked
        private bool IsDocked()
        {
            if (this.IsFillingParentForm())
            {
                // A failed permission assert gives null here, which counts as not docked.
                Control parent = this.GetParentControlSafe();

                return parent is Form;
            }

            return false;
        }
        #endregion // IsDocked

        #region IsFillingParentForm
		internal bool IsFillingParentForm()
		{
            Control parent = this.GetParentControlSafe();

            if (null != parent)
            {
                Rectangle parentClientRect = parent.ClientRectangle;
                System.Drawing.Rectangle bounds = this.Bounds;

                // The bounds are in the parent's client coordinates. Filling means the
                // bottom-right corner reaches the parent's client corner. For example, a 300x200
                // client area with bounds ending at (300,200) matches.
                if (bounds.Bottom == parentClientRect.Height
                    && bounds.Right == parentClientRect.Width)
                {
                    if (parent is Form)
                    {
                        Form f = (Form)parent;
                        // A maximized or minimized form cannot be resized by dragging, so no size
                        // grip is shown automatically.
                        if (f.WindowState != FormWindowState.Normal)
                            return false;

                        // Only sizable border styles allow resizing from the corner. Any other
                        // style means the control is not treated as filling the form.
                        switch (f.FormBorderStyle)
                        {
                            case FormBorderStyle.Sizable:
                            case FormBorderStyle.SizableToolWindow:
                                break;
                            default:
                                return false;
                        }
                    }

                    // Non-form parents that match the corner return true. IsDocked adds the
                    // requirement that the parent is a Form.
                    return true;
                }
            }

            return false;
		}
		#endregion // IsFillingParentForm

        #region SetParentControl
        internal void SetParentControl(System.Windows.Forms.Control fromControl, System.Windows.Forms.Control toControl)
        {
            // make sure we have a from container
            //
            if (null == fromControl)
                return;

            // All failures in the move are swallowed. A caller cannot tell whether the control was
            // moved.
            try
            {
                // Requires Assert for window permission as per the new code access permissions
                // given that the control collections aren't protected by explicit permission checks...
                //
                UIPermission perm = new UIPermission(UIPermissionWindow.SafeTopLevelWindows);
                perm.Assert();

                // determine where we are being pulled from
                Control fromParent = fromControl.Parent;

                // if the are the same then just return
                if (fromParent == toControl)
                    return;
                
                // remove the control from the container
                //
                if (null != fromParent)
                {
                    Form fromParentForm = fromParent.FindForm();
                    if (null != fromParentForm)
                    {
                        // Focus is moved off the control being removed first, or the old form
                        // would keep an active control that is no longer in its tree.
                        if (fromParentForm.ActiveControl == fromControl || fromControl.Contains(fromParentForm.ActiveControl))
                            fromParentForm.ActiveControl = fromControl.Parent;
                    }

                    fromParent.Controls.Remove(fromControl);
                }

                if (null != toControl)
                {
                    // place this control on to the target control/container
                    //
                    toControl.SuspendLayout();
                    Form dockingForm = toControl.FindForm();
                    if (null != dockingForm)
                        dockingForm.SuspendLayout();

                    // make sure the new control isn't set to dock
                    // or else docking it with no parent will result
                    // in it taking up the entire client area.
                    fromControl.Dock = DockStyle.None;

                    // Adding to Controls already sets Parent. The explicit assignment after it
                    // does not change that.
                    toControl.Controls.AddRange(new Control[] { fromControl });
                    fromControl.Parent = toControl;

                    if (null != dockingForm)
                    {
                        toControl.ResumeLayout(false);
                        dockingForm.ResumeLayout(false);
                        // make sure the form that we are docking on is active!
                        dockingForm.Activate();
                    }
                    else
                        toControl.ResumeLayout(false);
                }
                else
                {
                    // With no target, the control is placed under this status bar's own parent,
                    // not left without one.
                    fromControl.Parent = this.Parent;
                }
            }
            catch {}
        }
        #endregion // SetParentControl

		#region OnCreateControl
		/// <summary>
		/// Called when a new control is created
		/// </summary>
		protected override void OnCreateControl()
		{
			// The control is hooked again on creation because the form may not have been reachable
			// when the parent was set, for example while nested containers were still being added.
			this.HookParentForm();
			base.OnCreateControl ();
		}
		#endregion

        #region GetImageColorMap
        internal ColorMap[] GetImageColorMap(UltraStatusPanel panel)
        {
            AppearanceData appearanceData = new AppearanceData();
            AppearancePropFlags propFlags = AppearancePropFlags.Image;

            if (null == panel)
                this.ResolveAppearance(ref appearanceData, ref propFlags);
            else
                this.ResolvePanelAppearance(panel, ref appearanceData, ref propFlags);

            // If the Image flag is still set, no appearance level supplied an image, so there is
            // nothing to remap. The HasPropertyBeenSet check below covers the same case from the
            // data side.
            if (propFlags == AppearancePropFlags.Image)
                return null;

            if (false == appearanceData.HasPropertyBeenSet(AppearancePropFlags.Image))
                return null;

            object image = appearanceData.Image;
            if (null == image)
                return null;

            // The control's color applies to Image objects. For image list references, the image
            // list's own transparent color takes over when it is set.
            Color transparentColor = this.ImageTransparentColor;

            // If it is not an image object then check the image list
            if (null != this.ImageList &&
                this.ImageList.TransparentColor != Color.Transparent &&
                this.ImageList.TransparentColor != Color.Empty &&
                !(image is Image))
                transparentColor = this.ImageList.TransparentColor;

            // Transparent or Empty means no remapping, so null is returned and the image is drawn
            // unchanged.
            if (transparentColor == Color.Transparent ||
                transparentColor == Color.Empty)
                return null; // nothing to do

            // A single mapping from the chosen color to Transparent. For example, with
            // ImageTransparentColor set to Magenta, magenta pixels are drawn see-through.
            ColorMap cm = new ColorMap();
            cm.NewColor = Color.Transparent;
            cm.OldColor = transparentColor;

            return new ColorMap[] { cm };
        }
        #endregion //GetImageColorMap

        #region ProcessMnemonic
        /// <summary>
        /// Processes a mnemonic character.
        /// </summary>
        /// <param name="charCode"></param>
        /// <returns></returns>
        protected override bool ProcessMnemonic(char charCode)
        {
			if ( this.Visible && this.Enabled &&
				this.PanelsVisibleResolved )
			{
				// Panels.All is cast with as. The loop relies on it giving an UltraStatusPanel
				// array.
				UltraStatusPanel[] panels = this.Panels.All as UltraStatusPanel[];
				bool mnemonicProcessed = false;
				// Every matching visible button panel is handled, not just the first. Two panels
				// with the same mnemonic both toggle or both click.
				foreach ( UltraStatusPanel panel in panels )
				{
					if ( panel.Visible )
					{
						switch ( panel.Style )
						{
							case PanelStyle.Button:
							case PanelStyle.StateButton:
								// Use the default mnemonic verification. System.Windows.Forms.Control.IsMnemonic
								// method does just that.
								// 
								if ( Control.IsMnemonic( charCode, panel.Text ) )
								{
									PanelEventArgs e = new PanelEventArgs( panel );

									// A state button toggles its Checked value and raises no
									// ButtonClick. A plain button raises ButtonClick through the
									// event manager, so re-entrancy rules apply.
									if ( panel.Style == PanelStyle.StateButton )
										panel.Checked = !panel.Checked;
									if ( panel.Style == PanelStyle.Button )
										this.RaiseStatusBarEvent( StatusBarEventIds.ButtonClick, e );

									mnemonicProcessed = true;
								}
								break;
						}
					}
				}
				if ( mnemonicProcessed )
					return true;
			}

            // If no panel used the character, it is passed to the base, so other controls on the
            // form can still handle it.
            return base.ProcessMnemonic( charCode );
        }
        #endregion // ProcessMnemonic		

		#region Events

        /// <summary>
        /// Event occurs after a panel has been automatically resized
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_AfterAutoSizePanel")]
        public event PanelEventHandler AfterAutoSizePanel
        {
            add {base.Events.AddHandler(EVENT_AFTER_AUTO_SIZE_PANEL, value);}
            remove{base.Events.RemoveHandler(EVENT_AFTER_AUTO_SIZE_PANEL, value);}
        }

        /// <summary>
        /// Event occurs after the cursor position dialog is closed
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_AfterDisplayCharacterPositionDialog")]
        public event PanelEventHandler AfterDisplayCharacterPositionDialog
        {
            add {base.Events.AddHandler(EVENT_AFTER_DISPLAY_CHARACTER_POSITION_DIALOG, value);}
            remove{base.Events.RemoveHandler(EVENT_AFTER_DISPLAY_CHARACTER_POSITION_DIALOG, value);}
        }
		
        /// <summary>
        /// Event occurs after a panel resize is finished
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_AfterDragResize")]
        public event PanelEventHandler AfterDragResize
        {
            add { base.Events.AddHandler(EVENT_AFTER_DRAG_RESIZE, value); }
            remove { base.Events.RemoveHandler(EVENT_AFTER_DRAG_RESIZE, value); }
        }

        /// <summary>
        /// Event occurs before a panel is automatically resized
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_BeforeAutoSizePanel")]
        public event CancelablePanelEventHandler BeforeAutoSizePanel
        {
            add { base.Events.AddHandler(EVENT_BEFORE_AUTO_SIZE_PANEL, value); }
            remove { base.Events.RemoveHandler(EVENT_BEFORE_AUTO_SIZE_PANEL, value); }
        }

        /// <summary>
        /// Event occurs before the cursor position dialog is closed
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_BeforeDisplayCharacterPositionDialog")]
        public event CancelablePanelEventHandler BeforeDisplayCharacterPositionDialog
        {
            add { base.Events.AddHandler(EVENT_BEFORE_DISPLAY_CHARACTER_POSITION_DIALOG, value); }
            remove { base.Events.RemoveHandler(EVENT_BEFORE_DISPLAY_CHARACTER_POSITION_DIALOG, value); }
        }

        /// <summary>
        /// Event occurs before a panel has been resized
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_BeforeDragResize")]
        public event CancelablePanelEventHandler BeforeDragResize
        {
            add { base.Events.AddHandler(EVENT_BEFORE_DRAG_RESIZE, value); }
            remove { base.Events.RemoveHandler(EVENT_BEFORE_DRAG_RESIZE, value); }
        }

        /// <summary>
        /// Event occurs when the size grip is manually dragged by the user
        /// </summary>
		[LocalizedCategory("LC_Layout")]
        [LocalizedDescription("LD_UltraStatusBar_E_BeforeDragSizeGrip")]
        public event CancelEventHandler BeforeDragSizeGrip
        {
            add { base.Events.AddHandler(EVENT_BEFORE_DRAG_SIZE_GRIP, value); }
            remove { base.Events.RemoveHandler(EVENT_BEFORE_DRAG_SIZE_GRIP, value); }
        }

		/// <summary>
		/// Event occurs when a panel has been double-clicked.
        /// </summary>
		[LocalizedCategory("LC_Action")]
        [LocalizedDescription("LD_UltraStatusBar_E_PanelDoubleClick")]
        public event PanelClickEventHandler PanelDoubleClick
        {
            add { base.Events.AddHandler(EVENT_PANEL_DOUBLE_CLICK, value); }
            remove { base.Events.RemoveHandler(EVENT_PANEL_DOUBLE_CLICK, value); }
        }

        /// <summary>
        /// Event occurs when a button is clicked
        /// </summary>
		[LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_UltraStatusBar_E_ButtonClick")]
        public event PanelEventHandler ButtonClick
        {
            add { base.Events.AddHandler(EVENT_BUTTON_CLICK, value); }
            remove { base.Events.RemoveHandler(EVENT_BUTTON_CLICK, value); }
        }

        /// <summary>
        /// Event occurs when a panel has been clicked
        /// </summary>
		[LocalizedCategory("LC_Behaviour")]
        [LocalizedDescription("LD_UltraStatusBar_E_PanelClick")]
        public event PanelClickEventHandler PanelClick
        {
            add { base.Events.AddHandler(EVENT_PANEL_CLICK, value); }
            remove { base.Events.RemoveHandler(EVENT_PANEL_CLICK, value); }
        }

		/// <summary>  
		/// Overridden. Called before <see cref="Control.MouseEnter"/> when the mouse enters a new UI element.     
		/// </summary>  
		/// <param name="e">A <see cref="UIElementEventArgs"/>that contains the event data.</param> 
		/// <remarks> 
		/// <para class="body">Unlike the <b>MouseEnter</b> event, this notification gets fired when the control's child element changes due to the mouse moving into a new element. The <b>Element</b> property of the <b>UIElementEventArgs</b> object gives you access to the current child element.</para> 
		/// </remarks> 
		protected override void OnMouseEnterElement( UIElementEventArgs e )
		{
			// The event manager can block this notification, for example while the same event is
			// already being handled. Then the base is not called and no MouseEnter processing
			// happens.
			if ( !this.EventManager.CanFireEvent( StatusBarEventIds.MouseEnterElement ) )
				return;

			if ( null == e )
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

			// Begin and end are paired in finally, so an exception from a handler cannot leave the
			// event stuck as in progress.
			this.EventManager.BeginEvent( StatusBarEventIds.MouseEnterElement );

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
				this.EventManager.EndEvent( StatusBarEventIds.MouseEnterElement );
			}
		}


		/// <summary>  
		/// Overridden. Called when the mouse leaves a UI element.    
		/// </summary>  
		/// <param name="e">A <see cref="UIElementEventArgs"/> that contains the event data.</param> 
		/// <remarks> 
		/// <para class="body">Unlike the <b>MouseLeave</b> event, this notification gets fired when the control's child element changes due to the mouse moving away from it (even to another child element). To determine if the mouse is leaving the control, you should check the element property of the passed in UIElementEventArgs object.</para> 
		/// </remarks> 
		protected override void OnMouseLeaveElement( UIElementEventArgs e )
		{
			if ( !this.EventManager.CanFireEvent( StatusBarEventIds.MouseLeaveElement ) )
				return;

			if ( null == e )
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

			this.EventManager.BeginEvent( StatusBarEventIds.MouseLeaveElement );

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
				this.EventManager.EndEvent( StatusBarEventIds.MouseLeaveElement );
			}
		}


        /// <summary>
        /// Called after a panel has been automatically resized
        /// </summary>
        protected virtual void OnAfterAutoSizePanel(PanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            PanelEventHandler handler = (PanelEventHandler)base.Events[EVENT_AFTER_AUTO_SIZE_PANEL];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called after the cursor position dialog is closed
        /// </summary>
        protected virtual void OnAfterDisplayCharacterPositionDialog(PanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            PanelEventHandler handler = (PanelEventHandler)base.Events[EVENT_AFTER_DISPLAY_CHARACTER_POSITION_DIALOG];

            if (handler != null)
                handler(this, e);
        }
		
        /// <summary>
        /// Event occurs when a panel resize is finished
        /// </summary>
        protected virtual void OnAfterDragResize(PanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            PanelEventHandler handler = (PanelEventHandler)base.Events[EVENT_AFTER_DRAG_RESIZE];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called when a panel has been clicked
        /// </summary>
        protected virtual void OnPanelClick(PanelClickEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            PanelClickEventHandler handler = (PanelClickEventHandler)base.Events[EVENT_PANEL_CLICK];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called before a panel is automatically resized
        /// </summary>
        protected virtual void OnBeforeAutoSizePanel(CancelablePanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            CancelablePanelEventHandler handler = (CancelablePanelEventHandler)base.Events[EVENT_BEFORE_AUTO_SIZE_PANEL];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called before the cursor position dialog is closed
        /// </summary>
        protected virtual void OnBeforeDisplayCharacterPositionDialog(CancelablePanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            CancelablePanelEventHandler handler = (CancelablePanelEventHandler)base.Events[EVENT_BEFORE_DISPLAY_CHARACTER_POSITION_DIALOG];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called before a panel has been resized
        /// </summary>
        protected virtual void OnBeforeDragResize(CancelablePanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            CancelablePanelEventHandler handler = (CancelablePanelEventHandler)base.Events[EVENT_BEFORE_DRAG_RESIZE];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called when the size grip is manually dragged by the user
        /// </summary>
        protected virtual void OnBeforeDragSizeGrip(System.ComponentModel.CancelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            CancelEventHandler handler = (CancelEventHandler)base.Events[EVENT_BEFORE_DRAG_SIZE_GRIP];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called when a panel has been double clicked
        /// </summary>
        protected virtual void OnPanelDoubleClick(PanelClickEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            PanelClickEventHandler handler = (PanelClickEventHandler)base.Events[EVENT_PANEL_DOUBLE_CLICK];

            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Called when a button has been clicked
        /// </summary>
        protected virtual void OnButtonClick(PanelEventArgs e)
        {
            if (null == e)
				throw new ArgumentException( StringResources.GetString("LE_V2_Exception_26") );

            PanelEventHandler handler = (PanelEventHandler)base.Events[EVENT_BUTTON_CLICK];

            if (handler != null)
                handler(this, e);
        }

        internal void RaiseStatusBarEvent( StatusBarEventIds eventId, EventArgs e )
		{
			if ( !this.EventManager.CanFireEvent( eventId ) )
				return;

			// An undefined id is ignored after the manager check, so no begin is recorded for it.
			if ( !Enum.IsDefined( typeof( StatusBarEventIds ), eventId ) )
				return;

			this.EventManager.BeginEvent( eventId );

			try
			{
				switch(eventId)
				{
					case StatusBarEventIds.AfterAutoSizePanel:
						// The arguments are cast with as. If a caller passes the wrong argument
						// type, the handler receives null, which raises ArgumentException from its
						// null check.
						this.OnAfterAutoSizePanel( e as PanelEventArgs );
						break;
					case StatusBarEventIds.AfterDisplayCharacterPositionDialog:
						this.OnAfterDisplayCharacterPositionDialog( e as PanelEventArgs );
						break;
					case StatusBarEventIds.AfterDragResize:
						this.OnAfterDragResize( e as PanelEventArgs );
						break;
					case StatusBarEventIds.PanelClick:
						this.OnPanelClick( e as PanelClickEventArgs );
						break;
					case StatusBarEventIds.BeforeAutoSizePanel:
						this.OnBeforeAutoSizePanel( e as CancelablePanelEventArgs );
						break;
					case StatusBarEventIds.BeforeDisplayCharacterPositionDialog:
						this.OnBeforeDisplayCharacterPositionDialog( e as CancelablePanelEventArgs );
						break;
					case StatusBarEventIds.BeforeDragResize:
						this.OnBeforeDragResize( e as CancelablePanelEventArgs );
						break;
					case StatusBarEventIds.BeforeDragSizeGrip:
						this.OnBeforeDragSizeGrip( e as System.ComponentModel.CancelEventArgs );
						break;
					case StatusBarEventIds.ButtonClick:
						this.OnButtonClick( e as PanelEventArgs );
						break;
					case StatusBarEventIds.PanelDoubleClick:
						this.OnPanelDoubleClick( e as PanelClickEventArgs );
						break;
					default:
						break;
				}
			}
			catch( Exception errException )
			{
				// Rethrowing this way replaces the exception's original stack trace. The finally
				// block still ends the event.
				throw errException;
			}
			finally
			{
				this.EventManager.EndEvent( eventId );
			}
		}
		#endregion // Events
    }
}
