/*
 * Declares the creatable COM class for the progress object, which raises events through the
 * __TASProgress source interface and exposes a runtime-implemented Halt call.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Miroria.TASCommunications
{
	[ComSourceInterfaces("Miroria.TASCommunications.__TASProgress\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("9C58710C-3311-11D5-BB9A-00104BD184C6")]
	[ComImport]
	public class TASProgressClass : _TASProgress, TASProgress, __TASProgress_Event
	{
		[DispId(1610809349)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Halt();
	}
}
