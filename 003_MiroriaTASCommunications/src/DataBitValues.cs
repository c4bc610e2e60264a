using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the DataBitValues enumeration.
	/// </summary>
	[Guid("9C587119-3311-11D5-BB9A-00104BD184C6")]
	public enum DataBitValues
	{
		/// <summary>
		/// Each value equals the number of data bits per character.
		/// </summary>
		tasDataBits7 = 7,
		tasDataBits8 = 8,
		DataBits8 = tasDataBits8,
		Bit8 = tasDataBits8,
	}
}
