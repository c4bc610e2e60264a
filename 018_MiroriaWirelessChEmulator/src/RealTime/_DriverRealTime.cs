/*
 * Declares the COM dispatch contract for a real-time driver. Callers set the base sampling period,
 * the samples per packet and two reporting switches, then read a queue of reports and two
 * AutoResetEvents that threads use to signal each other. Late-bound clients bind to the GUID and
 * each DispId, so both must stay fixed.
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
	[GuidAttribute("60B07922-159A-40ea-950D-849B7AD09457"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
	public interface _DriverRealTime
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
		/// An AutoResetEvent releases one waiting thread for each Set and then resets itself, so
		/// each signal is consumed only once.
		/// </summary>
		[System.Runtime.InteropServices.DispId(1610743821)]
		AutoResetEvent ReportingSignal{get; set;}

		[System.Runtime.InteropServices.DispId(1610743823)]
		AutoResetEvent GUISignal{get; set;}
	}
#endregion

}
