using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Infragistics.Shared;
using System.Drawing.Design;
using Infragistics.Win;
using Infragistics.Win.UltraWinMaskedEdit;

namespace Infragistics.Win.UltraWinEditors
{
	#region UltraCurrencyEditor

	/// <summary>
	/// UltraCurrencyEditor allows the user to display and manipulate a currency or numeric value.
	/// </summary>
	[Designer(typeof (UltraNumericEditorDesigner))]
	[LicenseProvider(typeof (UltraLicenseProvider))]
	[DefaultProperty("Value")]
	[ToolboxItem(true)]
    [ ToolboxBitmapAttribute(typeof(UltraCurrencyEditor)) ]
    [AccessibleDescription("UltraCurrencyEditor")]   
	public class UltraCurrencyEditor : UltraNumericEditorBase, IUltraLicensedComponent
	{
 
		private UltraLicense license = null;

		// Constructorr
		//
		public UltraCurrencyEditor()
			: base()
		{
			// LicenseManager.Validate throws a LicenseException when no valid licence is
			// available, so construction fails in that case. The "as" cast leaves license null if
			// the provider returns a licence of another type.
			this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraCurrencyEditor), this) as UltraLicense;		
		}

		/// <summary>
		/// Gets/sets the value in the editor
		/// </summary>
		[LocalizedDescription("LD_UltraCurrencyEditor_P_Value")]
		[LocalizedCategory("LC_Data")]
		[Bindable(BindableSupport.Yes)]
		public decimal Value
		{
			get
			{
				// editorValue is held as object. Reading it goes through Convert with the
				// control's FormatProvider, so a value stored as a string is parsed using that
				// culture.
				return Convert.ToDecimal( this.editorValue, this.FormatProvider );
			}
			// The order matters. The edit-mode branch returns early, so the range check,
			// FireValueChanged and NotifyPropChange below are not reached while editing. The
			// embeddable editor raises the change instead.
			set
			{
				// When we are in edit mode, we should let the embeddable editor signal 
				// the changes to the owner via OnValueChanged.
				if ( this.Editor.IsInEditMode )
				{
					// The editor is updated first and editorValue right after it, so a later read
					// of Value returns the new amount even before the editor commits.
					this.Editor.Value = value;
					this.editorValue = value;
					return;
				}

				// The value is compared with the converted current Value. Setting the same amount
				// again raises no event and throws nothing, even when that amount is now outside a
				// changed range.
				decimal dec = Convert.ToDecimal( value, this.FormatProvider );
				
				// Check if new value is different from the old one and only then update.
				// 
				if ( dec != this.Value )
				{
					// If the value that user passed in lies outside the min and max values allowed then
					// throw an exception.
					// 
					if ( ! this.IsValueWithinMinMaxRange( dec ) )
						throw new Exception( SR.GetString("LE_V2_Exception_4") );
                
					// Keep the value that user passed in. We don't check for validation of the value
					// here using TryParse because the edit mode is not active.
					// 
					this.editorValue = value;

					// If not in edit mode then fire event to cause clients to refresh.
					//
					if ( !this.Editor.IsInEditMode )
						this.FireValueChanged( EventArgs.Empty );
					else
						this.Editor.Value = this.editorValue;

					// Mark the UI Elements as invalid.
					//
					this.NotifyPropChange( PropertyID.Value );
				}
			}
		}

		// Declare variables for MinValue
		//
		/// <summary>
		/// The minimum allowable currency amount, as specified by the user
		/// </summary>
		protected decimal controlMinValue = decimal.MinValue;

		/// <summary>
		/// Property: the minimum allowable currency amount.  This amount is specified by the user
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraCurrencyEditor_P_MinValue")]
		public decimal MinValue
		{
			// Changing a bound does not re-check or clamp the current Value, and MinValue is not
			// compared with MaxValue. Only Value's setter and InternalValue enforce the range.
			set 
			{
				// Only an actual change repaints, which avoids redundant invalidation when the
				// designer reassigns the same value.
				if ( value != this.controlMinValue )
				{
					this.controlMinValue = value;
                    this.NotifyPropChange(PropertyID.MinValue);
				}
			}
			get { return this.controlMinValue; }
		}

		// Declare the variables for MaxValue
		//
		/// <summary>
		/// The maximum allowable currency amount for the control, as specified by the user
		/// </summary>
		protected decimal controlMaxValue = decimal.MaxValue;
		
		/// <summary>
		/// Property: the maximum allowable currency amount for the currency editor control.  This value is specified by the user
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraCurrencyEditor_P_MaxValue")]
		public decimal MaxValue
		{
			set 
			{
				// Same rule as MinValue: the stored Value is left as it is when the bound moves
				// past it.
				if ( value != this.controlMaxValue )
				{
					this.controlMaxValue = value;
                    this.NotifyPropChange(PropertyID.MaxValue);
				}
			}
			get { return this.controlMaxValue; }
		}

       

		/// <summary>
		/// The value of the currency editor.
		/// </summary>
		internal decimal DecimalValue 
		{
			get
			{
				return Convert.ToDecimal( this.editorValue, this.FormatProvider );
			}
		}

		#region Reset and Shouldserialize methods

		/// <summary>
		/// Method: ResetValue - Sets the Value property to it's default value.  This method is called by the Designer
		/// </summary>
		[EditorBrowsableAttribute( EditorBrowsableState.Advanced )]
		public void ResetValue()		
		{
			// The field is written directly, not through Value, so a reset raises no ValueChanged
			// and skips the range check. Zero is the default that ShouldSerializeValue tests
			// against.
			this.editorValue = decimal.Zero;
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Method: ResetMinValue - Sets the MinValue property to it's default value.  This method is called by the Designer
		/// </summary>
		[EditorBrowsableAttribute( EditorBrowsableState.Advanced )]
		public void ResetMinValue()		
		{
			// decimal.MinValue is the "no lower bound" default. It must stay the same as the value
			// tested in ShouldSerializeMinValue, or the designer will write out the default.
			this.controlMinValue = decimal.MinValue;
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Method: ResetMaxValue - Sets the MaxValue property to it's default value.  This method is called by the Designer
		/// </summary>
		[EditorBrowsableAttribute( EditorBrowsableState.Advanced )]
		public void ResetMaxValue()		
		{
			// decimal.MaxValue is the "no upper bound" default, paired with
			// ShouldSerializeMaxValue.
			this.controlMaxValue = decimal.MaxValue;
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Method: ShouldSerializeValue - Indicates whether the Value property of the control should be serialized.  Based on the value of the
		/// Value property when compared to it's default value
		/// </summary>
		/// <returns>True if property should be serialized, false if the value is it's default value</returns>
		protected bool ShouldSerializeValue()	
		{
			// Zero must match the value that ResetValue writes, so that a reset value is not
			// persisted by the designer.
			return ( this.DecimalValue != 0 );					
		}

		/// <summary>
		/// Method: ShouldSerializeValue - Indicates whether the MinValue property of the control should be serialized.  Based on the value of the
		/// MinValue property when compared to it's default value
		/// </summary>
		/// <returns>True if property should be serialized, false if the value is it's default value</returns>
		protected bool ShouldSerializeMinValue()	
		{
			return ( this.controlMinValue != decimal.MinValue );							
		}

		/// <summary>
		/// Method: ShouldSerializeValue - Indicates whether the MaxValue property of the control should be serialized.  Based on the value of the
		/// MaxValue property when compared to it's default value
		/// </summary>
		/// <returns>True if property should be serialized, false if the value is it's default value</returns>
		protected bool ShouldSerializeMaxValue()	
		{
			return ( this.controlMaxValue != decimal.MaxValue );					
		}

		#endregion Reset and Shouldserialize methods

		#region Overridden Properties

		/// <summary>
		/// Gets an instance of the ownerbase that can be used for this control.  This is used by the embeddable editor to get information from the control
		/// </summary>
		protected internal override NumericEditorOwnerBase Owner
		{
			get 
			{
				// The owner is created lazily on first use. CreateEmbeddableEditorOwner below
				// replaces it outright.
				if ( null == this.embeddableOwner )
					this.embeddableOwner = new CurrencyEditorOwner( this );
				return this.embeddableOwner;
			}
		}

		/// <summary>
		/// Gets/sets the value in the editor
		/// </summary>
		protected internal override object InternalValue
		{
			get
			{
				return this.Value;
			}
			set
			{
				// A null or DBNull from binding or the editor is treated as zero. When zero lies
				// inside MinValue..MaxValue, Value becomes 0. When it does not, the current value
				// is only pulled to the nearer bound if it is outside too. Example: with MinValue
				// 5, a current value of 3 becomes 5, while a current value of 7 is kept as it is.
				if ( null == value || DBNull.Value == value )
				{
					decimal val = 0M;

					// Going through the Value setter here keeps its range check and its change
					// notification. That setter throws if the new value is outside the range, so
					// only a bound is ever assigned in these branches.
					if ( val < this.controlMinValue )
					{
						if ( this.Value < this.controlMinValue )
							this.Value = this.controlMinValue;
					}
					else if ( val > this.controlMaxValue )
					{
						if ( this.Value > this.controlMaxValue )
							this.Value = this.controlMaxValue;
					}
					else 
                        this.Value = 0;
				}
				else
				{
					// Non-null input is converted with the control's FormatProvider. A string that
					// cannot be parsed, or a value too large for decimal, throws here before Value
					// is touched.
					decimal val = Convert.ToDecimal( value, this.FormatProvider );

					this.Value = val;
				}
			}
		}

		/// <summary>
		/// Gets the internal minimum value
		/// </summary>
		protected internal override object InternalMinValue
		{
			get
			{
				return this.MinValue;
			}
		}

		/// <summary>
		/// Gets the internal maximum value
		/// </summary>
		protected internal override object InternalMaxValue
		{
			get
			{
				return this.MaxValue;
			}
		}
		
		
		#endregion Overridden Properties

        protected internal override void CreateEmbeddableEditorOwner()
		{
			// Any owner created earlier is discarded, and later calls to Owner return this one.
			this.embeddableOwner = new CurrencyEditorOwner(this);
		}

		#region License & Design Time support

		/// <summary>
		/// About dialog box
		/// </summary>
		[DesignOnly(true)]
		[LocalizedDescription("LD_UltraCurrencyEditor_P_About")]
		[Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
		[LocalizedCategory("LC_Design")]
		[ParenthesizePropertyName(true)]
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]		
		public object About
		{
			get 
			{ 
				// The property exists only so the designer shows an About entry that opens
				// AboutDialogEditor. It carries no data and is hidden from serialization.
				return null; 
			}
		}

		#endregion // License & Design Time support

		#region IUltraLicensedComponent Members

		UltraLicense IUltraLicensedComponent.License
		{
			// Exposes the licence obtained in the constructor. This may be null, as noted there.
			get { return this.license; }
		}

		#endregion
        
	}
	#endregion UltraCurrencyEditor

	#region NumericEditorOwnerBase
	
	/// <summary>
	/// The owner base for the numeric editors.
	/// </summary>
	public class NumericEditorOwnerBase : EmbeddableEditorOwnerBase
	{		
		#region Private/Internal Vars
		
		// The control holding the embeddable editor.
		//
		/// <summary>
		/// Control for which this was created
		/// </summary>
		protected UltraNumericEditorBase control = null;

		/// <summary>
		/// The EditorWithMask for which the Owner was created.
		/// </summary>
		protected EditorWithMask embeddableEditor = null;
		
		#endregion Private/Internal Vars
		
		#region Constructor

		/// <summary>
		/// Constructor for the NumericEditorOwner.
		/// </summary>
		/// <param name="control">The control holding the embeddable editor.</param>
		public NumericEditorOwnerBase(UltraNumericEditorBase control)
		{
			// The check must come before control.Editor is read below, which would otherwise fail
			// on a null control.
			if ( null == control )
				throw new ArgumentException( SR.GetString("LE_V2_Exception_3") );

			this.control = control;
			// The editor reference is captured once. If the control later swaps its Editor, this
			// field still points to the old one. The members below read control.Editor live
			// instead.
			this.embeddableEditor = control.Editor;
		}
		
		#endregion Constructor
		
		#region Methods

		#region GetDataType

		/// <summary>
		/// Returns the Type that the editor is to use to parse data with.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>The <see cref="Type"/> the editor will use when parsing data.</returns>
		public override Type GetDataType( object ownerContext )
		{
			// Plain numeric owners parse as int. CurrencyEditorOwner overrides this to use
			// decimal, so the fractional part of an amount survives editing.
			return typeof( int );
		}

		#endregion GetDataType
		
		#region GetControl

		/// <summary>
		/// Returns the control in which the embeddable editor resides.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>The <see cref="Control"/> in which the embeddable editor resides.</returns>
		public override Control GetControl( object ownerContext )
		{			
			return this.control;
		}
		
		#endregion GetControl

		#region GetFormatInfo

		/// <summary>
		/// Returns the format string and format provider to be used by the editor.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <param name="format">The format string to be used</param>
		/// <param name="provider">he IFormatProvider to be used</param>
		public override void GetFormatInfo( object ownerContext, out string format, out IFormatProvider provider )
		{
			format		= this.control.FormatString;
			provider	= this.control.FormatProvider;
		}

		#endregion GetFormatInfo

		#region GetValue

		/// <summary>
		/// Returns the value to be displayed/edited by the editor.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>The value of the editor to be used as the current value.</returns>
		public override object GetValue( object ownerContext )
		{
			return this.control.InternalValue;
		}

		#endregion GetValue

		#region IsEnabled

		/// <summary>
		/// Returns whether the owner is enabled.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>True if the control holding the editor is enabled.</returns>
		public override bool IsEnabled( object ownerContext )
		{
			return this.control.Enabled;
		}

		#endregion IsEnabled

		#region IsNullable

		/// <summary>
		/// Returns whether the embeddable editor supports setting null values as the value of the editor.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>True if the editor supports null values.</returns>
		public override bool IsNullable( object ownerContext )
		{
			// The base owner accepts null, but CurrencyEditorOwner returns false. A null that does
			// reach the currency control is turned into a value by InternalValue.
			return true;
		}

		#endregion IsNullable

		#region ResolveAppearance

		/// <summary>
		/// Resolves the appearance for the specified area of the editor.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <param name="appearance">The appearance structure to update.</param>
		/// <param name="requestedProps">The properties still to be resolved.</param>
		/// <param name="area">The area of the editor being resolved.</param>
		/// <param name="hotTracking">Whether the element is hot tracked.</param>
		/// <param name="customArea">A custom area name.</param>
		/// <returns>True if the appearance was resolved by the owner.</returns>
		public override bool ResolveAppearance( object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, bool hotTracking, string customArea )
		{
			bool resolved = false;

			// Only the button, default and text areas are resolved from the control. For any other
			// area, false is returned so the editor applies its own defaults.
			if ( EmbeddableEditorArea.Button == area )
			{
				this.control.ResolveButtonAppearance( ref appearance, ref requestedProps );
				resolved = true;
			}
			else if ( EmbeddableEditorArea.Default == area || EmbeddableEditorArea.Text == area )
			{
				this.control.ResolveAppearance( ref appearance, ref requestedProps );
				resolved = true;
			}

			return resolved;
		}

		#endregion ResolveAppearance

		#region ShouldDrawFocus

		/// <summary>
		/// Returns whether the editor should draw a focus rectangle.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>Always false.</returns>
		public override bool ShouldDrawFocus( object ownerContext )
		{
			// No focus rectangle is drawn. Focus is shown through DrawAsActive instead.
			return false;
		}

		#endregion ShouldDrawFocus

        #region GetMinValue

        /// <summary>
        /// Returns the minimum value for the owner.
        /// </summary>
        /// <param name="ownerContext">Optional context defined by your application</param>
        /// <returns>Returns the minimum value for the owner.</returns>        
        public override object GetMinValue( object ownerContext )
        {
            return this.control.InternalMinValue;
        }

        #endregion // GetMinValue

        #region GetMaxValue

        /// <summary>
        /// Returns the maximum value for the owner.
        /// </summary>
        /// <param name="ownerContext">Optional context defined by your application</param>
        /// <returns>Returns the maximum value for the owner.</returns>
        public override object GetMaxValue( object ownerContext )
        {
            return this.control.InternalMaxValue;
        }

        #endregion // GetMaxValue
		
		#region IsReadOnly

		/// <summary>
		/// Returns whether the current settings determine the owner to be readonly.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>True if the embeddable editor is read only for the specified owner.</returns>
		public override bool IsReadOnly( object ownerContext )
		{
			// The owner never reports read-only, so whether editing is allowed rests on IsEnabled
			// and the editor.
			return false;
		}

		#endregion IsReadOnly
        
		#region GetPromptChar

		/// <summary>
		/// Returns the prompt character for the editor.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <param name="promptChar">The propt char to be used for the specified owner context.</param>
		/// <returns>True if a value is to be returned in promptChar.</returns>
		public override bool GetPromptChar( object ownerContext, out char promptChar )
		{
			// Returning true makes the editor use the control's prompt character rather than its
			// own.
			promptChar = this.control.PromptChar;
			return true;
		}

		#endregion GetPromptChar

		#region DesignMode

		/// <summary>
		/// Returns whether the control holding the editor is in design mode.
		/// </summary>
		public override bool DesignMode
		{
			get
			{
				return this.control.IsDesignMode;
			}
		}

		#endregion DesignMode

		#region GetDisplayStyle

		/// <summary>
		/// Returns a value indicating how the embeddable element should display itself.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>The <see cref="EmbeddableElementDisplayStyle"/> to use.</returns>
		public override EmbeddableElementDisplayStyle GetDisplayStyle( object ownerContext )
		{
			return this.control.DisplayStyle;
		}

		#endregion GetDisplayStyle

		#region GetButtonStyle

		/// <summary>
		/// Returns whether a value is being overridden.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <param name="buttonStyle">A value that indicates the button style of the embeddable element. Only valid if the return value is true.</param>
		/// <returns>If true the value being returned in xxx is a valid value unless false it is meaningless.</returns>
		public override bool GetButtonStyle(object ownerContext, out UIElementButtonStyle buttonStyle)
		{
			// Always returning true means the control's resolved button style is always used.
			buttonStyle = this.control.ButtonStyleResolved;
			return true;
		}

		#endregion GetButtonStyle

		#region GetBorderStyle

		/// <summary>
		/// Returns whether a value is being overridden.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <param name="borderStyle">A value that indicates the border style of the embeddable element. Only valid if the return value is true.</param>
		/// <returns>If true the value being returned in xxx is a valid value unless false it is meaningless.</returns>
		public override bool GetBorderStyle(object ownerContext, out UIElementBorderStyle borderStyle)
		{
			// Always returning true means the control's resolved border style is always used.
			borderStyle = this.control.BorderStyleResolved;
			return true;
		}

		#endregion GetBorderStyle

		#region DrawAsActive

		/// <summary>
		/// Returns whether the editor is to be drawn as active or inactive.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>A <see cref="DefaultableBoolean"/> value to indicate the desired drawing state.  Default returns the state of the embeddable editor.</returns>
		public override DefaultableBoolean DrawAsActive( object ownerContext ) 
		{
			// If we are in design mode or we have focus
			// we want to be drawn as active.
			//
			if ( this.DesignMode || this.control.Focused )
				return DefaultableBoolean.True;

			// If DisplayStyle is not Standard, then in AlwaysInEditMode mode we 
			// need to draw as active if the control contains focus or the mouse is
			// over the editor.
			// 
			if ( this.control.AlwaysInEditMode && EmbeddableElementDisplayStyle.Standard != this.control.DisplayStyle )
			{
				// ContainsFocus also covers focus on a child control, such as the hosted edit box.
				// Focused alone does not.
				if ( this.control.ContainsFocus )
					return DefaultableBoolean.True;
				
				UltraNumericEditorUIElement mainElement = this.control.UIElement;
				
				// Without a main element, the hover state cannot be tested, so the code falls
				// through to the form check instead of returning False.
				if ( null != mainElement )
				{
					if ( mainElement.IsMouseOverElement )
						return DefaultableBoolean.True;
 
					return DefaultableBoolean.False;
				}
			}

			// Parent forms are only considered for non-Standard display styles. A control with no
			// parent form keeps the Default result.
			Form parentForm = TextEditorControlBase.GetParentForm( this.control );

			// If the control is on a parent form that is not the active form and
			// the display style is not Standard, we need to draw as inactive.
			//
			if ( this.control.DisplayStyle != EmbeddableElementDisplayStyle.Standard &&
				 parentForm != null && parentForm != Form.ActiveForm )
				return DefaultableBoolean.False;

			return DefaultableBoolean.Default;
		}

		#endregion DrawAsActive

		#region GetMaskInfo

		/// <summary>
		/// Returns mask related information.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <param name="mask">the mask to use</param>
		/// <param name="dataMode">determines what data mode to use</param>
		/// <param name="displayMode">determines what display mode to use</param>
		/// <param name="clipMode">determines what clipping mode to use</param>
		/// <returns>True if a Mask is use otherwise false.</returns>
		public override bool GetMaskInfo(object ownerContext, out string mask, out MaskMode dataMode, out MaskMode displayMode, out MaskMode clipMode)
		{
			// Returning true means the control's mask settings are always used, including a null
			// or empty mask.
			mask		= this.control.MaskInput;
			dataMode	= this.control.MaskDataMode;
			displayMode = this.control.MaskDisplayMode;
			clipMode	= this.control.MaskClipMode;
			return true;
		}

		#endregion GetMaskInfo

		#region OnEnterEditor

		/// <summary>
		/// Notifies the owner that the embeddable editor is about to beging editing the text.
		/// </summary>
		/// <param name="editor">The embeddable editor being entered.</param>
		public override void OnEnterEditor( EmbeddableEditorBase editor )
		{
			
			// We don't want to enter edit mode if already in edit mode.
			//
			if ( !this.control.Editor.IsInEditMode )
			{
				// Get the edit element to enter edit mode on.
				//
				EditorWithMaskEmbeddableUIElement editElement = 
					this.control.UIElement.GetDescendant( typeof( EditorWithMaskEmbeddableUIElement ) ) as EditorWithMaskEmbeddableUIElement;

				// Enter Edit mode
				//
				if ( null != editElement )
					this.control.Editor.EnterEditMode( editElement );

				// Dirty all of the child elements.
				//
				this.control.UIElement.DirtyChildElements(true);
			}
		}

		#endregion OnEnterEditor

		#region OnLeaveEditor

		/// <summary>
		/// Notifies the owner that the embeddable editor is about to exit editing the text.
		/// </summary>
		/// <param name="editor">The embeddable editor exiting edit mode</param>
		public override void OnLeaveEditor( EmbeddableEditorBase editor )
		{
			// If we are in edit mode then exit edit mode.
			//
			if ( this.control.Editor.IsInEditMode && !this.control.AlwaysInEditMode)
			{
				// With AlwaysInEditMode set, the editor stays in edit mode when focus leaves.
				this.control.Editor.ExitEditMode( true, true );
				// Dirty all of the child elements so they get redrwan.
				//
				this.control.UIElement.DirtyChildElements( true );
			}
		}

		#endregion OnLeaveEditor

		#region IsKeyMapped

		/// <summary>
		/// Returns true if a key is mapped and handled elsewhere (as a shortcut)
		/// </summary>
		/// <param name="keyData">The key data to be checked</param>
		/// <param name="element">The editors element</param>
		/// <returns>True if the key is mapped to a shortcut.</returns>
		/// <remarks>
		/// <p class="body">If your control has a shortcut manager you should override the IsKeyMapped method and return 
		/// the value returned from the key mapping processor. Both the the ultra combo and 
		/// the ultra list controls do this.</p>
		/// </remarks>
		public override bool IsKeyMapped( Keys keyData, EmbeddableUIElementBase element )
		{
			// No shortcut keys are claimed, so every key goes to the editor.
			return false;
			
		}

		#endregion IsKeyMapped

		#region GetEditor
		/// <summary>
		/// Returns the embeddable editor associated with this owner.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>Returns the embeddable editor associated with this owner.</returns>
		public override EmbeddableEditorBase GetEditor( object ownerContext )
		{
			return this.control.Editor;
		}
		#endregion // GetEditor

		#region GetImageList

		/// <summary>
		/// Returns the image list that's to be used by the embeddable editor for drawing button images.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>A valid <see cref="ImageList"/> if the owner has one, otherwise null.</returns>
		public override ImageList GetImageList( object ownerContext )
		{
			return this.control.ImageList;
		}

		#endregion // GetImageList

		#region GetImageTransparentColor

		/// <summary>
		/// Returns the transparent color that's to be used for the images referred by an image list.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application.</param>
		/// <returns>Returns the transparent color for the images.</returns>
		public override Color GetImageTransparentColor( object ownerContext )
		{
			return this.control.ImageTransparentColor;
		}

		#endregion // GetImageTransparentColor
		
		#endregion Methods

	}

	#endregion NumericEditorOwnerBase

	#region CurrencyEditorOwner

	/// <summary>
	/// The ownerbase for the currency editor control.
	/// </summary>
	public class CurrencyEditorOwner : NumericEditorOwnerBase
	{
		#region Constructor

		/// <summary>
		/// Constructor for the CurrencyEditorOwner.
		/// </summary>
		/// <param name="control">The control holding the embeddable editor.</param>
		public CurrencyEditorOwner(UltraCurrencyEditor control) : base( control )
		{
			if ( null == control )
				throw new ArgumentException( SR.GetString("LE_V2_Exception_3") );

			// control now refers to the UltraCurrencyEditor. The base constructor has already
			// captured its Editor.
			this.control = control;		
		}
		
		#endregion Constructor
		#region Methods
		#region GetDataType

		/// <summary>
		/// Returns the Type that the editor is to use to parse data with.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>The <see cref="Type"/> the editor will use when parsing data.</returns>
		public override Type GetDataType( object ownerContext )
		{
			// Decimal parsing keeps fractional currency amounts. The base owner's int would drop
			// them.
			return typeof( decimal );
		}

		#endregion GetDataType

		#region GetImageList

		/// <summary>
		/// Returns the image list that's to be used by the embeddable editor for drawing button images.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>A valid <see cref="ImageList"/> if the owner has one, otherwise null.</returns>
		public override ImageList GetImageList( object ownerContext )
		{
			return this.control.ImageList;
		}

		#endregion // GetImageList

		#region IsNullable

		/// <summary>
		/// Returns whether the embeddable editor supports setting null values as the value of the editor.
		/// </summary>
		/// <param name="ownerContext">Optional context defined by your application</param>
		/// <returns>False if the editor requires a value and doesn't support setting null values.</returns>
		public override bool IsNullable( object ownerContext )
		{
			// The currency editor always holds a value, so the editor may not store null. A
			// cleared box is handled through InternalValue's null-to-zero rule.
			return false;
		}

		#endregion IsNullable

		#endregion Methods
	}
	#endregion CurrencyEditorOwner
}
