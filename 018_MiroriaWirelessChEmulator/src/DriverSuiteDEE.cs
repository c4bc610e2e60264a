using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None)]
    public class DriverSuiteDEE : _DriverSuiteDEE {
        internal object _upPtr;

        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        /// <summary>
        /// The owner is stored as given, including null.
        /// </summary>
        internal DriverSuiteDEE(object upPtr)
        {
            _upPtr = upPtr;
        }
    }
}
