/*
 * Declares the COM dispatch interface of the correlation settings. It has a settable range
 * checker, write-only correlation and AWGN correlation vectors, members that read by index,
 * validity flags and the Rayleigh correlation mode.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.Communication;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator;

namespace Miroria.WirelessChEmulator
{
	/// <summary>
	/// Summary description for Correlation controller.
	/// </summary>  
    [Guid("ED21C111-BCBA-4b4b-B6C5-A76051198AC6")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _DriverCorrelation
	{
	
        #region Properties

        [DispId(1610743812)]        
        DriverRangeChecker RangeChecker
        {
            get;
            set;
        }//RangeChecker Property

        [DispId(1610743814)]
        double[] CorrelationVec
        {
            set;
        }//CorrelationVec Property

        /// <summary>
        /// Unlike the other members of this interface, this method has no DispId.
        /// </summary>
        double get_CorrelationParam(int index);

        [DispId(1610743818)]
        bool IsCorrelationValid
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }//IsCorrelationValid Property

        /// <summary>
        /// CorrModeType has no member for 0, so an unset value matches no named mode.
        /// </summary>
        [DispId(1610743820)]
        CorrModeType RayleighCorrMode
        {
            get;
            set;
        }//RayleighCorrMode Property

        [DispId(1610743822)]
        double[] AWGNCorrVec
        {
            set;
        }//AWGNCorrVec

        /// <summary>
        /// IndexerName publishes this indexer as AWGNCorrParam to other languages and to COM. The
        /// indexer is get-only, while AWGNCorrVec above is set-only.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("AWGNCorrParam")]
        [DispId(1610743824)]
        double this[int index]
        {
            get;
        }//AWGNCorrParam

        [DispId(1610743826)]
        bool IsAWGNCorrValid
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }//IsAWGNCorrValid Property
        #endregion

	}//_DriverCorrelation
}//namespace Miroria.WirelessChEmulator
