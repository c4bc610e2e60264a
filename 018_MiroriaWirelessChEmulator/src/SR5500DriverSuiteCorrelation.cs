/*
 * Keeps an SR5500 suite's correlation settings: a flat coefficient array, the Envelope or other
 * mode, and the suite-based or instrument-based type, and counts how many coefficients the current
 * unit and channel layout allows. Changing the mode or an instrument-level coefficient leads to
 * calcIsSuiteCorrValid, which checks that count and IsRealizable and then calls sendTaps. For
 * range work, solve_rv builds a symmetric unit-diagonal matrix from p, inverts it into ii through
 * MatLud, MatLub and MatInv, fits a quadratic to three violation samples, and writes its roots to
 * pij1 and pij2. determine_range and adjust_range then step those bounds inward, so solve_rv must
 * run first to set N and ii.
 */
using System;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator
{
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	/// <summary>
	/// Summary description for SR5500DriverSuiteCorrelation.
	/// </summary>
    public partial class SR5500DriverSuiteCorrelation : DriverSuiteCorrelation, _SR5500DriverSuiteCorrelation
    {
        /// <summary>
        /// p is sized 7 by 8 and aa and ii 8 by 8, enough for solve_rv's largest 7 by 7 case. The
        /// arrays a through k have lengths 2 to 8, matching the elements
        /// build_single_layer_coefficients reads from each. Validity starts false until
        /// calcIsSuiteCorrValid runs.
        /// </summary>
        internal SR5500DriverSuiteCorrelation(object upPtr) : base(upPtr)
        {
            p = new double[7, 7 + 1];
            aa = new double[7 + 1, 7 + 1];
            ii = new double[7 + 1, 7 + 1];
            a = new double[2];
            b = new double[3];
            c = new double[4];
            f = new double[5];
            g = new double[6];
            h = new double[7];
            k = new double[8];
            // Field initializers run before this body, so NUM_VIO_EVALUATIONS is already 3 here.
            eval = new double[NUM_VIO_EVALUATIONS];

            _compVsEnvMode = SuiteCorrelMode.Envelope;
            _suiteCorrValid = false;
            // pij1 and pij2 start as the full range 0 to 1.
            pij1 = 0;
            pij2 = 1;
            // These three sample points, 0, 0.5 and 1, are the abscissas solve_rv's quadratic-fit
            // formulas assume.
            eval[0] = 0.0;
            eval[1] = 0.5;
            eval[2] = 1.0;

            tmpRng = new RangeContainer[4];
            _suiteVsInstrType = SuiteCorrelType.InstrumentBased;
        }

        private double[,] p;
        private double[,] aa;
        private double[,] ii;
        private int N;
        private int NUM_VIO_EVALUATIONS = 3;
        double[] a = null;
        double[] b = null;
        double[] c = null;
        double[] f = null;
        double[] g = null;
        double[] h = null;
        double[] k = null;
        /// <summary>
        /// pij1 and pij2 are the lower and upper bounds that solve_rv writes and that
        /// determine_range and adjust_range round and narrow. check_entry tests against pij1_lower
        /// and pij2_upper.
        /// </summary>
        double pij1, pij2, pij1_lower, pij2_upper;
        /// <summary>
        /// When true, solve_rv returns false on an unrealizable case instead of throwing.
        /// adjust_range sets it before probing.
        /// </summary>
        bool prerangecheck = false;
        double[] eval = null;
        SuiteCorrelMode _compVsEnvMode;
        RangeContainer[] tmpRng;
        private bool _suiteCorrValid;

        /// <summary>
        /// Works on a copy, so CorrMatrix is assigned a whole new array. Units 0 to 3 map to
        /// indices 0, 5, 14 and 27, which equal j(j-1)/2+i for the channel pairs (0,1), (2,3),
        /// (4,5) and (6,7); for example, (4,5) gives 10+4=14. Any other unitNum leaves the copy
        /// unchanged but still reassigns it.
        /// </summary>
        internal void setCorrMatrixElem(double coeff, int unitNum)
        {
            double[] cMat = null;
            string msg = null;
            SR5500Suite drvr = _upPtr as SR5500Suite;

            cMat = new double[_corrMatrix.Length];
            for(int i = 0; i < _corrMatrix.Length; i++)
                cMat[i] = _corrMatrix[i];
            switch(unitNum)
            {
                case 0:
                    // The comparison is made before the write, so the event fires only when the
                    // value actually changes.
                    if(cMat[0] != coeff)
                        msg = "Correlation Matrix element 0 changed because Channel coefficient C12 changed at the instrument level.";
                    cMat[0] = coeff;
                    break;
                case 1:
                    if(cMat[5] != coeff)
                        msg = "Correlation Matrix element 5 changed because Channel coefficient C34 changed at the instrument level.";
                    cMat[5] = coeff;
                    break;
                case 2:
                    if(cMat[14] != coeff)
                        msg = "Correlation Matrix element 14 changed because Channel coefficient C56 changed at the instrument level.";
                    cMat[14] = coeff;
                    break;
                case 3:
                    if(cMat[27] != coeff)
                        msg = "Correlation Matrix element 27 changed because Channel coefficient C78 changed at the instrument level.";
                    cMat[27] = coeff;
                    break;
            }
            CorrMatrix = cMat;
            if(msg != null)
                drvr.Fire_OnCoupledParamChange(this, new CoupledParamEventArgs(msg, "Suite Correlation Matrix", copyCorrMatrix(), -1, -1, -1));
        }

        public override SuiteCorrelMode CorrMode
        {
            get
            {
                return _compVsEnvMode;
            }
            // Every set, even to the current value, reruns the validity check and sendTaps.
            set
            {
                _compVsEnvMode = value;
                calcIsSuiteCorrValid();
            }
        }


        public override bool IsSuiteCorrValid
        {
            get
            {
                return _suiteCorrValid;
            }
        }


        /// <summary>
        /// Switching between suite-based and instrument-based correlation converts the coefficients
        /// (SR5500Suite.suiteBasedToInstrumentBased and instrumentBasedToSuiteBased).
        /// </summary>
        public override SuiteCorrelType SuiteCorrType
        {
            get
            {
                return _suiteVsInstrType;
            }
            set
            {
                // The cast happens before the equality test, so it runs even when the value is
                // unchanged.
                SR5500Suite suite = (SR5500Suite)_upPtr;
                // The early return keeps the coefficient conversion from being applied twice.
                if (value == _suiteVsInstrType) return;
                _suiteVsInstrType = value;
                // The new type is stored before the resize and conversion, so those calls see it.
                suite.resizeCorrMatrixKludge();
                if (value == SuiteCorrelType.SuiteBased) suite.instrumentBasedToSuiteBased();
                else suite.suiteBasedToInstrumentBased();
            }
        }


        /// <summary>
        /// Flat coefficient array. Validity requires its length to equal NumCorrElements.
        /// </summary>
        internal double[] _corrMatrix;


        internal int numBranches;


        /// <summary>
        /// Replaced with a new 35-element array by build_single_layer_coefficients.
        /// </summary>
        internal double[] taps;


        internal SuiteCorrelType _suiteVsInstrType;


        public override int NumCorrElements
        {
            get
            {
                int j;
                int n = 0, nSrc = 0;
                SR5500Suite drvr = _upPtr as SR5500Suite;
                SR5500 unit = null;

                // Zero is returned when the suite is out of sync, when unit 0 has no channels, or
                // when any active unit's channel count differs from unit 0's.
                if(!drvr._suiteInSync)
                    return n;
                nSrc = drvr._units.Count;
                unit = (SR5500)drvr._units[0];
                if(unit._channels.Count == 0)
                    return n;
                else
                    j = unit._channels.Count;
                // Unit 0 counts even if inactive. Units from 1 on count only when IsActiveInSuite,
                // and only those have their channel counts compared.
                n = 1;
                for(int i = 1; i < nSrc; i++)
                {
                    unit = (SR5500)drvr._units[i];
                    if(unit.IsActiveInSuite)
                    {
                        n++;
                        if(unit._channels.Count != j)
                            return 0;
                    }
                }
                // With one channel per unit, only suite-based correlation has elements, n(n-1)/2
                // unit pairs: 2 gives 1, 3 gives 3, 4 gives 6. Otherwise the result is n(2n-1),
                // the pair count for 2n channels: 1, 6, 15, 28. More than four units gives 0.
                switch(j)
                {
                    case 1:
                        if(_suiteVsInstrType == SuiteCorrelType.InstrumentBased)
                            n = 0;
                        else if(n == 2)
                            n = 1;
                        else if(n == 3)
                            n = 3;
                        else if(n == 4)
                            n = 6;
                        else
                            n = 0;
                        break;
                    default:
                        if(n == 1)
                            n = 1;
                        else if(n == 2)
                            n = 6;
                        else if(n == 3)
                            n = 15;
                        else if(n == 4)
                            n = 28;
                        else
                            n = 0;
                        break;
                }
                return n;
            }
        }

        /// <summary>
        /// In-place LU decomposition with row pivoting by scaled magnitude. On return, a holds
        /// unit-diagonal L below the diagonal and U on and above it, for the row-permuted matrix.
        /// idx records each row swap, and the return value is +1 or -1 for an even or odd number of
        /// swaps.
        /// </summary>
        private static double MatLud(double[,] a, int N, int[] idx)
        {
            double[] vv = null;
            double dum;
            int i;
            int j, k, imax = 0;
            double[] tmp = new double[N];
            tmp.Initialize();

            vv = tmp;
            double d = 1.0;
            double tiny = 1.0e-20;

            // vv[i] is 1 divided by the largest absolute entry in row i, so pivots are compared
            // relative to their row's scale. A row of all zeros throws.
            for(i = 0; i < N; i++)
            {
                double big = 0.0;
                for(j = 0; j < N; j++)
                    if(Math.Abs(a[i, j]) > big)
                        big = Math.Abs(a[i, j]);
                if(big == 0)
                    throw new System.ApplicationException("Singular matrix.");
                vv[i] = (double)(1.0 / big);
            }

            for(j = 0; j < N; j++)
            {
                if(j > 0)
                {
                    for(i = 0; i < j; i++)
                    {
                        double sum = a[i, j];
                        if(i > 0)
                            for(k = 0; k < i; k++)
                                sum -= a[i, k] * a[k, j];
                        a[i, j] = sum;
                    }
                }

                double max = 0.0; 
                for(i = j; i < N; i++)
                {
                    double sum = a[i, j];
                    if(j > 0)
                        for(k = 0; k < j; k++)
                            sum -= a[i, k] * a[k, j];
                    a[i, j] = sum;

                    double dum1 = vv[i] * Math.Abs(sum);
                    // Using >= means ties pick the later row. Because dum1 is never negative, row
                    // j is always a candidate.
                    if(dum1 >= max)
                    {
                        imax = i;
                        max = dum1;
                    }
                }

                if(j != imax)
                {
                    for(k = 0; k < N; k++)
                    {
                        dum = a[imax, k];
                        a[imax, k] = a[j, k];
                        a[j, k] = dum;
                    }
                    d = -(d);
                    // The scale factor moves with the row that was swapped out.
                    vv[imax] = vv[j];
                }

                idx[j] = imax;
                if(j != N - 1)
                {
                    // A zero pivot is replaced by 1e-20 so the division still runs.
                    if(a[j, j] == 0)
                        a[j, j] = tiny;
                    dum = 1.0 / (a[j, j]);
                    for(i = j + 1; i < N; i++)
                        a[i, j] = (a[i, j] * dum);
                }
            }
            if(a[N - 1, N - 1] == 0)
                a[N - 1, N - 1] = tiny;
            return d;
        }

        /// <summary>
        /// Solves A x = b in place, using the factors and idx from MatLud. The forward pass undoes
        /// the row swaps. The local ii marks the first nonzero entry so earlier zero terms are
        /// skipped. The backward pass divides by U's diagonal.
        /// </summary>
        private static void MatLub(double[,] a, int N, int[] idx, double[] b)
        {
            int i, ii = -1, j;
            double sum;
            for(i = 0; i < N; i++)
            {
                int ip = idx[i];
                sum = b[ip];
                b[ip] = b[i];
                if(ii != -1)
                    for(j = ii; j < i; j++)
                        sum -= a[i, j] * b[j];
                else if(sum != 0)
                    ii = i;
                b[i] = sum;
            }
            for(i = N - 1; i >= 0; i--)
            {
                sum = b[i];
                if(i < N - 1)
                    for(j = i + 1; j < N; j++)
                        sum -= a[i, j] * b[j];
                b[i] = sum / a[i, i];
            }
        }

        /// <summary>
        /// Solves against each column of the identity to fill y with the inverse. MatLud overwrites
        /// a with its factors, so the caller must rebuild a before any later inversion.
        /// </summary>
        private static void MatInv(double[,] a, double[,] y, int N)
        {
            int i, j;
            double[] col = null;
            int[] indx = null;

            indx = new int[N];
            indx.Initialize();
            double[] tmp = new double[N];
            tmp.Initialize();
            col = tmp;

            for(i = 0; i < N; i++)
            {
                for(j = 0; j < N; j++)
                    y[i, j] = 0.0;
                y[i, i] = 1.0;
            }

            MatLud(a, N, indx);
            for(j = 0; j < N; j++)
            {
                for(i = 0; i < N; i++)
                    col[i] = y[i, j];
                MatLub(a, N, indx, col);
                for(i = 0; i < N; i++)
                    y[i, j] = col[i];
            }
        }

        /// <summary>
        /// The range test uses the incoming value. Only afterwards is a value above 0.99 written
        /// back as 0.9999; for example, 0.995 is tested as 0.995 and returned as 0.9999.
        /// </summary>
        private bool check_entry(ref double entry)
        {
            bool rc = false;

            if((entry < pij1_lower) || (entry > pij2_upper))
                rc = false;
            else
                rc = true;
            if(entry > 0.99)
                entry = 0.9999;
            return rc;
        }

        /// <summary>
        /// Uses N and ii left by the last solve_rv. vector needs at least N+1 elements because the
        /// violation is stored at vector[N]. Returns false on every path.
        /// </summary>
        private bool determine_range(int p1, int rv_num, double[] vector)
        {
            if(pij1 <= 0.0)
            {
                pij1 = 0.0;
            }
            else if(pij1 >= 0.999)
            {
                pij1 = 1.0;
            }
            else
            {
                pij1 = Math.Ceiling((pij1 * 100.0) + 0.001) / 100.0;
            }
            if(pij2 <= 0.001)
            {
                pij2 = 0.0;
            }
            else if(pij2 >= 1.0)
            {
                pij2 = 1.0;
            }
            else
            {
                pij2 = Math.Floor((pij2 * 100.0) - 0.001) / 100.0;
            }
            // A lower bound that reaches 1 collapses the range to the single value 1.
            if(pij1 >= 1.0)
            {
                pij1 = 1.0;
                pij2 = 1.0;
            }
            if(pij2 >= 1.0)
                pij2 = 1.0;
            /* find valid range */
            if(pij1 < 1.0 && pij2 < 1.0)
            {
                // In Envelope mode the bounds are squared values, so p receives their square root,
                // the inverse of the squaring at the end of solve_rv.
                if(_compVsEnvMode == SuiteCorrelMode.Envelope)
                    p[p1, rv_num] = Math.Sqrt(pij1);
                else
                    p[p1, rv_num] = pij1;
                calc_vector(rv_num, vector);
                // A negative violation at a bound moves that bound one hundredth further inward.
                // This is done once per bound.
                vector[N] = violation(vector, p);
                if(vector[N] < 0)
                    pij1 += .01;
                if(_compVsEnvMode == SuiteCorrelMode.Envelope)
                    p[p1, rv_num] = Math.Sqrt(pij2);
                else
                    p[p1, rv_num] = pij2;
                calc_vector(rv_num, vector);
                vector[N] = violation(vector, p);
                if(vector[N] < 0)
                    pij2 -= .01;
            }
            pij1 = Math.Round(pij1, 3);
            pij2 = Math.Round(pij2, 3);
            return false;
        }

        /// <summary>
        /// Uses the same hundredth rounding as determine_range. Returns true when stepping in 0.01
        /// increments finds no value that solve_rv accepts before the two bounds cross, and false
        /// when both bounds were found. p[p1, src_num] is left at the last value probed.
        /// </summary>
        private bool adjust_range(int p1, int rv_num_m1, int src_num)
        {
            if(pij1 <= 0.0)
            {
                pij1 = 0.0;
            }
            else if(pij1 >= 0.999)
            {
                pij1 = 1.0;
            }
            else
            {
                pij1 = Math.Ceiling((pij1 * 100.0) + 0.001) / 100.0;
            }
            if(pij2 <= 0.001)
            {
                pij2 = 0.0;
            }
            else if(pij2 >= 1.0)
            {
                pij2 = 1.0;
            }
            else
            {
                pij2 = Math.Floor((pij2 * 100.0) - 0.001) / 100.0;
            }
            if(pij1 >= 1.0)
            {
                pij1 = 1.0;
                pij2 = 1.0;
            }
            if(pij2 >= 1.0)
                pij2 = 1.0;
            /* find valid range */
            if(pij1 < 1.0 && pij2 < 1.0)
            {
                // Set before probing so a failed solve_rv returns false rather than throwing.
                prerangecheck = true;
                double pj1 = pij1;
                double pj2 = pij2;
                while(true)
                {
                    if(_compVsEnvMode == SuiteCorrelMode.Envelope)
                        p[p1, src_num] = Math.Sqrt(pj1);
                    else
                        p[p1, src_num] = pj1;
                    if(solve_rv(rv_num_m1, src_num) != true)
                    {
                        pj1 += 0.01;
                        if(pj1 > pj2)
                            return true;
                    }
                    else
                    {
                        break;
                    }
                }
                pij1 = Math.Round(pj1, 3);
                pij2 = Math.Round(pj2, 3);
                while(true)
                {
                    if(_compVsEnvMode == SuiteCorrelMode.Envelope)
                        p[p1, src_num] = Math.Sqrt(pj2);
                    else
                        p[p1 ,src_num] = pj2;
                    if(solve_rv(rv_num_m1 ,src_num) != true)
                    {
                        pj2 -= 0.01;
                        if(pj2 < pj1)
                            return true;
                    }
                    else
                    {
                        break;
                    }
                }
                pij1 = Math.Round(pj1, 3);
                pij2 = Math.Round(pj2, 3);
            }
            return false;
        }

        /// <summary>
        /// Needs rv_num_m1 from 1 to 6, and sets the shared N. The scratch vector it fills is the
        /// field k, the same array whose values build_single_layer_coefficients reads.
        /// </summary>
        private bool solve_rv(int rv_num_m1, int src_num)
        {
            double[] v = null;
            double ax2, ax1, ax0;
            int j;
            int n;
            int s;
            double[] vt = new double[3];
            vt.Initialize();
            v = vt;

		    n = rv_num_m1 + 1;
            N = n;
            aa[0, 0] = 1;
            aa[0, 1] = p[0, 1];
            aa[1, 0] = p[0, 1];
            aa[1, 1] = 1;
            // s equals n-2, so cases 0 to 5 cover matrix sizes 2 to 7. Each case fills the n by n
            // block with 1 on the diagonal and mirrors p's upper triangle into both halves.
            s = n + 1;
            s -= 3;
            switch(s)
            {
                case 0:
                    {
                        break;
                    }
                case 1:
                    {
                        aa[0, 2] = p[0, 2];
                        aa[1, 2] = p[1, 2];
                        aa[2, 0] = p[0, 2];
                        aa[2, 1] = p[1, 2];
                        aa[2, 2] = 1;
                        break;
                    }
                case 2:
                    {
                        aa[0, 2] = p[0, 2];
                        aa[1, 2] = p[1, 2];
                        aa[2, 0] = p[0, 2];
                        aa[2, 1] = p[1, 2];
                        aa[2, 2] = 1;
                        aa[0, 3] = p[0, 3];
                        aa[1, 3] = p[1, 3];
                        aa[2, 3] = p[2, 3];
                        aa[3, 0] = p[0, 3];
                        aa[3, 1] = p[1, 3];
                        aa[3, 2] = p[2, 3];
                        aa[3, 3] = 1;
                        break;
                    }
                case 3:
                    {
                        aa[0, 2] = p[0, 2];
                        aa[1, 2] = p[1, 2];
                        aa[2, 0] = p[0, 2];
                        aa[2, 1] = p[1, 2];
                        aa[2, 2] = 1;
                        aa[0, 3] = p[0, 3];
                        aa[1, 3] = p[1, 3];
                        aa[2, 3] = p[2, 3];
                        aa[3, 0] = p[0, 3];
                        aa[3, 1] = p[1, 3];
                        aa[3, 2] = p[2, 3];
                        aa[3, 3] = 1;
                        aa[0, 4] = p[0, 4];
                        aa[1, 4] = p[1, 4];
                        aa[2, 4] = p[2, 4];
                        aa[3, 4] = p[3, 4];
                        aa[4, 0] = p[0, 4];
                        aa[4, 1] = p[1, 4];
                        aa[4, 2] = p[2, 4];
                        aa[4, 3] = p[3, 4];
                        aa[4, 4] = 1;
                        break;
                    }
                case 4:
                    {
                        aa[0, 2] = p[0, 2];
                        aa[1, 2] = p[1, 2];
                        aa[2, 0] = p[0, 2];
                        aa[2, 1] = p[1, 2];
                        aa[2, 2] = 1;
                        aa[0, 3] = p[0, 3];
                        aa[1, 3] = p[1, 3];
                        aa[2, 3] = p[2, 3];
                        aa[3, 0] = p[0, 3];
                        aa[3, 1] = p[1, 3];
                        aa[3, 2] = p[2, 3];
                        aa[3, 3] = 1;
                        aa[0, 4] = p[0, 4];
                        aa[1, 4] = p[1, 4];
                        aa[2, 4] = p[2, 4];
                        aa[3, 4] = p[3, 4];
                        aa[4, 0] = p[0, 4];
                        aa[4, 1] = p[1, 4];
                        aa[4, 2] = p[2, 4];
                        aa[4, 3] = p[3, 4];
                        aa[4, 4] = 1;
                        aa[0, 5] = p[0, 5];
                        aa[1, 5] = p[1, 5];
                        aa[2, 5] = p[2, 5];
                        aa[3, 5] = p[3, 5];
                        aa[4, 5] = p[4, 5];
                        aa[5, 0] = p[0, 5];
                        aa[5, 1] = p[1, 5];
                        aa[5, 2] = p[2, 5];
                        aa[5, 3] = p[3, 5];
                        aa[5, 4] = p[4, 5];
                        aa[5, 5] = 1;
                        break;
                    }
                case 5:
                    {
                        aa[0, 2] = p[0, 2];
                        aa[1, 2] = p[1, 2];
                        aa[2, 0] = p[0, 2];
                        aa[2, 1] = p[1, 2];
                        aa[2, 2] = 1;
                        aa[0, 3] = p[0, 3];
                        aa[1, 3] = p[1, 3];
                        aa[2, 3] = p[2, 3];
                        aa[3, 0] = p[0, 3];
                        aa[3, 1] = p[1, 3];
                        aa[3, 2] = p[2, 3];
                        aa[3, 3] = 1;
                        aa[0, 4] = p[0, 4];
                        aa[1, 4] = p[1, 4];
                        aa[2, 4] = p[2, 4];
                        aa[3, 4] = p[3, 4];
                        aa[4, 0] = p[0, 4];
                        aa[4, 1] = p[1, 4];
                        aa[4, 2] = p[2, 4];
                        aa[4, 3] = p[3, 4];
                        aa[4, 4] = 1;
                        aa[0, 5] = p[0, 5];
                        aa[1, 5] = p[1, 5];
                        aa[2, 5] = p[2, 5];
                        aa[3, 5] = p[3, 5];
                        aa[4, 5] = p[4, 5];
                        aa[5, 0] = p[0, 5];
                        aa[5, 1] = p[1, 5];
                        aa[5, 2] = p[2, 5];
                        aa[5, 3] = p[3, 5];
                        aa[5, 4] = p[4, 5];
                        aa[5, 5] = 1;
                        aa[0, 6] = p[0, 6];
                        aa[1, 6] = p[1, 6];
                        aa[2, 6] = p[2, 6];
                        aa[3, 6] = p[3, 6];
                        aa[4, 6] = p[4, 6];
                        aa[5, 6] = p[5, 6];
                        aa[6, 0] = p[0, 6];
                        aa[6, 1] = p[1, 6];
                        aa[6, 2] = p[2, 6];
                        aa[6, 3] = p[3, 6];
                        aa[6, 4] = p[4, 6];
                        aa[6, 5] = p[5, 6];
                        aa[6, 6] = 1;
                        break;
                    }
                default:
                    {
                        throw new Miroria.WirelessChEmulator.Errors.MiroriaException("solve_rv: unexpected matrix.");
                    }
            }
            // Because MatInv factors aa in place, the block is rebuilt on every call.
            MatInv(aa, ii, n);
            for(j = 0; j < NUM_VIO_EVALUATIONS; j++)
            {
                // After the loop, p[rv_num_m1, src_num] stays at the last sample, 1.0.
                p[rv_num_m1, src_num] = eval[j];
                calc_vector(src_num, k);
                v[j] = violation(k, p);
            }

            // These are the coefficients of the quadratic through (0,v0), (0.5,v1) and (1,v2). For
            // example, v = 0.5, 0.5, 0 gives ax2 = -1, ax1 = 0.5, ax0 = 0.5, which equals 0 at x =
            // 1.
            ax2 = (2.0 * v[0]) - (4.0 * v[1]) + (2.0 * v[2]);
            ax1 = (4.0 * v[1]) - (1.0 * v[2]) - (3.0 * v[0]);
            ax0 = v[0];

            // A negative discriminant means no real root, so the coefficient cannot be realized.
            if((ax1 * ax1) < (4.0 * ax2 * ax0))
            {
                if(prerangecheck != true)
                {
                    throw new Miroria.WirelessChEmulator.Errors.MiroriaException("The values entered do not create a realizable solution.");
                }
                else
                {
                    return false;
                }
            }

            // With ax2 negative, pij1 is the smaller root. In the example above, the discriminant
            // is 2.25 and the roots are -0.5 and 1, which the clamp below turns into 0 and 1.
            pij1 = (-ax1 + Math.Sqrt((ax1 * ax1) - (4 * ax2 * ax0))) / (2 * ax2);
            pij2 = (-ax1 - Math.Sqrt((ax1 * ax1) - (4 * ax2 * ax0))) / (2 * ax2);

            if(pij1 < 0) pij1 = 0;
            else if(pij1 > 1) pij1 = 1;
            if(pij2 < 0) pij2 = 0;
            else if(pij2 > 1) pij2 = 1;

            // Envelope mode reports squared bounds.
            if(_compVsEnvMode == SuiteCorrelMode.Envelope)
            {
                pij1 = pij1 * pij1;
                pij2 = pij2 * pij2;
            }
            return true;
        }

        /// <summary>
        /// Fills the first N entries with ii times column rv_num of p, that is, the inverse matrix
        /// applied to that column's coefficients.
        /// </summary>
        private void calc_vector(int rv_num, double[] vector)
        {
            int i;
            int j; 

            for(i = 0; i < N; i++)
            {
                vector[i] = 0.0;
                for(j = 0; j < N; j++)
                {
                    vector[i] = vector[i] + ii[i,j] * p[j, rv_num];
                }
            }
        }

        /// <summary>
        /// Computes 1 minus vᵀAv, where A has a unit diagonal and p[i,j] off the diagonal. With v =
        /// A⁻¹c from calc_vector this equals 1 - cᵀA⁻¹c, and a negative value means A cannot be
        /// extended by c into a positive semidefinite matrix. For example, with N=2, p[0,1]=0.5 and
        /// v=(0.4,0.2), the result is 1-0.16-0.04-0.08 = 0.72.
        /// </summary>
        private double violation(double[] vector, double[,] p)
        {
            int i, j; 
            double result;

            result = 1.0;
            for(i = 0; i < N; i++)
            {
                result = result - vector[i] * vector[i];
            }
            for(i = 0; i < N - 1; i++)
            {
                for(j = i + 1; j < N; j++)
                {
                    result = result - 2.0 * vector[i] * vector[j] * p[i, j];
                }
            }
            return result;
        }

        private void build_single_layer_coefficients()
        {
            // Taps form groups of 2, 3, 4, 5, 6, 7 and 8 (35 in all) starting at 0, 2, 5, 9, 14,
            // 20 and 27. Each group comes from one of a, b, c, f, g, h, k, in that order.
            double[] tArray = new double[35];
            tArray.Initialize();
            taps = tArray;

            taps[0] = a[0];
            taps[1] = a[1];
            // In each group the first two entries weight the earlier groups' first two entries
            // with the stage's first two coefficients swapped. Later entries reuse the matching
            // positions of earlier groups, and the last entry is the stage's final element; for
            // example, taps[4] = b[2].
            taps[2] = b[0] * taps[0] + b[1] * taps[1];
            taps[3] = b[1] * taps[0] + b[0] * taps[1];
            taps[4] = b[2];
            taps[5] = c[0] * taps[0] + c[1] * taps[1] + c[2] * taps[2];
            taps[6] = c[1] * taps[0] + c[0] * taps[1] + c[2] * taps[3];
            taps[7] = c[2] * taps[4];
            taps[8] = c[3];
            taps[9] = f[0] * taps[0] + f[1] * taps[1] + f[2] * taps[2] + f[3] * taps[5];
            taps[10] = f[1] * taps[0] + f[0] * taps[1] + f[2] * taps[3] + f[3] * taps[6];
            taps[11] = f[2] * taps[4] + f[3] * taps[7];
            taps[12] = f[3] * taps[8];
            taps[13] = f[4];
            taps[14] = g[0] * taps[0] + g[1] * taps[1] + g[2] * taps[2] + g[3] * taps[5] + g[4] * taps[9];
            taps[15] = g[1] * taps[0] + g[0] * taps[1] + g[2] * taps[3] + g[3] * taps[6] + g[4] * taps[10];
            taps[16] = g[2] * taps[4] + g[3] * taps[7] + g[4] * taps[11];
            taps[17] = g[3] * taps[8] + g[4] * taps[12];
            taps[18] = g[4] * taps[13];
            taps[19] = g[5];
            taps[20] = h[0] * taps[0] + h[1] * taps[1] + h[2] * taps[2] + h[3] * taps[5] + h[4] * taps[9] + h[5] * taps[14];
            taps[21] = h[1] * taps[0] + h[0] * taps[1] + h[2] * taps[3] + h[3] * taps[6] + h[4] * taps[10] + h[5] * taps[15];
            taps[22] = h[2] * taps[4] + h[3] * taps[7] + h[4] * taps[11] + h[5] * taps[16];
            taps[23] = h[3] * taps[8] + h[4] * taps[12] + h[5] * taps[17];
            taps[24] = h[4] * taps[13] + h[5] * taps[18];
            taps[25] = h[5] * taps[19];
            taps[26] = h[6];
            taps[27] = k[0] * taps[0] + k[1] * taps[1] + k[2] * taps[2] + k[3] * taps[5] + k[4] * taps[9] + k[5] * taps[14] + k[6] * taps[20];
            taps[28] = k[1] * taps[0] + k[0] * taps[1] + k[2] * taps[3] + k[3] * taps[6] + k[4] * taps[10] + k[5] * taps[15] + k[6] * taps[21];
            taps[29] = k[2] * taps[4] + k[3] * taps[7] + k[4] * taps[11] + k[5] * taps[16] + k[6] * taps[22];
            taps[30] = k[3] * taps[8] + k[4] * taps[12] + k[5] * taps[17] + k[6] * taps[23];
            taps[31] = k[4] * taps[13] + k[5] * taps[18] + k[6] * taps[24];
            taps[32] = k[5] * taps[19] + k[6] * taps[25];
            taps[33] = k[6] * taps[26];
            taps[34] = k[7];
        }

        /// <summary>
        /// A copy of the matrix, for handing to event handlers.
        /// </summary>
        internal double[] copyCorrMatrix()
        {
            return _corrMatrix == null ? null : (double[])_corrMatrix.Clone();
        }

        /// <summary>
        /// The matrix is valid when the suite is in sync and its coefficients can be realised
        /// together (see IsRealizable); the units then get the coefficients that realise it.
        /// </summary>
        internal void calcIsSuiteCorrValid()
        {
            // Short-circuit order means IsRealizable runs only when the length matches the allowed
            // count. sendTaps is called whether the result is valid or not.
            _suiteCorrValid = NumCorrElements > 0 && _corrMatrix != null && _corrMatrix.Length == NumCorrElements && IsRealizable(_corrMatrix);
            sendTaps();
        }
	}
}
