using System;
using System.ComponentModel;
using System.Drawing;

namespace Infragistics.Win.UltraWinDock
{
    /// <summary>
    /// Settings for one group of panes; every field starts at its Default member, which means
    /// "inherit", and GroupSettingsResolved falls back to the manager's shared defaults and then to
    /// built-in values.
    /// </summary>
    [System.ComponentModel.TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [Serializable()]
    public class GroupSettings : Infragistics.Shared.SubObjectBase 
        , System.Runtime.Serialization.ISerializable
    {
        #region Member Variables

        /// <summary>
        /// Set once through SetDockManager; while null, the tab area appearance is created without
        /// a change subscription or an appearance collection.
        /// </summary>
        private UltraDockManager    manager             = null;

        private Location                                    captionLocation     = Location.Default;
        private CloseButtonBehavior                         closeButtonBehavior = CloseButtonBehavior.Default;
        private PinButtonBehavior                           pinButtonBehavior   = PinButtonBehavior.Default;
        private Infragistics.Win.UIElementButtonStyle       slidingGroupButtonStyle = Infragistics.Win.UIElementButtonStyle.Default;
        private Win.DefaultableOrientation                  slidingGroupOrientation = DefaultableOrientation.Default;
        private Infragistics.Win.AppearanceHolder           tabAreaAppearance   = null;
        private Location                                    tabLocation         = Location.Default;
        private Infragistics.Win.UltraWinTabs.TabSizing     tabSizing           = Infragistics.Win.UltraWinTabs.TabSizing.Default;
        private Infragistics.Win.UltraWinTabs.TabStyle      tabStyle            = Win.UltraWinTabs.TabStyle.Default;

        #endregion Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="GroupSettings"/>.
        /// </summary>
        public GroupSettings()
        {
        }

        #endregion Constructor

        #region ISerializable

        // This is the constructor for the ISerializable interface
        protected GroupSettings(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            // Entries are matched by name, so missing or unknown names are skipped and the field
            // keeps its initial Default value.
            System.Runtime.Serialization.SerializationInfoEnumerator enumerator = info.GetEnumerator();

            while (enumerator.MoveNext())
            {
                System.Runtime.Serialization.SerializationEntry entry = enumerator.Current;

                switch (entry.Name)
                {
                    case "CaptionLocation":
                        // The current field value is passed as the fallback for when the entry
                        // cannot be converted.
                        this.captionLocation = (Location)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(Location), this.captionLocation);
                        break;

                    case "CloseButtonBehavior":
                        this.closeButtonBehavior = (CloseButtonBehavior)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(CloseButtonBehavior), this.closeButtonBehavior);
                        break;

                    case "PinButtonBehavior":
                        this.pinButtonBehavior = (PinButtonBehavior)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(PinButtonBehavior), this.pinButtonBehavior);
                        break;

                    case "TabAreaAppearance":
                        // Restored holder is not subscribed to change notifications here;
                        // SetDockManager adds that once a manager is attached.
                        this.tabAreaAppearance = (Infragistics.Win.AppearanceHolder)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(Infragistics.Win.AppearanceHolder), this.tabAreaAppearance);
                        break;

                    case "Tag":
                        this.DeserializeTag(entry);
                        break;

                    // The stored key "SlidingButtonGroupStyle" differs from the property name; it
                    // must match the key written in GetObjectData or saved settings stop
                    // round-tripping.
                    case "SlidingButtonGroupStyle":
                        this.slidingGroupButtonStyle = (Infragistics.Win.UIElementButtonStyle)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(Infragistics.Win.UIElementButtonStyle), this.slidingGroupButtonStyle);
                        break;

