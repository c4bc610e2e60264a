/*
 * Declares a COM contract that gives indexed, read-only access to PDPPathObj items under a fixed
 * GUID.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("A570C982-008D-41f8-8E39-93A1819DAE7E"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public interface _PDPChannelObj
	{		
		/// <summary>
		/// IndexerName makes callers see this indexer as a property named Path instead of the
		/// default Item.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Path"), System.Runtime.InteropServices.DispId(1610743812)]
		PDPPathObj this[int i]{get;}
	}
	#endregion
}
