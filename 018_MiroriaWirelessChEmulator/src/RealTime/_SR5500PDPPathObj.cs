/*
 * Declares a read-only COM contract with its own GUID that exposes Power, Delay and RelPathLoss as
 * doubles, with no setters.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("89DC6E81-B8DC-496b-B1A3-B23402D5ACED"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
	public interface _SR5500PDPPathObj
	{
		/// <summary>
		/// Late-bound clients call these members by DispId, so the numbers must stay fixed.
		/// </summary>
		[System.Runtime.InteropServices.DispId(1610743812)]
		double Power{get;}
	
		[System.Runtime.InteropServices.DispId(1610743813)]
		double Delay{get;}
		
		[System.Runtime.InteropServices.DispId(1610743814)]
		double RelPathLoss{get;}
	}
	#endregion
}
