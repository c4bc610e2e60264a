/*
 * Declares the COM dispatch interface of one channel. It covers configuration state, command
 * building and parsing for ParamElement values, autoset, signal levels and frequency, and
 * delay-bin settings. It also covers interferer and range-check objects, measurement control,
 * output level control and correlation coefficients. Callers reach paths through NumPaths and
 * get_Path, and reach the interferer and range checker through read-only object properties.
 * Late-bound clients bind to the fixed DispIds, so these must stay unchanged.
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
	/// Summary description for ChannelObj controller.
	/// </summary>  
    [Guid("A09D6637-656D-4001-9C23-47A1817C7054")]
    [EditorBrowsable(EditorBrowsableState.Never)]
	public interface _ChannelObj
	{
        #region PROPERTIES

        [DispId(1610743812)]
        int ChanIndex { get; }

        /// <summary>
        /// This flag is marshalled as VARIANT_BOOL in both directions, like IsByPassed, while
        /// IsOverloaded further down uses a one-byte U1 instead.
        /// </summary>
        [DispId(1610743813)]
        bool IsConfigured
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }

        #endregion

        #region METHODS

        [DispId(1610743815)]
		void ConfigurePaths();

        [DispId(1610743816)]
		void CreateCmd(ParamElement P);

        /// <summary>
        /// CreateRcvCmd yields a string for a ParamElement. ConvertCmdRcvd takes a ParamElement
        /// with a string and returns a plain object, so callers must cast the result.
        /// </summary>
        [DispId(1610743817)]
		string CreateRcvCmd(ParamElement P);

        [DispId(1610743818)]
		object ConvertCmdRcvd(ParamElement P,string str);

        /// <summary>
        /// This method takes its own channel index argument, separate from the ChanIndex property.
        /// </summary>
        [DispId(1610743819)]
        void CreateChannelConfCmd(int chanIndex, byte[] buf);

        [DispId(1610743820)]
        void FillCmdQueue();

        [DispId(1610743821)]
        void ExposeDirtyParams();

        [DispId(1610743822)]
        void ExposeAllParams();

        [DispId(1610743823)]
        void ResetToDefault();
        #endregion
	
        #region VALUES
        [DispId(1610743824)]
        void AutoSet();

        [DispId(1610743825)]
        void BeginAutoSet();

        [DispId(1610743826)]
        void CancelAutoSet();

        [DispId(1610743827)]
        double ChanOutputLevel{get; set;}

        [DispId(1610743829)]
        bool IsByPassed
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }

        /// <summary>
        /// Both enums give several alias names to one value, so ToString on a returned value may
        /// print any of the names that share it.
        /// </summary>
        [DispId(1610743831)]
        ChanInputSourceType  InputSource{get;}

        [DispId(1610743832)]
        ChanOutputSinkType  OutputSink{get;}

        [DispId(1610743833)]
        int NumPaths {get;}

        /// <summary>
        /// Unlike its neighbours, this method has no DispId, and it takes the path index as an
        /// argument.
        /// </summary>
        PathObj get_Path(int i);

        [DispId(1610743835)]
        double CarrierFrequency{get; set;}

        [DispId(1610743837)]
        double ChanInputLevel{get; set;}

        [DispId(1610743839)]
        double ChanCrestFactor{get; set;}

        [DispId(1610743841)]
        double ChanDutyCycle{get; set;}

        [DispId(1610743843)]
        int NumActiveDelayBins{get; set;}

        [DispId(1610743845)]
        double BDStateDuration{get; set;}

        /// <summary>
        /// The property is set-only, so the bins can be written but not read back through this
        /// interface.
        /// </summary>
        [DispId(1610743849)]
        double[] BDDelayBins{set;}

        [DispId(1610743850)]
        DriverRangeChecker RangeChecker{get;}
        #endregion

		[DispId(1610743851)]
		double ReceiverBandwidth{get; set;}
        #region Interferer

        [DispId(1610743853)]
        DriverInterferer Interferer { get;}
        #endregion

        #region Meas Control
        [DispId(1610743854)]
        MeasurementModeType MeasMode {get; set;}

        [DispId(1610743856)]
        int MeasNumAveragesExponent {get; set;}

        [DispId(1610743858)]
        double MeasTrigThreshold {get; set;}
        [DispId(1610743862)]
        bool IsOverloaded
        {
            // U1 marshals the flag as a single byte rather than as a VARIANT_BOOL.
            [return: MarshalAs(UnmanagedType.U1)]
            get;
        }

        [DispId(1610743863)]
        void ClearOverloadStatus();

        [DispId(1610743864)]
        double CurrMeasInputLevel {get;}

        [DispId(1610743865)]
        double CurrMeasOutputLevel {get;}

        //output power manipulation
        [DispId(1610743876)]
        double OutputLevelOffset{get; set;}
        #endregion

        #region Output Level Control
        [DispId(1610743878)]
        OutputPowerMeasModeType OutputPowerMeasMode {get; set;}

        [DispId(1610743880)]
        int MeasOutputNumAvgsExponent {get; set;}

        [DispId(1610743882)]
        double IFCenterFreq {get; set;}

        [DispId(1610743884)]
        double ChanRelPowerCombine {get; set;}

        [DispId(1610743886)]
        int OutputPowerMeasTimeout {get; set;}
        #endregion

        /// <summary>
        /// This is an array property, so reads and writes pass arrays of double.
        /// </summary>
        [DispId(1610743888)]
        double[] CorrCoeff{get; set;}

        [DispId(1610743890)]
        int NumLNPathsEnabled{get;}

	}//_ChannelObj
}//namespace Miroria.WirelessChEmulator
