/*
 * Holds a pair of untyped bounds, a minimum and a maximum, that callers read and replace through
 * virtual properties; the parameterless constructor starts both at boxed integer zero.
 */
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator.Framework
{
	[ClassInterface(ClassInterfaceType.None)]
	public class RangeContainer: _RangeContainer
	{
		object _minVal;
		object _maxVal;
		internal RangeContainer(object min, object max)
		{
			_minVal = min;
			_maxVal = max;	
		}

		internal RangeContainer()
		{
			_minVal=0;
			_maxVal=0;
		}
		public virtual object MinVal
		{
			get {return _minVal;} 
			set {_minVal = value;}
		}
		
		public virtual object MaxVal
		{
			get {return _maxVal;} 
			set {_maxVal = value;}
		}
	}//RangeContainer

}//Miroria.WirelessChEmulator.Framework
