/*
 * Gives the SR5500 its operation settings, starting with caching and range checking on and with
 * simulation, driver tracing and communication monitoring off. The cache flag is the one member
 * overridden here, as a getter hidden from editor completion.
 */
using System.ComponentModel;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    [ClassInterface(ClassInterfaceType.None)]
    public class SR5500DriverOperation : DriverOperation, _SR5500DriverOperation
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        public override bool IsCacheEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return this._isCacheEnabled;
            }
        }

        public SR5500DriverOperation() 
        { 
            this._isCacheEnabled = true;
            this._isSimulationEnabled = false;
            this._isRangeCheckEnabled = true;
            this._isDriverTraceEnabled = false;
            this._isMonitorCommEnabled = false;
        }
    }
}
