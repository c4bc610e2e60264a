namespace Infragistics.Shared
{
	using System.Resources;

	/// <summary>
	/// Looks up this assembly's localized strings (captions and exception texts) in its embedded
	/// strings resource, named by <see cref="AssemblyRef.BaseResourceName"/>.
	/// </summary>
	internal sealed class SR
	{
		private static readonly ResourceManager resources =
			new ResourceManager( AssemblyRef.BaseResourceName, typeof( SR ).Assembly );

		/// <summary>
		/// Returns the string resource with the specified name.
		/// </summary>
		/// <param name="name">The name of the string resource.</param>
		/// <returns>The localized string.</returns>
		public static string GetString( string name )
		{
			return SR.resources.GetString( name );
		}
	}
}
