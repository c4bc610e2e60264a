#pragma warning disable 1591

namespace Infragistics.Win.UltraWinListBar
{
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.ComponentModel.Design;
	using System.Runtime.InteropServices;
	using Infragistics.Shared;
	using System.Drawing.Design;
    using Infragistics.Win.UltraWinListBar.Serialization;

	/// <summary>
	/// Displays UltraListBarGroup instances and provides several ways to view them. UltraListBarGroups can display UltraListBarItem instances in either a dockable list or a resizable grid.
	/// </summary>
	/// <remarks>
	/// <p class="body">
	/// The following illustrates a sample UltraListBarPage instance in Outlook 2000 view style 
	/// with two UltraListBarGroup(s) and six UltraListBarItem(s).
	/// </p>
	/// </remarks>
	[ LicenseProvider(typeof(Infragistics.Shared.UltraLicenseProvider)),
    Designer(typeof(UltraListBarDesigner)),
    DefaultEvent("ItemSelected"), DefaultProperty("Groups"),
    ListBarLicense("UltraListBar"),
    ToolboxBitmap(typeof(UltraListBar))
	]	public class UltraListBar : UltraControlBase, IUltraLicensedComponent, IImageListProvider
	{
    
        #region Constants
		const int smallIconSize = 16;
		const int largeIconSize = smallIconSize * 2;
		#endregion // Constants

		#region Private Members

		private UltraLicense license = null;

		// The UIElement for draw the groups in the list bar
		private UltraListBarUIElement			listBarUIElement = null;
		private GroupsCollection				groups = null;
		private AppearancesCollection			appearances = null;

		//selected group
		private Group							selectedGroup = null;
		//view  style
		private Orientation						orientation = Orientation.Vertical;
		//Defines whether the listbar should have a border or not.
		private UIElementBorderStyle			borderStyle = UIElementBorderStyle.Default;
		private bool							showHeaderView = true;

		private Style							defaultStyle = Style.LargeIcons;
		private Icon							defaultIcon = null;
		//context menu for the UltraListBarGroup(s).
		private ContextMenu						listBarContextMenu		= null;
		//context menu for the UltraListBarItem(s).
		private ContextMenu						itemContextMenu			= null;
		private MenuItem						removeGroupMenuItem		= null;
		private MenuItem						toggleGroupViewMenuItem	= null;
		private Item							itemToRemove			= null;
		private bool							showContextMenus		= true;

		private Group							editGroup = null;
		private Item							editItem = null;
		private TextBox							textBox = null;

		/// <summary>
		/// ImageList used to display small icons for UltraListBarItem(s).
		/// </summary>
        /// <remarks>
        /// <p class="body">This refers to the icon shown next to the item while the list bar is in small icon (ie. "Memphis") style.</p>
        /// </remarks>
		private ImageList						smallImageList = null;
		/// <summary>
		/// ImageList used to display large icons for UltraListBarItem(s).
		/// </summary>
        /// <remarks>
        /// <p class="body">This refers to the icon shown above the item text while the list bar is in large icon (ie. "Outlook 2000") style.</p>
        /// </remarks>
		private ImageList						largeImageList = null;

		private AppearanceHolder				itemAppearanceHolder = null;
		private AppearanceHolder				headerAppearanceHolder = null;
		private AppearanceHolder				appearanceHolder = null;

		//Used to access UltraListBarItem large icons
		private Image							defaultImageLarge = null;
		//Used to access UltraListBarItem small icons
		private Image							defaultImageSmall = null;

		// cache item font resolution state for TextBox
		private bool							dummyFont = false;

		private SubObjectPropChangeEventHandler	subObjectPropChangeHandler = null;
		#endregion Private Members

        #region Events

        #region public event GroupSelected
        /// <summary>Event is fired when a group becomes selected.</summary>
		/// <param name="sender">Control sender of the event</param>
		/// <param name="e">Event parameters</param>
        public event Infragistics.Win.UltraWinListBar.GroupEventHandler GroupSelected;

		/// <summary>
		/// Called when a group is selected.
		/// </summary>
		/// <param name="e">Event parameters</param>
		protected virtual void OnGroupSelected( Infragistics.Win.UltraWinListBar.GroupEventArgs e )
		{
			if( this.GroupSelected != null )
				this.GroupSelected(this, e) ;
		}

		#endregion public event GroupSelected

		// These events are not used by the list bar and are hidden from the
		// Properties window and from IntelliSense.
		// 
		#region Obsoleted Events

		#region public event KeyPress
		/// <summary>
		/// This event has been obsoleted.
		/// </summary>
		[ Browsable( false ), EditorBrowsable( EditorBrowsableState.Never ) ]
		public new event KeyPressEventHandler KeyPress 
		{
			add
			{
			}

			remove
			{
			}
		}
		#endregion public event KeyPress

		#region public event KeyDown
		/// <summary>
		/// This event has been obsoleted.
		/// </summary>
		[ Browsable( false ), EditorBrowsable( EditorBrowsableState.Never ) ]
		public new event KeyEventHandler KeyDown 
		{
			add
			{
			}

			remove
			{
			}
		}
		#endregion public event KeyDown

		#region public event KeyUp
		/// <summary>
		/// This event has been obsoleted.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Never ), Browsable( false ) ]
		public new event KeyEventHandler KeyUp 
		{
			add
			{
			}

			remove
			{
			}
		}
		#endregion public event KeyUp

		#endregion Obsoleted Events

		#region public event ItemSelected
		/// <summary>
		/// Event is fired when a UltraListBarItem is selected.
		/// </summary>
		/// <param name="sender">Control sender of the event</param>
		/// <param name="e">Event parameters</param>
		public event ItemEventHandler ItemSelected;

		/// <summary>
		/// Called when an item is selected.
		/// </summary>
		/// <param name="e">Event parameters</param>
		protected virtual void OnItemSelected( Infragistics.Win.UltraWinListBar.ItemEventArgs e )
		{
			if( this.ItemSelected != null )
				this.ItemSelected(this, e) ;
		}

		internal void NotifyItemSelected( Item item )
		{
			if ( item != null )
				this.OnItemSelected( new ItemEventArgs( item ) );
		}

		#endregion public event ItemSelected
        #region public event BeforeDefaultContextMenuClicked
		/// <summary>
		/// Event is fired before a default context menu cilck event is perorfmed and allows monitoring/canceling of the event.
		/// </summary>
		/// <param name="sender">Control sender of the event</param>
		/// <param name="e">Event parameters</param>
        public event BeforeDefaultContextMenuClickEventHandler BeforeDefaultContextMenuClicked;

		/// <summary>
		/// Called before a default context menu is clicked.
		/// </summary>
        /// <param name="e">Event parameters</param>
		protected virtual void OnBeforeDefaultContextMenuClicked( Infragistics.Win.UltraWinListBar.BeforeDefaultContextMenuClickArgs e )
		{
            if (this.BeforeDefaultContextMenuClicked != null)
                this.BeforeDefaultContextMenuClicked(this, e);
        }
		#endregion public event BeforeDefaultContextMenuClicked
        #region public event AfterDefaultContextMenuClicked
		/// <summary>
		/// Event is fired after a default context menu cilck event is performed and provides monitoring of the postevent action.
		/// </summary>
		/// <param name="sender">Control sender of the event</param>
		/// <param name="e">Event parameters</param>
        public event AfterDefaultContextMenuClickEventHandler AfterDefaultContextMenuClicked;

		/// <summary>
		/// Called after a default context menu is clicked.
		/// </summary>
        /// <param name="e">Event parameters</param>
		protected virtual void OnAfterDefaultContextMenuClicked( Infragistics.Win.UltraWinListBar.AfterDefaultContextMenuClickArgs e )
		{
            if (this.AfterDefaultContextMenuClicked != null)
                this.AfterDefaultContextMenuClicked(this, e);
        }
		#endregion public event AfterDefaultContextMenuClicked

		#endregion Events

		#region SubObjectPropChangeHandler

		/// <summary>
		/// Handler used to receive property change notifications from sub objects.
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if ( null == this.subObjectPropChangeHandler )
					this.subObjectPropChangeHandler = new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );

