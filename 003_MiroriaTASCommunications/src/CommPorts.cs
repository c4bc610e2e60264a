/*
 * COM-visible enumeration of ports 1 through 16, where each value equals the port number. The
 * CommPort and ComPort names alias ports 1 to 4 only.
 */
using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the CommPorts enumeration.
	/// </summary>
	[Guid("9C587116-3311-11D5-BB9A-00104BD184C6")]
	public enum CommPorts
	{
		tasCommPort1 = 1,
		tasCommPort2 = 2,
		tasCommPort3 = 3,
		tasCommPort4 = 4,
		tasCommPort5 = 5,
		tasCommPort6 = 6,
		tasCommPort7 = 7,
		tasCommPort8 = 8,
		tasCommPort9 = 9,
		tasCommPort10 = 10,
		tasCommPort11 = 11,
		tasCommPort12 = 12,
		tasCommPort13 = 13,
		tasCommPort14 = 14,
		tasCommPort15 = 15,
		tasCommPort16 = 16,
		/// <summary>
		/// Aliases share values with the tas names, so turning such a value back into text may
		/// yield either name.
		/// </summary>
		CommPort1 = tasCommPort1,
		CommPort2 = tasCommPort2,
		CommPort3 = tasCommPort3,
		CommPort4 = tasCommPort4,
		ComPort1 = tasCommPort1,
		ComPort2 = tasCommPort2,
		ComPort3 = tasCommPort3,
		ComPort4 = tasCommPort4,
	}
}
