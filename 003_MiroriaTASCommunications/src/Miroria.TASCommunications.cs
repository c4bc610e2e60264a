/*
 * Declares managed bindings for a COM type library. TASTransaction is the object that is handed
 * around: it holds a command (as a string or as bytes), the settings that go with the command, and
 * the data read back. The _TASInterface port methods Transact, GetTransact and
 * GPIBInOutValidateTrans take that object by reference, so the port side can read and change it in
 * place. Other declarations cover a progress interface, two outgoing dispatch interfaces with
 * matching delegate and event types, and enums for timeouts, error actions, database operations
 * and port numbers. No member has a managed body, so every call goes through the runtime to the
 * COM object.
 */
namespace Miroria.TASCommunications {
    /// <summary>
    /// With CoClassAttribute, `new TASTransaction()` compiles and creates a TASTransactionClass
    /// instance. The interface has no InterfaceType setting, so it is dual and managed calls bind
    /// by vtable position. Members must therefore keep their order, and none may be inserted or
    /// removed. ComConversionLoss marks that some type information could not be expressed in this
    /// declaration.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.ComConversionLossAttribute, System.Runtime.InteropServices.GuidAttribute("9C93DDA7-ECA1-4561-8CB7-BB076BAC646C"), System.Runtime.InteropServices.TypeLibTypeAttribute((short)16), System.Runtime.InteropServices.CoClassAttribute(typeof(TASTransactionClass))]
    public interface TASTransaction {
        /// <summary>
        /// Only a getter is declared, so managed code can read this value but not assign it. The
        /// BSTR result becomes a new managed string on each read.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        string resp {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027076)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        bool InComm {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027075)]
            get;
        }
        
        /// <summary>
        /// Both accessors marshal through BSTR, and a null string is passed across as a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        string cmd {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027074)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027074)]
            [param: System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// The enum crosses as its underlying int. Any integer cast to TimeoutValues, for example
        /// (TimeoutValues)45, reaches the COM side unchecked. The enum itself does not state a
        /// unit.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        Miroria.TASCommunications.TimeoutValues RespTimeout {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027073)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027073)]
            [param: System.Runtime.InteropServices.In]
            set;
        }
        
