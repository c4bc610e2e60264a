/*
 * Declares the range-checking contract. RangeCheckType numbers each checkable setting, and
 * _DriverRangeChecker takes a RangeCheckType with an object through RangeCheck, hands back an
 * ArrayList per type through its indexer, and sits behind an IsOn switch. _RangeContainer and
 * _RangeListContainer hold min/max bounds as untyped objects, and the file also declares the
 * coupled-parameter event arguments. As elsewhere, each interface carries a Guid and DispIds that
 * fix its contract for COM callers.
 */
namespace Miroria.WirelessChEmulator.Framework
{
    using System.Collections;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator.DriverFunction;
    using Miroria.WirelessChEmulator.Errors;
    
    
    /// <summary>
    /// Here Value, not ToString, holds DispId 0, so a late-bound caller reading the object without
    /// naming a member gets Value; ToString moves to 1610743808 instead. The fader, channel and
    /// path numbers are plain ints with setters.
    /// </summary>
    [Guid("E2513329-78CC-46ef-832F-DA86E43066AF")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _CoupledParamEventArgs
    {
        [DispId(1610743812)]
        string Message { get; set; }
        
        [DispId(1610743814)]
        string Parameter { get; set; }
        
        [DispId(1610743816)]
        int FaderNum { get; set; }
        
        [DispId(1610743818)]
        int ChannelNum { get; set; }
        
        [DispId(1610743820)]
        int PathNum { get; set; }
        
        [DispId(0)]
        object Value { get; set; }
        
        [DispId(1610743808)]
        string ToString();
    }
    
    /// <summary>
    /// Values fall into blocks of 256 by name prefix: SR5500 path 0–28, SR5500 channel 256–280,
    /// SR5500 512–520, TAS4500 path 768–777, TAS4500 channel 1024–1032, TAS4500 1280–1281,
    /// SR5500_RT 1536–1539, SR5500_Int 1792–1794 and 2048–2050. Value / 256 therefore gives the
    /// block, e.g. 1537 / 256 is 6 with remainder 1. Members are listed out of numeric order, which
    /// works only because every value is explicit.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public enum RangeCheckType : int
    {
        
        SR5500_ChanOutputLvl = 260,
        
        SR5500_ChanDutyCycle = 261,
        
        SR5500_ChanCrestFactor = 262,
        
        SR5500_ChanInputSource = 263,
        
        SR5500_ChanOutputSink = 264,
        
        SR5500_ChanNumActiveDelayBins = 265,
        
        SR5500_ChanBDStateDuration = 266,
        
        SR5500_ChanDelayBin = 267,
        
        SR5500_ChanReceiverBW = 268,
        
        SR5500_ChanMeasurementMode = 269,
        
        SR5500_ChanMeasNumAvgExponent = 270,
        
        SR5500_ChanMeasTrigThreshold = 271,
        
        SR5500_ChanLNPowOffset = 272,
        
        SR5500_ChanCorrCoef = 273,
        
        SR5500_OutputLvlOffset = 274,
        
        SR5500_ChanOutputPowerMeasMode = 275,
        
        SR5500_ChanMeasOutputNumAvgsExponent = 276,
        
        SR5500_ChanIFCenterFreq = 277,
        
        SR5500_ChanRelPowerCombine = 278,
        
        SR5500_OutputLvlPlusOffset = 279,
        
        SR5500_ChanOutputPowerMeasTimeout = 280,
        
        SR5500_IsExtFreqRangeAvailable = 512,
        
        SR5500_RFFreqMode = 513,
        
        SR5500_ShouldConnectOnError = 514,
        
        SR5500_AsyncCmdTimeInterval = 515,
        
        SR5500_AsyncCmdTimeout = 516,
        
        SR5500_CurrDEEStateDuration = 517,
        
        SR5500_DEEPlayMode = 518,
        
        SR5500_UnitNum = 519,
        
        SR5500_IsMidFreqRangeAvailable = 520,
        
        /// <summary>
        /// The SR5500 path members start the numbering at 0, so default(RangeCheckType) and an
        /// uninitialised field both read as SR5500_PathEnabled.
        /// </summary>
        SR5500_PathEnabled = 0,
        
        SR5500_PathIndex = 1,
        
        SR5500_PathModType = 2,
        
        SR5500_PathDelay = 3,
        
        SR5500_PathDelayOscFreq = 4,
        
        SR5500_PathDelayOscAmpl = 5,
        
        SR5500_PathFreqShift = 6,
        
        SR5500_PathPhaseShift = 7,
        
        SR5500_PathPhaseOffset = 8,
        
        SR5500_PathPhaseVar = 9,
        
        SR5500_PathPhaseStep = 10,
        
        SR5500_PathLoss = 11,
        
        SR5500_PathFadDoppFreq = 12,
        
        SR5500_PathFadDoppVelocity = 13,
        
        SR5500_Path_LOSAOA = 14,
        
        SR5500_Path_LOSFS = 15,
        
        SR5500_PathFadeShape = 16,
        
        SR5500_PathLNEnabled = 17,
        
        SR5500_PathLNRate = 18,
        
        SR5500_PathLNStd = 19,
        
        SR5500_PathRicianK = 20,
        
        SR5500_PathNakagamiM = 21,
        
        SR5500_PathCorrCoeff = 22,
        
        SR5500_PathDelayMode = 23,
        
        SR5500_PathBDStateDuration = 24,
        
        SR5500_PathBDStartOffset = 25,
        
        SR5500_PathBDIntDep = 26,
        
        SR5500_PathBDExtDep = 27,
        
        SR5500_PathNumActiveDelayBins = 28,
        
        SR5500_RTBaseSamplingPeriod = 1536,
        
        SR5500_RTNumSamplesPerPacket = 1537,
        
        SR5500_RTIsPDPReportingEnabled = 1538,
        
        SR5500_RTIsCPReportingEnabled = 1539,
        
        SR5500_IntMode = 1792,
        
        SR5500_IntBandwidth = 1793,
        
        SR5500_IntCToI = 1794,
        
        SR5500_RayCorrMode = 2048,
        
        SR5500_CorrelationParam = 2049,
        
        SR5500_AWGNCorrParam = 2050,
        
        /// <summary>
        /// Dummy is int.MaxValue, outside every block; 2147483647 / 256 gives 8388607, which
        /// matches no group.
        /// </summary>
        Dummy = 2147483647,
        
        /// <summary>
        /// A new member needs an unused value inside its block; reusing a value makes it an alias
        /// of the existing member rather than a distinct type.
        /// </summary>
        SR5500_ChanBypassed = 256,
        
        SR5500_ChanIndex = 257,
        
        SR5500_ChanFc = 258,
        
        SR5500_ChanInputLvl = 259,
        
        TAS4500_ChanBypassed = 1024,
        
        TAS4500_ChanNumber = 1025,
        
        TAS4500_ChanFc = 1026,
        
        TAS4500_ChanInputLvl = 1027,
        
        TAS4500_ChanOutputLvl = 1028,
        
        TAS4500_ChanOutputAtten = 1029,
        
        TAS4500_ChanFreqTrackingMode = 1030,
        
        TAS4500_ChanInputSource = 1031,
        
        TAS4500_ChanOutputSink = 1032,
        
        TAS4500_IsExtFreqRangeAvailable = 1280,
        
        TAS4500_ModeChanCfg = 1281,
        
        TAS4500_PathEnabled = 768,
        
        TAS4500_PathIndex = 769,
        
        TAS4500_PathModType = 770,
        
        TAS4500_PathDelay = 771,
        
        TAS4500_PathLoss = 772,
        
        TAS4500_PathFadDoppFreq = 773,
        
        TAS4500_PathFadDoppVelocity = 774,
        
        TAS4500_Path_LOSAOA = 775,
        
        TAS4500_PathRicianK = 776,
        
        TAS4500_PathDelayMode = 777,
        // The names the callers use for the members above.
        CHAN_BANDWIDTH = SR5500_ChanReceiverBW,
        /// <summary>
        /// Each alias shares its target's value, so Enum.ToString or GetName on that value may
        /// return either name, and code that parses or prints names must accept both. The aliases
        /// draw on more than one block: CHAN_CARRIER_FREQ is 258 from the channel block, while
        /// CHAN_FADING_DOPP_FREQ is 12 from the path block.
        /// </summary>
        CHAN_CARRIER_FREQ = SR5500_ChanFc,
        CHAN_CREST_FACTOR = SR5500_ChanCrestFactor,
        CHAN_DELAY_STATE_DUR = SR5500_ChanBDStateDuration,
        CHAN_DUTY_CYCLE = SR5500_ChanDutyCycle,
        CHAN_FADING_DOPP_FREQ = SR5500_PathFadDoppFreq,
        CHAN_FADING_DOPP_VELOCITY = SR5500_PathFadDoppVelocity,
        CHAN_FADING_FREQ_SHIFT = SR5500_PathFreqShift,
        CHAN_FADING_PHASE_SHIFT = SR5500_PathPhaseShift,
        CHAN_IF_CENTER_FREQ = SR5500_ChanIFCenterFreq,
        CHAN_INPUT_LEVEL = SR5500_ChanInputLvl,
        CHAN_LN_RATE = SR5500_PathLNRate,
        CHAN_LN_STANDARD_DEVIATION = SR5500_PathLNStd,
        CHAN_LOS_ANGLE_OF_ARRIVAL = SR5500_Path_LOSAOA,
        CHAN_LOS_DOPP_FREQ = SR5500_Path_LOSFS,
        CHAN_MEAS_TRIG_THRESHOLD = SR5500_ChanMeasTrigThreshold,
        CHAN_NUM_ACTIVE_BINS = SR5500_ChanNumActiveDelayBins,
        CHAN_OUTPUT_LEVEL = SR5500_ChanOutputLvl,
        CHAN_OUTPUT_LEVEL_OFFSET = SR5500_OutputLvlOffset,
        CHAN_PATH_DELAY_FREQ = SR5500_PathDelayOscFreq,
        CHAN_PATH_DELAY_VALUE = SR5500_PathDelay,
        CHAN_PATH_LOSS = SR5500_PathLoss,
        CHAN_REL_PW_COMBINE = SR5500_ChanRelPowerCombine,
        CHAN_RICIAN_K_FACTOR = SR5500_PathRicianK,
        CHAN_WBAWGN_BANDWIDTH = SR5500_IntBandwidth,
        CHAN_WBAWGN_C_TO_I = SR5500_IntCToI,
        /// <summary>
        /// CToIRatio and CHAN_WBAWGN_C_TO_I both equal SR5500_IntCToI, 1794, which gives that value
        /// three names.
        /// </summary>
        CToIRatio = SR5500_IntCToI,
        UNIT_CORR_COEFFS = SR5500_CorrelationParam,
    }
    
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("4184B0C5-AF15-4a2c-A7B5-1DE5E3A4B644")]
    public interface _DriverRangeChecker
    {
        [DispId(1610743812)]
        bool IsOn
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        /// <summary>
        /// The value to check is passed as object, so any type can be handed in, and IsOn crosses
        /// as VARIANT_BOOL in both directions.
        /// </summary>
        [DispId(1610743814)]
        void RangeCheck(RangeCheckType type, object obj);
        
