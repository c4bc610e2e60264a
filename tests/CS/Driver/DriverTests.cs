using System;
using System.Collections;
using System.IO;
using System.Linq;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using Xunit;

namespace SR5500.Tests.CS.Driver
{
    public class DriverListTests
    {
        [Fact]
        public void SuiteAddUnitListsUnitsInOrderWithTheirDefaultAddresses()
        {
            SR5500Suite suite = new SR5500Suite();
            for (int i = 0; i < 5; i++) suite.AddUnit();

            Assert.Equal(5, suite.NumUnits);
            Assert.Equal(new[] { "192.168.0.7", "192.168.0.8", "192.168.0.9", "192.168.0.10", "192.168.0.10" },
                Enumerable.Range(0, 5).Select(i => suite[i].Comm.IPAddress).ToArray());

            suite.ClearUnits();
            Assert.Equal(0, suite.NumUnits);
        }

        [Fact]
        public void ChannelsAndPathsAreListedAndEnumeratedThroughTheUnit()
        {
            Miroria.WirelessChEmulator.SR5500 unit = new Miroria.WirelessChEmulator.SR5500();
            unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 3);
            unit.AddChannel(ChanInputSourceType.RF2, ChanOutputSinkType.RF2, 2);

            Assert.Equal(2, unit.NumChannels);
            Assert.Equal(ChanInputSourceType.RF2, unit[1].InputSource);
            Assert.Equal(1, unit[1].ChanIndex);
            Assert.Equal(new[] { 3, 2 }, new[] { unit[0].NumPaths, unit[1].NumPaths });
            Assert.Equal(new[] { 0, 1, 2 }, Enumerable.Range(0, 3).Select(p => unit[0].Path(p).PathIndex).ToArray());

            // The lists enumerate what they hold, in order, and copy it out.
            ArrayList seen = new ArrayList();
            foreach (object ch in (IEnumerable)unit._channels) seen.Add(ch);
            Assert.Equal(new object[] { unit[0], unit[1] }, seen.ToArray());
            PathObj[] paths = new PathObj[4];
            unit[0]._paths.CopyTo(paths, 1);
            Assert.Null(paths[0]);
            Assert.Same(unit[0].Path(2), paths[3]);

            // The channel configuration holds path count, input and output of each channel.
            Assert.Equal(new byte[] { 3, 0, 0, 2, 1, 1 }, unit._cConBuf);

            unit.ClearChannels();
            Assert.Equal(0, unit.NumChannels);
            Assert.Empty(unit._cConBuf);
        }

        [Fact]
        public void AChannelListThatFailsToConfigureKeepsItsFormerChannels()
        {
            Miroria.WirelessChEmulator.SR5500 unit = new Miroria.WirelessChEmulator.SR5500();
            unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 1);
            ChannelObj first = unit[0];
            // A connected unit is sent its new state at once; when that fails the change is undone.
            unit.Comm._isConnected = true;
            Assert.ThrowsAny<Exception>(() => unit.AddChannel(ChanInputSourceType.RF2, ChanOutputSinkType.RF2, 1));
            Assert.ThrowsAny<Exception>(() => unit.ClearChannels());
            unit.Comm._isConnected = false;

