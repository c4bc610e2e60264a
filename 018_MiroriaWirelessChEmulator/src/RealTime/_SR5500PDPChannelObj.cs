/*
 * Declares a read-only COM contract with a separate GUID that exposes PDPPathObj items by index.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("9690428D-F4BF-40cb-B811-609B86F047E2"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public interface _SR5500PDPChannelObj
	{		
		/// <summary>
		/// IndexerName makes the indexer visible to callers as Path, not Item.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Path"), System.Runtime.InteropServices.DispId(1610743812)]
		PDPPathObj this[int i]{get;}
	}
	#endregion
}
