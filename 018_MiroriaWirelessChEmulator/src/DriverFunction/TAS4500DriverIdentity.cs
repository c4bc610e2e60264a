/*
 * Identity object for the TAS4500 driver, exposed to COM only through its interface; its version
 * string is read from the assembly that holds the object's runtime type.
 */
namespace Miroria.WirelessChEmulator.DriverFunction
{
    using System;
    using System.Runtime.InteropServices;
    using System.Reflection;

        [ClassInterface(ClassInterfaceType.None)]
        public class TAS4500DriverIdentity : DriverIdentity, _TAS4500DriverIdentity
        {
			public override string DriverVersion
			{
				get
				{
					return System.Reflection.Assembly.GetAssembly(this.GetType()).GetName().Version.ToString();
				}
			}
    
            internal TAS4500DriverIdentity()
            {
            }
        }
}