                    case "SlidingGroupOrientation":
                        this.slidingGroupOrientation = (DefaultableOrientation)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(DefaultableOrientation), this.slidingGroupOrientation);
                        break;

                    case "TabLocation":
                        this.tabLocation = (Location)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(Location), this.tabLocation);
                        break;

                    case "TabSizing":
                        this.tabSizing = (Infragistics.Win.UltraWinTabs.TabSizing)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(Infragistics.Win.UltraWinTabs.TabSizing), this.tabSizing);
                        break;

                    case "TabStyle":
                        this.tabStyle = (Infragistics.Win.UltraWinTabs.TabStyle)Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, typeof(Infragistics.Win.UltraWinTabs.TabStyle), this.tabStyle);
                        break;
                }
            }
        }

        /// <summary>
        /// Only non-default values are written, so a settings object with nothing set serializes
        /// with no property entries and reads back as all Default.
        /// </summary>
        void System.Runtime.Serialization.ISerializable.GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            // Fixed assembly name so the stream resolves to this assembly on load rather than the
            // assembly of the actual type.
            info.AssemblyName = "Infragistics.Win.UltraWinDock";

            if (this.captionLocation != Location.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "CaptionLocation", this.captionLocation);

            if (this.closeButtonBehavior != CloseButtonBehavior.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "CloseButtonBehavior", this.closeButtonBehavior);

            if (this.pinButtonBehavior != PinButtonBehavior.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "PinButtonBehavior", this.pinButtonBehavior);

            // Appearance is written only when a holder exists, has an appearance and reports
            // something to serialize.
            if (this.ShouldSerializeTabAreaAppearance())
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "TabAreaAppearance", this.tabAreaAppearance);

            this.SerializeTag(info);

            // Key must stay "SlidingButtonGroupStyle" to match the constructor's case label.
            if (this.slidingGroupButtonStyle != Infragistics.Win.UIElementButtonStyle.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "SlidingButtonGroupStyle", this.slidingGroupButtonStyle);

            if (this.slidingGroupOrientation != DefaultableOrientation.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "SlidingGroupOrientation", this.slidingGroupOrientation);

            if (this.tabLocation != Location.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "TabLocation", this.tabLocation);

            if (this.tabSizing != Infragistics.Win.UltraWinTabs.TabSizing.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "TabSizing", this.tabSizing);

            if (this.tabStyle != Infragistics.Win.UltraWinTabs.TabStyle.Default)
                Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "TabStyle", this.tabStyle);
        }

        #endregion // ISerializable

        #region Clone

        /// <summary>
        /// Returns a clone of this object.
        /// </summary>
        public object Clone()
        {
            // The clone has no dock manager, so its tab area appearance is not linked to any
            // manager collection or change handler.
            GroupSettings clone = new GroupSettings();
            clone.InitializeFrom(this);
            return clone;
        }

        #endregion // Clone

        #region Properties

        /// <summary>
        /// Returns or sets the location of the caption for a DockableGroupPane.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// Returns or sets the location of the caption for a <see cref="DockableGroupPane"/>.  Dockable group panes typically have headers (caption) at the bottom or top of the pane.
        /// </p>
        /// <p class="body">
        /// <b>CaptionLocation</b> determines the location of the header and although defaults can be set for all <see cref="DockableGroupPane"/>s within the <see cref="UltraDockManager"/> at the <see cref="UltraDockManager.GroupSettings"/> level, individual <see cref="DockableGroupPane"/>s can set their own specific settings for this property.  If unspecified, the value returned is inherited from the UltraDockManager setting.  For additional information check out the <see cref="Ordering of Resolution"/> topic.
        /// </p>
        /// <seealso cref="UltraDockManager.GroupSettings"/>
        /// </remarks>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_CaptionLocation")]
        [Infragistics.Shared.CategoryLocalized("LC_Appearance")]
        [DefaultValue(Location.Default)]
        public Location CaptionLocation
        {
            get
            {
                return this.captionLocation;
            }
            set
            {
                // Assigning the current value is a no-op with no validation and no change
                // notification.
                if (this.captionLocation != value)
                {
                    // Enum.IsDefined rejects cast integers outside the enum, for example
                    // (Location)99, before the field is touched.
                    if (!System.Enum.IsDefined(typeof(Location), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(Location));

                    this.captionLocation = value;

                    // Notification comes only after the field is stored, so listeners read the new
                    // value.
                    this.NotifyPropChange(PropertyIds.CaptionLocation);
                }
            }
        }

        /// <summary>
        /// Returns or sets the close button behavior.
        /// </summary>
		/// <remarks>
		/// <p class="body">Returns or sets the CloseButtonBehavior.  It specifies what happens when the user presses the 'close' button of the DockableGroupPane.</p>
		/// </remarks>
		/// <value>
		/// Setting this value to an illegal value will cause an <b>InvalidEnumArgumentException</b>.
		/// </value>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_CloseButtonBehavior")]
        [Infragistics.Shared.CategoryLocalized("LC_Behavior")]
        [DefaultValue(CloseButtonBehavior.Default)]
        public Infragistics.Win.UltraWinDock.CloseButtonBehavior CloseButtonBehavior
        {
            get
            {
                return this.closeButtonBehavior;
            }
            set
            {
                if (this.closeButtonBehavior != value)
                {
                    if (!System.Enum.IsDefined(typeof(CloseButtonBehavior), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(CloseButtonBehavior));

                    this.closeButtonBehavior = value;

                    this.NotifyPropChange(PropertyIds.CloseButtonBehavior);
                }
            }
        }

        /// <summary>
        /// Returns or sets the pin button behavior.
        /// </summary>
		/// <remarks>
		/// <p class="body">Returns or sets the PinButtonBehavior.  It specifies what happens when the user presses the 'pin' button of the DockableGroupPane.</p>
		/// </remarks>
		/// <value>
		/// Setting this value to an illegal value will cause an <b>InvalidEnumArgumentException</b>.
		/// </value>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_PinButtonBehavior")]
        [Infragistics.Shared.CategoryLocalized("LC_Behavior")]
        [DefaultValue(PinButtonBehavior.Default)]
        public Infragistics.Win.UltraWinDock.PinButtonBehavior PinButtonBehavior
        {
            get
            {
                return this.pinButtonBehavior;
            }
            set
            {
                if (this.pinButtonBehavior != value)
                {
                    if (!System.Enum.IsDefined(typeof(PinButtonBehavior), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(PinButtonBehavior));

                    this.pinButtonBehavior = value;

                    this.NotifyPropChange(PropertyIds.PinButtonBehavior);
                }
            }
        }

        /// <summary>
        /// Returns or sets the tab area appearance for the group.
        /// </summary>
        /// <remarks>
        /// <p class="note"><b>Important:</b> Setting this property to a new Appearance is different from changing any individual property on the appearance itself.  When a new appearance instance is assigned to this property it is automatically added to the dockmanager's appearance collection, whereas individual changes to an existing appearance object do not add this appearance to the dockmanager's collection.  If you wish to make individual property changes to an appearance and want it added to the dockmanages appearance collection you should use the <b>UltraDockManager.Appearances.Add</b> method to add that new appearance to the collection initially before making individual property changes.</p>
        /// </remarks>
        /// <seealso cref="GroupSettings.HasTabAreaAppearance"/>
        /// <seealso cref="ResetTabAreaAppearance"/>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_TabAreaAppearance")]
        [Infragistics.Shared.CategoryLocalized("LC_Appearance")]
        [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)]
        public Infragistics.Win.AppearanceBase TabAreaAppearance
        {
            // Reading this property creates an empty holder as a side effect, so use
            // HasTabAreaAppearance to test for a set appearance without allocating one.
            get
            {
                if (null == this.tabAreaAppearance)
                {
                    this.tabAreaAppearance = new Infragistics.Win.AppearanceHolder();

                    // Subscribe only when a manager exists; SetDockManager subscribes a holder
                    // that already exists when the manager arrives later.
                    if (this.manager != null)
                        this.tabAreaAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                // Reassigned on every read so the holder always points at the current manager's
                // appearance collection.
                if (null != this.manager)
                    this.tabAreaAppearance.Collection = this.manager.Appearances;

                return this.tabAreaAppearance.Appearance;
            }
            set
            {
                // Also runs when the holder has no appearance, so assigning to an empty holder
                // always stores the value and raises a notification.
                if (null == this.tabAreaAppearance || !this.tabAreaAppearance.HasAppearance || value != this.tabAreaAppearance.Appearance)
                {
                    if (null == this.tabAreaAppearance)
                    {
                        this.tabAreaAppearance = new AppearanceHolder();

                        if (this.manager != null)
                            this.tabAreaAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                    }

                    if (null != this.manager)
                        this.tabAreaAppearance.Collection = this.manager.Appearances;

                    this.tabAreaAppearance.Appearance = value;

                    this.NotifyPropChange(PropertyIds.TabAreaAppearance);
                }
            }
        }

        /// <summary>
        /// Indicates if tabAreaAppearance has been set.
        /// </summary>
        /// <seealso cref="TabAreaAppearance"/>
        /// <seealso cref="ResetTabAreaAppearance"/>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool HasTabAreaAppearance
        {
            get
            {
                // False both when no holder was created and when the holder is empty.
                return null != this.tabAreaAppearance && this.tabAreaAppearance.HasAppearance;
            }
        }

        /// <summary>
        /// Returns true if the TabAreaAppearance needs to be serialized.
        /// </summary>
        protected bool ShouldSerializeTabAreaAppearance()
        {
            return this.HasTabAreaAppearance && this.tabAreaAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Resets the TabAreaAppearance back to it's default (empty) state
        /// </summary>
        /// <seealso cref="TabAreaAppearance"/>
        /// <seealso cref="GroupSettings.HasTabAreaAppearance"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTabAreaAppearance()
        {
            // Nothing to reset, and no notification, when no appearance was set.
            if (this.HasTabAreaAppearance)
            {
                this.tabAreaAppearance.Reset();

                this.NotifyPropChange(PropertyIds.TabAreaAppearance);
            }
        }

        /// <summary>
        /// Returns or sets the location of the tabs for the DockableTabGroupPane.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// Returns or sets the location of the tabs for the <see cref="DockableTabGroupPane"/>.  Tabbed dockable group panes can display a set of tabs which appear and disappear based on the contents of each pane.  Typically tabs are either on top or on the bottom of the tab area but they can also be on the left or right and written vertically.
        /// </p>
        /// <p class="body">
        /// <b>TabLocation</b> determines the location of the tabs and although defaults can be set for all <see cref="DockableTabGroupPane"/>s within the <see cref="UltraDockManager"/> at the <see cref="UltraDockManager.GroupSettings"/> level, individual <see cref="DockableTabGroupPane"/>s can set their own specific settings for this property.  If unspecified, the value returned is inherited from the UltraDockManager setting.  For additional information check out the <see cref="Ordering of Resolution"/> topic.
        /// </p>
        /// <seealso cref="UltraDockManager.GroupSettings"/>
        /// </remarks>
		[Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_TabLocation")]
		[Infragistics.Shared.CategoryLocalized("LC_Appearance")]
		[DefaultValue(Location.Default)]
		public Location TabLocation
        {
            get
            {
                return this.tabLocation;
            }
            set
            {
                if (this.tabLocation != value)
                {
                    if (!System.Enum.IsDefined(typeof(Location), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(Location));

                    this.tabLocation = value;

                    this.NotifyPropChange(PropertyIds.TabLocation);
                }
            }
        }

        /// <summary>
        /// Returns or sets the sizing of the tabs for the DockableTabGroupPane.
        /// </summary>
        /// <seealso cref="UltraDockManager.GroupSettings"/>
		[Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_TabSizing")]
		[Infragistics.Shared.CategoryLocalized("LC_Appearance")]
		[DefaultValue(UltraWinTabs.TabSizing.Default)]
		public Infragistics.Win.UltraWinTabs.TabSizing TabSizing
        {
            get
            {
                return this.tabSizing;
            }
            set
            {
                if (this.tabSizing != value)
                {
                    if (!System.Enum.IsDefined(typeof(UltraWinTabs.TabSizing), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(UltraWinTabs.TabSizing));

                    this.tabSizing = value;

                    this.NotifyPropChange(PropertyIds.TabSizing);
                }
            }
        }

        /// <summary>
        /// Returns or sets the sliding group button style for the DockableControlPane.
        /// </summary>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_SlidingGroupButtonStyle")]
        [Infragistics.Shared.CategoryLocalized("LC_Appearance")]
        [DefaultValue(UIElementButtonStyle.Default)]
        public Infragistics.Win.UIElementButtonStyle SlidingGroupButtonStyle
        {
            get
            {
                return this.slidingGroupButtonStyle;
            }
            set
            {
                if (this.slidingGroupButtonStyle != value)
                {
                    if (!System.Enum.IsDefined(typeof(Infragistics.Win.UIElementButtonStyle), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(Infragistics.Win.UIElementButtonStyle));

                    this.slidingGroupButtonStyle = value;

                    this.NotifyPropChange(PropertyIds.SlidingGroupButtonStyle);
                }
            }
        }

        /// <summary>
        /// Gets/sets the sliding group orientation for the DockableGroupPane.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// DockableGroupPanes which are inside <see cref="DockAreaPane"/>s can be set to a slide out edge.  In this scenario, the <see cref="DockableGroupPane"/> would either display vertically or horizontally.  SlidingGroupOrientation determines how the sliding group is drawn.
        /// </p>
        /// <p class="body">
        /// Although defaults can be set for all <see cref="DockableGroupPane"/>s within the <see cref="UltraDockManager"/> at the <see cref="UltraDockManager.GroupSettings"/> level, individual <see cref="DockableGroupPane"/>s can set their own specific settings for this property.  If unspecified, the value returned is inherited from the UltraDockManager setting.  For additional information check out the <see cref="Ordering of Resolution"/> topic.
        /// </p>
        /// </remarks>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_SlidingGroupOrientation")]
        [Infragistics.Shared.CategoryLocalized("LC_Appearance")]
        [DefaultValue(Win.DefaultableOrientation.Default)]
        public Win.DefaultableOrientation SlidingGroupOrientation
        {
            get
            {
                return this.slidingGroupOrientation;
            }
            set
            {
                if (this.slidingGroupOrientation != value)
                {
                    if (!System.Enum.IsDefined(typeof(DefaultableOrientation), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(DefaultableOrientation));

                    this.slidingGroupOrientation = value;

                    this.NotifyPropChange(PropertyIds.SlidingGroupOrientation);
                }
            }
        }

        /// <summary>
        /// Gets/sets the tab style for the DockableTabGroupPane.
        /// </summary>
        /// <seealso cref="UltraDockManager.GroupSettings"/>
        [Infragistics.Shared.DescriptionLocalized("LD_GroupSettings_P_TabStyle")]
        [Infragistics.Shared.CategoryLocalized("LC_Appearance")]
        [DefaultValue(Infragistics.Win.UltraWinTabs.TabStyle.Default)]
        public Infragistics.Win.UltraWinTabs.TabStyle TabStyle
        {
            get
            {
                return this.tabStyle;
            }
            set
            {
                if (this.tabStyle != value)
                {
                    if (!System.Enum.IsDefined(typeof(UltraWinTabs.TabStyle), value))
                        throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(UltraWinTabs.TabStyle));

                    this.tabStyle = value;

                    this.NotifyPropChange(PropertyIds.TabStyle);
                }
            }
        }

        #endregion Properties

        #region Methods

        #region ShouldSerialize

        /// <summary>
        /// Returns true if any property is not set to its default value.
        /// </summary>
        /// <returns>True if any property is not set to its default value.</returns>
        public bool ShouldSerialize()
        {
            // Uses the public getters, which return the raw stored values, so this is true exactly
            // when some field differs from Default or the appearance needs serializing.
            return this.CaptionLocation != Location.Default
                || this.CloseButtonBehavior != CloseButtonBehavior.Default 
                || this.PinButtonBehavior != PinButtonBehavior.Default
                || this.SlidingGroupButtonStyle != Infragistics.Win.UIElementButtonStyle.Default
                || this.TabLocation != Location.Default
				|| this.TabSizing != Win.UltraWinTabs.TabSizing.Default
                || this.ShouldSerializeTabAreaAppearance()
                || this.SlidingGroupOrientation != DefaultableOrientation.Default
                || this.TabStyle != Infragistics.Win.UltraWinTabs.TabStyle.Default;
        }
        #endregion //ShouldSerialize

        #region Reset

		/// <summary>
		/// Resets all properties of this object to their default values.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void Reset()
        {
            // Goes through the property setters, so each field that actually changes raises its
            // own change notification.
            this.ResetTabAreaAppearance();
            this.ResetTag();

            this.CaptionLocation        = Location.Default;
            this.CloseButtonBehavior    = CloseButtonBehavior.Default;
            this.PinButtonBehavior      = PinButtonBehavior.Default;
            this.SlidingGroupButtonStyle= UIElementButtonStyle.Default;
            this.SlidingGroupOrientation= DefaultableOrientation.Default;
            this.TabLocation            = Location.Default;
            this.TabSizing              = UltraWinTabs.TabSizing.Default;
            this.TabStyle               = UltraWinTabs.TabStyle.Default;
        }

        #endregion Reset

        #region SetDockManager
        /// <summary>
        /// A manager can be attached once; repeating the same manager is ignored, and a different
        /// one after the first throws.
        /// </summary>
        internal void SetDockManager(UltraDockManager manager)
        {
            if (manager == this.manager)
                return;

            if (null != this.manager)
                throw new NotSupportedException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_3"));
            
            this.manager = manager;

            // Subscribes a holder created before the manager was known, such as one restored
            // during deserialization.
            if (null != this.tabAreaAppearance)
                this.tabAreaAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
        }
        #endregion //SetDockManager

        #region InitializeFrom
        /// <summary>
        /// Initializes this instance with the properties from the specified object.
        /// </summary>
        /// <param name="source">The object whose property values are to be used to initialize this object.</param>
        protected internal void InitializeFrom(GroupSettings source)
        {
            // Reset first so any property the source leaves at Default ends up at Default here as
            // well.
            this.Reset();

            // A null source leaves this instance fully reset.
            if (null == source)
                return;

            if (source.HasTabAreaAppearance)
            {
                // The getter is read only for its side effect of creating the holder and linking
                // it to the manager's collection.
                AppearanceBase app = this.TabAreaAppearance;   // create the appearance object if it doesn't already exists
                
                this.tabAreaAppearance.InitializeFrom(source.tabAreaAppearance);
            }
            else if (this.HasTabAreaAppearance)
                this.tabAreaAppearance.Reset();

            // Fields are assigned directly, skipping validation and per-property change
            // notifications.
            this.captionLocation        = source.CaptionLocation;
            this.closeButtonBehavior    = source.CloseButtonBehavior;
            this.pinButtonBehavior      = source.PinButtonBehavior;
            this.slidingGroupButtonStyle= source.SlidingGroupButtonStyle;
            this.slidingGroupOrientation= source.SlidingGroupOrientation;
            this.tabLocation            = source.TabLocation;
            this.tabSizing              = source.TabSizing;
            this.tabStyle               = source.TabStyle;

            // The tag is copied only when the source would serialize it, otherwise it stays at the
            // value Reset gave it.
            if (source.ShouldSerializeTag())
                this.tagValue = source.Tag;
        }
        #endregion //InitializeFrom

        #region OnSubObjectPropChanged

        /// <summary>
        /// Invoked when a property of a subobject has been modified.
        /// </summary>
        /// <param name="propChange">Object that describes the change.</param>
        protected override void OnSubObjectPropChanged(Infragistics.Shared.PropChangeInfo propChange)
        {
            // Only changes coming from the tab area's root appearance are forwarded, tagged as a
            // TabAreaAppearance change.
            if (this.HasTabAreaAppearance && propChange.Source == this.tabAreaAppearance.RootAppearance)
				this.NotifyPropChange(PropertyIds.TabAreaAppearance, propChange);
		}
        #endregion // OnSubObjectPropChanged

        #region OnDispose
        /// <summary>
        /// Disposes of the object.
        /// </summary>
        protected override void OnDispose()
        {
            // Unsubscribe before resetting the holder so the reset raises no notification back
            // into this disposing object.
            this.manager = null;

            if (this.tabAreaAppearance != null)
            {
                this.tabAreaAppearance.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                this.tabAreaAppearance.Reset();
                this.tabAreaAppearance = null;
            }

            base.OnDispose();
        }
        #endregion // OnDispose

        #endregion Methods
	}
    #region GroupSettingsResolved class
    /// <summary>
    /// Provides access to the resolved properties for specific DockableGroupPane instances.
    /// </summary>
    /// <seealso cref="UltraDockManager.GroupSettings"/>
    /// <seealso cref="UltraDockManager.DefaultGroupSettings"/>
    public class GroupSettingsResolved
    {
        #region Member variables

        /// <summary>
        /// Built-in fallbacks used when neither the group nor the manager sets a non-default value.
        /// </summary>
        internal const Win.UIElementButtonStyle DefaultSlidingButtonStyle = Win.UIElementButtonStyle.WindowsVista;
        
        internal const Location DefaultCaptionLocation = Location.Top;
        internal const DefaultableOrientation DefaultSlidingOrientation = Win.DefaultableOrientation.Horizontal;
        internal const Location DefaultTabLocation = Location.Bottom;

        private Infragistics.Win.UltraWinDock.UltraDockManager manager = null;

        private DockableGroupPane group = null;

        #endregion Member variables

        #region Constructor

		/// <summary>
		/// Initializes a new <b>GroupSettingsResolved</b>
		/// </summary>
		/// <param name="pane">The DockableGroupPane to resolve the properties for.</param>
        public GroupSettingsResolved(DockableGroupPane pane)
        {
            this.group = pane;
        }
        #endregion // Constructor

        #region Properties

        #region Public

        #region Manager
        /// <summary>
        /// An explicitly assigned manager takes precedence over the one reached through the group.
        /// </summary>
        internal UltraDockManager Manager
        {
            get
            {
                if (null != this.manager)
                    return this.manager;

                if (null != this.group)
                    return this.Group.Manager;

                return null;
            }
            set { this.manager = value; }
        }
		#endregion // Manager

		#endregion Public		
	
		#region Private

		#region Group

		private bool HasGroup
		{
			get
			{
				// A disposed group counts as absent, so resolution skips its settings.
				return null != this.group && !this.group.Disposed;
			}
		}

		private bool HasManager
		{
			get
			{
				return null != this.Manager;
			}
		}

		private DockableGroupPane Group
		{
			get
			{
				return this.group;
			}
		}
		
		#endregion Group	
	
		#endregion Private

        #region CaptionLocation

        /// <summary>
        /// Gets the location of the caption
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.CaptionLocation</b> returns the location for the header of the pane. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public Location CaptionLocation
        {
            get
            {
                // Resolution order is group settings, then manager defaults, then a docking-based
                // rule, then a constant; Default at any level means "look further".
                if ( (this.HasGroup) && (Location.Default != this.Group.GroupSettings.CaptionLocation) )
            		return this.Group.GroupSettings.CaptionLocation;

                if ( (this.HasManager) && (Location.Default != this.Manager.DefaultGroupSettings.CaptionLocation) )
            		return this.Manager.DefaultGroupSettings.CaptionLocation;

                // With IsVCStyleCaption, panes docked top or bottom get a Left caption and every
                // other location gets Top.
                if (this.HasManager && this.Manager.IsVCStyleCaption && this.HasGroup && null != this.Group.DockAreaPane )
                {
                    switch(this.Group.DockAreaPane.DockedLocation)
                    {
                        case DockedLocation.DockedBottom:
                        case DockedLocation.DockedTop:
                            return Location.Left;

                        default:
                            return Location.Top;
                    }
                }

                
                // Reached when there is no manager, no group, no dock area pane, or the style
                // check fails.
                return DefaultCaptionLocation; // last resort, return Default
            }
        }
        #endregion // CaptionLocation
    
        #region CloseButtonBehavior
        /// <summary>
        /// Gets the close button behavior
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.CloseButtonBehavior</b> returns the behaviour when the Close button is pressed. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public CloseButtonBehavior CloseButtonBehavior
        {
            get
            {
                if ( (this.HasGroup) && (CloseButtonBehavior.Default != this.Group.GroupSettings.CloseButtonBehavior) )
            		return this.Group.GroupSettings.CloseButtonBehavior;

                if ( HasManager && (CloseButtonBehavior.Default != this.Manager.DefaultGroupSettings.CloseButtonBehavior) )
            		return this.Manager.DefaultGroupSettings.CloseButtonBehavior;

                // Built-in fallback when both levels are Default or absent.
                return CloseButtonBehavior.CloseActiveTab; // last resort, return Default
            }
        }
        #endregion // CloseButtonBehavior
    
        #region PinButtonBehavior
        /// <summary>
        /// Gets the pin button behavior
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.PinButtonBehavior</b> returns the behaviour when the Pin button is pressed. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public PinButtonBehavior PinButtonBehavior
        {
            get
            {
                if ( HasGroup && PinButtonBehavior.Default != this.Group.GroupSettings.PinButtonBehavior )
            		return this.Group.GroupSettings.PinButtonBehavior;

                if ( HasManager && (PinButtonBehavior.Default != this.Manager.DefaultGroupSettings.PinButtonBehavior) )
            		return this.Manager.DefaultGroupSettings.PinButtonBehavior;

                return PinButtonBehavior.PinTabGroup; // last resort, return Default
            }
        }
        #endregion // PinButtonBehavior
    
        #region SlidingGroupOrientation
        /// <summary>
        /// Gets the orientation of the sliding tab group
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.SlidingGroupOrientation</b> returns the orientation of the tab group when it has autohidden. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public DefaultableOrientation SlidingGroupOrientation
        {
            get
            {
                if ((this.HasGroup) && (DefaultableOrientation.Default  != this.Group.GroupSettings.SlidingGroupOrientation))
            		return this.Group.GroupSettings.SlidingGroupOrientation;

                if ( (this.HasManager) && (DefaultableOrientation.Default != this.Manager.DefaultGroupSettings.SlidingGroupOrientation) )
            		return this.Manager.DefaultGroupSettings.SlidingGroupOrientation;

                // The sliding orientation runs across the docked edge: top and bottom give
                // Vertical, left and right give Horizontal.
                if ( this.HasGroup && null != this.Group.DockAreaPane )
                {
                    switch(this.Group.DockAreaPane.DockedLocation)
                    {
                        case DockedLocation.DockedBottom:
                        case DockedLocation.DockedTop:
                            return DefaultableOrientation.Vertical;
                        case DockedLocation.DockedLeft:
                        case DockedLocation.DockedRight:
                            return DefaultableOrientation.Horizontal;
                    }
                }


                // Used when there is no dock area pane or its docked location matches none of the
                // cases above.
                return DefaultSlidingOrientation; // last resort, return Default
            }
        }
        #endregion // SlidingGroupOrientation

        #region SlidingGroupButtonStyle
        /// <summary>
        /// Gets the style of the sliding group button
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.SlidingGroupButtonStyle</b> returns the style for the off screen button for a sliding group. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public UIElementButtonStyle  SlidingGroupButtonStyle 
        {
            get
            {
                if ((this.HasGroup) && (UIElementButtonStyle.Default != this.Group.GroupSettings.SlidingGroupButtonStyle))
            		return this.Group.GroupSettings.SlidingGroupButtonStyle;

                if ( (this.HasManager) && (UIElementButtonStyle.Default != this.Manager.DefaultGroupSettings.SlidingGroupButtonStyle ) )
            		return this.Manager.DefaultGroupSettings.SlidingGroupButtonStyle;

                return DefaultSlidingButtonStyle; // last resort, return Default
            }
        }
        #endregion // SlidingGroupButtonStyle
    
        #region TabLocation
        /// <summary>
        /// Gets the location of the tabs
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.TabLocation</b> returns the location of the tab row in the tab group. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public Location TabLocation
        {
            get
            {
                if ((this.HasGroup) && (Location.Default != this.Group.GroupSettings.TabLocation))
            		return this.Group.GroupSettings.TabLocation;

                if ((this.HasManager) && (Location.Default != this.Manager.DefaultGroupSettings.TabLocation) )
            		return this.Manager.DefaultGroupSettings.TabLocation;

                // When nothing is set, tabs go on the side opposite the resolved caption; for
                // example a Top caption gives Bottom tabs.
                switch (this.CaptionLocation)
                {
                    case Location.Top:      return Location.Bottom;
                    case Location.Bottom:   return Location.Top;
                    case Location.Right:    return Location.Left;
                    case Location.Left:     return Location.Right;
                    default:    return DefaultTabLocation; // last resort, return Default
                }
            }
        }
        #endregion // TabLocation
    
        #region TabSizing
        /// <summary>
        /// Gets the sizing of the tabs
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.TabSizing</b> returns the tab sizing for the tab group for the window. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public UltraWinTabs.TabSizing TabSizing
        {
            get
            {
                if ( (this.HasGroup) && (UltraWinTabs.TabSizing.Default != this.Group.GroupSettings.TabSizing) )
            		return this.Group.GroupSettings.TabSizing;

                if ( (this.HasManager) && (UltraWinTabs.TabSizing.Default != this.Manager.DefaultGroupSettings.TabSizing) )
            		return this.Manager.DefaultGroupSettings.TabSizing;

                return UltraWinTabs.TabSizing.WidthAndHeight; // last resort, return Default
            }
        }
        #endregion // TabSizing
    
        #region IsVerticalTab
        /// <summary>
        /// Tabs along the left or right edge are treated as vertical.
        /// </summary>
        internal bool IsVerticalTab
        {
            get
            {
                Location tabLocation = this.TabLocation;
                return tabLocation == Location.Left || tabLocation == Location.Right;
            }
        }
        #endregion // IsVerticalTab
    
        #region TabStyle
        /// <summary>
        /// Gets the style of the tabs
        /// </summary>
        /// <remarks>
        /// <p><b><seealso cref="UltraDockManager.DefaultGroupSettings"/>&nbsp;<seealso cref="DockableGroupPane.GroupSettings"/>.TabStyle</b> returns the style of the tab group for this window. These values are resolved in the following order with the first one with a non zero value being the value that is returned.</p>
        /// <p>1. <seealso cref="DockableGroupPane.GroupSettings"/></p>
        /// <p>2. <seealso cref="UltraDockManager.DefaultGroupSettings"/></p>
        /// </remarks>
        [Browsable(false)]
        public Infragistics.Win.UltraWinTabs.TabStyle TabStyle
        {
            get
            {
                if ( (this.HasGroup) && (Win.UltraWinTabs.TabStyle.Default != this.Group.GroupSettings.TabStyle) )
            		return this.Group.GroupSettings.TabStyle;

                if ((this.HasManager) && (Win.UltraWinTabs.TabStyle.Default != this.Manager.DefaultGroupSettings.TabStyle)  )
            		return this.Manager.DefaultGroupSettings.TabStyle;

                // Under the VC6 window style the unset fallback is VisualStudio instead of
                // VisualStudioAlwaysShowFlat.
                if (this.HasManager && WindowStyle.VC6 == this.Manager.WindowStyle)
                    return Win.UltraWinTabs.TabStyle.VisualStudio;

                return Win.UltraWinTabs.TabStyle.VisualStudioAlwaysShowFlat; // last resort, return Default
            }
        }
        #endregion // TabStyle

        #endregion Properties

        #region Methods
        /// <summary>
        /// Group appearance is merged before the manager default, so group values take precedence;
        /// each merge clears flags it fills from requestedProps.
        /// </summary>
        internal void ResolveTabAreaAppearance( ref Win.AppearanceData appData, ref Win.AppearancePropFlags requestedProps )
        {
            if (this.HasGroup && this.Group.GroupSettings.HasTabAreaAppearance)
                this.Group.GroupSettings.TabAreaAppearance.MergeData( ref appData, ref requestedProps );

            if (this.HasManager && this.Manager.DefaultGroupSettings.HasTabAreaAppearance)
                this.Manager.DefaultGroupSettings.TabAreaAppearance.MergeData( ref appData, ref requestedProps );

            // In the vs2005 look, the tab area panel element (not the tab item) should
            // show a 3d border.
            //
            if ( !appData.HasPropertyBeenSet( Infragistics.Win.AppearancePropFlags.BackColor ) 
                && !appData.HasPropertyBeenSet( Infragistics.Win.AppearancePropFlags.BorderColor3DBase )
                && 0 != ( (long)requestedProps & (long)Infragistics.Win.AppearancePropFlags.BorderColor3DBase ) )
            {
                // A 3D border base is filled only when neither it nor BackColor was set and it is
                // still requested; the flag is cleared so later merges skip it.
                appData.BorderColor3DBase = SystemColors.Control;
                requestedProps &= ~Infragistics.Win.AppearancePropFlags.BorderColor3DBase;
            }

            if ( !appData.HasPropertyBeenSet( Infragistics.Win.AppearancePropFlags.BackColor )
                && 0 != ( (long)requestedProps & (long)Infragistics.Win.AppearancePropFlags.BackColor ) )
            {
                Color color = System.Drawing.SystemColors.Control;
                
                if ( this.HasGroup )
                {
                    switch ( this.Group.GroupSettingsResolved.TabStyle )
                    {
                        case Infragistics.Win.UltraWinTabs.TabStyle.VisualStudioAlwaysShowFlat:
                        case Infragistics.Win.UltraWinTabs.TabStyle.Office2003:
                        {
                            // Brightness is scaled up by about 6% and capped at 1; for example
                            // 0.80 becomes about 0.85, while 0.95 becomes 1.0.
                            float brightness = (float)Math.Min( color.GetBrightness( ) * 1.0627450980392157f, 1f );
                            color = Infragistics.Shared.XPItemColor.ColorFromHLS( color.GetHue( ), brightness, color.GetSaturation( ) );
                            break;
                        }
                    }
                }
                
                appData.BackColor = color;
              
                // Clearing the flag marks BackColor as supplied for the remaining resolution.
                requestedProps &= ~Infragistics.Win.AppearancePropFlags.BackColor;
            }
        }
        #endregion Methods
    }
    #endregion // GroupSettingsResolved class
}
