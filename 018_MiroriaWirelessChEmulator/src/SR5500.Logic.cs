using System;
using System.Collections;
using System.Globalization;
using System.Text;
using Miroria.Communication;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.RealTime;

namespace Miroria.WirelessChEmulator
{
	// The instrument logic of the SR5500: its parameters, the commands that carry them to the unit
	// (see SR5500Params for their names) and the connect handshake.
	public partial class SR5500
	{
		#region Channels
		/// <summary>
		/// Checks the channel layout against the unit (12 channels, 48 paths in all); when
		/// connected, the unit then gets the new layout and every channel's settings.
		/// </summary>
		internal void CheckAndSendChannels()
		{
			int numPaths = 0;
			for (int i = 0; i < _channels.Count; i++)
			{
				_rangechecker.RangeCheck(RangeCheckType.SR5500_ChanIndex, i);
				numPaths += _channels[i].NumPaths;
			}
			if (numPaths > 0) _rangechecker.RangeCheck(RangeCheckType.SR5500_PathIndex, numPaths - 1);
			_isConfigured = _channels.Count > 0;
			if (_upPtr is SR5500Suite suite) suite.resizeCorrMatrixKludge();
			ExposeAllParams();
			ExposeAndSendDirtyParams();
		}

		/// <summary>
		/// Queues the channel configuration in its binary form (3 bytes a channel, _cConBuf),
		/// framed as "stat:cconf &lt;hex&gt;".
		/// </summary>
		public override void CreateStateCmd()
		{
			_cConBuf = new byte[3 * _channels.Count];
			for (int i = 0; i < _channels.Count; i++) _channels[i].CreateChannelConfCmd(i, _cConBuf);
			EnqueueCmd("stat:cconf " + SR5500Params.Hex(_cConBuf, _cConBuf.Length));
			_chanConfigHasChanged = false;
		}
		#endregion

		#region Parameter download
		public override void EnableParamDownload()
		{
			isSmartDownloadEnabled = true;
			ExposeAndSendDirtyParams();
		}

		public override void DisableParamDownload()
		{
			isSmartDownloadEnabled = false;
		}

		/// <summary>Marks every setting of the unit, its channels and paths as to be sent.</summary>
		public override void ExposeAllParams()
		{
			foreach (ParamElement P in paramDB.Values) P.IsDirty = true;
			_chanConfigHasChanged = true;
			for (int i = 0; i < _channels.Count; i++) _channels[i].ExposeAllParams();
		}

		/// <summary>Queues a command for every setting not yet sent.</summary>
		public virtual void EnqueueDirtyParams()
		{
			if (_chanConfigHasChanged) CreateStateCmd();
			foreach (ParamElement P in paramDB.Values)
				if (P.IsDirty && P.Cmd != null) CreateCmd(P);
			for (int i = 0; i < _channels.Count; i++) _channels[i].FillCmdQueue();
		}

		public override void FillCmdQueue()
		{
			EnqueueDirtyParams();
		}

		/// <summary>Sends what is not yet sent, when connected and downloading is on.</summary>
		public virtual void ExposeAndSendDirtyParams()
		{
			if (!Comm.IsConnected || !isSmartDownloadEnabled) return;
			lock (Comm)
			{
				EnqueueDirtyParams();
				PerformCmdIO();
			}
		}

		public override void CreateCmd(ParamElement P)
		{
			EnqueueCmd("unit:" + P.Cmd + " " + SR5500Params.Format(P));
			P.IsDirty = false;
		}

		public override string CreateRcvCmd(ParamElement P)
		{
			return "unit:" + P.Cmd + "?";
		}

		/// <summary>
		/// A setting as the unit holds it, when connected and downloading and nothing newer waits
		/// to be sent; else the driver's own value.
		/// </summary>
		internal object ReadParam(ParamElement P, string query, Func<ParamElement, string, object> convert)
		{
			if (P.Cmd == null || P.IsDirty || !Comm.IsConnected || !isSmartDownloadEnabled) return P.CurrValue;
			string reply;
			lock (Comm) reply = Comm.Receive(query);
			object v = convert(P, reply);
			if (v == null)
			{
				Array[] received = new Array[] { Encoding.ASCII.GetBytes(reply ?? "") };
				PerformErrorCheck(received);
				throw new InstrCmdException(new ArrayList { new MiroriaException("Unexpected reply to " + query + ": " + reply) }, received);
			}
			P.CurrValue = v;
			P.CoerceVal();
			return v;
		}

