/*
 * Declares the fixed-GUID COM contract through which clients write trace text and switch two
 * reporting flags; clients bind to the GUID and DispIds, so changing them breaks existing
 * late-bound callers.
 */
using System.Resources;
using System.Runtime.InteropServices;
using System.ComponentModel;

namespace Miroria.WirelessChEmulator.Framework
{
	#region MCS COMVisible interface
	[GuidAttribute("EA0AFE02-E4D1-4dc0-BF71-5B69D9DB540D"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
	public interface _MiroriaTraceListener
	{
		[System.Runtime.InteropServices.DispId(1610743821)]
		void Write(string message);

		[System.Runtime.InteropServices.DispId(1610743825)]
		void WriteLine(string message);

		/// <summary>
		/// VariantBool marshals these flags as VARIANT_BOOL, where true is -1, as automation
		/// clients expect.
		/// </summary>
		[System.Runtime.InteropServices.DispId(1610743838)]
        bool ReportTime { [return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set; }

		[System.Runtime.InteropServices.DispId(1610743840)]
        bool ReportToConsole { [return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set; }
	}
	#endregion
}
