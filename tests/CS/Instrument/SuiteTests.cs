using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;
using Xunit;

namespace SR5500.Tests.CS.Instrument
{
	/// <summary>A suite of two dual-channel units against stand-ins on 127.0.0.21 (own 10 MHz reference) and 127.0.0.22 (reference by cable).</summary>
	public class SuiteTests : IDisposable
	{
		private readonly StandIn _first = new StandIn("127.0.0.21");
		private readonly StandIn _second = new StandIn("127.0.0.22", "11111 EXT");
		private readonly SR5500Suite _suite = new SR5500Suite();

		public SuiteTests()
		{
			try { Connect(); }
			catch
			{
				Dispose();
				throw;
			}
		}

		private void Connect()
		{
			foreach (StandIn standIn in new[] { _first, _second })
			{
				_suite.AddUnit();
				Miroria.WirelessChEmulator.Instrument unit = _suite[_suite.NumUnits - 1];
				unit.Comm.IPAddress = standIn.Address;
				unit.IsActiveInSuite = true;
				unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 6);
				unit.AddChannel(ChanInputSourceType.RF2, ChanOutputSinkType.RF2, 6);
			}
			// Neither stand-in has an ASA password: each unit reports it and stays connected.
			MiroriaGroupException e = Assert.Throws<MiroriaGroupException>(() => _suite.SuiteConnect());
			Assert.True(e[1] is ConnectionException, e[1].ToString());
			Assert.Equal(SuiteConnectionStateType.AllConnected, _suite.SuiteConnectionState);
		}

		public void Dispose()
		{
			_suite.SuiteDisconnect();
			_first.Dispose();
			_second.Dispose();
		}

		private string Ask(int unit, string query)
		{
			return ((Miroria.WirelessChEmulator.SR5500)_suite[unit]).EnqueueAndSendCmd(query);
		}

		[Fact]
		public void PlayPauseAndStopReachTheUnitAndTheStateReadsBack()
		{
			DriverEmulation emulation = _suite[0].Emulation;
			emulation.Play();
			Assert.Equal("PLAY", Ask(0, "emul:stat?"));
			Assert.Equal(EmulationStateType.Playing, emulation.EmulationState);
			Assert.Equal("STOP", Ask(1, "emul:stat?"));
			Assert.Equal(SuiteEmulationStateType.Mixed, _suite.SuiteEmulation.SuiteEmulationState);
			emulation.Pause();
			Assert.Equal(EmulationStateType.Paused, emulation.EmulationState);
			emulation.Stop();
			Assert.Equal("STOP", Ask(0, "emul:stat?"));
			_suite.SuiteEmulation.SuitePlay();
			Assert.Equal(SuiteEmulationStateType.AllPlaying, _suite.SuiteEmulation.SuiteEmulationState);
		}

		[Fact]
		public void ASynchronisedSuiteEndsAtItsLastUnitAndPlaysItsUnitsTogether()
		{
			Assert.True(_suite.Sync());
			Assert.True(_suite.IsInSync);
			Assert.Equal("NO", Ask(0, ":syst:conf:esys?"));
			Assert.Equal("YES", Ask(1, ":syst:conf:esys?"));
			Assert.Equal("1", Ask(1, "unit:sync?"));

			_suite[0].Emulation.Play();
			Assert.Equal("PLAY", Ask(1, "emul:stat?"));
			Assert.Equal(SuiteEmulationStateType.AllPlaying, _suite.SuiteEmulation.SuiteEmulationState);

			// A synchronised unit connects only with its suite.
			_suite[1].Comm.DisConnect();
			Assert.Throws<MiroriaException>(() => _suite[1].Comm.Connect());
			_suite.Unsync();
			Assert.False(_suite.IsInSync);
			Assert.Equal("0", Ask(0, "unit:sync?"));
		}

		[Fact]
		public void AutosetReportsProgressAndEndsWithTheMeasuredLevel()
		{
			Miroria.WirelessChEmulator.SR5500 unit = (Miroria.WirelessChEmulator.SR5500)_suite[0];
			List<AutosetProgressEventArgs> progress = new List<AutosetProgressEventArgs>();
			unit.OnAutosetProgressChange += (s, a) => progress.Add(a);
			Ask(0, "sim:chan1:sig -12.5");
			unit.AsyncCmdTimeInterval = 10;

			unit[0].AutoSet();

			AutosetProgressEventArgs last = progress[progress.Count - 1];
			Assert.Equal(CommandStatusType.Complete, last.AutosetCmdInfo.CommandStatus);
			Assert.Equal(100.0, last.PercentComplete);
			Assert.True(progress.Count > 2 && progress[1].PercentComplete > progress[0].PercentComplete);
			Assert.Equal(-12.5, unit[0].ChanInputLevel);
			Assert.Equal("-12.5", Ask(0, "chan1:ipow?"));
			Assert.False(unit[0].IsOverloaded);
		}

		/// <summary>
		/// The coefficients the units hold, one row a branch (U1Ch1, U1Ch2, U2Ch1, U2Ch2): the
		/// normalised dot product of two rows, raised to the given power, is the element entered
		/// for that pair (packed as j(j-1)/2 + i).
		/// </summary>
		private void AssertRealised(double[] entered, double power)
		{
			double[][] rows = Enumerable.Range(0, 4).Select(b => Enumerable.Range(1, 8).Select(k => double.Parse(Ask(b / 2, "chan" + (b % 2 + 1) + ":ccof" + k + "?"), CultureInfo.InvariantCulture)).ToArray()).ToArray();
			Func<int, int, double> dot = (i, j) => rows[i].Zip(rows[j], (x, y) => x * y).Sum();
			for (int j = 1; j < 4; j++)
				for (int i = 0; i < j; i++)
					Assert.Equal(entered[j * (j - 1) / 2 + i], Math.Pow(dot(i, j) / Math.Sqrt(dot(i, i) * dot(j, j)), power), 9);
		}

		[Fact]
		public void SystemBasedCorrelationGivesTheUnitsCoefficientsThatRealiseTheMatrix()
		{
			Assert.True(_suite.Sync());
			DriverSuiteCorrelation correlation = _suite.SuiteCorrelation;
			correlation.CorrMode = SuiteCorrelMode.Component;
			correlation.SuiteCorrType = SuiteCorrelType.SuiteBased;
			// U2Ch1-U1Ch1 0.5, U2Ch2-U1Ch2 0.75, U2Ch2-U2Ch1 0.1.
			double[] entered = { 0, 0.5, 0, 0, 0.75, 0.1 };
			correlation.CorrMatrix = entered;
			AssertRealised(entered, 1);
			// In envelope mode the coefficients give the square roots of the entered values.
			correlation.CorrMode = SuiteCorrelMode.Envelope;
			AssertRealised(entered, 2);

			// Instrument based: each unit gets its own element; back to system based, the
			// cross-unit elements start from zero.
			correlation.SuiteCorrType = SuiteCorrelType.InstrumentBased;
			Assert.Equal("0", Ask(0, "unit:corr1?"));
			Assert.Equal("0.1", Ask(1, "unit:corr1?"));
			correlation.SuiteCorrType = SuiteCorrelType.SuiteBased;
			AssertRealised(new[] { 0, 0, 0, 0, 0, 0.1 }, 2);
		}
	}
}
