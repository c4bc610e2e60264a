using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None)]
    public class DriverSuiteCorrelation : _DriverSuiteCorrelation {
        internal object _upPtr;

        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        /// <summary>
        /// The owner is stored without any type check.
        /// </summary>
        internal DriverSuiteCorrelation(object upPtr)
        {
            _upPtr = upPtr;
        }
    }
}
