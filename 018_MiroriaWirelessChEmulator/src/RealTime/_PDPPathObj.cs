/*
 * Declares a read-only COM contract that reports a path's Power, Delay and RelPathLoss as doubles;
 * with no setters, clients can only read them.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("0E532CD3-B8CE-43f0-B9D0-EEC5DB5B4F7A"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
	public interface _PDPPathObj
	{
		/// <summary>
		/// The three DispIds run in sequence; keep each paired with its member, or late-bound calls
		/// return the wrong value.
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
