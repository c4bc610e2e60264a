/*
 * Declares a second real-time driver contract under its own GUID, with the same members and
 * DispIds as the first. Callers set the sampling period, samples per packet and two reporting
 * switches, then take queued reports and two AutoResetEvents for signalling between threads.
 * Changing a DispId breaks late-bound callers.
 */
using System.Collections;
using System.Threading;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;
 
namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("4B1FE2AE-2285-491e-AE76-1D3B8F794C3B"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
	public interface _SR5500DriverRealTime
	{
		[System.Runtime.InteropServices.DispId(1610743812)]
		System.Collections.Queue ReportingQueue{get;}

		[System.Runtime.InteropServices.DispId(1610743813)]
		double BaseSamplingPeriod{get; set;}

		[System.Runtime.InteropServices.DispId(1610743815)]
		int NumSamplesPerPacket{get; set;}

		[System.Runtime.InteropServices.DispId(1610743817)]
		bool IsPDPReportingEnabled{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}
		
		[System.Runtime.InteropServices.DispId(1610743819)]
		bool IsCPReportingEnabled{[return: MarshalAs(UnmanagedType.VariantBool)] get; [param: MarshalAs(UnmanagedType.VariantBool)] set;}

		/// <summary>
		/// Each Set on these events wakes a single waiting thread, and the event then returns to
		/// unsignalled by itself.
		/// </summary>
		[System.Runtime.InteropServices.DispId(1610743821)]
		AutoResetEvent ReportingSignal{get; set;}

		[System.Runtime.InteropServices.DispId(1610743823)]
		AutoResetEvent GUISignal{get; set;}
	}
#endregion

}
