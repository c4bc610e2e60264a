/*
 * Stands for the suite-wide correlation settings, but every member except the constructor throws
 * FeatureAbsentException, named after the member, through NotImplemented. The members are virtual,
 * so a subclass can give them behavior, and _upPtr keeps the owner passed to the constructor.
 */
using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None)]
    public class DriverSuiteCorrelation : _DriverSuiteCorrelation {
        internal object _upPtr;

        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        internal DriverSuiteCorrelation(object upPtr)
        {
            _upPtr = upPtr;
        }

        public virtual double[] CorrMatrix
        {
            set { NotImplemented("CorrMatrix"); }
        }

        public virtual SuiteCorrelMode CorrMode
        {
            // The return after NotImplemented is never reached, because NotImplemented always
            // throws; C# still needs a value on every path of a getter.
            get { NotImplemented("CorrMode"); return default(SuiteCorrelMode); }
            set { NotImplemented("CorrMode"); }
        }

        public virtual Miroria.WirelessChEmulator.Framework.RangeContainer CorrRange(double[] corrMatrix)
        {
            NotImplemented("CorrRange");
            return default(Miroria.WirelessChEmulator.Framework.RangeContainer);
        }

        public virtual bool IsSuiteCorrValid
        {
            get { NotImplemented("IsSuiteCorrValid"); return default(bool); }
        }

        public virtual int NumCorrElements
        {
            get { NotImplemented("NumCorrElements"); return default(int); }
        }

        public virtual SuiteCorrelType SuiteCorrType
        {
            get { NotImplemented("SuiteCorrType"); return default(SuiteCorrelType); }
            set { NotImplemented("SuiteCorrType"); }
        }

        /// <summary>
        /// IndexerName makes the indexer appear to COM and other languages as CorrMatrixElem
        /// instead of Item.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("CorrMatrixElem")]
        public virtual double this[int index]
        {
            get { NotImplemented("CorrMatrixElem"); return default(double); }
        }
	}
}
