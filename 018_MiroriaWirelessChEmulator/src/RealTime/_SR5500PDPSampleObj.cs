/*
 * Declares a read-only sample contract under its own GUID; its indexer returns PDPChannelObj, the
 * same type the other sample contract uses.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("FBEFA6A8-33F2-48ec-8E2F-F4A17CBF8E93"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public interface _SR5500PDPSampleObj
	{		
		/// <summary>
		/// IndexerName makes callers see this indexer as the property Channel; StateNum and
		/// TimeDelta sit beside it.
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
