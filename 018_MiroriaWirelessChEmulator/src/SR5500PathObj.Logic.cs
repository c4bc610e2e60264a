using System;
using System.Globalization;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	// The path settings of an SR5500: the fading ones go to the unit in the binary path state
	// (FillStateConfCmd), the others as "chanN:pathM:name value" (see SR5500Params).
	public partial class SR5500PathObj
	{
		/// <summary>Speed of light (m/s), for the Doppler frequency of a velocity.</summary>
		internal const double SpeedOfLight = 299792458.0;

		internal SR5500PathObj(SR5500ChannelObj channel, int index)
		{
			_upPtr = channel;
			externalPathIndex = index;
			paramDB = SR5500Params.Create(SR5500Params.Path, this);
			_pathrangechecker = channel._channelrangechecker;
			PHB = new byte[3];
			PathParamBytes = new byte[32];
		}

		internal SR5500ChannelObj Channel { get { return (SR5500ChannelObj)_upPtr; } }

		internal string Prefix { get { return Channel.Prefix + "path" + (externalPathIndex + 1) + ":"; } }

		internal ParamElement Param(RangeCheckType type)
		{
			return paramDB[type] as ParamElement;
		}

		internal object Get(RangeCheckType type)
		{
			ParamElement P = Param(type);
			return Channel.Unit.ReadParam(P, CreateRcvCmd(P), ConvertCmdRcvd);
		}

		internal void Set(RangeCheckType type, object value)
		{
			Channel.Unit.WriteParam(Param(type), value, _pathrangechecker);
		}

		public override int PathIndex { get { return externalPathIndex; } }

		public override bool IsEnabled
		{
			get { return (bool)Get(RangeCheckType.SR5500_PathEnabled); }
			set { Set(RangeCheckType.SR5500_PathEnabled, value); }
		}

		public override ModulationType ModType
		{
			get { return (ModulationType)Get(RangeCheckType.SR5500_PathModType); }
			set { Set(RangeCheckType.SR5500_PathModType, value); }
		}

		public override double RelPathLoss
		{
			get { return (double)Get(RangeCheckType.SR5500_PathLoss); }
			set { Set(RangeCheckType.SR5500_PathLoss, value); }
		}

		/// <summary>The delay; with a sliding delay, the delay plus and minus its amplitude must stay in range.</summary>
		public override double Delay
		{
			get { return (double)Get(RangeCheckType.SR5500_PathDelay); }
			set
			{
				_pathrangechecker.RangeCheck(RangeCheckType.SR5500_PathDelay, value);
				if (DelayMode == DelayModeType.Sliding) CheckOscAmpl(value, (double)Param(RangeCheckType.SR5500_PathDelayOscAmpl).CurrValue);
				Set(RangeCheckType.SR5500_PathDelay, value);
			}
		}

		public override DelayModeType DelayMode
		{
			get { return (DelayModeType)Get(RangeCheckType.SR5500_PathDelayMode); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_PathDelayMode), value, _pathrangechecker);
				shouldUpdateBDParams = true;
				Param(RangeCheckType.SR5500_PathBDStartOffset).IsDirty = true;
				Channel.Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>The sliding delay's amplitude: the delay moves between delay - amplitude and delay + amplitude.</summary>
		public override double DelayOscAmpl
		{
			get { return (double)Get(RangeCheckType.SR5500_PathDelayOscAmpl); }
			set
			{
				CheckOscAmpl((double)Param(RangeCheckType.SR5500_PathDelay).CurrValue, value);
				Channel.Unit.WriteParam(Param(RangeCheckType.SR5500_PathDelayOscAmpl), value, null);
			}
		}

		internal void CheckOscAmpl(double delay, double ampl)
		{
			RangeListContainer delayRange = _pathrangechecker._ranges[RangeCheckType.SR5500_PathDelay] as RangeListContainer;
			RangeContainer r = (RangeContainer)delayRange.List[0];
			double max = Math.Min(delay - Convert.ToDouble(r.MinVal), Convert.ToDouble(r.MaxVal) - delay);
			if (ampl >= 0 && ampl <= max) return;
			RangeListContainer range = new RangeListContainer();
			range.Add(0.0, max);
			throw new PropOutOfRangeException("DelayOscAmpl", ampl, ampl.ToString(CultureInfo.InvariantCulture), range);
		}

		public override double DelayOscFreq
		{
			get { return (double)Get(RangeCheckType.SR5500_PathDelayOscFreq); }
			set { Set(RangeCheckType.SR5500_PathDelayOscFreq, value); }
		}

		/// <summary>
		/// The mobile velocity (km/h); it sets the Doppler frequency at the channel's carrier
		/// frequency, which may not exceed the unit's 2000 Hz.
		/// </summary>
		public override double FadingDoppVelocity
		{
			get { return (double)Param(RangeCheckType.SR5500_PathFadDoppVelocity).CurrValue; }
			set
			{
				double max = 2000.0 * 3.6 * SpeedOfLight / (double)Channel.Param(RangeCheckType.SR5500_ChanFc).CurrValue;
				if (Math.Abs(value) > max)
				{
					RangeListContainer range = new RangeListContainer();
					range.Add(-max, max);
					throw new PropOutOfRangeException("FadingDoppVelocity", value, value.ToString(CultureInfo.InvariantCulture), range);
				}
				SR5500.StoreParam(Param(RangeCheckType.SR5500_PathFadDoppVelocity), value, _pathrangechecker);
				UpdateDoppler(false);
				Channel.Unit.ExposeAndSendDirtyParams();
			}
		}

		public override double FadingDoppFrequency
		{
			get { return (double)Get(RangeCheckType.SR5500_PathFadDoppFreq); }
		}

		/// <summary>The angle of arrival of the line of sight (degrees); it sets the LOS frequency shift.</summary>
		public override double FadingLOSAOA
		{
			get { return (double)Param(RangeCheckType.SR5500_Path_LOSAOA).CurrValue; }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_Path_LOSAOA), value, _pathrangechecker);
				UpdateDoppler(false);
				Channel.Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>
		/// Works out the Doppler frequency from the velocity and the carrier frequency and the LOS
		/// shift from it and the angle of arrival. The frequency shift keeps the Doppler frequency
		/// and itself within the unit's ±2000 Hz: one beyond is moved to the limit, which raises
		/// OnCoupledParamChange, as does a Doppler change from the carrier frequency (notify).
		/// </summary>
		internal void UpdateDoppler(bool notify)
		{
			ParamElement dopp = Param(RangeCheckType.SR5500_PathFadDoppFreq);
			double fc = (double)Channel.Param(RangeCheckType.SR5500_ChanFc).CurrValue;
			double fd = (double)Param(RangeCheckType.SR5500_PathFadDoppVelocity).CurrValue / 3.6 * fc / SpeedOfLight;
			double old = (double)dopp.CurrValue;
			SR5500.StoreParam(dopp, fd, null);
			SR5500.StoreParam(Param(RangeCheckType.SR5500_Path_LOSFS), fd * Module.cos((double)Param(RangeCheckType.SR5500_Path_LOSAOA).CurrValue * Math.PI / 180.0), null);
			if (notify && old != fd)
				Channel.Unit.FireCoupled("Fading Doppler Frequency of path " + (externalPathIndex + 1) + " changed to " + fd.ToString("0.000", CultureInfo.InvariantCulture), "Fading Doppler Frequency", fd, Channel.ChanIndex, externalPathIndex);
			ParamElement shift = Param(RangeCheckType.SR5500_PathFreqShift);
			double limit = 2000.0 - Math.Abs(fd);
			double fs = (double)shift.CurrValue;
			if (Math.Abs(fs) <= limit) return;
			fs = Math.Sign(fs) * Math.Max(limit, 0.0);
			SR5500.StoreParam(shift, fs, null);
			Channel.Unit.FireCoupled("Fading Frequency Shift of path " + (externalPathIndex + 1) + " changed to " + fs.ToString("0.000", CultureInfo.InvariantCulture), "Fading Frequency Shift", fs, Channel.ChanIndex, externalPathIndex);
		}

		/// <summary>The frequency shift; with the Doppler frequency it must stay within ±2000 Hz.</summary>
		public override double FadingFreqShift
		{
			get { return (double)Get(RangeCheckType.SR5500_PathFreqShift); }
			set
			{
				double limit = 2000.0 - Math.Abs((double)Param(RangeCheckType.SR5500_PathFadDoppFreq).CurrValue);
				if (Math.Abs(value) > limit)
				{
					RangeListContainer range = new RangeListContainer();
					range.Add(-limit, limit);
					throw new PropOutOfRangeException("FadingFreqShift", value, value.ToString(CultureInfo.InvariantCulture), range);
				}
				Set(RangeCheckType.SR5500_PathFreqShift, value);
			}
		}

		public override double FadingPhaseShift
		{
			get { return (double)Get(RangeCheckType.SR5500_PathPhaseShift); }
			set { Set(RangeCheckType.SR5500_PathPhaseShift, value); }
		}

		public override double FadingRicianK
		{
			get { return (double)Get(RangeCheckType.SR5500_PathRicianK); }
			set { Set(RangeCheckType.SR5500_PathRicianK, value); }
		}

		public override FadingSpectrumShapeType FadingSpectrumShape
		{
			get { return (FadingSpectrumShapeType)Get(RangeCheckType.SR5500_PathFadeShape); }
			set { Set(RangeCheckType.SR5500_PathFadeShape, value); }
		}

		public override NakagamiMType FadingNakagamiM
		{
			get { return (NakagamiMType)Get(RangeCheckType.SR5500_PathNakagamiM); }
			set { Set(RangeCheckType.SR5500_PathNakagamiM, value); }
		}

		public override bool IsLNEnabled
		{
			get { return (bool)Get(RangeCheckType.SR5500_PathLNEnabled); }
			set { Set(RangeCheckType.SR5500_PathLNEnabled, value); }
		}

		public override double LNRate
		{
			get { return (double)Get(RangeCheckType.SR5500_PathLNRate); }
			set { Set(RangeCheckType.SR5500_PathLNRate, value); }
		}

		public override double LNStdDev
		{
			get { return (double)Get(RangeCheckType.SR5500_PathLNStd); }
			set { Set(RangeCheckType.SR5500_PathLNStd, value); }
		}

		public override void ExposeAllParams()
		{
			foreach (ParamElement P in paramDB.Values) P.IsDirty = true;
		}

		/// <summary>
		/// Queues the binary path state, then the text settings not yet sent (the state reads the
		/// delay mode while it still counts as unsent).
		/// </summary>
		public override void FillCmdQueue()
		{
			FillStateConfCmd();
			foreach (ParamElement P in paramDB.Values)
				if (P.IsDirty && P.Cmd != null && !SR5500Params.IsBinary(P.type)) CreateCmd(P);
		}

		/// <summary>
		/// Queues the binary path state of the fading settings not yet sent: the header PHB and
		/// the parameter bytes in the order of PHB[1]'s bits, framed as "stat:path N,M,&lt;hex&gt;".
		/// </summary>
		public override void FillStateConfCmd()
		{
			PHB[0] = PHB[1] = PHB[2] = 0;
			numParamBytes = 0;
			pathInfoIncluded = false;
			FillFadeShape(false);
			FillDopplerFreq(false);
			FillLOS(false);
			FillRicianK(false);
			FillNakagamiM(false);
			FillPhaseShift(false);
			FillFreqShift(false);
			FillBDParams(shouldUpdateBDParams);
			if (!pathInfoIncluded) return;
			Channel.Unit.EnqueueCmd("stat:path " + (Channel.ChanIndex + 1) + "," + (externalPathIndex + 1) + ","
				+ SR5500Params.Hex(PHB, 3) + SR5500Params.Hex(PathParamBytes, numParamBytes));
		}

		public override void CreateCmd(ParamElement P)
		{
			Channel.Unit.EnqueueCmd(Prefix + P.Cmd + " " + SR5500Params.Format(P));
			P.IsDirty = false;
		}

		public override string CreateRcvCmd(ParamElement P)
		{
			return Prefix + P.Cmd + "?";
		}

		internal void ResetParams()
		{
			foreach (ParamElement P in paramDB.Values) SR5500.StoreParam(P, P.DefaultValue, null);
			UpdateDoppler(false);
		}

		public override void ResetToDefault()
		{
			ResetParams();
			Channel.Unit.ExposeAndSendDirtyParams();
		}
	}
}
