using System;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator
{
    /// <summary>
    /// Events raised while compiling a dynamic environment.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("A2298063-7E89-4749-9640-97422260BB08")]
    public interface IDEEEvents
    {
        /// <summary>
        /// Every event interface starts its DispIds at the same value; each one is dispatched
        /// separately, so the numbers do not collide.
        /// </summary>
        [DispId(1610743808)]
        void OnDEECompileProgressChange(object sender, Miroria.WirelessChEmulator.DriverFunction.DEECompileProgressEventArgs args);
    }//IDEEEvents

    /// <summary>
    /// Events raised by an instrument.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("7685B14F-92F9-4899-A2B3-BC2FA55188C5")]
    public interface IInstrumentEvents
    {
        [DispId(1610743808)]
        void OnCoupledParamChange(object sender, Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs args);

        [DispId(1610743809)]
        void OnAutosetProgressChange(object sender, Miroria.WirelessChEmulator.DriverFunction.AutosetProgressEventArgs args);
    }//IInstrumentEvents

    /// <summary>
    /// Events raised by a suite of instruments.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("42916BEE-F535-40ee-90EA-F40BFA05E6AF")]
    public interface ISuiteEvents
    {
        [DispId(1610743808)]
        void OnCoupledParamChange(object sender, Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs args);
    }//ISuiteEvents
}//namespace Miroria.WirelessChEmulator
