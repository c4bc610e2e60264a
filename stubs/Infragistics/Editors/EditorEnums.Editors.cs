// Stand-in for the control suite's editor enums, delegates and event arguments that part 013
// (UltraWinEditors) uses.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win
{
	/// <summary>How an embedded editor element is drawn.</summary>
	public enum EmbeddableElementDisplayStyle { Default = 0, Standard = 1, Office2000 = 2, OfficeXP = 3 }

	/// <summary>The part of an editor element an appearance is resolved for.</summary>
	public enum EmbeddableEditorArea { Default = 0, ElementArea = 1, ClientArea = 2, Text = 3, SelectedText = 4, Button = 5, Item = 6 }

	/// <summary>Raised when the mouse is pressed on an embedded editor element.</summary>
	public delegate void EmbeddableMouseDownEventHandler(object sender, EmbeddableMouseDownEventArgs e);
}

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>When the buttons of an editor are shown.</summary>
	public enum ButtonDisplayStyle { Always = 0, MouseHover = 1, OnMouseEnter = 2, Never = 3 }

	/// <summary>Which side of an editor its drop-down button is on.</summary>
	public enum ButtonAlignment { Default = 0, Left = 1, Right = 2 }

	/// <summary>Where a drop-down list opens.</summary>
	public enum DropDownListAlignment { Default = 0, Left = 1, Right = 2 }

	/// <summary>Whether the text of a drop-down editor can be typed in.</summary>
	public enum DropDownStyle { Default = 0, DropDown = 1, DropDownList = 2 }

	/// <summary>How a check box is drawn.</summary>
	public enum EditCheckStyle { Default = 0, Check = 1, Image = 2 }

}
