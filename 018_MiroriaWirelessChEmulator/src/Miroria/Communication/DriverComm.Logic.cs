namespace Miroria.Communication
{
	using System;
	using System.Threading;
	using Miroria.WirelessChEmulator.Errors;

	public partial class DriverComm
	{
		/// <summary>
		/// One transaction with the unit; a unit that does not answer in time or has gone gives
		/// CommFailedException; an abort of the calling thread passes as it is.
		/// </summary>
		private T Transact<T>(Func<T> transaction, string cmd)
		{
			if (!_isConnected) throw new CommFailedException("Not connected to " + _ipAddr);
			try
			{
				return transaction();
			}
			catch (Exception e) when (!(e is ThreadAbortException))
			{
				// Under Mono an abort that breaks off the socket call comes as that call's error, with
				// the abort left pending: the abort is raised here.
				if ((Thread.CurrentThread.ThreadState & ThreadState.AbortRequested) != 0) Thread.CurrentThread.Abort();
				Trace("Failed: " + e.Message);
				throw new CommFailedException(Module.GetCommFailureName(10) + " (" + _ipAddr + ", " + cmd + "): " + e.Message, e);
			}
		}

		/// <summary>The unit closed the connection: the link is down, and the owner hears of it.</summary>
		private void PortReset()
		{
			if (_isDisconnecting || !_isConnected) return;
			_isConnected = false;
			Trace("Connection closed by " + _ipAddr);
			CommDllDisconnectHandler();
		}
	}
}
