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
    }

    /// <summary>
    /// Starts at 1, whereas SuiteCorrelMode numbers the same names from 0, so casting one to the
    /// other shifts the meaning.
    /// </summary>
    public enum CorrModeType
    {
        Envelope = 1,
        Component = 2,
    }

    public enum DEEPlayModeType
    {
        PlayOnce = 0,
        WrapAround = 1,
    }

    public enum DelayModeType
    {
        Fixed = 0,
        Sliding = 1,
        BirthDeath = 2,
    }

    public enum EmulationStateType
    {
        Playing = 0,
        Paused = 1,
        Stopped = 2,
        Indeterminate = 3,
    }

    public enum FadingSpectrumShapeType
    {
        Classic6dB = 0,
        Flat = 1,
        Classic3dB = 2,
        Round = 3,
        Round2 = 4,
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
    }

    public enum MeasurementModeType
    {
        Continuous = 0,
        Triggered = 1,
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
    }

    public enum SuiteCorrelMode
    {
        Envelope = 0,
        Component = 1,
    }

    public enum SuiteCorrelType
    {
        SuiteBased = 0,
        InstrumentBased = 1,
    }

    public enum SuiteDEEEnabledStateType
    {
        AllEnabled = 0,
        AllDisabled = 1,
        Mixed = 2,
        Indeterminate = 3,
    }

    public enum SuiteDEEPlayModeType
    {
        AllPlayOnce = 0,
        AllWrapAround = 1,
        Mixed = 2,
        Indeterminate = 3,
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