		/// <summary>
		/// Range-checks a new setting (an out-of-range value is refused and nothing is sent),
		/// stores it and sends it.
		/// </summary>
		internal void WriteParam(ParamElement P, object value, DriverRangeChecker rc)
		{
			StoreParam(P, value, rc);
			ExposeAndSendDirtyParams();
		}

		/// <summary>Range-checks and stores a new setting, to be sent with the next download.</summary>
		internal static void StoreParam(ParamElement P, object value, DriverRangeChecker rc)
		{
			if (rc != null) rc.RangeCheck(P.type, value);
			P.CurrValue = value;
			P.CoerceVal();
			P.IsDirty = true;
		}

		internal ParamElement Param(RangeCheckType type)
		{
			return paramDB[type] as ParamElement;
		}

		internal object Get(RangeCheckType type)
		{
			ParamElement P = Param(type);
			return ReadParam(P, CreateRcvCmd(P), ConvertCmdRcvd);
		}

		internal void Set(RangeCheckType type, object value)
		{
			WriteParam(Param(type), value, _rangechecker);
		}

		internal void FireCoupled(string message, string parameter, object value, int chan, int path)
		{
			CoupledParamEventArgs args = new CoupledParamEventArgs(message, parameter, value, UnitNum, chan, path);
			Fire_OnCoupledParamChange(this, args);
		}

		/// <summary>
		/// Asks the unit for its errors after a command ("err?" until it answers 0); throws
		/// InstrCmdException with them and the replies received.
		/// </summary>
		public virtual void PerformErrorCheck(Array[] retvals)
		{
			ArrayList errors = new ArrayList();
			string err;
			while ((err = Comm.Receive("err?")) != null && err.Trim().Length > 0 && !err.Trim().StartsWith("0,") && errors.Count < 32)
			{
				int code;
				int.TryParse(err.Split(',')[0], NumberStyles.Integer, CultureInfo.InvariantCulture, out code);
				errors.Add(new MiroriaException(code, err.Trim()));
			}
			if (errors.Count > 0) throw new InstrCmdException(errors, retvals);
		}
		#endregion

		#region Connect
		/// <summary>
		/// The connect handshake: identifies the unit, reads its options and identity, checks the
		/// firmware and the service agreement, and gives the unit the driver's settings. Problems
		/// found come as one ConnectionException at the end; the unit stays connected unless
		/// ShouldConnectOnError is off.
		/// </summary>
		public virtual void Init5500()
		{
			ArrayList errors = new ArrayList();
			string idn = Comm.Receive("*idn?");
			string[] fields = idn.Split(',');
			if (fields.Length < 4 || fields[1].Trim() != "SR5500")
				throw new CommFailedException("The unit at " + Comm.IPAddress + " is not an SR5500: " + idn);
			_currFirmwareVers = fields[3].Trim();
			SR5500DriverIdentity id = (SR5500DriverIdentity)_identity;
			id._instrSWVersion = _currFirmwareVers;
			if (FirmwareNumber(_currFirmwareVers) <= 101)
				errors.Add(new MiroriaException("Firmware version incompatible with this version of API: " + _currFirmwareVers));
			QueryInstrOptions();
			id._StoredFirmwareReleaseDate = Comm.Receive("syst:date?");
			id._StoredModuleVersions = Comm.Receive("syst:mod?");
			id._macAddress = Comm.Receive("syst:mac?");
			id.SetASA(Comm.Receive("supp:pass?"), Comm.Receive("supp:exp?"));
			if (!id._StoredIsASAValid)
				errors.Add(new MiroriaException("Annual Service Agreement (ASA) password not found on the unit"));
			else if (id._isASAExpired && !id._OverrideASACheck)
				errors.Add(new MiroriaException("ASA Expiration: the Annual Service Agreement expired in " + id._StoredASAExpirationDate));
			((SR5500DriverEmulation)_emulation).SetEmulationState(SR5500DriverEmulation.ParseState(Comm.Receive("emul:stat?")));
			ExposeAllParams();
			ExposeAndSendDirtyParams();
			if (errors.Count == 0) return;
			if (!ShouldConnectOnError) Comm.DisConnect();
			throw new ConnectionException(errors);
		}

		/// <summary>"1.30.02" gives 130, as the program compares firmware versions.</summary>
		internal static int FirmwareNumber(string version)
		{
			int last = version.LastIndexOf('.');
			int n;
			int.TryParse((last > 0 ? version.Substring(0, last) : version).Replace(".", ""), out n);
			return n;
		}

