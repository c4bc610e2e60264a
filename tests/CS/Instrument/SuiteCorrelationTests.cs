using System;
using System.Globalization;
using System.Linq;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.Errors;
using Xunit;

namespace SR5500.Tests.CS.Instrument
{
	/// <summary>Correlation between the units of a synchronised suite of two dual-channel units, stand-ins on 127.0.0.60 and 127.0.0.61.</summary>
	public class SuiteCorrelationTests : IDisposable
	{
		private readonly StandIn _first = new StandIn("127.0.0.60");
		private readonly StandIn _second = new StandIn("127.0.0.61", "11111 EXT");
		private readonly SR5500Suite _suite = new SR5500Suite();

		public SuiteCorrelationTests()
		{
			try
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
				Assert.Throws<MiroriaGroupException>(() => _suite.SuiteConnect());
				Assert.True(_suite.Sync());
			}
			catch
			{
				Dispose();
				throw;
			}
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
