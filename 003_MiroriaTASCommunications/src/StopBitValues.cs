using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the StopBitValues enumeration.
	/// </summary>
	[Guid("9C58711A-3311-11D5-BB9A-00104BD184C6")]
	public enum StopBitValues
	{
		/// <summary>
		/// Each value equals the number of stop bits.
		/// </summary>
		tasStopBits1 = 1,
		tasStopBits2 = 2,
		StopBits1 = tasStopBits1,
		Bit1 = tasStopBits1,
	}
}