				return this.subObjectPropChangeHandler;
			}
		}

		#endregion SubObjectPropChangeHandler

		#region Constructor & Destructor

		/// <summary>
		/// Initializes a new instance of the <see cref="UltraListBar"/> class.
		/// </summary>
		public UltraListBar() : base()
		{
			this.license = LicenseManager.Validate(typeof(UltraListBar), this) as UltraLicense;

			this.InitializeComponent(); 

			// get the ui element early
			//
			this.listBarUIElement = new UltraListBarUIElement(this);

			// Tab stops in the list bar are not supported, so turn them off.
			//
			base.TabStop = false;

			// The control paints itself fully in WM_PAINT and repaints on resize; it is never
			// selectable, matching TabStop always being false.
			this.SetStyle( ControlStyles.AllPaintingInWmPaint, true );
			this.SetStyle( ControlStyles.UserPaint, true );
			this.SetStyle( ControlStyles.ResizeRedraw, true );
			this.SetStyle( ControlStyles.Selectable, false );
			this.SetStyle( ControlStyles.DoubleBuffer, false );
			this.SetStyle( ControlStyles.StandardClick, true );
			this.SetStyle( ControlStyles.StandardDoubleClick, true );
        
			this.InitializeLayout();
		}

		private void InitializeComponent()
		{
		}

		#endregion Constructor & Destructor

		#region Overrides

		ImageList IImageListProvider.ImageList
		{
			get
			{
				// The interface reports the small list only when it holds images; otherwise it
				// falls back to the large list, which may itself be null.
				if ( this.smallImageList != null && this.smallImageList.Images.Count > 0 )
					return this.smallImageList;

				return this.largeImageList;
			}
		}

		/// <summary>
		/// Called by the .NET framework when the display environment for the application changes.
		/// </summary>
		/// <param name="disposing">true if called by Dispose(), false if called by the class finalizer.</param>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				// Edit mode is left before the text box and UI element are torn down, so any
				// pending text is committed while its target still exists.
				this.ExitEditMode();

				if (this.listBarUIElement != null)
				{
					this.listBarUIElement.Dispose();
					this.listBarUIElement = null;
				}

				// Release our resources
				ReleaseResources();

				if ( null != this.license )
				{
					this.license.Dispose();
					this.license = null;
				}

				if ( this.appearanceHolder != null )
				{
					this.appearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.appearanceHolder.Reset();
					this.appearanceHolder = null;
				}

				if (this.itemAppearanceHolder != null)
				{
					this.itemAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.itemAppearanceHolder.Reset();
					this.itemAppearanceHolder = null;
				}

				if (this.headerAppearanceHolder != null)
				{
					this.headerAppearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					this.headerAppearanceHolder.Reset();
					this.headerAppearanceHolder = null;
				}

				// The handlers are detached before disposal so a late Leave during teardown does
				// not call ExitEditMode on a disposed box.
				if ( textBox != null )
				{
					this.textBox.KeyDown -= new KeyEventHandler( this.OnTextBoxKeyDown );
					this.textBox.Leave -= new EventHandler( this.OnTextBoxLeave );
					this.Controls.Remove( textBox );
					this.textBox.Dispose();
					this.textBox = null;
				}
			}
			
			base.Dispose( disposing );
		}
    
		/// <summary>
		/// Release any resources we've allocated
		/// </summary>
		private void ReleaseResources()
		{
			if( this.defaultImageLarge != null )
			{
				this.defaultImageLarge.Dispose();
				this.defaultImageLarge = null ;
			}

			if( this.defaultImageSmall != null )
			{
				this.defaultImageSmall.Dispose() ;
				this.defaultImageSmall = null ;
			}
		}

		#endregion Overrides

		#region IImageProviders implementation
        
		#region DefaultImageLarge
		internal Image DefaultImageLarge
		{
			get
			{
				// The large default image is built once and cached until ReleaseResources; it
				// comes from DefaultIcon or, when that is null, the embedded Default.ico at 32x32.
				if ( defaultImageLarge == null )
				{
					if ( this.defaultIcon == null )
					{
						System.IO.Stream baseIconStream = this.GetType().Module.Assembly.GetManifestResourceStream( this.GetType(), "Default.ico" );
						
						if ( null != baseIconStream )
						{
							// Open icon
							Icon defaultBaseIcon = new Icon(baseIconStream, 32, 32 );

							if ( null != defaultBaseIcon )
							{
								defaultImageLarge = defaultBaseIcon.ToBitmap();
								defaultBaseIcon.Dispose();
							}
						}
					}
					else
					{
						// DefaultIcon is converted as is, not resized to 32x32 like the embedded
						// icon.
						this.defaultImageLarge = this.defaultIcon.ToBitmap();
					}
				}

				return this.defaultImageLarge;
			}
		}
		#endregion DefaultImageLarge

		#region DefaultImageSmall
		internal Image DefaultImageSmall
		{
			get
			{
				// The small default image is cached like the large one, but DefaultIcon is first
				// resized to 16x16.
				if ( defaultImageSmall == null )
				{
					Icon baseIcon = null;

					if ( this.defaultIcon == null )
					{
						System.IO.Stream baseIconStream = this.GetType().Module.Assembly.GetManifestResourceStream( this.GetType(), "Default.ico" );
						
						if ( null != baseIconStream )
						{
							// Open icon
							baseIcon = new Icon(baseIconStream, 16, 16 );
						}
					}
					else
					{
						// Open icon
						baseIcon = new Icon( this.defaultIcon, 16, 16 );
					}

					if ( null != baseIcon )
					{
						this.defaultImageSmall = baseIcon.ToBitmap();
						baseIcon.Dispose();
					}
				}

				return this.defaultImageSmall;
			}
		}
		#endregion DefaultImageSmall
        
		#endregion IImageProviders implementation

		#region ResolveControlAppearance
        
		internal void ResolveControlAppearance(ref AppearanceData data, ref AppearancePropFlags flags)
		{
			//Merge in the ListBar Appearance data
			if ( this.HasAppearance )
				this.appearanceHolder.Appearance.MergeData(ref data, ref flags);

			// Explicit appearance settings win: defaults only fill flags still requested and not
			// already set by a merged appearance.
			if ( (flags & AppearancePropFlags.BackColor) != 0  && !data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
			{
				if ( this.FlatMode )
					data.BackColor = SystemColors.ControlLight;
				else
					data.BackColor = SystemColors.ControlDark;

				// Clearing each flag as it is filled lets later resolution steps skip it; the ^=
				// form used elsewhere has the same effect because the bit is known to be set.
				flags &= ~AppearancePropFlags.BackColor;
			}

			// If the background image has not been set on the appearance
			// then use the control's BackgroundImage property.
			//
			if ( ( flags & AppearancePropFlags.ImageBackground ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ImageBackground ) )
			{
				data.ImageBackground = this.BackgroundImage;
				flags ^= AppearancePropFlags.ImageBackground;
			}

			this.ResolveCommonAppearance( ref data, ref flags );
		}

		#endregion ResolveControlAppearance

		#region ResolveHeaderAppearance

		internal void ResolveHeaderAppearance( ref AppearanceData data, ref AppearancePropFlags flags )
		{
			if ( this.HasHeaderAppearance )
				this.headerAppearanceHolder.Appearance.MergeData( ref data, ref flags );

			// Headers don't use a background image.
			flags &= ~AppearancePropFlags.ImageBackground;

			// The header back color default is applied before the control appearance is merged, so
			// the control's back color never reaches headers.
			if ( ( flags & AppearancePropFlags.BackColor ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
			{
				data.BackColor = SystemColors.Control;
				flags &= ~AppearancePropFlags.BackColor;
			}

			// The control appearance is merged after the header defaults, so it only supplies
			// properties other than back color and background image.
			if ( this.HasAppearance )
				this.appearanceHolder.Appearance.MergeData( ref data, ref flags );

			this.ResolveCommonAppearance( ref data, ref flags );
		}

		#endregion ResolveHeaderAppearance

		#region ResolveItemAppearance

		internal void ResolveItemAppearance( ref AppearanceData data, ref AppearancePropFlags flags )
		{
			// Item appearance is merged before the control appearance, so item settings take
			// precedence over control-wide ones.
			if ( this.HasItemAppearance )
				this.itemAppearanceHolder.Appearance.MergeData( ref data, ref flags );

			if ( this.HasAppearance )
				this.appearanceHolder.Appearance.MergeData( ref data, ref flags );

			if ( ( flags & AppearancePropFlags.BackColor ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
			{
				data.BackColor = SystemColors.ControlDark;
				flags &= ~AppearancePropFlags.BackColor;
			}

			if ( ( flags & AppearancePropFlags.ForeColorDisabled ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ForeColorDisabled ) )
			{
				data.ForeColorDisabled = SystemColors.ControlLight;
				flags &= ~AppearancePropFlags.ForeColorDisabled;
			}

			if ( ( flags & AppearancePropFlags.TextHAlign ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) )
			{
				// This reads SelectedGroup without a null check, so it relies on at least one
				// group existing, which OnCreateControl ensures.
				if ( this.SelectedGroup.Style == Style.SmallIcons )
					data.TextHAlign = HAlign.Left;
				else
					data.TextHAlign = HAlign.Center;

				flags ^= AppearancePropFlags.TextHAlign;
			}

			if ( ( flags & AppearancePropFlags.TextTrimming ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.TextTrimming ) )
			{
				data.TextTrimming = TextTrimming.Word;
				flags &= ~AppearancePropFlags.TextTrimming;
			}

			this.ResolveCommonAppearance( ref data, ref flags );
		}

		#endregion ResolveItemAppearance

		#region ResolveCommonAppearance

		internal void ResolveCommonAppearance( ref AppearanceData data, ref AppearancePropFlags flags )
		{
			// Returning on zero flags avoids reading the control Font when every requested
			// property is already resolved.
			if ( flags == 0 )
				return;

			if ( ( flags & AppearancePropFlags.ForeColor ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
			{
				data.ForeColor = SystemColors.ControlText;
				flags &= ~AppearancePropFlags.ForeColor;
			}

			if ( ( flags & AppearancePropFlags.ImageHAlign ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ImageHAlign ) )
			{
				data.ImageHAlign = HAlign.Left;
				flags ^= AppearancePropFlags.ImageHAlign;
			}

			if ( ( flags & AppearancePropFlags.ImageVAlign ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ImageVAlign ) )
			{
				data.ImageVAlign = VAlign.Middle;
				flags ^= AppearancePropFlags.ImageVAlign;
			}

			if ( ( flags & AppearancePropFlags.TextHAlign ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) )
			{
				data.TextHAlign = HAlign.Center;
				flags ^= AppearancePropFlags.TextHAlign;
			}

			if ( ( flags & AppearancePropFlags.TextVAlign ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) )
			{
				data.TextVAlign = VAlign.Middle;
				flags ^= AppearancePropFlags.TextVAlign;
			}

			if ( ( flags & AppearancePropFlags.ImageBackgroundAlpha ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ImageBackgroundAlpha ) )
			{
				data.ImageBackgroundAlpha = Alpha.Opaque;
				flags ^= AppearancePropFlags.ImageBackgroundAlpha;
			}

			if ( ( flags & AppearancePropFlags.ImageBackgroundStyle ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.ImageBackgroundStyle ) )
			{
				data.ImageBackgroundStyle = ImageBackgroundStyle.Stretched;
				flags ^= AppearancePropFlags.ImageBackgroundStyle;
			}

			// Fall back to the control's font.
			//
			if ( ( flags & AppearancePropFlags.FontName ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.FontName ) )
			{
				data.FontData.Name = this.Font.Name;
				flags &= ~AppearancePropFlags.FontName;
			}

			if ( ( flags & AppearancePropFlags.FontSize ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.FontSize ) )
			{
				data.FontData.SizeInPoints = this.Font.SizeInPoints;
				flags &= ~AppearancePropFlags.FontSize;
			}

			if ( ( flags & AppearancePropFlags.FontBold ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.FontBold ) )
			{
				data.FontData.Bold = this.Font.Bold ? DefaultableBoolean.True : DefaultableBoolean.False;
				flags &= ~AppearancePropFlags.FontBold;
			}

			if ( ( flags & AppearancePropFlags.FontItalic ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.FontItalic ) )
			{
				data.FontData.Italic = this.Font.Italic ? DefaultableBoolean.True : DefaultableBoolean.False;
				flags &= ~AppearancePropFlags.FontItalic;
			}

			if ( ( flags & AppearancePropFlags.FontUnderline ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.FontUnderline ) )
			{
				data.FontData.Underline = this.Font.Underline ? DefaultableBoolean.True : DefaultableBoolean.False;
				flags &= ~AppearancePropFlags.FontUnderline;
			}

			if ( ( flags & AppearancePropFlags.FontStrikeout ) != 0 && !data.HasPropertyBeenSet( AppearancePropFlags.FontStrikeout ) )
			{
				data.FontData.Strikeout = this.Font.Strikeout ? DefaultableBoolean.True : DefaultableBoolean.False;
				flags &= ~AppearancePropFlags.FontStrikeout;
			}
		}

		#endregion ResolveCommonAppearance

		#region OnPropertyChanged

		/// <summary>
		/// Called when a property has changed.
		/// </summary>
		/// <param name="e">Event parameters</param>
		protected override void OnPropertyChanged( Infragistics.Win.PropertyChangedEventArgs e )
		{
			base.OnPropertyChanged( e );

			// Before the handle exists there is no layout to invalidate, so the UI element is left
			// alone.
			if ( this.Created )
				this.listBarUIElement.DirtyChildElements( true );
		}

		#endregion OnPropertyChanged

		#region Appearance Helpers
        
		#region SubObjectPropChanged
		/// <summary>
		/// Called when a sub object property changed notifications is recevied.
		/// </summary>
		/// <param name="propChangeInfo">Notification object.</param>
		protected void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{ 
            // Notifications before creation are ignored; sources not owned by this control are
            // also dropped.
            if (!this.Created)
                return;

			PropertyIds propId;

			if ( object.ReferenceEquals( propChangeInfo.Source, this.groups ) )
				propId = PropertyIds.Groups;
			else if ( object.ReferenceEquals( propChangeInfo.Source, this.appearances ) )
				propId = PropertyIds.Appearances;
			else if ( this.HasAppearance && object.ReferenceEquals( propChangeInfo.Source, this.appearanceHolder.RootAppearance ) )
				propId = PropertyIds.Appearance;
			else if ( this.HasHeaderAppearance && object.ReferenceEquals( headerAppearanceHolder.RootAppearance, 
				propChangeInfo.Source ) )
				propId = PropertyIds.HeaderAppearance;
			else if ( this.HasItemAppearance && object.ReferenceEquals( propChangeInfo.Source, this.itemAppearanceHolder.RootAppearance ) )
				propId = PropertyIds.ItemAppearance;
            else
                return;

			NotifyPropChange( propId, propChangeInfo );
		}
		#endregion SubObjectPropChanged

		#endregion Appearance Helpers

		/// <summary>
		/// Used to get the associated UltraListBarUIElement (read-only).
		/// </summary>
		protected override ControlUIElementBase ControlUIElement
		{
			get { return this.listBarUIElement; }
		}

        #region UIElement

		/// <summary>
		/// Get the associated UIElement (read-only).
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public UltraListBarUIElement UIElement
		{
			get
			{ 
				return this.listBarUIElement; 
			}
		}
		#endregion UIElement

		#region Public Properties

		/// <remarks>
		/// <p class="note"><b>NOTE</b> Hide<i>Text</i>from the Properties window.</p>
		/// </remarks>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ), Browsable( false ), EditorBrowsable( EditorBrowsableState.Never )]
		public override string Text
		{
			get
			{
				return base.Text;
			}
			set
			{
				base.Text = value;
			}
		}

		/// <summary>
		/// Determines whether the control is a tab stop (read-only).
		/// </summary>
		/// <remarks>
		/// <p class="note"><b>Note: </b>Setting the TabStop of the control will throw an exception.</p>
		/// </remarks>
		[EditorBrowsable( EditorBrowsableState.Never ), DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ), Browsable( false )]
		public new bool TabStop
		{
			get
			{
				return false;
			}

			set
			{
                throw new NotSupportedException( LocalizedStrings.GetString("LE_NotSupportedException_5") );
			}
		}

		/// <summary>
		/// Gets/sets the tab order of this control in the parent container (read-only).
		/// </summary>
		/// <remarks>
		/// <p class="body">The TabIndex property specifies this control's place in the tab order of the form it is in. If you write applications that tab between controls on a form, you should set this property to the logical tab order for your controls.</p>
		/// <p class="note"><b>Note: </b>Setting the TabIndex of the control will throw an exception.</p>
		/// </remarks>
		[EditorBrowsable( EditorBrowsableState.Never ), Browsable( false ),
		DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public new int TabIndex
		{
			get
			{
				return -1;
			}

			set
			{
                throw new NotSupportedException( LocalizedStrings.GetString("LE_NotSupportedException_6") );
			}
		}

		/// <summary>
		/// Used to get or set the background color
		/// </summary>
		/// <remarks>
		/// <p class="note"><b>NOTE</b> Hide<i>BackColor</i>from the Properties window.</p>
		/// </remarks>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ), Browsable( false ), EditorBrowsable( EditorBrowsableState.Never )]
		public override Color BackColor
		{
			get
			{
				return base.BackColor;
			}
			set
			{
				base.BackColor = value;
			}
		}
		
		/// <summary>
		/// Used to get or set the foreground color
		/// </summary>
		/// <remarks>
		/// <p class="note"><b>NOTE</b> Hide<i>ForeColor</i>from the Properties window.</p>
		/// </remarks>
		[EditorBrowsable( EditorBrowsableState.Never ), DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ), Browsable( false )]
		public override Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				base.ForeColor = value;
			}
		}

		#region Groups

		/// <summary>
		/// Gets or sets a collection of UltraListBarGroup(s).
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// Provides access to the UltraListBarGroup(s) stored in this collection.
		/// </p>
		/// </remarks>
		[ LocalizedDescription("LD_UltraListBar_P_Groups"),
		DesignerSerializationVisibility( DesignerSerializationVisibility.Content ),
		LocalizedCategory("LC_Data")]
		public GroupsCollection Groups
		{
			get
			{
				if ( null == this.groups )
				{
					this.groups = new GroupsCollection( this );
					this.groups.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.groups; 
			}

			set
			{
				if ( this.groups != value )
				{
                    GroupsCollection newGroupCol = null;

					// A collection owned by another list bar is cloned through serialization so
					// its groups are not shared between two controls; if cloning throws, the
					// original instance is used as is.
					if ( null != value.Control && value.Control != this )
					{
						// For groups collection we first need to clone the groups and disassociate
						// them from any other UltraListBar instances.
						//
                        try
                        {
                            newGroupCol = DisposableObject.CloneSerializableObject( value, new Infragistics.Win.UltraWinListBar.Serialization.Binder() ) as GroupsCollection;
                        }
                        catch 
                        { 
                            newGroupCol = value; 
                        }
                    }
					else
					{
						newGroupCol = value;
					}

					// Remove hook up prop change notifications.
					//
					if ( null != this.groups )
						this.groups.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

					// Assign the colleciton
					//
					this.groups = newGroupCol;

					// Hook up prop change notifications.
					//
					if ( null != this.groups )
					{
						this.groups.SubObjectPropChanged += this.SubObjectPropChangeHandler;
						// SetOwner rebinds the assigned collection to this control, including
						// the case where it was cloned or had no owner.
						this.groups.SetOwner( this );
					}

					NotifyPropChange( PropertyIds.Groups );
				}
			}
		}

		/// <summary>
		/// Returns if the Groups property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Never) ]
		protected bool ShouldSerializeGroups()
		{
			// A single group is the one EnsureDefaultGroup would create anyway, so it is persisted
			// only if it carries state of its own.
			if ( this.Groups.Count > 1 )
				return true;

			if ( this.Groups.Count == 1 && this.groups[0].HasSerializableState() )
				return true;
			
			return false;
		}

		/// <summary>
		/// Used to serialize/deserialize UltraListBar.Groups collection. Why 
		/// do we need this? This is required because visual studio serializer 
		/// does not serialize collection items if they are tearoff items (Items, 
		/// Columns, Groups) which do not know about their parent (ListBar/Appearance 
		/// Style Sheet etc...). Items can't be instantiated without being added
		/// to a collection as well.
		/// </summary>
		[ Obsolete("This property is no longer used for design time serialization", false)]
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable( EditorBrowsableState.Never)]
		public GroupsCollection GroupsStreamer
		{
			get
			{
				try
				{
					// A clone is handed out so the serializer never holds the live collection; on
					// failure the live one is returned.
					return DisposableObject.CloneSerializableObject( this.Groups, new Infragistics.Win.UltraWinListBar.Serialization.Binder() ) as GroupsCollection;
				}
                catch ( Exception )
				{
					return this.Groups;
				}
			}

			set
			{
				try
				{
					// For groups collection we first need to clone the groups and disassociate
					// them from any other UltraListBar instances.
					//
					this.Groups = DisposableObject.CloneSerializableObject( value, new Infragistics.Win.UltraWinListBar.Serialization.Binder() ) as GroupsCollection;
				}
				catch ( Exception )
				{
					this.Groups = value;
				}
			}
		}

		/// <summary>
		/// Returns if the GroupsStreamer property should be serialized.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Never )]
		protected bool ShouldSerializeGroupsStreamer()
		{
			return false;
		}

		/// <summary>
		/// Resets the Groups property to its default value.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public void ResetGroups()
		{
			if ( null != this.groups )
			{
				this.groups.Clear();
				this.NotifyPropChange( PropertyIds.Groups );
			}
		}

		#endregion Groups

		#region Appearances

		/// <summary>
		/// Used to access UltraListBar's AppearancesCollection instance.
		/// </summary>
		[ LocalizedDescription("LD_UltraListBar_P_Appearances"),
        DesignerSerializationVisibility( DesignerSerializationVisibility.Content),
		LocalizedCategory("LC_Appearance")]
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

		/// <summary>
		/// Returns if the Appearances property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Never) ]
		protected bool ShouldSerializeAppearances()
		{
			return ( this.appearances != null && this.appearances.Count > 0 );
		}

		/// <summary>
		/// Resets the ListBar.Appearances property to its default value.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public void ResetAppearances()
		{
			if ( null == this.appearances )
				return;
			
			this.appearances.Clear();                    
			this.NotifyPropChange( PropertyIds.Appearances );            
		}

		#endregion Appearances
        
		/// <summary>
		/// Called after the inherited controls have been setup.
		/// </summary>
		protected override void OnCreateControl()
		{
			base.OnCreateControl();

			// Ensure we have groups before we're painted.
			//
			this.EnsureDefaultGroup();

			this.RefreshSelection();
		}

		/// <summary>
		/// Ensures the list bar has at least one group.
		/// </summary>
		internal void EnsureDefaultGroup()
		{
			//If we don't have any UltraListBarGroup(s), fix it by adding one.
			//
			if ( this.Groups.Count < 1 )
				this.Groups.Add();
		}

		/// <summary>
		/// Used to access UltraListBarGroup currently selected.
		/// </summary>
		[BrowsableAttribute(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Group SelectedGroup
		{
			get
			{
				// if selected group is null, and there are groups, select the first group
				//
				if ( this.selectedGroup == null && this.Groups.Count > 0 )
					return this.groups[0];

				return this.selectedGroup;
			}
		}

		#region SetSelectedGroup

		/// <summary>
		/// Allows you to select a group.
		/// </summary>
		/// <param name="selGroup">Group to select</param>
		internal void SetSelectedGroup( Group selGroup )
		{
			//If the UltraListBarGroup passed in is not null, then make sure it is a valid
			//group - i.e. part of our collection.  If not, throw an exception.
			if ( null != selGroup && selGroup.Control != this )
				throw new ArgumentException( LocalizedStrings.GetString("LE_ArgumentException_7") );

			//If the new selected group is equal to the current selected group, just return
			if ( this.selectedGroup == selGroup )
				return;

			//If the currect group is not null, repiant it to clear highlighting.
			if ( this.selectedGroup != null )
				this.selectedGroup.UIElement.DirtyChildElements();                

			//Assign the new selected group.
			this.selectedGroup = selGroup;
                
			//Repaint the control
			this.RefreshSelection();
		}

		#endregion SetSelectedGroup

		#region Orientation

		/// <summary>
		/// Gets or sets the orientation of the UltraListBar.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// The following shows several sample styles for the UltraListBar(s).  
		/// In each sample, both orientations are shown, Vertical (left column) 
		/// and Horizontal (right column).
		/// </p>
		/// </remarks>
		[ LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_UltraListBar_P_Orientation") ]
		public Orientation Orientation
		{
			get
			{ 
				return this.orientation; 
			}

			set
			{
				if ( value != this.orientation )
				{
					// Check the enumeration values
					if ( !Enum.IsDefined( typeof( Orientation ), value ) )
						throw new ArgumentException();

					// Set the new orientation
					this.orientation = value;
							
					// Dirty the toplevel elements
					this.listBarUIElement.DirtyChildElements();

					// Fire a PropChange notification, and the listbar can handle its UI state effectively
					this.NotifyPropChange( PropertyIds.Orientation );
				}
				
			}
		}

		#endregion Orientation
        #region GroupHeadersVisible

		/// <summary>
		/// Indicates whether to show the header of a group (read/write).  
		/// Default is true.
		/// </summary>
		[ Category("Appearance"), Description("Returns/sets whether or not the control displays group headers.") ]
		public bool GroupHeadersVisible
		{
			get
			{
				return this.showHeaderView; 
			}

			set
			{
				if ( value != this.showHeaderView )
				{
					this.showHeaderView = value;
							
					// Dirty the toplevel elements
					this.listBarUIElement.DirtyChildElements();

					// Fire a PropChange notification, and the listbar can handle its UI state effectively
					this.NotifyPropChange( PropertyIds.GroupHeadersVisible );
				}
				
			}

		}
		#endregion GroupHeadersVisible
        
		#region ShouldSerialize and Reset for Orientation and GroupHeadersVisible

		/// <summary>
		/// Used by code dom serializer to decide whether Orientation property should
		/// be persisted in InitializeComponent.
		/// </summary>
		/// <returns>True if property should be persisted.</returns>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public bool ShouldSerializeOrientation()
		{
			return this.orientation != Orientation.Vertical;
		}

		/// <summary>
		/// Used by code dom serializer to decide whether GroupHeadersVisible property should
		/// be persisted in InitializeComponent.
		/// </summary>
		/// <returns>True if property should be persisted.</returns>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public bool ShouldSerializeGroupHeadersVisible()
		{
			return this.showHeaderView != true;
		}

        /// <summary>
		/// Resets the Orientation property to the default value. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetOrientation()
		{
			if ( this.orientation != Orientation.Vertical)
			{
				this.orientation = Orientation.Vertical;
				this.NotifyPropChange( PropertyIds.Orientation );
			}
		}

		/// <summary>
		/// Resets the GroupHeadersVisible property to the default value. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetGroupHeadersVisible()
		{
			if ( this.showHeaderView != true )
			{
				this.showHeaderView = true;
				this.NotifyPropChange( PropertyIds.GroupHeadersVisible );
			}
		}

		#endregion ShouldSerialize and Reset for Orientation and GroupHeadersVisible

		#region ShowContextMenus property
		/// <summary>
		/// Indicates whether to display context menus.
		/// <b>Default: </b>true
		/// </summary>
        [Infragistics.Shared.LocalizedDescription("LD_UltraListBar_P_ShowContextMenus")]
        [Infragistics.Shared.LocalizedCategory("LC_Behavior")]
		public bool ShowContextMenus
		{
			get
			{
				// At run time an assigned ContextMenu replaces the built-in menus, so this reports
				// false regardless of the stored value; the stored value is still what is
				// serialized.
				if ( !this.DesignMode && null != this.ContextMenu )
					return false;

				return this.showContextMenus;
			}
			set
			{
				if ( showContextMenus != value )
				{
					showContextMenus = value;
					this.NotifyPropChange( PropertyIds.ShowContextMenus );
				}
			}
		}

        /// <summary>
		/// Returns if the ShowContextMenus property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeShowContextMenus()
		{
			return showContextMenus != true;
		}

		/// <summary>
		/// Resets the ShowContextMenus property to the default value. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetShowContextMenus()
		{
			if ( showContextMenus != true )
			{
				showContextMenus = true;
				this.NotifyPropChange( PropertyIds.ShowContextMenus );
			}
		}

		#endregion

		#endregion Public Properties

		#region UltraListBarUIElement draw support
        
		protected override void OnResize(EventArgs e)
		{
            // Recalculate the sizes of visible elements.
            //
			base.OnResize( e );

			// Make sure the resize of the control resizes and therefore newly calculates
			// the bar sizes.
			//
			this.listBarUIElement.Rect = this.ClientRectangle;
		}

		/// <summary>
		/// Repaints the current selected UltraListBarGroup.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// This method should be called whenever the currently selected 
		/// UltraListBarGroup has changed.  It will repaint the control to reflect
		/// the change.
		/// </p>
		/// </remarks>
		internal void RefreshSelection()
		{
			// Nothing is raised before creation; OnCreateControl calls this again so GroupSelected
			// fires once the control exists.
			if ( !this.Created )
				return;

			this.listBarUIElement.DirtyChildElements();
			//Notify the listbar and the designer that the group selection has changed
			this.OnGroupSelected( new GroupEventArgs( this.SelectedGroup ) );
		}

		#endregion UltraListBarUIElement draw support

		#region SmallImageList

		/// <summary>
		/// Gets or sets the source of image data for UltraListBarItem instances.
		/// </summary>
		/// <remarks>
		/// <p class="body">Assigning an image list here will only let you access that images in that 
		/// list from the UltraListBarItem instances and will never access the one assigned to the 
		/// list bar instance itself. This allows you to provide a different smaller collection of images 
		/// in each item while maintaining, in a different image list, all the images for the list bar 
		/// (in any case, neither list will contain all the images, since we have the button glyph above 
		/// the images).</p>
		/// </remarks>
		[ LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_UltraListBar_P_SmallImageList") ]
		public System.Windows.Forms.ImageList SmallImageList
		{
            get
            {
                return this.smallImageList;
            }
            set
            {
                if ( value != this.smallImageList )
                {
                    this.smallImageList = value;

                    if (this.Created && this.listBarUIElement != null)
                        this.listBarUIElement.DirtyChildElements(true);

                    this.NotifyPropChange( PropertyIds.SmallImageList );
                }
            }
        }

		#region ShouldSerializeSmallImageList

		/// <summary>
		/// Returns if the SmallImageList property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeSmallImageList()
		{
			return ( null != this.smallImageList );
		}

		#endregion ShouldSerializeSmallImageList
        
		#region ResetSmallImageList

		/// <summary>
		/// Resets the SmallImageList property to the default 'ImageList'. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetSmallImageList()
		{
			if ( null != this.smallImageList )
			{
				this.smallImageList = null;
				this.NotifyPropChange( PropertyIds.SmallImageList );
			}
		}			

		#endregion ResetSmallImageList

		#endregion SmallImageList

		#region LargeImageList

		/// <summary>
		/// Gets or sets the image list assigned to the list bar for large UltraListBarItem instances.
		/// </summary>
		/// <remarks>
		/// <p class="body">Assigning an image list here will only let you access that images in that 
		/// list from the UltraListBarItem instances and will never access the one assigned to the 
		/// list bar instance itself. This allows you to provide a different smaller collection of images 
		/// in each item while maintaining, in a different image list, all the images for the list bar 
		/// (in any case, neither list will contain all the images, since we have the button glyph above 
		/// the images).</p>
		/// </remarks>
		[ LocalizedDescription("LD_UltraListBar_P_LargeImageList"),
		DesignerSerializationVisibility( DesignerSerializationVisibility.Visible ),
		LocalizedCategory("LC_Appearance")]
		public ImageList LargeImageList
		{
			get	
			{ 
				return this.largeImageList; 
			}

			set
			{
				if ( value != this.largeImageList )
				{
					this.largeImageList = value;

					if ( this.Created && this.listBarUIElement != null )
						this.listBarUIElement.DirtyChildElements(true);

					// notify the designer
					this.NotifyPropChange( PropertyIds.LargeImageList );
				}
			}
		}

		#region ShouldSerializeLargeImageList
		
		/// <summary>
		/// Returns if the LargeImageList property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeLargeImageList()
		{
			return ( null != this.largeImageList );
		}

		#endregion ShouldSerializeLargeImageList

		#region ResetLargeImageList

		/// <summary>
		/// Resets the LargeImageList property to the default 'ImageList'. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetLargeImageList()
		{
			if ( null != this.largeImageList )
			{
				this.largeImageList = null;
				this.NotifyPropChange( PropertyIds.LargeImageList );
			}

		}

		#endregion ResetLargeImageList

		#endregion LargeImageList

		#region UltraPopMenus

		#region GetGroupContextMenu

		/// <summary>
		/// If no context menu associated with the groups, creates one with 
		/// group menu items and then returns it.
		/// </summary>
		/// <returns>UltraListBar's default context menu.</returns>
		internal ContextMenu GetGroupContextMenu()
		{
			if( this.listBarContextMenu == null )
			{
				this.listBarContextMenu = new ContextMenu();
				
				this.listBarContextMenu.Popup += new EventHandler(this.listBarContextMenu_OnPopup);

				this.listBarContextMenu.MenuItems.Add( new MenuItem( LocalizedStrings.GetString("GroupContextMenuAddGroup"), 
					new EventHandler(this.AddGroup) ) );
				this.removeGroupMenuItem = new MenuItem( LocalizedStrings.GetString("GroupContextMenuRemoveGroup"), 
					new EventHandler(this.RemoveGroup) );
				this.listBarContextMenu.MenuItems.Add( this.removeGroupMenuItem );

				this.listBarContextMenu.MenuItems.Add( new MenuItem("-") );
				this.listBarContextMenu.MenuItems.Add( new MenuItem( LocalizedStrings.GetString("GroupContextMenuAddItem"), 
					new EventHandler(this.AddItem) ) );

				this.listBarContextMenu.MenuItems.Add( new MenuItem("-") );
				this.toggleGroupViewMenuItem = 
					new MenuItem( LocalizedStrings.GetString("GroupContextMenuLargeIcons"), new EventHandler(this.ToggleGroupView));
				this.listBarContextMenu.MenuItems.Add( toggleGroupViewMenuItem );
			}
			return this.listBarContextMenu;
		}

		private void listBarContextMenu_OnPopup( object sender, EventArgs e )
		{
			// If we only have one group don't allow them to remove the group.
			// 
			this.removeGroupMenuItem.Enabled = null != this.SelectedGroup && this.Groups.Count > 1;
			// This assumes a selected group exists, which holds once the control has been created.
			this.toggleGroupViewMenuItem.Checked = this.SelectedGroup.Style == Style.LargeIcons;
		}
		#endregion GetGroupContextMenu

		#region AddGroup
		private void AddGroup( object sender, EventArgs e )
		{
			// A true result means a handler cancelled the action, so nothing is changed and no
			// after event fires.
			if ( this.InvokeBeforeDefaultContextMenuClicked( null, ContextMenuAction.AddGroup ) == true )
				return;
			
			Group group = this.Groups.Add();

			this.InvokeAfterDefaultContextMenuClicked( group, ContextMenuAction.AddGroup );
		}
		#endregion AddGroup

		#region RemoveGroup
		private void RemoveGroup( object sender, EventArgs e )
		{
			if ( this.InvokeBeforeDefaultContextMenuClicked( this.SelectedGroup, ContextMenuAction.RemoveGroup ) == true )
				return;

            // The group is read before the dialog so the message names the group that will be
            // removed.
            string msg = LocalizedStrings.GetFormatted("RemoveGroupDialogMessage", new object[] { this.SelectedGroup.Text });
			if ( DialogResult.Yes != System.Windows.Forms.MessageBox.Show(
				msg, LocalizedStrings.GetString("RemoveGroupDialogTitle"),
				MessageBoxButtons.YesNo, MessageBoxIcon.Information))
                return;

            // remove the group
            // 
            this.Groups.Remove( this.SelectedGroup );

            // make sure there is still a group
            //
            this.EnsureDefaultGroup();

			this.InvokeAfterDefaultContextMenuClicked( null, ContextMenuAction.RemoveGroup );
		}
		#endregion RemoveGroup

		#region AddItem
		private void AddItem( object sender, EventArgs e )
		{
			if ( this.InvokeBeforeDefaultContextMenuClicked( null, ContextMenuAction.AddItem ) == true )
				return;
			
			// Add an item to the current group
			//
			Item	newItem = this.SelectedGroup.Items.Add();

			this.InvokeAfterDefaultContextMenuClicked( newItem, ContextMenuAction.AddItem );
		}
		#endregion AddItem

		#region ToggleGroupView
		private void ToggleGroupView( object sender, EventArgs e )
		{
			// This is a toggle of the current style of the group.
			// 
			if ( this.toggleGroupViewMenuItem.Checked == true )
				this.SelectedGroup.Style = Style.SmallIcons;
			else
				this.SelectedGroup.Style = Style.LargeIcons;

			// Need to dirty the selected group.
			this.SelectedGroup.UIElement.DirtyChildElements();
		}
		#endregion ToggleGroupView

		#region GetItemContextMenu

		/// <summary>
		/// If no context menu associated with the items, creates one and then returns it.
		/// </summary>
		/// <param name="item">Item that requested for default creation of context menu.</param>
		/// <returns>UltraListBar's default Item context menu.</returns>
		internal ContextMenu GetItemContextMenu( Item item )
		{
			// Store the item so we know which one to remove when the menu is 
			// clicked
			this.itemToRemove = item;

			if( this.itemContextMenu == null )
			{
				this.itemContextMenu = new ContextMenu();
				this.itemContextMenu.MenuItems.Add( new MenuItem( LocalizedStrings.GetString("ItemContextMenuRemoveItem"), 
					new EventHandler( this.RemoveItem_Click)) );
			}
			return this.itemContextMenu;
		}

		#region RemoveItem_Click
		private void RemoveItem_Click( object sender, EventArgs e )
		{
			if ( this.InvokeBeforeDefaultContextMenuClicked( this.itemToRemove, ContextMenuAction.RemoveItem ) == true )
				return;

            string msg = LocalizedStrings.GetFormatted("RemoveItemDialogMessage", new object[] { this.itemToRemove.Text });
            if (DialogResult.Yes != System.Windows.Forms.MessageBox.Show(
				msg, LocalizedStrings.GetString("RemoveItemDialogTitle"),
				MessageBoxButtons.YesNo, MessageBoxIcon.Information))
				return;

			// The item is removed from the selected group, so this assumes the clicked item
			// belongs to that group.
			this.SelectedGroup.Items.Remove( this.itemToRemove );

			this.InvokeAfterDefaultContextMenuClicked( null, ContextMenuAction.RemoveItem );
		}
		#endregion RemoveItem_Click

		#endregion GetItemContextMenu

		#endregion UltraPopMenus

		#region Appearance Properties

		#region ItemAppearance

		/// <summary>
		/// Indicates the color characteristics of a item.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// The properties within this object control the colors used to 
		/// render the Caption area of each UltraListBarItem.
		/// </p>
		/// </remarks>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		LocalizedDescription("LD_UltraListBar_P_ItemAppearance"),
		LocalizedCategory("LC_Appearance")]
		public AppearanceBase ItemAppearance
		{
			get
			{
				if ( null == this.itemAppearanceHolder )
				{
					this.itemAppearanceHolder = new AppearanceHolder();
					this.itemAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// The holder's collection is refreshed on every access so it always resolves
				// against this control's Appearances.
				this.itemAppearanceHolder.Collection = this.Appearances;

				return this.itemAppearanceHolder.Appearance;
			}
			set
			{
				// The setter proceeds when no appearance exists yet even if value equals the
				// current default, so the holder is created and notified.
				if ( null == this.itemAppearanceHolder || !this.itemAppearanceHolder.HasAppearance || value != this.itemAppearanceHolder.Appearance )
				{
					if ( null == this.itemAppearanceHolder )
					{
						this.itemAppearanceHolder = new AppearanceHolder();
						this.itemAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					this.itemAppearanceHolder.Collection = this.Appearances;

					this.itemAppearanceHolder.Appearance = value;
 		
					this.NotifyPropChange( PropertyIds.ItemAppearance );
				}
			}

		}

		/// <summary>
		/// Determines if the control has an item appearance.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false) ]
		public bool HasItemAppearance
		{
			get 
			{ 
				return null != this.itemAppearanceHolder && this.itemAppearanceHolder.HasAppearance; 
			}
		}

		/// <summary>
		/// Returns if the ItemAppearance property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeItemAppearance()
		{
			return this.HasItemAppearance && this.itemAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the ItemAppearance property to its default value. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetItemAppearance()
		{
			if ( this.HasItemAppearance )
			{
				this.itemAppearanceHolder.Reset();
				this.NotifyPropChange( PropertyIds.ItemAppearance );
			}
		}

		#endregion ItemAppearance

		#region HeaderAppearance

		/// <summary>
		/// Indicates the color characteristics of a group header.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// The properties within this object control the colors used to 
		/// render the header area of each UltraListBarGroup.
		/// </p>
		/// </remarks>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		LocalizedDescription("LD_UltraListBar_P_HeaderAppearance"),
		LocalizedCategory("LC_Appearance")]
		public AppearanceBase HeaderAppearance
		{
			get
			{
				if ( null == this.headerAppearanceHolder )
				{
					this.headerAppearanceHolder = new AppearanceHolder();
					this.headerAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				this.headerAppearanceHolder.Collection = this.Appearances;

				return this.headerAppearanceHolder.Appearance;
			}
			set
			{
				if ( null == this.headerAppearanceHolder || !this.headerAppearanceHolder.HasAppearance || value != this.headerAppearanceHolder.Appearance )
				{
					if ( null == this.headerAppearanceHolder )
					{
						this.headerAppearanceHolder = new AppearanceHolder();
						this.headerAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					this.headerAppearanceHolder.Collection = this.Appearances;

					this.headerAppearanceHolder.Appearance = value;
 		
					this.NotifyPropChange( PropertyIds.HeaderAppearance );
				}
			}

		}

		/// <summary>
		/// Determines if the control has a header appearance.
		/// </summary>
		[ Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden) ]
		public bool HasHeaderAppearance
		{
			get 
			{ 
				return null != this.headerAppearanceHolder && this.headerAppearanceHolder.HasAppearance; 
			}
		}

		/// <summary>
		/// Returns if the HeaderAppearance property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeHeaderAppearance()
		{
			return this.HasHeaderAppearance && this.headerAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the HeaderAppearance property to its default value. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetHeaderAppearance()
		{
			if ( this.HasHeaderAppearance )
			{
				this.headerAppearanceHolder.Reset();
				this.NotifyPropChange( PropertyIds.HeaderAppearance );
			}
		}

		#endregion HeaderAppearance

		#region Appearance

		/// <summary>
		/// Indicates the overall color characteristics of an object.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// The properties within this object control the overall colors used to 
		/// render the UltraListBar.
		/// </p>
		/// </remarks>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		LocalizedDescription("LD_UltraListBar_P_Appearance"),
		LocalizedCategory("LC_Appearance")]
		public AppearanceBase Appearance
		{
			get
			{
				if ( null == this.appearanceHolder )
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				this.appearanceHolder.Collection = this.Appearances;

				return this.appearanceHolder.Appearance;
			}
			set
			{
				if ( null == this.appearanceHolder || !this.appearanceHolder.HasAppearance || value != this.appearanceHolder.Appearance )
				{
					if ( null == this.appearanceHolder )
					{
						this.appearanceHolder = new AppearanceHolder();
						this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					this.appearanceHolder.Collection = this.Appearances;

					this.appearanceHolder.Appearance = value;
 		
					this.NotifyPropChange( PropertyIds.Appearance );
				}
			}

		}
		
		/// <summary>
		/// Determines if the control has an appearance.
		/// </summary>
		[ Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden) ]
		public bool HasAppearance
		{
			get 
			{ 
				return null != this.appearanceHolder && this.appearanceHolder.HasAppearance; 
			}
		}

		/// <summary>
		/// Returns if the Appearance property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeAppearance()
		{
			return this.HasAppearance && this.appearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the Appearance property to its default value. 
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetAppearance()
		{
			if ( this.HasAppearance )
			{
				this.appearanceHolder.Reset();
				this.NotifyPropChange( PropertyIds.Appearance );
			}
		}

		#endregion Appearance

		#region DefaultIcon
		/// <summary>
		/// Default: null
		/// </summary>
		[DefaultValue(null)]
		[LocalizedDescription("LD_UltraListBar_P_DefaultIcon")]
        [LocalizedCategory("LC_Appearance")]
		public Icon DefaultIcon
		{
			get 
			{
				return this.defaultIcon;
			}

			set
			{
				if ( value != this.defaultIcon )
				{
					this.defaultIcon = value;

					// Release our resources
					ReleaseResources();

					//Redraw the listbar with the new icon
					this.listBarUIElement.DirtyChildElements();

					// Fire a PropChange notification
					this.NotifyPropChange( PropertyIds.DefaultIcon );
				}
			}
		}

		#endregion DefaultIcon

		#endregion Appearance Properties

		#region Inline Editing

		#region TextBox

		/// <summary>
		/// The control's associated text box used in inline editing
		/// </summary>
		private TextBox TextBox
		{
			get
			{
				if ( this.textBox == null )
				{
					this.textBox = new System.Windows.Forms.TextBox( );
                    
					textBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
					textBox.Name = "TextBox";
					textBox.KeyDown += new KeyEventHandler( this.OnTextBoxKeyDown );
					textBox.Leave += new EventHandler( this.OnTextBoxLeave );					

					this.Controls.Add( textBox );
				}
				return this.textBox;
			}
		}
		#endregion TextBox

		#region ShowEditor

		/// <summary>
		/// Setup the TextBox for inline editing
		/// This method prepares the TextBox control to be used for inline editing.
		/// Based on the hit item/group, the TextBox will be prepared with the 
		/// item/group's text, alignment, and font.
		/// </summary>
		/// <param name="group">The group to inline edit. Exactly one of the group or the item must be non-null</param>
		/// <param name="item">The item to inline edit. Exactly one of the group or the item must be non-null</param>
		/// <param name="rect">The coordinates to position the textbox at.</param>
		/// <param name="alignment">The horizontal alignment of the TextBox.</param>
		internal void ShowEditor( Group group, Item item, Rectangle rect, HorizontalAlignment alignment )
		{
			// A prior edit is committed first, so a second ShowEditor call never loses the pending
			// text of the first target.
			this.ExitEditMode();

			if ( group != null )
			{
				this.editGroup = group;
				this.TextBox.Text = group.Text;

				// Ensure that there's always some space if the text is empty
				if ( group.Text == string.Empty || rect.Size.Width < 25 )
				{
					// A minimum width of 25 pixels keeps the editor clickable when the text is
					// empty or the target rectangle is narrower, e.g. a 10x18 rect yields a 25x18
					// box.
					Size size = new Size( 25, rect.Size.Height );
					this.TextBox.Size = size;
				}
				else
				{
					this.TextBox.Size = rect.Size;
				}
			}
			else 
			{
				this.editItem = item;
				this.TextBox.Text = item.Text;

				// Ensure that there's always some space if the text is empty
				if ( item.Text == string.Empty || rect.Size.Width < 25 )
				{
					Size size = new Size( 25, rect.Size.Height );
					this.TextBox.Size = size;
				}
				else
				{
					this.TextBox.Size = rect.Size;
				}
			}
            
			this.TextBox.Location = rect.Location;
			this.TextBox.TextAlign = alignment;

			AppearanceData appData = new AppearanceData();
			// The font properties affecting the text in the TextBox.
			AppearancePropFlags propertyFlags =	AppearancePropFlags.FontName |
				AppearancePropFlags.FontBold |
				AppearancePropFlags.FontItalic |
				AppearancePropFlags.FontUnderline |
				AppearancePropFlags.FontStrikeout |
				AppearancePropFlags.FontSize;

			// Only the font flags are requested, so resolution stops once those are filled and
			// other appearance work is skipped.
			if( group != null )
			{
				group.ResolveHeaderAppearance( ref appData, ref propertyFlags );
			}
			else
			{
				item.ResolveAppearance( ref appData, ref propertyFlags );
			}

			// Determine the new Font
			Font oldFont = this.Font;
			// A null result means no font property differs from the control font, so the control's
			// own Font is reused; a non-null result is a new Font owned by the text box and
			// disposed when edit mode ends.
			Font newFont = appData.CreateFont( this.Font );

			// Indicate whether this is a dummy font or not
			this.dummyFont = ( newFont != null );

			// Ensure that the Font is set to something
			if ( newFont == null )
			{
				newFont = oldFont;
			}

			this.TextBox.Font = newFont;

			this.TextBox.Show();
			// Focus is needed so that leaving the box raises Leave, which commits the edit.
			this.TextBox.Focus();
		}

		private FontStyle GetFontStyle( AppearanceData appData ) 
		{
			FontStyle fontStyle = (FontStyle)0;

			if ( appData.FontData.Bold == DefaultableBoolean.True )
				fontStyle |= FontStyle.Bold;

			if ( appData.FontData.Italic == DefaultableBoolean.True )
				fontStyle |= FontStyle.Italic;

			if ( appData.FontData.Underline == DefaultableBoolean.True )
				fontStyle |= FontStyle.Underline;

			if ( appData.FontData.Strikeout == DefaultableBoolean.True )
				fontStyle |= FontStyle.Strikeout;

			return fontStyle;
		}
		#endregion ShowEditor
        
		#region ExitEditMode

		/// <summary>
		/// Exits the in place editing mode.
		/// </summary>
		public void ExitEditMode( ) 
		{
			this.ExitEditMode( false );
		}

		/// <summary>
		/// Cleanly exits the inline editing mode
		/// </summary>
		/// <param name="cancelChanges">True to revert all changes to the text, false to apply changes</param>
		public void ExitEditMode( bool cancelChanges ) 
		{
			// Only one of editGroup and editItem is set at a time, so the else branch never
			// commits text to both; with neither set this only hides the text box and releases the
			// font.
			if ( this.editGroup != null ) 
			{
				if ( cancelChanges == false ) 
				{
					this.editGroup.Text = this.TextBox.Text;
				}
				this.editGroup = null;
			}
			else if ( this.editItem != null ) 
			{
				if ( cancelChanges == false ) 
				{
					this.editItem.Text = this.TextBox.Text;
				}
				this.editItem = null;
			}

			// Hide the TextBox after everything is done, otherwise the TextBox
			// may steal focus away from the parent.
			this.TextBox.Hide();

			// Only a font created in ShowEditor is disposed here; disposing the control's own Font
			// would break every later draw that uses it.
			if ( this.dummyFont ) 
			{
				this.dummyFont = false;
				// The font is detached from the text box before disposal so the text box never
				// holds a disposed font.
				Font dummy = this.TextBox.Font;
				this.TextBox.Font = Control.DefaultFont;
				dummy.Dispose();
			}
		}

		#endregion ExitEditMode

		#region TextBox Events

		private void OnTextBoxKeyDown( object sender, KeyEventArgs e )
		{
			// Escape discards the typed text; Return commits it; other keys pass to the text box.
			if ( e.KeyCode == Keys.Escape ) 
			{
				this.ExitEditMode( true );
			}
			else if ( e.KeyCode == Keys.Return )
			{
				this.ExitEditMode();
			}
		}

		private void OnTextBoxLeave( object sender, EventArgs e )
		{
			this.ExitEditMode();
		}
		#endregion TextBox Events

		#endregion Inline Editing

		#region DefaultStyle

		/// <summary>
		/// Default: LargeIcons
		/// </summary>
		[ LocalizedDescription("LD_UltraListBar_P_DefaultStyle")]
		[DefaultValue( Style.LargeIcons )]
        [LocalizedCategory("LC_Appearance")]
		public Style DefaultStyle
		{
			get { return this.defaultStyle; }
			set
			{
				if ( value != this.defaultStyle )
				{
					if ( !Enum.IsDefined(typeof(Style), value) )
						throw new ArgumentOutOfRangeException( LocalizedStrings.GetString("LE_ArgumentOutOfRangeException_8") );

					this.defaultStyle = value;

					this.NotifyPropChange( PropertyIds.DefaultStyle );
				}
			}
		}

		#endregion DefaultStyle
    
		#region BorderStyle

		/// <summary>
		/// The border style of the control.
		/// </summary>
		/// <remarks>
		/// <p class="body">This property is used to get/set the border style of the UltraListBar.  Valid values are defined in the <b>UIElementBorderStyle</b> enumeration.</p>
		/// </remarks>
		[ LocalizedDescription("LD_UltraListBar_P_BorderStyle")]
        [LocalizedCategory("LC_Appearance")]
		public UIElementBorderStyle BorderStyle
		{
			get
			{ 
				return this.borderStyle; 
			}

			set
			{
				if ( value != this.borderStyle )
				{
					if ( !Enum.IsDefined( typeof( UIElementBorderStyle ), value ) )
						throw new ArgumentOutOfRangeException( LocalizedStrings.GetString("LE_ArgumentOutOfRangeException_9") );

					this.borderStyle = value;

					// Dirty the toplevel elements
					this.listBarUIElement.DirtyChildElements();

					// Fire a PropChange notification, and the listbar can handle its UI state effectively
					this.NotifyPropChange( PropertyIds.BorderStyle );
				}
				
			}
		}

		internal UIElementButtonStyle ItemButtonStyleResolved
		{
			get
			{
				// Flat mode draws borderless item buttons; otherwise items pop up, then the style
				// is adjusted for the control element.
				UIElementButtonStyle imageButtonStyle = this.FlatMode ? UIElementButtonStyle.FlatBorderless : UIElementButtonStyle.Popup;
				
				return DrawUtility.AdjustedButtonStyle( imageButtonStyle, this.ControlUIElement );
			}
		}

		internal UIElementButtonStyle GroupButtonStyleResolved 
		{
			get 
			{
                return DrawUtility.AdjustedButtonStyle(UIElementButtonStyle.WindowsXPCommandButton, this.ControlUIElement);
			}
		}

		#region ShouldSerializeBorderStyle

		/// <summary>
		/// Returns if the BorderStyle property should be serialized.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public bool ShouldSerializeBorderStyle()
		{
			if ( borderStyle != UIElementBorderStyle.Default )
				return true;
			
			return false;
		}

		#endregion ShouldSerializeBorderStyle
        
		#region ResetBorderStyle

		/// <summary>
		/// Resets the BorderStyle property to its default value
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetBorderStyle()
		{
			if (this.BorderStyle != UIElementBorderStyle.Default)
			{
				// The setter already notifies, so a second BorderStyle notification is raised
				// here.
				this.BorderStyle = UIElementBorderStyle.Default;

				// Fire a PropChange notification
				this.NotifyPropChange( PropertyIds.BorderStyle );
			}
		}

		#endregion ResetBorderStyle
        
		#endregion BorderStyle

		#region Internal Api
                        		
        internal void InitializeLayout()
        {
        }

		#endregion Internal Api

		#region UltraListBarDesigner Support

		#region About

		/// <summary>
		/// This property supports extensions to the UltraListBar.
		/// </summary>
		[DesignOnly(true), DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ), 
		LocalizedCategory("LC_Design"), 
		EditorBrowsable(EditorBrowsableState.Never),
		LocalizedDescription("LD_UltraListBar_P_About"),
		Editor(typeof(Infragistics.Shared.AboutDialogEditor), typeof(UITypeEditor)),
		ParenthesizePropertyName(true)]
		public object About { get { return null; } }

		#endregion About

		#region License

		/// <summary>
		/// Used to get the license associated with this control.
		/// </summary>
		Infragistics.Shared.UltraLicense Infragistics.Shared.IUltraLicensedComponent.License
		{
			get { return this.license; }
		}

		#endregion License

		#region DefaultSize

		/// <summary>
		/// Gets the default size that the UltraListBar uses on the design surface.
		/// </summary>
		/// <remarks>
        /// <p class="body">
		/// The default size of the UltraListBar is 120 pixels wide by 256 pixels high.
		/// </p>
		/// </remarks>
		protected override Size DefaultSize
		{ 
			get
			{
				return new Size(120,256);
			}
		}

		#endregion DefaultSize

		#region BackgroundImage

		/// <remarks>
		/// <p class="note"><b>NOTE</b> Hide<i>BackgroundImage</i>from the Properties window.</p>
		/// </remarks>
		[ EditorBrowsable(EditorBrowsableState.Never), Browsable(false) ]
		public override Image BackgroundImage
		{
			get
			{ 
				return base.BackgroundImage;
			}
			set
			{
				base.BackgroundImage = value;			
			}
		}

		#endregion BackgroundImage

		/// <summary>
		/// Used at design time to determine which elements are active at a specified point.
		/// </summary>
		/// <param name="pt">Point being tested for active area</param>
		/// <returns>True if the point is over an active element.</returns>
		protected override bool IsPointDesignTimeActive( Point pt) 
		{
			UIElement obj = this.ControlUIElement.ElementFromPoint( pt );

			if (null == obj)
				return false;

			GroupHeaderUIElement groupHeaderElem = 
			obj.GetAncestor( typeof( GroupHeaderUIElement ) ) as GroupHeaderUIElement ;

			// Headers and scroll buttons take mouse input at design time so groups can be switched
			// and scrolled in the designer.
			if ( null != groupHeaderElem )
				return true;

			ItemScrollButtonUIElement itemScrollButtonElem = 
			obj.GetAncestor( typeof( ItemScrollButtonUIElement ) ) as ItemScrollButtonUIElement ;

			if ( null != itemScrollButtonElem )
				return true;

			return base.IsPointDesignTimeActive( pt );
		}

		/// <summary>
		/// Returns if the control is in design mode
		/// </summary>
		internal bool IsDesignMode
		{ 
			get { return base.DesignMode; } 
		}

		/// <summary>
		/// Invokes the BeforeDefaultContextMenuClicked event
		/// </summary>
		/// <returns>True to cancel the command, false otherwise.</returns>
		private bool InvokeBeforeDefaultContextMenuClicked( object data, ContextMenuAction action )
		{
			BeforeDefaultContextMenuClickArgs args = new BeforeDefaultContextMenuClickArgs(data, action);
			
			// Handler exceptions are swallowed so a faulty handler cannot break the menu; the
			// Cancel value set before the throw still counts.
			try
			{
				this.OnBeforeDefaultContextMenuClicked( args );
			}
			catch
			{
			}

			return args.Cancel;
		}

		/// <summary>
		/// Invokes the AfterDefaultContextMenuClicked event
		/// </summary>
		private void InvokeAfterDefaultContextMenuClicked( object data, ContextMenuAction action )
		{
			try
			{
				this.OnAfterDefaultContextMenuClicked( new AfterDefaultContextMenuClickArgs(data, action) );
			}
			catch
			{
			}
		}

		#endregion UltraListBarDesigner Support
	}
}

#pragma warning restore 1591
