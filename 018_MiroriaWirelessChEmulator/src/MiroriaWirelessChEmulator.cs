/*
 * Declares the COM-visible contracts of the wireless channel emulator driver: an instrument
 * interface, a channel-list interface, a channel interface, correlation, DEE, emulation and
 * interferer interfaces, and suite-level correlation, DEE and emulation interfaces. None of them
 * holds code; each pins its interface identity with a GuidAttribute and nearly every member with a
 * DispIdAttribute, so late-bound COM callers bind by those ids rather than by declaration order or
 * name. The instrument interface reaches the driver's helper objects (channels, communication,
 * correlation, DEE, emulation, range checking) through get-only properties, and the channel
 * interface does the same for its interferer and range checker. Boolean members spell out their
 * marshaling, mostly as VARIANT_BOOL, so COM clients see a fixed width and truth value.
 */
namespace Miroria.WirelessChEmulator
{
  /// <summary>
  /// Instrument-level contract. EditorBrowsable(Never) hides it from IDE completion lists without
  /// affecting COM, and the GuidAttribute fixes the interface id, so changing that string or any
  /// DispId breaks clients already compiled against the old values.
  /// </summary>
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  [System.Runtime.InteropServices.GuidAttribute("30E50D76-E89F-433a-A0C6-C108F48A8176")]
  public interface _SR5500
  {
    /// <summary>
    /// DispIds are not assigned in file order (Init5500 is 1610743863, the next member 1610743920,
    /// then 1610743864), so a new member needs an id unused in this interface, not simply the next
    /// number in sequence.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743863)]
    void Init5500();
    [System.Runtime.InteropServices.DispIdAttribute(1610743920)]
    void ExposeAndSendDirtyParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743864)]
    void Init5500WithoutFailure();
    [System.Runtime.InteropServices.DispIdAttribute(1610743865)]
    void UnInit5500();
    [System.Runtime.InteropServices.DispIdAttribute(1610743815)]
    void ReCalcPathLoss();
    [System.Runtime.InteropServices.DispIdAttribute(1610743866)]
    void QueryInstrOptions();
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    void CreateStateCmd();
    /// <summary>
    /// The force flag is passed by ref, so any value the implementation stores in it is seen by the
    /// caller after the call returns.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743817)]
    void FillChanOutputLvl(
                System.Byte[] buf, 
                ref System.Boolean force);
    [System.Runtime.InteropServices.DispIdAttribute(1610743867)]
    void FillChanIntDetails();
    [System.Runtime.InteropServices.DispIdAttribute(1610743868)]
    void HaveChanIntDetailsChanged();
    /// <summary>
    /// CreateCmd, CreateRcvCmd and ConvertCmdRcvd all take a ParamElement; ConvertCmdRcvd also
    /// takes a string and returns System.Object, so its caller must cast the result to the type it
    /// expects.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    void CreateCmd(
                Miroria.WirelessChEmulator.Framework.ParamElement P);
    [System.Runtime.InteropServices.DispIdAttribute(1610743819)]
    System.String CreateRcvCmd(
                Miroria.WirelessChEmulator.Framework.ParamElement P);
    [System.Runtime.InteropServices.DispIdAttribute(1610743820)]
    System.Object ConvertCmdRcvd(
                Miroria.WirelessChEmulator.Framework.ParamElement P, 
                System.String str);
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    void ConfigureChannels();
    /// <summary>
    /// VariantBool marshals the flag as a 16-bit VARIANT_BOOL in which true is -1 and false is 0;
    /// the interop layer converts it to and from System.Boolean on both the getter and the setter.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    System.Boolean IsConfigured {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743823)]
    void ExposeAllParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743869)]
    void EnqueueDirtyParams();
    /// <summary>
    /// Returns an array of System.Array, the same type PerformErrorCheck accepts, so a result from
    /// this call can be passed straight to it.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743870)]
    System.Array[] PerformCmdIO();
    /// <summary>
    /// COM has no overloading, so each variant gets its own name and DispId: the _2 form takes a
    /// string command and EnqueueCmd takes raw bytes.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743872)]
    void EnqueueCmd_2(System.String cmd);
    [System.Runtime.InteropServices.DispIdAttribute(1610743871)]
    void EnqueueCmd(System.Byte[] cmd);
    /// <summary>
    /// Same split for the enqueue-and-send pair: the string form returns a string and the byte form
    /// returns a byte array, so a caller gets back the representation it sent.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743874)]
    System.String EnqueueAndSendCmd_2(System.String cmd);
    [System.Runtime.InteropServices.DispIdAttribute(1610743873)]
    System.Byte[] EnqueueAndSendCmd(System.Byte[] cmd);
    [System.Runtime.InteropServices.DispIdAttribute(1610743875)]
    void PerformErrorCheck(System.Array[] retvals);
    /// <summary>
    /// Both Fire_ methods take a sender object plus a typed argument object, the usual .NET
    /// event-handler shape.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743860)]
    void Fire_OnCoupledParamChange(
                System.Object sender, 
                Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs args);
    [System.Runtime.InteropServices.DispIdAttribute(1610743861)]
    void Fire_OnAutosetProgressChange(
                System.Object sender, 
                Miroria.WirelessChEmulator.DriverFunction.AutosetProgressEventArgs args);
    [System.Runtime.InteropServices.DispIdAttribute(1610743836)]
    void ResetToDefault();
    [System.Runtime.InteropServices.DispIdAttribute(1610743822)]
    void ExposeDirtyParams();
    /// <summary>
    /// The flag is split across two members with different DispIds, 1610743824 and 1610743825: this
    /// one can only be written and IsExtFreqRangeAvailable_2 can only be read, so a COM client
    /// writes and reads it under different names.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743824)]
    System.Boolean IsExtFreqRangeAvailable {
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743825)]
    System.Boolean IsExtFreqRangeAvailable_2 {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
    }
    /// <summary>
    /// Enum-typed members carry no MarshalAs, so they cross the COM boundary as their underlying
    /// integer value.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743826)]
    Miroria.WirelessChEmulator.RFFrequencyModeType RFFrequencyMode {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743828)]
    System.Boolean ShouldConnectOnError {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    /// <summary>
    /// DisableParamDownload and EnableParamDownload take no arguments and return nothing, so
    /// callers can tell whether download is on only by tracking their own calls.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743830)]
    void DisableParamDownload();
    [System.Runtime.InteropServices.DispIdAttribute(1610743831)]
    void EnableParamDownload();
    [System.Runtime.InteropServices.DispIdAttribute(1610743876)]
    void UpdateFreqModeRangeChanges();
    /// <summary>
    /// IndexerName renames the indexer's property to Channel: C# callers write obj[i], while COM
    /// and other languages see a property called Channel that takes an Int32 index.
    /// </summary>
    [System.Runtime.CompilerServices.IndexerName("Channel")]
    [System.Runtime.InteropServices.DispIdAttribute(1610743832)]
    Miroria.WirelessChEmulator.ChannelObj this[System.Int32 index] {
      get;
    }
    /// <summary>
    /// Adds a channel described by its input source, output sink and path count; NumChannels,
    /// below, is get-only, so AddChannel and ClearChannels are the only members here that change
    /// the channel set.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743833)]
    void AddChannel(
                Miroria.WirelessChEmulator.ChanInputSourceType inputSource, 
                Miroria.WirelessChEmulator.ChanOutputSinkType outputSink, 
                System.Int32 numPaths);
    [System.Runtime.InteropServices.DispIdAttribute(1610743834)]
    void ClearChannels();
    [System.Runtime.InteropServices.DispIdAttribute(1610743835)]
    System.Int32 NumChannels {
      get;
    }
    /// <summary>
    /// These helper objects are exposed through get-only properties, so a client can use them but
    /// cannot replace them through this interface.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743837)]
    Miroria.Communication.DriverComm Comm {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743838)]
    Miroria.WirelessChEmulator.DriverFunction.DriverIdentity Identity {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743839)]
    Miroria.WirelessChEmulator.DriverFunction.DriverOperation Operation {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743842)]
    Miroria.WirelessChEmulator.RealTime.DriverRealTime RealTime {
      get;
    }
    /// <summary>
    /// Three separate members restart, abort and start the real-time server; none returns a status,
    /// so failures can only reach the caller as exceptions or COM error results.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743843)]
    void RestartRTServer();
    [System.Runtime.InteropServices.DispIdAttribute(1610743844)]
    void AbortRTServer();
    [System.Runtime.InteropServices.DispIdAttribute(1610743877)]
    void StartRTServer();
    /// <summary>
    /// The (object, EventArgs) signature matches System.EventHandler, so this method can be
    /// attached directly to any event of that type.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743878)]
    void RecoverRTThread(
                System.Object obj, 
                System.EventArgs args);
    [System.Runtime.InteropServices.DispIdAttribute(1610743845)]
    Miroria.WirelessChEmulator.DriverEmulation Emulation {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743879)]
    Miroria.WirelessChEmulator.SR5500InstrOptions InstrOptions {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743840)]
    Miroria.WirelessChEmulator.DriverFunction.DriverUtility Utility {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743841)]
    Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
      get;
    }
    /// <summary>
    /// Shares the System.EventHandler signature with RecoverRTThread, so it can be subscribed to
    /// the same kind of event.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743880)]
    void Raise_onRecoverRTServer(
                System.Object sender, 
                System.EventArgs args);
    /// <summary>
    /// The _2 form takes a file name and handle and returns an SR5500, whereas LoadConfigFile_COM
    /// loads into the Instrument passed in and returns nothing.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743882)]
    Miroria.WirelessChEmulator.SR5500 LoadConfigFile_COM_2(
                System.String fileName, 
                System.String instrHandle);
    [System.Runtime.InteropServices.DispIdAttribute(1610743881)]
    void LoadConfigFile_COM(
                Miroria.WirelessChEmulator.Instrument instr, 
                System.String fileName, 
                System.String instrHandle);
    [System.Runtime.InteropServices.DispIdAttribute(1610743846)]
    void CancelAsyncCmd();
    /// <summary>
    /// Both async settings are plain Int32 values with getters and setters; no unit or range is
    /// declared at this level.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743847)]
    System.Int32 AsyncCmdTimeInterval {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743849)]
    System.Int32 AsyncCmdTimeout {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743921)]
    Miroria.WirelessChEmulator.DriverDEE DEE {
      get;
    }
    /// <summary>
    /// Three save variants write to a caller-supplied Stream: this one takes only the stream and
    /// handle, SaveConfigFile adds a MiroriaSystemSchema, and SaveConfigFile_3 adds a file name as
    /// well.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743922)]
    void SaveConfigFile_2(
                System.IO.Stream strm, 
                System.String instrHandle);
    [System.Runtime.InteropServices.DispIdAttribute(1610743923)]
    void SaveConfigFile(
                System.IO.Stream strm, 
                System.String instrHandle, 
                Miroria.WirelessChEmulator.MiroriaSystemSchema sch);
    [System.Runtime.InteropServices.DispIdAttribute(1610743924)]
    void SaveConfigFile_3(
                System.IO.Stream strm, 
                System.String instrHandle, 
                Miroria.WirelessChEmulator.MiroriaSystemSchema sch, 
                System.String fileName);
    [System.Runtime.InteropServices.DispIdAttribute(1610743936)]
    Miroria.WirelessChEmulator.DriverCorrelation Correlation {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743938)]
    void LaunchAPIFrontPanel();
    [System.Runtime.InteropServices.DispIdAttribute(1610743939)]
    void LaunchAPIFrontPanelDebug(System.String pword);
    [System.Runtime.InteropServices.DispIdAttribute(1610743940)]
    void HaveChanRelPowCombineDetailsChanged();
    [System.Runtime.InteropServices.DispIdAttribute(1610743941)]
    void FillChanRelPowCombineDetails();
    /// <summary>
    /// Get-only, so a client can observe the reference status but never set it.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743942)]
    Miroria.WirelessChEmulator.RefStatusType RefStatus {
      get;
    }
    /// <summary>
    /// The _2 forms of the front-panel launchers add a title string to the single-argument
    /// versions.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743944)]
    void LaunchAPIFrontPanel_2(System.String title);
    [System.Runtime.InteropServices.DispIdAttribute(1610743946)]
    System.Boolean SyncState {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743948)]
    System.Boolean IsActiveInSuite {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743950)]
    void LaunchAPIFrontPanelDebug_2(
                System.String pword, 
                System.String title);
    /// <summary>
    /// Unlike the extended-range flag, this one has no setter in this interface.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743952)]
    System.Boolean IsMidFreqRangeAvailable {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
    }
  }
  
  /// <summary>
  /// Channel collection contract. It declares the members of System.Collections.ICollection, but
  /// IsSynchronized and Count appear as plain get_ methods while SyncRoot stays a property.
  /// </summary>
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  [System.Runtime.InteropServices.GuidAttribute("C2A5FB81-FF30-4662-A744-797DBB328343")]
  public interface _SR5500ChannelList
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    void CopyTo(
                System.Array myArr, 
                System.Int32 index);
    /// <summary>
    /// DispId -4 is the standard COM enumerator id, so Visual Basic style For Each loops over this
    /// object reach GetEnumerator through it.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(-4)]
    System.Collections.IEnumerator GetEnumerator();
    /// <summary>
    /// The return MarshalAs sits before the DispId here; attribute order has no effect, and the
    /// result still crosses as a VARIANT_BOOL.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs((
                System.Runtime.InteropServices.UnmanagedType.VariantBool))]
    [System.Runtime.InteropServices.DispIdAttribute(1610743815)]
    System.Boolean get_IsSynchronized();
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    System.Object SyncRoot {
      get;
    }
    /// <summary>
    /// Declared as a method rather than a Count property, so COM clients call get_Count() instead
    /// of reading a property.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743813)]
    System.Int32 get_Count();
  }
  
  /// <summary>
  /// Single-channel contract: command building, parameter exposure, auto-set control, measurements
  /// and per-channel settings, each with its own DispId.
  /// </summary>
  [System.Runtime.InteropServices.GuidAttribute("5FB1793A-DD4B-4d79-8FD9-C4AB74280669")]
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  public interface _SR5500ChannelObj
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    void CreateCmd(
                Miroria.WirelessChEmulator.Framework.ParamElement P);
    [System.Runtime.InteropServices.DispIdAttribute(1610743817)]
    System.String CreateRcvCmd(
                Miroria.WirelessChEmulator.Framework.ParamElement P);
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    System.Object ConvertCmdRcvd(
                Miroria.WirelessChEmulator.Framework.ParamElement P, 
                System.String str);
    /// <summary>
    /// Takes a channel index and a byte buffer; the interface says nothing about how much of the
    /// buffer is written or what size it must be.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743819)]
    void CreateChannelConfCmd(
                System.Int32 chanIndex, 
                System.Byte[] buf);
    /// <summary>
    /// The four Dbin members create commands, expose dirty or all parameters, and reset, mirroring
    /// the general CreateCmd, ExposeDirtyParams, ExposeAllParams and ResetToDefault members below.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743862)]
    void CreateDbinCmd();
    [System.Runtime.InteropServices.DispIdAttribute(1610743863)]
    void ExposeDirtyDbinParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743864)]
    void ExposeAllDbinParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743865)]
    void ResetDbinParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743866)]
    void UpdateBDPathParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743867)]
    void EnqueueDirtyParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743823)]
    void ResetToDefault();
    [System.Runtime.InteropServices.DispIdAttribute(1610743822)]
    void ExposeAllParams();
    [System.Runtime.InteropServices.DispIdAttribute(1610743821)]
    void ExposeDirtyParams();
    /// <summary>
    /// AutoSet, BeginAutoSet and CancelAutoSet all return void; any progress is reported outside
    /// this interface, for example through the instrument's Fire_OnAutosetProgressChange.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743824)]
    void AutoSet();
    [System.Runtime.InteropServices.DispIdAttribute(1610743825)]
    void BeginAutoSet();
    [System.Runtime.InteropServices.DispIdAttribute(1610743826)]
    void CancelAutoSet();
    [System.Runtime.InteropServices.DispIdAttribute(1610743829)]
    System.Boolean IsByPassed {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    /// <summary>
    /// Uses id 1610743812, the same value IsConfigured uses in the instrument interface; DispIds
    /// only need to be unique within one interface, so the reuse does not clash.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    System.Int32 ChanIndex {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743827)]
    System.Double ChanOutputLevel {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743831)]
    Miroria.WirelessChEmulator.ChanInputSourceType InputSource {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743832)]
    Miroria.WirelessChEmulator.ChanOutputSinkType OutputSink {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743833)]
    System.Int32 NumPaths {
      get;
    }
    /// <summary>
    /// SpecialName and no DispIdAttribute: the method keeps its accessor-style name, and its
    /// dispatch id is assigned when the type library is generated rather than fixed here, so the id
    /// may shift if members change.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    Miroria.WirelessChEmulator.PathObj get_Path(System.Int32 i);
    [System.Runtime.InteropServices.DispIdAttribute(1610743815)]
    void ConfigurePaths();
    [System.Runtime.InteropServices.DispIdAttribute(1610743813)]
    System.Boolean IsConfigured {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743835)]
    System.Double CarrierFrequency {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743837)]
    System.Double ChanInputLevel {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743839)]
    System.Double ChanCrestFactor {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743841)]
    System.Double ChanDutyCycle {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743843)]
    System.Int32 NumActiveDelayBins {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743845)]
    System.Double BDStateDuration {
      get;
      set;
    }
    /// <summary>
    /// Write-only, so the delay-bin values cannot be read back through this interface;
    /// NumActiveDelayBins is the readable related setting.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743849)]
    System.Double[] BDDelayBins {
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743850)]
    Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743851)]
    System.Double ReceiverBandwidth {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743853)]
    Miroria.WirelessChEmulator.DriverInterferer Interferer {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743854)]
    Miroria.WirelessChEmulator.MeasurementModeType MeasMode {
      get;
      set;
    }
    /// <summary>
    /// Averaging is set as an Int32 exponent rather than a count, here and in
    /// MeasOutputNumAvgsExponent.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743856)]
    System.Int32 MeasNumAveragesExponent {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743858)]
    System.Double MeasTrigThreshold {
      get;
      set;
    }
    /// <summary>
    /// Unlike the other flags, this one is marshaled as U1, a one-byte value, so COM callers
    /// receive a byte-wide boolean instead of a 16-bit VARIANT_BOOL.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743872)]
    System.Boolean IsOverloaded {
      [return: System.Runtime.InteropServices.MarshalAs(
             System.Runtime.InteropServices.UnmanagedType.U1)]
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743873)]
    void ClearOverloadStatus();
    /// <summary>
    /// Current measured input and output levels are get-only, so they can be read but never written
    /// through this interface.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743874)]
    System.Double CurrMeasInputLevel {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743875)]
    System.Double CurrMeasOutputLevel {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743876)]
    System.Double OutputLevelOffset {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743878)]
    Miroria.WirelessChEmulator.OutputPowerMeasModeType OutputPowerMeasMode {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743880)]
    System.Int32 MeasOutputNumAvgsExponent {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743882)]
    System.Double IFCenterFreq {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743884)]
    System.Double ChanRelPowerCombine {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743886)]
    System.Int32 OutputPowerMeasTimeout {
      get;
      set;
    }
    /// <summary>
    /// CorrCoeff has both getter and setter, unlike the write-only array properties elsewhere in
    /// these interfaces.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743888)]
    System.Double[] CorrCoeff {
      get;
      set;
    }
    /// <summary>
    /// Get-only count; the interface offers no setter or method that changes it directly.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743890)]
    System.Int32 NumLNPathsEnabled {
      get;
    }
  }
  
  /// <summary>
  /// Correlation contract. Here RangeChecker has a setter as well as a getter, unlike the get-only
  /// RangeChecker on the instrument and channel interfaces.
  /// </summary>
  [System.Runtime.InteropServices.GuidAttribute("16BCE7E2-DA1A-4b6d-AD93-2F4E31151861")]
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  public interface _SR5500DriverCorrelation
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
      get;
      set;
    }
    /// <summary>
    /// The vector can only be written as a whole; single values are read back through
    /// get_CorrelationParam(index), and IsCorrelationValid reports validity as a VARIANT_BOOL.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    System.Double[] CorrelationVec {
      set;
    }
    /// <summary>
    /// Like get_Path, it has SpecialName and no DispId, so its dispatch id is assigned when the
    /// type library is generated.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    System.Double get_CorrelationParam(System.Int32 index);
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    System.Boolean IsCorrelationValid {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743820)]
    Miroria.WirelessChEmulator.CorrModeType RayleighCorrMode {
      get;
      set;
    }
    /// <summary>
    /// Same write-whole, read-by-index pattern: AWGNCorrVec is set-only, values are read through
    /// the AWGNCorrParam indexer, and IsAWGNCorrValid reports validity.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743822)]
    System.Double[] AWGNCorrVec {
      set;
    }
    [System.Runtime.CompilerServices.IndexerName("AWGNCorrParam")]
    [System.Runtime.InteropServices.DispIdAttribute(1610743824)]
    System.Double this[System.Int32 index] {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743826)]
    System.Boolean IsAWGNCorrValid {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
    }
  }
  
  /// <summary>
  /// DEE contract: enable flag, compilation control and status, play mode, state count and file
  /// settings.
  /// </summary>
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  [System.Runtime.InteropServices.GuidAttribute("8CFD1C79-1364-4cb2-9D9B-F822B192F7D2")]
  public interface _SR5500DriverDEE
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    System.Boolean IsEnabled {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
      [param: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      set;
    }
    /// <summary>
    /// Compilation need is exposed twice, as a property and as GetNeedsCompilation(), each with its
    /// own DispId and each returned as VARIANT_BOOL.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    System.Boolean NeedsCompilation {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
    }
    [return: System.Runtime.InteropServices.MarshalAs((
                System.Runtime.InteropServices.UnmanagedType.VariantBool))]
    [System.Runtime.InteropServices.DispIdAttribute(1610743815)]
    System.Boolean GetNeedsCompilation();
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    System.String SSXFile {
      get;
      set;
    }
    /// <summary>
    /// A System.Diagnostics.TraceSwitch can be read or replaced here, and its Level is what trace
    /// calls compare against when filtering messages.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743821)]
    System.Diagnostics.TraceSwitch CompilerMsgLevSwitch {
      get;
      set;
    }
    /// <summary>
    /// The parameter carries its own VariantBool marshaling, so COM callers must pass a 16-bit
    /// VARIANT_BOOL where true is -1.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    void StartCompile([System.Runtime.InteropServices.MarshalAs((
                System.Runtime.InteropServices.UnmanagedType.VariantBool))] System.Boolean forceCompile);
    [System.Runtime.InteropServices.DispIdAttribute(1610743819)]
    void AbortCompile();
    [System.Runtime.InteropServices.DispIdAttribute(1610743823)]
    Miroria.WirelessChEmulator.DEEPlayModeType DEEPlayMode {
      get;
      set;
    }
    /// <summary>
    /// Status is returned as an event-args object, so polling callers get the same type that event
    /// subscribers receive.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743820)]
    Miroria.WirelessChEmulator.DriverFunction.DEECompileProgressEventArgs CurrentCompileStatus {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743825)]
    System.Int32 NumStates {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743827)]
    System.String FileKey {
      get;
      set;
    }
  }
  
  /// <summary>
  /// Emulation contract: a read-only state plus Play, Stop and Pause; the state getter has id
  /// 1610743816 even though it is declared before the commands numbered 1610743812 to 1610743814.
  /// </summary>
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  [System.Runtime.InteropServices.GuidAttribute("B2B26431-65FE-4fab-8619-C12FF04C3892")]
  public interface _SR5500DriverEmulation
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    Miroria.WirelessChEmulator.EmulationStateType EmulationState {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    void Play();
    [System.Runtime.InteropServices.DispIdAttribute(1610743813)]
    void Stop();
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    void Pause();
  }
  
  /// <summary>
  /// Interferer contract with a read-write range checker, mode, bandwidth and
  /// carrier-to-interference ratio, all settable by clients.
  /// </summary>
  [System.Runtime.InteropServices.GuidAttribute("368D3B96-7573-44b5-A2A9-E85CBE8EDFFE")]
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  public interface _SR5500DriverInterferer
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    Miroria.WirelessChEmulator.InterfererModeType Mode {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    System.Double Bandwidth {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    System.Double CToIRatio {
      get;
      set;
    }
  }
  
  /// <summary>
  /// Suite correlation contract. CorrMatrix is write-only; its values are read back one at a time
  /// through the CorrMatrixElem indexer, with NumCorrElements giving the count.
  /// </summary>
  [System.Runtime.InteropServices.GuidAttribute("E3AE3C7D-7312-44f3-9F19-E6A8A3650208")]
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  public interface _SR5500DriverSuiteCorrelation
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    Miroria.WirelessChEmulator.SuiteCorrelMode CorrMode {
      get;
      set;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    System.Double[] CorrMatrix {
      set;
    }
    /// <summary>
    /// Takes a matrix as a parameter and returns a RangeContainer.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    Miroria.WirelessChEmulator.Framework.RangeContainer CorrRange(System.Double[] corrMatrix);
    [System.Runtime.InteropServices.DispIdAttribute(1610743820)]
    Miroria.WirelessChEmulator.SuiteCorrelType SuiteCorrType {
      get;
      set;
    }
    /// <summary>
    /// Validity of the suite correlation is read-only and returned as VARIANT_BOOL.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    System.Boolean IsSuiteCorrValid {
      [return: System.Runtime.InteropServices.MarshalAs((
                    System.Runtime.InteropServices.UnmanagedType.VariantBool))]
      get;
    }
    /// <summary>
    /// IndexerName makes the indexer appear to COM and other languages as a property named
    /// CorrMatrixElem.
    /// </summary>
    [System.Runtime.CompilerServices.IndexerName("CorrMatrixElem")]
    [System.Runtime.InteropServices.DispIdAttribute(1610743822)]
    System.Double this[System.Int32 index] {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743824)]
    System.Int32 NumCorrElements {
      get;
    }
  }

  /// <summary>
  /// Suite DEE contract: both state properties are get-only, so clients change them only through
  /// the enable, disable and play-mode methods.
  /// </summary>
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  [System.Runtime.InteropServices.GuidAttribute("C4F7F495-9C04-453c-814B-35C84D51D989")]
  public interface _SR5500DriverSuiteDEE
  {
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    Miroria.WirelessChEmulator.SuiteDEEPlayModeType SuiteDEEPlayMode {
    get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    Miroria.WirelessChEmulator.SuiteDEEEnabledStateType SuiteDEEEnableState {
    get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743816)]
    void SuiteEnableDEE();
    [System.Runtime.InteropServices.DispIdAttribute(1610743817)]
    void SuiteDisableDEE();
    /// <summary>
    /// Takes a DEEPlayModeType, while SuiteDEEPlayMode returns a SuiteDEEPlayModeType, so the value
    /// read back is not the type that was passed in.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743818)]
    void SetSuiteDEEPlayMode(
                Miroria.WirelessChEmulator.DEEPlayModeType playMode);
  }
  
  /// <summary>
  /// Suite emulation contract, with the same read-only state and play, pause and stop shape as the
  /// single-instrument emulation interface but with Suite-prefixed names.
  /// </summary>
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  [System.Runtime.InteropServices.GuidAttribute("8D8BE74C-01CA-4e17-9CA9-1A09D28E4829")]
  public interface _SR5500DriverSuiteEmulation
  {
    /// <summary>
    /// The state getter has id 1610743815 and the three commands use 1610743812 to 1610743814, so
    /// ids again do not follow file order.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1610743815)]
    Miroria.WirelessChEmulator.SuiteEmulationStateType SuiteEmulationState {
      get;
    }
    [System.Runtime.InteropServices.DispIdAttribute(1610743812)]
    void SuitePlay();
    [System.Runtime.InteropServices.DispIdAttribute(1610743813)]
    void SuitePause();
    [System.Runtime.InteropServices.DispIdAttribute(1610743814)]
    void SuiteStop();
  }
}
