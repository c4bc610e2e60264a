using System;

namespace Infragistics.Win.UltraWinDock.Serialization
{
	/// <summary>
	/// Binds the types of a saved dock layout to the types of this assembly, whatever version of
	/// the assembly the layout was saved with.
	/// </summary>
	public class Binder : Infragistics.Win.Serialization.Binder
	{
		public override Type BindToType( string assemblyName, string typeName )
		{
			// Only requests for this assembly are redirected; others are bound as usual.
			if ( !assemblyName.StartsWith( "Infragistics.Win.UltraWinDock" ) )
				return base.BindToType( assemblyName, typeName );
			return typeof( Binder ).Assembly.GetType( typeName ) ?? base.BindToType( assemblyName, typeName );
		}
	}
}
