/*
 * Declares a COM contract for a batch of periodic report data; only PacketHeader can be set.
 * Per-index values (samples, overload flags, channel and set powers, interferer mode and
 * bandwidth) come from get_ methods that take an index. NumSamples, DeeStateNum and DeeLoopNum are
 * plain properties.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("1CD0238F-5908-43c3-8A88-E996BD213249"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public interface _PeriodicReportingArgs
	{		
		/// <summary>
		/// SpecialName marks these get_ methods as special-name members. Unlike the properties,
		/// they carry no explicit DispId attribute.
		/// </summary>
		[System.Runtime.CompilerServices.SpecialName]
		PDPSampleObj get_Sample(int i);

		[System.Runtime.CompilerServices.SpecialName][return: MarshalAs(UnmanagedType.VariantBool)]
		bool get_IsOverLoaded(int i);
		
		[System.Runtime.CompilerServices.SpecialName]
		double get_ChanInputPower(int i);
		
		[System.Runtime.CompilerServices.SpecialName]
		double get_ChanOutputPower(int i);

		[System.Runtime.InteropServices.DispId(1610743816)]
		int NumSamples{get;}
		
		[System.Runtime.InteropServices.DispId(1610743817)]
		int DeeStateNum{get;}

		[System.Runtime.InteropServices.DispId(1610743818)]
		int DeeLoopNum{get;}
		
		[System.Runtime.CompilerServices.SpecialName]
		double get_SetOutputPower(int i);

		[System.Runtime.CompilerServices.SpecialName]
		double get_SetInputPower(int i);

		[System.Runtime.CompilerServices.SpecialName]
		InterfererModeType get_SetIntMode(int i);

		[System.Runtime.CompilerServices.SpecialName]
		double get_SetIntBW(int i);
		
		/// <summary>
		/// IndexerName makes this indexer appear to callers as SetCToIRatio instead of Item.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("SetCToIRatio"), System.Runtime.InteropServices.DispId(1610743823)]
		double this[int i]{get;}

		[System.Runtime.InteropServices.DispId(1610743824)]
		ushort PacketHeader{get; set;}
	}
#endregion
}
