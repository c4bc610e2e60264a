/*
 * COM-visible enumeration of communication modes numbered 1 to 5. The trailing names alias
 * existing values, so two names can map to one mode.
 */
using System;
using System.Runtime.InteropServices;
namespace Miroria.TASCommunications
{
	/// <summary>
	/// Definition of the CommModes enumeration.
	/// </summary>
	[Guid("9C587115-3311-11D5-BB9A-00104BD184C6")]
	public enum CommModes
	{
		tasCommModeCRLFtoGPIB = 1,
		tasCommModeCRLFDirect = 2,
		tasCommModeGPIBDirect = 3,
		tasCommModeGPIBInOut = 4,
		tasCommModeEther = 5,
		SerialPort = tasCommModeCRLFDirect,
		SerialComm = tasCommModeCRLFDirect,
		ccRemoteSocket = tasCommModeEther,
	}
}
