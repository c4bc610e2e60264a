/*
 * Declares COM-facing interface contracts only, with no behaviour of their own: progress and trace
 * event arguments, asynchronous and autoset command status, identity strings, a reset call and
 * operation switches. Each interface pairs a fixed Guid with a DispId on every member, and
 * EditorBrowsable(Never) hides it from code completion without blocking its use. Several come as a
 * general form plus TAS4500 and SR5500 forms that repeat most members under the same DispIds.
 * These forms are separate interfaces with no inheritance, so a change to a shared member has to
 * be made in each one.
 */
namespace Miroria.WirelessChEmulator.DriverFunction
{
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator.Framework;
    using Miroria.WirelessChEmulator.Errors;
    
    
    /// <summary>
    /// When exposed to COM, an interface with no InterfaceType attribute is dual. That makes the
    /// Guid, each DispId and the order in which members are declared all part of the binary
    /// contract, and changing any of them breaks callers already built against it.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("C6F37185-8853-4763-BF56-E2648C82D220")]
    public interface _DEECompileProgressEventArgs
    {
        /// <summary>
        /// DispId 0 is the COM default member, so a late-bound caller that reads the object without
        /// naming a member gets the ToString text.
        /// </summary>
        [DispId(0)]
        string ToString();
        
        [DispId(1610743812)]
        string Message { get; set; }
        
        [DispId(1610743814)]
        double PercentComplete { get; set; }
        
        [DispId(1610743816)]
        DEECompileStatusType CompileStatus { get; set; }
        
        [DispId(1610743818)]
        int StateNumber { get; set; }
        
        [DispId(1610743820)]
        System.DateTime TimeStamp { get; set; }
    }
    
    /// <summary>
    /// A reduced form of the compile-progress arguments: Message and PercentComplete keep the same
    /// DispIds as there, but the two are unrelated interfaces, so neither can be used where the
    /// other is expected.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("0846060E-B8BA-4bb6-B39A-F6794F4DC19A")]
    public interface _ProgressEventArgs
    {
        [DispId(1610743812)]
        string Message { get; set; }
        
        [DispId(0)]
        string ToString();
        
        [DispId(1610743814)]
        double PercentComplete { get; set; }
    }
    
    /// <summary>
    /// _DriverAutosetCmdInfo repeats these three members under the same DispIds and adds an autoset
    /// status and an average count. It does not inherit from this interface, so the shared members
    /// are declared twice and must be kept in step.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("EA1ADE08-E335-4ba6-A87A-069DFF38D0BF")]
    public interface _DriverAsyncCmdInfo
    {
        [DispId(1610743812)]
        AsyncCmdType CurrAsyncCmd { get; set; }
        
        [DispId(1610743814)]
        CommandStatusType CommandStatus { get; set; }
        
        [DispId(1610743816)]
        double PercentComplete { get; set; }
    }
    