            Assert.Equal(1, unit.NumChannels);
            Assert.Same(first, unit[0]);
        }

        [Fact]
        public void AnEmptyEnumeratorEndsAtOnceAndResetStartsAgain()
        {
            Miroria.WirelessChEmulator.SR5500 unit = new Miroria.WirelessChEmulator.SR5500();
            IEnumerator e = unit._channels.GetEnumerator();
            Assert.False(e.MoveNext());
            Assert.False(e.MoveNext());

            unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 1);
            e = unit._channels.GetEnumerator();
            Assert.True(e.MoveNext());
            Assert.Same(unit[0], e.Current);
            Assert.False(e.MoveNext());
            e.Reset();
            Assert.True(e.MoveNext());
        }
    }

    public class FrontPanelTests
    {
        [Fact]
        public void TheFrontPanelShowsTheUnitsChannelsAndPaths()
        {
            Miroria.WirelessChEmulator.SR5500 unit = new Miroria.WirelessChEmulator.SR5500();
            unit.AddChannel(ChanInputSourceType.RF1, ChanOutputSinkType.RF1, 2);
            unit.AddChannel(ChanInputSourceType.RF2, ChanOutputSinkType.RF2, 1);
            using (API_viewer.API_viewer_Form form = new API_viewer.API_viewer_Form(unit))
            {
                form.Show();
                System.Windows.Forms.TreeNode root = form.Controls.OfType<System.Windows.Forms.TreeView>().Single().Nodes[0];
                Assert.Equal(new[] { 2, 1 }, root.Nodes.Cast<System.Windows.Forms.TreeNode>().Select(n => n.Nodes.Count).ToArray());
                form.Close();
            }
        }
    }

    public class RangeCheckTests
    {
        [Fact]
        public void AValueOutsideItsRangeIsRefusedWithTheRanges()
        {
            DriverRangeChecker rc = new Miroria.WirelessChEmulator.SR5500().RangeChecker;
            rc.RangeCheck(RangeCheckType.SR5500_IntCToI, 32.0);
            rc.RangeCheck(RangeCheckType.SR5500_IntCToI, -30.0);
            PropOutOfRangeException ex = Assert.Throws<PropOutOfRangeException>(() => rc.RangeCheck(RangeCheckType.SR5500_IntCToI, 32.5));
            Assert.Single(ex.RangeArray);
            // A list of single values admits only those values.
            rc.RangeCheck(RangeCheckType.CHAN_WBAWGN_BANDWIDTH, 13000000.0);
            Assert.Throws<PropOutOfRangeException>(() => rc.RangeCheck(RangeCheckType.SR5500_IntBandwidth, 10000000.0));

            rc.IsOn = false;
            rc.RangeCheck(RangeCheckType.SR5500_IntCToI, 99.0);
        }
    }

    public class SchemaTests
    {
        [Fact]
        public void ASystemWrittenToXmlReadsBackTheSame()
        {
            MiroriaSystemSchema sch = new MiroriaSystemSchema();
            MiroriaSystemSchema.MiroriaSystemRow sys = sch.MiroriaSystem.AddMiroriaSystemRow("1.30.2");
            MiroriaSystemSchema.SoftwareOptionsRow so = sch.SoftwareOptions.AddSoftwareOptionsRow("127.0.0.1", sys);
            sch.GenericSoftware.AddGenericSoftwareRow("1.0.0.0", so);
            sch.Testkit5500SoftwareOptions.AddTestkit5500SoftwareOptionsRow("GSM", "UDT", so);
            MiroriaSystemSchema.SuiteRow suite = sch.Suite.AddSuiteRow("unit", sys);
            MiroriaSystemSchema.SuiteSettingsRow settings = sch.SuiteSettings.AddSuiteSettingsRow(true, "Envelope", suite);
            MiroriaSystemSchema.CorrMatrixRow matrix = sch.CorrMatrix.AddCorrMatrixRow(settings);
            sch.CorrMatrixCoeff.AddCorrMatrixCoeffRow(0.25, matrix);
            sch.CorrMatrixCoeff.AddCorrMatrixCoeffRow(0.5, matrix);
            MiroriaSystemSchema.InstrumentRow instr = sch.Instrument.AddInstrumentRow("127.0.0.1", 0, sys);
            MiroriaSystemSchema.WirelessChannelEmulatorRow wce = sch.WirelessChannelEmulator.AddWirelessChannelEmulatorRow("BothLowerBand", instr);
            MiroriaSystemSchema.WChEChannelRow ch = sch.WChEChannel.AddWChEChannelRow(0, "RF1", "RF1", false, 9e8, -10, -20, 10, 100, 64, 1, 3e6,
                "Continuous", 2, -30, 0, "Measured", 3, 7e7, 0, 10, wce);
            sch.WChEPath.AddWChEPathRow(0, true, -3.5, 1e-6, "Fixed", 0, 0, "Rayleigh", "Classic6dB", 0, 0, 50, 0, 0, "M1", false, 0, 0, ch);
            sch.Interferer.AddInterfererRow("AWGN", 13e6, 5, ch);

            MemoryStream strm = new MemoryStream();
            sch.WriteXml(strm);
            strm.Position = 0;
            MiroriaSystemSchema back = new MiroriaSystemSchema();
            back.ReadXml(strm);

            Assert.Equal("1.30.2", back.MiroriaSystem[0].SchemaVersion);
            Assert.Equal("127.0.0.1", back.MiroriaSystem[0].GetSoftwareOptionsRows()[0].InstrumentHandle);
            Assert.Equal("1.0.0.0", back.SoftwareOptions[0].GetGenericSoftwareRows()[0].DriverVersion);
            Assert.Equal(new[] { 0.25, 0.5 }, back.Suite[0].GetSuiteSettingsRows()[0].GetCorrMatrixRows()[0].GetCorrMatrixCoeffRows().Select(r => r.Value).ToArray());
            Assert.True(back.SuiteSettings[0].IsInSync);
            MiroriaSystemSchema.WChEChannelRow ch2 = back.Instrument[0].GetWirelessChannelEmulatorRows()[0].GetWChEChannelRows()[0];
            Assert.Equal(-20.0, ch2.ChanOutputLevel);
            Assert.Equal(9e8, ch2.CarrierFrequency);
            Assert.Equal(-3.5, ch2.GetWChEPathRows()[0].RelPathLoss);
            Assert.Equal("AWGN", ch2.GetInterfererRows()[0].Mode);
            Assert.Same(back.MiroriaSystem[0], back.Instrument[0].MiroriaSystemRow);
        }
    }
}
