using System;
using System.ComponentModel;

namespace Miroria.WirelessChEmulator
{
    public delegate void AutosetProgressChangeHandler(object sender, Miroria.WirelessChEmulator.DriverFunction.AutosetProgressEventArgs args);

    public delegate void CoupledParamChangeHandler(object sender, Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs args);

    public delegate void DEECompileProgressChangeHandler(object sender, Miroria.WirelessChEmulator.DriverFunction.DEECompileProgressEventArgs args);

    [EditorBrowsable(EditorBrowsableState.Never)]
    public delegate void RecoverRTServerEventHandler(object sender, EventArgs args);

    [EditorBrowsable(EditorBrowsableState.Never)]
    public enum ChanConfigType
    {
        None = 0,
        Single = 1,
        Dual = 2,
        Split = 3,
        Combine = 4,
        Unknown = 5,
        // The names the callers use for the members above.
        NotDefined = None,
        OnechannelMode = Single,
        Undefined = Unknown,
        GenericChannelMode = Dual,
        RestrictedChannelMode = Split,
        ReverseChannelMode = Combine,
    }

    /// <summary>
    /// The values group by source: RF inputs start at 0, IF inputs at 16 and DC1 sources at 32, so
    /// the bits above the low nibble select the family.
    /// </summary>
    public enum ChanInputSourceType
    {
        RF1 = 0,
        RF2 = 1,
        IF1 = 16,
        IF2 = 17,
        DC1S1 = 32,
        DC1S2 = 33,
        DC1S3 = 34,
        DC1S4 = 35,
        DC1S5 = 36,
        DC1S6 = 37,
        // The names the callers use for the members above.
        RF = RF1,
        IF = IF1,
        RFInput1 = RF1,
        RFInput2 = RF2,
        IFInput1 = IF1,
        IFInput2 = IF2,
        ChanInputSourceRF1 = RF1,
        ChanInputSourceRF2 = RF2,
        ChanInputSourceIF1 = IF1,
        ChanInputSourceIF2 = IF2,
        Analog = RF1,
        None = RF2,
    }

    /// <summary>
    /// Uses the same numbering as ChanInputSourceType for RF and IF, so matching ports share a
    /// value across both enums.
    /// </summary>
    public enum ChanOutputSinkType
    {
        RF1 = 0,
        RF2 = 1,
        IF1 = 16,
        IF2 = 17,
        // The names the callers use for the members above.
        RF = RF1,
        IF = IF1,
        RFOutput1 = RF1,
        RFOutput2 = RF2,
        IFOutput1 = IF1,
        IFOutput2 = IF2,
        ChanOutputSinkRF1 = RF1,
        ChanOutputSinkRF2 = RF2,
        ChanOutputSinkIF1 = IF1,
        ChanOutputSinkIF2 = IF2,
        None = RF1,
        Analog = RF2,
    }

    /// <summary>
    /// Starts at 1, whereas SuiteCorrelMode numbers the same names from 0, so casting one to the
    /// other shifts the meaning.
    /// </summary>
    public enum CorrModeType
    {
        Envelope = 1,
        Component = 2,
        // The names the callers use for the members above.
        MuTx = Component,
        SigmaTx = Envelope,
        Use_Cor_Value_Chan_1_and_2 = Envelope,
    }

    public enum DEEPlayModeType
    {
        PlayOnce = 0,
        WrapAround = 1,
        // The names the callers use for the members above.
        Loop = WrapAround,
    }

    public enum DelayModeType
    {
        Fixed = 0,
        Sliding = 1,
        BirthDeath = 2,
        // The names the callers use for the members above.
        FIXED_DELAY = Fixed,
        Static = Fixed,
        SLIDING_DELAY = Sliding,
        SlidingDelay = Sliding,
        Oscillating = Sliding,
        OSCILLATION_DELAY = Sliding,
        BIRTH_DEATH_DELAY = BirthDeath,
        eBirthDeath = BirthDeath,
        Modulating = BirthDeath,
        TURBO_FADE_DELAY = BirthDeath,
    }

    public enum EmulationStateType
    {
        Playing = 0,
        Paused = 1,
        Stopped = 2,
        Indeterminate = 3,
        // The names the callers use for the members above.
        NotReady = Indeterminate,
        EmulationNotInstalled = Indeterminate,
    }

    public enum FadingSpectrumShapeType
    {
        Classic6dB = 0,
        Flat = 1,
        Classic3dB = 2,
        Round = 3,
        Round2 = 4,
        // The names the callers use for the members above.
        ClassicSixDb = Classic6dB,
        ClassicThreeDb = Classic3dB,
        RoundThreeDb = Round,
        RoundTwefDb = Round2,
    }

