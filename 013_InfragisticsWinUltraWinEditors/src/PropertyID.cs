namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// Identifies the property of an editor control that a change notification is about.
	/// </summary>
	public enum PropertyID
	{
		AcceptsReturn, AcceptsTab, Appearance, BorderStyle, ButtonStyle, Buttons, DropDownButtonAlignment,
		DropDownButtonDisplayStyle, DropDownStyle, ImageTransparentColor, MaxValue, MinValue, Multiline,
		PasswordChar, Scrollbars, SelectedText, SelectionLength, SelectionStart, ShowCustomButtons,
		ShowMemoryButtons, Text, Value, WordWrap
	}

	/// <summary>
	/// Identifies the property of an <see cref="UltraCheckEditor"/> that a change notification is about.
	/// </summary>
	public enum CheckEditorPropertyIds
	{
		Appearance
	}
}
