/*
 * Managed declaration of a COM class that the runtime creates and binds to. Every method is an
 * extern with no managed body, so each call is forwarded to the COM object under its dispatch ID.
 * Callers reach it through the implemented interfaces because ClassInterfaceType.None generates no
 * automatic class interface, and ComSourceInterfaces names __TASInterface as the interface its
 * events are raised on.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Implementation class for the TASCommunications.TASInterface interface
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("Miroria.TASCommunications.__TASInterface\0\0")]
	[Guid("9C58711F-3311-11D5-BB9A-00104BD184C6")]
	public class TASInterfaceClass : _TASInterface, TASInterface, __TASInterface_Event
	{
		/// <summary>
		/// Each DispId must match the one the COM object exposes for that method, because
		/// dispatch-based calls are routed by number.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030019)]
		public virtual extern void openPort();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003001A)]
		public virtual extern void closePort();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003001C)]
		public virtual extern void DebugMonitorOn();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003001D)]
		public virtual extern void DebugMonitorOff();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030021)]
		public virtual extern void GPIBClose();
		/// <summary>
		/// The transaction is passed by ref with In and Out, so the COM side reads it and may hand
		/// a different object reference back to the caller.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030027)]
		public virtual extern void Transact([In, Out, MarshalAs(UnmanagedType.Interface)] ref TASCommunications.TASTransaction transaction);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030028)]
		public virtual extern void GetTransact([In, Out, MarshalAs(UnmanagedType.Interface)] ref TASCommunications.TASTransaction transaction);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030029)]
		public virtual extern void RemoteEnable();
		/// <summary>
		/// The polled value comes back through the ref argument rather than as a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003002A)]
		public virtual extern void Spoll([In, Out] ref short spollval);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003002E)]
		public virtual extern System.Int32 DebugBuffSizeGet();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003002F)]
		public virtual extern void DebugBuffSizeSet([In, Out] ref System.Int32 newSize);
		/// <summary>
		/// The COM side returns a BSTR, which is marshalled to a managed string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030030)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern System.String DebugBuffGet();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030031)]
		public virtual extern void DebugBuffClear();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030032)]
		public virtual extern void DebugMonitorShow();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030033)]
		public virtual extern void DebugMonitorHide();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030034)]
		public virtual extern System.Boolean DebugMonitorVisible();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030040)]
		public virtual extern void GPIBInOutValidateTrans([In, Out, MarshalAs(UnmanagedType.Interface)] ref TASCommunications.TASTransaction transaction);
		/// <summary>
		/// The array is passed by ref, so after the call the caller's variable may refer to an
		/// array supplied by the COM side.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030068)]
		public virtual extern void ReceivedByteArrBuffer([In, Out] ref System.Byte[] aByteBuffer);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003008F)]
		public virtual extern void ClearResponseArray();
	}
}
