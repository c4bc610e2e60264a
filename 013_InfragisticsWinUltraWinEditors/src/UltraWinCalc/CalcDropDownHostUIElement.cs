/*
 * Paints the host control's surface and, when ShowOKCancel is set, places OK and Cancel button
 * elements just below the calculator's bottom-right corner. If the pair would spill past the left
 * edge, the inner width is split evenly between them instead. Both buttons are created once, on
 * first use, and wired to the host's OnOK and OnCancel methods. The border comes from the host,
 * and the appearance is resolved from the calculator first.
 */
using System.Drawing;

using Infragistics.Shared;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	public class CalcDropDownHostUIElement : ControlUIElementBase
	{
        CalcDropDownHostButtonUIElement calcDropDownHostButtonUIElementCancel = null;
        CalcDropDownHostButtonUIElement calcDropDownHostButtonUIElementOk = null;

        /// <summary>
		/// Creates a new CalcDropDownHostUIElement
		/// </summary>
		/// <param name="calcDropDownHost">CalcDropDownHost which created the element.</param>
		public CalcDropDownHostUIElement( CalcDropDownHost calcDropDownHost )
            : base( calcDropDownHost, calcDropDownHost )
        {
        }

        /// <summary>
        /// Positions the child elements.
        /// </summary>
        protected override void PositionChildElements()
        {
            // Children are cleared on every pass, so turning ShowOKCancel off leaves no buttons
            // behind.
            this.ChildElements.Clear();

            if (this.CalcDropDownHost.ShowOKCancel)
            {
                // Example: a calculator at (3,2) sized 196x226 puts Cancel at X = 3 + 196 - 55 =
                // 144 and Y = 2 + 226 + 1 = 229, with a size of 55x83.
                Rectangle rect = new Rectangle(
                        new Point( 
                            this.CalcDropDownHost.UltraCalculator.Location.X + this.CalcDropDownHost.UltraCalculator.Size.Width - 
							this.CalcDropDownHost.DefaultButtonSize.Width,
                            this.CalcDropDownHost.UltraCalculator.Location.Y + this.CalcDropDownHost.UltraCalculator.Size.Height +
							this.CalcDropDownHost.DefaultButtonVPad ),
                            this.CalcDropDownHost.DefaultButtonSize );

                this.CancelButtonElement.Rect = rect;

                // OK sits one button width plus HPad to the left, at 144 - (55 + 3) = 86 in the
                // example.
                rect.Offset( -( rect.Width +
					this.CalcDropDownHost.DefaultButtonHPad ), 
					0 );

                this.OKButtonElement.Rect = rect;

                // In a host too narrow for the pair, OK is moved inside the border and each button
                // gets half the inner width less two pads. For an inner rect starting at 1 and 100
                // wide, OK gets X = 4 and width 44, and Cancel gets X = 51.
                if ( rect.Left < this.RectInsideBorders.Left )
                {
                    rect.X = this.RectInsideBorders.Left + 
						this.CalcDropDownHost.DefaultButtonHPad;

                    rect.Width = this.RectInsideBorders.Width / 2 - 
						this.CalcDropDownHost.DefaultButtonHPad * 2;

                    this.OKButtonElement.Rect = rect;

                    rect.Offset( rect.Width + 
						this.CalcDropDownHost.DefaultButtonHPad, 0 );

                    this.CancelButtonElement.Rect = rect;
                }

                // OK is added before Cancel in the child element order.
                this.ChildElements.Add(this.OKButtonElement);
                this.ChildElements.Add(this.CancelButtonElement);
            }
        }

		#region Base Overrides

		/// <summary>
		/// CalcDropDownHost associated with the element.
		/// </summary>
		internal CalcDropDownHost CalcDropDownHost
		{
			get
			{
				return this.Control as CalcDropDownHost;
			}
		}

		private ButtonUIElement OKButtonElement
		{
			get
			{
				// The OK element is built once, so its click handler is hooked only once. Its
				// caption comes from the localized resource string.
				if ( this.calcDropDownHostButtonUIElementOk == null )
				{
					this.calcDropDownHostButtonUIElementOk = 
						new CalcDropDownHostButtonUIElement( 
						this, CalcDropDownHostButtonType.OK );

					this.calcDropDownHostButtonUIElementOk.ElementClick += new UIElementEventHandler( this.CalcDropDownHost.OnOK );

                    this.calcDropDownHostButtonUIElementOk.Text = SR.GetString( "DropDownHostOK" );
				}
				return this.calcDropDownHostButtonUIElementOk;
			}
		}

		private ButtonUIElement CancelButtonElement
		{
			get
			{
				// The Cancel element is also built once, with its click handler wired to the
				// host's OnCancel.
				if ( this.calcDropDownHostButtonUIElementCancel == null )
				{
					this.calcDropDownHostButtonUIElementCancel = 
						new CalcDropDownHostButtonUIElement( 
						this, CalcDropDownHostButtonType.Cancel );

                    this.calcDropDownHostButtonUIElementCancel.ElementClick += new UIElementEventHandler( this.CalcDropDownHost.OnCancel );

                    this.calcDropDownHostButtonUIElementCancel.Text = SR.GetString("DropDownHostCancel");
				}
				return this.calcDropDownHostButtonUIElementCancel;
			}
		}

		public override UIElementBorderStyle BorderStyle
		{
			get
			{
                // The border style is taken from the host, which maps Default to Solid.
                return this.CalcDropDownHost.BorderStyleResolved;
			}
		}

        protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            // The calculator's appearance is resolved before the base, so it gets the first chance
            // to fill the requested properties.
            this.CalcDropDownHost.UltraCalculator.ResolveAppearance( ref appearance, ref requestedProps );

            base.InitAppearance( ref appearance, ref
                requestedProps );
        }
		#endregion
	}
}
