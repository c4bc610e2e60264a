namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
    using Infragistics.Win;
    using Infragistics.Win.UltraWinEditors;

	/// <summary>
	/// The main UI element of the UltraCalculatorDropDown control.
	/// </summary>
	public class UltraCalculatorDropDownUIElement : EditorWithTextDropDownControlUIElementBase
	{
		#region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="UltraCalculatorDropDownUIElement"/> class.
        /// </summary>
        /// <param name="control">The control.</param>
        public UltraCalculatorDropDownUIElement(UltraCalculatorDropDown control): base( control )
		{
		}
		#endregion Constructor	
    }
}
