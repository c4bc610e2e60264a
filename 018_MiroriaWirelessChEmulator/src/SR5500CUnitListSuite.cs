using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator
{
	#region DRIVERSUITE EMULATION BASECLASS
	/// <summary>
	/// Emulation functions at suite level for the SR5500.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500DriverSuiteEmulation : DriverSuiteEmulation, _SR5500DriverSuiteEmulation
	{
		/// <summary>
		/// Only passes the owner to the base class; this adds nothing of its own at suite level.
		/// </summary>
		internal SR5500DriverSuiteEmulation(Object upPtr) :base(upPtr) { }
	}
	#endregion
	#region DRIVERSUITE DEE BASECLASS
	/// <summary>
	/// DEE functions at suite level for the SR5500.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
    public class SR5500DriverSuiteDEE : DriverSuiteDEE, _SR5500DriverSuiteDEE
	{
		/// <summary>
		/// Only passes the owner to the base class.
		/// </summary>
		internal SR5500DriverSuiteDEE(Object upPtr):base(upPtr){}
	}
	#endregion
}
