/*
 * Reports the driver version as the version of the assembly that defines the object's runtime
 * type, in the dotted form produced by Version.ToString.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    [ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500DriverIdentity : DriverIdentity, _SR5500DriverIdentity
    {
        public override string DriverVersion
        {
            get
            {
                return Assembly.GetAssembly(this.GetType()).GetName().Version.ToString();
            }
        }
    }
}