		public virtual void UnInit5500()
		{
			((SR5500DriverEmulation)_emulation).SetEmulationState(EmulationStateType.Indeterminate);
		}

		/// <summary>Reads the unit's option flags (see SR5500InstrOptions).</summary>
		public virtual void QueryInstrOptions()
		{
			_instrOptions.SetInstrOptionsInAPI(Comm.Receive("syst:opt?").Trim());
		}
		#endregion

		#region Unit settings
		public override bool ShouldConnectOnError
		{
			get { return (bool)Get(RangeCheckType.SR5500_ShouldConnectOnError); }
			set { Set(RangeCheckType.SR5500_ShouldConnectOnError, value); }
		}

		public override int AsyncCmdTimeInterval
		{
			get { return (int)Get(RangeCheckType.SR5500_AsyncCmdTimeInterval); }
			set { Set(RangeCheckType.SR5500_AsyncCmdTimeInterval, value); }
		}

		public override int AsyncCmdTimeout
		{
			get { return (int)Get(RangeCheckType.SR5500_AsyncCmdTimeout); }
			set { Set(RangeCheckType.SR5500_AsyncCmdTimeout, value); }
		}

		/// <summary>
		/// The RF band both channels work in. Changing it moves each carrier frequency into the
		/// new band (900 MHz lower, 3.5 GHz mid, 4.1 GHz upper), which raises OnCoupledParamChange.
		/// </summary>
		public override RFFrequencyModeType RFFrequencyMode
		{
			get { return (RFFrequencyModeType)Get(RangeCheckType.SR5500_RFFreqMode); }
			set
			{
				if (value == RFFrequencyModeType.BothUpperBand && !IsExtFreqRangeAvailable
					|| value == RFFrequencyModeType.BothMidBand && !IsMidFreqRangeAvailable)
					throw new FeatureAbsentException("RF frequency mode " + value);
				Set(RangeCheckType.SR5500_RFFreqMode, value);
				UpdateFreqModeRangeChanges();
			}
		}

		/// <summary>The carrier frequency range and default of each RF frequency mode.</summary>
		internal static double[] FreqModeRange(RFFrequencyModeType mode)
		{
			switch (mode)
			{
				case RFFrequencyModeType.BothUpperBand: return new double[] { 3300000000.0, 6000000000.0, 4100000000.0 };
				case RFFrequencyModeType.BothMidBand: return new double[] { 2300000000.0, 3900000000.0, 3500000000.0 };
				default: return new double[] { 400000000.0, 2700000000.0, 900000000.0 };
			}
		}

		/// <summary>
		/// Sets the carrier frequency range of the current RF mode and moves each channel's
		/// carrier frequency into it.
		/// </summary>
		public virtual void UpdateFreqModeRangeChanges()
		{
			double[] r = FreqModeRange((RFFrequencyModeType)Param(RangeCheckType.SR5500_RFFreqMode).CurrValue);
			RangeListContainer range = new RangeListContainer();
			range.Add(r[0], r[1]);
			_rangechecker._ranges[RangeCheckType.SR5500_ChanFc] = range;
			for (int i = 0; i < _channels.Count; i++)
			{
				double fc = _channels[i].CarrierFrequency;
				if (fc >= r[0] && fc <= r[1]) continue;
				_channels[i].CarrierFrequency = r[2];
				FireCoupled("RF Frequency Mode change: Carrier Frequency of channel " + (i + 1) + " changed to " + r[2].ToString(CultureInfo.InvariantCulture),
					"Carrier Frequency", r[2], i, -1);
			}
		}

		/// <summary>The unit's 10 MHz reference: internal or external; Unknown when not connected.</summary>
		public override RefStatusType RefStatus
		{
			get
			{
				if (!Comm.IsConnected) return RefStatusType.Unknown;
				string s;
				lock (Comm) s = Comm.Receive("syst:ref?").Trim().ToUpperInvariant();
				return s == "INT" ? RefStatusType.Internal : s == "EXT" ? RefStatusType.External : RefStatusType.Unknown;
			}
		}

		/// <summary>Whether the unit follows the others of a synchronised system ("unit:sync").</summary>
		public override bool SyncState
		{
			get { return _syncState; }
			set
			{
				if (Comm.IsConnected && isSmartDownloadEnabled) EnqueueAndSendCmd("unit:sync " + (value ? "1" : "0"));
				_syncState = value;
			}
		}
		#endregion
	}
}
