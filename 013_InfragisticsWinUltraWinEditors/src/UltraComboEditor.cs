using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// An editor control that shows a text and a drop-down list of values to pick from.
	/// </summary>
	public class UltraComboEditor : TextEditorControlBase
	{
	}
}
