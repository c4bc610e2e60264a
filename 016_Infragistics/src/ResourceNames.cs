/// <summary>
/// Holds one constant string that gives a resource base name.
/// </summary>
internal class ResourceNames
{
	public const string BaseResourceName = "Infragistics.Win.UltraWinStatusBar.strings";
}
