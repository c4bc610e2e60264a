using System.Runtime.InteropServices;
using System.Resources;


internal class ResourceCustomizerHolder
{
	/// <summary>
	/// A single customizer is shared by the whole assembly. LocalizedStrings checks it before
	/// falling back to the resource file.
	/// </summary>
	internal static readonly Infragistics.Shared.ResourceCustomizer Customizer = new Infragistics.Shared.ResourceCustomizer();
}

namespace Infragistics.Win.UltraWinListBar
{
	#region Public Resources static class
	/// <summary>
	/// Provides access to the resource customizer of the assembly.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]

	public sealed class Resources
	{
		#region Constructor
		
		// Private default constructor, since this is a static class
		private Resources()
		{
		}
		#endregion
		
		#region Customizer
		/// <summary>
		/// Returns the applications <see cref="Infragistics.Shared.ResourceCustomizer"/>.
		/// </summary>
		public static Infragistics.Shared.ResourceCustomizer Customizer
		{
			get { return ResourceCustomizerHolder.Customizer; }
		}
		#endregion //Customizer
	}
	#endregion // Public Resources static class
} // namespace Infragistics.Win.UltraWinListBar
