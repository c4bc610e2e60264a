using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the ITCValues enumeration.
	/// </summary>
	[Guid("9C587112-3311-11D5-BB9A-00104BD184C6")]
	public enum ITCValues
	{
		/// <summary>
		/// Numbering starts at 1, so default(ITCValues), which is 0, is not a member.
		/// </summary>
		tasITC_EOI = 1,
		tasITC_CR = 2,
		tasITC_LF = 3,
		tasITC_CRLF = 4,
		ccManualITC = tasITC_CRLF,
	}
}
