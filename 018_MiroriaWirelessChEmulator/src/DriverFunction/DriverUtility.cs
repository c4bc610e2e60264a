using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.RealTime;
using Miroria.WirelessChEmulator.Errors;


namespace Miroria.WirelessChEmulator.DriverFunction
{
	/// <summary>
	/// Class DriverUtility
	/// Describes the IDriverUtility interface
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverUtility : _DriverUtility
	{
		/// <summary>
		/// This defaults to false, so the driver starts enabled.
		/// </summary>
		internal bool _disableDriver = false;	// true to disable the driver
		internal object UpPtr;			// unmanaged pointer this class wraps

		/// <summary>
		/// Every call throws FeatureAbsentException, so it never returns normally.
		/// </summary>
		internal void NotImplemented(string s)
		{
			throw new FeatureAbsentException(s);
		}

		// Constructor
		internal DriverUtility()
		{
			
		}

        public virtual void ResetToDefault()
        {
            NotImplemented("ResetToDefault");
        }
	}
}
