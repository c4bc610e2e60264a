/*
 * Declares the COM transaction interface and its creatable class. A transaction carries a command,
 * given either as a string or as a byte array, together with response settings, and its response
 * fields are read back as a string or as bytes. Byte arrays move only through by-reference
 * methods, so each call may leave a new array in the caller's variable. All members are
 * runtime-implemented and bound to the COM object by vtable order and DispId.
 */
using Miroria.TASCommunications.Enumerations;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Miroria.TASCommunications
{
	/// <summary>
	/// ComConversionLoss marks that information about this interface was lost when it was imported
	/// from the type library, so some members may not mirror the COM signature in full.
	/// </summary>
	[ComImport]
	[Guid("9C58711C-3311-11D5-BB9A-00104BD184C6")]
	[ComConversionLoss]
	[TypeLibType(TypeLibTypeFlags.FDual)]
	public interface TASTransaction___v0
	{
		/// <summary>
		/// resp, InComm, ByteArrToString, ByteArrRespStrVal and ByteArrLen have getters only, so
		/// they are read from the component and cannot be set from managed code.
		/// </summary>
		[DispId(1745027076)]
		string resp
		{
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1745027076)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
		}

		[DispId(1745027075)]
		bool InComm
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027075)]
			get;
		}

		[DispId(1745027074)]
		string cmd
		{
			[DispId(1745027074)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[param: MarshalAs(UnmanagedType.BStr)]
			[param: In]
			[DispId(1745027074)]
			set;
		}

		[DispId(1745027073)]
		TimeoutValues RespTimeout
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027073)]
			get;
			[DispId(1745027073)]
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			set;
		}

		[DispId(1745027072)]
		bool RespExpect
		{
			[DispId(1745027072)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027072)]
			[param: In]
			set;
		}

		[DispId(1745027079)]
		string ByteArrToString
		{
			[DispId(1745027079)]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}

		/// <summary>
		/// set_ByteCmd is a plain method taking the array by reference rather than a property
		/// setter, so callers must call it by name, and the array argument may be replaced when it
		/// returns.
		/// </summary>
		[DispId(1745027078)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void set_ByteCmd([In][Out] ref byte[] value);

		[DispId(1610809354)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetByteArr([In][Out] ref byte[] byteCmdArr);

		[DispId(1745027077)]
		bool IsCmdTypeString
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027077)]
			get;
			[param: In]
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027077)]
			set;
		}

		[DispId(1610809359)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void SetByteArr([In][Out] ref byte[] vNewValue);

		[DispId(1610809361)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void GetByteArrResp([In][Out] ref byte[] aByteArrResp);

		[DispId(1745027084)]
		string ByteArrRespStrVal
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1745027084)]
			get;
		}

		[DispId(1745027083)]
		short ByteArrLen
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
			[DispId(1745027083)]
			get;
		}
	}

	/// <summary>
	/// Declares only the three byte-array methods, with the same DispIds as on TASTransaction___v0;
	/// because of ComImport and FCanCreate, creating it with new creates the COM object registered
	/// under this Guid.
	/// </summary>
	[ComImport]
	[Guid("9C58711D-3311-11D5-BB9A-00104BD184C6")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComConversionLoss]
	[ClassInterface(ClassInterfaceType.None)]
	public class TASTransactionClass : _TASTransaction, TASTransaction
	{
		[DispId(1610809354)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void GetByteArr([In][Out] ref byte[] byteCmdArr);

		[DispId(1610809359)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void SetByteArr([In][Out] ref byte[] vNewValue);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809361)]
		public virtual extern void GetByteArrResp([In][Out] ref byte[] aByteArrResp);
	}
}
