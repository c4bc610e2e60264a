using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator.Framework
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	public interface _ParamElement
	{
	}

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

		/// <summary>
		/// A parameter starts at its default. multiplier and coercedTypeName give the form it is
		/// sent in (e.g. Hz x 10 as System.Int32); without a type the value is sent as it is.
		/// </summary>
		internal ParamElement(RangeCheckType type, object defaultValue, string cmd, object upPtr,
			double multiplier = 1.0, string coercedTypeName = null)
		{
			this.type = type;
			DefaultValue = defaultValue;
			CurrValue = defaultValue;
			Cmd = cmd;
			UpPtr = upPtr;
			Multiplier = multiplier;
			CoercedTypeName = coercedTypeName;
			CoerceVal();
		}

		/// <summary>
		/// Works out CoercedValue from CurrValue: scaled by Multiplier and rounded when a numeric
		/// type is named, else CurrValue itself.
		/// </summary>
		internal void CoerceVal()
		{
			if (CoercedTypeName == null || CurrValue == null || CurrValue is bool || CurrValue is string)
				CoercedValue = CurrValue;
			else
				CoercedValue = System.Convert.ChangeType(System.Math.Round(System.Convert.ToDouble(CurrValue) * Multiplier),
					System.Type.GetType(CoercedTypeName));
		}
	}
}
