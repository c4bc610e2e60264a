using System;
using Inf = Infragistics.Win.UltraWinListBar;

namespace Infragistics.Win.UltraWinListBar.Serialization
{
	/// <summary>
	/// A custom SerializationBinder used to ensure that an UltraListBar
	/// stored in prior versions properly resolve in future mergers.
	/// </summary>
	public class Binder : Infragistics.Win.Serialization.Binder
	{
		/// <summary>
		/// Allows the binder to return a different type than the Formatter is
		/// expecting when serializing or deserializing an object. The binder can
		/// be used to implement version to version deserializing or to implement
		/// custom serialization.
		/// </summary>
		/// <param name="assemblyName">The assembly the type was loaded from.</param>
		/// <param name="typeName">The name of the type.</param>
		/// <returns>A type greater than or equal to the type requested.</returns>
		public override System.Type BindToType(string assemblyName, string typeName)
		{
			// only process requests that refer to our assembly
			if (assemblyName != "Infragistics.Win.UltraWinListBar")
				return base.BindToType(assemblyName, typeName);

			// Stays null unless the lookup below finds the type in the resolved assembly.
			Type t = null;

			// Redirects a request for the bare assembly name to the full name of the loaded
			// assembly, so streams saved by older builds bind to the current types.
			try
			{
				// try to get the qualified name of the assembly for the
				// assembly in which the requested type resides
				assemblyName = typeof(Inf.UltraListBar).Assembly.FullName;
			}
			catch
			{
				// if the above chokes and throws an exception, append
				// the canonical identifier to the requested assembly.
				// this will only handle version to version deserialization,
				// not custom serialization.
				assemblyName = assemblyName + ".v2";
			}

			// request the maching assembly
			t = Type.GetType(string.Format(
				"{0}, {1}",
				typeName,
				assemblyName
				));

			// Type.GetType returns null instead of throwing when the qualified name does not
			// resolve, so this check is what triggers the base fallback.
			if (t == null)
			{
				// couldn't match - default to base implementation
				return base.BindToType(assemblyName, typeName);
			}

			return t;
		}
	}
}
