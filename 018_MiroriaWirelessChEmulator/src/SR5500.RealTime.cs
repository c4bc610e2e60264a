using System;
using System.Text;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.RealTime;

namespace Miroria.WirelessChEmulator
{
	// The unit's real-time server: started, restarted and aborted by commands to the unit, read
	// by the real-time client (SR5500DriverRealTime, which also describes the packets).
	public partial class SR5500
	{
		internal SR5500DriverRealTime RT
		{
			get { return (SR5500DriverRealTime)_realTime; }
		}

		/// <summary>Sends a command at once (never queued) and checks the unit's errors.</summary>
		internal string SendNow(string cmd)
		{
			lock (Comm)
			{
				string reply = Comm.Receive(cmd);
				PerformErrorCheck(new Array[] { Encoding.ASCII.GetBytes(reply ?? "") });
				return reply;
			}
		}

		/// <summary>
		/// Connects to the unit's real-time port, gives the unit the reporting settings and has it
		/// stream; packets then arrive on RealTime.ReportingQueue.
		/// </summary>
		public virtual void StartRTServer()
		{
			rtThreadModeChangeMutex.WaitOne();
			try
			{
				if (!Comm.IsConnected) throw new CommFailedException("Not connected to " + Comm.IPAddress);
				RT.Start();
				foreach (object[] row in SR5500DriverRealTime.Params)
				{
					ParamElement P = RT.Param((RangeCheckType)row[0]);
					SendNow("rt:" + P.Cmd + " " + SR5500Params.Format(P));
				}
				SendNow("rt:star");
				shouldRecoverRTServer = true;
				OnRecoverRTServer -= new RecoverRTServerEventHandler(RecoverRTThread);
				OnRecoverRTServer += new RecoverRTServerEventHandler(RecoverRTThread);
			}
			finally
			{
				rtThreadModeChangeMutex.ReleaseMutex();
			}
		}

		/// <summary>Stops the unit's streaming and the client.</summary>
		public override void AbortRTServer()
		{
			rtThreadModeChangeMutex.WaitOne();
			try
			{
				shouldRecoverRTServer = false;
				RT.Stop();
				if (Comm.IsConnected) SendNow("rt:abor");
			}
			finally
			{
				rtThreadModeChangeMutex.ReleaseMutex();
			}
		}

		public override void RestartRTServer()
		{
			AbortRTServer();
			StartRTServer();
		}

		/// <summary>
		/// OnRecoverRTServer's handler: the real-time connection was lost while the server should
		/// run, so it is started again when the unit is still connected.
		/// </summary>
		public virtual void RecoverRTThread(System.Object obj, System.EventArgs args)
		{
			if (!shouldRecoverRTServer || !Comm.IsConnected) return;
			try
			{
				RestartRTServer();
			}
			catch (MiroriaException)
			{
			}
			catch (System.Net.Sockets.SocketException)
			{
			}
		}
	}
}
