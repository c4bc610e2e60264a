using System.IO;
using System.Text;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.Errors;
using Xunit;

namespace SR5500.Tests.CS.Instrument
{
	public class ConfigFileTests
	{
		[Fact]
		public void ASavedConfigurationLoadsIntoAFreshUnitWithTheSameSettings()
		{
			Miroria.WirelessChEmulator.SR5500 unit = new Miroria.WirelessChEmulator.SR5500();
			unit.AddChannel(ChanInputSourceType.IF1, ChanOutputSinkType.IF1, 4);
			unit.AddChannel(ChanInputSourceType.RF2, ChanOutputSinkType.RF2, 3);
			unit[1].ChanOutputLevel = -47.5;
			unit[1].CarrierFrequency = 1900000000;
			unit[0].get_Path(2).RelPathLoss = 5;
			unit[0].get_Path(2).IsEnabled = true;
			unit[0].get_Path(1).DelayMode = DelayModeType.Sliding;
			unit[0].get_Path(1).Delay = 0.00001;
			unit[0].get_Path(1).DelayOscAmpl = 0.000004;
			unit[1].get_Path(0).FadingDoppVelocity = 120;
			unit[1].Interferer.Mode = InterfererModeType.AWGN;
			unit[1].Interferer.CToIRatio = 12;
			unit.Correlation.CorrelationVec = new[] { 0.4 };
			MemoryStream file = new MemoryStream();
			unit.SaveConfigFile(file, "myFader");
			file.Position = 0;

			Miroria.WirelessChEmulator.SR5500 fresh = new Miroria.WirelessChEmulator.SR5500();
			Miroria.WirelessChEmulator.SR5500.LoadConfigFile(fresh, file, "myFader");

			Assert.Equal(2, fresh.NumChannels);
			Assert.Equal(ChanInputSourceType.RF2, fresh[1].InputSource);
			Assert.Equal(3, fresh[1].NumPaths);
			Assert.Equal(-47.5, fresh[1].ChanOutputLevel);
			Assert.Equal(1900000000.0, fresh[1].CarrierFrequency);
			Assert.Equal(5.0, fresh[0].get_Path(2).RelPathLoss);
			Assert.True(fresh[0].get_Path(2).IsEnabled);
			Assert.Equal(DelayModeType.Sliding, fresh[0].get_Path(1).DelayMode);
			Assert.Equal(0.000004, fresh[0].get_Path(1).DelayOscAmpl);
			Assert.Equal(unit[1].get_Path(0).FadingDoppFrequency, fresh[1].get_Path(0).FadingDoppFrequency);
			Assert.Equal(InterfererModeType.AWGN, fresh[1].Interferer.Mode);
			Assert.Equal(12.0, fresh[1].Interferer.CToIRatio);
			Assert.Equal(0.4, fresh.Correlation.get_CorrelationParam(0));
		}

		[Fact]
		public void ACorruptOrEmptyFileGivesConfigFileException()
		{
			Miroria.WirelessChEmulator.SR5500 unit = new Miroria.WirelessChEmulator.SR5500();
			MemoryStream corrupt = new MemoryStream(Encoding.ASCII.GetBytes("<MiroriaSystemSchema><Instrument>"));
			Assert.Throws<ConfigFileException>(() => Miroria.WirelessChEmulator.SR5500.LoadConfigFile(unit, corrupt, "myFader"));
			MemoryStream empty = new MemoryStream(Encoding.ASCII.GetBytes("<MiroriaSystemSchema />"));
			Assert.Throws<ConfigFileException>(() => Miroria.WirelessChEmulator.SR5500.ValidateConfigFile(empty));
		}
	}
}
