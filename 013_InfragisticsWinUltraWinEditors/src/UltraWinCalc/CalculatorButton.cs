using System;
using System.Collections;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// One button of a calculator: the action it does, its caption and the keys that press it.
	/// </summary>
	public class CalculatorButton
	{
	}

	/// <summary>
	/// The buttons of an <see cref="UltraCalculator"/>.
	/// </summary>
	public class CalculatorButtonCollection
	{
	}
}
