using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator.Framework
{
	/// <summary>
	/// Holds the values and state of one driver parameter.
	/// </summary>
	/// 
	[
	 ClassInterface(ClassInterfaceType.None), 
         EditorBrowsable(EditorBrowsableState.Never) 
	]
	public class ParamElement:_ParamElement
	{

		/// <summary>
		/// A new element starts not dirty.
		/// </summary>
		private bool _isDirty=false;

		internal RangeCheckType type;
		internal object CurrValue;
		internal object DefaultValue;
		internal object CoercedValue;
		internal string Cmd;
		internal object  UpPtr;
		/// <summary>
		/// Kept with the element as a double; the shown code does not apply it.
		/// </summary>
		internal double Multiplier;
		internal string CoercedTypeName;

		
		/// <summary>
		/// Marshalled as VARIANT_BOOL for COM clients.
		/// </summary>
		internal bool IsDirty
		{
			[return : MarshalAs(UnmanagedType.VariantBool)]
			get{ return _isDirty; }
			[param : MarshalAs(UnmanagedType.VariantBool)]
			set
			{
				_isDirty = value;
			}
		}
	}
}
