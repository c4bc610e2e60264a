using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the ParityValues enumeration.
	/// </summary>
	[Guid("9C587118-3311-11D5-BB9A-00104BD184C6")]
	public enum ParityValues
	{
		/// <summary>
		/// None is 1, not 0, so default(ParityValues) is not a valid setting.
		/// </summary>
		tasParityNone = 1,
		tasParityOdd = 2,
		tasParityEven = 3,
		PARITY_NONE = tasParityNone,
		ParityNone = tasParityNone,
	}
}
