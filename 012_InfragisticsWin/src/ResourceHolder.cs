/// <summary>
/// Holds the resource customizer shared by the resource lookups of this assembly.
/// </summary>
internal class ResourceHolder
{
	/// <summary>
	/// One customizer for the whole assembly; string lookups that allow customization consult it
	/// before the embedded resources.
	/// </summary>
	internal static readonly Infragistics.Shared.ResourceCustomizer SharedCustomizer = new Infragistics.Shared.ResourceCustomizer();

	public ResourceHolder()
	{
	}
}
