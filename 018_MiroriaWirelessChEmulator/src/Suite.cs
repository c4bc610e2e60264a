/*
 * Represents a group of instruments that are driven together. The units live in a UnitList, and
 * NumUnits and the Unit indexer read through it. Three helper objects for suite emulation, DEE and
 * correlation are returned as they are stored, and DriverSuiteDEE uses NumUnits and the indexer to
 * reach each unit. Every other public method and property throws FeatureAbsentException through
 * NotImplemented, and each is virtual so that a subclass can supply it.
 */
using System;
using Miroria.WirelessChEmulator.Framework;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("Miroria.WirelessChEmulator.ISuiteEvents")]
    public class Suite : _Suite {
        /// <summary>
        /// NumUnits and the indexer read this without a null check, so it must be assigned before
        /// either is used.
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
        protected virtual void raise_OnCoupledParamChange(Object sender, CoupledParamEventArgs e)
        {
            // Does nothing when no handler is attached.
            if (OnCoupledParamChange != null) OnCoupledParamChange(sender, e);
        }
        #endregion OnCoupledParamChange Event

        public virtual void AddUnit()
        {
            NotImplemented("AddUnit");
        }

        public virtual void ClearLastSystem()
        {
            NotImplemented("ClearLastSystem");
        }

        public virtual void ClearUnits()
        {
            NotImplemented("ClearUnits");
        }

        public virtual bool IsInSync
        {
            get { NotImplemented("IsInSync"); return default(bool); }
        }

        public virtual void LoadSuiteConfigFile(string fileName, string instrHandleRoot)
        {
            NotImplemented("LoadSuiteConfigFile");
        }

        public virtual int NumUnits
        {
            // Count is the ListCountExtensions property over UnitList.get_Count(), which reads the
            // inner ArrayList.
            get { return _units.Count; }
        }

        public virtual void RenumberSystem(int startNum)
        {
            NotImplemented("RenumberSystem");
        }

        public virtual void SaveSuiteConfigFile(string fileName, string instrHandleRoot)
        {
            NotImplemented("SaveSuiteConfigFile");
        }

        /// <summary>
        /// Both SaveSuiteConfigFile overloads throw, with or without a schema.
        /// </summary>
        public virtual void SaveSuiteConfigFile(string fileName, string instrHandleRoot, Miroria.WirelessChEmulator.MiroriaSystemSchema sch)
        {
            NotImplemented("SaveSuiteConfigFile");
        }

        public virtual void SetLastSystem(int unitNum)
        {
            NotImplemented("SetLastSystem");
        }

        public virtual void SuiteConnect()
        {
            NotImplemented("SuiteConnect");
        }

        public virtual SuiteConnectionStateType SuiteConnectionState
        {
            get { NotImplemented("SuiteConnectionState"); return default(SuiteConnectionStateType); }
        }

        public virtual DriverSuiteCorrelation SuiteCorrelation
        {
            get { return _corrSuite; }
        }

        public virtual DriverSuiteDEE SuiteDEE
        {
            get { return _deeSuite; }
        }

        public virtual void SuiteDisconnect()
        {
            NotImplemented("SuiteDisconnect");
        }

        public virtual DriverSuiteEmulation SuiteEmulation
        {
            get { return _emulationSuite; }
        }

        public virtual bool Sync()
        {
            // The default return is never reached, because NotImplemented always throws.
            NotImplemented("Sync");
            return default(bool);
        }

        public virtual bool Sync( bool runTest)
        {
            NotImplemented("Sync");
            return default(bool);
        }

        public virtual void Unsync()
        {
            NotImplemented("Unsync");
        }

        /// <summary>
        /// Exposed to COM as Unit. UnitList's indexer casts with as, so a stored entry that is not
        /// an Instrument comes back null, and an index outside the list throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Unit")]
        public virtual Instrument this[int index]
        {
            get { return _units[index]; }
        }
	}
}
