using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    // The correlation between a unit's channels (Rayleigh fading, "unit:corr<k>") and between
    // their AWGN sources ("unit:awgc"); the Rayleigh mode is "unit:rcm".
    public partial class SR5500DriverCorrelation
    {
        internal SR5500 Unit { get { return (SR5500)_upPtr; } }

        /// <summary>
        /// The channel correlation coefficients; each is range-checked before any is stored. In a
        /// synchronised suite with suite-based correlation the unit's element of the suite matrix
        /// follows.
        /// </summary>
        public override double[] CorrelationVec
        {
            set
            {
                for (int i = 0; i < value.Length; i++)
                {
                    try { _rangeChecker.RangeCheck(RangeCheckType.SR5500_CorrelationParam, value[i]); }
                    catch (PropOutOfRangeException) { throw new ArrayElemOutOfRangeException("Correlation coefficient " + i + " out of range", i, _rangeChecker._ranges[RangeCheckType.SR5500_CorrelationParam] as RangeListContainer); }
                }
                for (int i = 0; i < value.Length && i < _CorrParam.Length; i++) _CorrParam[i] = value[i];
                _corrIsValid = true;
                SR5500 unit = Unit;
                if (unit.Comm.IsConnected)
                    for (int i = 0; i < value.Length && i < _CorrParam.Length; i++)
                        unit.EnqueueAndSendCmd("unit:corr" + (i + 1) + " " + value[i].ToString(System.Globalization.CultureInfo.InvariantCulture));
                SR5500Suite suite = unit.UpPtr as SR5500Suite;
                if (suite == null || !suite.IsInSync || value.Length == 0) return;
                SR5500DriverSuiteCorrelation suiteCorr = (SR5500DriverSuiteCorrelation)suite.SuiteCorrelation;
                if (suiteCorr._suiteVsInstrType == SuiteCorrelType.SuiteBased && suiteCorr._corrMatrix != null && suiteCorr._corrMatrix.Length > 0)
                    suiteCorr.setCorrMatrixElem(value[0], unit.UnitNum);
            }
        }

        public override double get_CorrelationParam(int index)
        {
            return _CorrParam[index];
        }

        public override double[] AWGNCorrVec
        {
            set
            {
                ParamElement P = paramDB[RangeCheckType.SR5500_AWGNCorrParam] as ParamElement;
                try { Unit.WriteParam(P, value[0], _rangeChecker); }
                catch (PropOutOfRangeException) { throw new ArrayElemOutOfRangeException("AWGN correlation coefficient 0 out of range", 0, _rangeChecker._ranges[RangeCheckType.SR5500_AWGNCorrParam] as RangeListContainer); }
                _awgnCorrIsValid = true;
            }
        }

        /// <summary>The AWGN correlation coefficient (the unit has one).</summary>
        public override double this[int index]
        {
            get { return (double)Unit.Get(RangeCheckType.SR5500_AWGNCorrParam); }
        }

        public override CorrModeType RayleighCorrMode
        {
            get { return (CorrModeType)Unit.Get(RangeCheckType.SR5500_RayCorrMode); }
            set { Unit.Set(RangeCheckType.SR5500_RayCorrMode, value); }
        }
    }
}
