using System;
using Miroria.WirelessChEmulator.Framework;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    /// <summary>
    /// ComSourceInterfaces exposes the events of ISuiteEvents to COM event sinks.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("Miroria.WirelessChEmulator.ISuiteEvents")]
    public class Suite : _Suite {
        /// <summary>
        /// Units that make up this suite.
        /// </summary>
        internal UnitList _units;

        internal DriverSuiteEmulation _emulationSuite;
        internal DriverSuiteDEE _deeSuite;
        internal DriverSuiteCorrelation _corrSuite;     
        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        #region OnCoupledParamChange Event
        public virtual event Miroria.WirelessChEmulator.CoupledParamChangeHandler OnCoupledParamChange;
        protected virtual void raise_OnCoupledParamChange(Object i1, CoupledParamEventArgs i2)
        {
            // A null check is needed because an event with no subscribers is null.
            if (OnCoupledParamChange != null) OnCoupledParamChange(i1, i2);
        }
        #endregion OnCoupledParamChange Event
    }
}
