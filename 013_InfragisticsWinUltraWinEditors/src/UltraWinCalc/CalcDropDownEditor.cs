using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// The embeddable editor of an <see cref="UltraCalculatorDropDown"/>: a text with a button
	/// that drops a calculator down.
	/// </summary>
	public class CalcDropDownEditor : EditorWithTextAndDropDownBase
	{
	}
}