        /// <summary>
        /// A bool in a COM interface marshals as VARIANT_BOOL by default, so true and false map to
        /// that type's two values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        bool RespExpect {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027072)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027072)]
            [param: System.Runtime.InteropServices.In]
            set;
        }
        
        /// <summary>
        /// This property is get-only, while the byte command is set through set_ByteCmd below, not
        /// through a property.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        string ByteArrToString {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// The ByteCmd setter appears as a standalone SpecialName method with no getter, so C# must
        /// call set_ByteCmd(ref arr) directly. The array is passed in and out as a SAFEARRAY of
        /// bytes, so the variable may refer to a different array after the call.
        /// </summary>
        [System.Runtime.CompilerServices.SpecialNameAttribute(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        void set_ByteCmd([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] value);
        
        /// <summary>
        /// GetByteArr, SetByteArr and GetByteArrResp share their DispIds with the same-named
        /// members of _TASTransaction. All three take ref byte[], even SetByteArr, so a readonly
        /// field or an expression has to be copied into a local first.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809354)]
        void GetByteArr([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] byteCmdArr);
        
        /// <summary>
        /// Both accessors are declared, so the flag can be read back after setting it, and it
        /// marshals as VARIANT_BOOL.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        bool IsCmdTypeString {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027077)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027077)]
            [param: System.Runtime.InteropServices.In]
            set;
        }
        
        /// <summary>
        /// Passing by reference lets the callee write back into the caller's variable, so that
        /// variable should not be assumed unchanged afterwards.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809359)]
        void SetByteArr([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] vNewValue);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809361)]
        void GetByteArrResp([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] aByteArrResp);
        
        [System.Runtime.InteropServices.DispIdAttribute(1745027084)]
        string ByteArrRespStrVal {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027084)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// The length is a short, so values above 32767 cannot be represented through this
        /// property.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1745027083)]
        short ByteArrLen {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1745027083)]
            get;
        }
    }
    
    /// <summary>
    /// Several names share one value here, so the names are not one-to-one with values.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("9C587114-3311-11D5-BB9A-00104BD184C6")]
    public enum TimeoutValues {
        /// <summary>
        /// tasShort is 10, and the next three names are defined as equal to it.
        /// </summary>
        tasShort = 10,
        
        /// <summary>
        /// Tout_10, TIMEOUT_10 and ccCmdResp all equal tasShort (10). They compare equal,
        /// Enum.ToString on 10 may return any of the four names, and a switch cannot list two of
        /// them as separate cases.
        /// </summary>
        Tout_10 = tasShort,
        
        TIMEOUT_10 = tasShort,
        
        ccCmdResp = tasShort,
        
        tasMedium = 30,
        
        tasLong = 60,
        
        tasVeryLong = 120,
        
        /// <summary>
        /// The named timeouts run 10, 30, 60, 120, 480. tasSuperLong is four times tasVeryLong,
        /// which is twice tasLong.
        /// </summary>
        tasSuperLong = 480,
    }
    
    /// <summary>
    /// This interface is vtable-bound, so the order of the declarations below is the slot order on
    /// the COM object. Because PreserveSig is not set, a failing HRESULT from any method surfaces
    /// as an exception, usually COMException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.GuidAttribute("EF30B0BB-B0C7-42DF-9FED-0D5E6B07FFD2"), System.Runtime.InteropServices.TypeLibTypeAttribute((short)4304)]
    public interface _TASInterface {
        /// <summary>
        /// The placeholder fills vtable slots ahead of openPort, so that openPort and every later
        /// method land on the slot the COM object expects. Removing it would shift each following
        /// call onto the wrong entry.
        /// </summary>
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        void _VtblGap8();
        
        /// <summary>
        /// Takes no arguments and returns nothing, so the only sign of failure is the exception
        /// raised from the returned HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        void openPort();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        void closePort();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        void DebugMonitorOn();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        void DebugMonitorOff();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        void GPIBClose();
        
        /// <summary>
        /// The transaction goes by reference as an interface pointer, and the callee may replace
        /// it. Read results from the variable passed in after the call, not from a copy taken
        /// before it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        void Transact([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Miroria.TASCommunications.TASTransaction transaction);
        
        /// <summary>
        /// Same by-reference contract as Transact: the variable can point to a different
        /// transaction object when the call returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        void GetTransact([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Miroria.TASCommunications.TASTransaction transaction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        void RemoteEnable();
        
        /// <summary>
        /// The value comes back through the ref short. C# requires the variable to be assigned
        /// before the call, for example `short s = 0; port.Spoll(ref s);`.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        void Spoll([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref short spollval);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        int DebugBuffSizeGet();
        
        /// <summary>
        /// Because the size is passed by ref, a constant has to go through a local, and that local
        /// may hold a value written back by the COM side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        void DebugBuffSizeSet([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref int newSize);
        
        /// <summary>
        /// The returned BSTR becomes a new managed string, so later changes to the debug buffer do
        /// not alter a string already read.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string DebugBuffGet();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809393)]
        void DebugBuffClear();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        void DebugMonitorShow();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        void DebugMonitorHide();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        bool DebugMonitorVisible();
        
        /// <summary>
        /// Same by-reference transaction contract as Transact.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809408)]
        void GPIBInOutValidateTrans([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Miroria.TASCommunications.TASTransaction transaction);
        
        /// <summary>
        /// The byte array travels in and out as a SAFEARRAY, so the caller's variable may be
        /// replaced with an array of a different length.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809448)]
        void ReceivedByteArrBuffer([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] aByteBuffer);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809487)]
        void ClearResponseArray();
    }
    
    /// <summary>
    /// Halt is the only member, and as a dual interface it is bound by its one vtable slot.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute((short)4304), System.Runtime.InteropServices.GuidAttribute("9C58710B-3311-11D5-BB9A-00104BD184C6")]
    public interface _TASProgress {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809349)]
        void Halt();
    }
    
    /// <summary>
    /// TASProgress adds no members and has the same GUID as _TASProgress, so a cast to either asks
    /// the COM object for the same IID. Halt is reached through the inherited declaration.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.GuidAttribute("9C58710B-3311-11D5-BB9A-00104BD184C6")]
    public interface TASProgress : _TASProgress {
    }
    
    /// <summary>
    /// The three byte-array methods here share their DispIds with those on TASTransaction, but this
    /// interface has its own GUID. Casting an object to it queries that GUID, and the cast throws
    /// InvalidCastException if the object does not support it.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.GuidAttribute("3F057FBB-CF24-4044-9AEF-21677867F3C1"), System.Runtime.InteropServices.ComConversionLossAttribute, System.Runtime.InteropServices.TypeLibTypeAttribute((short)4304)]
    public interface _TASTransaction {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809354)]
        void GetByteArr([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] byteCmdArr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809359)]
        void SetByteArr([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] vNewValue);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1610809361)]
        void GetByteArrResp([System.Runtime.InteropServices.In, System.Runtime.InteropServices.Out] ref byte[] aByteArrResp);
    }
    
    /// <summary>
    /// This interface is dispatch-only, so calls go through IDispatch by DispId 1 and 2, and
    /// declaration order does not matter. With PreserveSig on void methods, a failing result is
    /// dropped and not thrown.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.TypeLibTypeAttribute((short)4240), System.Runtime.InteropServices.GuidAttribute("0FCC30A1-F875-4757-8BCB-CA0E5591E417")]
    public interface __TASInterface {
        [System.Runtime.InteropServices.DispIdAttribute(1), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void portReset();
        
        [System.Runtime.InteropServices.DispIdAttribute(2), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void debugMonUpdate();
    }
    
    /// <summary>
    /// Not visible to COM. It takes no parameters, so a handler receives no data from the event
    /// itself.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __TASInterface_debugMonUpdateEventHandler();
    
    /// <summary>
    /// Parameterless like the debugMonUpdate delegate, so a handler that needs context has to
    /// capture it or read it from the port object.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __TASInterface_portResetEventHandler();
    
    /// <summary>
    /// The events of the __TASInterface source interface, as TASInterface raises them.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public interface __TASInterface_Event {
        /// <summary>
        /// Handlers get no arguments. Any state they need has to come from elsewhere, for example
        /// the port object.
        /// </summary>
        event __TASInterface_debugMonUpdateEventHandler debugMonUpdate;
        
        event __TASInterface_portResetEventHandler portReset;
    }
    
    /// <summary>
    /// Dispatch-only like __TASInterface: Update and HaltAck are reached by DispId 1 and 2, and any
    /// failure they return is dropped.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.GuidAttribute("9C58710D-3311-11D5-BB9A-00104BD184C6"), System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.TypeLibTypeAttribute((short)4240)]
    public interface __TASProgress {
        [System.Runtime.InteropServices.DispIdAttribute(1), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Update();
        
        [System.Runtime.InteropServices.DispIdAttribute(2), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void HaltAck();
    }
    
    /// <summary>
    /// Not visible to COM and parameterless, matching the HaltAck member of __TASProgress.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __TASProgress_HaltAckEventHandler();
    
    /// <summary>
    /// Parameterless and matching the Update member of __TASProgress.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __TASProgress_UpdateEventHandler();
    
    /// <summary>
    /// The values run 0 to 4 without gaps. Casting an integer outside that range gives an unnamed
    /// value and raises no error.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("9C587110-3311-11D5-BB9A-00104BD184C6")]
    public enum enumErrorAction {
        ActionResume = 0,
        
        ActionResumeNext = 1,
        
        ActionUnrecoverable = 2,
        
        ActionUnrecognized = 3,
        
        ActionRaise = 4,
    }
    
    /// <summary>
    /// The values run 0 to 2. As with any enum, out-of-range integers can still be cast in without
    /// error.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("9C587111-3311-11D5-BB9A-00104BD184C6")]
    public enum tasDBOperations {
        tasDBRead = 0,
        
        tasDBSendAndWrite = 1,
        
        tasDBWrite = 2,
    }
    
    [System.Runtime.InteropServices.GuidAttribute("9C587113-3311-11D5-BB9A-00104BD184C6")]
    public enum tasWnskPortNumers {
        /// <summary>
        /// The minimum and maximum are ordinary enum members, and nothing here checks a port number
        /// against them, so range checks are up to the caller.
        /// </summary>
        WnskMinRemotePortNumber = 1,
        
        /// <summary>
        /// 6000 lies inside the range given by the two bounds, 1 to 64000.
        /// </summary>
        tasWnskRemotePortNumber1 = 6000,
        
        /// <summary>
        /// 64000 is the upper bound, below the 65535 that a 16-bit port field can hold.
        /// </summary>
        WnskMaxRemotePortNumber = 64000,
    }
}
