/// <summary>
/// Holds the resource customizer shared by the assembly's resources.
/// </summary>
internal class ResourceCustomizerHolder
{
	/// <summary>
	/// A single instance serves the whole assembly. StringResources consults it first, and
	/// Resources.Customizer exposes the same object.
	/// </summary>
	internal static readonly Infragistics.Shared.ResourceCustomizer SharedCustomizer = new Infragistics.Shared.ResourceCustomizer();
}
