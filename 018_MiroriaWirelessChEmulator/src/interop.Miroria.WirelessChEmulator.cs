/*
 * Declares the COM contracts of a channel-emulator driver: suites that hold instrument units,
 * TAS4500 and SR5500 objects with their channels, paths and options, and five list interfaces over
 * them. Every member carries a fixed DispId, so late-bound COM clients reach it by number rather
 * than by name. Every bool crosses the boundary as VARIANT_BOOL through MarshalAs. A suite hands
 * out Instrument objects by index, and a TAS4500 hands out ChannelObj objects by index. The
 * channel and path interfaces repeat the same ParamElement command members as the TAS4500 itself.
 * The second namespace adds the trace event interface, the status enums and the two trace
 * delegates that match that interface.
 */
namespace Miroria.WirelessChEmulator {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.ComponentModel;
    using System;
    using System.ServiceProcess;

    /// <summary>
    /// The Guid fixes the interface id that early-bound COM clients bind to, and
    /// EditorBrowsable(Never) hides the interface from editor IntelliSense in referencing projects.
    /// The members follow the ICollection shape, and the other four list interfaces below use the
    /// same DispIds for them, so one late-bound routine can walk any of the lists.
    /// </summary>
    [Guid("C6E4DEB7-4D67-4829-95C0-2FD3964A1F85")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _SR5500PathList {
        [DispId(1610743812)]
        void CopyTo(Array myArr, int index);
        
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM, which lets For Each in VB and scripting clients enumerate
        /// the list through the returned IEnumerator.
        /// </summary>
        [DispId(-4)]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// IsSynchronized and Count are declared as get_ methods rather than properties, so COM
        /// clients call them as methods, while SyncRoot below is a real property.
        /// </summary>
        [DispId(1610743815)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool get_IsSynchronized();
        
        [DispId(1610743814)]
        object SyncRoot {
            get;
        }
        
        [DispId(1610743813)]
        int get_Count();
    }
    
    /// <summary>
    /// Suite contract for a group of instrument units. _Suite below repeats every member with the
    /// same DispIds under its own Guid, so a late-bound call acts alike on either interface, while
    /// early-bound clients pick one by Guid.
    /// </summary>
    [Guid("101AE56C-9265-4fca-BBC4-E2926B85BBB2")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _SR5500Suite {
        
        /// <summary>
        /// COM dispatch has no overloading, so each Sync overload needs its own DispId. A client
        /// calling by DispId 1610743824 passes the runTest flag, and a client calling 1610743820
        /// gets the no-argument form. Both exchange VARIANT_BOOL, where true is -1 and false is 0.
        /// </summary>
        [DispId(1610743824)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Sync([MarshalAs(UnmanagedType.VariantBool)] bool runTest);
        
        [DispId(1610743820)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Sync();
        
        [DispId(1610743812)]
        void AddUnit();
        
        [DispId(1610743813)]
        void ClearUnits();
        
        /// <summary>
        /// IndexerName exposes this indexer as a property named Unit rather than Item, so other
        /// .NET languages and COM clients see Unit(index). It returns Instrument objects, and
        /// NumUnits gives how many exist after AddUnit and ClearUnits calls.
        /// </summary>
        [IndexerName("Unit")]
        [DispId(1610743814)]
        Instrument this[int index] {
            get;
        }
        
        [DispId(1610743816)]
        int NumUnits {
            get;
        }
        
        [DispId(1610743818)]
        bool IsInSync {
            // Only the getter exists, so the MarshalAs is placed on the get accessor's return
            // value.
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
        
        /// <summary>
        /// The load and save pairs both take an instrHandleRoot string alongside the file name.
        /// </summary>
        [DispId(1610743821)]
        void LoadSuiteConfigFile(string fileName, string instrHandleRoot);
        
        /// <summary>
        /// The two SaveSuiteConfigFile overloads differ only by the MiroriaSystemSchema argument,
        /// and they carry distinct DispIds (1610743823 with the schema, 1610743822 without).
        /// </summary>
        [DispId(1610743823)]
        void SaveSuiteConfigFile(string fileName, string instrHandleRoot, Miroria.WirelessChEmulator.MiroriaSystemSchema sch);
        
        [DispId(1610743822)]
        void SaveSuiteConfigFile(string fileName, string instrHandleRoot);
        
        /// <summary>
        /// SuiteConnect and SuiteDisconnect have no return value, so a client reads the outcome
        /// from SuiteConnectionState.
        /// </summary>
        [DispId(1610743825)]
        void SuiteConnect();
        
        [DispId(1610743826)]
        void SuiteDisconnect();
        
        [DispId(1610743835)]
        SuiteConnectionStateType SuiteConnectionState {
            get;
        }
        
        /// <summary>
        /// Emulation, DEE and Correlation are read-only sub-objects, so a client reaches their
        /// members through these getters.
        /// </summary>
        [DispId(1610743827)]
        DriverSuiteEmulation SuiteEmulation {
            get;
        }
        
        [DispId(1610743829)]
        DriverSuiteDEE SuiteDEE {
            get;
        }
        
        [DispId(1610743831)]
        void RenumberSystem(int startNum);
        
        [DispId(1610743832)]
        void SetLastSystem(int unitNum);
        
        [DispId(1610743833)]
        void ClearLastSystem();
        
        [DispId(1610743834)]
        void Unsync();
        
        [DispId(1610743837)]
        DriverSuiteCorrelation SuiteCorrelation {
            get;
        }
    }
    
    /// <summary>
    /// Same collection shape and DispIds as _SR5500PathList, declared under a separate Guid.
    /// </summary>
    [Guid("25644FBA-F70C-48af-95FC-B17B0A459BD7")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _SR5500UnitList {
        
        [DispId(1610743812)]
        void CopyTo(Array myArr, int index);
        
        [DispId( -4)]
        System.Collections.IEnumerator GetEnumerator();
        
        [DispId(1610743815)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool get_IsSynchronized();
        
        [DispId(1610743814)]
        object SyncRoot {
            get;
        }
        
        [DispId(1610743813)]
        int get_Count();
    }
    
    /// <summary>
    /// Mirror of _SR5500Suite: same members, same DispIds and same VARIANT_BOOL marshalling, under
    /// a different Guid.
    /// </summary>
    [Guid("40392E73-ECFE-4f05-9C48-C210D2350782")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _Suite {
        
        [DispId(1610743824)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Sync([MarshalAs(UnmanagedType.VariantBool)] bool runTest);
        
        [DispId(1610743820)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Sync();
        
        [DispId(1610743812)]
        void AddUnit();
        
        [DispId(1610743813)]
        void ClearUnits();
        
        [IndexerName("Unit")]
        [DispId(1610743814)]
        Instrument this[int index] {
            get;
        }
        
        [DispId(1610743816)]
        int NumUnits {
            get;
        }
        
        [DispId(1610743818)]
        bool IsInSync {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
        
        [DispId(1610743821)]
        void LoadSuiteConfigFile(string fileName, string instrHandleRoot);
        
        [DispId(1610743823)]
        void SaveSuiteConfigFile(string fileName, string instrHandleRoot, Miroria.WirelessChEmulator.MiroriaSystemSchema sch);
        
        [DispId(1610743822)]
        void SaveSuiteConfigFile(string fileName, string instrHandleRoot);
        
        [DispId(1610743825)]
        void SuiteConnect();
        
        [DispId(1610743826)]
        void SuiteDisconnect();
        
        [DispId(1610743835)]
        SuiteConnectionStateType SuiteConnectionState {
            get;
        }
        
        [DispId(1610743827)]
        DriverSuiteEmulation SuiteEmulation {
            get;
        }
        
        [DispId(1610743829)]
        DriverSuiteDEE SuiteDEE {
            get;
        }
        
        [DispId(1610743831)]
        void RenumberSystem(int startNum);
        
        [DispId(1610743832)]
        void SetLastSystem(int unitNum);
        
        [DispId(1610743833)]
        void ClearLastSystem();
        
        [DispId(1610743834)]
        void Unsync();
        
        [DispId(1610743837)]
        DriverSuiteCorrelation SuiteCorrelation {
            get;
        }
    }
    
    /// <summary>
    /// Channel list with the shared collection DispIds; CopyTo takes a destination Array and a
    /// starting index as ICollection.CopyTo does.
    /// </summary>
    [Guid("B4583AA6-65F1-4fdd-9EE3-FFDD1C50EDD8")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _TAS4500ChannelList {
        
        [DispId(1610743812)]
        void CopyTo(Array myArr, int index);
        
        [DispId( -4)]
        System.Collections.IEnumerator GetEnumerator();
        
        [DispId(1610743815)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool get_IsSynchronized();
        
        [DispId(1610743814)]
        object SyncRoot {
            get;
        }
        
        [DispId(1610743813)]
        int get_Count();
    }
    
    /// <summary>
    /// Path list with the shared collection DispIds.
    /// </summary>
    [Guid("77D6482A-D17C-4a39-88C2-A5D28097E6E7")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _TAS4500PathList {
        
        [DispId(1610743812)]
        void CopyTo(Array myArr, int index);
        
        [DispId( -4)]
        System.Collections.IEnumerator GetEnumerator();
        
        [DispId(1610743815)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool get_IsSynchronized();
        
        [DispId(1610743814)]
        object SyncRoot {
            get;
        }
        
        [DispId(1610743813)]
        int get_Count();
    }
    
    /// <summary>
    /// Unit list with the shared collection DispIds.
    /// </summary>
    [Guid("30CB046F-859A-4a96-B24C-F5A8F0A708BD")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _UnitList {
        
        [DispId(1610743812)]
        void CopyTo(Array myArr, int index);
        
        [DispId( -4)]
        System.Collections.IEnumerator GetEnumerator();
        
        [DispId(1610743815)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool get_IsSynchronized();
        
        [DispId(1610743814)]
        object SyncRoot {
            get;
        }
        
        [DispId(1610743813)]
        int get_Count();
    }
    
    /// <summary>
    /// TAS4500 instrument contract. It combines setup (Init4500 and UnInit4500), raw command I/O, a
    /// ParamElement command trio, channel management, and read-only access to the communication,
    /// identity, operation, utility and range-checking objects.
    /// </summary>
    [Guid("B2595C8A-0356-4505-9CC9-5019E191B4DE")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _TAS4500 {
        
        [DispId(1610743861)]
        void Init4500();
        
        [DispId(1610743862)]
        void UnInit4500();
        
        /// <summary>
        /// Takes one command string and returns a string array.
        /// </summary>
        [DispId(1610743863)]
        string[] PerformCmdIO(string Cmd);
        
        [DispId(1610743821)]
        void FillCmdQueue();
        
        [DispId(1610743822)]
        void ExposeDirtyParams();
        
        /// <summary>
        /// CreateCmd takes a ParamElement and returns nothing, CreateRcvCmd returns a string for a
        /// ParamElement, and ConvertCmdRcvd turns a string plus the same ParamElement into an
        /// object. _TAS4500ChannelObj, _TAS4500PathObj and _SR5500PathObj declare the same three
        /// members.
        /// </summary>
        [DispId(1610743818)]
        void CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743819)]
        string CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743820)]
        object ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str);
        
        /// <summary>
        /// Both accessors carry their own MarshalAs, on the getter's return and on the setter's
        /// value parameter, so both directions use VARIANT_BOOL.
        /// </summary>
        [DispId(1610743812)]
        bool IsConfigured {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743814)]
        void ConfigureChannels();
        
        /// <summary>
        /// Exposes the coupled-parameter notification as a callable method taking a sender and
        /// CoupledParamEventArgs.
        /// </summary>
        [DispId(1610743860)]
        void Fire_OnCoupledParamChange(object sender, Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs args);
        
        [DispId(1610743824)]
        bool IsExtFreqRangeAvailable {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }

        /// <summary>
        /// Exposed as Channel(index) through IndexerName; the count comes from NumChannels, which
        /// AddChannel and ClearChannels change.
        /// </summary>
        [IndexerName("Channel")]
        [DispId(1610743832)]
        ChannelObj this[int index] {
            get;
        }
        
        /// <summary>
        /// The three arguments reappear on each channel as the read-only InputSource, OutputSink
        /// and NumPaths, so they can be read back but not changed through the channel interface.
        /// </summary>
        [DispId(1610743833)]
        void AddChannel(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, int numPaths);
        
        [DispId(1610743834)]
        void ClearChannels();
        
        [DispId(1610743835)]
        int NumChannels {
            get;
        }
        
        [DispId(1610743836)]
        void ResetToDefault();

        /// <summary>
        /// The Comm type is taken from the Miroria.Communication namespace by its full name, not
        /// through the file's using alias.
        /// </summary>
        [DispId(1610743837)]
        Miroria.Communication.DriverComm Comm {
            get;
        }
        
        [DispId(1610743838)]
        Miroria.WirelessChEmulator.DriverFunction.DriverIdentity Identity {
            get;
        }
        
        [DispId(1610743839)]
        Miroria.WirelessChEmulator.DriverFunction.DriverOperation Operation {
            get;
        }
        
        [DispId(1610743840)]
        Miroria.WirelessChEmulator.DriverFunction.DriverUtility Utility {
            get;
        }
        
        [DispId(1610743841)]
        Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
            get;
        }
    }
    
    /// <summary>
    /// Per-channel contract. It pairs the command trio and queue members with level, attenuation,
    /// bypass and carrier frequency properties.
    /// </summary>
    [Guid("54CB0DCD-9349-47c1-B220-454E357922C7")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _TAS4500ChannelObj {
        
        [DispId(1610743816)]
        void CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743817)]
        string CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743818)]
        object ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str);
        
        [DispId(1610743820)]
        void FillCmdQueue();
        
        [DispId(1610743821)]
        void ExposeDirtyParams();
        
        [DispId(1610743823)]
        void ResetToDefault();
        
        [DispId(1610743812)]
        int ChanIndex {
            get;
        }
        
        [DispId(1610743862)]
        double ChanOutputRefLevel {
            get;
        }
        
        [DispId(1610743863)]
        double CalcChanAtten();
        
        [DispId(1610743864)]
        void ReCalcChanOpLevelRange();
        
        /// <summary>
        /// lastGoodOPLevel is read-write under its lowercase name, and COM clients see that
        /// spelling.
        /// </summary>
        [DispId(1610743868)]
        double lastGoodOPLevel {
            get;
            set;
        }
        
        /// <summary>
        /// Write-only: with no getter, a client cannot read this value back through this interface.
        /// </summary>
        [DispId(1610743865)]
        double ChanOutputAttenuation {
            set;
        }
        
        [DispId(1610743824)]
        void AutoSet();
        
        /// <summary>
        /// Bypass state, marshalled as VARIANT_BOOL in both directions.
        /// </summary>
        [DispId(1610743829)]
        bool IsByPassed {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743827)]
        double ChanOutputLevel {
            get;
            set;
        }
        
        [DispId(1610743837)]
        double ChanInputLevel {
            get;
            set;
        }
        
        /// <summary>
        /// Read-only; the value is the one supplied through AddChannel.
        /// </summary>
        [DispId(1610743831)]
        ChanInputSourceType InputSource {
            get;
        }
        
        [DispId(1610743832)]
        ChanOutputSinkType OutputSink {
            get;
        }
        
        [DispId(1610743833)]
        int NumPaths {
            get;
        }
        
        [DispId(1610743835)]
        double CarrierFrequency {
            get;
            set;
        }

        [DispId(1610743850)]
        Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
            get;
        }
    }
    
    /// <summary>
    /// Per-path contract for the TAS4500. Its shared members carry exactly the DispIds that
    /// _SR5500PathObj uses, so late-bound code limited to those members works on either path type.
    /// </summary>
    [Guid("E4774141-E158-4c56-8067-FB1B28A69BE0")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _TAS4500PathObj {
        
        [DispId(1610743812)]
        void CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743813)]
        string CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743814)]
        object ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str);
        
        [DispId(1610743816)]
        void FillCmdQueue();
        
        [DispId(1610743817)]
        void ExposeDirtyParams();
        
        [DispId(1610743819)]
        void ResetToDefault();
        
        [DispId(1610743836)]
        int PathIndex {
            get;
        }
        
        [DispId(1610743820)]
        bool IsEnabled {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743822)]
        ModulationType ModType {
            get;
            set;
        }

        [DispId(1610743824)]
        double RelPathLoss {
            get;
            set;
        }
        
        /// <summary>
        /// FadingDoppFrequency is read-only while FadingDoppVelocity below is read-write.
        /// </summary>
        [DispId(1610743826)]
        double FadingDoppFrequency {
            get;
        }
        
        [DispId(1610743828)]
        double FadingDoppVelocity {
            get;
            set;
        }
        
        [DispId(1610743830)]
        double FadingLOSAOA {
            get;
            set;
        }
        
        [DispId(1610743832)]
        double FadingRicianK {
            get;
            set;
        }
        
        [DispId(1610743834)]
        double Delay {
            get;
            set;
        }
        
        [DispId(1610743857)]
        Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
            get;
        }
    }

