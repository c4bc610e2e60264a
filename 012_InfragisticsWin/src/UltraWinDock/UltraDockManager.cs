#region Using directives

using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Security.Permissions;
using System.Security;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win;
using Infragistics.Win.UltraWinDock.Design;

#endregion //Using directives

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>
	/// A container component that allows for the creation of dockable and floating control containers.
	/// </summary>
	/// <remarks>
	/// Use UltraDockManager to add dockable capabilities to your applications. DockablePanes are
	/// the basic visual control that you will use. They fit inside a pane area which 
	/// create the various configurations that you see when docking and undocking windows in Visual 
	/// Studio .NET.
	/// </remarks>
	[Serializable()]
	[DefaultProperty("DockAreas")]
	[ToolboxBitmap(typeof(UltraDockManager))]
	[ToolboxItemFilter("System.Windows.Forms")]
	[PropertyTab(typeof(ControlPanePropertyTab), PropertyTabScope.Document)]
	[ControlName("UltraDockManager")]
	[LicenseProvider(typeof(UltraLicenseProvider))]
	[UltraPropertyPage("Panes", typeof(DockablePanesPropertyPage))]
	[DesignerSerializer(typeof(DockManagerSerializer), typeof(CodeDomSerializer))]
	[Designer(typeof(UltraDockManagerDesigner), typeof(IDesigner))]
	[DefaultEvent("BeforeDockChange")]
	public partial class UltraDockManager : UltraComponentControlManagerBase, IUltraLicensedComponent, ISupportInitialize, ISerializable, IDeserializationCallback, IImageListProvider
	{
		#region Constants

		/// <summary>
		/// These must be compile-time constants because the DefaultValue attributes on the
		/// properties refer to them. The designer omits property values equal to them.
		/// </summary>
		private const int					defaultAutoHideDelay			= 500;
		private const UIElementBorderStyle	defaultSplitterBorderStyle		= UIElementBorderStyle.None;
		private const UIElementBorderStyle	defaultUnpinnedBorderStyle		= UIElementBorderStyle.None;
		private const DragWindowStyle		defaultDragWindowStyle			= Infragistics.Win.UltraWinDock.DragWindowStyle.Outline;
		private const ScaleImage			defaultScaleImages				= ScaleImage.OnlyWhenNeeded;
		private const bool					defaultShowFloatingWindows		= true;
		private const bool					defaultShowPinButton			= true;
		private const bool					defaultShowCloseButton			= true;
		private const bool					defaultShowMaximizeButton		= false;
		private const bool					defaultShowMinimizeButton		= false;
		private const bool					defaultShowToolTips				= true;
		private const int					defaultSplitterBarWidth			= 5;
		private const bool					defaultUseDefaultContextMenus	= true;
		private const bool					defaultHotTracking				= true;
		private const double				defaultDragWindowOpacity		= 0.5;
		private const CaptionButtonAlignment defaultCaptionButtonAlignment	= Infragistics.Win.UltraWinDock.CaptionButtonAlignment.Far;
		private const bool					defaultShowDisabledButtons		= true;
		private const AnimationSpeed		defaultAnimationSpeed			= Infragistics.Win.UltraWinDock.AnimationSpeed.StandardSpeed;
		private const bool					defaultAnimationEnabled			= true;
		private const WindowStyle			defaultWindowStyle				= Infragistics.Win.UltraWinDock.WindowStyle.VSNet;
		private const bool					defaultAllowDrop				= true;

		#endregion //Constants

		#region Static Members

		private static readonly Size	defaultImageSize;
		private static readonly Size	defaultPaneSize;
		private static readonly Size	defaultTabImageSize;
		private static readonly Color	defaultDragWindowColor;
		private static readonly bool	isRuntimeLicensed;
		private static readonly bool	isDesignerHosted;
		internal static readonly Size	fallbackCaptionImageSize;

		private static readonly object afterDockChangeKey;
		private static readonly object afterPaneButtonClickKey;
		private static readonly object afterSplitterDragKey;
		private static readonly object beforeDockChangeKey;
		private static readonly object beforeDockChangeStartKey;
		private static readonly object beforePaneButtonClickKey;
		private static readonly object beforeSplitterDragKey;
		private static readonly object doubleClickSplitterBarKey;
		private static readonly object initializePaneKey;
		private static readonly object paneActivateKey;
		private static readonly object paneDeactivateKey;
		private static readonly object beforeToggleDockStateKey;
		private static readonly object afterToggleDockStateKey;
		private static readonly object beforeShowFlyoutKey;
		private static readonly object afterHideFlyoutKey;

		#endregion //Static Members

		#region Private Members

		#region Collections, arrays

		private UnpinnedTabArea[] unpinnedTabAreas = new UnpinnedTabArea[4];
		private ArrayList	paneList = null;
		private AutoHideControl autoHideControl = null;
		private ArrayList	managedControls = null;
		private ArrayList	dockableWindows = null;
		private ArrayList	floatingWindows = null;
		private ArrayList	captionList = null;
		private ArrayList	pinnedPaneList = null;
		private ArrayList	unpinnedPaneList = null;

		private System.Drawing.Image[] buttonImages = null;
		private System.IO.Stream[] buttonImageStreams = null;

		#endregion //Collections, arrays

		#region Other

		// license info
		private UltraLicense		license = null;
		private DockEventManager	eventManager = null;

		private ContainerControl	hostContainer = null;

		// various
		private System.ComponentModel.IContainer componentContainer = null;

		private AppearancesCollection	appearances				= null;
		private SubObjectPropChangeEventHandler	subObjectChangeSink		= null;
		private DockableControlPane	activePane				= null;
		private int					autoHideDelay			= defaultAutoHideDelay;
		private UIElementBorderStyle borderStyle				= UIElementBorderStyle.Default;
		private UIElementBorderStyle captionBorderStyle			= UIElementBorderStyle.Default;
		private DockableControlPanesCollection controlPaneCollection = null;
		private PaneSettings         paneSettings				= null;
		private GroupSettings        groupSettings				= null;
		private DragWindowStyle      dragWindowStyle			= defaultDragWindowStyle;
		private ImageList			imageList					= null;
		private Size				captionImageSize			= defaultImageSize;
		private Size				imageSizeTab				= defaultImageSize;
		private DockAreasCollection dockAreaCollection			= null;
		private ScaleImage			scaleImage					= defaultScaleImages;
		private bool				isFloatingAllowed			= defaultShowFloatingWindows;
		private bool				isAutoHideAllowed			= defaultShowPinButton;
		private bool				isDockingAllowed			= defaultShowCloseButton;
		private bool				isPinningAllowed			= defaultShowMaximizeButton;
		private bool				isCaptionVisible			= defaultShowMinimizeButton;
		private bool				isTabsVisible				= defaultShowToolTips;
		private AppearanceHolder    splitterBarAppearanceHolder = null;
		private int					splitterBarWidth			= defaultSplitterBarWidth;
		private AppearanceHolder    unpinnedTabAppearanceHolder = null;
		private bool				contextMenuEnabled			= defaultUseDefaultContextMenus;
		private DefaultableBoolean	defaultableFlag				= DefaultableBoolean.Default;
		private UIElementButtonStyle buttonStyle				= UIElementButtonStyle.Default;
		private bool				hotTracking					= defaultHotTracking;
		private double				autoHideDelay2				= defaultDragWindowOpacity;
		private Color				captionColor				= defaultDragWindowColor;
		private DockablePaneBase	hotTrackPane				= null;
		private HotTrackPaneArea    hotTrackArea				= HotTrackPaneArea.None;
		private CaptionButtonAlignment captionButtonAlignment   = defaultCaptionButtonAlignment;
		private bool				isSplitterVisible			= defaultShowDisabledButtons;
		private bool				animationFlag				= false;
		private AnimationSpeed		animationSpeed				= defaultAnimationSpeed;
		private bool				animationEnabled			= defaultAnimationEnabled;
		private WindowStyle			storedWindowStyle			= defaultWindowStyle;
		private CaptionStyle		captionStyle				= Infragistics.Win.UltraWinDock.CaptionStyle.Default;
		private Color               captionTextColor			= Color.Transparent;
		private bool				allowDropFlag				= defaultAllowDrop;
		private bool				isCopying					= false;

		#endregion //Other

		#region State

		private int				lowestSentinelValue = int.MinValue + 1;
		
		private int				lastCheckedPanesVersion = int.MinValue;
		
		private HybridDictionary hybridDictionary = null;

		private bool isDisposing = false;

		private System.Windows.Forms.ToolTip toolTipControl = null;

		private System.EventHandler activePaneChangedHandler = null;

		private System.EventHandler dockAreaChangedHandler = null;

		private System.EventHandler autoHideHandler = null;

		private DockDragController dragManager = null;

		private bool isDraggingPane = false;

		private System.Windows.Forms.Form hostForm = null;

		#endregion //State

		#region Context Menu

		private Infragistics.Win.UltraWinDock.Menus.UltraContextMenuManager contextMenuManager = null;
		private System.EventHandler contextMenuHandler = null;

		#endregion //Context Menu

		#region Elements

		private bool initStarted = false;

		private	UIElement captionElement = null;

		private bool hideFloatingWindowsAtDesignTime = false;

		private	UIElement dragTargetElement = null;

		private bool isResumingLayout = false;

		private	UIElement hitElement = null;

		private bool isTabHovered = false;

		private bool isRefreshSuppressed = false;

		private System.Windows.Forms.Form activeForm = null;

		#endregion //Elements

		#region Serialization

		private bool initializingCollections = false;

		private bool isLoadComplete = false;

		private System.IO.MemoryStream serializationBuffer = null;

		private IAsyncResult asyncResult = null;

		#endregion //Serialization

		#endregion //Private Members

		/// <summary>
		/// Initializes a new instance of UltraDockManager.
		/// </summary>
		public UltraDockManager() : base()
		{
			// LicenseManager.Validate throws a LicenseException when no valid license is granted.
			// The "as" cast leaves license null when the granted license is not an UltraLicense.
			license = LicenseManager.Validate(typeof(UltraDockManager), this) as UltraLicense;
		}

		/// <summary>
		/// Initializes a new instance of UltraDockManager.
		/// </summary>
		/// <param name="container"></param>
		public UltraDockManager(System.ComponentModel.IContainer container) : this()
		{
			// Adding the component to the container sites it there, and the container disposes it
			// together with its other components.
			componentContainer = container;
			if ( componentContainer != null )
				componentContainer.Add(this);
		}

		#region Serialize / Deserialize

		/// <summary>
		/// Serializable constructor
		/// </summary>
		/// <param name="info">The SerializationInfo populated with data.</param>
		/// <param name="context">The source and destination of the serialized stream associated with the SerializationInfo.</param>
		protected UltraDockManager(SerializationInfo info, StreamingContext context)
		{
			// deserialize all other properties...
			//
			if (PaneSettingsKeyIndex.PropertyIndex == null)
			{
				// The table maps each serialized entry name to a case number in the switch below.
				// It is built once and kept in PaneSettingsKeyIndex.PropertyIndex, so later
				// deserializations reuse it. A new serialized property needs both a key here and a
				// matching case below. With capacity 80 and load factor 0.5, the 40 keys fit
				// without the table growing.
				Hashtable ht = new Hashtable(80, 0.5f);
				ht.Add("Appearances", 0);
				ht.Add("AutoHideDelay", 1);
				ht.Add("BorderStyleSplitterBars", 2);
				ht.Add("BorderStyleUnpinnedTabArea", 3);
				ht.Add("ControlPanes", 4);
				ht.Add("DefaultGroupSettings", 5);
				ht.Add("DefaultPaneSettings", 6);
				ht.Add("DragWindowStyle", 7);
				ht.Add("Cursor", 8);
				ht.Add("DockAreas", 9);
				ht.Add("ImageSizeCaption", 10);
				ht.Add("ImageSizeTab", 11);
				ht.Add("ScaleImages", 12);
				ht.Add("ShowCloseButton", 13);
				ht.Add("ShowFloatingWindows", 14);
				ht.Add("ShowMaximizeButton", 15);
				ht.Add("ShowMinimizeButton", 16);
				ht.Add("ShowPinButton", 17);
				ht.Add("ShowToolTips", 18);
				ht.Add("SplitterBarAppearance", 19);
				ht.Add("UnpinnedTabAreaAppearance", 20);
				ht.Add("SplitterBarWidth", 21);
				ht.Add("UseDefaultContextMenus", 22);
				ht.Add("ShowUnpinnedTabAreas", 23);
				ht.Add("CaptionButtonStyle", 24);
				ht.Add("HotTracking", 25);
				ht.Add("DragWindowColor", 26);
				ht.Add("DragWindowOpacity", 27);
				ht.Add("CaptionButtonAlignment", 28);
				ht.Add("ShowDisabledButtons", 29);
				ht.Add("AnimationEnabled", 30);
				ht.Add("AnimationSpeed", 31);

				ht.Add("WindowStyle", 32);
				ht.Add("CaptionStyle", 33);
				ht.Add("ImageTransparentColor", 34);
				ht.Add("AllowDrop", 35);

				ht.Add("SupportThemes", 36);
				ht.Add("AlphaBlendEnabled", 37);
				ht.Add("FlatMode", 38);
				ht.Add("AlphaBlendMode", 39);

				PaneSettingsKeyIndex.PropertyIndex = ht;
			}

			// Every field is set to the same value its declaration gives. Any property absent from
			// the stream therefore keeps its default, because the loop below only overwrites
			// entries it finds.
			unpinnedTabAreas = new UnpinnedTabArea[4];
			paneList = null;
			autoHideControl = null;
			managedControls = null;
			dockableWindows = null;
			floatingWindows = null;
			captionList = null;
			pinnedPaneList = null;
			unpinnedPaneList = null;
			buttonImages = null;
			buttonImageStreams = null;
			license = null;
			eventManager  = null;
			hostContainer = null;
			componentContainer = null;
			appearances = null;
			subObjectChangeSink = null;
			activePane = null;
			autoHideDelay = defaultAutoHideDelay;
			borderStyle  = UIElementBorderStyle.Default;
			captionBorderStyle     = UIElementBorderStyle.Default;
			controlPaneCollection = null;
			paneSettings = null;
			groupSettings = null;
			dragWindowStyle = defaultDragWindowStyle;
			imageList = null;
			captionImageSize = defaultImageSize;
			imageSizeTab = defaultImageSize;
			dockAreaCollection = null;
			scaleImage = defaultScaleImages;
			isFloatingAllowed = defaultShowFloatingWindows;
			isAutoHideAllowed = defaultShowPinButton;
			isDockingAllowed = defaultShowCloseButton;
			isPinningAllowed = defaultShowMaximizeButton;
			isCaptionVisible = defaultShowMinimizeButton;
			isTabsVisible = defaultShowToolTips;
			splitterBarAppearanceHolder = null;
			splitterBarWidth = defaultSplitterBarWidth;
			unpinnedTabAppearanceHolder = null;
			contextMenuEnabled = defaultUseDefaultContextMenus;
			defaultableFlag = DefaultableBoolean.Default;
			buttonStyle = UIElementButtonStyle.Default;
			hotTracking = defaultHotTracking;
			autoHideDelay2 = defaultDragWindowOpacity;
			captionColor = defaultDragWindowColor;
			hotTrackPane = null;
			hotTrackArea = HotTrackPaneArea.None;
			captionButtonAlignment = Infragistics.Win.UltraWinDock.CaptionButtonAlignment.Far;
			isSplitterVisible = defaultShowDisabledButtons;
			animationFlag = false;
			animationSpeed = defaultAnimationSpeed;
			animationEnabled = defaultAnimationEnabled;
			storedWindowStyle = defaultWindowStyle;
			captionStyle = Infragistics.Win.UltraWinDock.CaptionStyle.Default;
			captionTextColor = Color.Transparent;
			allowDropFlag = defaultAllowDrop;
			isCopying = false;

			lowestSentinelValue = int.MinValue + 1;
			lastCheckedPanesVersion = int.MinValue;
			hybridDictionary = null;
			isDisposing = false;
			toolTipControl = null;
			activePaneChangedHandler = null;
			dockAreaChangedHandler = null;
			autoHideHandler = null;
			dragManager = null;
			isDraggingPane = false;
			hostForm = null;
			contextMenuManager = null;
			contextMenuHandler = null;
			initStarted = false;
			captionElement = null;
			hideFloatingWindowsAtDesignTime = false;
			dragTargetElement = null;
			isResumingLayout = false;
			hitElement = null;
			isTabHovered = false;
			isRefreshSuppressed = false;
			activeForm = null;
			initializingCollections = false;
			isLoadComplete = false;
			serializationBuffer = null;
			asyncResult = null;

			System.Runtime.Serialization.SerializationEntry e;
			System.Runtime.Serialization.SerializationInfoEnumerator enumerator = info.GetEnumerator();

			// Entries are applied in stream order. Each case writes one field, so the order only
			// matters for the cases that go through property setters.
			while( enumerator.MoveNext() )
			{
				e = enumerator.Current;
				object serializedElement;
				string str = e.Name;
				// A null entry name cannot be looked up, so it is skipped.
				if (str == null)
					continue;
				// The variable is reused: it holds the entry name for the lookup, then the boxed
				// index that the lookup returns.
				serializedElement = str;
		
				// Names that are not in the table come back null and are skipped, so unrecognised
				// entries in the stream are ignored rather than failing. On success the variable
				// holds the boxed int index instead of the name.
				if ( (serializedElement = PaneSettingsKeyIndex.PropertyIndex[serializedElement]) == null )
					continue;

				// Table values are boxed ints, so this unboxing cast must stay int. Keys added
				// with another numeric type would throw InvalidCastException here.
				switch ((int)serializedElement)
				{
					case 0:
					{
						appearances = (AppearancesCollection)Utils.DeserializeProperty(e, typeof(AppearancesCollection), appearances);						break;
					}
					case 1:
					{
						autoHideDelay = (int)Utils.DeserializeProperty(e, typeof(int), autoHideDelay);						break;
					}
					case 2:
					{
						// The "BorderStyleSplitterBars" entry is written to captionBorderStyle,
						// which is the field the BorderStyleSplitterBars property reads. Entry
						// names and field names differ throughout, and the table key is what
						// decides the target.
						captionBorderStyle = (UIElementBorderStyle)Utils.DeserializeProperty(e, typeof(UIElementBorderStyle), captionBorderStyle);						break;
					}
					case 3:
					{
						// The "BorderStyleUnpinnedTabArea" entry is written to borderStyle, the
						// field behind BorderStyleUnpinnedTabArea.
						borderStyle = (UIElementBorderStyle)Utils.DeserializeProperty(e, typeof(UIElementBorderStyle), borderStyle);						break;
					}
					case 4:
					{
						controlPaneCollection = (DockableControlPanesCollection)Utils.DeserializeProperty(e, typeof(DockableControlPanesCollection), controlPaneCollection);						break;
					}
					case 5:
					{
						groupSettings = (GroupSettings)Utils.DeserializeProperty(e, typeof(GroupSettings), groupSettings);						break;
					}
					case 6:
					{
						paneSettings = (PaneSettings)Utils.DeserializeProperty(e, typeof(PaneSettings), paneSettings);						break;
					}
					case 7:
					{
						dragWindowStyle = (DragWindowStyle)Utils.DeserializeProperty(e, typeof(DragWindowStyle), dragWindowStyle);						break;
					}
					case 8:
					{
						// Unlike most cases, this one assigns through the Cursor property rather
						// than a field, so any logic in that setter runs during deserialization.
						this.Cursor = (Cursor)Utils.DeserializeProperty(e, typeof(Cursor), this.Cursor);						break;
					}
					case 9:
					{
						dockAreaCollection = (DockAreasCollection)Utils.DeserializeProperty(e, typeof(DockAreasCollection), dockAreaCollection);						break;
					}
					case 10:
					{
						captionImageSize = (Size)Utils.DeserializeProperty(e, typeof(Size), captionImageSize);						break;
					}
					case 11:
					{
						imageSizeTab = (Size)Utils.DeserializeProperty(e, typeof(Size), imageSizeTab);						break;
					}
					case 12:
					{
						scaleImage = (ScaleImage)Utils.DeserializeProperty(e, typeof(ScaleImage), scaleImage);						break;
					}
					case 13:
					{
						// The "ShowCloseButton" entry lands in isDockingAllowed. Cases 13 to 18
						// each pair a Show* entry with the field named here, not with a field of
						// the same name.
						isDockingAllowed = (bool)Utils.DeserializeProperty(e, typeof(bool), isDockingAllowed);						break;
					}
					case 14:
					{
						isFloatingAllowed = (bool)Utils.DeserializeProperty(e, typeof(bool), isFloatingAllowed);						break;
					}
					case 15:
					{
						isPinningAllowed = (bool)Utils.DeserializeProperty(e, typeof(bool), isPinningAllowed);						break;
					}
					case 16:
					{
						isCaptionVisible = (bool)Utils.DeserializeProperty(e, typeof(bool), isCaptionVisible);						break;
					}
					case 17:
					{
						isAutoHideAllowed = (bool)Utils.DeserializeProperty(e, typeof(bool), isAutoHideAllowed);						break;
					}
					case 18:
					{
						isTabsVisible = (bool)Utils.DeserializeProperty(e, typeof(bool), isTabsVisible);						break;
					}
					case 19:
					{
						splitterBarAppearanceHolder = (AppearanceHolder)Utils.DeserializeProperty(e, typeof(AppearanceHolder), splitterBarAppearanceHolder);						break;
					}
					case 20:
					{
						unpinnedTabAppearanceHolder = (AppearanceHolder)Utils.DeserializeProperty(e, typeof(AppearanceHolder), unpinnedTabAppearanceHolder);						break;
					}
					case 21:
					{
						splitterBarWidth = (int)Utils.DeserializeProperty(e, typeof(int), splitterBarWidth);						break;
					}
					case 22:
					{
						contextMenuEnabled = (bool)Utils.DeserializeProperty(e, typeof(bool), contextMenuEnabled);						break;
					}
					case 23:
					{
						defaultableFlag = (DefaultableBoolean)Utils.DeserializeProperty(e, typeof(DefaultableBoolean), defaultableFlag);						break;
					}
					case 24:
					{
						buttonStyle = (UIElementButtonStyle)Utils.DeserializeProperty(e, typeof(UIElementButtonStyle), buttonStyle);						break;
					}
					case 25:
					{
						hotTracking = (bool)Utils.DeserializeProperty(e, typeof(bool), hotTracking);						break;
					}
					case 26:
					{
						captionColor = (Color)Utils.DeserializeProperty(e, typeof(Color), captionColor);						break;
					}
					case 27:
					{
						// The "DragWindowOpacity" entry is stored in autoHideDelay2, a double that
						// defaults to 0.5.
						autoHideDelay2 = (double)Utils.DeserializeProperty(e, typeof(double), autoHideDelay2);						break;
					}
					case 28:
					{
						captionButtonAlignment = (CaptionButtonAlignment)Utils.DeserializeProperty(e, typeof(CaptionButtonAlignment), captionButtonAlignment);						break;
					}
					case 29:
					{
						isSplitterVisible = (bool)Utils.DeserializeProperty(e, typeof(bool), isSplitterVisible);						break;
					}
					case 30:
					{
						animationEnabled = (bool)Utils.DeserializeProperty(e, typeof(bool), animationEnabled);						break;
					}
					case 31:
					{
						animationSpeed = (AnimationSpeed)Utils.DeserializeProperty(e, typeof(AnimationSpeed), animationSpeed);						break;
					}
					case 32:
					{
						storedWindowStyle = (WindowStyle)Utils.DeserializeProperty( e, typeof( WindowStyle ), storedWindowStyle );
						break;
					}
					case 33:
					{
						captionStyle = (CaptionStyle)Utils.DeserializeProperty( e, typeof( CaptionStyle ), captionStyle );
						break;
					}
					case 34:
					{
						captionTextColor = (Color)Utils.DeserializeProperty( e, typeof( Color ), captionTextColor );
						break;
					}
					case 35:
					{
						allowDropFlag = (bool)Utils.DeserializeProperty( e, typeof( bool ), allowDropFlag );
						break;
					}
					case 36:
					{
						// Cases 36 to 39 assign through properties, so their setters run while
						// other fields may still hold defaults.
						this.SupportThemes = (bool)Utils.DeserializeProperty( e, typeof( bool ), this.SupportThemes );
						break;
					}
					case 37:
					{
						AlphaBlendEnabled = (bool)Utils.DeserializeProperty( e, typeof( bool ), AlphaBlendEnabled );
						break;
					}
					case 38:
					{
						this.FlatMode = (bool)Utils.DeserializeProperty( e, typeof( bool ), FlatMode );
						break;
					}
					case 39:
					{
						this.AlphaBlendMode = (AlphaBlendMode)Utils.DeserializeProperty( e, typeof( AlphaBlendMode ), AlphaBlendMode );
						break;
					}
					// Table values with no case here are ignored.
					default:
					{
						break;
					}
				}	
			}
		}

		#endregion // Serialize / Deserialize

		#region Appearances

		/// <summary>
		/// Provides access to the appearances collection.
		/// </summary>
		/// <value>Returns the collection of appearances at this level</value>
		/// <remarks>
		/// <para class="body">You can add appearance objects to the collection by invoking the <b>Add()</b> method.</para>
		/// </remarks>
		[DescriptionLocalized("LD_UltraDockManager_P_Appearances")]
		[CategoryLocalized("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearancesCollection Appearances
		{
			get
			{
				if (appearances == null)
				{
					// The collection is created on first read and hooked to the change handler, so
					// reading Appearances always returns a non-null collection.
					appearances = new AppearancesCollection(this);
					
					appearances.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return appearances;
			}

			set
			{
				// Instances are compared by reference. Assigning the current collection again does
				// nothing and raises no notification.
				if (value != this.appearances)
				{
					// The handler is removed from the old collection first, so a replaced
					// collection no longer forwards its changes to this manager.
					if (this.appearances != null)
					{
						((SubObjectBase)this.appearances).SubObjectPropChanged -= this.SubObjectPropChangeHandler;
					}

					this.appearances = value;

					if (this.appearances != null)
					{
						((SubObjectBase)this.appearances).SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					this.NotifyPropChange(PropertyIds.Appearances);
				}
			}
		}

		/// <summary>
		/// Used during code generation to determine if the Appearances property should be serialized.
		/// </summary>
		/// <returns>True if the Appearances collection has any members</returns>
		[EditorBrowsable(EditorBrowsableState.Never)]
		protected bool ShouldSerializeAppearances()
		{
			// Only a non-empty collection is written by the designer. Checking the field directly
			// avoids creating a collection just to test it.
			return null != this.appearances && this.appearances.Count > 0;
		}

		/// <summary>
		/// Used during code generation to reset the value of the Appearances collection
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public void ResetAppearances()
		{
			if (null != this.appearances)
			{	
				((SubObjectBase)this.appearances).SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				// The collection is dropped rather than cleared. The next read of Appearances
				// creates a fresh, empty one.
				this.appearances = null;
				this.NotifyPropChange(PropertyIds.Appearances);
			}				
		}		
		#endregion Appearances

		#region ActivePane

		/// <summary>
		/// Returns the currently active control pane.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public DockableControlPane ActivePane
		{
			get
			{
				// The active pane is resolved lazily. The result can still be null if
				// UpdateActivePane finds none.
				if (this.activePane == null)
					this.UpdateActivePane();

				return this.activePane;
			}
		}

		#endregion ActivePane

		#region AutoHideDelay

		/// <summary>
		/// Specifies the delay, in milliseconds, used when automatically hiding panes.
		/// </summary>
		/// <remarks>
		/// Negative values are treated as 0.
		/// </remarks>
		[CategoryLocalized("LC_Behavior")]
		[DefaultValue(defaultAutoHideDelay)]
		[DescriptionLocalized("LD_UltraDockManager_P_AutoHideDelay")]
		public int AutoHideDelay
		{
			get { return this.autoHideDelay; }
			set
			{
				// The comparison uses the raw value before clamping. Setting -5 while the delay is
				// already 0 passes this check, clamps back to 0 and still raises a change
				// notification.
				if (this.autoHideDelay == value)
					return;

				// Negative delays are stored as 0, as the remarks promise. For example, -200
				// becomes 0, and 750 stays 750.
				this.autoHideDelay = Math.Max(0, value);

				this.NotifyPropChange(PropertyIds.AutoHideDelay);
			}
		}

		#endregion AutoHideDelay

		#region BorderStyle Properties

		#region BorderStyleSplitterBars

		///<summary>Border style of splitter bars</summary>
		///
		///<remarks>
		///
		///<p><b>BorderStyleSplitterBars</b> specifies the appearance and border style of the SplitterBars.
		///By default <b>BorderStyleSplitterBars</b> is set to <b>Default</b>.</p>
		///</remarks>
		[DescriptionLocalized("LD_UltraDockManager_P_BorderStyleSplitterBars")]
		[CategoryLocalized("LC_Appearance")]
		[DefaultValue(UIElementBorderStyle.Default)]
		public UIElementBorderStyle BorderStyleSplitterBars
		{
			get { return this.captionBorderStyle; }
			set
			{
				if (this.captionBorderStyle == value)
					return;

				// Validation happens before the store, so the field never holds an undefined enum
				// value. Because the equality check runs first, assigning the current value never
				// throws.
				if (!Enum.IsDefined(typeof(UIElementBorderStyle), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementBorderStyle));

				this.captionBorderStyle = value;

				// Child elements are dirtied so the splitter bars are drawn again with the new
				// border.
				this.DirtyChildElements();

				this.NotifyPropChange(PropertyIds.BorderStyleSplitterBars);
			}
		}

		/// <summary>
		/// Resolved value that accounts for the BorderStyleSplitterBars setting, the WindowStyle and FlatMode.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public UIElementBorderStyle BorderStyleSplitterBarsResolved
		{
			get
			{
				UIElementBorderStyle borderStyle = this.captionBorderStyle;

				// Only Default is resolved here; an explicit style passes through unchanged. VC6
				// window style gives RaisedSoft, design mode gives Solid, and anything else gives
				// None. FlatMode is applied afterwards in every case.
				if ( borderStyle == UIElementBorderStyle.Default )
				{
					if ( this.WindowStyle == Infragistics.Win.UltraWinDock.WindowStyle.VC6  )
						borderStyle = UIElementBorderStyle.RaisedSoft;
					else if ( this.IsDesignMode )
						borderStyle = UIElementBorderStyle.Solid;
					else
						borderStyle = UIElementBorderStyle.None;
				}

				return DrawUtility.AdjustBorderStyle(borderStyle, this.FlatMode);
			}
		}
		#endregion // BorderStyleSplitterBars

		#region BorderStyleUnpinnedTabArea

		///<summary>Border style of TabGroup</summary>
		///
		///<remarks>
		///
		///<p><b>BorderStyleUnpinnedTabArea</b> specifies the appearance and border style of the UnpinnedTabArea 
		///(TabGroup). By default <b>BorderStyleUnpinnedTabArea</b> is set to <b>Default</b>.</p>
		///</remarks>
		[DescriptionLocalized("LD_UltraDockManager_P_BorderStyleUnpinnedTabArea")]
		[CategoryLocalized("LC_Appearance")]
		[DefaultValue(UIElementBorderStyle.Default)]
		public UIElementBorderStyle BorderStyleUnpinnedTabArea
		{
			get
			{
				return this.borderStyle;
			}

			set
			{
				if ( this.borderStyle != value )
				{
					// Undefined values throw before the field or the unpinned tabs change.
					if ( !Enum.IsDefined(typeof(UIElementBorderStyle), value) )
						throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementBorderStyle));

					this.borderStyle = value;

					// The unpinned tab areas are invalidated before the change notification is
					// raised.
					this.InvalidateUnpinnedTabs( true, true );

					// Notify property changed
					//
					this.NotifyPropChange( PropertyIds.BorderStyleUnpinnedTabArea );
				}
			}
		}

		/// <summary>
		/// Resolved value that accounts for the BorderStyleUnpinnedTabArea setting and FlatMode.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public UIElementBorderStyle BorderStyleUnpinnedTabAreaResolved
		{
			get 
			{ 
				UIElementBorderStyle borderStyle = this.borderStyle;
				// Default resolves to None here, and there is no design-mode or window-style
				// branch as there is for splitter bars. FlatMode is then applied.
				if ( borderStyle == UIElementBorderStyle.Default )
					borderStyle = UIElementBorderStyle.None;
				return DrawUtility.AdjustBorderStyle(borderStyle, this.FlatMode);
			}
		}
		#endregion // BorderStyleUnpinnedTabArea 

		#endregion // BorderStyle Properties

		#region ControlPanes
		/// <summary>
		/// Returns the collection of DockControlPanes for the dock manager.
		/// </summary>
		/// <value>ControlPanes collection of DockControlPanes for this DockManager</value>
		/// <remarks>
		/// DockableControlPanes may be managed like an ArrayList. To access the collection, 
		/// the <b>ControlPanes</b> property may be used.
		/// DockableControlPanes cannot be used until they have been added to the collection.
		/// <p/>
		/// <p class="note">Once added to the collection, changing the dockable control pane's <b>DesignerId</b> property 
		/// will cause indeterminate behavior.</p>
		/// </remarks>
		[CategoryLocalized("LC_Collection")]
		[DescriptionLocalized("LD_UltraDockManager_P_ControlPanes")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DockableControlPanesCollection ControlPanes
		{
			get 
			{
				// The collection is created on first read. It is linked to this owner only once
				// the manager is initialized.
				if ( this.controlPaneCollection == null )
				{
					this.controlPaneCollection = new DockableControlPanesCollection();

					if ( this.IsInitialized )
						this.controlPaneCollection.InitFromOwner(this);
					// The collection is hooked through SubObjectPropChangeHandler, as the other
					// sub-objects are.
					this.controlPaneCollection.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.controlPaneCollection;
			}
		}

		/// <summary>
		/// Used during code generation to determine if the ControlPanes collection should be serialized.
		/// </summary>
		/// <returns>True if any controlpanes have been added to the DockableControlPanesCollection</returns>
		protected bool ShouldSerializeControlPanes()
		{
			// Only a non-empty collection is serialized, and the field is checked directly so the
			// getter does not create one.
			return null != this.controlPaneCollection && this.controlPaneCollection.Count > 0;
		}

		/// <summary>
		/// Used during code generation to reset the value of the ControlPanes collection
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetControlPanes()
		{
			if (null != this.controlPaneCollection)
			{
				// Unlike ResetAppearances, this keeps the same collection instance and its
				// subscription, and only removes its items.
				this.controlPaneCollection.Clear();
			}
		}

		#endregion ControlPanes
		
		#region PaneSettings
		/// <summary>
		/// Specifies the default settings for all control panes.
		/// </summary>
		/// <value>A PaneSettings object that represents the default settings of all DockablePanes belonging to this UltraDockManager.</value>
		/// <remarks>
		/// The settings retrieved from DefaultPaneSettings apply to all dockable 
		/// control panes objects managed by an UltraDockManager. These settings 
		/// can be individually overridden by using the PaneSettings object.
		/// </remarks>
		[CategoryLocalized("LC_Appearance")]
		[DescriptionLocalized("LD_UltraDockManager_P_DefaultPaneSettings")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public PaneSettings DefaultPaneSettings
		{
			get 
			{
				if ( this.paneSettings == null )
				{
					// The dock manager is set before the handler is attached, and both happen only
					// once, on first read.
					this.paneSettings = new PaneSettings();
					this.paneSettings.SetDockManager(this);
					this.paneSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.paneSettings;
			}
		}

		/// <summary>
		/// Specifies whether a DefaultPaneSettings object exists.
		/// </summary>
		/// <value>A boolean that indicates if a DefaultPaneSettings object has been created.</value>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasDefaultPaneSettings
		{
			get
			{
				// This tests the field without going through DefaultPaneSettings, which would
				// create the object.
				return this.paneSettings != null;
			}
		}

		/// <summary>
		/// Used during code generation to determine if the DefaultPaneSettings property should be serialized.
		/// </summary>
		/// <returns>True if we have a DefaultPaneSettings object and we need to serialize it.</returns>
		protected bool ShouldSerializeDefaultPaneSettings()
		{
			// HasDefaultPaneSettings short-circuits, so the check never creates a settings object
			// just to ask whether it needs serializing.
			return this.HasDefaultPaneSettings && this.paneSettings.ShouldSerialize();
		}

		/// <summary>
		/// Used during code generation to Reset the DefaultPaneSettings.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDefaultPaneSettings()
		{
			// If the settings were never created, there is nothing to reset, and reading
			// DefaultPaneSettings here would create them needlessly.
			if ( !this.HasDefaultPaneSettings )
				return;

			this.paneSettings.Reset();
		}
		#endregion PaneSettings

		#region DefaultGroupSettings
		
		/// <summary>
		/// Specifies the default settings for DockablePaneGroups.
		/// </summary>
		/// <value>Specifies the default settings for DockablePaneGroups.</value>
		/// <remarks>
		/// These settings are assigned to every pane with the same <b>GroupId</b>, 
		/// unless local settings are assigned to this DockablePane's DockablePaneSettings.
		/// </remarks>
		[CategoryLocalized("LC_Appearance")]
		[DescriptionLocalized("LD_UltraDockManager_P_DefaultGroupSettings")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GroupSettings DefaultGroupSettings
		{
			get 
			{
				if ( this.groupSettings == null )
				{
					// The object is created lazily, in the same order as the pane settings: owner
					// first, then the change handler.
					this.groupSettings = new GroupSettings();
					this.groupSettings.SetDockManager(this);
					this.groupSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.groupSettings;
			}
		}
		/// <summary>
		/// Specifies whether a DefaultGroupSettings object exists.
		/// </summary>
		/// <value>A boolean that indicates if a DefaultGroupSettings object has been created.</value>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasDefaultGroupSettings
		{
			get
			{
				return this.groupSettings != null;
			}
		}

		/// <summary>
		/// Used during code generation to determine if the DefaultGroupSettings property should be serialized.
		/// </summary>
		/// <returns>True if we have a DefaultGroupSettings object and we need to serialize it.</returns>
		protected bool ShouldSerializeDefaultGroupSettings()
		{
			// The check short-circuits on HasDefaultGroupSettings, so no GroupSettings is created
			// just to be tested.
			return this.HasDefaultGroupSettings && this.groupSettings.ShouldSerialize();
		}

		/// <summary>
		/// Used during code generation to Reset the DefaultGroupSettings.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDefaultGroupSettings()
		{
			// Returning early avoids creating group settings only to reset them.
			if ( !this.HasDefaultGroupSettings )
				return;

			this.groupSettings.Reset();
		}
		#endregion DefaultGroupSettings

		#region DragWindowStyle

		/// <summary>
		/// Represents the shape of the drag window.
		/// </summary>
		/// <value>One of the DragWindowStyle enumerations</value>
		/// <seealso cref="DragWindowStyle"/>
		[CategoryLocalized("LC_Appearance")]
		[DescriptionLocalized("LD_UltraDockManager_P_DragWindowStyle")]
		[DefaultValue(defaultDragWindowStyle)]
		public DragWindowStyle DragWindowStyle
		{
			get 
			{
				return this.dragWindowStyle;
			}

			set 
			{
				if (this.dragWindowStyle == value)
					return;

				// Undefined values throw before the store, so dragWindowStyle always holds a
				// defined value.
				if (!Enum.IsDefined(typeof(DragWindowStyle), value) )
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DragWindowStyle));

				this.dragWindowStyle = value;
				// Notify property changed
				//
				this.NotifyPropChange( PropertyIds.DragWindowStyle );
			}
		}
		#endregion DragWindowStyle

	
		#region Pane index and layout hooks

		// The index of all panes by their internal id, rebuilt by RebuildPaneIndex.
		private System.Collections.Specialized.HybridDictionary allPanes = null;

		// Set while the docking layout is suspended.
		private bool isLayoutSuspended = false;

		private ArrayList windowDockingAreas = null;

		private System.Collections.Specialized.HybridDictionary m_dockablePanesModelIdMap
		{
			get
			{
				this.RebuildPaneIndex();
				return this.allPanes ?? new System.Collections.Specialized.HybridDictionary();
			}
		}

		private Stream[] m_backdropImageStreams
		{
			get { return this.buttonImageStreams; }
			set { this.buttonImageStreams = value; }
		}

		/// <summary>Returns the pane with the internal id, or null.</summary>
		internal KeyedSubObjectBase GetPaneFromInternalId( Guid internalId )
		{
			return this.m_dockablePanesModelIdMap[ internalId.ToString() ] as KeyedSubObjectBase;
		}

		/// <summary>A pane was added to a group: it is indexed and placed in the layout.</summary>
		internal void OnPaneAdded( DockablePaneBase pane )
		{
			this.IncrementPanesVersion();
			if ( !this.IsInitializing && null != this.HostControl && null != pane.DockAreaPane )
				this.RepositionPaneWithLayout( pane );
		}

		/// <summary>A pane was removed from a group: a control pane gives up its window.</summary>
		internal void OnPaneRemoved( DockablePaneBase pane )
		{
			this.IncrementPanesVersion();
			DockableControlPane controlPane = pane as DockableControlPane;
			if ( null != controlPane && !controlPane.IsBeingRepositioned && null != controlPane.Container )
				this.RemoveControlPaneContainer( controlPane );
		}

		/// <summary>A dock area was added: its panes are placed in the layout.</summary>
		internal void HookupToPane( DockAreaPane pane )
		{
			this.IncrementPanesVersion();
			if ( this.IsInitializing || null == this.HostControl )
				return;
			foreach ( DockablePaneBase child in pane.Panes )
				this.RepositionPaneWithLayout( child );
		}

		/// <summary>A dock area was removed: its containers are taken off the form.</summary>
		internal void UnhookFromPane( DockAreaPane pane )
		{
			this.IncrementPanesVersion();
			if ( null != this.HostControl )
				this.RemoveDockAreaPane( pane );
		}

		/// <summary>Shows a floating dock area's window only while the area has a visible pane.</summary>
		private void VerifyParentFloatingPane_HelperMethod( DockAreaPane pane )
		{
			if ( DockedLocation.Floating != pane.DockedLocation || null == pane.Container )
				return;
			FloatingWindowContainer window = pane.Container.Parent as FloatingWindowContainer;
			if ( null != window )
				window.Visible = this.Visible && pane.IsVisible;
		}

		#endregion Pane index and layout hooks

		#region ButtonIcon

		/// <summary>
		/// The images of the pane caption buttons; the values index the cached images, so they run
		/// from zero without gaps.
		/// </summary>
		internal enum ButtonIcon
		{
			Close, CloseVC, Maximize, MaximizeWinVC, MaximizeWinVCRotated, Minimize, MinimizeWinVC,
			MinimizeWinVCRotated, PinIn, PinOut, Restore
		}

		#endregion ButtonIcon
	}
}
