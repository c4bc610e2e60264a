namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
    using System;
    using System.Windows.Forms;
    using System.Drawing;
    using Infragistics.Win.UltraWinEditors;
    using Infragistics.Win;
    using System.ComponentModel;
	using System.ComponentModel.Design;
	using Infragistics.Shared;

	# region UltraCalculatorDropDown Class 
    /// <summary>
    /// A Control-like wrapper for the UltraCalculator
    /// </summary>
	[ToolboxBitmap(typeof(UltraCalculatorDropDown))]
	[LicenseProviderAttribute(typeof(UltraLicenseProvider))]
	[DesignerAttribute( typeof( UltraCalculatorDropDownDesigner ), typeof( System.ComponentModel.Design.IDesigner ) )]
	[DefaultEvent( "BeforeDropDown" )]
	[DefaultProperty("Buttons")]
	[ AccessibleDescription( "UltraCalculatorDropDown" ) ]
	public class UltraCalculatorDropDown : EditorWithTextDropDownControlBase, IProvidesEmbeddableEditor, IUltraLicensedComponent
	{
		#region Constructor

        /// <summary>
        /// This is the starting value of caclulatorDropDownStyle. The setter stores the value only
        /// on this control and never passes it to the calculator.
        /// </summary>
        private const CaclulatorDropDownStyle DEFAULT_CALCULATORDROPDOWNSTYLE = CaclulatorDropDownStyle.ResetToZero;

		// Required by the Windows.Forms Component Designer
        private System.ComponentModel.Container components = null;

		/// <summary>
		/// UltraCalculatorDropDown constructor
		/// </summary>
		public UltraCalculatorDropDown() : base()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent( );

		}
        #endregion // Constructor

        #region Other Variables
        /// <summary>
        /// DEFAULT_SIZE and the initial dropDownSize must hold the same numbers.
        /// ShouldSerializeDropDownSize compares against DEFAULT_SIZE, so if the two differed, a
        /// control that was never resized would still be persisted by the designer.
        /// </summary>
        private readonly System.Drawing.Size DEFAULT_SIZE = new Size(159, 145);

		private System.Drawing.Size dropDownSize = new Size( 159, 145 );

		private Infragistics.Shared.UltraLicense uiLicense;

		/// <summary>
		/// The host of the drop down calculator.
		/// </summary>
		protected CalcDropDownHost calcDropDownHostValue;

		/// <summary>
		/// This field is held only on this control. Unlike most settings here, it is not routed
		/// through the hosted calculator.
		/// </summary>
		private CaclulatorDropDownStyle caclulatorDropDownStyle = DEFAULT_CALCULATORDROPDOWNSTYLE;
		#endregion
	
		/// <summary>
		/// Only the components container is created here; no child controls are added.
		/// </summary>
		private void InitializeComponent()
		{
			this.components =  new System.ComponentModel.Container();
		}

		#region License
		UltraLicense IUltraLicensedComponent.License
		{
			// This stays null unless assigned elsewhere, because nothing in the constructor sets
			// it.
			get { return this.uiLicense; }
		}
		#endregion License

		#region About
		[LocalizedCategory("LC_Design")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_About")]
		[Editor( typeof( AboutDialogEditor ), typeof( System.Drawing.Design.UITypeEditor ) )]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DesignOnly(true)]
		[ParenthesizePropertyName(true)]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public object About{ get{ return null; } }
		#endregion About

		#region UltraCalculatorDropDown_BeforeButtonClicked Event
		/// <summary>
		/// Called before a button is clicked
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_BeforeButtonClicked")]
		public event BeforeButtonClickedEventHandler BeforeButtonClicked;
		#endregion
		
		#region AfterCalculationComplete

		/// <summary>
		/// Called when a sucessful calculation is complete and has been approved
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_AfterCalculationComplete")]
		public event System.EventHandler AfterCalculationComplete;
		#endregion 
		
		#region BeforeCalculatePending
		/// <summary>
		/// Called after the calculator has processed a button click operation.
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_BeforeCalculatePending")]
		public event BeforeCalculatePendingEventHandler BeforeCalculatePending;
		#endregion 
		
		#region AfterCalculatePending
		/// <summary>
		/// Called when a calculation is in the pending state
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_AfterCalculatePending")]
		public event System.EventHandler AfterCalculatePending;
		#endregion 
		
		#region BeforeCalculateImmediate
		///<summary>
		///Called when a calculation is about to take place due to a custom ActionButton click
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_BeforeCalculateImmediate")]
		public event BeforeCalculateImmediateEventHandler BeforeCalculateImmediate;
		#endregion 
		
		#region AfterCalculateImmediate
		/// <summary>
		/// Called after a calculation has took place due to a custom ActionButton click
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_AfterCalculateImmediate")]
		public event System.EventHandler AfterCalculateImmediate;
		#endregion 
		
		#region DefaultCalculationFail
		/// <summary>
		/// Called when the default calculation did not pass.
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_DefaultCalculationFail")]
		public event BeforeDefaultCalculationFailEventHandler DefaultCalculationFail;
		#endregion 
		
		#region BeforeActionButtonPressed
		/// <summary>
		/// This event is called just before a user's custom calculation will be performed on a user's EditText
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_BeforeActionButtonPressed")]
		public event BeforeCalculateImmediateEventHandler BeforeActionButtonPressed;
		#endregion //BeforeActionButtonPressed
		
		#region AfterActionButtonPressed
		/// <summary>
		/// This event is called just after a user's custom calculation is performed
		/// </summary>
		[LocalizedCategory("LC_Action")]
		[LocalizedDescription("LD_UltraCalculator_E_AfterActionButtonPressed")]
		public event System.EventHandler AfterActionButtonPressed;
		#endregion //AfterActionButtonPressed

		#region Event-Invoking Methods

		/// <summary>
		/// Called after calculator has completed a button operation due to the approval of the
		/// calculation for the developer's custom action button
		/// </summary>
		protected internal virtual void OnAfterCalculationComplete( object sender, System.EventArgs e )
		{
            // Every On... method below follows the same order: return if no handler is attached,
            // return if the control is not created, throw on a null e, then raise the event with
            // this control as the sender.
            if (this.AfterCalculationComplete != null)
            {
				// Handlers are raised only once the control's window has been created. Before
				// that, a call returns without raising the event and without checking e, so a null
				// e passes silently at that stage.
				if (this.Created)
				{
					// The null check runs only when a handler is attached and the control is
					// created. With no subscribers, a null e is never detected.
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					// The event is raised with this control as the sender, not with the sender
					// argument passed in. Handlers therefore always see the drop-down control
					// rather than the calculator that forwarded the call.
					this.AfterCalculationComplete(this, e);
				}
            }
		}
		
		/// <summary>
		/// Called before a button is clicked
		/// </summary>
		protected internal virtual void OnBeforeButtonClicked( object sender, OnBeforeButtonClickedEventArgs e )
		{
            if (this.BeforeButtonClicked != null)
            {
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					// As in the other On... methods, the incoming sender argument is ignored and
					// this control is passed as the sender.
					this.BeforeButtonClicked(this, e);
				}
            }
		}
        /// <summary>
        /// Called after the calculator has processed a button click operation.
        /// </summary>
		protected internal virtual void OnBeforeCalculatePending( object sender, OnCalculatePendingEventArgs e )
		{
            if (this.BeforeCalculatePending != null)
            {
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.BeforeCalculatePending(this, e);
				}
            }
		}

		/// <summary>
		/// Called when a calculation is in the pending state
		/// </summary>
		protected internal virtual void OnAfterCalculatePending( object sender, System.EventArgs e )
		{
            if (this.AfterCalculatePending != null)
            {
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.AfterCalculatePending(this, e);
				}
            }
		}

  		/// <summary>
		/// Called when a calculation is about to take place due to a custom action button click
		/// </summary>
		/// <param name="sender">The Calculator object.</param>
		/// <param name="e">OnCalculateImmediateEventArgs</param>
		protected internal virtual void OnBeforeCalculateImmediate( object sender, OnCalculateImmediateEventArgs e )
		{
            if (this.BeforeCalculateImmediate != null)
            {
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.BeforeCalculateImmediate(this, e);
				}
            }
		}

  		/// <summary>
		/// Called after a calculation has took place due to a custom action button click
		/// </summary>
		/// <param name="sender">The Calculator object.</param>
		/// <param name="e">The event arguments.</param>
		protected internal virtual void OnAfterCalculateImmediate( object sender, System.EventArgs e )
		{
            if (this.AfterCalculateImmediate != null)
            {
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.AfterCalculateImmediate(this, e);
				}
            }
		}

    	/// <summary>
		/// Called just before a user's custom calculation will be performed.
		/// </summary>
		protected internal virtual void OnBeforeActionButtonPressed ( object sender, OnCalculateImmediateEventArgs e )
		{
            if (this.BeforeActionButtonPressed != null)
            {
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.BeforeActionButtonPressed(this, e);
				}
            }
		}

    	/// <summary>
		/// Called after calculator has complete the user's custom action button.
		/// </summary>
		/// <param name="sender">The Calculator object.</param>
		/// <param name="e">The event arguments.</param>
		protected internal virtual void OnAfterActionButtonPressed ( object sender, System.EventArgs e )
		{
			if ( AfterActionButtonPressed != null  )
			{
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.AfterActionButtonPressed(this, e);
				}
			}
		}

		/// <summary>
		/// Called when the default calculation did not pass.
		/// </summary>
		protected internal virtual void OnDefaultCalculationFail( object sender, OnDefaultCalculationFailEventArgs e )
		{
			if ( DefaultCalculationFail != null  )
			{
				if (this.Created)
				{
					if ( null == e )
						throw new ArgumentNullException( Infragistics.Shared.SR.GetString( "LE_V2_Exception_9" ), Infragistics.Shared.SR.GetString( "LE_V2_Exception_10" ) );

					this.DefaultCalculationFail(this, e);
				}
			}
		}
		#endregion Event-Invoking Methods

		#region CalcDropDownHost Property

		internal CalcDropDownHost CalcDropDownHost 
		{
			get
			{
				// The host is created lazily on first access. Every calculator-backed property on
				// this control reads through here, so any getter, setter, ShouldSerialize or Reset
				// call creates the host and its calculator if they do not exist yet.
				if ( null == this.calcDropDownHostValue ) 
					this.calcDropDownHostValue = new CalcDropDownHost( this );

				// The stored drop-down size is pushed onto the host on every read, not just when
				// the host is first built. Any value assigned to DropDownSize therefore reaches
				// the host the next time a property reads CalcDropDownHost, even though the
				// DropDownSize setter never touches the host itself.
				this.calcDropDownHostValue.Size = this.dropDownSize;
				return this.calcDropDownHostValue;
			}
		}
		
		#endregion
		
		#region Control Properties
		/// <summary>
		/// Returns the UI element associated with the embeddable editor... which in this case will be the TextUIElement
		/// associated with the editor.
		/// </summary>
		[Browsable(false)]
		[LocalizedCategory("LC_Misc"), 
		LocalizedDescription("LD_UltraTextEditor_P_UIElement")]
		public UIElement UIElement
		{
			// This returns the ControlUIElement from the base class, not a separate element.
			get { return this.ControlUIElement;  }
		}	



		#region AutoCloseUpOnEquals

		/// <summary>
		/// The AutoCloseUpOnEquals property determines if the calculator's drop down will be closed when the equals button is pressed.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_AutoCloseUpOnEquals")]
		public bool AutoCloseUpOnEquals
		{
			get {  return this.autoCloseUpOnEquals; }
			// Setting this only stores the flag on the control. The setter does not act on a
			// drop-down that is already open.
			set {  this.autoCloseUpOnEquals = value;   }
		}

		/// <summary>
		/// This is stored only on this control; nothing passes it to the hosted calculator.
		/// </summary>
		private bool autoCloseUpOnEquals = false;
		#endregion AutoCloseUpOnEquals 

		#region CaclulatorDropDownStyle

		/// <summary>
		/// Specifies the style of the DropDown list.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculator_P_CaclulatorDropDownStyle")]
		public CaclulatorDropDownStyle CaclulatorDropDownStyle
		{
			get { return caclulatorDropDownStyle;  }
			set {  caclulatorDropDownStyle = value;  }
		}
		#endregion CaclulatorDropDownStyle 

		#region Buttons

		/// <summary>
		/// Returns a CalculatorButtonCollection object associated with the drop down.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculatorDropDown_P_Buttons")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		public CalculatorButtonCollection Buttons
		{
			// The collection comes from the hosted calculator, and no copy is made here.
			// DesignerSerializationVisibility.Content makes the designer persist its items instead
			// of assigning a new collection, which fits a property that has no setter.
			get	{ return this.CalcDropDownHost.UltraCalculator.Buttons; }
		}
		#endregion Buttons

		#region AutoDetectDecimalSymbol
		/// <summary>
		/// Gets or sets a value indicating AutoDetect of Decimal Symbol based on local CultureInfo.
		/// </summary>
		public bool AutoDetectDecimalSymbol
		{
			get { return this.CalcDropDownHost.UltraCalculator.AutoDetectDecimalSymbol;}
			set { this.CalcDropDownHost.UltraCalculator.AutoDetectDecimalSymbol = value; }
		}

		/// <summary>
		/// Indicates whether the <see cref="AutoDetectDecimalSymbol"/> property is persisted.
		/// </summary>
		/// <returns>True if the property value has changed from its default.</returns>
		/// <remarks>
		/// <p class="body">This method can be used by code that is serializing the control to determine
		/// whether the <see cref="AutoDetectDecimalSymbol"/> needs to be serialized. You would invoke this method
		/// to determine whether the property needs to be persisted or can be skipped because the value is the
		/// same as the default value.</p>
		/// </remarks>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeAutoDetectDecimalSymbol() 
		{ 
			// Persistence decisions for calculator-backed settings are made by the calculator, so
			// this control keeps no defaults of its own for them.
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeAutoDetectDecimalSymbol();
		}

		/// <summary>
		/// Resets the <see cref="AutoDetectDecimalSymbol"/> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetAutoDetectDecimalSymbol()
		{
			this.CalcDropDownHost.UltraCalculator.ResetAutoDetectDecimalSymbol();
		}
		#endregion

		#region AutoDetectGroupSymbol
		/// <summary>
		/// Gets or sets a value indicating AutoDetect of Group Symbol based on the local CultureInfo.
		/// </summary>
		public bool AutoDetectGroupSymbol
		{
			get { return this.CalcDropDownHost.UltraCalculator.AutoDetectGroupSymbol; }
			set { this.CalcDropDownHost.UltraCalculator.AutoDetectGroupSymbol = value;}
		}

		/// <summary>
		/// Indicates whether the <see cref="AutoDetectGroupSymbol"/> property is persisted.
		/// </summary>
		/// <returns>True if the <see cref="AutoDetectGroupSymbol"/> property can be persisted for this object.</returns>
		/// <remarks>
		/// <p class="body">This method can be used by code that is serializing the component to determine
		/// whether the property needs to be serialized. You would invoke this method
		/// to determine whether the property needs to be persisted or can be skipped because the value is the
		/// same as the default value.</p>
		/// </remarks>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeAutoDetectGroupSymbol() 
		{ 
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeAutoDetectGroupSymbol();
		}

		/// <summary>
		/// Resets the <see cref="AutoDetectGroupSymbol"/> property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetAutoDetectGroupSymbol()
		{
			this.CalcDropDownHost.UltraCalculator.ResetAutoDetectGroupSymbol();
		}
		#endregion


		#region CalculatorMemoryText

		/// <summary>
		/// Returns True if the CalculatorMemoryDisplayText property should be serialized
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeCalculatorMemoryDisplayText() 
		{ 			
			// The name differs from the calculator member it wraps: CalculatorMemoryDisplayText
			// here maps to MemoryDisplayText there.
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeMemoryDisplayText();
		}

		/// <summary>
		/// Resets the CalculatorMemoryDisplayText property to its default value
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetCalculatorMemoryDisplayText()
		{
			this.CalcDropDownHost.UltraCalculator.ResetMemoryDisplayText();
		}

		/// <summary>
		/// Gets/Sets the text of the Calculator's M button.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculatorDropDown_P_CalculatorMemoryText")]
		public string CalculatorMemoryDisplayText			
		{
			// The value is read from and written to the hosted calculator, so it lives only as
			// long as that host instance.
			get { return this.CalcDropDownHost.UltraCalculator.MemoryDisplayText; }
			set { this.CalcDropDownHost.UltraCalculator.MemoryDisplayText = value; }
		}
		#endregion CalculatorMemoryText 

		#region CalculatorShowCustomButtons
		
		/// <summary>
		/// Returns True if the CalculatorShowCustomButtons property should be serialized
		/// </summary>	
		public bool ShouldSerializeCalculatorShowCustomButtons() 
		{ 			
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeShowCustomButtons();
		}

		/// <summary>
		/// Resets the CalculatorShowCustomButtons property to its default value
		/// </summary>
		public void ResetCalculatorShowCustomButtons()
		{
			this.CalcDropDownHost.UltraCalculator.ResetShowCustomButtons();
		}

		/// <summary>
		/// Gets/Sets if custom buttons will be displayed.  Custom buttons are buttons not provided by
		/// the UltraCalculator by default (ABS, SQRT, etc)
		/// </summary>			
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculatorDropDown_P_CalculatorShowCustomButtons")]
		public bool CalculatorShowCustomButtons
		{
			get { return this.CalcDropDownHost.UltraCalculator.ShowCustomButtons; }
			set { this.CalcDropDownHost.UltraCalculator.ShowCustomButtons = value; }
		}
		#endregion CalculatorShowCustomButtons 

		#region CalculatorAppearance

		/// <summary>
		/// Gets/Sets the Appearance of the drop down including non-button items.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_CalculatorAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CalculatorAppearance
		{
			get { return	this.CalcDropDownHost.UltraCalculator.Appearance; }
			set { 			this.CalcDropDownHost.UltraCalculator.Appearance = value; }
		}

		/// <summary>
		/// Gets/Sets hot tracking appearance of buttons.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_CalculatorButtonHotTrackingAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CalculatorButtonHotTrackingAppearance
		{
			get { return this.CalcDropDownHost.UltraCalculator.ButtonHotTrackingAppearance;  }
			set { this.CalcDropDownHost.UltraCalculator.ButtonHotTrackingAppearance = value; }
		}

		/// <summary>
		/// Gets/Sets the appearance of the buttons.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_CalculatorButtonAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CalculatorButtonAppearance
		{
			get { return this.CalcDropDownHost.UltraCalculator.ButtonAppearance;	}
			set {  this.CalcDropDownHost.UltraCalculator.ButtonAppearance = value; }
		}

		/// <summary>
		/// Gets/Sets the appearance of the EditText display.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_CalculatorEditAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CalculatorEditAppearance
		{
			get { return	this.CalcDropDownHost.UltraCalculator.EditAppearance; }
			set {  this.CalcDropDownHost.UltraCalculator.EditAppearance = value; }		}

		/// <summary>
		/// Returns true if this object has a hot tracking appearance.
		/// </summary>
		/// <remarks>This method is useful for code that is serializing a control's
		/// <see cref="AppearanceBase"/> collection. Calling methods such as this before accessing
		/// the various appearance objects can potentially help avoid
		/// the unnecessary creation of an <see cref="AppearanceData"/> object.</remarks>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]		
		[Browsable(false)]
		internal bool HasCalculatorButtonHotTrackingAppearance
		{
			// Reading this still creates the host through CalcDropDownHost, even though its
			// purpose is to avoid creating appearance objects.
			get { return this.CalcDropDownHost.UltraCalculator.HasButtonHotTrackingAppearance; }
		}

		/// <summary>
		/// Returns true if this object has a button appearance.
		/// </summary>
		/// <remarks>This method is useful for code that is serializing a control's
		/// <see cref="AppearanceBase"/> collection. Calling methods such as this before accessing
		/// the various appearance objects can potentially help avoid
		/// the unnecessary creation of an <see cref="AppearanceData"/> object.</remarks>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		internal bool HasCalculatorButtonAppearance
		{
			get { return this.CalcDropDownHost.UltraCalculator.HasButtonAppearance; }
		}



		/// <summary>
		/// Returns true if this object has an appearance.
		/// </summary>		
		/// <remarks>This method is useful for code that is serializing a control's:
		/// <see cref="UltraCalculatorDropDown.CalculatorAppearance"/> collection. Calling methods such as this before accessing
		/// the various appearance objects can potentially help avoid
		/// the unnecessary creation of an <see cref="AppearanceData"/> object.</remarks>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		internal bool HasCalculatorAppearance 
		{
			get { return this.CalcDropDownHost.UltraCalculator.HasAppearance; }
		}

		/// <summary>
		/// Returns true if this object has an edit appearance.
		/// </summary>
		/// <remarks>This method is useful for code that is serializing a control's
		/// <see cref="AppearanceBase"/> collection. Calling methods such as this before accessing
		/// the various appearance objects can potentially help avoid
		/// the unnecessary creation of an <see cref="AppearanceData"/> object.</remarks>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		internal bool HasCalculatorEditAppearance
		{
			get { return this.CalcDropDownHost.UltraCalculator.HasEditAppearance; }
		}



		/// <summary>
		/// Returns true if the CalculatorButtonAppearance property should be serialized.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeCalculatorButtonAppearance() 
		{ 
			// The result comes straight from the calculator's own check, so this control never
			// compares against a default here.
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeButtonAppearance();	
		}


		/// <summary>
		/// Returns true if the CalculatorButtonHotTrackingAppearance property should be serialized.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeCalculatorButtonHotTrackingAppearance() 
		{ 
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeButtonHotTrackingAppearance();	
		}



		/// <summary>
		/// Returns true if the CalculatorAppearance property should be serialized.
		/// </summary>
		/// <remarks>
		/// <p class="body">This method can be used by code that is serializing a control's <see cref="AppearanceBase"/>
		/// collection to determine if the item's appearance needs to be serialized. You would invoke this method
		/// to determine whether the appearance needs to be persisted or can be skipped because the currently associated 
		/// appearance object(s) have default values for their properties.</p>
		/// </remarks>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeCalculatorAppearance() 
		{ 
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeAppearance();	
		}

		/// <summary>
		/// Returns true if the CalculatorEditAppearance property should be serialized
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeCalculatorEditAppearance() 
		{ 
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeEditAppearance();
		}

		/// <summary>
		/// Resets the CalculatorAppearance property to its default value 
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetCalculatorAppearance()
		{
			this.CalcDropDownHost.UltraCalculator.ResetAppearance();
		}

		/// <summary>
		/// Resets the CalculatorButtonAppearance property to its default value 
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetCalculatorButtonAppearance()
		{
			this.CalcDropDownHost.UltraCalculator.ResetButtonAppearance();
		}

		/// <summary>
		/// Resets the CalculatorButtonHotTrackingAppearance property to its default value 
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetCalculatorButtonHotTrackingAppearance()
		{
			this.CalcDropDownHost.UltraCalculator.ResetButtonHotTrackingAppearance();
		}

		/// <summary>
		/// Resets the CalculatorEditAppearance property to its default value 
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetCalculatorEditAppearance()
		{
			this.CalcDropDownHost.UltraCalculator.ResetEditAppearance();
		}



		#endregion CalculatorAppearance

		#region CalculatorShowMemoryButtons

		/// <summary>
		/// Gets/Sets if memory buttons will be displayed
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculatorDropDown_P_CalculatorShowMemoryButtons")]
		public bool CalculatorShowMemoryButtons
		{
			get { return this.CalcDropDownHost.UltraCalculator.ShowMemoryButtons; }
			set { this.CalcDropDownHost.UltraCalculator.ShowMemoryButtons = value;}
		}

		/// <summary>
		/// Returns True if the CalculatorShowMemoryButtons property should be serialized
		/// </summary>	
		public bool ShouldSerializeCalculatorShowMemoryButtons() 
		{ 			
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeShowMemoryButtons();
		}

		/// <summary>
		/// Resets the CalculatorShowMemoryButtons property to its default value
		/// </summary>
		public void ResetCalculatorShowMemoryButtons()
		{
			this.CalcDropDownHost.UltraCalculator.ResetShowMemoryButtons();
		}
		#endregion CalculatorShowMemoryButtons 

		#region DecimalSymbol

		/// <summary>
		/// Resets the DecimalSymbol property to its default value
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetDecimalSymbol() 
		{ 
			this.CalcDropDownHost.UltraCalculator.ResetDecimalSymbol();
		}

		/// <summary>
		/// Returns True if the DecimalSymbol property should be serialized
		/// </summary>		
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeDecimalSymbol()
		{
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeDecimalSymbol();
		}

		/// <summary>
		/// Gets/Sets a value indicating what symbol (if any) will be used as a Decimal Symbol
		/// in number representations.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculator_P_DecimalSymbol")]
		public string DecimalSymbol			
		{
			get { return this.CalcDropDownHost.UltraCalculator.DecimalSymbol; }
			set { this.CalcDropDownHost.UltraCalculator.DecimalSymbol = value; }
		}
		#endregion

		#region DigitGrouping


		/// <summary>
		/// Resets the DigitGrouping property to its default value
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetDigitGrouping() 
		{
			this.CalcDropDownHost.UltraCalculator.ResetDigitGrouping();
		}

		/// <summary>
		/// Returns True if the DigitGrouping property should be serialized
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeDigitGrouping()
		{
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeDigitGrouping();
		}

		/// <summary>
		/// Gets/Sets whether the numerical quantities in the control's editable component
		/// will be grouped and displayed using the control's group separator.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculator_P_DigitGrouping")]
		public bool DigitGrouping
		{
			get { return this.CalcDropDownHost.UltraCalculator.DigitGrouping; }
			set { this.CalcDropDownHost.UltraCalculator.DigitGrouping = value; }
		}	
		#endregion

		#region DropDownSize

		/// <summary>
		/// Returns True if the DropDownSize property should be serialized
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeDropDownSize() 
		{ 
			// Width and height are compared separately, and either one differing counts as a
			// change. A size of 159 x 200, for example, is serialized, while 159 x 145 is skipped.
			if (this.DropDownSize.Height != DEFAULT_SIZE.Height ||
				this.DropDownSize.Width != DEFAULT_SIZE.Width)
				return true;

			return false;
		}
		/// <summary>
		/// Gets/Sets the size of the drop down window.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_DropDownSize")]
		public System.Drawing.Size DropDownSize
		{
			get { return this.dropDownSize; }
			// The new size is kept here and copied onto the host the next time CalcDropDownHost is
			// read; the setter itself does not resize an existing host.
			set { this.dropDownSize = value; }
		}

		/// <summary>
		/// Resets the DropDownSize property to its default value.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetDropDownSize()
		{ DropDownSize = DEFAULT_SIZE; }
		#endregion DropDownSize

		#region GroupSize

		/// <summary>
		/// Resets the GroupSize property to its default value
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetGroupSize() 
		{
			this.CalcDropDownHost.UltraCalculator.ResetGroupSize();
		}

		/// <summary>
		/// Returns True if the GroupSize property should be serialized
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeGroupSize()
		{
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeGroupSize();
		}

		/// <summary>
		/// Gets/Sets the number of digits in a group.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]		
		[LocalizedDescription("LD_UltraCalculatorDropDown_P_GroupSize")]
		public int GroupSize
		{
			get { return this.CalcDropDownHost.UltraCalculator.GroupSize; }
			set {  this.CalcDropDownHost.UltraCalculator.GroupSize = value; }
		}
		#endregion GroupSize	

		#region GroupSymbol

		/// <summary>
		/// Resets the GroupSymbol property to its default value
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public void ResetGroupSymbol() 
		{ 
			this.CalcDropDownHost.UltraCalculator.ResetGroupSymbol();
		}

		/// <summary>
		/// Returns True if the GroupSymbol property should be serialized
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeGroupSymbol()
		{
			return this.CalcDropDownHost.UltraCalculator.ShouldSerializeGroupSymbol();
		}

		/// <summary>
		/// Gets/Sets a value indicating what symbol (if any) will be used as a group separator
		/// in number representations.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LDR_UltraCalculator_P_DecimalSymbol")]
		public string GroupSymbol			
		{
			get { return this.CalcDropDownHost.UltraCalculator.GroupSymbol; }
			set { this.CalcDropDownHost.UltraCalculator.GroupSymbol = value; }
		}

		#endregion GroupSymbol	

		#region Editor

		/// <summary>
		/// Returns the embeddable editor provided by the control.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public EmbeddableEditorBase Editor
		{
			// This returns ProvidedEditor from the base class. The editor instance is built by one
			// of the CreateEditorWithText overrides.
			get { return this.ProvidedEditor; }
		}

		#endregion Editor
		#endregion Control Properties

		#region Provider Overrides



		#region CreateEditorWithText
		/// <summary>
		/// Creates a new instance of the embeddable editor.
		/// </summary>
		/// <returns>A new embeddable editor instance.</returns>
		override protected EditorWithText CreateEditorWithText()
		{
			// The editor is created with this control as its provider, for use when the control
			// hosts the editor itself.
			return new CalcDropDownEditor( this );
		}
		#endregion CreateEditorWithText

		/// <summary>
		/// Creates a new instance of the embeddable editor for the specified owner.
		/// </summary>
		/// <param name="owner">The owner of the editor.</param>
		/// <returns>A new embeddable editor instance.</returns>
		override protected EditorWithText CreateEditorWithText( EmbeddableEditorOwnerBase owner )
		{
			// This is the owner-specific variant, used when the editor is embedded under another
			// owner while still taking its settings from this control.
			return new CalcDropDownEditor( owner, this );
		}
		#endregion // Provider Overrides

	}
	#endregion

	
	#region UltraCalculatorDropDownDesigner

	/// <summary>
	/// Designer for <see cref="UltraCalculatorDropDown"/>
	/// </summary>
	public class UltraCalculatorDropDownDesigner : UltraControlDesigner
	{
		/// <summary>
		/// Returns designer selection rules for the control. When the control is auto sized,
		/// it cannot be resized vertically.
		/// </summary>
		/// <value>
		/// A combination of <see cref="System.Windows.Forms.Design.SelectionRules"/> enumeratation values that represent the rules for the control.
		/// </value>
		public override System.Windows.Forms.Design.SelectionRules SelectionRules 
		{
			get 
			{
				UltraCalculatorDropDown calcDropDown = this.Control as UltraCalculatorDropDown;
				// When AutoSize is true, only the top and bottom sizing handles are removed, so
				// the designer still allows width changes; left, right and move rules come through
				// unchanged from the base rules. A control that is not an UltraCalculatorDropDown,
				// or a null Control, gets the base rules untouched.
				return calcDropDown != null && calcDropDown.AutoSize 
					? base.SelectionRules & ~( System.Windows.Forms.Design.SelectionRules.TopSizeable ) & ~( System.Windows.Forms.Design.SelectionRules.BottomSizeable ) 
					: base.SelectionRules;
			}
		}
	}

	#endregion
}
