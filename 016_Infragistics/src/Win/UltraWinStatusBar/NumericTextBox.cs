namespace Infragistics.Win.UltraWinStatusBar
{
    using System.ComponentModel;
    using System.Windows.Forms;

	/// <summary>
	/// TextBox subclass that allows only numeric entries.
	/// </summary>
	[ ToolboxItem( false ) ]
	public class NumericTextBox : TextBox
	{
		private const int ES_NUMBER = 0x2000;

		//  ---------------------------------------------------------------------------
		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams cp = base.CreateParams;
				// The edit style is read when the window handle is created. It filters typed keys
				// only, not text set in code.
				cp.Style |= ES_NUMBER;	// Only numbers are accepted as edit field entries
				return cp;
			}
		}
	}
}
