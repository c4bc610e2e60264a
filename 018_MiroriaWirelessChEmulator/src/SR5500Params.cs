using System;
using System.Collections;
using System.Collections.Specialized;
using System.Globalization;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	/// <summary>
	/// The SR5500's parameters, one row each: its type, default value, the name the unit knows it
	/// by (null: kept in the driver only) and, for those sent as integers in the binary path
	/// state, the scale and integer type. Unit parameters are sent as "unit:name value", channel
	/// ones as "chanN:name value", path ones as "chanN:pathM:name value", interferer ones as
	/// "chanN:int:name value"; "name?" after the same prefix reads one back.
	/// </summary>
	internal static class SR5500Params
	{
		internal static readonly object[][] Unit = {
			new object[] { RangeCheckType.SR5500_RFFreqMode, RFFrequencyModeType.BothLowerBand, "rfm" },
			new object[] { RangeCheckType.SR5500_ShouldConnectOnError, true, null },
			new object[] { RangeCheckType.SR5500_AsyncCmdTimeInterval, 100, null },
			new object[] { RangeCheckType.SR5500_AsyncCmdTimeout, 60000, null },
			new object[] { RangeCheckType.SR5500_UnitNum, 0, "num" },
			new object[] { RangeCheckType.SR5500_RayCorrMode, CorrModeType.Envelope, "rcm" },
			new object[] { RangeCheckType.SR5500_AWGNCorrParam, 0.0, "awgc" },
		};

		internal static readonly object[][] Channel = {
			new object[] { RangeCheckType.SR5500_ChanBypassed, false, "byp" },
			new object[] { RangeCheckType.SR5500_ChanFc, 900000000.0, "freq" },
			new object[] { RangeCheckType.SR5500_ChanInputLvl, -10.0, "ipow" },
			new object[] { RangeCheckType.SR5500_ChanOutputLvl, -60.0, "pow" },
			new object[] { RangeCheckType.SR5500_ChanDutyCycle, 100.0, "duty" },
			new object[] { RangeCheckType.SR5500_ChanCrestFactor, 10.0, "cres" },
			new object[] { RangeCheckType.SR5500_ChanNumActiveDelayBins, 2, "nbin" },
			new object[] { RangeCheckType.SR5500_ChanBDStateDuration, 1.0, "bddu" },
			new object[] { RangeCheckType.SR5500_ChanReceiverBW, 26000000.0, "rbw" },
			new object[] { RangeCheckType.SR5500_ChanMeasurementMode, MeasurementModeType.Continuous, "mmod" },
			new object[] { RangeCheckType.SR5500_ChanMeasNumAvgExponent, 10, "mavg" },
			new object[] { RangeCheckType.SR5500_ChanMeasTrigThreshold, -20.0, "mtrg" },
			new object[] { RangeCheckType.SR5500_ChanLNPowOffset, 0.0, "lnof" },
			new object[] { RangeCheckType.SR5500_OutputLvlOffset, 0.0, "pofs" },
			new object[] { RangeCheckType.SR5500_ChanOutputPowerMeasMode, OutputPowerMeasModeType.Calculated, "omod" },
			new object[] { RangeCheckType.SR5500_ChanMeasOutputNumAvgsExponent, 20, "oavg" },
			new object[] { RangeCheckType.SR5500_ChanIFCenterFreq, 18500000.0, "iff" },
			new object[] { RangeCheckType.SR5500_ChanRelPowerCombine, 0.0, "rpc" },
			new object[] { RangeCheckType.SR5500_ChanOutputPowerMeasTimeout, 60, "otim" },
		};

		internal static readonly object[][] Path = {
			new object[] { RangeCheckType.SR5500_PathEnabled, false, "stat" },
			new object[] { RangeCheckType.SR5500_PathModType, ModulationType.Rayleigh, "mod" },
			new object[] { RangeCheckType.SR5500_PathDelay, 0.0, "del" },
			new object[] { RangeCheckType.SR5500_PathDelayMode, DelayModeType.Fixed, "dmod" },
			new object[] { RangeCheckType.SR5500_PathDelayOscFreq, 0.1, "dosf" },
			new object[] { RangeCheckType.SR5500_PathDelayOscAmpl, 0.0, "dosa" },
			new object[] { RangeCheckType.SR5500_PathPhaseOffset, 0.0, "phof" },
			new object[] { RangeCheckType.SR5500_PathPhaseVar, 0.0, "phvr" },
			new object[] { RangeCheckType.SR5500_PathPhaseStep, 0.0, "phst" },
			new object[] { RangeCheckType.SR5500_PathLoss, 0.0, "loss" },
			new object[] { RangeCheckType.SR5500_PathFadDoppVelocity, 50.0, null },
			new object[] { RangeCheckType.SR5500_Path_LOSAOA, 0.0, null },
			new object[] { RangeCheckType.SR5500_PathLNEnabled, false, "lnen" },
			new object[] { RangeCheckType.SR5500_PathLNRate, 1.0, "lnr" },
			new object[] { RangeCheckType.SR5500_PathLNStd, 4.0, "lnsd" },
			new object[] { RangeCheckType.SR5500_PathCorrCoeff, 0.0, "corr" },
			// Sent in the binary path state (SR5500PathObj.FillStateConfCmd).
			new object[] { RangeCheckType.SR5500_PathFadeShape, FadingSpectrumShapeType.Classic6dB, "shap" },
			new object[] { RangeCheckType.SR5500_PathFadDoppFreq, 0.0, "dopp", 1000.0, "System.Int32" },
			new object[] { RangeCheckType.SR5500_Path_LOSFS, 0.0, "losf", 1000.0, "System.Int32" },
			new object[] { RangeCheckType.SR5500_PathRicianK, 0.0, "rick", 100.0, "System.Int16" },
			new object[] { RangeCheckType.SR5500_PathNakagamiM, NakagamiMType.M1, "nakm" },
			new object[] { RangeCheckType.SR5500_PathPhaseShift, 0.0, "phas", 10.0, "System.Int16" },
			new object[] { RangeCheckType.SR5500_PathFreqShift, 0.0, "fsh", 1000.0, "System.Int32" },
			new object[] { RangeCheckType.SR5500_PathBDStartOffset, 0.0, "bdof", 1000.0, "System.Int32" },
			new object[] { RangeCheckType.SR5500_PathBDStateDuration, 1.0, "bddu", 1000.0, "System.Int32" },
			new object[] { RangeCheckType.SR5500_PathBDIntDep, 0, "bdid" },
			new object[] { RangeCheckType.SR5500_PathBDExtDep, 0, "bded" },
			new object[] { RangeCheckType.SR5500_PathNumActiveDelayBins, 2, "bdnb" },
		};

		/// <summary>The path parameters that go in the binary path state, not as text.</summary>
		internal const int FirstBinaryPathParam = 16;

		internal static readonly object[][] Interferer = {
			new object[] { RangeCheckType.SR5500_IntMode, InterfererModeType.OFF, "mode" },
			new object[] { RangeCheckType.SR5500_IntBandwidth, 26000000.0, "bw" },
			new object[] { RangeCheckType.SR5500_IntCToI, 0.0, "ctoi" },
		};

		/// <summary>A parameter database holding one element, at its default, per row.</summary>
		internal static HybridDictionary Create(object[][] table, object up)
		{
			HybridDictionary db = new HybridDictionary();
			foreach (object[] row in table)
				db.Add(row[0], new ParamElement((RangeCheckType)row[0], row[1], (string)row[2], up,
					row.Length > 3 ? (double)row[3] : 1.0, row.Length > 4 ? (string)row[4] : null));
			return db;
		}

		internal static bool IsBinary(RangeCheckType type)
		{
			for (int i = FirstBinaryPathParam; i < Path.Length; i++)
				if ((RangeCheckType)Path[i][0] == type) return true;
			return false;
		}

		/// <summary>The value as the unit is sent it: integers for the binary ones, 0/1, enum numbers.</summary>
		internal static string Format(ParamElement P)
		{
			object v = P.CoercedValue;
			if (v is bool) return (bool)v ? "1" : "0";
			if (v is Enum) return Convert.ToInt32(v).ToString(CultureInfo.InvariantCulture);
			return Convert.ToString(v, CultureInfo.InvariantCulture);
		}

		/// <summary>A value the unit answered, in the type of the parameter; null if it is not one.</summary>
		internal static object Parse(ParamElement P, string text)
		{
			double d;
			if (text == null || !double.TryParse(text.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return null;
			object def = P.DefaultValue;
			if (def is bool) return d != 0;
			if (def is Enum) return Enum.ToObject(def.GetType(), (int)d);
			if (P.CoercedTypeName != null) d /= P.Multiplier;
			if (def is int) return (int)Math.Round(d);
			return d;
		}

		internal static string Hex(byte[] bytes, int count)
		{
			return BitConverter.ToString(bytes, 0, count).Replace("-", "");
		}
	}
}
