/*
 * COM-visible enumeration of GPIB addresses 1 through 30, where each member's value equals its
 * address number.
 */
using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the GPIBAddresses enumeration.
	/// </summary>
	[Guid("9C58711B-3311-11D5-BB9A-00104BD184C6")]
	public enum GPIBAddresses
	{
		/// <summary>
		/// No member exists for 0 or for anything above 30. An int outside 1 to 30 can still be
		/// cast to this type, but it matches no name.
		/// </summary>
		tasGPIBAddr1 = 1,
		tasGPIBAddr2 = 2,
		tasGPIBAddr3 = 3,
		tasGPIBAddr4 = 4,
		tasGPIBAddr5 = 5,
		tasGPIBAddr6 = 6,
		tasGPIBAddr7 = 7,
		tasGPIBAddr8 = 8,
		tasGPIBAddr9 = 9,
		tasGPIBAddr10 = 10,
		tasGPIBAddr11 = 11,
		tasGPIBAddr12 = 12,
		tasGPIBAddr13 = 13,
		tasGPIBAddr14 = 14,
		tasGPIBAddr15 = 15,
		tasGPIBAddr16 = 16,
		tasGPIBAddr17 = 17,
		tasGPIBAddr18 = 18,
		tasGPIBAddr19 = 19,
		tasGPIBAddr20 = 20,
		tasGPIBAddr21 = 21,
		tasGPIBAddr22 = 22,
		tasGPIBAddr23 = 23,
		tasGPIBAddr24 = 24,
		tasGPIBAddr25 = 25,
		tasGPIBAddr26 = 26,
		tasGPIBAddr27 = 27,
		tasGPIBAddr28 = 28,
		tasGPIBAddr29 = 29,
		tasGPIBAddr30 = 30,
	}
}
