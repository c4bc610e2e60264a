/*
 * Operation settings for the TAS4500 driver, exposed to COM only through its interface; the
 * constructor fixes the starting flags, and two getters return the cache and trace flags as COM
 * VARIANT_BOOL values.
 */
namespace Miroria.WirelessChEmulator.DriverFunction
{
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator;
    using Miroria.WirelessChEmulator.Framework;

    [ClassInterface(ClassInterfaceType.None)]
    public class TAS4500DriverOperation : DriverOperation, _TAS4500DriverOperation
    {
        public override bool IsCacheEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return _isCacheEnabled;
            }
        }

        /// <summary>
        /// Only the getter is overridden, so assignments such as the viewer's go to the base class
        /// setter.
        /// </summary>
        public override bool IsDriverTraceEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return _isDriverTraceEnabled;
            }
        }

        /// <summary>
        /// Starting state: caching and range checking on; simulation, driver trace and
        /// communication monitoring off.
        /// </summary>
        internal TAS4500DriverOperation()
        {
            _isCacheEnabled = true;
            _isSimulationEnabled = false;
            _isRangeCheckEnabled = true;
            _isDriverTraceEnabled = false;
            _isMonitorCommEnabled = false;
        }
    }
}
