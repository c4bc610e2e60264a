using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using System.Threading;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.RealTime;
using SR5500.Tests.CS.Instrument;
using SR5500.Tests.CS.RealTime;
using Xunit;

namespace SR5500.Tests.CS.DEE
{
	/// <summary>Compiling DEE state files and playing them on the stand-in (127.0.0.51), fetched from an FTP server on 127.0.0.52.</summary>
	public class DeeTests : IDisposable
	{
		private readonly string _dir = Path.Combine(Path.GetTempPath(), "dee-" + Guid.NewGuid().ToString("N"));
		private readonly SR5500Suite _suite = new SR5500Suite();
		private readonly Miroria.WirelessChEmulator.SR5500 _unit;
		private readonly List<DEECompileProgressEventArgs> _events = new List<DEECompileProgressEventArgs>();
		private readonly ManualResetEvent _ended = new ManualResetEvent(false);

		public DeeTests()
		{
			Directory.CreateDirectory(_dir);
			_suite.AddUnit();
			_unit = (Miroria.WirelessChEmulator.SR5500)_suite[0];
			_unit.IsActiveInSuite = true;
			_unit._wceFile = Path.Combine(_dir, "system.wce");
			_unit.DEE.FileKey = "Test";
			_unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 4);
			_unit.DEE.OnDEECompileProgressChange += (s, e) =>
			{
				lock (_events) _events.Add(e);
				if (e.Message.StartsWith("Compile Ended")) _ended.Set();
			};
		}

		public void Dispose()
		{
			if (((SR5500DriverDEE)_unit.DEE)._smcFile != null) File.Delete(((SR5500DriverDEE)_unit.DEE)._smcFile);
			Directory.Delete(_dir, true);
		}

