/*
 * COM-visible enumeration of serial bit rates where each value equals the rate in bits per second.
 * Bit_115200 and BR115200 are aliases for 115200.
 */
using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the BitRates enumeration.
	/// </summary>
	[Guid("9C587117-3311-11D5-BB9A-00104BD184C6")]
	public enum BitRates
	{
		tasBitRate1200bps = 1200,
		tasBitRate2400bps = 2400,
		tasBitRate4800bps = 4800,
		tasBitRate9600bps = 9600,
		tasBitRate19200bps = 19200,
		tasBitRate38400bps = 38400,
		tasBitRate115200bps = 115200,
		Bit_115200 = tasBitRate115200bps,
		BR115200 = tasBitRate115200bps,
	}
}