        /// <summary>
        /// IndexerName exposes this indexer as Range instead of the default Item. It is read-only
        /// and returns an ArrayList whose element type the contract does not fix.
        /// </summary>
        [IndexerName("Range")]
        [DispId(1610743815)]
        ArrayList this[RangeCheckType type] { get; }
    }
    
    /// <summary>
    /// MinVal and MaxVal are object with setters, so bounds of any type fit, and nothing in the
    /// interface ties the two to one type.
    /// </summary>
    [Guid("39B16373-8EAA-4dc0-938B-E2E2ECCCB471")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _RangeContainer
    {
        [DispId(1610743812)]
        object MinVal { get; set; }
        
        [DispId(1610743814)]
        object MaxVal { get; set; }
    }
    
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("BCEE804B-EA93-4ef5-9743-17B00BCB4A35")]
    public interface _RangeListContainer
    {
        /// <summary>
        /// Add_2 takes only min and max, while Add also takes a resMultiplier. Add_2 is declared
        /// first but carries the higher DispId, so declaration order and ID order differ here, and
        /// both must be preserved.
        /// </summary>
        [DispId(1610743813)]
        void Add_2(object min, object max);
        
        [DispId(1610743812)]
        void Add(object min, object max, double resMultiplier);
        
        [DispId(1610743814)]
        ArrayList List { get; }
    }
}
