/*
 * Holds the appearance and behavior settings used for dockable panes: twelve lazily created
 * appearance holders, eleven Allow flags plus ShowCaption, two border styles, four paddings, a tab
 * width and a double-click action. Every setter that changes a value calls NotifyPropChange with
 * its PropertyIds entry. Once SetDockManager attaches a dock manager, holders are subscribed to
 * SubObjectPropChangeHandler and tied to the manager's Appearances collection.
 * OnSubObjectPropChanged maps a change coming from a holder's root appearance to that holder's
 * property id. GetObjectData writes only non-default values under fixed names, and the protected
 * constructor reads the same names back. Clone and InitializeFrom copy settings after a Reset, and
 * OnDispose unhooks and drops every holder.
 */
using System;
using System.Runtime.Serialization;

using System.ComponentModel;

using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>
	/// An object that manages the appearance and behavior settings of <see cref="UltraDockablePaneBase"/> and its related objects.
	/// </summary>
	[Serializable()]	

	[ TypeConverter( typeof( ExpandableObjectConverter ) ) ]
	public class PaneSettings : SubObjectBase, ISerializable
	{
		#region Private Members

		// these constants represent default values for certain settings
		//
		internal const int	NoIndex						= -1;
		/// <summary>
		/// DEFAULT_PADDINGTOP, DEFAULT_PADDINGBOTTOM, NoIndex and NoSize all equal -1 and act as
		/// the "not set" value of the four paddings. The field initializers, the DefaultValue
		/// attributes, Reset, ShouldSerialize and GetObjectData each compare against these same
		/// constants, so a change to one value has to be made consistently in all of those places.
		/// </summary>
		private const int	DEFAULT_PADDINGTOP			= -1;
		/// <summary>
		/// NoSize and NoIndex are internal, so other types in the assembly can test against the
		/// same -1. Inside this class NoIndex is the default of PaddingLeft and NoSize the default
		/// of PaddingRight.
		/// </summary>
		internal const int	NoSize						= -1;
		private const int	DEFAULT_PADDINGBOTTOM		= -1;
		
		/// <summary>
		/// Stays null until SetDockManager assigns it, and SetDockManager refuses to replace it
		/// with a different manager. While it is null, a newly created holder is neither subscribed
		/// to change events nor given the manager's Appearances collection. OnDispose sets it back
		/// to null.
		/// </summary>
		private UltraDockManager			dockManager					= null;

		/// <summary>
		/// Backs the Appearance property and is stored under the key "Appearance". Like every
		/// holder here, it stays null until a getter, a setter, InitializeFrom or the
		/// deserialization constructor creates it, so every other use either checks it for null or
		/// goes through the matching Has property.
		/// </summary>
		private AppearanceHolder			appearanceHolderControlPane	= null;

		/// <summary>
		/// The AP holders back ActiveCaptionAppearance, ActivePaneAppearance and
		/// ActiveTabAppearance. The HT holders back HotTrackingCaptionAppearance and
		/// HotTrackingTabAppearance, and the remaining three back CaptionAppearance, PaneAppearance
		/// and TabAppearance.
		/// </summary>
		private AppearanceHolder			appearanceHolderAPCaption	= null;
		private AppearanceHolder			appearanceHolderAPPane		= null;
		private AppearanceHolder			appearanceHolderAPTab		= null;
		private AppearanceHolder			appearanceHolderCaption		= null;
		private AppearanceHolder			appearanceHolderHTCaption	= null;
		private AppearanceHolder			appearanceHolderHTTab		= null;
		private AppearanceHolder			appearanceHolderPane		= null;
		private AppearanceHolder			appearanceHolderTab			= null;
		/// <summary>
		/// Each flag starts at DefaultableBoolean.Default, meaning this object sets nothing for it.
		/// Only a value other than Default is written by GetObjectData or makes ShouldSerialize
		/// return true.
		/// </summary>
		private DefaultableBoolean			allowPin					= DefaultableBoolean.Default;
		private DefaultableBoolean			allowDragging				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowDockLeft				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowDockTop				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowDockRight				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowDockBottom				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowClose					= DefaultableBoolean.Default;
		private DefaultableBoolean			allowFloating				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowMaximize				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowMinimize				= DefaultableBoolean.Default;
		private DefaultableBoolean			allowResize					= DefaultableBoolean.Default;
		/// <summary>
		/// The border styles follow the same rule with UIElementBorderStyle.Default as the value
		/// that is neither serialized nor reported by ShouldSerialize.
		/// </summary>
		private UIElementBorderStyle		borderStyleCaption			= UIElementBorderStyle.Default;
		private UIElementBorderStyle		borderStylePane				= UIElementBorderStyle.Default;

		private DefaultableBoolean			showCaption					= DefaultableBoolean.Default;

		/// <summary>
		/// All four paddings start at -1. The setters accept -1 and anything larger, and only a
		/// value other than -1 is serialized.
		/// </summary>
		private int							paddingLeft					= NoIndex;
		private int							paddingTop					= DEFAULT_PADDINGTOP;
		private int							paddingRight				= NoSize;
		private int							paddingBottom				= DEFAULT_PADDINGBOTTOM;

		/// <summary>
		/// Uses a literal -1 as its default instead of a named constant. The TabWidth setter, the
		/// DefaultValue attribute, Reset, ShouldSerialize and GetObjectData repeat that literal and
		/// must agree with it.
		/// </summary>
		private int							tabWidth					= -1;

		/// <summary>
		/// These three holders back the sliding-group appearances and are stored under
		/// "ActiveSlidingGroupAppearance", "HotTrackingSlidingGroupAppearance" and
		/// "SlidingGroupAppearance".
		/// </summary>
		private AppearanceHolder			appearanceHolderActiveSlidingGroup	= null;
		private AppearanceHolder			appearanceHolderHotTrackingSlidingGroup	= null;
		private AppearanceHolder			appearanceHolderSlidingGroup	= null;

		/// <summary>
		/// PaneDoubleClickAction.Default is the value that is neither serialized nor counted by
		/// ShouldSerialize.
		/// </summary>
		private PaneDoubleClickAction		doubleClickAction			= PaneDoubleClickAction.Default;


		#endregion //Private Members

		#region Constructor
		/// <summary>
		/// Initializes a new <see cref="PaneSettings"/>
		/// </summary>
		public PaneSettings() : base()
		{
		}
		#endregion //Constructor

		#region Deserialization Constructor

		/// <summary>
		/// Constructor used during deserialization
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected PaneSettings(SerializationInfo info, StreamingContext context)
		{
			#region Deserialization Code
		
			// Field initializers have already run when this loop starts, so any setting whose
			// entry is missing keeps its default. Entries are handled in whatever order the
			// SerializationInfo enumerates them. A name that matches no case falls out of the
			// switch and is ignored, so extra entries do not stop the rest from loading.
			foreach (SerializationEntry entry in info)
			{
				// Each case label has to match, character for character, the name GetObjectData
				// writes. The left, right and top dock flags use the "AllowDocking" prefix while
				// the bottom flag uses "AllowDockBottom", and renaming either side alone would
				// drop that setting on load.
				switch ( entry.Name )
				{					
					case "Appearance":
						// Utils.DeserializeProperty receives the entry, the target type and the
						// current field value, which is still null here. A holder created on this
						// path is not subscribed to change events because no dock manager exists
						// yet; SetDockManager subscribes it when the settings are attached.
						this.appearanceHolderControlPane = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderControlPane );
						continue;
					case "ActiveCaptionAppearance":
						this.appearanceHolderAPCaption = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderAPCaption );
						continue;
					case "ActivePaneAppearance":
						this.appearanceHolderAPPane = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderAPPane );
						continue;
					case "ActiveTabAppearance":
						this.appearanceHolderAPTab = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderAPTab );
						continue;
					case "CaptionAppearance":
						this.appearanceHolderCaption = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderCaption );
						continue;
					case "HotTrackingCaptionAppearance":
						this.appearanceHolderHTCaption = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderHTCaption );
						continue;
					case "HotTrackingTabAppearance":
						this.appearanceHolderHTTab = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderHTTab );
						continue;
					case "PaneAppearance":
						this.appearanceHolderPane = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderPane );
						continue;
					case "TabAppearance":
						this.appearanceHolderTab = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderTab );
						continue;
					case "Tag":
						// The Tag entry is handled by DeserializeTag, the counterpart of the
						// SerializeTag call in GetObjectData.
						this.DeserializeTag(entry);
						continue;
					case "AllowClose":
						// The enum and int cases assign the fields directly rather than through
						// the properties, so no change notification is raised while an instance is
						// being rebuilt from a stream.
						this.allowClose = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowClose );
						continue;
					case "AllowDockBottom":
						this.allowDockBottom = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowDockBottom );
						continue;
					case "AllowDockingLeft":
						this.allowDockLeft = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowDockLeft );
						continue;
					case "AllowDockingRight":
						this.allowDockRight = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowDockRight );
						continue;
					case "AllowDockingTop":
						this.allowDockTop = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowDockTop );
						continue;
					case "AllowMinimize":
						this.allowMinimize = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowMinimize );
						continue;
					case "AllowMaximize":
						this.allowMaximize = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowMaximize );
						continue;
					case "AllowPin":
						this.allowPin = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowPin );
						continue;
					case "AllowDragging":
						this.allowDragging = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowDragging );
						continue;
					case "AllowFloating":
						this.allowFloating = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowFloating );
						continue;
					case "AllowResize":
						this.allowResize = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.allowResize );
						continue;
					case "ShowCaption":
						this.showCaption = (DefaultableBoolean)Utils.DeserializeProperty( entry, typeof( DefaultableBoolean ), this.showCaption );
						continue;
					case "BorderStyleCaption":
						this.borderStyleCaption = (UIElementBorderStyle)Utils.DeserializeProperty( entry, typeof( UIElementBorderStyle ), this.borderStyleCaption );
						continue;
					case "BorderStylePane":
						this.borderStylePane = (UIElementBorderStyle)Utils.DeserializeProperty( entry, typeof( UIElementBorderStyle ), this.borderStylePane );
						continue;
					case "PaddingBottom":
						// GetObjectData writes PaddingBottom only when it differs from
						// DEFAULT_PADDINGBOTTOM, so a missing entry leaves the -1 set by the field
						// initializer.
						this.paddingBottom = (int)Utils.DeserializeProperty( entry, typeof( int ), this.paddingBottom );
						continue;
					case "PaddingLeft":
						this.paddingLeft = (int)Utils.DeserializeProperty( entry, typeof( int ), this.paddingLeft );
						continue;
					case "PaddingRight":
						this.paddingRight = (int)Utils.DeserializeProperty( entry, typeof( int ), this.paddingRight );
						continue;
					case "PaddingTop":
						this.paddingTop = (int)Utils.DeserializeProperty( entry, typeof( int ), this.paddingTop );
						continue;
					case "TabWidth":
						// TabWidth is written only when it is not -1, so when the entry is missing
						// the -1 from the initializer stays.
						this.tabWidth = (int)Utils.DeserializeProperty( entry, typeof( int ), this.tabWidth );
						continue;
					//Sliding Fly-out (AutoHide) appearances 
					case "ActiveSlidingGroupAppearance":
						// The three sliding-group holders are read the same way as the other
						// appearances and are likewise left unsubscribed until SetDockManager
						// runs.
						this.appearanceHolderActiveSlidingGroup = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderActiveSlidingGroup );
						continue;
					case "HotTrackingSlidingGroupAppearance":
						this.appearanceHolderHotTrackingSlidingGroup = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderHotTrackingSlidingGroup );
						continue;
					case "SlidingGroupAppearance":
						this.appearanceHolderSlidingGroup = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), this.appearanceHolderSlidingGroup );
						continue;
					// DoubleClickAction 
					case "DoubleClickAction":
						// Stays at PaneDoubleClickAction.Default when no "DoubleClickAction" entry
						// is present.
						this.doubleClickAction = (PaneDoubleClickAction)Utils.DeserializeProperty( entry, typeof( PaneDoubleClickAction ), this.doubleClickAction );
						continue;
					
				}
			}
			#endregion // Deserialization Code
		}

		#endregion // Deserialization Constructor

		#region ISerializable.GetObjectData

		/// <summary>
		/// Explicit interface implementation, so a formatter reaches it through ISerializable and
		/// it is not a public member of PaneSettings. Each setting is written only when it differs
		/// from its default, which keeps the stream short and lets the deserialization
		/// constructor's field defaults cover everything left out.
		/// </summary>
		void ISerializable.GetObjectData(System.Runtime.Serialization.SerializationInfo info, StreamingContext context)
		{
			#region Serialization Code
			
			// Sets the assembly name recorded for this type in the stream to the fixed string
			// given, instead of one taken from the running assembly, so the type is looked up
			// under that name on load.
			info.AssemblyName = "Infragistics.Win.UltraWinDock";

			
			// An appearance is written only when its holder exists, reports HasAppearance, and its
			// own ShouldSerialize returns true. A holder that exists but fails either test
			// produces no entry and comes back as null after loading.
			if(this.ShouldSerializeAppearance())
				Utils.SerializeProperty( info, "Appearance", this.appearanceHolderControlPane );

			// Stored under "ActiveCaptionAppearance", the same name the constructor's case label
			// expects for appearanceHolderAPCaption.
			if(this.ShouldSerializeActiveCaptionAppearance())
				Utils.SerializeProperty( info, "ActiveCaptionAppearance", this.appearanceHolderAPCaption );

			if(this.ShouldSerializeActivePaneAppearance())
				Utils.SerializeProperty( info, "ActivePaneAppearance", this.appearanceHolderAPPane );

			if(this.ShouldSerializeActiveTabAppearance())
				Utils.SerializeProperty( info, "ActiveTabAppearance", this.appearanceHolderAPTab );

			if(this.ShouldSerializeCaptionAppearance())
				Utils.SerializeProperty( info, "CaptionAppearance", this.appearanceHolderCaption );

			if(this.ShouldSerializeHotTrackingCaptionAppearance())
				Utils.SerializeProperty( info, "HotTrackingCaptionAppearance", this.appearanceHolderHTCaption );

			// The hot-tracking tab holder is stored as "HotTrackingTabAppearance"; the HT prefix
			// of the field appears only in code, never in the stream.
			if(this.ShouldSerializeHotTrackingTabAppearance())
				Utils.SerializeProperty( info, "HotTrackingTabAppearance", this.appearanceHolderHTTab );

			if(this.ShouldSerializePaneAppearance())
				Utils.SerializeProperty( info, "PaneAppearance", this.appearanceHolderPane );

			if(this.ShouldSerializeTabAppearance())
				Utils.SerializeProperty( info, "TabAppearance", this.appearanceHolderTab );

			
			// Called unconditionally; whether a Tag entry is written is decided inside
			// SerializeTag.
			this.SerializeTag( info );

			
			// For example, with AllowClose set to False an "AllowClose" entry holding False is
			// written. With AllowClose left at Default nothing is written and the loaded field
			// stays Default.
			if (this.allowClose != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowClose", this.allowClose );

			
			if (this.allowDockBottom != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowDockBottom", this.allowDockBottom );

			
			// Written as "AllowDockingLeft" even though the field and property are named
			// allowDockLeft and AllowDockLeft; the constructor reads this same name.
			if (this.allowDockLeft != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowDockingLeft", this.allowDockLeft );

			
			if (this.allowDockRight != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowDockingRight", this.allowDockRight );

			
			if (this.allowDockTop != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowDockingTop", this.allowDockTop );

			
			if (this.allowMinimize != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowMinimize", this.allowMinimize );

			
			if (this.allowMaximize != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowMaximize", this.allowMaximize );

			
			if (this.allowPin != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowPin", this.allowPin );

			
			if (this.allowDragging != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowDragging", this.allowDragging );

			
			if (this.allowFloating != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowFloating", this.allowFloating );

			
			if (this.allowResize != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "AllowResize", this.allowResize );

			
			if (this.showCaption != DefaultableBoolean.Default)
				Utils.SerializeProperty( info, "ShowCaption", this.showCaption );

			
			if (this.borderStyleCaption != UIElementBorderStyle.Default)
				Utils.SerializeProperty( info, "BorderStyleCaption", this.borderStyleCaption );

			
			if (this.borderStylePane != UIElementBorderStyle.Default)
				Utils.SerializeProperty( info, "BorderStylePane", this.borderStylePane );

			
			// For example, PaddingBottom 4 is written as "PaddingBottom" = 4, while PaddingBottom
			// -1 is omitted and comes back as -1 from the field initializer.
			if (this.paddingBottom != DEFAULT_PADDINGBOTTOM)
				Utils.SerializeProperty( info, "PaddingBottom", this.paddingBottom );

			
			// PaddingLeft is compared against NoIndex, its -1 default, so 0 counts as a set value
			// and is written.
			if (this.paddingLeft != NoIndex)
				Utils.SerializeProperty( info, "PaddingLeft", this.paddingLeft );

			
			if (this.paddingRight != NoSize)
				Utils.SerializeProperty( info, "PaddingRight", this.paddingRight );

			
			if (this.paddingTop != DEFAULT_PADDINGTOP)
				Utils.SerializeProperty( info, "PaddingTop", this.paddingTop );

			
			// Compared against the literal -1, which must stay equal to the tabWidth initializer
			// for a round trip to restore the same value.
			if (this.tabWidth != -1)
				Utils.SerializeProperty( info, "TabWidth", this.tabWidth );

			// The sliding-group appearances come after the scalar settings here but before them in
			// the field list; the order has no effect on loading because the constructor matches
			// entries by name.
			if(this.ShouldSerializeActiveSlidingGroupAppearance())
				Utils.SerializeProperty( info, "ActiveSlidingGroupAppearance", this.appearanceHolderActiveSlidingGroup );

			if(this.ShouldSerializeHotTrackingSlidingGroupAppearance())
				Utils.SerializeProperty( info, "HotTrackingSlidingGroupAppearance", this.appearanceHolderHotTrackingSlidingGroup );

			if(this.ShouldSerializeSlidingGroupAppearance())
				Utils.SerializeProperty( info, "SlidingGroupAppearance", this.appearanceHolderSlidingGroup );

			// DoubleClickAction
			if (this.doubleClickAction != PaneDoubleClickAction.Default)
				Utils.SerializeProperty( info, "DoubleClickAction", this.doubleClickAction );
			#endregion // Serialization Code

		}
		#endregion // ISerializable Members

		#region Clone

		/// <summary>
		/// Returns a new <see cref="PaneSettings"/> instance that is a copy of this instance.
		/// </summary>
		/// <returns>A new <see cref="PaneSettings"/> that is the copy of this instance.</returns>
		public object Clone()
		{
			// The new instance has no dock manager, so any holders it creates are neither
			// subscribed nor tied to an Appearances collection until SetDockManager is called on
			// it.
			PaneSettings cloneSettings = new PaneSettings();

			// InitializeFrom first resets the new instance and then copies every setting,
			// including the Tag when the source has one to serialize.
			cloneSettings.InitializeFrom( this );

			// Returned as object, so callers cast back to PaneSettings.
			return cloneSettings;
		}

		#endregion //Clone

		#region Appearance

		/// <summary>
		/// Returns or sets the appearance of the <see cref="UltraDockablePaneBase"/> area including non-caption control elements (buttons) of the pane.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_Appearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase Appearance
		{
			// Reading this property always leaves a holder allocated, even when nothing is
			// assigned to it, which InitializeFrom relies on. The holder is subscribed only when
			// created while a dock manager is attached; otherwise SetDockManager subscribes it
			// later.
			get
			{
				if (this.appearanceHolderControlPane == null)
				{
					this.appearanceHolderControlPane = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderControlPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				// Reassigned on every read while attached, so the holder always resolves against
				// the dock manager's Appearances collection.
				if (this.dockManager != null)
					this.appearanceHolderControlPane.Collection = this.dockManager.Appearances;

				return this.appearanceHolderControlPane.Appearance;
			}

			// The assignment goes ahead when there is no holder, when the holder has no appearance
			// yet, or when the new value differs from the current one. Assigning the appearance
			// already held returns without a change and without a notification.
			set
			{
				if ( this.appearanceHolderControlPane == null ||
					!this.appearanceHolderControlPane.HasAppearance ||
					value != this.appearanceHolderControlPane.Appearance )
				{
					// Creates and, when attached, subscribes the holder in the same way as the
					// getter, so the setter also works when the property has never been read.
					if ( this.appearanceHolderControlPane == null )
					{
						this.appearanceHolderControlPane = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderControlPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					if (this.dockManager != null)
						this.appearanceHolderControlPane.Collection = this.dockManager.Appearances;

					// The holder is updated before NotifyPropChange, so a listener reading
					// Appearance during the notification already sees the new value.
					this.appearanceHolderControlPane.Appearance = value;

					this.NotifyPropChange( PropertyIds.Appearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the Appearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasAppearance
		{
			// Returns false when the holder is null, so callers can test for an appearance without
			// creating a holder as the getter does.
			get
			{
				return this.appearanceHolderControlPane != null && this.appearanceHolderControlPane.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeAppearance()
		{
			// The && stops before the holder is dereferenced when it is null. The ShouldSerialize
			// and Reset method pairs named after a property follow the pattern the WinForms
			// designer finds by name through reflection.
			return this.HasAppearance && this.appearanceHolderControlPane.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the Appearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			// Raises a notification only when there was an appearance to clear. The holder itself
			// is kept and reset, not set back to null.
			if ( this.HasAppearance )
			{
				this.appearanceHolderControlPane.Reset();
				this.NotifyPropChange( PropertyIds.Appearance );
			}
		}
		#endregion //Appearance

		#region ActiveCaptionAppearance

		/// <summary>
		/// Returns or sets the appearance if the part of <see cref="UltraDockablePaneBase"/> which is the caption and is currently active
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_ActiveCaptionAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ActiveCaptionAppearance
		{
			// Same lazy pattern as Appearance, for appearanceHolderAPCaption. Reading it creates
			// the holder and, once attached, points it at the dock manager's Appearances
			// collection.
			get
			{
				if (this.appearanceHolderAPCaption == null)
				{
					this.appearanceHolderAPCaption = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderAPCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderAPCaption.Collection = this.dockManager.Appearances;

				return this.appearanceHolderAPCaption.Appearance;
			}

			set
			{
				// Skips both the update and the notification when the holder already holds this
				// same appearance.
				if ( this.appearanceHolderAPCaption == null ||
					 !this.appearanceHolderAPCaption.HasAppearance ||
					 value != this.appearanceHolderAPCaption.Appearance )
				{
					if ( this.appearanceHolderAPCaption == null )
					{
						this.appearanceHolderAPCaption = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderAPCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderAPCaption.Collection = this.dockManager.Appearances;

					this.appearanceHolderAPCaption.Appearance = value;

					// Raised as PropertyIds.ActiveCaptionAppearance so listeners can tell this
					// change apart from the plain CaptionAppearance one.
					this.NotifyPropChange( PropertyIds.ActiveCaptionAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the ActiveCaptionAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasActiveCaptionAppearance
		{
			get
			{
				return this.appearanceHolderAPCaption != null && this.appearanceHolderAPCaption.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeActiveCaptionAppearance()
		{
			// Gives true only when the holder exists, has an appearance and reports something to
			// serialize; GetObjectData and ShouldSerialize both depend on this result.
			return this.HasActiveCaptionAppearance && this.appearanceHolderAPCaption.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the ActiveCaptionAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetActiveCaptionAppearance()
		{
			// A holder that was never given an appearance is left alone and no notification is
			// raised.
			if ( this.HasActiveCaptionAppearance )
			{
				this.appearanceHolderAPCaption.Reset();
				this.NotifyPropChange( PropertyIds.ActiveCaptionAppearance );
			}
		}
		#endregion //ActiveCaptionAppearance

		#region ActivePaneAppearance

		/// <summary>
		/// Returns or sets the appearance if the part of the <see cref="UltraDockablePaneBase"/> area used to display the control is currently active
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_ActivePaneAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ActivePaneAppearance
		{
			// Lazily creates appearanceHolderAPPane on first read; once a dock manager is
			// attached, the holder is subscribed at creation and linked to its Appearances
			// collection on every read.
			get
			{
				if (this.appearanceHolderAPPane == null)
				{
					this.appearanceHolderAPPane = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderAPPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderAPPane.Collection = this.dockManager.Appearances;
				
				return this.appearanceHolderAPPane.Appearance;
			}

			set
			{
				// Same three-way test as the other appearance setters: a missing holder, a holder
				// without an appearance, or a different value leads to an update.
				if ( this.appearanceHolderAPPane == null ||
					 !this.appearanceHolderAPPane.HasAppearance ||
					 value != this.appearanceHolderAPPane.Appearance )
				{
					if ( this.appearanceHolderAPPane == null )
					{
						this.appearanceHolderAPPane = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderAPPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderAPPane.Collection = this.dockManager.Appearances;

					this.appearanceHolderAPPane.Appearance = value;

					// Notifies with PropertyIds.ActivePaneAppearance only after the holder has
					// taken the new value.
					this.NotifyPropChange( PropertyIds.ActivePaneAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the ActivePaneAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasActivePaneAppearance
		{
			get
			{
				return this.appearanceHolderAPPane != null && this.appearanceHolderAPPane.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeActivePaneAppearance()
		{
			return this.HasActivePaneAppearance && this.appearanceHolderAPPane.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the ActivePaneAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetActivePaneAppearance()
		{
			// A reset on an untouched holder is a no-op, so calling it repeatedly raises at most
			// one notification.
			if ( this.HasActivePaneAppearance )
			{
				this.appearanceHolderAPPane.Reset();
				this.NotifyPropChange( PropertyIds.ActivePaneAppearance );
			}
		}
		#endregion //ActivePaneAppearance

		#region ActiveTabAppearance

		/// <summary>
		/// Returns or sets the appearance if the part of the <see cref="UltraDockablePaneBase"/> which is contained inside the <see cref="DockAreaPane"/> when <see cref="DockAreaPane.Style"/> is set to TabGroup and the tab is currently selected
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_ActiveTabAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ActiveTabAppearance
		{
			// Backs ActiveTabAppearance through appearanceHolderAPTab, created on first read like
			// the other holders.
			get
			{
				if (this.appearanceHolderAPTab == null)
				{
					this.appearanceHolderAPTab = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderAPTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderAPTab.Collection = this.dockManager.Appearances;

				return this.appearanceHolderAPTab.Appearance;
			}

			set
			{
				// Assigning the appearance already held is ignored, so rebinding the same object
				// raises no change notification.
				if ( this.appearanceHolderAPTab == null ||
					 !this.appearanceHolderAPTab.HasAppearance ||
					 value != this.appearanceHolderAPTab.Appearance )
				{
					if ( this.appearanceHolderAPTab == null )
					{
						this.appearanceHolderAPTab = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderAPTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderAPTab.Collection = this.dockManager.Appearances;

					this.appearanceHolderAPTab.Appearance = value;

					this.NotifyPropChange( PropertyIds.ActiveTabAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the ActiveTabAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasActiveTabAppearance
		{
			get
			{
				return this.appearanceHolderAPTab != null && this.appearanceHolderAPTab.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeActiveTabAppearance()
		{
			// Requires both HasActiveTabAppearance and the holder's own ShouldSerialize to be true
			// before the entry is written.
			return this.HasActiveTabAppearance && this.appearanceHolderAPTab.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the ActiveTabAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetActiveTabAppearance()
		{
			if ( this.HasActiveTabAppearance )
			{
				this.appearanceHolderAPTab.Reset();
				this.NotifyPropChange( PropertyIds.ActiveTabAppearance );
			}
		}
		#endregion //ActiveTabAppearance

		#region CaptionAppearance

		/// <summary>
		/// Returns or sets the appearance for the part of the <see cref="UltraDockablePaneBase"/> used to display the caption
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_CaptionAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CaptionAppearance
		{
			// Backs CaptionAppearance through appearanceHolderCaption, created lazily and linked
			// to the dock manager's Appearances when one is attached.
			get
			{
				if (this.appearanceHolderCaption == null)
				{
					this.appearanceHolderCaption = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderCaption.Collection = this.dockManager.Appearances;

				return this.appearanceHolderCaption.Appearance;
			}

			set
			{
				// Proceeds when the holder is null, has no appearance, or holds a different
				// appearance; otherwise the call has no effect.
				if ( this.appearanceHolderCaption == null ||
					 !this.appearanceHolderCaption.HasAppearance ||
					 value != this.appearanceHolderCaption.Appearance )
				{
					if ( this.appearanceHolderCaption == null )
					{
						this.appearanceHolderCaption = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderCaption.Collection = this.dockManager.Appearances;

					this.appearanceHolderCaption.Appearance = value;

					this.NotifyPropChange( PropertyIds.CaptionAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the Caption property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasCaptionAppearance
		{
			get
			{
				return this.appearanceHolderCaption != null && this.appearanceHolderCaption.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeCaptionAppearance()
		{
			// GetObjectData writes "CaptionAppearance" only when this returns true.
			return this.HasCaptionAppearance && this.appearanceHolderCaption.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the CaptionAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCaptionAppearance()
		{
			if ( this.HasCaptionAppearance )
			{
				this.appearanceHolderCaption.Reset();
				this.NotifyPropChange( PropertyIds.CaptionAppearance );
			}
		}
		#endregion //CaptionAppearance

		#region HotTrackingCaptionAppearance

		/// <summary>
		/// Returns or sets the appearance if the part of <see cref="UltraDockablePaneBase"/> is HotTracking
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_HotTrackingCaptionAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase HotTrackingCaptionAppearance
		{
			// Backs HotTrackingCaptionAppearance through appearanceHolderHTCaption, using the same
			// create-on-read rule.
			get
			{
				if (this.appearanceHolderHTCaption == null)
				{
					this.appearanceHolderHTCaption = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderHTCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderHTCaption.Collection = this.dockManager.Appearances;

				return this.appearanceHolderHTCaption.Appearance;
			}

			set
			{
				// Same guard as the other appearance setters, so a repeated assignment of one
				// object does not notify twice.
				if ( this.appearanceHolderHTCaption == null ||
					 !this.appearanceHolderHTCaption.HasAppearance ||
					 value != this.appearanceHolderHTCaption.Appearance )
				{
					if ( this.appearanceHolderHTCaption == null )
					{
						this.appearanceHolderHTCaption = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderHTCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderHTCaption.Collection = this.dockManager.Appearances;

					this.appearanceHolderHTCaption.Appearance = value;

					this.NotifyPropChange( PropertyIds.HotTrackingCaptionAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the HotTrackingCaptionAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasHotTrackingCaptionAppearance
		{
			get
			{
				return this.appearanceHolderHTCaption != null && this.appearanceHolderHTCaption.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeHotTrackingCaptionAppearance()
		{
			// Short-circuits on HasHotTrackingCaptionAppearance, so the holder's ShouldSerialize
			// is called only when the holder exists and has an appearance.
			return this.HasHotTrackingCaptionAppearance && this.appearanceHolderHTCaption.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the HotTrackingCaptionAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetHotTrackingCaptionAppearance()
		{
			if ( this.HasHotTrackingCaptionAppearance )
			{
				this.appearanceHolderHTCaption.Reset();
				this.NotifyPropChange( PropertyIds.HotTrackingCaptionAppearance );
			}
		}
		#endregion //HotTrackingCaptionAppearance

		#region HotTrackingTabAppearance

		/// <summary>
		/// Returns or sets the appearance if the part of the <see cref="UltraDockablePaneBase"/> area which is contained inside the <see cref="DockAreaPane"/> when <see cref="DockAreaPane.Style"/> is set to TabGroup and the tab is HotTracking
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_HotTrackingTabAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase HotTrackingTabAppearance
		{
			// Backs HotTrackingTabAppearance through appearanceHolderHTTab; the first read
			// allocates the holder.
			get
			{
				if (this.appearanceHolderHTTab == null)
				{
					this.appearanceHolderHTTab = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderHTTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderHTTab.Collection = this.dockManager.Appearances;

				return this.appearanceHolderHTTab.Appearance;
			}

			set
			{
				// A new holder is subscribed only if a dock manager is already attached, which
				// keeps subscription to one place per holder.
				if ( this.appearanceHolderHTTab == null ||
					 !this.appearanceHolderHTTab.HasAppearance ||
					 value != this.appearanceHolderHTTab.Appearance )
				{
					if ( this.appearanceHolderHTTab == null )
					{
						this.appearanceHolderHTTab = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderHTTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderHTTab.Collection = this.dockManager.Appearances;

					this.appearanceHolderHTTab.Appearance = value;

					this.NotifyPropChange( PropertyIds.HotTrackingTabAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the HotTrackingTabAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasHotTrackingTabAppearance
		{
			get
			{
				return this.appearanceHolderHTTab != null && this.appearanceHolderHTTab.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeHotTrackingTabAppearance()
		{
			// Both the holder's presence and its own serialization check must pass before the
			// value is persisted.
			return this.HasHotTrackingTabAppearance && this.appearanceHolderHTTab.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the HotTrackingTabAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetHotTrackingTabAppearance()
		{
			if ( this.HasHotTrackingTabAppearance )
			{
				this.appearanceHolderHTTab.Reset();
				this.NotifyPropChange( PropertyIds.HotTrackingTabAppearance );
			}
		}
		#endregion //HotTrackingTabAppearance

		#region PaneAppearance

		/// <summary>
		/// Returns or sets the appearance part of the <see cref="UltraDockablePaneBase"/> used to display the control
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_PaneAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase PaneAppearance
		{
			// Backs PaneAppearance through appearanceHolderPane, created and linked the same way
			// as the others.
			get
			{
				if (this.appearanceHolderPane == null)
				{
					this.appearanceHolderPane = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderPane.Collection = this.dockManager.Appearances;

				return this.appearanceHolderPane.Appearance;
			}

			set
			{
				// Skips the update when the holder already carries this appearance.
				if ( this.appearanceHolderPane == null ||
					 !this.appearanceHolderPane.HasAppearance ||
					 value != this.appearanceHolderPane.Appearance )
				{
					if ( this.appearanceHolderPane == null )
					{
						this.appearanceHolderPane = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderPane.Collection = this.dockManager.Appearances;

					this.appearanceHolderPane.Appearance = value;

					this.NotifyPropChange( PropertyIds.PaneAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the Pane property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasPaneAppearance
		{
			get
			{
				return this.appearanceHolderPane != null && this.appearanceHolderPane.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializePaneAppearance()
		{
			// Feeds both GetObjectData and the overall ShouldSerialize check.
			return this.HasPaneAppearance && this.appearanceHolderPane.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the PaneAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetPaneAppearance()
		{
			if ( this.HasPaneAppearance )
			{
				this.appearanceHolderPane.Reset();
				this.NotifyPropChange( PropertyIds.PaneAppearance );
			}
		}
		#endregion //PaneAppearance

		#region TabAppearance

		/// <summary>
		/// Returns or sets the appearance if the part of <see cref="UltraDockablePaneBase"/> which is contained inside the <see cref="DockAreaPane"/> when <see cref="DockAreaPane.Style"/> is set to TabGroup
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_TabAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase TabAppearance
		{
			// Backs TabAppearance through appearanceHolderTab; reading it is enough to create the
			// holder.
			get
			{
				if (this.appearanceHolderTab == null)
				{
					this.appearanceHolderTab = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderTab.Collection = this.dockManager.Appearances;

				return this.appearanceHolderTab.Appearance;
			}

			set
			{
				// Creates the holder on demand, then assigns and notifies, unless the same
				// appearance is already set.
				if ( this.appearanceHolderTab == null ||
					 !this.appearanceHolderTab.HasAppearance ||
					 value != this.appearanceHolderTab.Appearance )
				{
					if ( this.appearanceHolderTab == null )
					{
						this.appearanceHolderTab = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderTab.Collection = this.dockManager.Appearances;

					this.appearanceHolderTab.Appearance = value;

					this.NotifyPropChange( PropertyIds.TabAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the TabAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasTabAppearance
		{
			get
			{
				return this.appearanceHolderTab != null && this.appearanceHolderTab.HasAppearance;
			}
		}
		
		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeTabAppearance()
		{
			// Written under "TabAppearance" only when this returns true.
			return this.HasTabAppearance && this.appearanceHolderTab.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the TabAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabAppearance()
		{
			if ( this.HasTabAppearance )
			{
				this.appearanceHolderTab.Reset();
				this.NotifyPropChange( PropertyIds.TabAppearance );
			}
		}
		#endregion //TabAppearance


		#region ActiveSlidingGroupAppearance

		/// <summary>
		/// Returns or sets the appearance of the part of the <see cref="SlidingGroup"/> indicates the active pane
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_ActiveSlidingGroupAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ActiveSlidingGroupAppearance
		{
			// Backs ActiveSlidingGroupAppearance through appearanceHolderActiveSlidingGroup,
			// created lazily like the pane and tab holders.
			get
			{
				if (this.appearanceHolderActiveSlidingGroup == null)
				{
					this.appearanceHolderActiveSlidingGroup = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderActiveSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderActiveSlidingGroup.Collection = this.dockManager.Appearances;

				return this.appearanceHolderActiveSlidingGroup.Appearance;
			}

			set
			{
				// The same guard as the other setters keeps a repeated assignment from raising
				// another notification.
				if ( this.appearanceHolderActiveSlidingGroup == null ||
					 !this.appearanceHolderActiveSlidingGroup.HasAppearance ||
					 value != this.appearanceHolderActiveSlidingGroup.Appearance )
				{
					if ( this.appearanceHolderActiveSlidingGroup == null )
					{
						this.appearanceHolderActiveSlidingGroup = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderActiveSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderActiveSlidingGroup.Collection = this.dockManager.Appearances;

					this.appearanceHolderActiveSlidingGroup.Appearance = value;

					this.NotifyPropChange( PropertyIds.ActiveSlidingGroupAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the ActiveSlidingGroupAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasActiveSlidingGroupAppearance
		{
			get
			{
				return this.appearanceHolderActiveSlidingGroup != null && this.appearanceHolderActiveSlidingGroup.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeActiveSlidingGroupAppearance()
		{
			// Checked near the end of the overall ShouldSerialize chain and again by
			// GetObjectData.
			return this.HasActiveSlidingGroupAppearance && this.appearanceHolderActiveSlidingGroup.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the ActiveSlidingGroupAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetActiveSlidingGroupAppearance()
		{
			if ( this.HasActiveSlidingGroupAppearance )
			{
				this.appearanceHolderActiveSlidingGroup.Reset();
				this.NotifyPropChange( PropertyIds.ActiveSlidingGroupAppearance );
			}
		}
		#endregion //ActiveSlidingGroupAppearance

		#region HotTrackingSlidingGroupAppearance

		/// <summary>
		/// Returns or sets the appearance of the <see cref="SlidingGroup"/> when it is in a hot-tracking state
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_HotTrackingSlidingGroupAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase HotTrackingSlidingGroupAppearance
		{
			// Backs HotTrackingSlidingGroupAppearance through
			// appearanceHolderHotTrackingSlidingGroup.
			get
			{
				if (this.appearanceHolderHotTrackingSlidingGroup == null)
				{
					this.appearanceHolderHotTrackingSlidingGroup = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderHotTrackingSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderHotTrackingSlidingGroup.Collection = this.dockManager.Appearances;

				return this.appearanceHolderHotTrackingSlidingGroup.Appearance;
			}

			set
			{
				// Proceeds only for a missing holder, a holder with no appearance, or a different
				// appearance.
				if ( this.appearanceHolderHotTrackingSlidingGroup == null ||
					 !this.appearanceHolderHotTrackingSlidingGroup.HasAppearance ||
					 value != this.appearanceHolderHotTrackingSlidingGroup.Appearance )
				{
					if ( this.appearanceHolderHotTrackingSlidingGroup == null )
					{
						this.appearanceHolderHotTrackingSlidingGroup = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderHotTrackingSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderHotTrackingSlidingGroup.Collection = this.dockManager.Appearances;

					this.appearanceHolderHotTrackingSlidingGroup.Appearance = value;

					this.NotifyPropChange( PropertyIds.HotTrackingSlidingGroupAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the HotTrackingSlidingGroupAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public bool HasHotTrackingSlidingGroupAppearance
		{
			get
			{
				return this.appearanceHolderHotTrackingSlidingGroup != null && this.appearanceHolderHotTrackingSlidingGroup.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeHotTrackingSlidingGroupAppearance()
		{
			// Returns false without touching the holder when it has not been created.
			return this.HasHotTrackingSlidingGroupAppearance && this.appearanceHolderHotTrackingSlidingGroup.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the HotTrackingSlidingGroupAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetHotTrackingSlidingGroupAppearance()
		{
			if ( this.HasHotTrackingSlidingGroupAppearance )
			{
				this.appearanceHolderHotTrackingSlidingGroup.Reset();
				this.NotifyPropChange( PropertyIds.HotTrackingSlidingGroupAppearance );
			}
		}
		#endregion //HotTrackingSlidingGroupAppearance

		#region SlidingGroupAppearance

		/// <summary>
		/// Returns or sets the appearance of a <see cref="SlidingGroup"/>
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_SlidingGroupAppearance") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase SlidingGroupAppearance
		{
			// Backs SlidingGroupAppearance through appearanceHolderSlidingGroup, created on first
			// read.
			get
			{
				if (this.appearanceHolderSlidingGroup == null)
				{
					this.appearanceHolderSlidingGroup = new AppearanceHolder();

					if (this.dockManager != null)
						this.appearanceHolderSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
				}

				if (this.dockManager != null)
					this.appearanceHolderSlidingGroup.Collection = this.dockManager.Appearances;

				return this.appearanceHolderSlidingGroup.Appearance;
			}

			set
			{
				// Same three-way test as the other appearance setters.
				if ( this.appearanceHolderSlidingGroup == null ||
					 !this.appearanceHolderSlidingGroup.HasAppearance ||
					 value != this.appearanceHolderSlidingGroup.Appearance )
				{
					if ( this.appearanceHolderSlidingGroup == null )
					{
						this.appearanceHolderSlidingGroup = new AppearanceHolder();

						if (this.dockManager != null)
							this.appearanceHolderSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;					
					}

					if (this.dockManager != null)
						this.appearanceHolderSlidingGroup.Collection = this.dockManager.Appearances;

					this.appearanceHolderSlidingGroup.Appearance = value;

					this.NotifyPropChange( PropertyIds.SlidingGroupAppearance );
				}
			}
		}

		/// <summary>
		/// Returns whether the SlidingGroupAppearance property is non-default.  Not intended for direct use.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasSlidingGroupAppearance
		{
			get
			{
				return this.appearanceHolderSlidingGroup != null && this.appearanceHolderSlidingGroup.HasAppearance;
			}
		}

		/// <summary>
		/// Determines whether the object should be serialized.
		/// </summary>
		/// <returns>True if a property on the object has been modified.</returns>
		protected bool ShouldSerializeSlidingGroupAppearance()
		{
			// The last of the sliding-group checks used by GetObjectData and ShouldSerialize.
			return this.HasSlidingGroupAppearance && this.appearanceHolderSlidingGroup.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the SlidingGroupAppearance to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSlidingGroupAppearance()
		{
			// Clears the holder's appearance and notifies only when one was present.
			if ( this.HasSlidingGroupAppearance )
			{
				this.appearanceHolderSlidingGroup.Reset();
				this.NotifyPropChange( PropertyIds.SlidingGroupAppearance );
			}
		}
		#endregion //SlidingGroupAppearance

		#region AllowPin

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be pinned or unpinned by the end user.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowPin") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowPin
		{
			get
			{
				return this.allowPin; 
			}
			// The equality test comes first, so assigning the current value returns before
			// validation and raises no notification. Enum.IsDefined rejects a value cast from an
			// integer outside DefaultableBoolean, for example (DefaultableBoolean)42, with an
			// InvalidEnumArgumentException that carries the raw integer.
			set
			{
				if ( this.allowPin == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				// The field is stored before NotifyPropChange runs, so listeners already read the
				// new value.
				this.allowPin = value;

				this.NotifyPropChange( PropertyIds.AllowPin );
			}
		}
		#endregion //AllowPin

		#region AllowDragging

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be dragged and dropped into a different location by the end user.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowDragging") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowDragging
		{
			get
			{
				return this.allowDragging; 
			}
			// Same order as AllowPin: an unchanged value returns, an undefined enum value throws,
			// and only a real change is stored and notified.
			set
			{
				if ( this.allowDragging == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowDragging = value;

				this.NotifyPropChange( PropertyIds.AllowDragging );
			}
		}
		#endregion //AllowDragging

		#region AllowDockLeft

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be docked on the left edge of the <see cref="UltraDockManager"/>.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowDockLeft") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowDockLeft
		{
			get
			{
				return this.allowDockLeft;
			}
			// Setting Default again after True or False counts as a change and notifies;
			// GetObjectData then omits the flag.
			set
			{
				if (this.allowDockLeft == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowDockLeft = value;

				this.NotifyPropChange( PropertyIds.AllowDockLeft );
			}
		}

		#endregion //AllowDockLeft

		#region AllowDockTop

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be docked on the top edge of the <see cref="UltraDockManager"/>.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowDockTop") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowDockTop
		{
			get
			{
				return this.allowDockTop;
			}
			set
			{
				// Any defined DefaultableBoolean is accepted, and Default makes the setting unset
				// again.
				if ( this.allowDockTop == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowDockTop = value;

				this.NotifyPropChange( PropertyIds.AllowDockTop );
			}
		}

		#endregion //AllowDockTop
		
		#region AllowDockRight

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be docked on the right edge of the <see cref="UltraDockManager"/>.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowDockRight") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowDockRight
		{
			get
			{
				return this.allowDockRight;
			}
			set
			{
				// Notifies with PropertyIds.AllowDockRight only when the stored value actually
				// changes.
				if ( this.allowDockRight == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowDockRight = value;

				this.NotifyPropChange( PropertyIds.AllowDockRight );
			}
		}

		#endregion //AllowDockRight

		#region AllowDockBottom

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be docked on the bottom edge of the <see cref="UltraDockManager"/>.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowDockBottom") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowDockBottom
		{
			get
			{
				return this.allowDockBottom;
			}
			set
			{
				// Stored under the key "AllowDockBottom", unlike the other three dock flags, which
				// use the "AllowDocking" prefix.
				if ( this.allowDockBottom == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowDockBottom = value;

				this.NotifyPropChange( PropertyIds.AllowDockBottom );
			}
		}

		#endregion //AllowDockBottom
		
		#region AllowClose

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be closed by the end user.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowClose") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowClose
		{
			get
			{
				return this.allowClose; 
			}
			set
			{
				// Same validation and notification order as the other flag setters.
				if ( this.allowClose == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowClose = value;

				this.NotifyPropChange( PropertyIds.AllowClose );
			}
		}
		#endregion //AllowClose

		#region AllowFloating

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be floated by the end user.  Because a container cannot be floated, this property is not available for a <see cref="DockableGroupPane"/> control
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowFloating") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowFloating
		{
			get
			{
				return this.allowFloating; 
			}
			set
			{
				// Stores the value as given; this class does not check what kind of pane the flag
				// is applied to.
				if ( this.allowFloating == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowFloating = value;

				this.NotifyPropChange( PropertyIds.AllowFloating );
			}
		}
		#endregion //AllowFloating

		#region AllowMaximize

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be maximized by the end user.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowMaximize") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowMaximize
		{
			get
			{
				return this.allowMaximize; 
			}
			set
			{
				// An unchanged value returns before the enum check, so no exception and no
				// notification occur.
				if ( this.allowMaximize == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowMaximize = value;

				this.NotifyPropChange( PropertyIds.AllowMaximize );
			}
		}
		#endregion //AllowMaximize

		#region AllowMinimize

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be minimized by the end user.  Note, minimizing panes is not supported at this time.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowMinimize") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowMinimize
		{
			get
			{
				return this.allowMinimize; 
			}
			set
			{
				// Stored, serialized and reset like every other flag; this class gives it no extra
				// meaning.
				if ( this.allowMinimize == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowMinimize = value;

				this.NotifyPropChange( PropertyIds.AllowMinimize );
			}
		}
		#endregion //AllowMinimize

		#region AllowResize

		/// <summary>
		/// Determines whether the <see cref="UltraDockablePaneBase"/> can be resized by the end user.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_AllowResize") ]
		[ CategoryLocalized("LC_Behavior") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean AllowResize
		{
			get
			{
				return this.allowResize; 
			}
			set
			{
				// Default removes the setting from GetObjectData output and from the
				// ShouldSerialize result.
				if ( this.allowResize == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.allowResize = value;

				this.NotifyPropChange( PropertyIds.AllowResize );
			}
		}
		#endregion //AllowResize

		#region ShowCaption

		/// <summary>
		/// Determines whether the pane's caption will be displayed.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_ShowCaption") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(DefaultableBoolean.Default)]
		public DefaultableBoolean ShowCaption
		{
			get
			{
				return this.showCaption; 
			}
			set
			{
				// Validated and notified like the Allow flags, but its change is reported as
				// PropertyIds.ShowCaption.
				if ( this.showCaption == value )
					return;

				if(!Enum.IsDefined(typeof(DefaultableBoolean), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(DefaultableBoolean));

				this.showCaption = value;

				this.NotifyPropChange( PropertyIds.ShowCaption );
			}
		}
		#endregion //ShowCaption

		#region BorderStylePane

		/// <summary>
		/// Returns or sets the border style for areas that support borders.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_BorderStylePane") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(UIElementBorderStyle.Default)]
		public UIElementBorderStyle BorderStylePane 
		{
			get
			{
				return this.borderStylePane;
			}
			set
			{
				// Enum.IsDefined rejects integers cast to UIElementBorderStyle that name no
				// member, throwing InvalidEnumArgumentException before the field changes.
				if ( this.borderStylePane == value )
					return;

				if(!Enum.IsDefined(typeof(UIElementBorderStyle), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementBorderStyle));

				this.borderStylePane = value;

				this.NotifyPropChange( PropertyIds.BorderStylePane );
			}
		}
		#endregion //BorderStylePane

		#region BorderStyleCaption

		/// <summary>
		/// Returns or sets the border style for areas that support borders.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_BorderStyleCaption") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(UIElementBorderStyle.Default)]
		public UIElementBorderStyle BorderStyleCaption 
		{
			get
			{
				return this.borderStyleCaption;
			}
			set
			{
				// Uses the same check as BorderStylePane but notifies with
				// PropertyIds.BorderStyleCaption.
				if ( this.borderStyleCaption == value )
					return;

				if(!Enum.IsDefined(typeof(UIElementBorderStyle), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(UIElementBorderStyle));

				this.borderStyleCaption = value;

				this.NotifyPropChange( PropertyIds.BorderStyleCaption );
			}
		}
		#endregion //BorderStyleCaption

		#region PaddingLeft

		/// <summary>
		/// Determines the number of pixels that represent the left-hand-side margin of the pane
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_PaddingLeft") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(NoIndex)]
		public int PaddingLeft 
		{
			get
			{
				return this.paddingLeft;
			}
			// -1 is accepted as "not set" and values from 0 upward as explicit pixels. For
			// example, -5 throws ArgumentOutOfRangeException and leaves the field unchanged, 0 is
			// stored and later serialized, and -1 restores the default so GetObjectData omits it.
			set
			{
				if ( this.paddingLeft == value )
					return;
				
				// The exception message is taken from a resource string and formatted with -1 as
				// its argument.
				if ( value < -1 )
					throw new ArgumentOutOfRangeException( string.Format(ResourceStringLookup.GetString("LE_V2_Exception_38"), -1 ) );

				this.paddingLeft = value;

				this.NotifyPropChange( PropertyIds.PaddingLeft );
			}
		}
		#endregion //PaddingLeft

		#region PaddingRight

		/// <summary>
		/// Determines the number of pixels that represent the right-hand-side margin of the pane
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_PaddingRight") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(NoSize)]
		public int PaddingRight 
		{
			get
			{
				return this.paddingRight;
			}
			set
			{
				// Same range rule as PaddingLeft; the default this setter restores is NoSize,
				// which is also -1.
				if ( this.paddingRight == value )
					return;

				if ( value < -1 )
					throw new ArgumentOutOfRangeException( string.Format(ResourceStringLookup.GetString("LE_V2_Exception_38"), -1 ) );

				this.paddingRight = value;

				this.NotifyPropChange( PropertyIds.PaddingRight );
			}
		}
		#endregion //PaddingRight

		#region PaddingTop

		/// <summary>
		/// Determines the number of pixels that represent the top margin of the pane
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_PaddingTop") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(DEFAULT_PADDINGTOP)]
		public int PaddingTop 
		{
			get
			{
				return this.paddingTop;
			}
			set
			{
				if ( this.paddingTop == value )
					return;

				// Because -1 is allowed, setting PaddingTop to DEFAULT_PADDINGTOP is how a caller
				// clears an explicit top padding.
				if ( value < -1 )
					throw new ArgumentOutOfRangeException( string.Format(ResourceStringLookup.GetString("LE_V2_Exception_38"), -1 ) );

				this.paddingTop = value;

				this.NotifyPropChange( PropertyIds.PaddingTop );
			}
		}
		#endregion //PaddingTop

		#region PaddingBottom

		/// <summary>
		/// Determines the number of pixels that represent the bottom margin of the pane
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_PaddingBottom") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(DEFAULT_PADDINGBOTTOM)]
		public int PaddingBottom 
		{
			get
			{
				return this.paddingBottom;
			}
			set
			{
				if ( this.paddingBottom == value )
					return;

				// Values below -1 are rejected before the equality-tested assignment, so a failed
				// set leaves the previous padding in place.
				if ( value < -1 )
					throw new ArgumentOutOfRangeException( string.Format(ResourceStringLookup.GetString("LE_V2_Exception_38"), -1 ) );

				this.paddingBottom = value;

				this.NotifyPropChange( PropertyIds.PaddingBottom );
			}
		}
		#endregion //PaddingBottom

		#region TabWidth

		/// <summary>
		/// Determines the width of the tabs when they are displayed within a <see cref="DockAreaPane"/> in a tabbed format.
		/// </summary>
		[ DescriptionLocalized("LD_PaneSettings_P_TabWidth") ]
		[ CategoryLocalized("LC_Appearance") ]
		[DefaultValue(-1)]
		public int TabWidth
		{
			get
			{
				return this.tabWidth;
			}
			// Accepts -1 or more under the same rule as the paddings. For example, TabWidth 80 is
			// stored and serialized, and -1 drops it from GetObjectData output.
			set
			{
				if ( this.tabWidth == value )
					return;

				if ( value < -1 )
					throw new ArgumentOutOfRangeException( string.Format(ResourceStringLookup.GetString("LE_V2_Exception_38"), -1 ) );

				this.tabWidth = value;

				this.NotifyPropChange( PropertyIds.TabWidth );
			}
		}
		#endregion //TabWidth

		#region DoubleClickAction
		/// <summary>
		/// Determines the action performed when the end user double-clicks the caption area of a floating pane or its tab.
		/// </summary>
		[DescriptionLocalized("LD_PaneSettings_P_DoubleClickAction")]
		[CategoryLocalized("LC_Behavior")]
		[DefaultValue(PaneDoubleClickAction.Default)]
		public PaneDoubleClickAction DoubleClickAction 
		{
			get
			{
				return this.doubleClickAction;
			}
			// Undefined PaneDoubleClickAction values throw InvalidEnumArgumentException; an
			// unchanged value returns silently.
			set
			{
				if ( this.doubleClickAction == value )
					return;

				if(!Enum.IsDefined(typeof(PaneDoubleClickAction), value))
					throw new InvalidEnumArgumentException("value", (int)value, typeof(PaneDoubleClickAction));

				this.doubleClickAction = value;

				this.NotifyPropChange( PropertyIds.DoubleClickAction );
			}
		}
		#endregion //DoubleClickAction

		#region ShouldSerialize

		/// <summary>
		/// Determines if any property of the object is non-default
		/// </summary>
		/// <returns>True if any property is non-default</returns>
		public bool ShouldSerialize()
		{
			// The || chain stops at the first non-default setting. For example, if only PaddingTop
			// is 2, evaluation runs down to the paddingTop comparison, returns true, and never
			// calls any appearance ShouldSerialize method. The scalar comparisons use the same
			// constants and literal as GetObjectData, so both agree on which settings count as
			// set.
			return this.ShouldSerializeTag() ||
				this.allowClose != DefaultableBoolean.Default ||
				this.allowDockBottom != DefaultableBoolean.Default ||
				this.allowDockLeft != DefaultableBoolean.Default ||
				this.allowDockRight != DefaultableBoolean.Default ||
				this.allowDockTop != DefaultableBoolean.Default ||
				this.allowDragging != DefaultableBoolean.Default ||
				this.allowFloating != DefaultableBoolean.Default ||
				this.allowMaximize != DefaultableBoolean.Default ||
				this.allowMinimize != DefaultableBoolean.Default ||
				this.allowPin != DefaultableBoolean.Default ||
				this.allowResize != DefaultableBoolean.Default ||
				
				this.borderStyleCaption != UIElementBorderStyle.Default ||
				this.borderStylePane != UIElementBorderStyle.Default ||

				this.paddingBottom != DEFAULT_PADDINGBOTTOM ||
				this.paddingLeft != NoIndex ||
				this.paddingRight != NoSize ||
				this.paddingTop != DEFAULT_PADDINGTOP ||
				this.tabWidth != -1 ||
				this.showCaption != DefaultableBoolean.Default ||
				this.doubleClickAction != PaneDoubleClickAction.Default ||
				this.ShouldSerializeActiveCaptionAppearance() ||
				this.ShouldSerializeActivePaneAppearance() ||
				this.ShouldSerializeActiveTabAppearance() ||
				this.ShouldSerializeCaptionAppearance() ||
				this.ShouldSerializeHotTrackingCaptionAppearance() ||
				this.ShouldSerializeHotTrackingTabAppearance() ||
				this.ShouldSerializePaneAppearance() ||
				this.ShouldSerializeTabAppearance() ||
				this.ShouldSerializeActiveSlidingGroupAppearance() ||
				this.ShouldSerializeHotTrackingSlidingGroupAppearance() ||
				this.ShouldSerializeSlidingGroupAppearance() ||
				this.ShouldSerializeAppearance();
		}
		#endregion //ShouldSerialize

		#region Reset

		/// <summary>
		/// Reset
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void Reset()
		{			
			// Appearances are reset first, each notifying only if its holder had an appearance;
			// holders stay allocated.
			this.ResetAppearance();			
			this.ResetActiveCaptionAppearance();			
			this.ResetActivePaneAppearance();			
			this.ResetActiveTabAppearance();			
			this.ResetCaptionAppearance();			
			this.ResetHotTrackingCaptionAppearance();			
			this.ResetHotTrackingTabAppearance();			
			this.ResetPaneAppearance();			
			this.ResetTabAppearance();
			this.ResetActiveSlidingGroupAppearance();			
			this.ResetHotTrackingSlidingGroupAppearance();		
			this.ResetSlidingGroupAppearance();	

			// Clears the Tag through the base class before the scalar settings are restored.
			this.ResetTag();

			// Defaults are assigned through the properties rather than the fields, so each setter
			// raises NotifyPropChange only for a value that actually changes. For example, if only
			// AllowClose was False, only the AllowClose setter notifies.
			this.AllowClose = DefaultableBoolean.Default;
			this.AllowDockBottom = DefaultableBoolean.Default;
			this.AllowDockLeft = DefaultableBoolean.Default;
			this.AllowDockRight = DefaultableBoolean.Default;
			this.AllowDockTop = DefaultableBoolean.Default;
			this.AllowDragging = DefaultableBoolean.Default;
			this.AllowFloating = DefaultableBoolean.Default;
			this.AllowMaximize = DefaultableBoolean.Default;
			this.AllowMinimize = DefaultableBoolean.Default;
			this.AllowPin = DefaultableBoolean.Default;
			this.AllowResize = DefaultableBoolean.Default;

			this.ShowCaption = DefaultableBoolean.Default;

			this.BorderStyleCaption = UIElementBorderStyle.Default;
			this.BorderStylePane = UIElementBorderStyle.Default;

			// The paddings and TabWidth go back to -1 through their setters, which accept -1, so
			// these calls never throw.
			this.PaddingBottom = DEFAULT_PADDINGBOTTOM;
			this.PaddingTop = DEFAULT_PADDINGTOP;
			this.PaddingLeft = NoIndex;
			this.PaddingRight = NoSize;
			this.TabWidth = -1;
			this.DoubleClickAction = PaneDoubleClickAction.Default;
		}
		#endregion //Reset

		#region SetDockManager

		/// <summary>
		/// Attaches the owning dock manager once and subscribes every holder created before
		/// attachment. It does not set the holders' Collection; each getter or setter does that on
		/// its next use.
		/// </summary>
		internal void SetDockManager( UltraDockManager dockManager )
		{
			// Passing the manager already held, or null while none is held, does nothing.
			if ( dockManager == this.dockManager )
				return;
		
			// A different manager, including null while one is held, throws NotSupportedException
			// with a resource-string message, so these settings cannot move between managers.
			if ( this.dockManager != null )
				throw new NotSupportedException(ResourceStringLookup.GetString("LE_V2_Exception_3"));
		
			this.dockManager = dockManager;

			// Holders created while unattached were never subscribed, so they are hooked here.
			// Holders created after this point subscribe themselves when created, so each holder
			// is hooked once.
			if (this.appearanceHolderAPCaption != null)
				this.appearanceHolderAPCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderAPPane != null)
				this.appearanceHolderAPPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderAPTab != null)
				this.appearanceHolderAPTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderCaption != null)
				this.appearanceHolderCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderHTCaption != null)
				this.appearanceHolderHTCaption.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderHTTab != null)
				this.appearanceHolderHTTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderPane != null)
				this.appearanceHolderPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderTab != null)
				this.appearanceHolderTab.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderSlidingGroup != null)
				this.appearanceHolderSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderActiveSlidingGroup != null)
				this.appearanceHolderActiveSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderHotTrackingSlidingGroup != null)
				this.appearanceHolderHotTrackingSlidingGroup.SubObjectPropChanged += this.SubObjectPropChangeHandler;

			if (this.appearanceHolderControlPane != null)
				this.appearanceHolderControlPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;
		}
		#endregion //SetDockManager

		#region InitializeFrom

		/// <summary>
		/// Copies source into this instance. Reset runs first, so any setting the source leaves
		/// unset ends up at its default here, and the Reset raises notifications on this instance
		/// for the values it changes.
		/// </summary>
		internal protected void InitializeFrom( PaneSettings source )
		{
			this.Reset();

			// A null source leaves this instance fully reset.
			if ( source == null )
				return;
				
			// reading each appearance property makes sure its holder exists
			if ( source.HasAppearance )
			{
				AppearanceBase appearance = this.Appearance;
				// The holder's own InitializeFrom copies the source holder's appearance state; the
				// local variable above is only there to force the getter to create the holder.
				this.appearanceHolderControlPane.InitializeFrom(source.appearanceHolderControlPane);
			}
			else if ( this.HasAppearance )
				this.appearanceHolderControlPane.Reset();

			if ( source.HasActiveCaptionAppearance )
			{
				AppearanceBase appearance = this.ActiveCaptionAppearance;
				this.appearanceHolderAPCaption.InitializeFrom(source.appearanceHolderAPCaption);
			}
			else if ( this.HasActiveCaptionAppearance )
				this.appearanceHolderAPCaption.Reset();

			if ( source.HasActivePaneAppearance )
			{
				AppearanceBase appearance = this.ActivePaneAppearance;
				this.appearanceHolderAPPane.InitializeFrom(source.appearanceHolderAPPane);
			}
			else if ( this.HasActivePaneAppearance )
				this.appearanceHolderAPPane.Reset();

			if ( source.HasActiveSlidingGroupAppearance )
			{
				AppearanceBase appearance = this.ActiveSlidingGroupAppearance;
				this.appearanceHolderActiveSlidingGroup.InitializeFrom(source.appearanceHolderActiveSlidingGroup);
			}
			else if ( this.HasActiveSlidingGroupAppearance )
				this.appearanceHolderActiveSlidingGroup.Reset();

			if ( source.HasActiveTabAppearance )
			{
				AppearanceBase appearance = this.ActiveTabAppearance;
				this.appearanceHolderAPTab.InitializeFrom(source.appearanceHolderAPTab);
			}
			else if ( this.HasActiveTabAppearance )
				this.appearanceHolderAPTab.Reset();

			if ( source.HasCaptionAppearance )
			{
				AppearanceBase appearance = this.CaptionAppearance;
				this.appearanceHolderCaption.InitializeFrom(source.appearanceHolderCaption);
			}
			else if ( this.HasCaptionAppearance )
				this.appearanceHolderCaption.Reset();

			if ( source.HasHotTrackingCaptionAppearance )
			{
				AppearanceBase appearance = this.HotTrackingCaptionAppearance;
				this.appearanceHolderHTCaption.InitializeFrom(source.appearanceHolderHTCaption);
			}
			else if ( this.HasHotTrackingCaptionAppearance )
				this.appearanceHolderHTCaption.Reset();

			if ( source.HasHotTrackingSlidingGroupAppearance )
			{
				AppearanceBase appearance = this.HotTrackingSlidingGroupAppearance;
				this.appearanceHolderHotTrackingSlidingGroup.InitializeFrom(source.appearanceHolderHotTrackingSlidingGroup);
			}
			else if ( this.HasHotTrackingSlidingGroupAppearance )
				this.appearanceHolderHotTrackingSlidingGroup.Reset();

			if ( source.HasHotTrackingTabAppearance )
			{
				AppearanceBase appearance = this.HotTrackingTabAppearance;
				this.appearanceHolderHTTab.InitializeFrom(source.appearanceHolderHTTab);
			}
			else if ( this.HasHotTrackingTabAppearance )
				this.appearanceHolderHTTab.Reset();

			if ( source.HasPaneAppearance )
			{
				AppearanceBase appearance = this.PaneAppearance;
				this.appearanceHolderPane.InitializeFrom(source.appearanceHolderPane);
			}
			else if ( this.HasPaneAppearance )
				this.appearanceHolderPane.Reset();

			if ( source.HasSlidingGroupAppearance )
			{
				AppearanceBase appearance = this.SlidingGroupAppearance;
				this.appearanceHolderSlidingGroup.InitializeFrom(source.appearanceHolderSlidingGroup);
			}
			else if ( this.HasSlidingGroupAppearance )
				this.appearanceHolderSlidingGroup.Reset();
			
			if ( source.HasTabAppearance )
			{
				AppearanceBase appearance = this.TabAppearance;
				this.appearanceHolderTab.InitializeFrom(source.appearanceHolderTab);
			}
			else if ( this.HasTabAppearance )
				this.appearanceHolderTab.Reset();

			// The scalar settings are assigned directly to the fields, so these copies raise no
			// NotifyPropChange and do not pass through the setters' checks.
			this.allowClose = source.AllowClose;
			this.allowPin = source.AllowPin;
			this.allowDragging = source.AllowDragging;
			this.allowFloating = source.AllowFloating;
			this.allowMaximize = source.AllowMaximize;
			this.allowMinimize = source.AllowMinimize;
			this.allowResize = source.AllowResize;
			this.allowDockBottom = source.AllowDockBottom;
			this.allowDockLeft = source.AllowDockLeft;
			this.allowDockRight = source.AllowDockRight;
			this.allowDockTop = source.AllowDockTop;
			
			this.showCaption = source.ShowCaption;		

			this.borderStyleCaption = source.BorderStyleCaption;
			this.borderStylePane = source.BorderStylePane;

			this.paddingBottom = source.PaddingBottom;
			this.paddingLeft = source.PaddingLeft;
			this.paddingTop = source.PaddingTop;
			this.paddingRight = source.PaddingRight;
			this.tabWidth = source.TabWidth;
			this.doubleClickAction = source.DoubleClickAction;

			// The Tag is copied only when the source reports it as worth serializing; otherwise it
			// keeps the value Reset gave it. tagValue is assigned directly, without going through
			// a setter.
			if (source.ShouldSerializeTag())
				this.tagValue = source.Tag;

		}
		#endregion //InitializeFrom

		#region OnSubObjectPropChanged
		/// <summary>
		/// Called when a sub object has had a property modified.
		/// </summary>
		/// <param name="propChange">Object that contains information about what subobject was modified and what property was modified</param>
		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			// Determine proper PropId, then notify owner.			
			if (this.HasAppearance && propChange.Source == this.appearanceHolderControlPane.RootAppearance)
			{
				// Checks each holder in turn and uses the first whose root appearance is the
				// change source. Each Has test comes before the RootAppearance access, so a null
				// holder is never dereferenced. For example, a change from the caption holder's
				// root appearance is reported as PropertyIds.CaptionAppearance, with the original
				// change passed along.
				this.NotifyPropChange( PropertyIds.Appearance, propChange );
			}
			else if (this.HasActiveCaptionAppearance && propChange.Source == this.appearanceHolderAPCaption.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.ActiveCaptionAppearance, propChange );
			}
			else if (this.HasActivePaneAppearance && propChange.Source == this.appearanceHolderAPPane.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.ActivePaneAppearance, propChange );
			}
			else if (this.HasActiveTabAppearance && propChange.Source == this.appearanceHolderAPTab.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.ActiveTabAppearance, propChange );
			}
			else if (this.HasCaptionAppearance && propChange.Source == this.appearanceHolderCaption.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.CaptionAppearance, propChange );
			}
			else if (this.HasHotTrackingCaptionAppearance && propChange.Source == this.appearanceHolderHTCaption.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.HotTrackingCaptionAppearance, propChange );
			}
			else if (this.HasHotTrackingTabAppearance && propChange.Source == this.appearanceHolderHTTab.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.HotTrackingTabAppearance, propChange );
			}
			else if (this.HasTabAppearance && propChange.Source == this.appearanceHolderTab.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.TabAppearance, propChange );
			}
			else if (this.HasPaneAppearance && propChange.Source == this.appearanceHolderPane.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.PaneAppearance, propChange );
			}
			else if (this.HasActiveSlidingGroupAppearance && propChange.Source == this.appearanceHolderActiveSlidingGroup.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.ActiveSlidingGroupAppearance, propChange );
			}
			else if (this.HasHotTrackingSlidingGroupAppearance && propChange.Source == this.appearanceHolderHotTrackingSlidingGroup.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.HotTrackingSlidingGroupAppearance, propChange );
			}
			else if (this.HasSlidingGroupAppearance && propChange.Source == this.appearanceHolderSlidingGroup.RootAppearance)
			{
				this.NotifyPropChange( PropertyIds.SlidingGroupAppearance, propChange );
			}

			// Always runs, including when the source matched none of the holders.
			base.OnSubObjectPropChanged( propChange );
		}
		#endregion //OnSubObjectPropChanged

		#region OnDispose

		/// <summary>
		/// Called before the object is disposed
		/// </summary>
		protected override void OnDispose()
		{
			// Dropping the manager first means a holder created later by a getter is neither
			// subscribed nor tied to that manager's collection.
			this.dockManager = null;

			if (this.appearanceHolderAPCaption != null)
			{
				// Each holder is unsubscribed before it is reset, so changes made during its own
				// Reset are not passed to this object's handler. Each holder is then set to null,
				// so every Has property reports false afterwards.
				this.appearanceHolderAPCaption.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderAPCaption.Reset();
				this.appearanceHolderAPCaption	= null;
			}

			if (this.appearanceHolderAPPane != null)
			{
				this.appearanceHolderAPPane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderAPPane.Reset();
				this.appearanceHolderAPPane	= null;
			}

			if (this.appearanceHolderAPTab != null)
			{
				this.appearanceHolderAPTab.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderAPTab.Reset();
				this.appearanceHolderAPTab	= null;
			}

			if (this.appearanceHolderCaption != null)
			{
				this.appearanceHolderCaption.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderCaption.Reset();
				this.appearanceHolderCaption	= null;
			}

			if (this.appearanceHolderHTCaption != null)
			{
				this.appearanceHolderHTCaption.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderHTCaption.Reset();
				this.appearanceHolderHTCaption	= null;
			}

			if (this.appearanceHolderHTTab != null)
			{
				this.appearanceHolderHTTab.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderHTTab.Reset();
				this.appearanceHolderHTTab	= null;
			}

			if (this.appearanceHolderPane != null)
			{
				this.appearanceHolderPane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderPane.Reset();
				this.appearanceHolderPane = null;
			}

			if (this.appearanceHolderTab != null)
			{
				this.appearanceHolderTab.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderTab.Reset();
				this.appearanceHolderTab = null;
			}

			if (this.appearanceHolderSlidingGroup != null)
			{
				this.appearanceHolderSlidingGroup.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderSlidingGroup.Reset();
				this.appearanceHolderSlidingGroup = null;
			}

			if (this.appearanceHolderActiveSlidingGroup != null)
			{
				this.appearanceHolderActiveSlidingGroup.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderActiveSlidingGroup.Reset();
				this.appearanceHolderActiveSlidingGroup = null;
			}

			if (this.appearanceHolderHotTrackingSlidingGroup != null)
			{
				this.appearanceHolderHotTrackingSlidingGroup.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderHotTrackingSlidingGroup.Reset();
				this.appearanceHolderHotTrackingSlidingGroup = null;
			}

			if (this.appearanceHolderControlPane != null)
			{
				this.appearanceHolderControlPane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearanceHolderControlPane.Reset();
				this.appearanceHolderControlPane = null;
			}

			// The base disposal runs last, after all holders have been released.
			base.OnDispose();		
		}
		#endregion //OnDispose
	}
}
