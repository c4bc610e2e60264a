/// <summary>
/// Holds the string resource base name as a constant; instances hold no state.
/// </summary>
internal class StringResources
{
	public const string BaseName = "Infragistics.Win.UltraWinListBar.strings";

	public StringResources()
	{
	}
}