		/// <summary>A state file whose states set the channel's output level and its first path's delay.</summary>
		private string WriteStates(params double[] outputLevels)
		{
			Miroria.WirelessChEmulator.SR5500 model = new Miroria.WirelessChEmulator.SR5500();
			model.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 4);
			MiroriaSystemSchema sch = new MiroriaSystemSchema();
			for (int k = 0; k < outputLevels.Length; k++)
			{
				model[0].get_Path(0).IsEnabled = true;
				model[0].get_Path(0).Delay = (k + 1) * 1e-6;
				model.AddToSchema(sch, k.ToString());
				sch.WChEChannel[k]["ChanOutputLevel"] = outputLevels[k];
			}
			string file = Path.Combine(_dir, "states.ssx");
			sch.WriteXml(file);
			return file;
		}

		private void Compile()
		{
			_unit.DEE.StartCompile(false);
			Assert.True(_ended.WaitOne(30000));
		}

		[Fact]
		public void CompilingThreeStatesWritesTheCompiledFileAndReportsProgress()
		{
			_unit.DEE.SSXFile = WriteStates(-40, -50, -60);
			Assert.Equal(3, _unit.DEE.NumStates);
			Assert.True(_unit.DEE.GetNeedsCompilation());
			Compile();

			Assert.Contains(_events, e => e.Message.StartsWith("Starting Compile"));
			Assert.DoesNotContain(_events, e => e.CompileStatus != DEECompileStatusType.Information);
			Assert.Equal(100.0, _events[_events.Count - 1].PercentComplete);
			Assert.StartsWith("Compile Ended successfully", _events[_events.Count - 1].Message);
			string smc = ((SR5500DriverDEE)_unit.DEE)._smcFile;
			Assert.EndsWith("Test_default_SR5500API_NoWCEFile.smc", smc);
			string[] lines = File.ReadAllLines(smc);
			Assert.Equal("SR5500 SMC 1 3", lines[0]);
			Assert.Contains("chan1:pow -50", lines);
			Assert.Contains("chan1:path1:del 3E-06", lines);
			Assert.False(_unit.DEE.GetNeedsCompilation());
		}

		[Fact]
		public void AStateOutOfRangeGivesAnErrorAndNoCompiledFile()
		{
			_unit.DEE.SSXFile = WriteStates(-40, -10, -60);
			Compile();

			DEECompileProgressEventArgs error = _events.Find(e => e.CompileStatus == DEECompileStatusType.COMPILE_STATUS_ERROR_SEMANTIC);
			Assert.NotNull(error);
			Assert.Equal(2, error.StateNumber);
			Assert.Contains("with errors", _events[_events.Count - 1].Message);
			Assert.True(_unit.DEE.GetNeedsCompilation());
		}

		[Fact]
		public void AnArmedUnitStepsThroughTheStatesInItsRealTimeData()
		{
			_unit.DEE.SSXFile = WriteStates(-40, -50, -60);
			Compile();
			string smc = ((SR5500DriverDEE)_unit.DEE)._smcFile;
			using (StandIn standIn = new StandIn("127.0.0.51"))
			using (FtpServer ftp = new FtpServer("127.0.0.52", Path.GetDirectoryName(smc)))
			{
				_unit.Comm.IPAddress = standIn.Address;
				_unit.ShouldConnectOnError = true;
				Assert.Throws<ConnectionException>(() => _unit.Comm.Connect());
				try
				{
					_unit.EnqueueAndSendCmd("res:ftp:host \"127.0.0.52\",\"anonymous\",\"anonymous\"");
					_suite.SuiteDEE.SetSuiteDEEPlayMode(DEEPlayModeType.Loop);
					_suite.SuiteDEE.SuiteEnableDEE();
					Assert.Equal(SuiteDEEEnabledStateType.AllEnabled, _suite.SuiteDEE.SuiteDEEEnableState);
					Assert.Equal(SuiteDEEPlayModeType.AllWrapAround, _suite.SuiteDEE.SuiteDEEPlayMode);
					_unit.RealTime.NumSamplesPerPacket = 1;
					_unit.StartRTServer();
					_unit.Emulation.Play();

					// Each state lasts a second on the unit, which takes the state's output level.
					Dictionary<int, double> levels = new Dictionary<int, double>();
					int lastLoop = 0;
					for (DateTime end = DateTime.Now.AddSeconds(8); DateTime.Now < end && lastLoop < 2;)
					{
						PeriodicReportingArgs packet = RealTimeTests.Next(_unit, 2000);
						if (packet == null) break;
						levels[packet.DeeStateNum] = packet.SetOutputPower(0);
						lastLoop = packet.DeeLoopNum;
					}
					Assert.Equal(2, lastLoop);
					Assert.Equal(-40.0, levels[1]);
					Assert.Equal(-50.0, levels[2]);
					Assert.Equal(-60.0, levels[3]);

					_suite.SuiteDEE.SuiteDisableDEE();
					Assert.Equal(SuiteDEEEnabledStateType.AllDisabled, _suite.SuiteDEE.SuiteDEEEnableState);
				}
				finally
				{
					_unit.AbortRTServer();
					_unit.Comm.DisConnect();
				}
			}
		}
	}

	/// <summary>An anonymous read-only FTP server (Debian's python3-pyftpdlib) on port 21 of one loopback address.</summary>
	public sealed class FtpServer : IDisposable
	{
		private readonly Process _process;

		public FtpServer(string address, string root)
		{
			_process = Process.Start(new ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i " + address + " -p 21 -d \"" + root + "\"")
			{
				UseShellExecute = false,
				RedirectStandardError = true,
			});
			_process.ErrorDataReceived += (s, e) => { };
			_process.BeginErrorReadLine();
			for (int i = 0; i < 100 && !_process.HasExited; i++)
			{
				try
				{
					using (new TcpClient(address, 21)) return;
				}
				catch (SocketException)
				{
					Thread.Sleep(100);
				}
			}
			Dispose();
			throw new InvalidOperationException("The FTP server did not start on " + address);
		}

		public void Dispose()
		{
			if (!_process.HasExited) _process.Kill();
			_process.WaitForExit();
			_process.Dispose();
		}
	}
}