    [Guid("11A6C80B-B88E-420b-9AD3-CF21E85657A8")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _DriverAutosetCmdInfo
    {
        [DispId(1610743812)]
        AsyncCmdType CurrAsyncCmd { get; set; }
        
        [DispId(1610743814)]
        CommandStatusType CommandStatus { get; set; }
        
        [DispId(1610743816)]
        double PercentComplete { get; set; }
        
        [DispId(1610743818)]
        AutosetStatusType AutosetStatus { get; set; }
        
        [DispId(1610743820)]
        int NumAveragesCompleted { get; set; }
    }
    
    /// <summary>
    /// All members here are read-only. IsASAValid is the only bool, and it is marshalled as
    /// VARIANT_BOOL, so COM sees a 16-bit value with -1 for true and 0 for false rather than a
    /// 4-byte Win32 BOOL.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("01535053-EBF5-43b6-BCAE-BF17354F5605")]
    public interface _DriverIdentity
    {
        [DispId(1610743812)]
        string InstrumentSWVersion { get; }
        
        [DispId(1610743813)]
        string DriverVersion { get; }
        
        [DispId(1610743815)]
        bool IsASAValid
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
        
        [DispId(1610743817)]
        string ASAPassword { get; }
        
        [DispId(1610743818)]
        string ASAExpiration { get; }
        
        [DispId(1610743820)]
        string FWReleaseDate { get; }
        
        [DispId(1610743822)]
        string SWReleaseDate { get; }
        
        [DispId(1610743824)]
        string ModuleVersions { get; }
        
        [DispId(1610743826)]
        string MACAddress { get; }
    }
    
    /// <summary>
    /// Carries only the first two identity strings, under the same DispIds as _DriverIdentity; the
    /// ASA, release-date, module and MAC members are not declared here.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("FC95A68B-6A32-412a-94E7-FFA4C7079372")]
    public interface _TAS4500DriverIdentity
    {
        [DispId(1610743812)]
        string InstrumentSWVersion { get; }
        
        [DispId(1610743813)]
        string DriverVersion { get; }
    }
    
    /// <summary>
    /// Matches _DriverIdentity member for member, DispIds included, but is a separate interface
    /// with its own Guid.
    /// </summary>
    [Guid("BBDB64DF-5BF0-4569-8035-562FDFAF84A0")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _SR5500DriverIdentity
    {
        [DispId(1610743812)]
        string InstrumentSWVersion { get; }
        
        [DispId(1610743813)]
        string DriverVersion { get; }
        
        [DispId(1610743815)]
        bool IsASAValid
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }
        
        [DispId(1610743817)]
        string ASAPassword { get; }
        
        [DispId(1610743818)]
        string ASAExpiration { get; }
        
        [DispId(1610743820)]
        string FWReleaseDate { get; }
        
        [DispId(1610743822)]
        string SWReleaseDate { get; }
        
        [DispId(1610743824)]
        string ModuleVersions { get; }
        
        [DispId(1610743826)]
        string MACAddress { get; }
    }
    
    [Guid("FC021A75-ECB1-4e87-8EA1-419A4ADF575D")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _DriverTraceEventArgs
    {
        [DispId(1610743812)]
        string Message { get; set; }
        
        [DispId(0)]
        string ToString();
    }
    
    /// <summary>
    /// The general, TAS4500 and SR5500 utility interfaces each expose only ResetToDefault under the
    /// same DispId and differ only in Guid.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("3BBCB5CD-3E01-4c47-81F5-3B9FB35B5728")]
    public interface _DriverUtility
    {
        [DispId(1610743812)]
        void ResetToDefault();
    }
    
    [Guid("BCF1E865-A101-4652-B2B0-E43D16361819")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _TAS4500DriverUtility
    {
        [DispId(1610743812)]
        void ResetToDefault();
    }
    
    [Guid("061F4BEB-6A25-4520-BE04-39DF0B71A5D4")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _SR5500DriverUtility
    {
        [DispId(1610743812)]
        void ResetToDefault();
    }
    
    /// <summary>
    /// Holds the operation switches as VARIANT_BOOL properties, with both get and set marshalled,
    /// plus the trace listener, a trace write and a progress-raising call. Of the three operation
    /// interfaces, only this one declares RaiseOnProgressWrite.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("96CC254F-B233-46b8-926A-95DCEFD45412")]
    public interface _DriverOperation
    {
        [DispId(1610743812)]
        bool IsCacheEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743814)]
        bool IsSimulationEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743816)]
        bool IsRangeCheckEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        /// <summary>
        /// Listener sits out of numeric order among its neighbours. Late-bound calls resolve by ID
        /// while early-bound calls resolve by declaration position, so both the ID and the position
        /// must stay as they are.
        /// </summary>
        [DispId(1610743826)]
        MiroriaTraceListener Listener { get; set; }
        
        /// <summary>
        /// flag crosses as a 16-bit VARIANT_BOOL, like the boolean properties, not as a 4-byte
        /// BOOL.
        /// </summary>
        [DispId(1610743820)]
        void TraceWrite([MarshalAs(UnmanagedType.VariantBool)] bool flag, string s);
        
        [DispId(1610743821)]
        void RaiseOnProgressWrite(object sender, ProgressEventArgs args);
        
        [DispId(1610743818)]
        bool IsDriverTraceEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
    }
    
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("F700A726-A91D-4a6e-9DE1-34B6529AFB0F")]
    public interface _TAS4500DriverOperation
    {
        [DispId(1610743812)]
        bool IsCacheEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743814)]
        bool IsSimulationEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        /// <summary>
        /// IsRangeCheckEnabled here is 1610743817, not the 1610743816 used in _DriverOperation, so
        /// a late-bound caller cannot reuse that ID across the two interfaces.
        /// </summary>
        [DispId(1610743817)]
        bool IsRangeCheckEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
        
        [DispId(1610743826)]
        MiroriaTraceListener Listener { get; set; }
        
        [DispId(1610743820)]
        void TraceWrite([MarshalAs(UnmanagedType.VariantBool)] bool flag, string s);
        
        [DispId(1610743818)]
        bool IsDriverTraceEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
    }
    
    /// <summary>
    /// Keeps only the trace switch and TraceWrite, under the same DispIds as _DriverOperation.
    /// TraceWrite is declared first here, so its position differs from the one it has there.
    /// </summary>
    [Guid("2C047C3D-C23E-47f9-AE49-4A6D60BAAF8C")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _SR5500DriverOperation
    {
        [DispId(1610743820)]
        void TraceWrite([MarshalAs(UnmanagedType.VariantBool)] bool flag, string s);
        
        [DispId(1610743818)]
        bool IsDriverTraceEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
    }
}
