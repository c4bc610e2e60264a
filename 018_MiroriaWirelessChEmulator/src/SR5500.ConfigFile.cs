using System;
using System.Data;
using System.IO;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	// Configuration files: the unit's settings as an Instrument entry of the MiroriaSystemSchema
	// DataSet, written and read as XML.
	public partial class SR5500
	{
		/// <summary>
		/// Writes the unit into sch (a schema the caller has begun keeps its rows; an empty one
		/// gets the system and software rows first) and sch to the stream.
		/// </summary>
		internal void WriteConfig(Stream strm, string instrHandle, MiroriaSystemSchema sch)
		{
			AddToSchema(sch, instrHandle);
			sch.WriteXml(strm);
		}

		/// <summary>Adds the unit's software, instrument, channel, path and correlation rows to sch.</summary>
		internal void AddToSchema(MiroriaSystemSchema sch, string instrHandle)
		{
			if (sch.MiroriaSystem.Count == 0) saveGenericSWOptions(sch, instrHandle);
			else
			{
				MiroriaSystemSchema.SoftwareOptionsRow sw = sch.SoftwareOptions.AddSoftwareOptionsRow(instrHandle, sch.MiroriaSystem[0]);
				sch.GenericSoftware.AddGenericSoftwareRow(Identity.DriverVersion, sw);
			}
			MiroriaSystemSchema.InstrumentRow ir = sch.Instrument.AddInstrumentRow(instrHandle, UnitNum, sch.MiroriaSystem[0]);
			MiroriaSystemSchema.WirelessChannelEmulatorRow wr = sch.WirelessChannelEmulator.AddWirelessChannelEmulatorRow(Value(Param(RangeCheckType.SR5500_RFFreqMode)).ToString(), ir);
			SR5500DriverCorrelation corr = (SR5500DriverCorrelation)_correlation;
			MiroriaSystemSchema.CorrelationRow cr = sch.Correlation.AddCorrelationRow(Value(Param(RangeCheckType.SR5500_RayCorrMode)).ToString(), wr);
			MiroriaSystemSchema.CorrelationVecRow cv = sch.CorrelationVec.AddCorrelationVecRow(cr);
			if (corr._corrIsValid)
				foreach (double c in corr._CorrParam) sch.CorrelationCoeff.AddCorrelationCoeffRow(c, cv);
			MiroriaSystemSchema.AWGNCorrVecRow av = sch.AWGNCorrVec.AddAWGNCorrVecRow(cr);
			if (corr._awgnCorrIsValid) sch.AWGNCorrCoeff.AddAWGNCorrCoeffRow((double)Value(Param(RangeCheckType.SR5500_AWGNCorrParam)), av);
			for (int i = 0; i < _channels.Count; i++)
			{
				SR5500ChannelObj ch = (SR5500ChannelObj)_channels[i];
				Func<RangeCheckType, object> c = t => Value(ch.Param(t));
				MiroriaSystemSchema.WChEChannelRow chr = sch.WChEChannel.AddWChEChannelRow(i, ch.InputSource.ToString(), ch.OutputSink.ToString(),
					(bool)c(RangeCheckType.SR5500_ChanBypassed), (double)c(RangeCheckType.SR5500_ChanFc), (double)c(RangeCheckType.SR5500_ChanInputLvl),
					(double)c(RangeCheckType.SR5500_ChanOutputLvl), (double)c(RangeCheckType.SR5500_ChanCrestFactor), (double)c(RangeCheckType.SR5500_ChanDutyCycle),
					(int)c(RangeCheckType.SR5500_ChanNumActiveDelayBins), (double)c(RangeCheckType.SR5500_ChanBDStateDuration), (double)c(RangeCheckType.SR5500_ChanReceiverBW),
					c(RangeCheckType.SR5500_ChanMeasurementMode).ToString(), (int)c(RangeCheckType.SR5500_ChanMeasNumAvgExponent), (double)c(RangeCheckType.SR5500_ChanMeasTrigThreshold),
					(double)c(RangeCheckType.SR5500_OutputLvlOffset), c(RangeCheckType.SR5500_ChanOutputPowerMeasMode).ToString(), (int)c(RangeCheckType.SR5500_ChanMeasOutputNumAvgsExponent),
					(double)c(RangeCheckType.SR5500_ChanIFCenterFreq), (double)c(RangeCheckType.SR5500_ChanRelPowerCombine), (int)c(RangeCheckType.SR5500_ChanOutputPowerMeasTimeout), wr);
				SR5500DriverInterferer intf = (SR5500DriverInterferer)ch.Interferer;
				sch.Interferer.AddInterfererRow(Value(intf.Param(RangeCheckType.SR5500_IntMode)).ToString(), (double)Value(intf.Param(RangeCheckType.SR5500_IntBandwidth)),
					(double)Value(intf.Param(RangeCheckType.SR5500_IntCToI)), chr);
				MiroriaSystemSchema.DelayBinsRow bins = sch.DelayBins.AddDelayBinsRow(chr);
				foreach (ParamElement bin in ch._bins) sch.DelayBin.AddDelayBinRow((double)Value(bin), bins);
				for (int j = 0; j < ch.NumPaths; j++)
				{
					SR5500PathObj path = (SR5500PathObj)ch.get_Path(j);
					Func<RangeCheckType, object> p = t => Value(path.Param(t));
					sch.WChEPath.AddWChEPathRow((byte)j, (bool)p(RangeCheckType.SR5500_PathEnabled), (double)p(RangeCheckType.SR5500_PathLoss), (double)p(RangeCheckType.SR5500_PathDelay),
						p(RangeCheckType.SR5500_PathDelayMode).ToString(), (double)p(RangeCheckType.SR5500_PathDelayOscFreq), (double)p(RangeCheckType.SR5500_PathDelayOscAmpl),
						p(RangeCheckType.SR5500_PathModType).ToString(), p(RangeCheckType.SR5500_PathFadeShape).ToString(), (double)p(RangeCheckType.SR5500_PathFreqShift),
						(double)p(RangeCheckType.SR5500_PathPhaseShift), (double)p(RangeCheckType.SR5500_PathFadDoppVelocity), (double)p(RangeCheckType.SR5500_Path_LOSAOA),
						(double)p(RangeCheckType.SR5500_PathRicianK), p(RangeCheckType.SR5500_PathNakagamiM).ToString(), (bool)p(RangeCheckType.SR5500_PathLNEnabled),
						(double)p(RangeCheckType.SR5500_PathLNRate), (double)p(RangeCheckType.SR5500_PathLNStd), chr);
				}
			}
		}

		/// <summary>A setting as the driver holds it (the unit holds the same once it is sent).</summary>
		internal static object Value(ParamElement P)
		{
			return P.CurrValue;
		}

		/// <summary>The configuration file read into the schema; ConfigFileException when it is not one.</summary>
		internal static MiroriaSystemSchema ReadConfig(Stream strm)
		{
			MiroriaSystemSchema sch = new MiroriaSystemSchema();
			try
			{
				sch.ReadXml(strm);
			}
			catch (Exception e)
			{
				throw new ConfigFileException("Not a valid configuration file: " + e.Message, null, e);
			}
			if (sch.MiroriaSystem.Count == 0 || sch.Instrument.Count == 0)
				throw new ConfigFileException("The configuration file holds no instrument.", null, null);
			return sch;
		}

		/// <summary>The instrument entry of the handle, else the first one.</summary>
		internal static MiroriaSystemSchema.InstrumentRow FindInstrument(MiroriaSystemSchema sch, string instrHandle)
		{
			foreach (MiroriaSystemSchema.InstrumentRow row in sch.Instrument)
				if (row.InstrumentHandle == instrHandle) return row;
			return sch.Instrument[0];
		}

		/// <summary>
		/// Gives the unit the settings of an instrument entry: its channels and paths are built
		/// anew and every setting goes through its property (range checks and couplings
		/// included); the unit gets them in one download at the end. A setting the file holds
		/// wrongly gives ConfigFileException.
		/// </summary>
		internal void ApplyConfig(MiroriaSystemSchema.InstrumentRow ir)
		{
			bool wasEnabled = isSmartDownloadEnabled;
			isSmartDownloadEnabled = false;
			try
			{
				MiroriaSystemSchema.WirelessChannelEmulatorRow wr = ir.GetWirelessChannelEmulatorRows()[0];
				RFFrequencyMode = (RFFrequencyModeType)Enum.Parse(typeof(RFFrequencyModeType), wr.RFFrequencyMode);
				MiroriaSystemSchema.WChEChannelRow[] chans = wr.GetWChEChannelRows();
				ClearChannels();
				foreach (MiroriaSystemSchema.WChEChannelRow r in chans)
					AddChannel((ChanInputSourceType)Enum.Parse(typeof(ChanInputSourceType), r.InputSource),
						(ChanOutputSinkType)Enum.Parse(typeof(ChanOutputSinkType), r.OutputSink), r.GetWChEPathRows().Length);
				for (int i = 0; i < chans.Length; i++)
				{
					MiroriaSystemSchema.WChEChannelRow r = chans[i];
					ChannelObj ch = _channels[i];
					ch.IsByPassed = r.IsByPassed;
					ch.CarrierFrequency = r.CarrierFrequency;
					ch.ChanCrestFactor = r.ChanCrestFactor;
					ch.ChanInputLevel = r.ChanInputLevel;
					ch.OutputLevelOffset = r.OutputLevelOffset;
					ch.ChanOutputLevel = r.ChanOutputLevel;
					ch.ChanDutyCycle = r.ChanDutyCycle;
					ch.NumActiveDelayBins = r.NumActiveDelayBins;
					ch.BDStateDuration = r.BDStateDuration;
					ch.ReceiverBandwidth = r.ReceiverBandwidth;
					ch.MeasMode = (MeasurementModeType)Enum.Parse(typeof(MeasurementModeType), r.MeasMode);
					ch.MeasNumAveragesExponent = r.MeasNumAveragesExponent;
					ch.MeasTrigThreshold = r.MeasTrigThreshold;
					ch.OutputPowerMeasMode = (OutputPowerMeasModeType)Enum.Parse(typeof(OutputPowerMeasModeType), r.OutputPowerMeasMode);
					ch.MeasOutputNumAvgsExponent = r.MeasOutputNumAvgsExponent;
					ch.IFCenterFreq = r.IFCenterFreq;
					ch.ChanRelPowerCombine = r.ChanRelPowerCombine;
					ch.OutputPowerMeasTimeout = r.OutputPowerMeasTimeout;
					foreach (MiroriaSystemSchema.InterfererRow ir2 in r.GetInterfererRows())
					{
						ch.Interferer.Bandwidth = ir2.Bandwidth;
						ch.Interferer.Mode = (InterfererModeType)Enum.Parse(typeof(InterfererModeType), ir2.Mode);
						ch.Interferer.CToIRatio = ir2.CToIRatio;
					}
					foreach (MiroriaSystemSchema.DelayBinsRow br in r.GetDelayBinsRows())
					{
						MiroriaSystemSchema.DelayBinRow[] binRows = br.GetDelayBinRows();
						double[] bins = new double[binRows.Length];
						for (int b = 0; b < bins.Length; b++) bins[b] = Convert.ToDouble(binRows[b]["Value"]);
						ch.BDDelayBins = bins;
					}
					foreach (MiroriaSystemSchema.WChEPathRow pr in r.GetWChEPathRows())
					{
						PathObj path = ch.get_Path(pr.PathIndex);
						path.IsEnabled = pr.IsEnabled;
						path.ModType = (ModulationType)Enum.Parse(typeof(ModulationType), pr.ModType);
						path.RelPathLoss = pr.RelPathLoss;
						path.DelayMode = (DelayModeType)Enum.Parse(typeof(DelayModeType), pr.DelayMode);
						path.Delay = pr.Delay;
						path.DelayOscFreq = pr.DelayOscFreq;
						path.DelayOscAmpl = pr.DelayOscAmpl;
						path.FadingSpectrumShape = (FadingSpectrumShapeType)Enum.Parse(typeof(FadingSpectrumShapeType), pr.FadingSpectrumShape);
						path.FadingDoppVelocity = pr.FadingDoppVelocity;
						path.FadingLOSAOA = pr.FadingLOS_AOA;
						path.FadingFreqShift = pr.FadingFreqShift;
						path.FadingPhaseShift = pr.FadingPhaseShift;
						path.FadingRicianK = pr.FadingRicianK;
						path.FadingNakagamiM = (NakagamiMType)Enum.Parse(typeof(NakagamiMType), pr.FadingNakagamiM);
						path.IsLNEnabled = pr.IsLNEnabled;
						path.LNRate = pr.LNRate;
						path.LNStdDev = pr.LNStdDev;
					}
				}
				foreach (MiroriaSystemSchema.CorrelationRow cr in wr.GetCorrelationRows())
				{
					_correlation.RayleighCorrMode = (CorrModeType)Enum.Parse(typeof(CorrModeType), cr.RayleighCorrMode);
					foreach (MiroriaSystemSchema.CorrelationVecRow cv in cr.GetCorrelationVecRows())
					{
						MiroriaSystemSchema.CorrelationCoeffRow[] coeffs = cv.GetCorrelationCoeffRows();
						if (coeffs.Length == 0) continue;
						double[] v = new double[coeffs.Length];
						for (int k = 0; k < v.Length; k++) v[k] = coeffs[k].Value;
						_correlation.CorrelationVec = v;
					}
					foreach (MiroriaSystemSchema.AWGNCorrVecRow av in cr.GetAWGNCorrVecRows())
						foreach (MiroriaSystemSchema.AWGNCorrCoeffRow ac in av.GetAWGNCorrCoeffRows())
							_correlation.AWGNCorrVec = new double[] { ac.Value };
				}
			}
			catch (ConfigFileException)
			{
				throw;
			}
			catch (Exception e)
			{
				throw new ConfigFileException("The configuration file holds a setting the unit does not take: " + e.Message, null, e);
			}
			finally
			{
				isSmartDownloadEnabled = wasEnabled;
			}
			ExposeAndSendDirtyParams();
		}
	}
}