    public enum FreqTrackingMode
    {
        Carrier = 0,
        Alt_Carrier = 1,
        Ext_BC = 2,
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    public enum InterfererModeType
    {
        OFF = 0,
        AWGN = 1,
        // The names the callers use for the members above.
        Off = OFF,
        AWGN_OFF = OFF,
        InterfOff = OFF,
        AWGN_ON = AWGN,
        Noise = AWGN,
        Basic = AWGN,
        Continuous = AWGN,
        CNRatio = AWGN,
        Interference_CtoN = AWGN,
        OnePowerRatio = AWGN,
        Interf_CA_1 = AWGN,
        imInBand = AWGN,
    }

    public enum MeasurementModeType
    {
        Continuous = 0,
        Triggered = 1,
        // The names the callers use for the members above.
        ManualDwell = Triggered,
    }

    /// <summary>
    /// None is 1, not 0, so a default-initialised field of this type holds a value that matches no
    /// member.
    /// </summary>
    public enum ModulationType
    {
        None = 1,
        Rayleigh = 2,
        Rician = 3,
        Nakagami = 4,
        // The names the callers use for the members above.
        Static = None,
        CW = None,
        gmtCW = None,
        StaticRay = None,
        ModType_Memory = None,
        Fading = Rayleigh,
        RayleighClt = Rayleigh,
        Default_Spacing = Rayleigh,
        Close_Spacing = Rayleigh,
        RicianCLT = Rician,
        RicianFading = Rician,
    }

    public enum NakagamiMType
    {
        M1 = 0,
        M3 = 1,
        M5 = 2,
        M10 = 3,
        M15 = 4,
        M25 = 5,
        M100 = 6,
    }

    public enum OutputPowerMeasModeType
    {
        Measured = 0,
        Calculated = 1,
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    public enum RFFrequencyModeType
    {
        BothLowerBand = 0,
        BothUpperBand = 3,
        BothMidBand = 15,
        // The names the callers use for the members above.
        LowerBand = BothLowerBand,
        RF_Low = BothLowerBand,
        RadioFrequencyMode_Low = BothLowerBand,
        LOSR2700Direct = BothLowerBand,
        CW = BothLowerBand,
        UpperBand = BothUpperBand,
        RF_High = BothUpperBand,
        RadioFrequencyMode_Upper = BothUpperBand,
        IFSRIFMode = BothUpperBand,
        Noise = BothUpperBand,
        MiddleBand = BothMidBand,
        RF_Medium = BothMidBand,
        RadioFrequencyMode_Mid = BothMidBand,
        IFSRRFMode = BothMidBand,
        Normal = BothMidBand,
    }

    public enum RefStatusType
    {
        Unknown = 0,
        Internal = 1,
        External = 2,
    }

    public enum SuiteConnectionStateType
    {
        AllConnected = 0,
        AllDisconnected = 1,
        Mixed = 2,
        Indeterminate = 3,
        // The names the callers use for the members above.
        SUITE_CONNECTED = AllConnected,
        NoActiveUnits = Indeterminate,
    }

    public enum SuiteCorrelMode
    {
        Envelope = 0,
        Component = 1,
        // The names the callers use for the members above.
        Transmit = Component,
        Power = Envelope,
    }

    public enum SuiteCorrelType
    {
        SuiteBased = 0,
        InstrumentBased = 1,
        // The names the callers use for the members above.
        Auto = SuiteBased,
        Relative = SuiteBased,
        SystemLevel = SuiteBased,
        BaseBand = SuiteBased,
        AllSame = SuiteBased,
        Custom = InstrumentBased,
        UnitSpecific = InstrumentBased,
        OTAPfo = InstrumentBased,
    }

    public enum SuiteDEEEnabledStateType
    {
        AllEnabled = 0,
        AllDisabled = 1,
        Mixed = 2,
        Indeterminate = 3,
        // The names the callers use for the members above.
        Enabled = AllEnabled,
    }

    public enum SuiteDEEPlayModeType
    {
        AllPlayOnce = 0,
        AllWrapAround = 1,
        Mixed = 2,
        Indeterminate = 3,
        // The names the callers use for the members above.
        PlayOnce = AllPlayOnce,
        SuiteDeePlayModeSingle = AllPlayOnce,
        Loop = AllWrapAround,
    }

    /// <summary>
    /// Mixed is 3 here but 2 in the other suite state enums, because this enum has an extra
    /// AllStopped member in front of it.
    /// </summary>
    public enum SuiteEmulationStateType
    {
        AllPlaying = 0,
        AllPaused = 1,
        AllStopped = 2,
        Mixed = 3,
        Indeterminate = 4,
        // The names the callers use for the members above.
        Playing = AllPlaying,
        Paused = AllPaused,
        Stopped = AllStopped,
        SuiteEmulationState_Stopped = AllStopped,
    }

    /// <summary>
    /// Internal, and numbered in a different order from ChanConfigType, so convert between the two
    /// by name, not by value.
    /// </summary>
    internal enum TAS4500ChanConfig
    {
        DualChannel = 0,
        SingleChannel = 1,
        Diversity = 2,
        Interference = 3,
    }
}//namespace Miroria.WirelessChEmulator
