/*
 * Supplies the SR5500 utility object, whose ResetToDefault override returns at once without
 * changing any state.
 */
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    [ClassInterface(ClassInterfaceType.None)]
    public class SR5500DriverUtility : DriverUtility, _SR5500DriverUtility
    {
        public override void ResetToDefault()
        {
        }
    }
}
