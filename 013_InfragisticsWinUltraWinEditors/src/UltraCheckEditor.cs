using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// A control designed for editing a boolean value.
	/// </summary>
	[LocalizedToolboxItem("UltraCheckEditor")
	, System.Drawing.ToolboxBitmapAttribute(typeof(UltraCheckEditor))
	, LicenseProvider(typeof(UltraLicenseProvider))
	, Designer(typeof(UltraControlDesigner), typeof(System.ComponentModel.Design.IDesigner))
	, DefaultProperty("Checked")
	]	
	public class UltraCheckEditor : UltraControlBase,
		IProvidesEmbeddableEditor,
		IUltraLicensedComponent
	{
		#region Constants

		private const CheckState DefaultCheckState = CheckState.Unchecked;
		private const bool DefaultChecked = false;
		private const ContentAlignment DefaultCheckAlign = ContentAlignment.MiddleLeft;
		private const EditCheckStyle DefaultStyle = EditCheckStyle.Image;
		private const bool DefaultThreeState = false;

		#endregion // Constants

		#region Private Vars

		
		private UltraLicense license = null;
		private Color imageTransparentColor = System.Drawing.Color.Transparent;
        
		private Container components = null;

		private CheckEditor checkEditor = null;

		private CheckEditor checkBoxEditor	= null;
		
		private Infragistics.Shared.SubObjectPropChangeEventHandler subObjectPropChangeHandler = null;

		
		private AppearanceHolder appearanceHolder			= null;

		// The ultraCheckControlUIElement exposes event handlers for actively changing the check 
		// state in the UI when the user presses the space bar so that accessibility testing can 
		// hear the event. We want to raise the standard change notifications when those events
		// fire so we can keep the rest of the control in sync between the UI and model.
		//
		private UltraCheckControlUIElement ultraCheckControlUIElement = null;

		private CheckControlOwnerInfo ownerInfo = null;
		private EmbeddableMouseDownEventHandler editorMouseDownEventHandler = null;

		#endregion //Private Vars
		
		#region Constructor/Destructor

		/// <summary>
		/// Initializes a new instance of the UltraCheckEditor class.
		/// </summary>
		public UltraCheckEditor()
		{
			// The license is validated before anything else is set up.
			// IUltraLicensedComponent.License returns the result, which is null if it is not an
			// UltraLicense.
			this.license = LicenseManager.Validate( typeof(UltraCheckEditor), this ) as UltraLicense;

			// Without this style, a transparent BackColor would not be accepted by the control.
			this.SetStyle( ControlStyles.SupportsTransparentBackColor, true );

			// This call is required by the Windows.Forms Designer.
			this.InitializeComponent();
		}

		#region InitializeComponent

		/// <summary>
		/// Required method for Designer support.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new Container();
		}

		#endregion // InitializeComponent

		internal void PrepareElementForEditor(EmbeddableUIElementBase elem)
		{
			// Each element handed in gets the same cached delegate, so the mouse-down hook refers
			// to one handler instance for the life of the control.
			elem.MouseDown += this.EditorMouseDownEventHandler;
		}

		private EmbeddableMouseDownEventHandler EditorMouseDownEventHandler
		{
			get
			{
				// The delegate is created once and reused, so the handler attached to elements is
				// always the same instance.
				if (null == this.editorMouseDownEventHandler)
					this.editorMouseDownEventHandler = new EmbeddableMouseDownEventHandler(this.OnEditorMouseDown);

				return this.editorMouseDownEventHandler;
			}
		}
		private void OnEditorMouseDown(object sender, EmbeddableMouseDownEventArgs e)
		{
			// Eating the message stops the embedded element from handling the mouse down itself.
			// Without it, the element would act on the press in addition to the control.
			e.EatMessage = true;
		}

		#region Dispose

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only the components container depends on the disposing flag. The editors and the UI
			// element below are disposed on either path.
			if( disposing && components != null )
				components.Dispose();

			// Both editor instances are disposed and their fields cleared, so later property reads
			// would build fresh ones.
			if (null != this.checkEditor)
			{
				this.checkEditor.Dispose();
				this.checkEditor = null;
			}

			#region Disposal of Embedded Editor

			if (null != this.checkBoxEditor)
			{
				this.checkBoxEditor.Dispose();
				this.checkBoxEditor = null;
			}

			#endregion // Disposal of Embedded Editor

			// Cleanup the check control UIElement
			//
			if (null != this.ultraCheckControlUIElement)
			{
				// The field is cleared so that ControlUIElement would create a new element if it
				// were read again.
				this.ultraCheckControlUIElement.Dispose();
				this.ultraCheckControlUIElement = null;
			}

			// The base call comes last, after the editors and the UI element this control owns
			// have been released.
			base.Dispose (disposing);
		}
			#endregion // Dispose

		#endregion // Constructor/Destructor

		#region Events

		#region OnGotFocus

		/// <summary>
		/// Raises the GotFocus event.
		/// </summary>
		protected override void OnGotFocus(EventArgs e)
		{
			//Give focus to the embeddable editor and NOT the control
			CheckEditor.Focus();
			base.OnGotFocus (e);
		}

			#endregion // OnGotFocus

			#region OnPaint

		/// <summary>
		/// Raises the Paint event.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint (pe);
		}

			#endregion // OnPaint

		#endregion // Events

		#region Base Overrides

			#region ControlUIElement

		/// <summary>
		/// Instantiates an UltraCheckBoxUIElement
		/// </summary>
		protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				// Created a separate UIElement that can expose methods for raising events
				// as the user presses the spacebar. We need some sort of event so that
				// accessibility testing software will be notified when events happen for
				// an element so that they can read those states.
				//
				if (this.ultraCheckControlUIElement == null)
					this.ultraCheckControlUIElement = new UltraCheckControlUIElement(this);

				return this.ultraCheckControlUIElement;
			}
		}

			#endregion // ControlUIElement

		#region OwnerInfo

		internal EmbeddableEditorOwnerBase OwnerInfo
		{
			get
			{
				// A single owner info is created and shared, and it holds a back reference to this
				// control.
				if (null == this.ownerInfo)
					this.ownerInfo = new CheckControlOwnerInfo(this);

				return this.ownerInfo;
			}
		}

		#endregion // OwnerInfo

		#region Editor

		/// <summary>
		/// Gets the editor used by the UltraCheckEditor.
		/// </summary>
		[Browsable(false),
		EditorBrowsable(EditorBrowsableState.Advanced),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public EmbeddableEditorBase Editor
		{
			get
			{
				// This instance is built with OwnerInfo, so the owner's answers (bool data type,
				// nullable, control appearance) apply to it. It is a different object from the
				// CheckEditor property.
				if (null == this.checkBoxEditor)
					this.checkBoxEditor = new CheckEditor(this.OwnerInfo);

				return this.checkBoxEditor;
			}
		}

			#endregion // Editor

		#endregion // Base Overrides

		#region IsDesignMode

		/// <summary>
		/// Gets whether we are in design mode.
		/// </summary>
		internal bool IsDesignMode
		{
			get
			{
				return this.DesignMode;
			}
		}

		#endregion // IsDesignMode

		#region CheckEditor

		/// <summary>
		/// Returns the CheckEditor class that contains the functionality of the UltraCheckEditor.
		/// </summary>
		internal CheckEditor CheckEditor
		{
			get
			{
				if (null == this.checkEditor)
				{
					// This editor is created without owner info and is the one that holds Text,
					// CheckState, ThreeState, CheckAlign, Style and the state appearances. Editor
					// returns a separate instance built with OwnerInfo.
					this.checkEditor = new CheckEditor();
					//Hook the appropriate events from the embeddable editor
					this.checkEditor.BeforeCheckStateChanged += new CheckEditor.BeforeCheckStateChangedHandler(HandleBeforeCheckStateChanged);
					this.checkEditor.AfterCheckStateChanged += new CheckEditor.AfterCheckStateChangedHandler(HandleAfterCheckStateChanged);
				}
				return this.checkEditor;
			}

		}
			#endregion // CheckEditor

		#region Text

		/// <summary>
		/// The text associated with the control.
		/// </summary>
		/// <remarks>
		/// <p class="body">This property gets or sets the textual text of the embedded 
		/// checkbox control.</p>
		/// </remarks>
		public override string Text
		{
			get
			{
				return this.CheckEditor.Text;
			}
			set
			{
				this.CheckEditor.Text = value;

				// Child elements are dirtied after each editor setter so that the change is
				// repainted, since the editor holds the value but the elements draw it.
				this.ControlUIElement.DirtyChildElements(true);
			}
		}
			#endregion // Text

		#region ThreeState

		/// <summary>
		/// Determines whether the control supports two or three states.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_ThreeState")]
		[LocalizedCategory("LC_Appearance")]
		[RefreshProperties( RefreshProperties.All )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		[Bindable( false )]
		public bool ThreeState
		{
			get
			{
				return this.CheckEditor.ThreeState;
			}
			set
			{
				this.CheckEditor.ThreeState = value;

				this.ControlUIElement.DirtyChildElements(true);
			}
		}
			#endregion // ThreeState

		#region CheckState

		/// <summary>
		/// Gets or sets a value indicating the state of the control.
		/// </summary>
		[Bindable(true)]
		[RefreshProperties( RefreshProperties.All )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		[LocalizedDescription("LD_UltraCheckEditor_P_CheckState")]
		[LocalizedCategory("LC_Appearance")]
		public CheckState CheckState
		{
			get
			{
				return this.CheckEditor.CheckState;
			}
			set
			{
				this.CheckEditor.CheckState = value;

				this.ControlUIElement.DirtyChildElements(true);
			}
		}
			#endregion // CheckState

		#region Checked

		/// <summary>
		/// Gets or sets whether the control is checked.
		/// </summary>
		/// <remarks>
		/// <p class="body">Setting this property internally sets the CheckState to either Checked or Unchecked, based on the value.</p>
		/// </remarks>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		[RefreshProperties( RefreshProperties.All )]
		[Bindable( true )]
		[LocalizedDescription("LD_UltraCheckEditor_P_Checked")]
		[LocalizedCategory("LC_Appearance")]
		public bool Checked
		{
			get
			{
				// Checked reports true for both Checked and Indeterminate, so it reads only
				// whether the state is anything other than Unchecked. Setting it back from this
				// value can therefore turn Indeterminate into Checked.
				if (this.CheckEditor.CheckState == CheckState.Checked || this.CheckEditor.CheckState == CheckState.Indeterminate)
					return true;
				else
					return false;
			}
			set
			{

				// Assigning through the CheckState property rather than the editor keeps this path
				// the same as a direct CheckState assignment. Checked can only produce Checked or
				// Unchecked, never Indeterminate.
				if (value)
					this.CheckState = CheckState.Checked;
				else
					this.CheckState = CheckState.Unchecked;

				this.ControlUIElement.DirtyChildElements(true);
			}
		}
			#endregion // Checked

		#region CheckAlign

		/// <summary>
		/// Determines the alignment of the item on the UltraCheckControl.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_CheckAlign")]
		[LocalizedCategory("LC_Behavior")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		[Bindable( false )]
		public ContentAlignment CheckAlign
		{
			get
			{
				return this.CheckEditor.CheckAlign;
			}
			set
			{
				this.CheckEditor.CheckAlign = value;

				this.ControlUIElement.DirtyChildElements(true);
			}
		}
			#endregion // CheckAlign

		#region Style

		/// <summary>
		/// Determines the style of the control.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_Style")]
		[LocalizedCategory("LC_Behavior")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		[Bindable( false )]
		public EditCheckStyle Style
		{
			get
			{
				return this.CheckEditor.Style;
			}
			set
			{
				this.CheckEditor.Style = value;

				this.ControlUIElement.DirtyChildElements(true);
			}
		}
			#endregion // Style

		#region Appearance

		/// <summary>
		/// Returns or sets the object that controls the overall appearance of the embedded check box control.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_Appearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		public AppearanceBase Appearance
		{
			get
			{
				// The holder and its change hook are created on first read, so a plain read leaves
				// a holder behind. HasAppearance checks the holder rather than calling this
				// getter, to avoid creating one.
				if (null == appearanceHolder)
				{
					appearanceHolder = new AppearanceHolder();					
					
					// Hook up the SubObjectPropChanged notification
					appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return appearanceHolder.Appearance;
			}
			set
			{
				// The assignment is skipped only when a holder already exists, already has an
				// appearance, and that appearance is the same object. This avoids a redundant
				// notification for re-assigning the current value.
				if (null == this.appearanceHolder  || !this.appearanceHolder.HasAppearance || value != this.appearanceHolder.Appearance )
				{
					// The holder is created lazily here too, so setting Appearance before ever
					// reading it still wires up the change notification.
					if (null == appearanceHolder)
					{
						appearanceHolder = new AppearanceHolder();					
						
						// Hook up the SubObjectPropChanged notification
						appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}

					// Set the Appearance property
					appearanceHolder.Appearance = value;

					// Fire the PropChange notification
					this.NotifyPropChange( CheckEditorPropertyIds.Appearance );
				}
			}
		}

		/// <summary>
		/// Gets whether the control has an Appearance object.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced), Browsable (false) ]
		public bool HasAppearance
		{
			get
			{
				// This reads the field directly so that asking whether an appearance exists never
				// creates the holder.
				return null != this.appearanceHolder && appearanceHolder.HasAppearance;
			}
		}

		/// <summary>
		/// Gets whether the control has a HotTrackingAppearance object.
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced), Browsable (false) ]
		public bool HasHotTrackingAppearance
		{
			get
			{
				return this.CheckEditor.HasHotTrackingAppearance;
			}
		}
			#endregion // Appearance

		#region HotTrackingAppearance

		/// <summary>
		/// The AppearanceBase object used for hottracking.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_HotTrackingAppearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		public AppearanceBase HotTrackingAppearance
		{
			get
			{
				return this.CheckEditor.HotTrackingAppearance;
			}
			set
			{
				this.CheckEditor.HotTrackingAppearance = value;
			}

		}

		#endregion // HotTrackingAppearance

        #region ImageTransparentColor

        /// <summary>
        /// Gets or sets the background color of the image to be drawn as transparent.
        /// </summary>
        [LocalizedDescription("LD_UltraTextEditor_P_ImageTransparentColor")]
        [LocalizedCategory("LC_Appearance")]
        public Color ImageTransparentColor
        {
            get
            {
                return this.imageTransparentColor;
            }
            set
            {
                // Assigning the same colour does nothing, with no repaint and no notification.
                if (value != this.imageTransparentColor)
                {
                    this.imageTransparentColor = value;

                    this.ControlUIElement.DirtyChildElements(true);

                    // The notification goes out after the repaint request, so listeners observe
                    // the new value already stored.
                    NotifyPropChange(PropertyID.ImageTransparentColor);
                }

            }

        }
        #endregion //ImageTransparentColor

		#region CheckedAppearance

		/// <summary>
		/// Returns or sets the object that controls the appearance of the check image when the control is checked.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_CheckedAppearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		public AppearanceBase CheckedAppearance
		{
			get
			{
				return this.CheckEditor.CheckedAppearance;
			}
			set
			{
				this.CheckEditor.CheckedAppearance = value;				
			}
		}
			#endregion // CheckedAppearance

		#region IndeterminateAppearance

		/// <summary>
		/// Returns or sets the object that controls the appearance of the check image when the control is in an indeterminate state.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_IndeterminateAppearance")]
		[LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Visible )]
		public AppearanceBase IndeterminateAppearance
		{
			get
			{
				return this.CheckEditor.IndeterminateAppearance;
			}
			set
			{
				this.CheckEditor.IndeterminateAppearance = value;
			}
		}



			#endregion // IndeterminateAppearance

		#region Methods

			#region ResolveAppearance

		/// <summary>
		/// Resolves the specified appearance by examining the Appearance objects associated with control.
		/// </summary>
		/// <param name="appearance">The AppearanceData structure to be resolved.</param>
		/// <param name="requestedProps">The appearance property flags to be resolved.</param>
		public void ResolveAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			//  Merge in the Approprate Appearances, starting with the control along with its
			//  state flags.
			//  
			if ( this.HasAppearance )
				this.Appearance.MergeData(ref appearance, ref requestedProps);

			// Vertical text alignment defaults to Middle only when it was requested and no merged
			// appearance set it. The flag is then cleared so that later resolvers do not override
			// it.
			if ( (requestedProps & AppearancePropFlags.TextVAlign) != 0 &&
				!appearance.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) )
			{
				appearance.TextVAlign = VAlign.Middle;
				// Clearing the flag marks TextVAlign as resolved for the caller.
				requestedProps &= ~AppearancePropFlags.TextVAlign;
			}
		}
		#endregion ResolveAppearance

			#region SubObjectPropChangeHandler

		/// <summary>
		/// Gets an infragistics.windows.SubObjectPropChangeEventHandler handler that targets OnSubObjectPropChanged.
		/// </summary>
		protected Infragistics.Shared.SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if (this.subObjectPropChangeHandler == null)
					this.subObjectPropChangeHandler = new Infragistics.Shared.SubObjectPropChangeEventHandler(this.OnSubObjectPropChanged);

				return this.subObjectPropChangeHandler;
			}

		}

			#endregion // SubObjectPropChangeHandler

			#region OnSubObjectPropChanged

		/// <summary>
		/// Called when a notification is received that a property of a subobject has changed.
		/// </summary>
		/// <param name="propChangeInfo">PropChangeInfo object containing information about the notification.</param>
		protected void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{
			// Notifications that arrive before the window handle exists are dropped. Nothing is
			// dirtied or forwarded until the control is created.
			if ( this.Created == false )
				return;

			CheckEditorPropertyIds propId;

			// Only changes coming from the root appearance of the holder are passed on.
			// Notifications from any other source return without a repaint or notify.
			if ( this.HasAppearance && propChangeInfo.Source == appearanceHolder.RootAppearance)
			{
				propId = CheckEditorPropertyIds.Appearance;

				// Only child elements are dirtied here, without the true argument that the
				// property setters pass.
				this.ControlUIElement.DirtyChildElements();
			}
			else
			{
				return;
			}

			// The original change info is passed along, so listeners can trace the nested property
			// that changed.
			this.NotifyPropChange( propId, propChangeInfo );
		}
			#endregion // OnSubObjectPropChanged

		#endregion // Methods

		#region State Changed Event Handling

			#region HandleBeforeCheckStateChanged

		private void HandleBeforeCheckStateChanged(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// The editor's cancel arguments are passed through unchanged, so a subscriber that
			// sets Cancel is acting on the editor's own arguments. The sender becomes this control
			// rather than the editor.
			if (null != this.BeforeCheckStateChanged)
				this.BeforeCheckStateChanged(this, e);
		}
			#endregion //HandleBeforeCheckStateChanged

			#region HandleAfterCheckStateChanged

		private void HandleAfterCheckStateChanged(object sender, System.EventArgs e)
		{
			// The order is AfterCheckStateChanged first, then CheckStateChanged, then
			// CheckedChanged. Subscribers that depend on each other should keep to this order.
			if (null != this.AfterCheckStateChanged)
				this.AfterCheckStateChanged(this, e);

			//  Raise the CheckedChanged and CheckStateChanged events
			this.OnCheckStateChanged();
			// CheckedChanged is raised on every check state change, including Indeterminate to
			// Checked, where Checked stays true.
			this.OnCheckedChanged();
		}
			#endregion //HandleAfterCheckStateChanged



		/// <summary>
		/// Occurs when value of the UltraCheckEditor control is about to change
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_E_BeforeCheckStateChanged")]
		public event Infragistics.Win.UltraWinEditors.CheckEditor.BeforeCheckStateChangedHandler BeforeCheckStateChanged;

		/// <summary>
		/// Occurs after the value of the UltraCheckEditor control has changed
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_E_AfterCheckStateChanged")]
		public event Infragistics.Win.UltraWinEditors.CheckEditor.AfterCheckStateChangedHandler AfterCheckStateChanged;


			#endregion //State Changed Event Handling

		#region CheckedChanged/CheckStateChanged
		/// <summary>
		/// Occurs when the value of the <see cref="Checked"/> property changes
		/// </summary>
		/// <remarks>
		/// <p class="body">The CheckedChanged event occurs when the value of the <see cref="Checked"/> property changes.</p>
		/// <seealso cref="Checked"/>
		/// <seealso cref="CheckState"/>
		/// </remarks>
		[LocalizedDescription("LD_UltraCheckEditor_E_CheckedChanged")]
		public event EventHandler CheckedChanged;

		/// <summary>
		/// Occurs when the value of the <see cref="CheckState"/> property changes
		/// </summary>
		/// <remarks>
		/// <p class="body">The CheckStateChanged event occurs when either the value of the <see cref="Checked"/> or <see cref="CheckState"/> properties change.</p>
		/// <seealso cref="Checked"/>
		/// <seealso cref="CheckState"/>
		/// </remarks>
		[LocalizedDescription("LD_UltraCheckEditor_E_AfterCheckStateChanged")]
		public event EventHandler CheckStateChanged;

		/// <summary>
		/// Raises the CheckStateChanged event.
		/// </summary>
		/// 
		/// <remarks>
		/// <p class="body">The <b>OnCheckStateChanged</b> event is invoked when the CheckState property value changes.</p>
		/// </remarks>
		protected internal void OnCheckStateChanged()
		{
			// invoke the event if necessary
			if( CheckStateChanged != null )
			{
				CheckStateChanged( this, new EventArgs() );
			}
		}

		/// <summary>
		/// Raises the CheckedChanged event.
		/// </summary>
		/// 
		/// <remarks>
		/// <p class="body">The <b>OnCheckedChanged</b> event is invoked when the Checked property value changes.</p>
		/// </remarks>
		protected internal void OnCheckedChanged()
		{
			// invoke the event if necessary
			if( CheckedChanged != null )
			{
				CheckedChanged( this, new EventArgs() );
			}
		}
		#endregion //CheckedChanged/CheckStateChanged

		#region ShouldSerialize and Reset Methods

		/// <summary>
		/// Called to determine if the state property should persist
		/// </summary>
		/// <returns></returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public bool ShouldSerializeCheckState()
		{
			// This matches DefaultCheckState, so an unchecked control writes nothing to the
			// designer code.
			return this.CheckState != CheckState.Unchecked;
		}

		/// <summary>
		/// Called to determine if the CheckAlign property should persist
		/// </summary>
		/// <returns></returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public bool ShouldSerializeCheckAlign()
		{
			// This matches DefaultCheckAlign. Only a non-default alignment is serialized.
			return this.CheckAlign != ContentAlignment.MiddleLeft;
		}

		/// <summary>
		/// Called to determine if the style property should persist
		/// </summary>
		/// <returns></returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public bool ShouldSerializeStyle()
		{
			// This matches DefaultStyle, Image.
			return this.Style != EditCheckStyle.Image;
		}

		/// <summary>
		/// Called to determine if the Appearance property should persist
		/// </summary>
		/// <returns></returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public bool ShouldSerializeAppearance()
		{
			// Both conditions must hold. An existing holder that has nothing to save is not
			// serialized.
			return  this.HasAppearance && appearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Called to determine if the HotTrackingAppearance property should persist
		/// </summary>
		/// <returns></returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeHotTrackingAppearance()
		{
			return this.CheckEditor.ShouldSerializeHotTrackingAppearance();
		}

		/// <summary>
		/// Called to determine if the CheckedAppearance property should persist
		/// </summary>
		/// <returns></returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeCheckedAppearance()
		{
			return this.CheckEditor.ShouldSerializeCheckedAppearance();
		}

		/// <summary>
		/// Called to determine if the IndeterminateAppearance property should persist
		/// </summary>
		/// <returns></returns>	
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeIndeterminateAppearance()
		{
			return this.CheckEditor.ShouldSerializeIndeterminateAppearance();
		}


		/// <summary>
		/// Resets the state to CheckState.Unchecked
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public void ResetCheckState()
		{
			this.CheckState = CheckState.Unchecked;
		}

		/// <summary>
		/// Resets the CheckAlign property to ContentAlignment.MiddleLeft
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public void ResetCheckAlign()
		{
			this.CheckAlign = ContentAlignment.MiddleLeft;
		}

		#region ImageTransparentColor methods

		/// <summary>
		/// Called to determine if the image transparent color property should persist
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeImageTransparentColor()
		{
			// This matches the field's initial value, so only a changed colour is persisted.
			return this.imageTransparentColor != Color.Transparent;
		}

		/// <summary>
		/// Method used to reset the ImageTransparentColor to its default value
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetImageTransparentColor()
		{
			// Unlike the setter, this resets the field directly and sends no property change
			// notification.
			this.imageTransparentColor = Color.Transparent;

			this.ControlUIElement.DirtyChildElements();
		}
		#endregion // ImageTransparentColor methods		

		/// <summary>
		/// Resets the Checked property to false.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public void ResetChecked()
		{
			// This goes through Checked, so the state becomes Unchecked even if it was
			// Indeterminate.
			this.Checked = false;
		}

		/// <summary>
		/// Resets the Style property to Image.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public void ResetStyle()
		{
			this.Style = EditCheckStyle.Image;
		}

		/// <summary>
		/// Resets the ThreeState property to false.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public void ResetThreeState()
		{
			this.ThreeState = false;
		}

		/// <summary>
		/// Resets the Appearance container to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]		
		public void ResetAppearance()
		{
			// With no appearance there is nothing to reset, so no notification or repaint happens.
			if (this.HasAppearance)
			{
				this.appearanceHolder.Reset();

				// Fire the PropChange notification
				this.NotifyPropChange( CheckEditorPropertyIds.Appearance );

				// The control is invalidated so that the reset appearance is redrawn at once.
				this.Invalidate();
			}
		}

		/// <summary>
		/// Resets the CheckedAppearance container to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]	
		public void ResetCheckedAppearance()
		{
			this.CheckEditor.ResetCheckedAppearance();
		}

		/// <summary>
		/// Resets the HotTrackingAppearance container to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]	
		public void ResetHotTrackingAppearance()
		{
			this.CheckEditor.ResetHotTrackingAppearance();
		}

		/// <summary>
		/// Resets the IndeterminateAppearance container to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]	
		public void ResetIndeterminateAppearance()
		{
			this.CheckEditor.ResetIndeterminateAppearance();
		}


		#endregion  //ShouldSerialize and Reset Methods


		#region IsInputKey

		/// <summary>
		/// Determines whether the specified key is an input key handled by the editor.
		/// </summary>
		protected override bool IsInputKey(Keys keyData)
		{
			// The editor decides which keys the control keeps, for example so that they are not
			// consumed by dialog navigation.
			return this.CheckEditor.IsInputKey(keyData);
		}
		#endregion //IsInputKey

		#region About

		/// <summary>
		/// Returns information about this control.
		/// </summary>
		[LocalizedDescription("LD_UltraCheckEditor_P_About")]
		[LocalizedCategory("LC_Design")]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Editor(typeof(AboutDialogEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[DesignOnly( true )]
		[ParenthesizePropertyName( true )]
		public object About
		{
			get 
			{
				// This always returns null. The property exists for its designer editor, not for a
				// value.
				return null;
			}
		}

		#endregion //About

		#region IUltraLicensedComponent.License

		UltraLicense IUltraLicensedComponent.License
		{
			get
			{
				return this.license;
			}
		}
		#endregion // IUltraLicensedComponent.License

		#region OnKeyUp

		/// <summary>
		/// Raises the KeyUp event and notifies the owner when the key is handled by the editor.
		/// </summary>
		protected override void OnKeyUp(KeyEventArgs e)
		{
			base.OnKeyUp(e);

			// The owner is notified only for keys the editor treats as input keys. The base
			// handler has already run for every key.
			if (this.CheckEditor.IsInputKey(e.KeyData))
				this.OwnerInfo.RaiseKeyUp(e);
		}

		#endregion // OnKeyUp

		#region ForeColor

		/// <summary>
		/// Overridden. 
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public override Color ForeColor 
		{
			get { return base.ForeColor; }
			set { base.ForeColor = value; }
		}
				
		#endregion // ForeColor

		#region Font

		/// <summary>
		/// Overridden. 
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public override Font Font 
		{
			get { return base.Font; }
			set { base.Font = value; }
		}
				
		#endregion // Font

		#region BackgroundImage

		/// <summary>
		/// Overridden. 
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public override Image BackgroundImage 
		{
			get { return base.BackgroundImage; }
			set { base.BackgroundImage = value; }
		}
				
		#endregion // BackgroundImage

		#region DefaultSize

		/// <summary>
		/// Returns the default size of the control.
		/// </summary>
		protected override Size DefaultSize
		{
			get
			{
				// A default size of 112 by 16 pixels fits a single line of caption beside the
				// check.
				return new Size(112, 16);
			}
		}

		#endregion // DefaultSize

		// This UIElement member is duplicated by ControlUIElement, so we 
		// should use ControlUIElement over this option
		//
		#region UIElement
		/// <summary>
		/// Returns the root UIElement for the CheckControl.
		/// </summary>
		public Infragistics.Win.UIElement UIElement
		{
			get
			{
				// This is the same element as ControlUIElement, exposed publicly.
				return this.ControlUIElement;
			}
		}
					#endregion //UIElement
	}

	/// <summary>
	/// The owner info implementation for embedding a check editor inside an UltraCheckBox.
	/// </summary>
	public class CheckControlOwnerInfo : EmbeddableEditorOwnerBase
	{
		private UltraCheckEditor checkEditor	= null;

		/// <summary>
		/// Creates an instance of the CheckControlOwnerInfo.
		/// </summary>
		/// <param name="checkEditor">The parent editor to this implementation.</param>
		public CheckControlOwnerInfo(UltraCheckEditor checkEditor)
		{
			this.checkEditor	= checkEditor;
		}

		#region DesignMode

		/// <summary>
		/// Returns whether we are in design mode.
		/// </summary>
		public override bool DesignMode
		{
			get
			{
				// Design mode is read through the control's internal wrapper because DesignMode on
				// the control is protected.
				return this.CheckControl.IsDesignMode;
			}
		}

		#endregion // DesignMode

		#region GetControl

		/// <summary>
		/// Determines the control to which the editor will belong in the UI element hierarchy.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the UltraCheckBox).</param>
		/// <returns>The UltraCheckEditor control.</returns>
		public override Control GetControl(object ownerContext)
		{
			// The owner context is ignored. This owner always belongs to its single control.
			return this.CheckControl;
		}

		#endregion // GetControl

		#region GetDataType

		/// <summary>
		/// Returns the type to which the values passed to the editor must confirm. The embeddable
		/// editor will only assign and retrieve values from this type. 
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the UltraCheckBox).</param>
		/// <returns>The type to which the embeddable editor must adhere.</returns>
		/// <remarks>
		/// <p class="body">As an example, an option set editor must be passed integers as the value, so this method should return typeof(int) 
		/// regardless of the type of the option set's enumeration values.</p>
		/// </remarks>
		public override Type GetDataType(object ownerContext)
		{
			// The embedded editor exchanges values as bool. Together with IsNullable returning
			// true, null is also a permitted value.
			return typeof(bool);
		}

		#endregion // GetDataType

		#region GetFormatInfo

		/// <summary>
		/// Returns the format provider and format string to use with the data in the editor embedded in the grid.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the UltraCheckBox).</param>
		/// <param name="format">The string containing the recommended format for displaying the value associated with the editor.</param>
		/// <param name="provider">The format provider associated with the editor.</param>
		/// <remarks>
		/// <p class="body">The format provider and associated format, if the data type in the editor should be used prior to setting the data for the editor, 
		/// or after getting back the data from the editor. Can return null for both.</p>
		/// </remarks>
		public override void GetFormatInfo(object ownerContext, out string format, out IFormatProvider provider)
		{
			// No format or provider is used, since the value is a plain bool.
			format		= null;
			provider	= null;
		}

		#endregion // GetFormatInfo

		#region GetValue

		/// <summary>
		/// Returns the value associated with the owner.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the TEC).</param>
		/// <returns>Returns the <see cref="CheckEditor.Value"/> for the CheckControl.</returns>
		/// <remarks>
		/// <p class="body">If an instance of an editor is used during drawing with this owner, the editor's value will be set to the value 
		/// returned from this method prior to calling into the Draw or Adjust method. If the editor is displayed within the owner (as in the 
		/// case of grid cells and rows), this method will be called each time the editor's CurrentEditor property is accessed and the 
		/// editor was created for the cell or row.</p>
		/// <p class="note"><b>Note</b> There will be cases where this property will be called when the editor is created for the cell but
		/// not for the row. In such cases, this method could get called more frequently than is probably desired, so caching the instance of the editor in such cases would be advisable.</p>
		/// </remarks>
		public override object GetValue(object ownerContext)
		{
			// The value comes from the CheckEditor property, not from the Editor instance that
			// this owner supplies.
			return this.CheckControl.CheckEditor.Value;
		}

		#endregion // GetValue

		#region IsEnabled

		/// <summary>
		/// Returns whether the editor is enabled.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the TEC).</param>
		/// <returns>The <see cref="Control.Enabled"/> state of the UltraCheckEditor control.</returns>
		public override bool IsEnabled(object ownerContext)
		{
			return this.CheckControl.Enabled;
		}

		#endregion // IsEnabled

		#region ResolveAppearance

		/// <summary>
		/// Retrieves the appearance for the specified area with the specified state for the owner.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the UltraCheckBox).</param>
		/// <param name="appearance">The AppearanceData instance to merge the existing appearance with.</param>
		/// <param name="requestedProps">The AppearancePropFlags that specify which properties the caller needs.</param>
		/// <param name="area">An enumeration specifying the area to retrieve an appearance for. This can be used
		/// by the caller to retrieve specialized appearances for header, filterrow, cell, button, checkboxes, etc.</param>
		/// <param name="hotTracking">Whether the editor should be drawn as if hottracked and whether the merged appearance should include the hot tracking appearance.</param>
		/// <param name="customArea">A name that is only used if the area parameter is Custom. Generally, this is used by built-in editors to
		/// request another area in the owner, other than one of the predefined ones that editor had in mind.</param>
		/// <returns>True to use the cells default text vertical alignment; otherwise false.</returns>
		/// <remarks>
		/// <p class="body">For instance, the Infragistics UltraWinCalcManager's FormulaManagerEditor can ask for a FormulaDropDownArea for special behaviors.</p>
		/// </remarks>
		public override bool ResolveAppearance(object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, bool hotTracking, string customArea)
		{
			// The area, hot-tracking and custom-area arguments are not used. Every area resolves
			// to the control's appearance.
			this.CheckControl.ResolveAppearance( ref appearance, ref requestedProps);

			// Returning true tells the editor to use the default text vertical alignment.
			return true;
		}

		#endregion // ResolveAppearance

		#region ShouldDrawFocus

		/// <summary>
		/// Returns whether we should draw focus for the editor.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the UltraCheckBox).</param>
		/// <returns>True, always, for the UltraCheckBox.</returns>
		public override bool ShouldDrawFocus(object ownerContext)
		{
			// The focus rectangle is always drawn for this control.
			return true;
		}

		#endregion // ShouldDrawFocus

		#region ValueIsNull

		/// <summary>
		/// Returns whether the value for the editor is allowed to be null.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the UltraCheckBox).</param>
		/// <returns>True, always, for the UltraCheckBox.</returns>
		public override bool IsNullable(object ownerContext)
		{
			return true;
		}

		#endregion // ValueIsNull

		#region CheckControl

		private UltraCheckEditor CheckControl
		{
			get
			{
				return this.checkEditor;
			}
		}

		#endregion // CheckControl

		#region GetEditor

		/// <summary>
		/// Returns the editor used by the control.
		/// </summary>
		/// <param name="ownerContext">An object passed in by the UIElement whose cell the editor is drawn (null for the TEC).</param>
		/// <returns>The CheckEditor.</returns>
		public override EmbeddableEditorBase GetEditor(object ownerContext)
		{
			// The editor handed out is the owner-built Editor instance.
			return this.CheckControl.Editor;
		}

		#endregion // GetEditor

		#region GetImageTransparentColor

		/// <summary>
		/// Gets the color in the embedded image that will be rendered as transparent.
		/// </summary>
		/// <param name="ownerContext">The owner context</param>
		public override System.Drawing.Color GetImageTransparentColor(object ownerContext)
		{
			return this.CheckControl.ImageTransparentColor;
		}

		#endregion //GetImageTransparentColor
	}

	#region UltraColorPickerDesigner Class

	/// <summary>
	/// The designer for the UltraColorPicker control.
	/// </summary>
	public class UltraColorPickerDesigner : UltraControlDesigner
	{
		/// <summary>
		/// Called by the designer to modify selection rules, if needed.
		/// </summary>
		/// <remarks>
		/// <para class="body">This method is called by the designer host 
		/// to allow the designer to modify the selection rules as needed.</para>
		/// </remarks>
		public override SelectionRules SelectionRules
		{
			get
			{
				UltraColorPicker control	= base.Control as UltraColorPicker;

				// only allow resizing on this axis if AutoSize is false
				if ( null != control && control.AutoSize )
					return base.SelectionRules & ~SelectionRules.TopSizeable & ~SelectionRules.BottomSizeable;
				else
					return base.SelectionRules;
			}
		}

		#region OnSetComponentDefaults

		/// <summary>
		/// Called to initialize the properties of the control.
		/// </summary>
		public override void OnSetComponentDefaults()
		{
			// The base defaults are applied first, and the colour is set afterwards so that it is
			// not overwritten.
			base.OnSetComponentDefaults();

			// The cast can fail if the designer is attached to some other control, so it is
			// checked for null before use.
			UltraColorPicker control	= base.Control as UltraColorPicker;

			if (null != control)
			{
				// Assigning DefaultColor explicitly gives a newly dropped picker a concrete colour
				// value.
				control.Color	= control.DefaultColor;
			}
		}

		#endregion // OnSetComponentDefaults
	} 

	#endregion UltraColorPickerDesigner Class
}
