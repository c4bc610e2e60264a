using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Collections;
using System.Runtime;


using Microsoft.Win32;

using System.Drawing;

using System.Drawing.Design;
using System.Security.Permissions;
using System.ComponentModel.Design;

using Infragistics.Shared;
using Infragistics.Win;
namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// A class that provides Windows calculator end-user functionality.
	/// </summary>
	[
	 System.Drawing.ToolboxBitmapAttribute(typeof(UltraCalculator)),
	 DesignerAttribute(typeof(Infragistics.Win.UltraControlDesigner)),
	 DefaultProperty("Buttons"),
	 LicenseProvider(typeof(Infragistics.Shared.UltraLicenseProvider)),
	 DefaultEvent("BeforeButtonClicked")
	]
	public class UltraCalculator : UltraControlBase, IUltraLicensedComponent
	{
		#region Private Vars

		const bool IsBorderStyleDefaultTransparent = false;

		// The dropdown calculator is the only one using this
		private UltraCalculatorDropDown	calcDropDown = null;
		private Infragistics.Shared.UltraLicense		license = null;
		private CalculatorEngine calculatorEngine = null;
		private SubObjectPropChangeEventHandler subObjectPropChangeHandler =  null;
		private AppearanceHolder		appearanceHolder = null;
        private AppearanceHolder		buttonappearanceHolder = null;
        private AppearanceHolder		editappearanceHolder = null;
        private AppearanceHolder		buttonhottrackingappearanceHolder = null;

		private CalculatorButtonCollection buttons = null;
		private bool showFocus = false;
		private string memoryText = "M";
		private System.ComponentModel.Container components = null;
		private bool showMemoryButtons = true;
		private bool showCustomButtons = false;

		/// <summary>
		/// Static and shared by all instances. ':' starts a memory or clear command in ParseString,
		/// and the other characters are passed through as button keys.
		/// </summary>
		static private char[] operatorList = new char[] {'*', '/', '-', '+', ':', '='};
		private UltraCalculatorUIElement ultraCalculatorUIElement = null;
		private CalculatorStyle calculatorStyle = Infragistics.Win.UltraWinEditors.UltraWinCalc.CalculatorStyle.Basic;
		private UIElementBorderStyle borderStyle = UIElementBorderStyle.Default;
		#endregion Private Vars

		#region Constructors
		/// <summary>
		/// Constructor for Calculator
		/// </summary>
		public UltraCalculator()
		{
			// Validation runs before anything else is set up. A failure throws from the
			// constructor, and no control is created.
			this.license = LicenseManager.Validate(typeof(UltraCalculator), this) as Infragistics.Shared.UltraLicense;
			this.InitializeComponent();

		}

		/// <summary>
		/// Used by the drop-down calculator. It skips license validation and is not selectable, so
		/// focus stays with the owner of the drop-down.
		/// </summary>
		internal UltraCalculator(UltraCalculatorDropDown ultraCalculatorDropDown)
		{
			this.calcDropDown = ultraCalculatorDropDown;
			this.SetStyle(ControlStyles.Selectable, false);
			this.InitializeComponent();
		}

		#endregion Constructors

		#region Dispose

		/// <summary>
		/// Clean-up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
				// Detaches from every engine event wired in DefaultCalculatorEngine, then drops
				// the engine. A later access through DefaultCalculatorEngine would build a fresh
				// engine.
				if (null != this.calculatorEngine)
				{
					// Removal works with a new delegate because delegates to the same method on
					// the same target compare equal.
					this.calculatorEngine.BeforeCalculateImmediate -= new BeforeCalculateImmediateEventHandler(this.OnEngineBeforeCalculateImmediate);
					this.calculatorEngine.BeforeCalculatePending -= new BeforeCalculatePendingEventHandler(this.OnEngineBeforeCalculatePending);
					this.calculatorEngine.DefaultCalculationFail -= new BeforeDefaultCalculationFailEventHandler(this.OnEngineDefaultCalculationFail);
					this.calculatorEngine.AfterCalculateImmediate -= new EventHandler(this.OnEngineAfterCalculateImmediate);
					this.calculatorEngine.BeforeActionButtonPressed -= new BeforeCalculateImmediateEventHandler(this.OnEngineBeforeActionButtonPressed);
					this.calculatorEngine.AfterCalculatePending -= new EventHandler(this.OnEngineAfterCalculatePending);
					this.calculatorEngine.AfterActionButtonPressed -= new EventHandler(this.OnEngineAfterActionButtonPressed);
					this.calculatorEngine.AfterCalculationComplete -= new EventHandler(this.OnEngineAfterCalculationComplete);
					this.calculatorEngine.BeforeButtonClicked -= new BeforeButtonClickedEventHandler(this.OnEngineBeforeButtonClicked);
					this.calculatorEngine = null;
				}

				
			}
			// Called last so the base control is disposed after this control has released its own
			// parts.
			base.Dispose( disposing );
		}


		#endregion Dispose

		private void InitializeComponent()
		{
		}

		private void OnEngineAfterCalculationComplete(object sender, EventArgs e)
		{
			this.OnAfterCalculationComplete(this, e);			
		}

		private void OnEngineBeforeButtonClicked(object sender, OnBeforeButtonClickedEventArgs e)
		{
			this.OnBeforeButtonClicked(this, e);			
		}

		private void OnEngineAfterActionButtonPressed(object sender, EventArgs e)
		{
			this.OnAfterActionButtonPressed(this, e);			
		}

		private void OnEngineAfterCalculateImmediate(object sender, EventArgs e)
		{
			this.OnAfterCalculateImmediate(this, e);			
		}

		private void OnEngineAfterCalculatePending(object sender, EventArgs e)
		{
			this.OnAfterCalculatePending(this, e);			
		}

		private void OnEngineDefaultCalculationFail(object sender, OnDefaultCalculationFailEventArgs e)
		{
			// Subscribers run first and may change the engine's display string. Text is refreshed
			// afterwards so the display shows the engine's final string after the failure.
			this.OnDefaultCalculationFail(this, e);
			this.Text = this.DefaultCalculatorEngine.DisplayString;
		}

		private void OnEngineBeforeActionButtonPressed(object sender, OnCalculateImmediateEventArgs e)
		{
			this.OnBeforeActionButtonPressed(this, e);
			
		}

		private void OnEngineBeforeCalculateImmediate(object sender, OnCalculateImmediateEventArgs e)
		{
			this.OnBeforeCalculateImmediate(this, e);

		}

		private void OnEngineBeforeCalculatePending(object sender, OnCalculatePendingEventArgs e)
		{
			this.OnBeforeCalculatePending(this, e);
		}

		#region Public interface functions

		#region PushButton
		/// <summary>
		/// Applies the specified identifier for the <b>CalculatorButton</b> to the <b>UltraCalculator</b>.
		/// </summary>
		/// <param name="key">The identifier for the <b>CalculatorButton</b></param>
		public void PushButton(string key)
		{
			// The memory indicator is captured before the push so the button area is redrawn only
			// when the indicator actually appears or disappears.
			string prebitmap = this.MemoryStoredIndicator;
			// An unknown key gives null here, and that null is passed on to the engine as is.
			CalculatorButton pressedButton = this.LocateCalculatorButton(key);
			this.DefaultCalculatorEngine.PushButton(pressedButton);
			// The engine only updates its DisplayString. Setting Text is what moves the new value
			// onto the display element and raises TextChanged.
			this.Text = this.DefaultCalculatorEngine.DisplayString;

			if (prebitmap != this.MemoryStoredIndicator)
			{
				
				// Rebuilds child elements so the memory indicator text is laid out again.
				this.UltraCalculatorUIElement.DirtyChildElements(true);
			}
		}

		/// <summary>
		/// Applies the specified sequence of keys as the identifier for the <b>CalculatorButton</b> to the <b>UltraCalculator</b>
		/// </summary>
		/// <param name="text">Keys that signify a series of <b>CalculatorButton</b> identifiers.</param>
		public void ParseString(string text)
		{
			// Each key is looked up and pushed in order. The first key with no matching button
			// ends playback. Keys pushed before it stay applied, so the display shows a partial
			// result.
			string[] buttons = this.GenerateButtonSequence(text);

			CalculatorButton pressedButton = null;
			for (int x = 0; x <= buttons.GetUpperBound(0); x++)
			{
				pressedButton = this.LocateCalculatorButton(buttons[x]);
				// LocateCalculatorButton returns null when no button in Buttons has this key. For
				// example, the "MS" key is missing if that button was removed from the collection.
				if (pressedButton == null)
				{
					return;
				}
				this.PushButton(pressedButton);
			}
		}

		/// <summary>
		/// Equivalent of pressing the ClearButton at runtime.
		/// </summary>
		public void Clear()
		{
			DefaultCalculatorEngine.ClearAll();
			this.Text = this.DefaultCalculatorEngine.DisplayString;
		}

		/// <summary>
		/// Equivalent of pressing the ClearEntryButton at runtime.
		/// </summary>
		public void ClearEntry()
		{
			DefaultCalculatorEngine.ClearEntry();
			this.Text = this.DefaultCalculatorEngine.DisplayString;
		}


		/// <summary>
		/// Equivalent of pressing the BackspaceButton at runtime.
		/// </summary>
		public void BackSpace()
		{
			DefaultCalculatorEngine.BackSpace();
			this.Text = this.DefaultCalculatorEngine.DisplayString;
		}

		#endregion PushButton

		#endregion Public interface functions

		#region Properties

		#region Online Properties

		/// <summary>
		/// ShowFocus determines if the focus rectangle is drawn for the calculator
		/// </summary>
		[
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_ShowFocus")
		]
		public bool ShowFocus
		{
			get
			{
				return this.showFocus;
			}

			set
			{
				this.showFocus = value;
			}
		}

		/// <summary>
		/// Resets the ShowFocus property to the default value
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetShowFocus()
		{
			this.showFocus = false;
		}

		/// <summary>
		/// Gets whether a calculation error has occurred
		/// </summary>
		[
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
		 Browsable(false)
		]
		protected internal bool HasCalculationErrorOccured
		{
			get
			{
				return DefaultCalculatorEngine.HasErrorOccurred;
			}
		}


		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		 Browsable(false)
		]
		public override System.Drawing.Image BackgroundImage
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

		/// <summary>
		/// Get or set whether UltraCalculator participates in tab order iteration on the Form.
		/// </summary>
		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		 Browsable(false)
		]
		public bool TabStop
		{
			get
			{
				// Always false and has no setter, so the calculator is never reached by Tab.
				return false;
			}
		}

		[
		 Browsable(false),
		 EditorBrowsable(EditorBrowsableState.Advanced)
		]
		public override System.Drawing.Color BackColor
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
		
		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		 Browsable(false)
		]
		public override System.Drawing.Color ForeColor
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

		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		 Browsable(false)
		]
		public override System.Drawing.Font Font
		{
			get
			{
				return base.Font;
			}
			set
			{
				base.Font = value;
			}
		}

		/// <summary>
		/// Gets the value currently present on the calculator's display area.
		/// </summary>
		[
		 RefreshProperties(RefreshProperties.All),
		 Browsable(false),
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_DisplayValue")
		]
		public decimal DisplayValue
		{
			get
			{
				return this.DefaultCalculatorEngine.DisplayValue;
			}
		}

		/// <summary>
		/// Returns Value displayed in calculator's display area and always in non-scientific notation mode.  Read-only property.
		/// </summary>
		[
		 Browsable(false),
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_DisplayValue")
		]
		public string DisplayString
		{
			get
			{
				return this.DefaultCalculatorEngine.DisplayString;
			}
		}

		[
		 Browsable(false),
		 RefreshProperties(RefreshProperties.All),
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_Text")
		]
		public override string Text
		{
			get
			{
				// Text is stored on the UI element's text element, not in the base Control text.
				// Reading it creates the UI element if it does not exist yet.
				return this.UltraCalculatorUIElement.TextElement.Text;
			}
			set
			{
				// Assigns and raises TextChanged only when the value differs, so re-displaying the
				// same result fires no event.
				if (this.UltraCalculatorUIElement.TextElement.Text != value)
				{
					this.UltraCalculatorUIElement.TextElement.Text = value;
					this.OnTextChanged(new System.EventArgs());
				}
			}
		}

		#endregion Online Properties

		#region Offline Properties

		/// <summary>
		/// Specifies a substring in <b>UltraCalculator</b> that represents memory content when memory is active.
		/// </summary>
		[
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_MemoryText")
		]
		public string MemoryDisplayText
		{
			get
			{
				return this.memoryText;
			}
			set
			{
				this.memoryText = value;
			}
		}

              
		/// <summary>
		/// If true, causes the calculator to automatically identify the decimal symbol of the current culture using the NumberDecimalSeperator property from the culture.
		/// </summary>
		[
		 LocalizedCategory("LC_Behavior"),
		 LocalizedDescription("LD_UltraCalculator_P_AutoDetectDecimalSymbol"),
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		]
		public bool AutoDetectDecimalSymbol
		{
			get
			{
				return this.DefaultCalculatorEngine.AutoDetectDecimalSymbol;
			}
			set
			{
				this.DefaultCalculatorEngine.AutoDetectDecimalSymbol = value;
			}
		}

 		/// <summary>
 		/// Used internally; Returns false if the property is set to its default value.  Obsolete in future releases.
 		/// </summary>
		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public bool ShouldSerializeAutoDetectDecimalSymbol()
		{
			return this.DefaultCalculatorEngine.ShouldSerializeAutoDetectDecimalSymbol();
		}

		/// <summary>
		/// Resets the property to its default value.  Obsolete in future releases.
		/// </summary>
		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public void ResetAutoDetectDecimalSymbol()
		{
			this.DefaultCalculatorEngine.ResetAutoDetectDecimalSymbol();
		}

		/// <summary>
		/// Specifies the decimal symbol used to display decimal operands.
		/// </summary>
		[
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_DecimalSymbol")
		]
		public string DecimalSymbol
		{
			get
			{
				return this.DefaultCalculatorEngine.DecimalSymbol;
			}
			set
			{
				this.DefaultCalculatorEngine.DecimalSymbol = value;
			}
		}

		/// <summary>
		/// Used internally; Returns false if the property is set to its default value.  Obsolete in future releases.
		/// </summary>
		[
		 EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public bool ShouldSerializeDecimalSymbol()
		{
			return this.DefaultCalculatorEngine.ShouldSerializeDecimalSymbol();
		}

		/// <summary>
		/// Resets the property to its default value.  Obsolete in future releases.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDecimalSymbol()
		{
			this.DefaultCalculatorEngine.ResetDecimalSymbol();
		}

		/// <summary>
		/// If true, causes the calculator to automatically identify the group separator symbol of the current culture using the NumberGroupSeperator property from the culture.
		/// </summary>
		[
		LocalizedCategory("LC_Behavior"),
		LocalizedDescription("LD_UltraCalculator_P_AutoDetectGroupSymbol"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		]
		public bool AutoDetectGroupSymbol
		{
			get
			{
				return this.DefaultCalculatorEngine.AutoDetectGroupSymbol;
			}
			set
			{
				this.DefaultCalculatorEngine.AutoDetectGroupSymbol = value;
			}
		}

		/// <summary>
		/// Used internally; Returns false if the property is set to its default value.  Obsolete in future releases.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public bool ShouldSerializeAutoDetectGroupSymbol()
		{
			return this.DefaultCalculatorEngine.ShouldSerializeAutoDetectGroupSymbol();
		}

		/// <summary>
		/// Resets the property to its default value.  Obsolete in future releases.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public void ResetAutoDetectGroupSymbol()
		{
			this.DefaultCalculatorEngine.ResetAutoDetectGroupSymbol();
		}

		/// <summary>
		/// Specifies the group separator symbol used to display operands.
		/// </summary>
		[
		LocalizedCategory("LC_Appearance"),
		LocalizedDescription("LDR_UltraCalculator_P_DecimalSymbol")
		]
		public string GroupSymbol
		{
			get
			{
				return this.DefaultCalculatorEngine.GroupSymbol;
			}
			set
			{
				this.DefaultCalculatorEngine.GroupSymbol = value;
			}
		}

		/// <summary>
		/// Used internally; Returns false if the property is set to its default value.  Obsolete in future releases.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public bool ShouldSerializeGroupSymbol()
		{
			return this.DefaultCalculatorEngine.ShouldSerializeGroupSymbol();
		}

		/// <summary>
		/// Resets the property to its default value.  Obsolete in future releases.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetGroupSymbol()
		{
			this.DefaultCalculatorEngine.ResetGroupSymbol();
		}

		/// <summary>
		/// If true, specifies whether the group separator symbol should appear in the display area.
		/// </summary>
		[
		LocalizedCategory("LC_Appearance"),
		LocalizedDescription("LDR_UltraCalculator_P_DigitGrouping"),
		]
		public bool DigitGrouping
		{
			get
			{
				return this.DefaultCalculatorEngine.DigitGrouping;
			}
			set
			{
				this.DefaultCalculatorEngine.DigitGrouping = value;
			}
		}

		/// <summary>
		/// Used internally; Returns false if the property is set to its default value.  Obsolete in future releases.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public bool ShouldSerializeDigitGrouping()
		{
			return this.DefaultCalculatorEngine.ShouldSerializeDigitGrouping();
		}

		/// <summary>
		/// Resets the property to its default value.  Obsolete in future releases.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public void ResetDigitGrouping()
		{
			this.DefaultCalculatorEngine.ResetDigitGrouping();
		}

		/// <summary>
		/// Specifies the number of digits in a group when the DigitGrouping property is true.
		/// </summary>
		[
		LocalizedCategory("LC_Behavior"),
		LocalizedDescription("LD_UltraCalculator_P_GroupSize"),
		]
		public int GroupSize
		{
			get
			{
				return this.DefaultCalculatorEngine.GroupSize;
			}
			set
			{
				this.DefaultCalculatorEngine.GroupSize = value;
			}
		}

		/// <summary>
		/// Used internally; Returns false if the property is set to its default value.  Obsolete in future releases.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Advanced),
		]
		public bool ShouldSerializeGroupSize()
		{
			return this.DefaultCalculatorEngine.ShouldSerializeGroupSize();
		}

		/// <summary>
		/// Resets the property to its default value.  Obsolete in future releases.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetGroupSize()
		{
			this.DefaultCalculatorEngine.ResetGroupSize();
		}

		#endregion Offline Properties

		#region Infrastructial

		/// <summary>
		/// Returns the default size
		/// </summary>
		protected override System.Drawing.Size DefaultSize
		{
			get
			{
				// Default size in pixels when the control is dropped on a form: 256 wide by 216
				// high.
				return new Size(256, 216);
			}
		}

		#endregion Infrastructial

		#region more Online Properties

		/// <summary>
		/// Specifies the collection of <b>CalculatorButton</b> objects in a <b>UltraCalculator</b>.
		/// </summary>
		[
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LDR_UltraCalculator_P_Buttons")
		]
		public CalculatorButtonCollection Buttons
		{
			get
			{
				// Created on first access. The field is assigned before
				// PrePopulateCalculatorButtons runs. That method reads this.Buttons again, and
				// without the assignment it would recurse into this branch endlessly.
				if (null == this.buttons)
				{					
					this.buttons = new CalculatorButtonCollection(this);
					((SubObjectBase)this.buttons).SubObjectPropChanged += this.SubObjectPropChangeHandler;
					// The change handler is attached before the defaults are added, so any change
					// events raised while adding them reach OnSubObjectPropChanged. Those events
					// are ignored until the control is Created.
					this.PrePopulateCalculatorButtons();
				}
				return this.buttons;
			}
		}



		/// <summary>
		/// Specifies the type of <b>UltraCalculator</b> used at runtime.
		/// </summary>
		[
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		 LocalizedCategory("LC_Appearance"),
		 Browsable(false),
		 LocalizedDescription("LD_UltraCalculator_P_CalculatorStyle"),
		 EditorBrowsableAttribute(EditorBrowsableState.Advanced),
		 DefaultValue(Infragistics.Win.UltraWinEditors.UltraWinCalc.CalculatorStyle.Basic)
		]
		public CalculatorStyle CalculatorStyle
		{
			get
			{
				return this.calculatorStyle;
			}

			set
			{
				this.calculatorStyle = value;
				
			}
		}

		
		/// <summary>
		/// Specifies the style of the outer border.
		/// </summary>
		[
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		 LocalizedCategory("LC_Appearance"),
			
		 LocalizedDescription("LD_UltraCalculator_P_BorderStyle")
		]
		public UIElementBorderStyle BorderStyle
		{
			get
			{
				return this.borderStyle;
			}

			set
			{
				this.borderStyle = value;
				// Redraws with the new border, then notifies listeners. Assigning the same value
				// still redraws and notifies.
				this.UltraCalculatorUIElement.DirtyChildElements(true);
				this.NotifyPropChange(PropertyID.BorderStyle);
			}
		}

		/// <summary>
		/// Specifies whether memory button row will be displayed at runtime.
		/// </summary>
		[
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LD_UltraCalculator_P_ShowMemoryButtons")
		]
		public bool ShowMemoryButtons
		{
			get
			{
				return this.showMemoryButtons;
			}

			set
			{
				this.showMemoryButtons = value;
				// Adding or removing the memory row changes the layout, so child elements are
				// rebuilt.
				this.UltraCalculatorUIElement.DirtyChildElements(true);
			}
		}

		/// <summary>
		/// Specifies whether customizable buttons should be displayed at runtime.  Created in order to duplicate Windows Calculator functionality.
		/// </summary>
		[
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LD_UltraCalculator_P_ShowCustomButtons")
		]
		public bool ShowCustomButtons
		{
			get
			{
				return this.showCustomButtons;
			}

			set
			{
				this.showCustomButtons = value;
				this.UltraCalculatorUIElement.DirtyChildElements(true);
			}
		}
		#endregion more Online Properties

		#endregion Properties

		#region Methods

		#region ResetAppearance
		/// <summary>
		/// Resets Appearance object on an instance of a UltraCalculator object to its default (empty) state
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			// Nothing happens when no appearance was ever set, so no holder is created and no
			// notification is raised.
			if ( this.HasAppearance )
			{
				this.appearanceHolder.Reset();
				this.UltraCalculatorUIElement.DirtyChildElements(true);
				this.NotifyPropChange(PropertyID.Appearance);
			}
		}
		/// <summary>
		/// Resets ButtonHotTracking Appearance object on an instance of a UltraCalculator object to its default (empty) state
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonHotTrackingAppearance()
		{
			if ( this.HasButtonHotTrackingAppearance )
			{
				this.buttonhottrackingappearanceHolder.Reset();
				this.UltraCalculatorUIElement.DirtyChildElements(true);
				this.NotifyPropChange(PropertyID.Appearance);
			}
		}
		/// <summary>
		/// Resets Button Appearance object on an instance of a UltraCalculator object to its default (empty) state
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonAppearance()
		{
			if ( this.HasButtonAppearance )
			{
				this.buttonappearanceHolder.Reset();
				this.UltraCalculatorUIElement.DirtyChildElements(true);
				this.NotifyPropChange(PropertyID.Appearance);
			}
		}
		/// <summary>
		/// Resets Edit Appearance object on an instance of a UltraCalculator object to its default (empty) state
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetEditAppearance()
		{
			if ( this.HasEditAppearance )
			{
				this.editappearanceHolder.Reset();
				this.UltraCalculatorUIElement.DirtyChildElements(true);
				this.NotifyPropChange(PropertyID.Appearance);
			}
		}
		/// <summary>
		/// Indicates whether the property is set to a non-default value.  Used internally.  For future versions won't be necessary.
		/// </summary>
		/// <returns><b>True</b> if the property is not set to its default value. <b>False</b> if the property is set to its default value.</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeAppearance()
		{
			// False when no holder exists, which keeps the designer from creating one just to
			// serialize.
			return ( this.HasAppearance && this.appearanceHolder.ShouldSerialize() );
		}
		/// <summary>
		/// Indicates whether the property is set to a non-default value.  Used internally.  For future versions won't be necessary.
		/// </summary>
		/// <returns><b>True</b> if the property is not set to its default value. <b>False</b> if the property is set to its default value.</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeButtonHotTrackingAppearance()
		{
			return ( this.HasButtonHotTrackingAppearance && this.buttonhottrackingappearanceHolder.ShouldSerialize() );
		}
		/// <summary>
		/// Indicates whether the property is set to a non-default value.  Used internally.  For future versions won't be necessary.
		/// </summary>
		/// <returns><b>True</b> if the property is not set to its default value. <b>False</b> if the property is set to its default value.</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeButtonAppearance()
		{
			return ( this.HasButtonAppearance && this.buttonappearanceHolder.ShouldSerialize() );
		}
		/// <summary>
		/// Indicates whether the property is set to a non-default value.  Used internally.  For future versions won't be necessary.
		/// </summary>
		/// <returns><b>True</b> if the property is not set to its default value. <b>False</b> if the property is set to its default value.</returns>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeEditAppearance()
		{
			return ( this.HasEditAppearance && this.editappearanceHolder.ShouldSerialize() );
		}


		[ Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden) ]
		public bool HasAppearance
		{
			get
			{
				// Checks the field directly instead of the Appearance getter, so testing it never
				// creates a holder.
				return (null != this.appearanceHolder && this.appearanceHolder.HasAppearance);
			}
		}
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
			Browsable(false)
		]
		public bool HasButtonAppearance
		{
			get
			{
				return (null != this.buttonappearanceHolder && this.buttonappearanceHolder.HasAppearance);
			}
		}
		[
			Browsable(false),
			DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public bool HasEditAppearance
		{
			get
			{
				return (null != this.editappearanceHolder && this.editappearanceHolder.HasAppearance);
			}
		}
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false) ]
		public bool HasButtonHotTrackingAppearance
		{
			get
			{
				return (null != this.buttonhottrackingappearanceHolder && this.buttonhottrackingappearanceHolder.HasAppearance);
			}
		}
		#endregion ResetAppearance

		#region Appearance Property

		[
		 LocalizedCategory("LC_Appearance"),
		 LocalizedDescription("LD_UltraCalculator_P_Appearance"),
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
		]
		public AppearanceBase Appearance
		{
			get
			{
				
				// The holder is created here on first read and hooked to the change handler. A
				// read alone does not make HasAppearance true.
				if ( null == this.appearanceHolder )
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
				}
				
				return this.appearanceHolder.Appearance;
			}

			set
			{
				// Notifies when the holder is missing, when it has no appearance yet, or when a
				// different appearance object is assigned. Reassigning the same existing object
				// does nothing.
				if ( (null == this.appearanceHolder ) || 
					!this.appearanceHolder.HasAppearance ||   
					( value != this.appearanceHolder.Appearance ) )
				{
					if ( null == this.appearanceHolder )
					{
						this.appearanceHolder = new AppearanceHolder();
						this.appearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
					}
					
					this.appearanceHolder.Appearance = value;
					this.NotifyPropChange(PropertyID.Appearance);	
				}
			}
		}		

		[			
			LocalizedCategory("LC_Appearance"),
			LocalizedDescription("LD_UltraCalculator_P_ButtonHotTrackingAppearance"),
			DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
		]
		public AppearanceBase ButtonHotTrackingAppearance
		{
			get
			{
				
				// Same lazy holder pattern as Appearance, applied to the hot-tracking appearance.
				if ( null == this.buttonhottrackingappearanceHolder )
				{
					this.buttonhottrackingappearanceHolder = new AppearanceHolder();
					this.buttonhottrackingappearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
				}
				
				return this.buttonhottrackingappearanceHolder.Appearance;
			}

			set
			{
				// Same change rule as the Appearance setter. All four appearance properties report
				// PropertyID.Appearance.
				if ( (null == this.buttonhottrackingappearanceHolder ) || 
					!this.buttonhottrackingappearanceHolder.HasAppearance ||   
					( value != this.buttonhottrackingappearanceHolder.Appearance ) )
				{
					if ( null == this.buttonhottrackingappearanceHolder )
					{
						this.buttonhottrackingappearanceHolder = new AppearanceHolder();
						this.buttonhottrackingappearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
					}
					
					this.buttonhottrackingappearanceHolder.Appearance = value;
					this.NotifyPropChange(PropertyID.Appearance);	
				}
			}
		}		
		[
		 LocalizedCategory("LC_Appearance"),
			LocalizedDescription("LD_UltraCalculator_P_ButtonAppearance"),
			DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
		]
		public AppearanceBase ButtonAppearance
		{
			get
			{
				
				// Same lazy holder pattern as Appearance, applied to the button appearance.
				if ( null == this.buttonappearanceHolder )
				{
					this.buttonappearanceHolder = new AppearanceHolder();
					this.buttonappearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
				}
				
				return this.buttonappearanceHolder.Appearance;
			}

			set
			{
				// Same change rule as the Appearance setter.
				if ( (null == this.buttonappearanceHolder ) || 
					!this.buttonappearanceHolder.HasAppearance ||   
					( value != this.buttonappearanceHolder.Appearance ) )
				{
					if ( null == this.buttonappearanceHolder )
					{
						this.buttonappearanceHolder = new AppearanceHolder();
						this.buttonappearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
					}
					
					this.buttonappearanceHolder.Appearance = value;
					this.NotifyPropChange(PropertyID.Appearance);	
				}
			}
		}		
		[LocalizedCategory("LC_Appearance"),
			LocalizedDescription("LD_UltraCalculator_P_EditAppearance"),
			DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
		]
		public AppearanceBase EditAppearance
		{
			get
			{
				
				// Same lazy holder pattern as Appearance, applied to the edit (display)
				// appearance.
				if ( null == this.editappearanceHolder )
				{
					this.editappearanceHolder = new AppearanceHolder();
					this.editappearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
				}
				
				return this.editappearanceHolder.Appearance;
			}

			set
			{
				// Same change rule as the Appearance setter.
				if ( (null == this.editappearanceHolder ) || 
					!this.editappearanceHolder.HasAppearance ||   
					( value != this.editappearanceHolder.Appearance ) )
				{
					if ( null == this.editappearanceHolder )
					{
						this.editappearanceHolder = new AppearanceHolder();
						this.editappearanceHolder.SubObjectPropChanged+= this.SubObjectPropChangeHandler;
					}
					
					this.editappearanceHolder.Appearance = value;
					this.NotifyPropChange(PropertyID.Appearance);	
				}
			}
		}		
		#endregion Appearance Property

		#region EventHandlers

		#region BeforeButtonClicked
		/// <summary>
		/// Indicates that a button has been clicked and Calculate has not yet been called.  Occurs when a numerical button is pressed
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_BeforeButtonClicked")
		]
		public event BeforeButtonClickedEventHandler BeforeButtonClicked;

		#endregion BeforeButtonClicked

		#region AfterCalculationComplete
		/// <summary>
		/// Indicates that the entire calculate process is complete.  Event handlers can be thought of as a last chance to modify the display before the user sees the display change.
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_AfterCalculationComplete")
		]
		public event EventHandler AfterCalculationComplete;
		#endregion AfterCalculationComplete

		#region BeforeCalculatePending
		/// <summary>
		/// Occurs when the Calculate  method has been invoked and additional key pressed is a mathematical key.  For example "8 - 5"
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_BeforeCalculatePending")
		]
		public event BeforeCalculatePendingEventHandler BeforeCalculatePending;

		#endregion BeforeCalculatePending

		#region AfterCalculatePending
		/// <summary>
		/// Indicates that the Calculate has been invoked and additional key pressed is a mathematics key.  For example "8 - 5"
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_AfterCalculatePending")
		]
		public event EventHandler AfterCalculatePending;
		#endregion AfterCalculatePending

		#region BeforeCalculateImmediate
		/// <summary>
		/// Indicates that an immediate calculation is occurring.  For example, a squareroot button press, or an equals operation without a pending calculation.
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_BeforeCalculateImmediate")
		]
		public event BeforeCalculateImmediateEventHandler BeforeCalculateImmediate;

		#endregion BeforeCalculateImmediate

		#region AfterCalculateImmediate
		/// <summary>
		/// Indicates that an immediate calculation has finished.  For example, a squareroot button press, or an equals operation without a pending calculation.
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_AfterCalculateImmediate")
		]
		public event EventHandler AfterCalculateImmediate;
		#endregion AfterCalculateImmediate

		#region DefaultCalculationFail
		/// <summary>
		/// Indicates that an invalid operation is about to be performed.  For example, attempting to divide by 0.
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_DefaultCalculationFail")
		]
		public event BeforeDefaultCalculationFailEventHandler DefaultCalculationFail;
		#endregion DefaultCalculationFail

		#region BeforeActionButtonPressed
		/// <summary>
		/// Indicates that a non-numerical button has been pressed and the calculation has not started.  For example, memory buttons,  Backspace, and ClearEntry
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_BeforeActionButtonPressed")
		]
		public event BeforeCalculateImmediateEventHandler BeforeActionButtonPressed;
		#endregion BeforeActionButtonPressed

		#region AfterActionButtonPressed
		/// <summary>
		/// Occurs after a non-numerical button has been pressed.
		/// </summary>
		[LocalizedCategory("LC_Action"),
			LocalizedDescription("LD_UltraCalculator_E_AfterActionButtonPressed")
		]
		public event EventHandler AfterActionButtonPressed;
		#endregion AfterActionButtonPressed

		#endregion EventHandlers

		#region ResetProperty

		/// <summary>
		///  Resets specified property back to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetBorderStyle()
		{
			this.borderStyle = UIElementBorderStyle.Default;
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		/// <summary>
		///  Used internally.  Returns true if the property is set to a non-default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeBorderStyle()
		{
			return ( this.borderStyle != UIElementBorderStyle.Default );
		}

		/// <summary>
		///  Used internally.  Returns true if property is set to a non-default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeShowMemoryButtons()
		{
			// True is the default, so only false is written by the designer.
			bool defaultValue = true;
			return ( this.showMemoryButtons != defaultValue );
		}

		/// <summary>
		///  Resets the value of the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetShowMemoryButtons()
		{
			bool defaultvalue = true;
			// Notifies and redraws only when the value actually changes.
			if (this.showMemoryButtons != defaultvalue)
			{
				this.showMemoryButtons = defaultvalue;
				this.NotifyPropChange(PropertyID.ShowMemoryButtons);
				this.UltraCalculatorUIElement.DirtyChildElements(true);
			}
		}

		/// <summary>
		/// Returns True if the ShowCustomButtons property is set to a non-default value.
		/// </summary>
		public bool ShouldSerializeShowCustomButtons()
		{
			return ( this.showCustomButtons != false );
		}

		/// <summary>
		///  Resets the value of the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetShowCustomButtons()
		{
			if (this.showCustomButtons != false)
			{
				this.showCustomButtons = false;
				this.NotifyPropChange(PropertyID.ShowCustomButtons);
				this.UltraCalculatorUIElement.DirtyChildElements(true);
			}
		}

		/// <summary>
		///  Used internally.  Returns true if the property is set to a non-default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool ShouldSerializeMemoryDisplayText()
		{
			// "M" matches the field's initial value. Reset below restores the same literal.
			return (this.memoryText != "M");
		}

		/// <summary>
		///  Resets specified property back to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetMemoryDisplayText()
		{
			this.memoryText = "M";
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		#endregion ResetProperty

		#region Private Properties

		internal Infragistics.Win.UltraWinEditors.UltraWinCalc.UltraCalculatorDropDown UltraCalculatorDropDown
		{
			get
			{
				return this.calcDropDown;
			}
		}
		internal bool IsDesignMode
		{
			get
			{
				return this.DesignMode;
			}
		}

		#endregion Private Properties

		#region Overridden Methods

		#region OnKeyDown
		/// <summary>
		/// Invoked when a key is pressed.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			this.InternalOnKeyDown(e.KeyData);
		}
		#endregion OnKeyDown

		/// <summary>
		/// Pushes the button mapped to the specified key.
		/// </summary>
		internal bool InternalOnKeyDown(Keys key)
		{
			// KeyData includes modifier keys, so Shift+8 only matches a button whose KeyCode or
			// KeyCodeAlternate includes Shift. The first button in collection order that matches
			// wins. Returns false when no button maps the key.
			for (int x = 0; x < this.Buttons.Count; x++)
			{
				if (key == this.Buttons[x].KeyCode)
				{
					// Goes through the key-based PushButton, which looks the button up again by
					// its Key. If two buttons share a Key, the first one with that Key is pushed.
					PushButton(this.Buttons[x].Key);
					return true;
				}
				else if (key == this.Buttons[x].KeyCodeAlternate)
				{
					PushButton(this.Buttons[x].Key);
					return true;
				}
			}
			return false;
		}
		#endregion Overridden Methods

		#region VB 2005 onward helpers

		/// <summary>
		/// Indicates whether the <b>Text</b> value is numeric
		/// </summary>
		public bool IsDisplayTextNumeric()
		{
			try
			{
				// Parsed with the current culture. A custom DecimalSymbol or GroupSymbol that
				// differs from the culture can make a displayed number report as non-numeric.
				Convert.ToDecimal(this.Text); //Convert throws an exception if the value can't be converted
				return true;
			}
			catch
			{
				return false;
			}
		}

		#endregion VB 2005 onward helpers

		#region Infrastructual

		/// <summary>
		/// Returns the default Calculator
		/// </summary>
		protected CalculatorEngine DefaultCalculatorEngine
		{
			get
			{
				// The engine is created lazily, and all of its events are forwarded to this
				// control. Every property that forwards to the engine (DecimalSymbol, GroupSize
				// and the others) creates it on first use.
				if (null == this.calculatorEngine)
				{					
					this.calculatorEngine = new CalculatorEngine();
					this.calculatorEngine.BeforeCalculateImmediate += new BeforeCalculateImmediateEventHandler(this.OnEngineBeforeCalculateImmediate);
					this.calculatorEngine.BeforeCalculatePending += new BeforeCalculatePendingEventHandler(this.OnEngineBeforeCalculatePending);
					this.calculatorEngine.DefaultCalculationFail += new BeforeDefaultCalculationFailEventHandler(this.OnEngineDefaultCalculationFail);
					this.calculatorEngine.AfterCalculateImmediate += new EventHandler(this.OnEngineAfterCalculateImmediate);
					this.calculatorEngine.BeforeActionButtonPressed += new BeforeCalculateImmediateEventHandler(this.OnEngineBeforeActionButtonPressed);
					this.calculatorEngine.AfterCalculatePending += new EventHandler(this.OnEngineAfterCalculatePending);
					this.calculatorEngine.AfterActionButtonPressed += new EventHandler(this.OnEngineAfterActionButtonPressed);
					this.calculatorEngine.AfterCalculationComplete	+= new EventHandler(this.OnEngineAfterCalculationComplete);
					// Each handler added here has a matching removal in Dispose. Keep the two
					// lists in step when an engine event is added.
					this.calculatorEngine.BeforeButtonClicked+=new BeforeButtonClickedEventHandler(OnEngineBeforeButtonClicked);


				}	
				return this.calculatorEngine;
			}
		}


		/// <summary>
		/// Returns the control's UI Element
		/// </summary>
		protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				// The UI element is created on first request. Text, redraws and layout all depend
				// on it.
				if ( null == this.ultraCalculatorUIElement )
				{
					this.ultraCalculatorUIElement = new UltraCalculatorUIElement(this);
				}

				return this.ultraCalculatorUIElement;			
			}
		}


		private UltraCalculatorUIElement UltraCalculatorUIElement
		{
			get
			{
				// ControlUIElement always creates an UltraCalculatorUIElement, so this cast does
				// not yield null.
				return (this.ControlUIElement as UltraCalculatorUIElement);				
			}
		}

		public UIElement UIElement
		{
			get
			{
				return ControlUIElement;
			}
		}


		/// <summary>
		/// Called when a subobject changes
		/// </summary>
		protected void OnSubObjectPropChanged( PropChangeInfo propChangeInfo)
		{
			// Changes that arrive before the window handle exists are ignored. Sources are checked
			// in a fixed order, and the first match redraws, notifies and returns.
			if (this.Created)
			{
				// Following code has been changed such that property change notifications based upon the source object
				// are only fired if the appearance holder has an actual appearance otherwise the object has a not
				// default value when its accessed causing an expensive object to be created
				
				if ( this.HasAppearance && propChangeInfo.Source == this.appearanceHolder.RootAppearance )
				{
					this.UltraCalculatorUIElement.DirtyChildElements(true);
					this.NotifyPropChange(PropertyID.Appearance, propChangeInfo );
					return;
				}
				if ( this.HasButtonAppearance && this.buttonappearanceHolder.RootAppearance == propChangeInfo.Source )
				{
					this.UltraCalculatorUIElement.DirtyChildElements(true);
					this.NotifyPropChange(PropertyID.Appearance, propChangeInfo );
					return;
				}
				if ( this.HasButtonHotTrackingAppearance && this.buttonhottrackingappearanceHolder.RootAppearance == propChangeInfo.Source )
				{
					this.UltraCalculatorUIElement.DirtyChildElements(true);
					this.NotifyPropChange(PropertyID.Appearance, propChangeInfo );
					return;
				}
				if ( this.HasEditAppearance && this.editappearanceHolder.RootAppearance == propChangeInfo.Source )
				{
					this.UltraCalculatorUIElement.DirtyChildElements(true);
					this.NotifyPropChange(PropertyID.Appearance, propChangeInfo );
					return;
				}
				// Compared as object references, because the collection and the sender can be of
				// different static types.
				if ( (object)this.buttons == (object)propChangeInfo.Source )
				{
					this.UltraCalculatorUIElement.DirtyChildElements(true);
					this.NotifyPropChange(PropertyID.Buttons, propChangeInfo);
					return;
				}
			}
		}

		/// <summary>
		/// Used by the control to hook itself up to the SubObjectPropChanged event on the control.
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				// The same delegate instance is reused for every holder and for the button
				// collection, so one handler is attached per sub-object.
				if (null == this.subObjectPropChangeHandler)
				{
					this.subObjectPropChangeHandler = new SubObjectPropChangeEventHandler(this.OnSubObjectPropChanged);
				}
				return this.subObjectPropChangeHandler;
			}
		}
		#endregion Infrastructual

		#region UltraCalculator

		#region Create Button

		/// <summary>
		/// Fills the collection with the 35 default buttons, indices 0 to 34 of
		/// CalculatorButton.GetPrePopulatedButton. Buttons 0-3, 20-22 and 32-34 get localized
		/// captions from SR. Ranges 4-14, 16-19 and 23-31 keep their built-in captions.
		/// </summary>
		private void PrePopulateCalculatorButtons()
		{
			this.Buttons.PrepopulateButton( 
				CalculatorButton.GetPrePopulatedButton(0).Value, 
				SR.GetString("CalcMemClear"), 
				true, 
				CalculatorButton.GetPrePopulatedButton(0).Key, 
				CalculatorButton.GetPrePopulatedButton(0).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(0).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(1).Value, 
				SR.GetString("CalcMemRestore"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(1).Key, 
				CalculatorButton.GetPrePopulatedButton(1).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(1).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(2).Value, 
				SR.GetString("CalcMemStore"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(2).Key, 
				CalculatorButton.GetPrePopulatedButton(2).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(2).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(3).Value, 
				SR.GetString("CalcMemAdd"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(3).Key, 
				CalculatorButton.GetPrePopulatedButton(3).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(3).KeyCodeAlternate);	
		
			for (int x = 4; x <= 14; x++)
			{
				this.Buttons.PrepopulateButton(CalculatorButton.GetPrePopulatedButton(x), true);	
			}

			//Special case for DecimalPoint
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(15).Value, 
				this.DefaultCalculatorEngine.DecimalSymbol, 	
				true, 
				CalculatorButton.GetPrePopulatedButton(15).Key, 
				CalculatorButton.GetPrePopulatedButton(15).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(15).KeyCodeAlternate);	
			
			for (int x = 16; x <= 19; x++)
			{
				this.Buttons.PrepopulateButton(CalculatorButton.GetPrePopulatedButton(x), true);	
			}

			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(20).Value, 
				SR.GetString("CalcFuncSqrt"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(20).Key, 
				CalculatorButton.GetPrePopulatedButton(20).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(20).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(21).Value, 
				SR.GetString("CalcFuncPercent"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(21).Key, 
				CalculatorButton.GetPrePopulatedButton(21).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(21).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(22).Value, 
				SR.GetString("CalcFuncInverse"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(22).Key, 
				CalculatorButton.GetPrePopulatedButton(22).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(22).KeyCodeAlternate);	
		
			for (int x = 23; x <= 31; x++)
			{
				this.Buttons.PrepopulateButton(CalculatorButton.GetPrePopulatedButton(x), true);	
			}

			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(32).Value, 
				SR.GetString("CalcBackspace"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(32).Key, 
				CalculatorButton.GetPrePopulatedButton(32).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(32).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(33).Value, 
				SR.GetString("CalcClearEntry"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(33).Key, 
				CalculatorButton.GetPrePopulatedButton(33).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(33).KeyCodeAlternate);	
		
			this.Buttons.PrepopulateButton(
				CalculatorButton.GetPrePopulatedButton(34).Value, 
				SR.GetString("CalcClear"), 	
				true, 
				CalculatorButton.GetPrePopulatedButton(34).Key, 
				CalculatorButton.GetPrePopulatedButton(34).KeyCode, 
				CalculatorButton.GetPrePopulatedButton(34).KeyCodeAlternate);	
		}
		#endregion Create Button
		#region Parse String

		/// <summary>
		/// Execute a series of keystrokes.
		/// </summary>
		private string[] GenerateButtonSequence(string buttonSequence)
		{
			// Turns free text into button keys. Digits and the operators * / - + = each become a
			// one-character key, a colon plus the letter after it becomes a memory or clear key,
			// and every other character is dropped. For example "12+3=" gives
			// {"1","2","+","3","="}. A null argument throws when Length is read.
			ArrayList buttonArray = new ArrayList();

			//If characters other than a legal token are passed in, these are ignored and subsequent legal keys are executed.
			for (int x = 0; x < buttonSequence.Length; x++)
			{
				if (IsOperator(buttonSequence[x]))
				{
					//'Fail silently for any of these cases
					//'X * : Sequence has a missing operand"
					//'X 8 : Sequence has a missing operator
					//'8 8 : Sequence can have only one arg
					//'* 8 : Sequence cannot start with an operator except for colon followed by letter.
					if (buttonSequence[x] == ':') 
					{
						for (int y = x; y < buttonSequence.Length; y++)
						{
							if (buttonSequence[y] != ' ')
							{
								x = y;
								break;
							}
						}
						// Moves past the colon to the letter that selects the command.
						if (x != buttonSequence.Length)
						{
							x = x + 1;
						}
						// A colon at the end of the text discards the whole sequence, including
						// keys already collected, and returns an empty array.
						if (x >= buttonSequence.Length)
						{
							return new string[0];
						}
						// A colon followed by an operator or a digit also discards the whole
						// sequence. For example "5+:3" gives no keys at all.
						if (IsOperator(buttonSequence[x]) || Char.IsDigit(buttonSequence[x]))
						{
							return new string[0];
						}

						// The letters are case-sensitive: ":c" gives MC, ":m" gives MS, ":p" gives
						// M+ and ":r" gives MR. Any other character after the colon, including 'C'
						// or a space, gives C (clear).
						switch (buttonSequence[x] + "")
						{
							case "c":
								buttonArray.Add("MC");
								break;
							case "m":
								buttonArray.Add("MS");
								break;
							case "p":
								buttonArray.Add("M+");
								break;
							case "r":
								buttonArray.Add("MR");
								break;
							default:
								buttonArray.Add("C");
								break;
						}
					}
					else 
					{
						buttonArray.Add(buttonSequence[x] + "");
					}
				}
				else if (Char.IsDigit(buttonSequence[x]))
				{
					buttonArray.Add(buttonSequence[x] + "");				
				}
			}

			// Copied into a typed array so callers can index the keys as strings.
			string[] stringArray = new string[buttonArray.Count];
			buttonArray.CopyTo(stringArray);
			return stringArray;
		}

		/// <summary>
		/// Is the specified character an operator
		/// </summary>
		private bool IsOperator(char op)
		{
			for (int x = 0; x <= operatorList.GetUpperBound(0); x++)
			{
				if (op == operatorList[x]) {return true;}
			}

			return false;
		}
		#endregion Parse String
		internal string MemoryStoredIndicator
		{
			get
			{
				// Empty string while the engine holds no memory value, otherwise the configurable
				// MemoryDisplayText ("M" by default).
				return (this.DefaultCalculatorEngine.HasMemoryValue ? memoryText : "");
			}


			
		}

		private CalculatorButton LocateCalculatorButton(string key)
		{
			for(int x = 0;x < this.Buttons.Count; x++)
			{
				if (this.Buttons[x].Key == key) {return this.Buttons[x];}
			}
			return null;
		}

		internal void PushButton(CalculatorButton pressedButton)
		{
			// Same sequence as the public PushButton(string): read the indicator, push, copy the
			// display text, then redraw only if the memory indicator changed.
			string prebitmap = this.MemoryStoredIndicator;
			this.DefaultCalculatorEngine.PushButton(pressedButton);
			this.Text = this.DefaultCalculatorEngine.DisplayString;

			// Compares by string value, so changing MemoryDisplayText between pushes also counts
			// as a change.
			if (prebitmap != this.MemoryStoredIndicator)
			{
				
				this.UltraCalculatorUIElement.DirtyChildElements(true);
			}
		}

		/// <summary>
		/// Exposes the protected IsInputKey to types in this assembly.
		/// </summary>
		internal bool IsInputKeyPublic(Keys key)
		{
			return this.IsInputKey(key);
		}

		/// <summary>
		/// Reports every key mapped to a button as an input key. The control then receives it in
		/// OnKeyDown instead of the form using it for dialog navigation (arrows, Enter, Tab and so
		/// on).
		/// </summary>
		protected override bool IsInputKey(Keys keyData)
		{
			for (int x = 0; x < this.Buttons.Count; x++)
			{
				if (keyData == this.Buttons[x].KeyCode)
				{
					return true;
				}
				else if (keyData == this.Buttons[x].KeyCodeAlternate)
				{
					return true;
				}
			}

			return false;
		}


		#endregion UltraCalculator

		#region PropHelpers
		/// <summary>
		/// Raises the AfterCalculationComplete event.
		/// </summary>
		protected virtual void OnAfterCalculationComplete(object sender, EventArgs e)
		{
			// Nothing is raised while there are no subscribers or the control has no handle yet. A
			// null argument only throws when someone is subscribed.
			if (null != this.AfterCalculationComplete)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.AfterCalculationComplete(this,e);
			}
		}

		/// <summary>
		/// Raises the BeforeButtonClicked event.
		/// </summary>
		protected virtual void OnBeforeButtonClicked(object sender, OnBeforeButtonClickedEventArgs e)
		{
			if (null != this.BeforeButtonClicked)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.BeforeButtonClicked(this,e);
			}
		}


		/// <summary>
		/// Raises the BeforeCalculatePending event.
		/// </summary>
		protected virtual void OnBeforeCalculatePending(object sender, OnCalculatePendingEventArgs e)
		{
			if (null != this.BeforeCalculatePending)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.BeforeCalculatePending(this,e);
			}
		}

		/// <summary>
		/// Raises the AfterCalculatePending event.
		/// </summary>
		protected virtual void OnAfterCalculatePending(object sender, EventArgs e)
		{
			if (null != this.AfterCalculatePending)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				// Passes on the sender it received. The forwarders in this class always pass this,
				// so subscribers see the control either way.
				this.AfterCalculatePending(sender,e);
			}
		}

		/// <summary>
		/// Raises the BeforeCalculateImmediate event.
		/// </summary>
		protected virtual void OnBeforeCalculateImmediate(object sender, OnCalculateImmediateEventArgs e)
		{
			if (null != this.BeforeCalculateImmediate)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.BeforeCalculateImmediate(this,e);
			}
		}

		/// <summary>
		/// Raises the AfterCalculateImmediate event.
		/// </summary>
		protected virtual void OnAfterCalculateImmediate(object sender, EventArgs e)
		{
			if (null != this.AfterCalculateImmediate)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.AfterCalculateImmediate(sender,e);
			}
		}

		/// <summary>
		/// Raises the BeforeActionButtonPressed event.
		/// </summary>
		protected virtual void OnBeforeActionButtonPressed(object sender, OnCalculateImmediateEventArgs e)
		{
			if (null != this.BeforeActionButtonPressed)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.BeforeActionButtonPressed(sender,e);
			}
		}

		/// <summary>
		/// Raises the AfterActionButtonPressed event.
		/// </summary>
		protected virtual void OnAfterActionButtonPressed(object sender, EventArgs e)
		{
			if (null != this.AfterActionButtonPressed)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.AfterActionButtonPressed(sender,e);
			}
		}

		/// <summary>
		/// Raises the DefaultCalculationFail event.
		/// </summary>
		protected virtual void OnDefaultCalculationFail(object sender, OnDefaultCalculationFailEventArgs e)
		{
			if (null != this.DefaultCalculationFail)
			{
				if (!this.Created)
				{
					return;
				}
				if (e==null)
				{
					throw new  ArgumentNullException(SR.GetString("LE_V2_Exception_9"),SR.GetString("LE_V2_Exception_10"));
				}
				this.DefaultCalculationFail(sender,e);
			}
		}
		#endregion PropHelpers

		#region Private Methods

        /// <summary>
        /// Resolves the button appearance properties for the UltraCalculator.
        /// </summary>
        /// <param name="requestedProps">Flags used to indicate which properties are being requested.  This method will update the flags when properties are set on the passed in structure.</param>
        /// <param name="appData">Struct containing the resolved properties from the appearance specified for the element itself.</param>
        public void ResolveButtonAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( this.HasButtonAppearance )
			{
				this.buttonappearanceHolder.Appearance.MergeData(ref appData, ref requestedProps);

				// MergeData clears flags as it resolves them. Zero means nothing is left to
				// resolve.
				if ( 0 == requestedProps )
				{
					// All of the requested props have been called
					//
					return;
				}
			}
		}

        /// <summary>
        /// Resolves the appearance properties for the UltraCalculator.
        /// </summary>
        /// <param name="requestedProps">Flags used to indicate which properties are being requested.  This method will update the flags when properties are set on the passed in structure.</param>
        /// <param name="appData">Struct containing the resolved properties from the appearance specified for the element itself.</param>
        public void ResolveEditAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
        {
            // Values from EditAppearance win. The fallbacks below fill only the flags that are
            // still requested and not yet set: Window back color, Control 3D border base, and text
            // aligned middle and right, as on a calculator display.
            if (this.HasEditAppearance)
            {
                this.editappearanceHolder.Appearance.MergeData(ref appData, ref requestedProps);

                if (0 == requestedProps)
                {
                    // All of the requested props have been called
                    //
                    return;
                }
            }

            if ((requestedProps & AppearancePropFlags.BackColor) != 0)
            {
                if (!appData.HasPropertyBeenSet(AppearancePropFlags.BackColor))
                {
                    appData.BackColor = SystemColors.Window;
                    // The flag is cleared so that later resolvers in the chain do not overwrite
                    // this default.
                    requestedProps &= ~AppearancePropFlags.BackColor;
                }
            }
            if ((requestedProps & AppearancePropFlags.TextVAlign) != 0)
            {
                if (!appData.HasPropertyBeenSet(AppearancePropFlags.TextVAlign))
                {
                    appData.TextVAlign = VAlign.Middle;
                    requestedProps &= ~AppearancePropFlags.TextVAlign;
                }
            }

            if ((requestedProps & AppearancePropFlags.BorderColor3DBase) != 0)
            {
                if (!appData.HasPropertyBeenSet(AppearancePropFlags.BorderColor3DBase))
                {
                    appData.BorderColor3DBase = SystemColors.Control;
                    requestedProps &= ~AppearancePropFlags.BorderColor3DBase;
                }
            }

            if ((requestedProps & AppearancePropFlags.TextHAlign) != 0)
            {
                if (!appData.HasPropertyBeenSet(AppearancePropFlags.TextHAlign))
                {
                    appData.TextHAlign = HAlign.Right;
                    requestedProps &= ~AppearancePropFlags.TextHAlign;
                }
            }
        }
        /// <summary>
        /// Resolves the appearance properties for the UltraCalculator.
        /// </summary>
        /// <param name="requestedProps">Flags used to indicate which properties are being requested.  This method will update the flags when properties are set on the passed in structure.</param>
        /// <param name="appData">Struct containing the resolved properties from the appearance specified for the element itself.</param>
        public void ResolveAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
        {
            if (this.HasAppearance)
            {
                this.appearanceHolder.Appearance.MergeData(ref appData, ref requestedProps);

                if (0 == requestedProps)
                {
                    // All of the requested props have been called
                    //
                    return;
                }
            }
        }

        /// <summary>
        /// Resolves the appearance properties for the UltraCalculator.
        /// </summary>
        /// <param name="requestedProps">Flags used to indicate which properties are being requested.  This method will update the flags when properties are set on the passed in structure.</param>
        /// <param name="appData">Struct containing the resolved properties from the appearance specified for the element itself.</param>
        public void ResolveHotTrackingAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
        {
            if (this.HasButtonHotTrackingAppearance)
            {
                this.buttonhottrackingappearanceHolder.Appearance.MergeData(ref appData, ref requestedProps);

                if (0 == requestedProps)
                {
                    // All of the requested props have been called
                    //
                    return;
                }
            }
        }

		#endregion Private Methods

		#region Public Methods

		#region MemoryFunctions

		#region StoreMemory
		/// <summary>
		/// Stores the value displayed in calculator display area into memory and overwrites any value already stored in memory.
		/// </summary>
		public void MemoryStore()
		{
			this.DefaultCalculatorEngine.MemoryStore();
			// The memory indicator may appear or disappear, so the button area is redrawn.
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		/// <summary>
		/// Stores number into memory and overwrites any value already stored in memory.
		/// </summary>
		/// <param name="number">decimal - number to store in memory</param>
		public void MemoryStore(decimal number)
		{
			this.DefaultCalculatorEngine.MemoryStore(number);
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		#endregion StoreMemory

		#region AddMemory
		/// <summary>
		/// Adds the value displayed in calculator display area into memory to the value already in memory.
		/// </summary>
		public void MemoryAdd()
		{
			this.DefaultCalculatorEngine.MemoryAdd();
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		/// <summary>
		/// Adds number into memory to the value already in memory.
		/// </summary>
		/// <param name="number">decimal - number to add to the value stored in memory</param>
		public void MemoryAdd(decimal number)
		{
			this.DefaultCalculatorEngine.MemoryAdd(number);
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}
		#endregion AddMemory

		#region RecallMemory
		/// <summary>
		/// Places contents of Memory into the display area of calculator.
		/// </summary>
		public void MemoryRecall()
		{
			this.DefaultCalculatorEngine.MemoryRecall();
			// Recall replaces the display value, so Text must be refreshed. The redraw covers the
			// memory indicator.
			this.Text = this.DefaultCalculatorEngine.DisplayString;
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		#endregion RecallMemory

		#region ClearMemory
		/// <summary>
		/// Sets memory to zero.
		/// </summary>
		public void MemoryClear()
		{
			this.DefaultCalculatorEngine.MemoryClear();
			this.UltraCalculatorUIElement.DirtyChildElements(true);
		}

		#endregion ClearMemory

		#region MemoryValue
		/// <summary>
		/// Specifies the value stored in memory.
		/// </summary>
		[
		Browsable(false)
		]
		public string MemoryValue
		{
			get
			{
				// Returns the engine's stored memory entry through its Key member, as a string.
				return this.DefaultCalculatorEngine.MemoryValue.Key;
			}

		}
		#endregion MemoryValue

		#endregion MemoryFunctions

		#endregion Public Methods

		#endregion Methods

		#region Overrides
		
		/// <summary>
		/// Used internally by the VS Win Forms designer.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never),
		LocalizedCategory("LC_Design"),
		LocalizedDescription("LD_UltraCalculator_P_About"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		DesignOnly(true),
		Editor(typeof(AboutDialogEditor), typeof(UITypeEditor)),
		ParenthesizePropertyName(true)
		]
		public object About
		{
			// Design-time only. The value is always null, and the attached editor opens the About
			// dialog.
			get{return null;}
		}
		#region IUltraLicensedComponent implementation
		UltraLicense IUltraLicensedComponent.License
		{
			get { return this.license; }
		}
		#endregion IUltraLicensedComponent implementation

		#endregion Overrides
	}
}
