/*
 * Specializes the interferer for the SR5500. A query is built from Channel.Prefix, then "int:",
 * then the parameter's command and a question mark. Replies are parsed by SR5500Params.Parse, and
 * carrier-to-interference range updates pass unchanged to Update_CtoI_Range2.
 */
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    [ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500DriverInterferer : DriverInterferer, _SR5500DriverInterferer
    {
        internal override string CreateRcvCmd(ParamElement P)
        {
            return Channel.Prefix + "int:" + P.Cmd + "?";
        }

        internal override object ConvertCmdRcvd(ParamElement P, string str)
        {
            return SR5500Params.Parse(P, str);
        }

        /// <summary>
        /// U1 marshals the flag to COM callers as a single byte.
        /// </summary>
        internal override void Update_CtoI_Range(double bwi, double rbw, double chPout,
            object upptr, int chnum, [MarshalAs(UnmanagedType.U1)] bool enable_coupledParamMsg)
        {
            Update_CtoI_Range2(bwi, rbw, chPout, upptr, chnum, enable_coupledParamMsg);
        }
    }
}
