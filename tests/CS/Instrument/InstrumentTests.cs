using System;
using System.Collections.Generic;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using Xunit;

namespace SR5500.Tests.CS.Instrument
{
	/// <summary>One SR5500 through the driver against the stand-in on 127.0.0.11.</summary>
	public class InstrumentTests : IDisposable
	{
		private readonly StandIn _standIn = new StandIn("127.0.0.11");
		private readonly Miroria.WirelessChEmulator.SR5500 _unit = new Miroria.WirelessChEmulator.SR5500();

		public InstrumentTests()
		{
			_unit.Comm.IPAddress = _standIn.Address;
			_unit.AddChannel(ChanInputSourceType.IF1, ChanOutputSinkType.IF1, 12);
			_unit.AddChannel(ChanInputSourceType.RF2, ChanOutputSinkType.RF2, 12);
		}

		public void Dispose()
		{
			_unit.Comm.DisConnect();
			_standIn.Dispose();
		}

		/// <summary>Connects; the stand-in has no ASA password, which the driver reports and connects anyway.</summary>
		private void Connect()
		{
			ConnectionException e = Assert.Throws<ConnectionException>(() => _unit.Comm.Connect());
			Assert.Contains("ASA", e.Message);
			Assert.True(_unit.Comm.IsConnected);
		}

		[Fact]
		public void ConnectReadsTheIdentityAndTheSettingsReachTheUnitAndReadBack()
		{
			Connect();
			Assert.False(_unit.Identity.IsASAValid);
			Assert.Equal("1.30.02", _unit.Identity.InstrumentSWVersion);
			Assert.Equal("00:50:C2:00:00:0B", _unit.Identity.MACAddress);
			Assert.True(_unit.InstrOptions.IsAWGNOptionAvailable);

			_unit[1].ChanOutputLevel = -47.5;
			_unit[1].get_Path(2).RelPathLoss = 5;
			Assert.Equal("-47.5", _unit.EnqueueAndSendCmd("chan2:pow?"));
			Assert.Equal("5", _unit.EnqueueAndSendCmd("chan2:path3:loss?"));
			Assert.Equal(-47.5, _unit[1].ChanOutputLevel);
			Assert.Equal(5.0, _unit[1].get_Path(2).RelPathLoss);

			// The fading settings travel in the binary path state and read back scaled.
			_unit[0].get_Path(0).FadingRicianK = -12.5;
			Assert.Equal("-1250", _unit.EnqueueAndSendCmd("chan1:path1:rick?"));
			Assert.Equal(-12.5, _unit[0].get_Path(0).FadingRicianK);
		}

		[Fact]
		public void AnOutOfRangeValueIsRefusedAndNothingIsSent()
		{
			Connect();
			_unit[0].ChanInputLevel = -20;
			PropOutOfRangeException e = Assert.Throws<PropOutOfRangeException>(() => _unit[0].ChanInputLevel = 6);
			Assert.Equal(-2.0, (double)((RangeContainer)e.RangeArray[0]).MaxVal);
			Assert.Equal("-20", _unit.EnqueueAndSendCmd("chan1:ipow?"));
			Assert.Equal(-20.0, _unit[0].ChanInputLevel);

			ArrayElemOutOfRangeException bins = Assert.Throws<ArrayElemOutOfRangeException>(() => _unit[0].BDDelayBins = new[] { 0.0, 0.001, 0.003 });
			Assert.Equal(2, bins.ElemIndex);
		}

		[Fact]
		public void ACoupledChangeRaisesOnCoupledParamChangeAndReachesTheUnit()
		{
			Connect();
			List<CoupledParamEventArgs> events = new List<CoupledParamEventArgs>();
			_unit.OnCoupledParamChange += (s, a) => events.Add(a);
			_unit[0].ChanOutputLevel = -32;

			_unit[0].OutputLevelOffset = 5;

			CoupledParamEventArgs e = Assert.Single(events);
			Assert.Equal("SetOutputLevel", e.Parameter);
			Assert.Contains("Output Level Offset", e.Message);
			Assert.Equal("-35", _unit.EnqueueAndSendCmd("chan1:pow?"));

			// A new carrier frequency moves every path's Doppler frequency.
			events.Clear();
			_unit[1].CarrierFrequency = 1800000000;
			Assert.Equal(12, events.FindAll(a => a.Parameter == "Fading Doppler Frequency" && a.ChannelNum == 1).Count);
			Assert.Equal(83.391, _unit[1].get_Path(0).FadingDoppFrequency, 3);
		}

		[Fact]
		public void AUnitThatDoesNotListenGivesCommFailedException()
		{
			Miroria.WirelessChEmulator.SR5500 absent = new Miroria.WirelessChEmulator.SR5500();
			absent.Comm.IPAddress = "127.0.0.12";
			Assert.Throws<CommFailedException>(() => absent.Comm.Connect());
			Assert.False(absent.Comm.IsConnected);
		}
	}
}