    /// <summary>
    /// Three read-only option flags, each marshalled as VARIANT_BOOL. Unlike
    /// _TAS4500.IsExtFreqRangeAvailable, the extended-range flag here has no setter.
    /// </summary>
    [Guid("020DF200-212B-40c9-8160-24AA19F391B1")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _SR5500InstrOptions {
        
        [DispId(1610743812)]
        bool IsExtFreqRangeAvailable {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
        
        [DispId(1610743813)]
        bool IsAWGNOptionAvailable {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
        
        [DispId(1610743814)]
        bool IsMidFreqRangeAvailable {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
    }
    
    /// <summary>
    /// Per-path contract for the SR5500. It has every _TAS4500PathObj member under the same DispId
    /// and adds state, spectrum, Nakagami, delay-oscillation and LN settings.
    /// </summary>
    [Guid("77B08485-AB35-4cf0-8494-B2F54F26FBA4")]
    [EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public interface _SR5500PathObj {
        
        [DispId(1610743812)]
        void CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743813)]
        string CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P);
        
        [DispId(1610743814)]
        object ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str);
        
        /// <summary>
        /// FillStateConfCmd, ExposeAllParams and EnqueueDirtyParams have no counterpart on the TAS
        /// path interface.
        /// </summary>
        [DispId(1610743815)]
        void FillStateConfCmd();
        
        [DispId(1610743816)]
        void FillCmdQueue();
        
        [DispId(1610743817)]
        void ExposeDirtyParams();
        
        [DispId(1610743818)]
        void ExposeAllParams();
        
        [DispId(1610743819)]
        void ResetToDefault();
        
        [DispId(1610743862)]
        void EnqueueDirtyParams();
        
        [DispId(1610743820)]
        bool IsEnabled {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743836)]
        int PathIndex {
            get;
        }
        
        [DispId(1610743822)]
        ModulationType ModType {
            get;
            set;
        }
        
        [DispId(1610743837)]
        double FadingFreqShift {
            get;
            set;
        }
        
        [DispId(1610743839)]
        double FadingPhaseShift {
            get;
            set;
        }
        
        [DispId(1610743824)]
        double RelPathLoss {
            get;
            set;
        }
        
        [DispId(1610743826)]
        double FadingDoppFrequency {
            get;
        }
        
        /// <summary>
        /// Both this method (1610743827) and the read-only property above (1610743826) return a
        /// fading Doppler frequency as a double, under separate DispIds.
        /// </summary>
        [DispId(1610743827)]
        double GetFadingDoppFrequency();
        
        [DispId(1610743828)]
        double FadingDoppVelocity {
            get;
            set;
        }
        
        [DispId(1610743830)]
        double FadingLOSAOA {
            get;
            set;
        }
        
        [DispId(1610743841)]
        FadingSpectrumShapeType FadingSpectrumShape {
            get;
            set;
        }
        
        [DispId(1610743832)]
        double FadingRicianK {
            get;
            set;
        }
        
        [DispId(1610743843)]
        NakagamiMType FadingNakagamiM {
            get;
            set;
        }
        
        [DispId(1610743834)]
        double Delay {
            get;
            set;
        }
        
        [DispId(1610743845)]
        DelayModeType DelayMode {
            get;
            set;
        }
        
        [DispId(1610743847)]
        double DelayOscAmpl {
            get;
            set;
        }
        
        [DispId(1610743849)]
        double DelayOscFreq {
            get;
            set;
        }
        
        /// <summary>
        /// LN flag, rate and standard deviation form a group; only the flag uses VARIANT_BOOL.
        /// </summary>
        [DispId(1610743851)]
        bool IsLNEnabled {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743853)]
        double LNRate {
            get;
            set;
        }
        
