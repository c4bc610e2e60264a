/*
 * Holds the SR5500's correlation state: two validity flags that the public properties report, a
 * reset that zeroes the eight entries of _CorrParam and returns the AWGN correlation value and the
 * Rayleigh correlation mode to their defaults, and a method that replaces the accepted range of
 * the correlation parameter. Both the reset and the range change work through entries of paramDB
 * and RangeChecker that are keyed by RangeCheckType.
 */
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    [ClassInterface(ClassInterfaceType.AutoDispatch)]
    public partial class SR5500DriverCorrelation : DriverCorrelation, _SR5500DriverCorrelation
    {
        #region Public Methods
        /// <summary>
        /// Relies on paramDB holding both keys; a missing entry leaves P null, and the assignment
        /// to CurrValue then throws NullReferenceException.
        /// </summary>
        internal void ResetToDefault()
        {
            int i;
            ParamElement P = null;
            CorrModeType corrMode;

            RangeCheckType RCT;

            for (i = 0; i < 8; i++)
            {
                _CorrParam[i] = 0;
            }

            RCT = RangeCheckType.SR5500_AWGNCorrParam;
            P = paramDB[RCT] as ParamElement;
            double val = 0.0;
            P.CurrValue = val;

            RCT = RangeCheckType.SR5500_RayCorrMode;
            P = paramDB[RCT] as ParamElement;
            corrMode = CorrModeType.Envelope;
            P.CurrValue = corrMode;
        }
        #endregion Public Methods

        #region Private/Internal Methods
        internal object UpPtr
        {
            get
            {
                // The as cast gives null when the owner is not an SR5500, so a caller gets null
                // rather than an exception.
                return _upPtr as SR5500;
            }
        }
        /// <summary>
        /// Changing the correlation range if required on iteration
        /// </summary>
        internal void changeCorrRange(RangeContainer newRng)
        {
            RangeListContainer RContainer = null;
            RangeCheckType RCT;
            double newMax, newMin;
            newMax = (double)newRng.MaxVal;
            newMin = (double)newRng.MinVal;
            // Replaces the stored range list rather than extending it: after a newRng of -1 to 1,
            // the correlation parameter accepts only that one interval.
            RContainer = new RangeListContainer();
            RContainer.Add(newMin, newMax);
            RCT = RangeCheckType.SR5500_CorrelationParam;
            this.RangeChecker.RangeArray[RCT] = RContainer;
        }

        #endregion Private/Internal Methods

        #region Private/Internal Members
        internal bool _corrIsValid;
        internal bool _awgnCorrIsValid;
        #endregion Private/Internal Members

        #region Public Properties
        public override bool IsCorrelationValid
        {
            // VariantBool marshals the result to COM clients as a VARIANT_BOOL, where true is -1.
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return this._corrIsValid;
            }
        }
        public override bool IsAWGNCorrValid
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return this._awgnCorrIsValid;
            }
        }
        #endregion Public Properties
    }
}
