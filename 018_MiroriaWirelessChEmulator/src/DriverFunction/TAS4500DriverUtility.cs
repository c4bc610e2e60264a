/*
 * TAS4500 utility object exposed to COM only through its interface; its ResetToDefault override
 * does nothing.
 */
namespace Miroria.WirelessChEmulator.DriverFunction
{
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    public class TAS4500DriverUtility : DriverUtility, _TAS4500DriverUtility
    {
        public override void ResetToDefault()
        {
        }

        internal TAS4500DriverUtility()
        {
        }
    }
}