        [DispId(1610743855)]
        double LNStdDev {
            get;
            set;
        }
        
        [DispId(1610743857)]
        Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
            get;
        }
    }
}
namespace Miroria.WirelessChEmulator.DriverFunction {
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator.Framework;
    using System;
    using Communication = Miroria.Communication;
    using Connectivity = Miroria.TASCommunications;
    using System.Collections;
    
    /// <summary>
    /// Dispatch-only COM interface: clients reach its two methods only through IDispatch by DispId.
    /// Their signatures match DriverTraceWriteHandler and ProgressWriteHandler at the end of the
    /// file.
    /// </summary>
    [Guid("86B0B9D7-B118-485c-8D5B-BC00EC6FBEE1")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDriverTraceEvents {
        
        [DispId(1610743808)]
        void OnDriverTraceWrite(object sender, Miroria.WirelessChEmulator.DriverFunction.DriverTraceEventArgs args);
        
        [DispId(1610743809)]
        void OnProgressWrite(object sender, Miroria.WirelessChEmulator.DriverFunction.ProgressEventArgs args);
    }
    
    /// <summary>
    /// Autoset progress contract carrying a message, a completion percentage, command info and
    /// instrument errors.
    /// </summary>
    public interface _AutosetProgressEventArgs {
        
        /// <summary>
        /// DispId 0 is DISPID_VALUE, so late-bound clients that read the object as a plain value
        /// get this ToString result. The new keyword marks the redeclaration of object.ToString.
        /// </summary>
        [DispId(0)]
        new string ToString();
        
        [DispId(1610743812)]
        string Message {
            get;
            set;
        }
        
        [DispId(1610743814)]
        double PercentComplete {
            get;
            set;
        }
        
        [DispId(1610743816)]
        Miroria.WirelessChEmulator.DriverFunction.DriverAutosetCmdInfo AutosetCmdInfo {
            get;
            set;
        }
        
        /// <summary>
        /// Typed as an untyped ArrayList, so the element type is not fixed by this contract.
        /// </summary>
        [DispId(1610743818)]
        ArrayList InstrumentErrors {
            get;
            set;
        }
    }
    
    /// <summary>
    /// Complete, WaitingForTrigger, Ranging and Averaging are distinct bits 1, 2, 4 and 8, but the
    /// enum has no Flags attribute, so a combined value such as 3 prints as "3" from ToString.
    /// </summary>
    public enum AutosetStatusType : int {        
        Complete = 1,
        
        WaitingForTrigger = 2,
        
        Ranging = 4,
        
        Averaging = 8,
        
        /// <summary>
        /// InProgress is 0, so default(AutosetStatusType) and any uninitialised field of this type
        /// read as InProgress, which is also aucNone.
        /// </summary>
        InProgress = 0,
        // The names the callers use for the members above.
        aucComplete = Complete,
        aucTrigger = WaitingForTrigger,
        aucRanging = Ranging,
        aucAveraging = Averaging,
        aucNone = InProgress,
    }
    
    /// <summary>
    /// Aliases share values, so comparisons are made by value. A status marshalled as 8 equals
    /// Errored, csAppError and CommandError alike.
    /// </summary>
    public enum CommandStatusType : int {        
        /// <summary>
        /// TimedOut is 65535, away from the bit values Complete 1, InProgress 2, Aborted 4 and
        /// Errored 8.
        /// </summary>
        TimedOut = 65535,
        
        Complete = 1,
        
        Errored = 8,
        
        InProgress = 2,
        
        Aborted = 4,
        // The names the callers use for the members above; csNotExecuted, a command not run, has a value of its own.
        // ToString names a shared value by a binary search over the sorted values: -1 sorts last
        // (unsigned) and so leaves the members above named as before (the remote's AST? reply).
        csExecuted = Complete,
        csNotExecuted = -1,
        csAborted = Aborted,
        csAppError = Errored,
        CommandError = Errored,
        csTimedOut = TimedOut,
    }
    
    /// <summary>
    /// Values rise with severity, each 16 times the last: Information 1, GeneralWarning 16,
    /// FieldMissingWarning 256, RecoverableError 4096, NonRecoverableError 65536. So a status of
    /// 4096 compares greater than any warning.
    /// </summary>
    public enum DEECompileStatusType : int {        
        Information = 1,
        
        NonRecoverableError = 65536,
        
        RecoverableError = 4096,
        
        FieldMissingWarning = 256,
        
        GeneralWarning = 16,
        // The names the callers use for the members above.
        COMPILE_STATUS_OK = Information,
        COMPILE_STATUS_WARNING = GeneralWarning,
        COMPILE_STATUS_WARNING_SIMILAR = FieldMissingWarning,
        COMPILE_STATUS_ERROR_SEMANTIC = RecoverableError,
        COMPILE_STATUS_ERROR_FATAL = NonRecoverableError,
    }
    
    /// <summary>
    /// Autoset is the only member and equals 0, so default(AsyncCmdType) is Autoset.
    /// </summary>
    public enum AsyncCmdType : int {        
        Autoset = 0,
    }
    
    /// <summary>
    /// Same signature as IDriverTraceEvents.OnDriverTraceWrite, so a method of that form can serve
    /// both.
    /// </summary>
    public delegate void DriverTraceWriteHandler(object sender, DriverTraceEventArgs args);
    
    /// <summary>
    /// Same signature as IDriverTraceEvents.OnProgressWrite, taking ProgressEventArgs.
    /// </summary>
    public delegate void ProgressWriteHandler(object sender, ProgressEventArgs args);
}
