using System;
using System.Globalization;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	public delegate void BeforeButtonClickedEventHandler( object sender, OnBeforeButtonClickedEventArgs e );
	public delegate void BeforeCalculateImmediateEventHandler( object sender, OnCalculateImmediateEventArgs e );
	public delegate void BeforeCalculatePendingEventHandler( object sender, OnCalculatePendingEventArgs e );
	public delegate void BeforeDefaultCalculationFailEventHandler( object sender, OnDefaultCalculationFailEventArgs e );

	/// <summary>The set of buttons a calculator shows.</summary>
	public enum CalculatorStyle { Basic = 0 }

	/// <summary>What the drop-down calculator starts from when it opens.</summary>
	public enum CaclulatorDropDownStyle { ResetToZero = 0, UseEditorValue = 1 }

	/// <summary>The buttons of the drop-down calculator's host.</summary>
	public enum CalcDropDownHostButtonType { OK = 0, Cancel = 1 }

	/// <summary>
	/// Does the arithmetic of a calculator: takes button presses and keeps the display, the
	/// pending operation and the memory.
	/// </summary>
	public class CalculatorEngine
	{
	}
}
