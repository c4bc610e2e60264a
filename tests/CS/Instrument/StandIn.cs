using System;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using System.Threading;

namespace SR5500.Tests.CS.Instrument
{
	/// <summary>The instrument stand-in (stubs/SR5500Instrument) running on one loopback address.</summary>
	public sealed class StandIn : IDisposable
	{
		private readonly Process _process;
		public readonly string Address;

		/// <summary>Starts the stand-in; arguments: its option flags and 10 MHz reference (see its Program.cs).</summary>
		public StandIn(string address, string arguments = "")
		{
			Address = address;
			string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SR5500Instrument.exe");
			_process = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" " + address + " " + arguments)
			{
				UseShellExecute = false,
				RedirectStandardOutput = true,
			});
			_process.OutputDataReceived += (s, e) => { };
			_process.BeginOutputReadLine();
			for (int i = 0; i < 100 && !_process.HasExited; i++)
			{
				try
				{
					using (new TcpClient(address, 6000)) return;
				}
				catch (SocketException)
				{
					Thread.Sleep(100);
				}
			}
			Dispose();
			throw new InvalidOperationException("The stand-in did not start on " + address);
		}

		public void Dispose()
		{
			if (!_process.HasExited) _process.Kill();
			_process.WaitForExit();
			_process.Dispose();
		}
	}
}
