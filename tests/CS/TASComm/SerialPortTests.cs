using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Miroria.TASCommunications;
using SR5500.Tests.CS.Instrument;
using Xunit;

namespace SR5500.Tests.CS.TASComm
{
	public class SerialPortTests
	{
		/// <summary>
		/// A pseudo-terminal pair made by socat stands for the cable: the stand-in on 127.0.0.65
		/// serves one end, COM1 is the other. Each port is closed before the next is opened on the
		/// same device, and each gets the reply to its own query.
		/// </summary>
		[Fact]
		public void ANewPortOnTheSameDeviceGetsTheReplyToItsOwnQuery()
		{
			string cable = Path.Combine(Path.GetTempPath(), "sr5500-tas-cable-");
			// A killed socat leaves its links, which may name another pseudo-terminal by now.
			File.Delete(cable + "unit");
			File.Delete(cable + "com1");
			using (Process socat = Process.Start("socat", "PTY,link=" + cable + "unit,raw,echo=0,ignoreeof PTY,link=" + cable + "com1,raw,echo=0,ignoreeof"))
			{
				try
				{
					for (int i = 0; i < 100 && !(File.Exists(cable + "unit") && File.Exists(cable + "com1")); i++) Thread.Sleep(100);
					Environment.SetEnvironmentVariable("TAS_COM1", cable + "com1");
					using (new StandIn("127.0.0.65", "11111 INT " + cable + "unit"))
					{
						Assert.Equal("Miroria Communications,SR5500,SR5500-000065,1.30.02", Ask("*idn?"));
						Assert.Equal("Mar 2006", Ask("syst:date?"));
						Assert.Equal("1.30.02", Ask("syst:vers?"));
					}
				}
				finally
				{
					socat.Kill();
				}
			}
		}

		private static string Ask(string query)
		{
			TASInterface port = new TASInterface();
			port.commMode = CommModes.SerialComm;
			port.CommPort = CommPorts.ComPort1;
			port.RespTerm = "SR5500>";
			port.RemoveExtraChar = true;
			port.openPort();
			try
			{
				TASTransaction trans = new TASTransaction();
				trans.RespTimeout = TimeoutValues.TIMEOUT_10;
				trans.RespExpect = true;
				trans.cmd = query;
				port.Transact(ref trans);
				return trans.resp;
			}
			finally
			{
				port.closePort();
			}
		}
	}
}
