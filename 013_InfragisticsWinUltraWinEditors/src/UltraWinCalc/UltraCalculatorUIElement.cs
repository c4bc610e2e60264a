using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// The main element of an <see cref="UltraCalculator"/>: its display and its buttons.
	/// </summary>
	public class UltraCalculatorUIElement : ControlUIElementBase
	{
		public UltraCalculatorUIElement( UltraCalculator calculator ) : base( calculator, calculator )
		{
		}
	}
}
