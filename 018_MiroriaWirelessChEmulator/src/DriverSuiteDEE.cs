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

        public virtual void SetSuiteDEEPlayMode(DEEPlayModeType playMode)
        {
            NotImplemented("SetSuiteDEEPlayMode");
        }

        public virtual SuiteDEEEnabledStateType SuiteDEEEnableState
        {
            get { NotImplemented("SuiteDEEEnableState"); return default(SuiteDEEEnabledStateType); }
        }

        public virtual SuiteDEEPlayModeType SuiteDEEPlayMode
        {
            get { NotImplemented("SuiteDEEPlayMode"); return default(SuiteDEEPlayModeType); }
        }

        public virtual void SuiteDisableDEE()
        {
            NotImplemented("SuiteDisableDEE");
        }

        public virtual void SuiteEnableDEE()
        {
            NotImplemented("SuiteEnableDEE");
        }
	}
}
