/*
 * Declares a periodic-report COM contract with its own GUID and the same members as the other
 * report contract. Indexed values such as samples, overload flags, powers and interferer settings
 * come from get_ methods that take an index. NumSamples, DeeStateNum and DeeLoopNum are plain
 * properties, and only PacketHeader can be set.
 */
using System.Runtime.InteropServices;
using System.ComponentModel;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	#region Driver COMVisible interface
	[GuidAttribute("260CD9AF-3849-4b9c-AA68-CD3519A4FB90"), System.ComponentModel.EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public interface _SR5500PeriodicReportingArgs
	{		
		/// <summary>
		/// These special-name get_ methods have no DispId attribute, unlike the properties declared
		/// with them.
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
		/// IndexerName exposes this indexer to callers under the name SetCToIRatio.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("SetCToIRatio"), System.Runtime.InteropServices.DispId(1610743823)]
		double this[int i]{get;}

		[System.Runtime.InteropServices.DispId(1610743824)]
		ushort PacketHeader{get; set;}
	}
#endregion
}
