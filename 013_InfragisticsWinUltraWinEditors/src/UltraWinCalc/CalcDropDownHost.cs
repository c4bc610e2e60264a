/*
 * Hosts an UltraCalculator child control inside a dropdown and forwards its nine calculator events
 * to the owning UltraCalculatorDropDown, passing itself as the sender. When ShowOKCancel is set,
 * each resize shrinks the calculator to leave a strip for OK and Cancel buttons.
 * CalcDropDownHostUIElement draws those buttons, and their appearances are resolved through the
 * lazily created holders kept here. Clicking a button records the choice in okParm and closes the
 * editor given to SetCalcDropDownEditor. That editor therefore has to be set before either button
 * can be clicked.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// CalcDropDownHost Class/Control
	/// </summary>
	[ 
    ToolboxItem(false),
	]
	public class CalcDropDownHost : UltraControlBase
	{
        /// <summary>
        /// The Default style is mapped to Solid, so the host element always draws a concrete
        /// border. Any other stored style is returned unchanged.
        /// </summary>
        internal UIElementBorderStyle BorderStyleResolved 
        {
            get
            {
                if (this.borderStyle == UIElementBorderStyle.Default)
                    return UIElementBorderStyle.Solid;
                else
                    return this.borderStyle;
            }
        }

		internal UltraCalculator UltraCalculator
		{
			get
			{
				return this.ultraCalculator;
			}
		}

		/// <summary>
		/// Button size, HPad and VPad are read by CalcDropDownHostUIElement.PositionChildElements
		/// to size the OK and Cancel buttons and to space them from each other and from the
		/// calculator.
		/// </summary>
		internal Size DefaultButtonSize
		{
			get
			{
				return this.defaultButtonSize;
			}
		}

		/// <summary>
		/// This is the height kept free below the calculator for the buttons. SizeChangedHandler
		/// subtracts the matching field from the calculator's height.
		/// </summary>
		internal int DefaultButtonSpace
		{
			get
			{
				return this.defaultButtonSpace;
			}
		}

		internal int DefaultButtonHPad
		{
			get
			{
				return this.defaultButtonHPad;
			}
		}

		internal int DefaultButtonVPad
		{
			get
			{
				return this.defaultButtonVPad;
			}
		}
		
		/// <summary>
		/// The delegate is created once and cached, so both appearance holders subscribe the same
		/// handler, which routes into OnSubObjectPropChanged.
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler  
		{			
			get
			{
				if (null == subObjectPropChangeEventHandler)
					subObjectPropChangeEventHandler = new SubObjectPropChangeEventHandler(this.OnSubObjectPropChanged);

				return subObjectPropChangeEventHandler;
			}
		}

		[
		LocalizedDescription("LD_CalcDropDownHost_P_CancelButtonAppearance"),
		LocalizedCategory("LC_OK Button Appearance"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)		
		]
		public AppearanceBase CancelButtonAppearance
		{
			get
			{
				// Reading the property creates the holder and hooks its change notification. Use
				// HasCancelButtonAppearance to test for an appearance without creating a holder.
				if ( null == this.cancelButtonAppearanceHolder )
				{
					this.cancelButtonAppearanceHolder = new AppearanceHolder();
					this.cancelButtonAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
	
				return this.cancelButtonAppearanceHolder.Appearance;
			}

			set
			{				
				// The assignment and notification are skipped only when a holder already holds
				// this same appearance. With no holder, or an empty one, the value is always
				// stored.
				if ( null == this.cancelButtonAppearanceHolder ||
					  !this.cancelButtonAppearanceHolder.HasAppearance ||
					  value != this.cancelButtonAppearanceHolder.Appearance )
				{
					if ( null == this.cancelButtonAppearanceHolder )
					{
						this.cancelButtonAppearanceHolder = new AppearanceHolder();
						this.cancelButtonAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
				
					this.cancelButtonAppearanceHolder.Appearance = value;
					// This raises an Appearance change on the host itself. Later edits made inside
					// the appearance arrive through OnSubObjectPropChanged instead.
					this.NotifyPropChange( PropertyID.Appearance );
				}
			}
		}	

		[
		LocalizedDescription("LD_CalcDropDownHost_P_OKButtonAppearance"),
		LocalizedCategory("LC_OK Button Appearance"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public AppearanceBase OKButtonAppearance
		{
			get
			{
				// This mirrors the cancel getter: it creates the holder lazily and subscribes the
				// shared change handler.
				if ( null == this.okButtonAppearanceHolder )
				{
					this.okButtonAppearanceHolder = new AppearanceHolder();
					this.okButtonAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
	
				return this.okButtonAppearanceHolder.Appearance;
			}

			set
			{				
				// The rules are the same as the cancel setter: the value is stored and Appearance
				// is notified unless the holder already holds this exact appearance.
				if ( null == this.okButtonAppearanceHolder ||
					  !this.okButtonAppearanceHolder.HasAppearance ||
					  value != this.okButtonAppearanceHolder.Appearance )
				{
					if ( null == this.okButtonAppearanceHolder )
					{
						this.okButtonAppearanceHolder = new AppearanceHolder();
						this.okButtonAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
				
					this.okButtonAppearanceHolder.Appearance = value;
					this.NotifyPropChange( PropertyID.Appearance );
				}
			}
		}

		/// <summary>
		/// UltraCalculatorDropDown associated with the control.
		/// </summary>
		internal UltraCalculatorDropDown UltraCalculatorDropDown
		{
			get
			{
				return this.ultraCalcDD;
			}
		}

		
		/// <summary>
		/// Creates the host of the calculator that drops down from the control.
		/// </summary>
		/// <param name="calculatorDropDown">The UltraCalculatorDropDown the host belongs to.</param>
		internal CalcDropDownHost(UltraCalculatorDropDown calculatorDropDown)
		{
			// The dropdown is stored before the calculator is built, because every forwarding
			// event handler calls back into it.
			this.ultraCalcDD = calculatorDropDown;
			this.InitializeButton(calculatorDropDown);
		}

		/// <summary>
		/// Initialize button used for initializing and cleaning up.
		/// </summary>
		/// <param name="calculatorDropDown">UltraCalculatorDropDown to userfor initilization.</param>
		private void InitializeButton(UltraCalculatorDropDown calculatorDropDown)
		{
			
			this.ultraCalculator = new UltraCalculator( calculatorDropDown );
			
			// Each subscription here has a matching removal in Dispose. An event added here must
			// also be removed there, or the handler stays attached to the calculator.
			this.ultraCalculator.BeforeCalculateImmediate += new BeforeCalculateImmediateEventHandler(this.UltraCalcDDBeforeCalculateImmediateEvent);
			this.ultraCalculator.BeforeCalculatePending += new BeforeCalculatePendingEventHandler(this.UltraCalcDDBeforeCalculatePendingEvent);
			
			this.ultraCalculator.DefaultCalculationFail += new BeforeDefaultCalculationFailEventHandler(this.UltraCalcDDBeforeDefaultCalculationFailEvent);
			this.ultraCalculator.AfterCalculateImmediate += new EventHandler(this.UltraCalcDDAfterCalculateImmediateEvent);
			this.ultraCalculator.BeforeActionButtonPressed += new BeforeCalculateImmediateEventHandler(this.UltraCalcDDBeforeActionButtonPressedEvent);
			this.ultraCalculator.AfterCalculatePending += new EventHandler(this.UltraCalcDDAfterCalculatePendingEvent);
			this.ultraCalculator.AfterActionButtonPressed += new EventHandler(this.UltraCalcDDAfterActionButtonPressedEvent);
			this.ultraCalculator.AfterCalculationComplete += new EventHandler(this.UltraCalcDDAfterCalculationCompleteEvent);
			this.ultraCalculator.BeforeButtonClicked += new BeforeButtonClickedEventHandler(this.UltraCalcDDBeforeButtonClickedEvent);

			// add all the controls
			this.Controls.AddRange(new Control [] {this.ultraCalculator});

			// The calculator is laid out again on every resize of the host.
			this.SizeChanged += new EventHandler(this.SizeChangedHandler);
		}

		protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				// The UI element is created on first access and cached. CalcDropDownHostUIElement
				// reaches back to this control through it.
				if ( null == this.ctlUIElement )
					this.ctlUIElement = new CalcDropDownHostUIElement( this );
				return this.ctlUIElement;
			}
		}

		/// <summary>
		/// UI element of the control.
		/// </summary>
		private CalcDropDownHostUIElement CalcDropDownHostUIElement
		{
			get
			{
				return this.ControlUIElement as CalcDropDownHostUIElement;
			}
		}


		protected void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
		{
			// Changes arriving before the control's handle exists are ignored. There are no child
			// elements to dirty at that point.
			if ( this.Created )
			{
				PropertyID propId;

				// The Has* checks come first, so a missing holder is never dereferenced. They also
				// match the change only when its source is that holder's root appearance.
				if ( this.HasCancelButtonAppearance && 
					propChangeInfo.Source == this.cancelButtonAppearanceHolder.RootAppearance )
				{
					propId = PropertyID.Appearance;
					// Dirtying the child elements makes the OK and Cancel button elements
					// re-resolve their appearance and repaint.
					this.CalcDropDownHostUIElement.DirtyChildElements( true );
				}
				else if ( this.HasOkButtonAppearance && 
					this.okButtonAppearanceHolder.RootAppearance == 
					propChangeInfo.Source )
				{
					propId = PropertyID.Appearance;
					this.CalcDropDownHostUIElement.DirtyChildElements( true );
				}
				else
					return;

				this.NotifyPropChange( propId, propChangeInfo );
			}
		}

		protected override void Dispose(bool disposing)
		{
			if ( disposing )
			{
				if ( this.components != null )
					this.components.Dispose();

				if ( this.ultraCalculator != null )
				{
					// Removing with a new delegate works because delegates compare equal when
					// their target and method match.
					this.ultraCalculator.BeforeCalculateImmediate -= new BeforeCalculateImmediateEventHandler(this.UltraCalcDDBeforeCalculateImmediateEvent);
					this.ultraCalculator.BeforeCalculatePending -= new BeforeCalculatePendingEventHandler(this.UltraCalcDDBeforeCalculatePendingEvent);
					this.ultraCalculator.DefaultCalculationFail -= new BeforeDefaultCalculationFailEventHandler(this.UltraCalcDDBeforeDefaultCalculationFailEvent);
					this.ultraCalculator.AfterCalculateImmediate -= new EventHandler(this.UltraCalcDDAfterCalculateImmediateEvent);
					this.ultraCalculator.BeforeActionButtonPressed -= new BeforeCalculateImmediateEventHandler(this.UltraCalcDDBeforeActionButtonPressedEvent);
					this.ultraCalculator.AfterCalculatePending -= new EventHandler(this.UltraCalcDDAfterCalculatePendingEvent);
					this.ultraCalculator.AfterActionButtonPressed -= new EventHandler(this.UltraCalcDDAfterActionButtonPressedEvent);
					this.ultraCalculator.AfterCalculationComplete -= new EventHandler(this.UltraCalcDDAfterCalculationCompleteEvent);
					this.ultraCalculator.BeforeButtonClicked -= new BeforeButtonClickedEventHandler(this.UltraCalcDDBeforeButtonClickedEvent);
					
					// The calculator reference is cleared so that later calls in this class do not
					// reach the disposed child.
					this.ultraCalculator = null;
				}				
			}
			base.Dispose( disposing );
		}
		
		#region Event Handlers (events fired from the calculator control)
		/// <summary>
		/// Each handler re-raises the calculator event on the dropdown with the host as sender. The
		/// same args object is passed on, so any Cancel set by listeners is visible to the
		/// calculator once the call returns.
		/// </summary>
		private void UltraCalcDDAfterCalculationCompleteEvent(object sender, EventArgs e)
		{
			this.UltraCalculatorDropDown.OnAfterCalculationComplete(this, e);
		}

		private void UltraCalcDDBeforeButtonClickedEvent(object sender, OnBeforeButtonClickedEventArgs e)
		{
			this.UltraCalculatorDropDown.OnBeforeButtonClicked(this, e);
		}

		private void UltraCalcDDAfterActionButtonPressedEvent(object sender, EventArgs e)
		{
			this.UltraCalculatorDropDown.OnAfterActionButtonPressed(this, e);
		}

		private void UltraCalcDDAfterCalculateImmediateEvent(object sender, EventArgs e)
		{
			this.UltraCalculatorDropDown.OnAfterCalculateImmediate(this, e);
		}

		private void UltraCalcDDAfterCalculatePendingEvent(object sender, EventArgs e)
		{
			this.UltraCalculatorDropDown.OnAfterCalculatePending(this, e);
		}

		private void UltraCalcDDBeforeDefaultCalculationFailEvent(object sender, OnDefaultCalculationFailEventArgs e)
		{
			this.UltraCalculatorDropDown.OnDefaultCalculationFail(this, e);
		}

		private void UltraCalcDDBeforeActionButtonPressedEvent(object sender, OnCalculateImmediateEventArgs e)
		{
			this.UltraCalculatorDropDown.OnBeforeActionButtonPressed(this, e);
		}

		private void UltraCalcDDBeforeCalculateImmediateEvent(object sender, OnCalculateImmediateEventArgs e)
		{
			this.UltraCalculatorDropDown.OnBeforeCalculateImmediate(this, e);
		}

		private void UltraCalcDDBeforeCalculatePendingEvent(object sender, OnCalculatePendingEventArgs e)
		{
			this.UltraCalculatorDropDown.OnBeforeCalculatePending(this, e);
		}
		#endregion

		[
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public bool HasOkButtonAppearance 
		{
			get
			{
				// This is true only when a holder exists and holds an appearance. Unlike the
				// appearance getter, it never creates a holder.
				return this.okButtonAppearanceHolder != null && 
					this.okButtonAppearanceHolder.HasAppearance;
			}
		}

		[
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public bool HasCancelButtonAppearance 
		{
			get
			{
				return this.cancelButtonAppearanceHolder != null && 
					this.cancelButtonAppearanceHolder.HasAppearance;
			}
		}

		public bool ShowOKCancel
		{
			get
			{
				return this.showOKCancel;
			}
			// The setter only stores the flag. The calculator is not resized until the next
			// SizeChanged, and the buttons are not laid out until PositionChildElements runs.
			set
			{
				this.showOKCancel = value;
			}
		}

        private void SizeChangedHandler( object sender, EventArgs e ) 
        {
			// Example: a 200x250 host gives (0,0,200,250). Inflating by -2 makes it (2,2,196,246),
			// and the offset makes it (3,2,196,246).
			Rectangle rect = new Rectangle(
                new Point(0, 0), this.Size );

			rect.Inflate( -2, 
				-2 );
	
			rect.Offset( 1, 0 );

            if (showOKCancel)
            {
                this.ultraCalculator.Location = rect.Location;
                Size size = rect.Size;
                // With buttons shown, the same example gives the calculator a height of 246 - 20 =
                // 226, leaving the bottom strip for the buttons.
                size.Height -= this.defaultButtonSpace;
                this.ultraCalculator.Size = size;
            }
            else
            {
                this.ultraCalculator.Location = rect.Location;
                this.ultraCalculator.Size = rect.Size;
            }
        }

		/// <summary>
		/// Resolves the cancel button appearance.
		/// </summary>
		/// <param name="appData">AppearanceData to resolve.</param>
		/// <param name="requestedProps">The requested props.</param>
		public void ResolveCancelButtonAppearance(
			ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			// The user's cancel appearance is merged first. MergeData removes the flags it
			// satisfies, and if none remain nothing else is needed.
			if ( this.HasCancelButtonAppearance )
			{
				this.cancelButtonAppearanceHolder.Appearance.MergeData(
					ref appData, ref requestedProps );

				if ( AppearancePropFlags.Empty == requestedProps )
					return;
			}

			// Alignment the user did not set defaults to centered text. The XOR clears the flag,
			// which the & test just proved is set.
			if ( (requestedProps & AppearancePropFlags.TextHAlign) 
				!= 0 && !appData.HasPropertyBeenSet(
				AppearancePropFlags.TextHAlign ) )
			{
				appData.TextHAlign = HAlign.Center;
				requestedProps ^= (AppearancePropFlags.TextHAlign);
			}

			if ( (requestedProps & AppearancePropFlags.TextVAlign) != 0 && 
				!appData.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) )
			{
				appData.TextVAlign = VAlign.Middle;
				requestedProps ^=(AppearancePropFlags.TextVAlign);
			}

		}

		/// <summary>
		/// Resolves the OK button appearance.
		/// </summary>
		/// <param name="appData">AppearanceData to resolve.</param>
		/// <param name="requestedProps">The requested props.</param>
		public void ResolveOkButtonAppearance(
			ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			// This works the same way as the cancel resolution: the user appearance is merged
			// first, then unset alignments default to center and middle.
			if ( this.HasOkButtonAppearance )
			{
				this.okButtonAppearanceHolder.Appearance.MergeData(
					ref appData, ref requestedProps );

				if ( AppearancePropFlags.Empty == requestedProps )
					return;
			}

			if ( (requestedProps & AppearancePropFlags.TextHAlign) 
				!= 0 && !appData.HasPropertyBeenSet(
				AppearancePropFlags.TextHAlign ) )
			{
				appData.TextHAlign = HAlign.Center;
				requestedProps ^= (AppearancePropFlags.TextHAlign);
			}

			if ( (requestedProps & AppearancePropFlags.TextVAlign) != 0 && 
				!appData.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) )
			{
				appData.TextVAlign = VAlign.Middle;
				requestedProps ^=(AppearancePropFlags.TextVAlign);
			}
		}

		internal void SetCalcDropDownEditor(CalcDropDownEditor cdde)
		{
			// This must be called before either button is clicked, because OnOK and OnCancel close
			// up through this editor.
			this.calcDDE = cdde;
		}

		internal void OnOK(object sender, UIElementEventArgs e)
		{
			// The flag is set before CloseUp, so anything calling GetModalFlag while the editor
			// closes sees the user's choice.
			this.okParm = true;
		    this.calcDDE.CloseUp();
		}

		internal void OnCancel(object sender, UIElementEventArgs e)
		{
			this.okParm = false;
		    this.calcDDE.CloseUp();
		}

		internal void SetModalFlag()
		{
			// This resets the flag to the accepted state without closing the editor.
			this.okParm = true;
		}

		internal bool GetModalFlag()
		{
			// Returns true after OK or SetModalFlag and false after Cancel. It is false before any
			// of these is called.
			return this.okParm;
		}

		#region Private Vars
        private UIElementBorderStyle borderStyle = UIElementBorderStyle.Default;
		private UltraCalculatorDropDown ultraCalcDD;
		private SubObjectPropChangeEventHandler subObjectPropChangeEventHandler;
		private AppearanceHolder okButtonAppearanceHolder = null;
		private AppearanceHolder cancelButtonAppearanceHolder = null;
		/// <summary>
		/// Records whether the dropdown was closed by OK (true) or by Cancel (false).
		/// </summary>
		private bool okParm;
		private CalcDropDownEditor calcDDE;
		private readonly int defaultButtonSpace = 20;
		private readonly int defaultButtonHPad = 3;
		private readonly int defaultButtonVPad = 1;
		/// <summary>
		/// The shared width and height of both the OK and Cancel button elements.
		/// </summary>
		private readonly Size defaultButtonSize = new Size( 55, 83 );
		private UltraCalculator ultraCalculator;
		/// <summary>
		/// When this is false, the calculator fills the whole inner area and no button elements are
		/// created.
		/// </summary>
		private bool showOKCancel = false;
		private CalcDropDownHostUIElement ctlUIElement;
		private System.ComponentModel.Container components;
		#endregion
	}
}
