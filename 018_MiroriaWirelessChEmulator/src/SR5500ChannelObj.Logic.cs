using System;
using System.Globalization;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	// The channel settings of an SR5500, sent as "chanN:name value" (see SR5500Params).
	public partial class SR5500ChannelObj
	{
		internal double _lastMeasInput, _lastMeasOutput;

		/// <summary>
		/// A channel of the unit with numPaths paths, at the default settings (the first path
		/// enabled); it shares the unit's range checker, its interferer has its own.
		/// </summary>
		internal SR5500ChannelObj(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, int numPaths, SR5500 unit)
			: base(inputSource, outputSink, numPaths, unit)
		{
			paramDB = SR5500Params.Create(SR5500Params.Channel, this);
			_channelrangechecker = unit._rangechecker;
			for (int i = 0; i < _bins.Length; i++) _bins[i] = new ParamElement(RangeCheckType.SR5500_ChanDelayBin, 0.0, "dbin" + (i + 1), this);
			for (int i = 0; i < _ccoef.Length; i++) _ccoef[i] = new ParamElement(RangeCheckType.SR5500_ChanCorrCoef, 0.0, "ccof" + (i + 1), this);
			SR5500DriverInterferer interferer = new SR5500DriverInterferer();
			interferer._upPtr = this;
			interferer.paramDB = SR5500Params.Create(SR5500Params.Interferer, interferer);
			interferer._rangeChecker = new DriverRangeChecker(interferer, interferer.paramDB);
			_interferer = interferer;
			_paths = new SR5500PathList();
			_paths.UpPtr = this;
			base._paths = _paths;
			for (int j = 0; j < numPaths; j++) _paths.Add(new SR5500PathObj(this, j));
			if (numPaths > 0)
			{
				ParamElement P = ((SR5500PathObj)_paths[0]).Param(RangeCheckType.SR5500_PathEnabled);
				P.DefaultValue = P.CurrValue = true;
			}
			for (int j = 0; j < numPaths; j++) ((SR5500PathObj)_paths[j]).UpdateDoppler(false);
		}

		internal SR5500 Unit { get { return (SR5500)_upPtr; } }

		internal string Prefix { get { return "chan" + (ChanIndex + 1) + ":"; } }

		internal ParamElement Param(RangeCheckType type)
		{
			return paramDB[type] as ParamElement;
		}

		internal object Get(RangeCheckType type)
		{
			ParamElement P = Param(type);
			return Unit.ReadParam(P, CreateRcvCmd(P), ConvertCmdRcvd);
		}

		internal void Set(RangeCheckType type, object value)
		{
			Unit.WriteParam(Param(type), value, _channelrangechecker);
		}

		/// <summary>
		/// Setting the carrier frequency moves every path's Doppler frequency (the velocities
		/// stay), which raises OnCoupledParamChange for each path.
		/// </summary>
		public override double CarrierFrequency
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanFc); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_ChanFc), value, _channelrangechecker);
				for (int j = 0; j < _paths.Count; j++) ((SR5500PathObj)_paths[j]).UpdateDoppler(true);
				Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>The highest input level the crest factor leaves: 5 dBm peak less the crest factor above 3 dB.</summary>
		internal double MaxInputLevel(double crestFactor)
		{
			return 8.0 - crestFactor;
		}

		public override double ChanInputLevel
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanInputLvl); }
			set
			{
				double max = MaxInputLevel((double)Param(RangeCheckType.SR5500_ChanCrestFactor).CurrValue);
				if (value > max)
				{
					RangeListContainer r = new RangeListContainer();
					r.Add(-32.0, max);
					throw new PropOutOfRangeException("ChanInputLevel", value, value.ToString(CultureInfo.InvariantCulture), r);
				}
				Set(RangeCheckType.SR5500_ChanInputLvl, value);
			}
		}

		/// <summary>
		/// A higher crest factor lowers the highest input level; an input level above it is moved
		/// down to it, which raises OnCoupledParamChange.
		/// </summary>
		public override double ChanCrestFactor
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanCrestFactor); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_ChanCrestFactor), value, _channelrangechecker);
				double max = MaxInputLevel(value);
				ParamElement input = Param(RangeCheckType.SR5500_ChanInputLvl);
				if ((double)input.CurrValue > max)
				{
					SR5500.StoreParam(input, max, null);
					Unit.FireCoupled("Crest Factor change: input level changed to " + max.ToString("0.00", CultureInfo.InvariantCulture), "Channel Input Level", max, ChanIndex, -1);
				}
				Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>
		/// The output level plus the output level offset must stay in the unit's output range; the
		/// interferer's C/I range follows the output level.
		/// </summary>
		public override double ChanOutputLevel
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanOutputLvl); }
			set
			{
				_channelrangechecker.RangeCheck(RangeCheckType.SR5500_ChanOutputLvl, value);
				_channelrangechecker.RangeCheck(RangeCheckType.SR5500_OutputLvlPlusOffset, value + (double)Param(RangeCheckType.SR5500_OutputLvlOffset).CurrValue);
				SR5500.StoreParam(Param(RangeCheckType.SR5500_ChanOutputLvl), value, _channelrangechecker);
				((SR5500DriverInterferer)_interferer).UpdateCtoIRange(true);
				Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>
		/// An offset that takes the output level plus offset out of range moves the output level
		/// back into it, which raises OnCoupledParamChange.
		/// </summary>
		public override double OutputLevelOffset
		{
			get { return (double)Get(RangeCheckType.SR5500_OutputLvlOffset); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_OutputLvlOffset), value, _channelrangechecker);
				ParamElement output = Param(RangeCheckType.SR5500_ChanOutputLvl);
				double level = Math.Min(Math.Max((double)output.CurrValue, -110.0 - value), -30.0 - value);
				if (level != (double)output.CurrValue)
				{
					SR5500.StoreParam(output, level, null);
					((SR5500DriverInterferer)_interferer).UpdateCtoIRange(true);
					Unit.FireCoupled("Output Level Offset change: output level changed to " + level.ToString("0.00", CultureInfo.InvariantCulture), "SetOutputLevel", level, ChanIndex, -1);
				}
				Unit.ExposeAndSendDirtyParams();
			}
		}

		public override double ChanDutyCycle
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanDutyCycle); }
			set { Set(RangeCheckType.SR5500_ChanDutyCycle, value); }
		}

		public override double ChanRelPowerCombine
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanRelPowerCombine); }
			set { Set(RangeCheckType.SR5500_ChanRelPowerCombine, value); }
		}

		public override double IFCenterFreq
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanIFCenterFreq); }
			set { Set(RangeCheckType.SR5500_ChanIFCenterFreq, value); }
		}

		/// <summary>The interferer's bandwidth and C/I range follow the receiver bandwidth.</summary>
		public override double ReceiverBandwidth
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanReceiverBW); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_ChanReceiverBW), value, _channelrangechecker);
				((SR5500DriverInterferer)_interferer).UpdateCtoIRange(true);
				Unit.ExposeAndSendDirtyParams();
			}
		}

		public override OutputPowerMeasModeType OutputPowerMeasMode
		{
			get { return (OutputPowerMeasModeType)Get(RangeCheckType.SR5500_ChanOutputPowerMeasMode); }
			set { Set(RangeCheckType.SR5500_ChanOutputPowerMeasMode, value); }
		}

		public override int OutputPowerMeasTimeout
		{
			get { return (int)Get(RangeCheckType.SR5500_ChanOutputPowerMeasTimeout); }
			set { Set(RangeCheckType.SR5500_ChanOutputPowerMeasTimeout, value); }
		}

		public override MeasurementModeType MeasMode
		{
			get { return (MeasurementModeType)Get(RangeCheckType.SR5500_ChanMeasurementMode); }
			set { Set(RangeCheckType.SR5500_ChanMeasurementMode, value); }
		}

		public override int MeasNumAveragesExponent
		{
			get { return (int)Get(RangeCheckType.SR5500_ChanMeasNumAvgExponent); }
			set { Set(RangeCheckType.SR5500_ChanMeasNumAvgExponent, value); }
		}

		public override int MeasOutputNumAvgsExponent
		{
			get { return (int)Get(RangeCheckType.SR5500_ChanMeasOutputNumAvgsExponent); }
			set { Set(RangeCheckType.SR5500_ChanMeasOutputNumAvgsExponent, value); }
		}

		public override double MeasTrigThreshold
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanMeasTrigThreshold); }
			set { Set(RangeCheckType.SR5500_ChanMeasTrigThreshold, value); }
		}

		public override bool IsByPassed
		{
			get { return (bool)Get(RangeCheckType.SR5500_ChanBypassed); }
			set { Set(RangeCheckType.SR5500_ChanBypassed, value); }
		}

		/// <summary>The birth-death delay bins in use; the channel's paths take the same count.</summary>
		public override int NumActiveDelayBins
		{
			get { return (int)Get(RangeCheckType.SR5500_ChanNumActiveDelayBins); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_ChanNumActiveDelayBins), value, _channelrangechecker);
				UpdateBDPathParams();
				Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>The birth-death state duration; the channel's paths take the same.</summary>
		public override double BDStateDuration
		{
			get { return (double)Get(RangeCheckType.SR5500_ChanBDStateDuration); }
			set
			{
				SR5500.StoreParam(Param(RangeCheckType.SR5500_ChanBDStateDuration), value, _channelrangechecker);
				UpdateBDPathParams();
				Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>Gives every path the channel's birth-death bin count and state duration.</summary>
		public virtual void UpdateBDPathParams()
		{
			object bins = Param(RangeCheckType.SR5500_ChanNumActiveDelayBins).CurrValue;
			object duration = Param(RangeCheckType.SR5500_ChanBDStateDuration).CurrValue;
			for (int j = 0; j < _paths.Count; j++)
			{
				SR5500PathObj path = (SR5500PathObj)_paths[j];
				SR5500.StoreParam(path.Param(RangeCheckType.SR5500_PathNumActiveDelayBins), bins, null);
				SR5500.StoreParam(path.Param(RangeCheckType.SR5500_PathBDStateDuration), duration, null);
				path.shouldUpdateBDParams = true;
			}
		}

		/// <summary>The 64 birth-death delay bins (s); each is range-checked before any is stored.</summary>
		public override double[] BDDelayBins
		{
			set
			{
				RangeListContainer range = _channelrangechecker._ranges[RangeCheckType.SR5500_ChanDelayBin] as RangeListContainer;
				for (int i = 0; i < value.Length; i++)
				{
					try { _channelrangechecker.RangeCheck(RangeCheckType.SR5500_ChanDelayBin, value[i]); }
					catch (PropOutOfRangeException) { throw new ArrayElemOutOfRangeException("Delay bin " + i + " out of range: " + value[i].ToString(CultureInfo.InvariantCulture), i, range); }
				}
				for (int i = 0; i < value.Length && i < _bins.Length; i++) SR5500.StoreParam(_bins[i], value[i], null);
				Unit.ExposeAndSendDirtyParams();
			}
		}

		/// <summary>The channel's eight correlation coefficients; each is range-checked before any is stored.</summary>
		internal void SetCorrCoeff(double[] value)
		{
			RangeListContainer range = _channelrangechecker._ranges[RangeCheckType.SR5500_ChanCorrCoef] as RangeListContainer;
			for (int i = 0; i < value.Length; i++)
			{
				try { _channelrangechecker.RangeCheck(RangeCheckType.SR5500_ChanCorrCoef, value[i]); }
				catch (PropOutOfRangeException) { throw new ArrayElemOutOfRangeException("Correlation coefficient " + i + " out of range: " + value[i].ToString(CultureInfo.InvariantCulture), i, range); }
			}
			for (int i = 0; i < value.Length && i < _ccoef.Length; i++) SR5500.StoreParam(_ccoef[i], value[i], null);
			Unit.ExposeAndSendDirtyParams();
		}

		public override double BDDelayBin(int i)
		{
			return (double)Unit.ReadParam(_bins[i], Prefix + _bins[i].Cmd + "?", ConvertCmdRcvd);
		}

		/// <summary>The input level the unit measures; the last one read when not connected.</summary>
		public override double CurrMeasInputLevel
		{
			get { return _lastMeasInput = Measure("meas:inp?", _lastMeasInput); }
		}

		public override double CurrMeasOutputLevel
		{
			get { return _lastMeasOutput = Measure("meas:outp?", _lastMeasOutput); }
		}

		internal double Measure(string query, double last)
		{
			SR5500 unit = Unit;
			if (!unit.Comm.IsConnected) return last;
			double v;
			string reply;
			lock (unit.Comm) reply = unit.Comm.Receive(Prefix + query);
			if (double.TryParse(reply, NumberStyles.Float, CultureInfo.InvariantCulture, out v)) return v;
			unit.PerformErrorCheck(new Array[] { System.Text.Encoding.ASCII.GetBytes(reply ?? "") });
			return last;
		}

		/// <summary>Whether the unit saw the input above the set input level since the status was cleared.</summary>
		public override bool IsOverloaded
		{
			get
			{
				SR5500 unit = Unit;
				if (!unit.Comm.IsConnected) return false;
				lock (unit.Comm) return unit.Comm.Receive(Prefix + "ovl?").Trim() == "1";
			}
		}

		public override void ClearOverloadStatus()
		{
			if (Unit.Comm.IsConnected) Unit.EnqueueAndSendCmd(Prefix + "ovl:cle");
		}

		public override void ExposeAllParams()
		{
			foreach (ParamElement P in paramDB.Values) P.IsDirty = true;
			ExposeAllDbinParams();
			foreach (ParamElement P in _ccoef) P.IsDirty = true;
			foreach (ParamElement P in _interferer.paramDB.Values) P.IsDirty = true;
			for (int j = 0; j < _paths.Count; j++) _paths[j].ExposeAllParams();
		}

		/// <summary>Queues the settings of the channel, its bins, interferer and paths not yet sent.</summary>
		public override void FillCmdQueue()
		{
			foreach (ParamElement P in paramDB.Values)
				if (P.IsDirty && P.Cmd != null) CreateCmd(P);
			for (int i = 0; i < _bins.Length; i++)
				if (_bins[i].IsDirty) CreateCmd(_bins[i]);
			foreach (ParamElement P in _ccoef)
				if (P.IsDirty) CreateCmd(P);
			foreach (ParamElement P in _interferer.paramDB.Values)
				if (P.IsDirty) CreateCmd(P);
			for (int j = 0; j < _paths.Count; j++) _paths[j].FillCmdQueue();
			IsDirty = false;
		}

		public override void CreateCmd(ParamElement P)
		{
			Unit.EnqueueCmd((P.UpPtr is DriverInterferer ? Prefix + "int:" : Prefix) + P.Cmd + " " + SR5500Params.Format(P));
			P.IsDirty = false;
		}

		public override string CreateRcvCmd(ParamElement P)
		{
			return Prefix + P.Cmd + "?";
		}

		/// <summary>Back to the defaults, bins and paths included, and sent.</summary>
		public override void ResetToDefault()
		{
			foreach (ParamElement P in paramDB.Values) SR5500.StoreParam(P, P.DefaultValue, null);
			ResetDbinParams();
			ExposeAllDbinParams();
			for (int j = 0; j < _paths.Count; j++) ((SR5500PathObj)_paths[j]).ResetParams();
			Unit.ExposeAndSendDirtyParams();
		}
	}
}
