using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Finds character positions in a rich text box.
	/// </summary>
	internal static class TextPositionHelper
	{
		/// <summary>
		/// The index of the first character of a zero-based line.
		/// </summary>
		internal static int GetFirstCharIndexFromLine( int lineNumber, RichTextBox richText )
		{
			return richText.GetFirstCharIndexFromLine( lineNumber );
		}
	}
}
