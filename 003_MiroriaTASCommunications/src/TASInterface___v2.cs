/*
 * Declares a dual COM interface through which managed code drives an external communication
 * component: port settings and option flags are properties, and port, transaction, poll and
 * debug-buffer operations are methods. Every member is implemented by the runtime, which forwards
 * each call into the COM object either through its vtable, in declaration order, or through
 * IDispatch by DispId. Transaction objects travel by reference as interface pointers, so the
 * component can replace the caller's object, and strings cross as BSTRs. No state is kept on the
 * managed side, so the order of members and their DispIds must match the component's type library
 * exactly.
 */
using Miroria.TASCommunications.Enumerations;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Miroria.TASCommunications
{
	/// <summary>
	/// ComImport with this Guid makes the runtime treat the interface as the COM interface with
	/// that IID, so casting a COM object to it queries the object for this IID; a different Guid
	/// would make that cast fail on the component.
	/// </summary>
	[ComImport]
	[Guid("FDC50D69-AA0D-4A92-BB18-E8917493EDE0")]
	[TypeLibType(TypeLibTypeFlags.FDual)]
	public interface TASInterface___v2
	{
		/// <summary>
		/// The Progress object crosses as a COM interface pointer both ways; the setter's [In]
		/// sends the pointer to the component without copying anything back to the caller.
		/// </summary>
		[DispId(1073938487)]
		TASProgress Progress
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1073938487)]
			[return: MarshalAs(UnmanagedType.Interface)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: MarshalAs(UnmanagedType.Interface)]
			[param: In]
			[DispId(1073938487)]
			set;
		}

		/// <summary>
		/// Reserves vtable slots between Progress and openPort so that every member after it lands
		/// on the slot the COM object expects; it holds slots rather than naming a callable member,
		/// and removing it would shift each following call onto the wrong function.
		/// </summary>
		[SpecialName]
		void _VtblGap8();

		/// <summary>
		/// openPort and closePort take and return nothing; a failing HRESULT from the component is
		/// turned into an exception by the runtime, so errors surface as thrown exceptions rather
		/// than return codes.
		/// </summary>
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void openPort();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809370)]
		void closePort();


		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DebugMonitorOn();

		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DebugMonitorOff();

		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GPIBClose();

		/// <summary>
		/// Transact and GetTransact take the transaction by reference with [In][Out], so the
		/// interface pointer is sent in and the pointer the component hands back is written into
		/// the caller's variable, which may then refer to a different object.
		/// </summary>
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Transact([In][MarshalAs(UnmanagedType.Interface)][Out] ref TASTransaction transaction);

		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetTransact([In][MarshalAs(UnmanagedType.Interface)][Out] ref TASTransaction transaction);

		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void RemoteEnable();

		/// <summary>
		/// The short is passed by reference both ways, so the component's result arrives in the
		/// caller's variable rather than as a return value.
		/// </summary>
		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Spoll([In][Out] ref short spollval);

		/// <summary>
		/// The size comes back as a plain int, while DebugBuffSizeSet below takes its new value by
		/// reference, so the component may write a different value back into the argument.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809390)]
		int DebugBuffSizeGet();

		[DispId(1610809391)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DebugBuffSizeSet([In][Out] ref int newSize);

		/// <summary>
		/// The buffer contents return as a BSTR, which the marshaler converts into a managed string
		/// and frees, so the caller gets its own copy.
		/// </summary>
		[DispId(1610809392)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string DebugBuffGet();

		[DispId(1610809393)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DebugBuffClear();

		[DispId(1610809394)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void DebugMonitorShow();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809395)]
		void DebugMonitorHide();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809396)]
		bool DebugMonitorVisible();

		/// <summary>
		/// From here on the port configuration is exposed as get/set properties, most typed by
		/// enums from the Enumerations namespace; each setter passes its value [In] only, so
		/// nothing is written back to the caller.
		/// </summary>
		[DispId(1745027096)]
		CommModes commMode
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027096)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027096)]
			set;
		}

		[DispId(1745027095)]
		CommPorts CommPort
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027095)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027095)]
			set;
		}

		[DispId(1745027094)]
		BitRates BitRate
		{
			[DispId(1745027094)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027094)]
			set;
		}

		[DispId(1745027093)]
		short GPIBDirectMaxRespLength
		{
			[DispId(1745027093)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027093)]
			set;
		}

		/// <summary>
		/// Busy has only a getter, so managed code can read this flag but cannot set it through
		/// this interface; IsPortOpen below is read-only in the same way.
		/// </summary>
		[DispId(1745027092)]
		bool Busy
		{
			[DispId(1745027092)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
		}

		/// <summary>
		/// CmdTerm and RespTerm are BSTR strings in both directions; the marshaler builds a BSTR
		/// copy for each set, so the component receives a copy of the managed string.
		/// </summary>
		[DispId(1745027091)]
		string CmdTerm
		{
			[return: MarshalAs(UnmanagedType.BStr)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027091)]
			get;

			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: MarshalAs(UnmanagedType.BStr)]
			[param: In]
			[DispId(1745027091)]
			set;
		}

		[DispId(1745027090)]
		DataBitValues DataBits
		{
			[DispId(1745027090)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[param: In]
			[DispId(1745027090)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		[DispId(1745027089)]
		short DTO
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027089)]
			get;
			[DispId(1745027089)]
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		[DispId(1745027088)]
		GPIBAddresses GPIBAddress
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027088)]
			get;
			[DispId(1745027088)]
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		[DispId(1745027087)]
		short IdleSPoll
		{
			[DispId(1745027087)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027087)]
			set;
		}

		[DispId(1745027086)]
		ITCValues ITC
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027086)]
			get;
			[DispId(1745027086)]
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		[DispId(1745027085)]
		short MAVSPoll
		{
			[DispId(1745027085)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027085)]
			set;
		}

		[DispId(1745027084)]
		bool IsPortOpen
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027084)]
			get;
		}

		[DispId(1745027083)]
		ParityValues Parity
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027083)]
			get;
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027083)]
			set;
		}

		[DispId(1745027082)]
		string RespTerm
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027082)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: MarshalAs(UnmanagedType.BStr)]
			[DispId(1745027082)]
			set;
		}

		[DispId(1745027081)]
		StopBitValues StopBits
		{
			[DispId(1745027081)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027081)]
			set;
		}

		[DispId(1745027080)]
		bool UseSRQ
		{
			[DispId(1745027080)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027080)]
			set;
		}

		[DispId(1745027079)]
		bool EABOExpected
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027079)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027079)]
			[param: In]
			set;
		}

		[DispId(1745027078)]
		bool SkipIBClr
		{
			[DispId(1745027078)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027078)]
			set;
		}

		/// <summary>
		/// Uses the same by-reference transaction passing as Transact, so after the call the
		/// caller's variable may point at a different object than the one passed in.
		/// </summary>
		[DispId(1610809408)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GPIBInOutValidateTrans([In][MarshalAs(UnmanagedType.Interface)][Out] ref TASTransaction transaction);

		[DispId(1745027077)]
		bool RemoveExtraChar
		{
			[DispId(1745027077)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027077)]
			set;
		}

		[DispId(1745027076)]
		bool DelayGPIBTrans
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027076)]
			get;
			[DispId(1745027076)]
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		/// <summary>
		/// RemoteHostIpAddress and RemotePortNumber are both BSTR strings, the port number
		/// included, so a numeric port has to be formatted as text before it is set.
		/// </summary>
		[DispId(1745027075)]
		string RemoteHostIpAddress
		{
			[DispId(1745027075)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[param: MarshalAs(UnmanagedType.BStr)]
			[DispId(1745027075)]
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		[DispId(1745027074)]
		string RemotePortNumber
		{
			[return: MarshalAs(UnmanagedType.BStr)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027074)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: MarshalAs(UnmanagedType.BStr)]
			[param: In]
			[DispId(1745027074)]
			set;
		}

		[DispId(1745027073)]
		bool WaitForMAVbitClear
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027073)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027073)]
			[param: In]
			set;
		}

		/// <summary>
		/// Has a setter and no getter, so the delay can be written from managed code but cannot be
		/// read back through this interface.
		/// </summary>
		[DispId(1745027072)]
		double TimeDelayForMAVbit
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			[DispId(1745027072)]
			set;
		}

		/// <summary>
		/// Read-only; the byte-array method below hands data back through a by-reference array
		/// instead of a return value.
		/// </summary>
		[DispId(1745027137)]
		string ReceivedStringBuffer
		{
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1745027137)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
		}

		/// <summary>
		/// The array is passed by reference both ways, so the component can replace the caller's
		/// array; read from the variable after the call, not from the array originally passed.
		/// </summary>
		[DispId(1610809448)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ReceivedByteArrBuffer([In][Out] ref byte[] aByteBuffer);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809487)]
		void ClearResponseArray();

		/// <summary>
		/// Members are laid out in declaration order, so a member added above this one would move
		/// its slot and every slot after it; the COM object's layout decides where each member
		/// belongs.
		/// </summary>
		[DispId(1745027216)]
		bool RaiseEtherPortResetErr
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027216)]
			get;
			[DispId(1745027216)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: In]
			set;
		}
	}
}
