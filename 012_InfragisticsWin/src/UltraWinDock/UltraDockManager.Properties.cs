namespace Infragistics.Win.UltraWinDock
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using System.IO;
	using System.Runtime.Serialization;
	using System.Runtime.Serialization.Formatters.Soap;
	using Infragistics.Shared;
	using Infragistics.Win;

	public partial class UltraDockManager : UltraComponentControlManagerBase, IUltraLicensedComponent, ISerializable, ISupportInitialize, IDeserializationCallback, IImageListProvider
	{
		#region Properties

		#region DragWindowStyle

		/// <summary>
		/// Returns the DragWindowStyle
		/// </summary>
		/// <remarks>
		/// <para class="body">Note that this will return DragWindowStyle.Outline if the
		/// system does not support layered windows.</para>
		/// </remarks>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[ Browsable( false)]
		public DragWindowStyle  DragWindowStyleResolved
		{
			get
			{
				return isRuntimeLicensed ? this.dragWindowStyle : DragWindowStyle.Outline;
			}
		}
		#endregion DragWindowStyle

		#region ImageList

		/// <summary>
		/// Returns or sets an <see cref="ImageList"/> that contains images that can be displayed by panes.
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_ImageList")]
		[ DefaultValue(null)]
		[ CategoryLocalized("LC_Appearance")]
		public ImageList ImageList
		{
			get { return this.imageList; }
			set
			{
				if ( this.imageList == value)
					return;

				this.imageList = value;

				// update all child elements (recursive)
				this.DirtyChildElements();

				// notify listeners
				this.NotifyPropChange( PropertyIds.ImageList );
			}
		}

		#endregion ImageList

		#region ImageSizeCaption

		/// <summary>
		/// Returns or sets the size of images as represented for panes pane caption area
		/// </summary>
		[ CategoryLocalized("LC_Appearance")]
		[ DescriptionLocalized("LD_UltraDockManager_P_ImageSizeCaption")]
		public Size ImageSizeCaption 
		{
			get	{ return this.captionImageSize; }
			set
			{
				if (this.captionImageSize == value)
					return;

				if (value.Width < defaultPaneSize.Width ||
					value.Height < defaultPaneSize.Height)
					throw new ArgumentOutOfRangeException(String.Format( ResourceStringLookup.GetString("LE_V2_Exception_42"),defaultPaneSize.ToString()  ));


				this.captionImageSize = value;

				this.InvalidateAutoHide(true, true);

				this.InvalidateDockingAreas(true, false, true);

				// mark child element as dirty
				this.DirtyChildElements( );


				// notify listeners 
				this.NotifyPropChange( PropertyIds.ImageSizeCaption );
			}
		}

		/// <summary>
		/// Serialization code for ImageSizeCaption
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeImageSizeCaption()
		{
			return captionImageSize != defaultImageSize;
		}

		/// <summary>
		/// Clears the image size caption
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetImageSizeCaption( )
		{
			ImageSizeCaption = defaultImageSize;
		}


		/// <summary>
		/// Returns the caption image size
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[ Browsable( false)]
		public Size ImageSizeCaptionResolved
		{
			get
			{
				return captionImageSize == defaultImageSize ? fallbackCaptionImageSize : captionImageSize;
			}
		}
		#endregion ImageSizeCaption

		#region ImageSizeTab

		/// <summary>
		/// Returns or sets the size of pane images as used for the pane's tab area
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_ImageSizeTab")]
		[ CategoryLocalized("LC_Appearance")]
		public Size ImageSizeTab 
		{
			get { return this.imageSizeTab; }
			set
			{
				if ( this.imageSizeTab == value)
					return;

				if (value.Width < defaultPaneSize.Width ||
					value.Height < defaultPaneSize.Height)
					throw new ArgumentOutOfRangeException(String.Format( ResourceStringLookup.GetString("LE_V2_Exception_43"),defaultPaneSize.ToString()  ));

				this.imageSizeTab = value;

				this.InvalidateUnpinnedTabs(true, true);

				this.InvalidateDockingAreas(true, false, true );

				// mark child element as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ImageSizeTab );
			}
		}

		/// <summary>
		/// Serialization code for ImageSizeTab
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeImageSizeTab()
		{
			return imageSizeTab != defaultImageSize;
		}

		/// <summary>
		/// Forces ImageSizeTab to default
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetImageSizeTab( )
		{
			ImageSizeTab = defaultImageSize;
		}


		/// <summary>
		/// Returns the ImageSizeTab, to be used by custom drawing
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[ Browsable( false)]
		public Size ImageSizeTabResolved
		{
			get
			{
				return imageSizeTab == defaultImageSize ? defaultTabImageSize : imageSizeTab;
			}
		}
		#endregion ImageSizeTab

		#region DockAreas

		/// <summary>
		/// The collection of <see cref="DockAreaPane"/> objects in this <see cref="UltraDockManager"/>
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_DockAreas")]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[ CategoryLocalized("LC_Collection")]
		public DockAreasCollection DockAreas
		{
			get
			{
				if ( null == this.dockAreaCollection )
				{
					this.dockAreaCollection = new DockAreasCollection();

					if ( this.IsInitialized )
						this.dockAreaCollection.AttachManager(this);

					((SubObjectBase)this.dockAreaCollection ).SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.dockAreaCollection;
			}
		}

		/// <summary>
		/// Serialization code for DockAreas
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDockAreas()
		{
			return	this.dockAreaCollection != null && this.dockAreaCollection.Count > 0;
		}


		#endregion DockAreas

		#region ScaleImages

		/// <summary>
		/// Determines when scaling the images on a dockable panes 
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_ScaleImages")]
		[ DefaultValue(ScaleImage.OnlyWhenNeeded)]
		[ CategoryLocalized("LC_Appearance")]
		public ScaleImage ScaleImages
		{
			get { return this.scaleImage; }
			set
			{
				if (this.scaleImage == value)
					return;

				if (!Enum.IsDefined(typeof(ScaleImage), value))
					throw new InvalidEnumArgumentException( "value", (int)value, typeof( ScaleImage ) );

				this.scaleImage = value;

				this.InvalidateUnpinnedTabs(true, true);

				this.InvalidateDockingAreas(true, false, true);

				this.InvalidateAutoHide(true, true);

				// mark child element as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ScaleImages );
			}
		}
		

		#endregion ScaleImages

		#region ShowPinButton

		/// <summary>
		/// Determines if the Pin button should be displayed for floating windows.
		/// </summary>
		[ DefaultValue(true)]
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowPinButton")]
		[ CategoryLocalized("LC_Appearance")]
		public bool ShowPinButton
		{
			get { return this.isAutoHideAllowed; }
			set
			{
				if (this.isAutoHideAllowed == value)
					return;

				this.isAutoHideAllowed = value;

				this.RefreshUnpinnedTabAreaVisibility();

				// mark child element as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ShowPinButton );
			}
		}

		#endregion ShowPinButton

		#region ShowCloseButton
		/// <summary>
		/// Determines if the Close button should be displayed for floating windows.
		/// </summary>
		[ CategoryLocalized("LC_Appearance")]
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowCloseButton")]
		[ DefaultValue(true)]
		public bool ShowCloseButton
		{
			get { return this.isDockingAllowed; }
			set
			{
				if (this.isDockingAllowed == value)
					return;

				this.isDockingAllowed = value;

				// mark child element as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ShowCloseButton );
			}
		}


		#endregion ShowCloseButton

		#region ShowMaximizeButton

		/// <summary>
		/// Determines if the Maximize button should be displayed for auto hide floating windows.
		/// </summary>
		[ DefaultValue(false)]
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowMaximizeButton")]
		[ CategoryLocalized("LC_Appearance")]
		public bool ShowMaximizeButton
		{
			get { return this.isPinningAllowed; }
			set
			{
				if (this.isPinningAllowed == value)
					return;

				this.isPinningAllowed = value;

				// mark child element as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ShowMaximizeButton );
			}
		}


		#endregion ShowMaximizeButton

		#region ShowMinimizeButton

		/// <summary>
		/// Determines if the Minimize button should be displayed for auto hide floating windows.
		/// </summary>
		[ CategoryLocalized("LC_Appearance")]
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowMinimizeButton")]
		[ DefaultValue(false)]
		public bool ShowMinimizeButton
		{
			get { return this.isCaptionVisible; }
			set
			{
				if (this.isCaptionVisible == value)
					return;

				this.isCaptionVisible = value;

				// mark child element as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ShowMinimizeButton );
			}
		}


		#endregion ShowMinimizeButton

		#region ShowFloatingWindows

		/// <summary>
		/// Returns or sets a value indicating whether the dock panes will be allowed to display directly on the desktop.
		/// </summary>
		[ Browsable(false) ]
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowFloatingWindows")]
		[ CategoryLocalized("LC_Appearance")]
		[ DefaultValue(true)]
		public bool ShowFloatingWindows 
		{
			get { return this.isFloatingAllowed;
			  }
			set 
			{
				if (this.isFloatingAllowed == value)
					return;

				this.isFloatingAllowed = value;

				// This also needs to control the visibility of the window.
				//
				this.SetFloatingWindowsVisible(value);

				this.NotifyPropChange( PropertyIds.ShowFloatingWindows );
			}
		}
		#endregion ShowFloatingWindows

		#region ShowToolTips

		/// <summary>
		/// Specifies whether to show tooltips for dockable windows in the Dock Manager.
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowToolTips")]
		[ DefaultValue(true)]
		[ CategoryLocalized("LC_Appearance")]
		public bool ShowToolTips
		{
			get { return this.isTabsVisible; }
			set
			{
				if (this.isTabsVisible == value)
					return;

				this.isTabsVisible = value;

				this.NotifyPropChange( PropertyIds.ShowToolTips );
			}
		}

		#endregion ShowToolTips

		#region ShowUnpinnedTabAreas

		/// <summary>
		/// Determines whether unpinned tab areas should be shown.
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowUnpinnedTabAreas")]
		[ CategoryLocalized("LC_Appearance")]
		[ DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean ShowUnpinnedTabAreas
		{
			get { return this.defaultableFlag;  }
			set
			{
				if (this.defaultableFlag == value)
					return;

				if (!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException( "value", (int)value, typeof( DefaultableBoolean ) );

				this.defaultableFlag = value;

				this.RefreshUnpinnedTabAreaVisibility();

				this.NotifyPropChange( PropertyIds.ShowUnpinnedTabAreas );
			}
		}

		/// <summary>
		/// Returns a bool indicating if the unpinned tab area should be visible.
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[ Browsable( false)]
		public DefaultableBoolean ShowUnpinnedTabAreasResolved
		{
			get
			{
				if (this.ShowUnpinnedTabAreas != DefaultableBoolean.Default)
					return this.ShowUnpinnedTabAreas;

				// the ShowPinButton property also controls the unpinned tab.
				//
				if (ShowPinButton)
					return DefaultableBoolean.True;
				else
					return DefaultableBoolean.False;
			}
		}
		#endregion ShowUnpinnedTabAreas

		#region SplitterBarAppearance

		/// <summary>
		/// Returns or sets the appearance attributes applied to the splitter bars.
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Visible)]
		[ CategoryLocalized("LC_Appearance")]
		[ DescriptionLocalized("LD_UltraDockManager_P_SplitterBarAppearance")]
		public AppearanceBase SplitterBarAppearance
		{
			get 
			{
				if (this.splitterBarAppearanceHolder == null)
				{	
					this.splitterBarAppearanceHolder = new AppearanceHolder();
					this.splitterBarAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				this.splitterBarAppearanceHolder.Collection = this.Appearances;
				return this.splitterBarAppearanceHolder.Appearance;
			}
			set
			{
				if ( this.splitterBarAppearanceHolder == null ||
					 !this.splitterBarAppearanceHolder.HasAppearance	||
					 value != this.splitterBarAppearanceHolder.Appearance)
				{
					if (this.splitterBarAppearanceHolder == null)
					{	
						this.splitterBarAppearanceHolder = new AppearanceHolder();
						this.splitterBarAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					this.splitterBarAppearanceHolder.Collection = this.Appearances;
					this.splitterBarAppearanceHolder.Appearance = value;
					
					this.InvalidateControls();

					this.NotifyPropChange( PropertyIds.SplitterBarAppearance );
				}
			}
		}

		/// <summary>
		/// Returns true if the <see cref="SplitterBarAppearance"/> property has been set
		/// </summary>
		[ Browsable( false )]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden)]
		public bool HasSplitterBarAppearance
		{
			get { return this.splitterBarAppearanceHolder != null && this.splitterBarAppearanceHolder.HasAppearance; }
		}

		/// <summary>
		/// Determines if the appearance needs to be serialized (at design time).
		/// </summary>
		/// <returns>True if the properties should be serialized</returns>
		protected bool ShouldSerializeSplitterBarAppearance()
		{
			return this.HasSplitterBarAppearance && 
					this.splitterBarAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the splitter bar appearance to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSplitterBarAppearance()
		{
			if (this.HasSplitterBarAppearance)
			{
				// reset the appearance
				this.splitterBarAppearanceHolder.Reset();

				this.InvalidateControls();

				this.NotifyPropChange( PropertyIds.SplitterBarAppearance );
			}
		}


		#endregion SplitterBarAppearance

		#region UnpinnedTabAreaAppearance

		/// <summary>
		/// Returns or sets the appearance associated with the background of unpinned tab groups.
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Visible)]
		[ DescriptionLocalized("LD_UltraDockManager_P_UnpinnedTabAreaAppearance")]
		[ CategoryLocalized("LC_Appearance")]
		public AppearanceBase UnpinnedTabAreaAppearance
		{
			get 
			{
				if (this.unpinnedTabAppearanceHolder == null)
				{	
					this.unpinnedTabAppearanceHolder = new AppearanceHolder();
					this.unpinnedTabAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				this.unpinnedTabAppearanceHolder.Collection = this.Appearances;
				return this.unpinnedTabAppearanceHolder.Appearance;
			}
			set
			{
				if ( this.unpinnedTabAppearanceHolder == null ||
					 !this.unpinnedTabAppearanceHolder.HasAppearance	||
					 value != this.unpinnedTabAppearanceHolder.Appearance)
				{
					if (this.unpinnedTabAppearanceHolder == null)
					{	
						this.unpinnedTabAppearanceHolder = new AppearanceHolder();
						this.unpinnedTabAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					this.unpinnedTabAppearanceHolder.Collection = this.Appearances;
					this.unpinnedTabAppearanceHolder.Appearance = value;

					// Only unpinned tabs should be affected.
					//
					this.InvalidateUnpinnedTabs(true, false);

					this.NotifyPropChange( PropertyIds.UnpinnedTabAreaAppearance );
				}
			}
		}

		/// <summary>
		/// Returns true if the <see cref="UnpinnedTabAreaAppearance"/> property has been set
		/// </summary>
		[ Browsable( false )]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden)]
		public bool HasUnpinnedTabAreaAppearance
		{
			get { return this.unpinnedTabAppearanceHolder != null && this.unpinnedTabAppearanceHolder.HasAppearance; }
		}

		/// <summary>
		/// Determines if the appearance needs to be serialized (at design time).
		/// </summary>
		/// <returns>True if the properties should be serialized</returns>
		protected bool ShouldSerializeUnpinnedTabAreaAppearance()
		{
			return this.HasUnpinnedTabAreaAppearance && this.unpinnedTabAppearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Resets the unpinned tab area appearance to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetUnpinnedTabAreaAppearance()
		{
			if (this.HasUnpinnedTabAreaAppearance)
			{
				// reset the appearance
				this.unpinnedTabAppearanceHolder.Reset();

				// Only unpinned tabs should be affected.
				//
				this.InvalidateUnpinnedTabs(true, false);

				this.NotifyPropChange( PropertyIds.UnpinnedTabAreaAppearance );
			}
		}


		#endregion UnpinnedTabAreaAppearance

		#region SplitterBarWidth

		/// <summary>
		/// Determines the width of the splitter bars.
		/// </summary>
		[ DefaultValue( 5 ) ]
		[ DescriptionLocalized("LD_UltraDockManager_P_SplitterBarWidth")]
		[ CategoryLocalized("LC_Appearance")]
		public int SplitterBarWidth
		{
			get	{ return this.splitterBarWidth; }
			set
			{
				if (this.splitterBarWidth == value)
					return;

				this.splitterBarWidth = Math.Max(0, value);

				// mark child elements as dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.SplitterBarWidth );
			}
		}


		#endregion SplitterBarWidth

		#region UseDefaultContextMenus

		/// <summary>
		/// Gets/Sets whether the user wants to use the default context menus
		/// </summary>
		[ CategoryLocalized("LC_Behavior")]
		[ DescriptionLocalized("LD_UltraDockManager_P_UseDefaultContextMenus")]
		[ DefaultValue(true )]
		public bool UseDefaultContextMenus
		{
			get { return this.contextMenuEnabled; }
			set
			{
				if (this.contextMenuEnabled == value)
					return;

				this.contextMenuEnabled = value;

				// if the manager is initializing, wait till that is complete.
				//
				if (this.IsInitialized)
				{
					this.UpdateAllContextMenus();
				}

				this.NotifyPropChange( PropertyIds.UseDefaultContextMenus );
			}
		}

		#endregion UseDefaultContextMenus

		#region EventManager

		/// <summary>
		/// Gets the event manager.
		/// </summary>
		[ Browsable(false) ]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public DockEventManager EventManager
		{
			get	
			{ 
				if ( this.eventManager == null )
					this.eventManager = new DockEventManager(this);

				return this.eventManager;
			}
		}

		#endregion EventManager

		#region HostControl

		/// <summary>
		/// Gets or sets the form which hosts dockable panes.
		/// </summary>
		[ Browsable(false) ]
		public ContainerControl HostControl 
		{
			get { return this.hostContainer; }
			set
			{
				if (value == this.hostContainer)
					return;

				this.RepositionAllPanes();

				if (this.hostContainer != null)
					DockingAreaManager.UnregisterDockingAreaParent(this.hostContainer);

				this.hostContainer = value;

				if (this.hostContainer != null)
				{
					DockingAreaManager.RegisterDockingAreaParent(this.hostContainer);

					if (this.IsInitialized)
					{
						this.CompleteInitialization();
					}
				}
			}
		}

		#endregion HostControl

		#region CaptionButtonStyle

		/// <summary>
		/// Returns or sets the style of the buttons within the caption.
		/// </summary>
		[ DefaultValue(UIElementButtonStyle.Default)]
		[ DescriptionLocalized("LD_UltraDockManager_P_CaptionButtonStyle")]
		[ CategoryLocalized("LC_Appearance")]
		public UIElementButtonStyle CaptionButtonStyle
		{
			get { return this.buttonStyle; }
			set
			{
				if ( value == this.buttonStyle )
					return;

				if ( ! Enum.IsDefined(typeof(UIElementButtonStyle), value) )
					throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementButtonStyle));

				this.buttonStyle = value;

				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.CaptionButtonStyle );
			}
		}

		/// <summary>
		/// Returns the resolved caption button style (read-only).
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden)]
		[ Browsable( false )]
		public UIElementButtonStyle CaptionButtonStyleResolved
		{
			get 
			{ 
				UIElementButtonStyle buttonStyle = this.buttonStyle;
            
				if ( buttonStyle == UIElementButtonStyle.Default )
				{
					// Check for windows or vc caption style.
					//
					switch( this.CaptionStyleResolved )
					{
						case CaptionStyle.Windows:
						case CaptionStyle.VC6:
							buttonStyle = UIElementButtonStyle.WindowsXPCommandButton;
							break;
						default:
							buttonStyle = UIElementButtonStyle.Popup;
							break;
					}
				}
		
				return DrawUtility.AdjustedButtonStyle(buttonStyle, this.FlatMode);
			}
		}

		#endregion CaptionButtonStyle

		#region HotTracking

		/// <summary>
		/// Determines if the default value for splitter HotTracking
		/// </summary>
		[ DefaultValue(true)]
		[ DescriptionLocalized("LD_UltraDockManager_P_HotTracking")]
		[ CategoryLocalized("LC_Behavior")]
		public bool HotTracking
		{
			get	{ return this.hotTracking; }
			set
			{
				if (this.hotTracking == value)
					return;

				this.hotTracking = value;

				// If there is a hot tracked pane then invalidate
				// its element since it should change.
				//
				if (this.hotTrackPane != null)
				{
					UIElement element = this.hotTrackPane.Element;
					if (element != null)
						element.Invalidate();
				}

				this.NotifyPropChange( PropertyIds.HotTracking );
			}
		}

		#endregion HotTracking

		#region DragWindowColor

		/// <summary>
		/// The color of the dock pane's drag window.
		/// </summary>
		/// <remarks>
		/// <p class="body">During a drag operation, a DockableControlPane produces a window, the drag window, that provides user feedback about the interactive position of the dockable control pane. The DragWindowColor property specifies the color of the drag window. The DragWindowOpacity property specifies the opacity of the drag window.</p>
		/// </remarks>
		[ CategoryLocalized("LC_Appearance")]
		[ DescriptionLocalized("LD_UltraDockManager_P_DragWindowColor")]
		public Color DragWindowColor
		{
			get { return this.captionColor; }
			set
			{
				if (this.captionColor == value)
					return;

				this.captionColor = value;

				// Added notification since this can be changed at runtime
				this.NotifyPropChange(PropertyIds.DragWindowColor);
			}
		}

		/// <summary>
		/// Determines if the DragWindowColor needs to be serialized (at design time).
		/// </summary>
		protected bool ShouldSerializeDragWindowColor()
		{
			return this.captionColor != defaultDragWindowColor;
		}

		/// <summary>
		/// Resets the default drag window color
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDragWindowColor()
		{
			this.DragWindowColor = defaultDragWindowColor;
		}

		#endregion DragWindowColor

		#region DragWindowOpacity

		/// <summary>
		/// The opacity of the dock pane's drag window.
		/// </summary>
		/// <remarks>
		/// <p class="body">When you drag a panel, the panel position is shown by a drag window. You can specify the opacity of the drag window with the DragWindowOpacity property. This property is a Double value between 0.0 and 1.0 inclusive. The closer the value is to one, the more opaque (less transparent) the drag window will be.</p>
		/// </remarks>
		[ CategoryLocalized("LC_Appearance")]
		[ DescriptionLocalized("LD_UltraDockManager_P_DragWindowOpacity")]
		[ DefaultValue(.50d)]
		public double DragWindowOpacity
		{
			get { return this.autoHideDelay2; }
			set
			{
				if (this.autoHideDelay2 == value)
					return;

				this.autoHideDelay2 = value;

				// Added notification since
				// this can be changed at runtime
				this.NotifyPropChange(PropertyIds.DragWindowOpacity);
			}
		}


		#endregion DragWindowOpacity

		#region CaptionButtonAlignment

		/// <summary>
		/// Determines the alignment of the pin, maximize, minimize and close buttons
		/// of a floating dockable window.
		/// </summary>
		[ DefaultValue(CaptionButtonAlignment.Far)]
		[ DescriptionLocalized("LD_UltraDockManager_P_CaptionButtonAlignment")]
		[ CategoryLocalized("LC_Appearance")]
		public CaptionButtonAlignment CaptionButtonAlignment
		{
			get { return this.captionButtonAlignment; }
			set
			{
				if (this.captionButtonAlignment == value)
					return;

				if (!Enum.IsDefined(typeof(CaptionButtonAlignment), value))
					throw new InvalidEnumArgumentException( "value", (int)value, typeof( CaptionButtonAlignment ) );

				this.captionButtonAlignment = value;

				// mark child elements dirty and invalidate
				// only those impacted
				this.InvalidateDockingAreas(true, false, true);

				this.NotifyPropChange( PropertyIds.CaptionButtonAlignment );
			}
		}


		#endregion CaptionButtonAlignment

		#region ShowDisabledButtons

		/// <summary>
		/// Determines whether disabled buttons are shown in a floating dockable window.
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_ShowDisabledButtons")]
		[ CategoryLocalized("LC_Appearance")]
		[ DefaultValue(true) ]
		public bool ShowDisabledButtons
		{
			get { return this.isSplitterVisible; }
			set
			{
				if (this.isSplitterVisible == value)
					return;

				this.isSplitterVisible = value;

				// mark child elements dirty
				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ShowDisabledButtons );
			}
		}

		#endregion ShowDisabledButtons

		#region IsLayoutSuspended

		/// <summary>
		/// Returns true if the docking layout is currently suspended.
		/// </summary>
		[ Browsable( false)]
		public bool IsLayoutSuspended
		{
			get	{ return this.isLayoutSuspended; }
		}

		#endregion IsLayoutSuspended

		#region LastEnteredElement

		/// <summary>
		/// Read only. Returns the last element on which we called ProcessMouseEnter.
		/// </summary>
		[ Browsable(false)]
		public UIElement LastEnteredElement
		{
			get { return this.captionElement; }
		}
		#endregion	// LastEnteredElement
	
		#region AnimationSpeed

		/// <summary>
		/// Determines the speed at which panes slide to a new position during animation.
		/// </summary>
		[ DefaultValue(AnimationSpeed.StandardSpeed)]
		[ DescriptionLocalized("LD_UltraDockManager_P_AnimationSpeed")]
		[ CategoryLocalized("LC_Behavior")]
		public AnimationSpeed AnimationSpeed
		{
			get { return this.animationSpeed; }
			set
			{
				if (this.animationSpeed == value)
					return;

				if (!Enum.IsDefined(typeof(AnimationSpeed), value))
					throw new InvalidEnumArgumentException( "value", (int)value, typeof( AnimationSpeed ) );

				this.animationSpeed = value;
				this.NotifyPropChange( PropertyIds.AnimationSpeed );
			}
		}

		#endregion AnimationSpeed

		#region AnimationEnabled

		/// <summary>
		/// Determines if the dockable panes are animated.
		/// </summary>
		[ DefaultValue(true)]
		[ DescriptionLocalized("LD_UltraDockManager_P_AnimationEnabled")]
		[ CategoryLocalized("LC_Behavior")]
		public bool AnimationEnabled
		{
			get { return this.animationEnabled; }
			set
			{
				if (this.animationEnabled == value)
					return;

				this.animationEnabled = value;
				this.NotifyPropChange( PropertyIds.AnimationEnabled );
			}
		}

		#endregion AnimationEnabled

		#region Caption Style

		/// <summary>
		/// Determines the style for caption lables and caption buttons of dockable windows.
		/// </summary>
		[ DescriptionLocalized("LD_UltraDockManager_P_WindowStyle")]
		[ DefaultValue(WindowStyle.VSNet)]
		[ CategoryLocalized("LC_Appearance")]
		public WindowStyle WindowStyle
		{
			get { return this.storedWindowStyle;  }
			set
			{
				if (this.storedWindowStyle == value)
					return;

				this.storedWindowStyle = value;

				this.InvalidateDockingAreas(true, false, true);

				this.NotifyPropChange( PropertyIds.WindowStyle );
			}
		}

		/// <summary>
		/// Determines the appearance of the caption buttons for floating dockable windows.
		/// </summary>
		[ DefaultValue(CaptionStyle.Default)]
		[ DescriptionLocalized("LD_UltraDockManager_P_CaptionStyle")]
		[ CategoryLocalized("Appearance")]
		public CaptionStyle CaptionStyle
		{
			get { return this.captionStyle;  }
			set
			{
				if (this.captionStyle == value)
					return;

				this.captionStyle = value;

				this.InvalidateDockingAreas(true, false, true);

				this.NotifyPropChange( PropertyIds.WindowStyle );
			}
		}

		/// <summary>
		/// Returns the resolved caption style (read-only).
		/// </summary>
		[ Browsable( false )]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden)]
		public CaptionStyle CaptionStyleResolved
		{
			get 
			{ 
				if (this.captionStyle != CaptionStyle.Default)
					return this.captionStyle;

				switch( this.WindowStyle )
				{
					case WindowStyle.VSNet:
						return CaptionStyle.VSNet;
					case WindowStyle.VC6:
						return CaptionStyle.VC6;
					case WindowStyle.Windows:
						return CaptionStyle.Windows;
					default:
						return CaptionStyle.VSNet;
				}
			}
		}
		#endregion Caption Style

		#region IsVCStyleCaption

		/// <summary>
		/// Read only. Returns true if the caption style is VC.
		/// </summary>		
		internal bool IsVCStyleCaption
		{
			get
			{
				CaptionStyle captionStyle = this.CaptionStyleResolved;

				if ( captionStyle == CaptionStyle.VC6 )
					return true;
			
				return false;
			}
		}

		#endregion // IsVCStyleCaption

		#region ImageTransparentColor

		/// <summary>
		/// The matte color associated with images.
		/// </summary>
		[CategoryLocalized("Appearance")]
		[DescriptionLocalized("LD_UltraDockManager_P_ImageTransparentColor")]
		public Color ImageTransparentColor
		{
			get	{return this.captionTextColor;}
			set
			{
				if (this.captionTextColor == value)
					return;

				this.captionTextColor = value;

				this.DirtyChildElements();

				this.NotifyPropChange( PropertyIds.ImageTransparentColor );
			}
		}


		/// <summary>
		/// Determines if the ImageTransparentColor needs to be serialized (at design time).
		/// </summary>
		protected bool ShouldSerializeImageTransparentColor()
		{
			return this.ImageTransparentColor != Color.Transparent;
		}

		/// <summary>
		/// Resets image transparent color
		/// </summary>
		public void ResetImageTransparentColor()
		{
			this.ImageTransparentColor = Color.Transparent;
		}

		#endregion ImageTransparentColor		

		#region AllowDrop

		/// <summary>
        /// Returns or sets a value Indicating the panes can be dropped on the form.
        /// </summary>
		[DescriptionLocalized("LD_UltraDockManager_P_AllowDrop")]
		[CategoryLocalized("LC_DragDrop")]
		[DefaultValue(true)]
	    public bool AllowDrop 
	    {
		    get { return this.allowDropFlag; }
		    set 
		    {            
			    if ( value == this.allowDropFlag )
					return;

				this.allowDropFlag = value;

				this.SetAllowDrop(value);

				this.NotifyPropChange( PropertyIds.AllowDrop );
		    }
	    }
		#endregion // AllowDrop

		#region AreLayeredWindowsSupported
		internal static bool AreLayeredWindowsSupported
		{
			get { return isRuntimeLicensed; }
		}
		#endregion //AreLayeredWindowsSupported

		#region IsDesignMode
		internal bool IsDesignMode
		{
			get { return this.DesignMode; }
		}
		#endregion //IsDesignMode

		#region DragManager
		internal DockDragController DragManager
		{
			get
			{
				if (this.dragManager == null)
					this.dragManager = new DockDragController();

				return this.dragManager;
			}
		}
		#endregion //DragManager

		#region HideFloatingWindowsAtDesignTime
		internal bool HideFloatingWindowsAtDesignTime
		{
			get { return this.hideFloatingWindowsAtDesignTime; }
			set
			{
				// we only want to set this value if it is
				// in design mode.
				//
				if (!this.IsDesignMode)
					return;

				// no need to proceed if the setting doesn't change
				//
				if (this.hideFloatingWindowsAtDesignTime == value)
					return;

				this.hideFloatingWindowsAtDesignTime = value;

				// process the show floating windows setting
				// passing in the opposite state
				this.SetFloatingWindowsVisible(!value);
			}
		}
		#endregion //HideFloatingWindowsAtDesignTime

		#endregion Properties

		#region Internal Properties

		#region SubObjectPropChangedHandler
		/// <summary>
		/// Returns a SubObjectPropChangeEventHandler that uses OnSubObjectPropChanged as its handler.
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if (this.subObjectChangeSink == null)
					this.subObjectChangeSink = new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );

				return this.subObjectChangeSink;
			}
		}
		#endregion //SubObjectPropChangedHandler

		#endregion //Internal Properties

		#region Methods

		#region LoadSave

		/// <summary>
		/// Deserializes context object from a binary stream.
		/// </summary>
		/// <param name="stream">store to load from.</param>
		public void LoadFromBinary( Stream stream )
		{			
			this.DeserializeFromStream(stream, false);
		}

		/// <summary>
		/// Deserializes context object from an XML stream.
		/// </summary>
		/// <param name="stream">store to load from.</param>
		public void LoadFromXML( Stream stream )
		{			
			this.DeserializeFromStream(stream, true);
		}

		// Common code used for loading from xml/binary.
		//
		private void DeserializeFromStream(Stream stream, bool isXml)
		{
			if (this.AutoHideControl != null && 
				this.AutoHideControl.FlyoutPane != null)
				this.AutoHideControl.Close(false);

			this.IncrementPanesVersion();
			
			IFormatter formatter = this.CreateFormatter(isXml);
			
			formatter.Binder = new Infragistics.Win.UltraWinDock.Serialization.Binder();
			UltraDockManager obj = formatter.Deserialize(stream) as UltraDockManager;

			this.InitializeFrom( obj );
		}

		private IFormatter CreateFormatter(bool isXml)
		{
			if (isXml)
			{
				SoapFormatter soapFormatter = new SoapFormatter();
				soapFormatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple;
				return soapFormatter;
			}

			System.Runtime.Serialization.Formatters.Binary.BinaryFormatter binaryFormatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
			binaryFormatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple;
			return binaryFormatter;
		}

		#endregion LoadSave

		#endregion Methods


	}
}
