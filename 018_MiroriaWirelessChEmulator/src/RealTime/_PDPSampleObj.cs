/*
 * Declares a read-only COM contract for one sample: an indexer that returns PDPChannelObj items,
 * plus StateNum and TimeDelta.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("2A08F930-DE10-4d4d-A181-A8A6A8089627"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public interface _PDPSampleObj
	{		
		/// <summary>
		/// Because of IndexerName, COM and other .NET languages see this indexer as the property
		/// Channel.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Channel"), System.Runtime.InteropServices.DispId(1610743812)]
		PDPChannelObj this[int i]{get;}

		[System.Runtime.InteropServices.DispId(1610743813)]
		int StateNum{get;}
		
		[System.Runtime.InteropServices.DispId(1610743814)]
		double TimeDelta{get;}
	}
	#endregion
}
