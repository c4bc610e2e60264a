/*
 * Stands for suite-wide emulation control, yet its state getter and its play, pause and stop
 * methods each throw FeatureAbsentException through NotImplemented. They are virtual so a subclass
 * can override them, and _upPtr keeps the owner given to the constructor.
 */
using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None)]
    public class DriverSuiteEmulation : _DriverSuiteEmulation {
        internal object _upPtr;

        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        internal DriverSuiteEmulation(object upPtr)
        {
            _upPtr = upPtr;
        }

        public virtual SuiteEmulationStateType SuiteEmulationState
        {
            get { NotImplemented("SuiteEmulationState"); return default(SuiteEmulationStateType); }
        }

        public virtual void SuitePause()
        {
            NotImplemented("SuitePause");
        }

        public virtual void SuitePlay()
        {
            NotImplemented("SuitePlay");
        }

        public virtual void SuiteStop()
        {
            NotImplemented("SuiteStop");
        }
	}
}
