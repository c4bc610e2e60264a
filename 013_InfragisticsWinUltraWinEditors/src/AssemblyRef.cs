/// <summary>
/// Holds the base resource name used to look up this assembly's localized strings.
/// </summary>
internal class AssemblyRef
{
	public const string BaseResourceName = "Infragistics.Win.UltraWinEditors.strings";
}
