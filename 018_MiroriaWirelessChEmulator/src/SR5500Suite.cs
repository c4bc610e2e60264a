/*
 * Manages an ordered list of SR5500 emulator units as one suite, with suite-wide emulation, DEE
 * and correlation objects created once in the constructor and exposed through properties. Adding
 * or clearing units while synchronized first drops synchronization and reports it through the
 * coupled-parameter event, which COM clients can receive through the declared source interface. A
 * pair of internal methods converts the correlation between a per-unit form, where each
 * dual-channel unit holds its own coefficient, and a suite form, where one flat matrix covers
 * every channel pair; the fixed diagonal positions map one form onto the other. Setting
 * _suiteFileModeSwitch makes both conversions leave coefficients untouched.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.DriverFunction;
using SuiteVsInstrType = Miroria.WirelessChEmulator.SuiteCorrelType;

namespace Miroria.WirelessChEmulator
{
    [ComSourceInterfaces("Miroria.WirelessChEmulator.ISuiteEvents")]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500Suite : Suite, _SR5500Suite
    {
        // Positions of the per-unit (C12, C34, C56, C78) elements in the suite correlation matrix.
        private static readonly int[] DiagonalCorrIndices = new int[] { 0, 5, 14, 27 };

        // Events
        public override event CoupledParamChangeHandler OnCoupledParamChange
        {
            // Synchronized locks on this instance, so adding, removing and raising handlers cannot
            // interleave with one another.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._onCoupledParamChange = (CoupledParamChangeHandler) Delegate.Combine(this._onCoupledParamChange, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._onCoupledParamChange = (CoupledParamChangeHandler) Delegate.Remove(this._onCoupledParamChange, value);
            }
        }

        [MethodImpl(MethodImplOptions.Synchronized)]
        protected override void raise_OnCoupledParamChange(object sender, CoupledParamEventArgs args)
        {
            // With no subscribers the delegate is null and raising does nothing.
            if (this._onCoupledParamChange != null)
            {
                this._onCoupledParamChange(sender, args);
            }
        }

        internal void Fire_OnCoupledParamChange(object sender, CoupledParamEventArgs args)
        {
            this.raise_OnCoupledParamChange(sender, args);
        }

        // Methods
        public SR5500Suite()
        {
            this._onCoupledParamChange = null;
            this._units = new SR5500UnitList();
            // The base class keeps its own reference to the unit list; pointing it at the same
            // list lets base members and this class see the same units.
            base._units = this._units;
            this._suiteInSync = false;
            this._emulationSuite = new SR5500DriverSuiteEmulation(this);
            this._deeSuite = new SR5500DriverSuiteDEE(this);
            this._corrSuite = new SR5500DriverSuiteCorrelation(this);
            this._suiteCall = false;
            this._runSyncTest = true;
            this._suiteFileModeSwitch = false;
            this._suiteFileLoading = false;
        }

        public override void AddUnit()
        {
            // Any change to the unit structure ends synchronization, so the suite is
            // unsynchronized first and subscribers are sent false as the new sync state.
            if (this._suiteInSync)
            {
                this.UnSync();
                bool syncState = false;
                this.Fire_OnCoupledParamChange(this, new CoupledParamEventArgs("Synchronization was lost due to call to AddUnit().  The suite must be resynchronized when the unit structure changes.", "Suite Synchronization", syncState, -1, -1, -1));
            }
            SR5500 instrument = new SR5500();
            // UnitNum is the count before adding, so it equals the zero-based position the unit
            // takes in the list.
            instrument.UnitNum = this._units.Count;
            instrument.UpPtr = this;
            // The default IP address follows the position: the first three units each get their
            // own address, while the fourth and every later unit share one.
            switch (this._units.Count)
            {
                case 0:
                    instrument._comm.IPAddress = "192.168.0.7";
                    break;
                case 1:
                    instrument._comm.IPAddress = "192.168.0.8";
                    break;
                case 2:
                    instrument._comm.IPAddress = "192.168.0.9";
                    break;
                default:
                    instrument._comm.IPAddress = "192.168.0.10";
                    break;
            }
            this._units.Add(instrument);
        }

        public override void ClearUnits()
        {
            // Same sync handling as AddUnit before the list is emptied.
            if (this._suiteInSync)
            {
                this.UnSync();
                bool syncState = false;
                this.Fire_OnCoupledParamChange(this, new CoupledParamEventArgs("Synchronization was lost due to call to ClearUnits().  The suite must be resynchronized when the unit structure changes.", "Suite Synchronization", syncState, -1, -1, -1));
            }
            this._units.Clear();
        }

        public override DriverSuiteCorrelation SuiteCorrelation
        {
            get => 
                this._corrSuite;
        }

        public override DriverSuiteDEE SuiteDEE
        {
            get => 
                this._deeSuite;
        }

        public override DriverSuiteEmulation SuiteEmulation
        {
            get => 
                this._emulationSuite;
        }

        /// <summary>
        /// Both sync transitions do the same thing: recheck whether the suite correlation is valid
        /// for the new state.
        /// </summary>
        private void syncToUnsync()
        {
            (this._corrSuite as SR5500DriverSuiteCorrelation).calcIsSuiteCorrValid();
        }


        private void unsyncToSync()
        {
            (this._corrSuite as SR5500DriverSuiteCorrelation).calcIsSuiteCorrValid();
        }

        private void UnSync()
        {
            // Only connected units have SyncState cleared; disconnected units keep theirs, while
            // the suite flag is cleared in every case.
            int count = this._units.Count;
            for (int index = 0; index < count; index++)
            {
                if (this._units[index]._comm._isConnected)
                {
                    (this._units[index] as SR5500).SyncState = false;
                }
            }
            this._suiteInSync = false;
            this.syncToUnsync();
        }

        /// <summary>
        /// Compares each active unit's connection state with the first active unit's. Example:
        /// active units connected, connected, disconnected returns Mixed at the third; inactive
        /// units are ignored, and with none active the result is NoActiveUnits.
        /// </summary>
        private SuiteConnectionStateType suiteConnectionState()
        {
            bool connected = false;
            bool firstActiveFound = false;
            bool noActiveUnits = true;
            int count = this._units.Count;
            for (int index = 0; index < count; index++)
            {
                if (this._units[index].IsActiveInSuite)
                {
                    if (firstActiveFound)
                    {
                        if (this._units[index]._comm._isConnected != connected)
                        {
                            return SuiteConnectionStateType.Mixed;
                        }
                    }
                    else
                    {
                        connected = this._units[index]._comm._isConnected;
                        firstActiveFound = true;
                    }
                    noActiveUnits = false;
                }
            }
            if (noActiveUnits)
            {
                return SuiteConnectionStateType.NoActiveUnits;
            }
            return connected ? SuiteConnectionStateType.AllConnected : SuiteConnectionStateType.AllDisconnected;
        }

        private MiroriaSystemSchema addSuiteInfoToSchema(MiroriaSystemSchema sch, string instrHandleRoot)
        {
            // Every child row is attached to row 0 of its parent table, which is the row just
            // added only when that table started empty.
            sch.Suite.AddSuiteRow(instrHandleRoot, sch.MiroriaSystem[0]);
            if (this.IsInSync)
            {
                sch.SuiteSettings.AddSuiteSettingsRow(true, this.SuiteCorrelation.CorrMode.ToString(), sch.Suite[0]);
                sch.CorrMatrix.AddCorrMatrixRow(sch.SuiteSettings[0]);
                SR5500DriverSuiteCorrelation suiteCorrelation = this.SuiteCorrelation as SR5500DriverSuiteCorrelation;
                // Coefficients are written only for a suite-based correlation with a non-null
                // matrix; otherwise the matrix row is left without coefficients.
                if (suiteCorrelation._suiteVsInstrType == SuiteVsInstrType.SuiteBased)
                {
                    double[] corrMatrix = suiteCorrelation._corrMatrix;
                    if (corrMatrix != null)
                    {
                        for (int index = 0; index < corrMatrix.Length; index++)
                        {
                            sch.CorrMatrixCoeff.AddCorrMatrixCoeffRow(corrMatrix[index], sch.CorrMatrix[0]);
                        }
                    }
                }
            }
            else
            {
                // Out of sync, the settings row stores false and the matrix row gets no
                // coefficients.
                sch.SuiteSettings.AddSuiteSettingsRow(false, this.SuiteCorrelation.CorrMode.ToString(), sch.Suite[0]);
                sch.CorrMatrix.AddCorrMatrixRow(sch.SuiteSettings[0]);
            }
            return sch;
        }

        /// <summary>
        /// Turns the suite matrix back into per-unit coefficients for at most the first four units.
        /// Each active unit's correlation range is reset to 0..1 first; then, unless a file mode
        /// switch is in progress, each unit's vector is rebuilt from the suite matrix.
        /// </summary>
        internal void suiteBasedToInstrumentBased()
        {
            int count = this._units.Count;
            double[] corrVec = new double[1];

            for (int index = 0; index < DiagonalCorrIndices.Length; index++)
            {
                if (count > index && this._units[index].IsActiveInSuite)
                {
                    SR5500 unit = this._units[index] as SR5500;
                    SR5500DriverCorrelation correlation = unit._correlation as SR5500DriverCorrelation;
                    correlation.changeCorrRange(new RangeContainer(0d, 1d));
                }
            }

            // During a file mode switch only the ranges change; no coefficients are written or
            // reported.
            if (this._suiteFileModeSwitch)
            {
                return;
            }

            for (int index = 0; index < DiagonalCorrIndices.Length; index++)
            {
                if (count > index && this._units[index].IsActiveInSuite)
                {
                    SR5500DriverCorrelation correlation = this._units[index]._correlation as SR5500DriverCorrelation;
                    // A single-channel unit has no channel pair, so it gets 0; a dual-channel unit
                    // takes its own diagonal element, e.g. the unit at position 1 takes element 5
                    // (C34). Units with other channel counts keep their vector.
                    if (this._units[index].NumChannels == 1)
                    {
                        corrVec[0] = 0d;
                        correlation.CorrelationVec = corrVec;
                    }
                    else if (this._units[index].NumChannels == 2)
                    {
                        corrVec[0] = (this._corrSuite as SR5500DriverSuiteCorrelation)._corrMatrix[DiagonalCorrIndices[index]];
                        correlation.CorrelationVec = corrVec;
                    }
                }
            }

            // Requires at least one unit; the first unit's channel count decides whether
            // off-diagonal coefficients are checked.
            SR5500 firstUnit = this._units[0] as SR5500;
            if (firstUnit._channels.Count == 2)
            {
                bool nonZeroFound = false;
                SR5500DriverSuiteCorrelation suiteCorrelation = this._corrSuite as SR5500DriverSuiteCorrelation;
                for (int element = 0; element < suiteCorrelation.NumCorrElements - 1; element++)
                {
                    // Diagonal elements become the per-unit coefficients, so they are skipped.
                    if (Array.IndexOf(DiagonalCorrIndices, element) >= 0)
                    {
                        continue;
                    }
                    if (suiteCorrelation._corrMatrix[element] != 0d)
                    {
                        nonZeroFound = true;
                        break;
                    }
                }
                if (nonZeroFound)
                {
                    string message = "All correlation matrix elements except C12, C34, C56 and/or C78 have been set to zero ";
                    message = message + " due to change in the correlation type.";
                    // Subscribers receive a copy of the suite matrix rather than the live array.
                    this.Fire_OnCoupledParamChange(this, new CoupledParamEventArgs(message, "Suite Correlation Matrix", suiteCorrelation.copyCorrMatrix(), -1, -1, -1));
                }
            }
        }

        /// <summary>
        /// Builds a suite matrix from the per-unit coefficients and assigns it through the
        /// CorrMatrix property. A file mode switch returns before anything is built.
        /// </summary>
        internal void instrumentBasedToSuiteBased()
        {
            if (this._suiteFileModeSwitch)
            {
                return;
            }

            int count = this._units.Count;
            SR5500 firstUnit = this._units[0] as SR5500;
            int channelCount = firstUnit._channels.Count;
            // Counting starts at 1 for unit 0 and adds each later unit flagged active.
            int activeUnits = 1;
            for (int index = 1; index < count; index++)
            {
                if (this._units[index].IsActiveInSuite)
                {
                    activeUnits++;
                }
            }

            double[] corrMatrix;
            if (channelCount == 1)
            {
                if (activeUnits < 2 || activeUnits > 4)
                {
                    throw new MiroriaException("SR5500Suite::instrumentBasedToSuiteBased(): All units single channel mode.  Greater than 4 units (or less than 2 units) not supported.  Number of units was " + count);
                }
                // Single-channel units need one coefficient per unit pair, n(n-1)/2: 3 active
                // units give 3 elements, 4 give 6.
                corrMatrix = new double[activeUnits * (activeUnits - 1) / 2];
            }
            else
            {
                double[] unitCorr = new double[4];
                for (int index = 0; index < count; index++)
                {
                    if (this._units[index].IsActiveInSuite)
                    {
                        // The unit's first correlation parameter is kept by list position for
                        // placement on the diagonal.
                        unitCorr[index] = this._units[index]._correlation._CorrParam[0];
                    }
                }
                if (activeUnits < 1 || activeUnits > 4)
                {
                    throw new MiroriaException("SR5500Suite::unsyncToSync(): All units dual channel mode.  greater than 4 units not supported.");
                }
                // n dual-channel units have 2n channels and n(2n-1) channel pairs: n = 1, 2, 3, 4
                // gives 1, 6, 15 and 28 elements, and diagonal positions 0, 5, 14 and 27 each fall
                // inside the matching size.
                corrMatrix = new double[activeUnits * (2 * activeUnits - 1)];
                for (int index = 0; index < activeUnits; index++)
                {
                    // Only the per-unit positions get values; every cross-unit coefficient starts
                    // at zero.
                    corrMatrix[DiagonalCorrIndices[index]] = unitCorr[index];
                }
            }

            SR5500DriverSuiteCorrelation suiteCorrelation = this._corrSuite as SR5500DriverSuiteCorrelation;
            suiteCorrelation.CorrMatrix = corrMatrix;
        }

        // Properties
        public override int NumUnits
        {
            get => 
                this._units.Count;
        }

        public override bool IsInSync
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get => 
                this._suiteInSync;
        }

        // Fields
        private CoupledParamChangeHandler _onCoupledParamChange;
        internal SR5500UnitList _units;
        /// <summary>
        /// Read by IsInSync and cleared by UnSync; AddUnit and ClearUnits test it before changing
        /// the list.
        /// </summary>
        internal bool _suiteInSync;
        internal bool _suiteCall;
        internal bool _runSyncTest;
        /// <summary>
        /// While true, both correlation conversions skip building or rewriting coefficients.
        /// </summary>
        internal bool _suiteFileModeSwitch;
        internal bool _suiteFileLoading;

        /// <summary>
        /// Gives the suite correlation matrix the size the active units call for, keeping the
        /// coefficients that still fit, and checks it again.
        /// </summary>
        internal void resizeCorrMatrixKludge()
        {
            SR5500DriverSuiteCorrelation corr = this._corrSuite as SR5500DriverSuiteCorrelation;
            int n = corr.NumCorrElements;
            // Example: a 6-element matrix for two dual units resized to 15 keeps its first 6
            // values and zero-fills the rest; shrinking keeps the leading elements, and a null
            // matrix becomes all zeros.
            if (corr._corrMatrix == null || corr._corrMatrix.Length != n)
            {
                double[] m = new double[n];
                if (corr._corrMatrix != null) Array.Copy(corr._corrMatrix, m, Math.Min(n, corr._corrMatrix.Length));
                corr._corrMatrix = m;
            }
            // Validity is rechecked after every call, whether or not the size changed.
            corr.calcIsSuiteCorrValid();
        }
	}
}
