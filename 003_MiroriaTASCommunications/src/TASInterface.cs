/*
 * Declares the managed view of a COM object that the program drives through a runtime callable
 * wrapper. No member has a managed body: each call crosses the COM boundary and runs in the
 * object's own implementation. State is read and written through get/set properties, and work is
 * requested through the void methods. The transaction calls pass a TASTransaction by reference, so
 * the COM side can update it or hand back a different object. For an imported interface, the order
 * of declaration fixes the vtable slot each member is called through. The DispIds serve callers
 * that bind late through IDispatch.
 */
namespace Miroria.TASCommunications;

/// <summary>
/// ComImport tells the runtime that the implementation lives in a COM object, not in this assembly.
/// Casting a wrapper to this type makes the runtime call QueryInterface with the GUID declared
/// below. If the object does not answer to that GUID, the cast fails with InvalidCastException.
/// </summary>
[System.Runtime.InteropServices.ComImportAttribute]
[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
[System.Runtime.InteropServices.GuidAttribute("9C58711E-3311-11D5-BB9A-00104BD184C6")]
[System.Runtime.InteropServices.CoClassAttribute(typeof(TASInterfaceClass))]
public interface TASInterface : __TASInterface_Event {
    /// <summary>
    /// The getter and setter share one DispId, as every read-write property here does. A late-bound
    /// caller tells them apart by the property-get or property-put flag, not by the number.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1073938487)]
    Miroria.TASCommunications.TASProgress Progress {
        // InternalCall marks an accessor with no managed code. The runtime routes the call through
        // the COM stub, and a failing HRESULT comes back as a COMException.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1073938487)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1073938487)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        set;
    }

    /// <summary>
    /// This SpecialName method does not stand for a callable function. It reserves vtable space so
    /// that every member declared after it lands in the slot the COM object expects. Removing it,
    /// or moving it, shifts openPort and everything below it onto the wrong functions, so leave it
    /// in place.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialNameAttribute()]
    void _VtblGap8();

    /// <summary>
    /// openPort takes no arguments and returns nothing. Success is signalled only by the call
    /// returning, and failure only by a COMException raised from the HRESULT.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
    void openPort();

    /// <summary>
    /// closePort has the same shape as openPort. It returns no status, so errors reach the caller
    /// only as exceptions.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
    void closePort();

    /// <summary>
    /// DebugMonitorOn has no result. Its effect can only be seen through the other debug members,
    /// such as DebugMonitorVisible.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
    void DebugMonitorOn();

    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
    void DebugMonitorOff();

    /// <summary>
    /// GPIBClose is declared apart from closePort, with its own DispId and vtable slot. The two
    /// names therefore reach different entry points of the COM object.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
    void GPIBClose();

    /// <summary>
    /// The transaction is passed in both directions as an interface pointer. The caller must supply
    /// a variable, not a value. After the call, that variable may refer to a different object, or
    /// to null, if the COM side replaced it, so read results from the variable rather than from a
    /// copy taken before the call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
    void Transact(
                [System.Runtime.InteropServices.InAttribute()]
                [System.Runtime.InteropServices.OutAttribute()]
                [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
                ref Miroria.TASCommunications.TASTransaction transaction);

    /// <summary>
    /// GetTransact has exactly the same signature and marshaling as Transact. Only its DispId and
    /// vtable slot differ, so the two are not interchangeable even though the compiler would accept
    /// either.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
    void GetTransact(
                [System.Runtime.InteropServices.InAttribute()]
                [System.Runtime.InteropServices.OutAttribute()]
                [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
                ref Miroria.TASCommunications.TASTransaction transaction);

    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
    void RemoteEnable();

    /// <summary>
    /// Spoll exchanges a 16-bit signed value both ways. The caller's starting value is sent in, and
    /// the result is read back from the same variable once the call returns.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
    void Spoll(
                [System.Runtime.InteropServices.InAttribute()]
                [System.Runtime.InteropServices.OutAttribute()]
                ref short spollval);

    /// <summary>
    /// The size comes back as a plain 32-bit integer return value, unlike the setter below, which
    /// takes its value by reference.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
    int DebugBuffSizeGet();

    /// <summary>
    /// newSize is passed by reference with In and Out. The COM side can therefore write a different
    /// value back into the caller's variable, so check the variable after the call if the size
    /// actually applied matters.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
    void DebugBuffSizeSet(
                [System.Runtime.InteropServices.InAttribute()]
                [System.Runtime.InteropServices.OutAttribute()]
                ref int newSize);

    /// <summary>
    /// The string is returned as a BSTR. The marshaler copies it into a managed string and frees
    /// the native copy, so the result stays valid after later calls.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
    [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
    string DebugBuffGet();

    /// <summary>
    /// DebugBuffClear returns nothing. Whether the buffer is empty afterwards can only be confirmed
    /// by calling DebugBuffGet.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809393)]
    void DebugBuffClear();

    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
    void DebugMonitorShow();

    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
    void DebugMonitorHide();

    /// <summary>
    /// Without a MarshalAs attribute, a bool on a COM interface method travels as VARIANT_BOOL. The
    /// marshaler maps any nonzero value it receives to true.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
    bool DebugMonitorVisible();

    /// <summary>
    /// The enum crosses as its underlying integer. Nothing on the managed side checks that a value
    /// passed to the setter is a named member, so a cast integer such as (CommModes)99 reaches the
    /// COM object unchanged.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027096)]
    Miroria.TASCommunications.CommModes commMode {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027096)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027096)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// The same enum rule as commMode applies. Any integer cast to CommPorts is forwarded without a
    /// managed check.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
    Miroria.TASCommunications.CommPorts CommPort {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027095)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// BitRates is also forwarded as its underlying integer. Which numbers the COM side accepts is
    /// decided there, not here.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
    Miroria.TASCommunications.BitRates BitRate {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027094)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// This is a 16-bit signed value, so it can only hold -32768 to 32767. A larger int must be
    /// narrowed by the caller before assignment, and an unchecked cast wraps around, for example
    /// 40000 becomes -25536.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027093)]
    short GPIBDirectMaxRespLength {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027093)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027093)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// Busy has a getter only. The state can be read through this interface but never set.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027092)]
    bool Busy {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027092)]
        get;
    }

    /// <summary>
    /// CmdTerm travels as a BSTR in both directions. A null string is sent as a null BSTR, and an
    /// empty string as a zero-length one.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027091)]
    string CmdTerm {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027091)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027091)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    /// <summary>
    /// DataBitValues is forwarded as its underlying integer, with no check that the value is a
    /// named member.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027090)]
    Miroria.TASCommunications.DataBitValues DataBits {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027090)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027090)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// DTO is a 16-bit signed value, limited to -32768 to 32767 like the other short properties.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027089)]
    short DTO {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027089)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027089)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// GPIBAddresses is an enum, so a raw address number has to be cast to it. Nothing on the
    /// managed side rejects values outside its named members.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027088)]
    Miroria.TASCommunications.GPIBAddresses GPIBAddress {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027088)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027088)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// IdleSPoll is a short, the same type that Spoll returns. A value read from one can be stored
    /// in the other without conversion.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027087)]
    short IdleSPoll {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027087)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027087)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// ITCValues is passed through as its underlying integer, with no managed check.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027086)]
    Miroria.TASCommunications.ITCValues ITC {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027086)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027086)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// MAVSPoll is also a 16-bit signed value, the same range as IdleSPoll.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027085)]
    short MAVSPoll {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027085)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027085)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// IsPortOpen is read-only. It can only be changed indirectly, through calls made on the COM
    /// object.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027084)]
    bool IsPortOpen {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027084)]
        get;
    }

    /// <summary>
    /// ParityValues follows the same unchecked enum passing as the other serial settings.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027083)]
    Miroria.TASCommunications.ParityValues Parity {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027083)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027083)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// RespTerm uses the same BSTR rules as CmdTerm, including how null and empty strings are sent.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027082)]
    string RespTerm {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027082)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027082)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    /// <summary>
    /// StopBitValues is forwarded as its underlying integer.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
    Miroria.TASCommunications.StopBitValues StopBits {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027081)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// UseSRQ is a read-write bool, marshaled as VARIANT_BOOL like the other bool members.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
    bool UseSRQ {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027080)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// EABOExpected is a read-write bool with the same marshaling as UseSRQ.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
    bool EABOExpected {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// SkipIBClr is a read-write bool with the same marshaling as the other bool flags.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
    bool SkipIBClr {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// This method follows the same by-reference contract as Transact. The transaction variable may
    /// point to a different object, or to null, once the call returns.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809408)]
    void GPIBInOutValidateTrans(
                [System.Runtime.InteropServices.InAttribute()]
                [System.Runtime.InteropServices.OutAttribute()]
                [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
                ref Miroria.TASCommunications.TASTransaction transaction);

    /// <summary>
    /// RemoveExtraChar is a read-write bool, marshaled as VARIANT_BOOL.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
    bool RemoveExtraChar {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// DelayGPIBTrans is a read-write bool with the same marshaling.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
    bool DelayGPIBTrans {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// The host address is exchanged as a BSTR. Nothing here parses or checks its format before it
    /// reaches the COM object.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
    string RemoteHostIpAddress {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    /// <summary>
    /// The port number is typed as a string, not a number. Callers must format it as text, and
    /// non-numeric text is not rejected on the managed side.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
    string RemotePortNumber {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        [param: System.Runtime.InteropServices.InAttribute()]
        [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        set;
    }

    /// <summary>
    /// WaitForMAVbitClear is a read-write bool.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
    bool WaitForMAVbitClear {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// This property has a setter and no getter, so the value cannot be read back through this
    /// interface. Keep your own copy if it is needed later. It is a 64-bit double.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
    double TimeDelayForMAVbit {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }

    /// <summary>
    /// ReceivedStringBuffer has a getter only and returns a fresh managed copy of a BSTR on every
    /// read.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027137)]
    string ReceivedStringBuffer {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027137)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        get;
    }

    /// <summary>
    /// Without MarshalAs, a byte array passed by reference travels as a SAFEARRAY of bytes. The COM
    /// side can allocate and return a new array, so read the data from aByteBuffer after the call,
    /// not from the array that was passed in.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809448)]
    void ReceivedByteArrBuffer(
                [System.Runtime.InteropServices.InAttribute()]
                [System.Runtime.InteropServices.OutAttribute()]
                ref byte[] aByteBuffer);

    /// <summary>
    /// ClearResponseArray returns nothing. Its effect can only be seen by reading
    /// ReceivedStringBuffer or ReceivedByteArrBuffer afterwards.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispIdAttribute(1610809487)]
    void ClearResponseArray();

    /// <summary>
    /// RaiseEtherPortResetErr is a read-write bool. Any error the COM object raises reaches managed
    /// code as a COMException.
    /// </summary>
    [System.Runtime.InteropServices.DispIdAttribute(1745027216)]
    bool RaiseEtherPortResetErr {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027216)]
        get;

        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027216)]
        [param: System.Runtime.InteropServices.InAttribute()]
        set;
    }
}
