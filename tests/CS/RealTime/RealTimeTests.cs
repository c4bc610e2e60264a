using System;
using System.Collections;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.RealTime;
using SR5500.Tests.CS.Instrument;
using Xunit;

namespace SR5500.Tests.CS.RealTime
{
	/// <summary>The real-time reporting of one SR5500 through the driver, against the stand-in on 127.0.0.50.</summary>
	public class RealTimeTests : IDisposable
	{
		private readonly StandIn _standIn = new StandIn("127.0.0.50");
		private readonly Miroria.WirelessChEmulator.SR5500 _unit = new Miroria.WirelessChEmulator.SR5500();

		public RealTimeTests()
		{
			_unit.Comm.IPAddress = _standIn.Address;
			_unit.ShouldConnectOnError = true;
			_unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 12);
			Assert.Throws<ConnectionException>(() => _unit.Comm.Connect());
		}

		public void Dispose()
		{
			_unit.AbortRTServer();
			_unit.Comm.DisConnect();
			_standIn.Dispose();
		}

		/// <summary>The next packet on the queue, as the program takes it; null if none comes in time.</summary>
		internal static PeriodicReportingArgs Next(Miroria.WirelessChEmulator.SR5500 unit, int timeoutMs)
		{
			Queue queue = unit.RealTime.ReportingQueue;
			DateTime end = DateTime.Now.AddMilliseconds(timeoutMs);
			while (queue.Count == 0 && DateTime.Now < end) unit.RealTime.ReportingSignal.WaitOne(100);
			if (queue.Count == 0) return null;
			PeriodicReportingArgs packet = (PeriodicReportingArgs)queue.Dequeue();
			unit.RealTime.GUISignal.Set();
			return packet;
		}

		[Fact]
		public void WhilePlayingThePacketsCarryThePathsThatWereSetUntilTheServerIsAborted()
		{
			_unit[0].ChanOutputLevel = -50;
			_unit[0].get_Path(0).IsEnabled = true;
			_unit[0].get_Path(0).Delay = 1e-6;
			_unit[0].get_Path(1).IsEnabled = true;
			_unit[0].get_Path(1).Delay = 3.5e-6;
			_unit[0].get_Path(1).RelPathLoss = 6;
			_unit.RealTime.NumSamplesPerPacket = 2;
			_unit.StartRTServer();
			_unit.Emulation.Play();

			PeriodicReportingArgs first = Next(_unit, 5000), second = Next(_unit, 5000);
			Assert.NotNull(second);
			Assert.Equal(2, second.NumSamples);
			Assert.True(second.Sample(1).StateNum > first.Sample(0).StateNum);
			Assert.Equal(-50.0, second.ChanOutputPower(0), 6);
			Assert.Equal(-50.0, second.SetOutputPower(0), 6);
			Assert.False(second.IsOverLoaded(0));
			Assert.Equal(0, second.DeeStateNum);

			PDPChannelObj channel = second.Sample(0)[0];
			Assert.Equal(1e-6, channel[0].Delay, 12);
			Assert.Equal(3.5e-6, channel[1].Delay, 12);
			// Power is each path's share of the channel's power; 6 dB apart as set.
			Assert.Equal(10 * Math.Log10(1 / (1 + Math.Pow(10, -0.6))), channel[0].Power, 2);
			Assert.Equal(-6.0, channel[1].Power - channel[0].Power, 2);
			Assert.Equal(-6.0, channel[1].RelPathLoss, 2);
			Assert.True(channel[2].Power < -90);

			_unit.AbortRTServer();
			while (Next(_unit, 0) != null) { }
			Assert.Null(Next(_unit, 1000));
		}
	}
}
