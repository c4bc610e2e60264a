using System;
using System.Collections;
using System.Collections.Specialized;
using System.IO;
using System.Net.Sockets;
using System.Threading;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.RealTime
{
	// The real-time client of an SR5500: its reporting settings, sent to the unit when its
	// real-time server starts ("rt:per", "rt:nsam", "rt:cp", "rt:pdp", then "rt:star"; "rt:abor"
	// stops it), and the thread that reads the unit's packets from port 6001 of its address.
	// A packet, all numbers little endian:
	//   UInt16  length: the number of bytes that follow
	//   UInt16  header: 0x01 channel powers, 0x02 PDP samples, 0x40 set levels (sent with 0x01)
	//   Int32   DEE state number, Int32 DEE loop number (both 0 while the DEE is off)
	//   byte    number of channels C, byte number of samples S (0 without 0x02)
	//   0x01:   per channel: double measured input level (dBm), double measured output level
	//           (dBm), byte overload (0/1)
	//   0x40:   per channel: double set input level (dBm), double set output level (dBm), byte
	//           interferer mode, double interferer bandwidth (Hz), double C/I (dB)
	//   0x02:   per sample: Int32 sample number (periods played since the last stop), Int16
	//           milliseconds since the previous sample, then per channel: byte number of paths P,
	//           per path: Int32 delay (0.1 ns), UInt16 power, UInt16 relative path loss (linear
	//           amplitudes, full scale 32767: see SR5500PDPPathObj)
	public partial class SR5500DriverRealTime
	{
		internal const int RealTimePort = 6001;

		internal static readonly object[][] Params = {
			new object[] { RangeCheckType.SR5500_RTBaseSamplingPeriod, 0.1, "per" },
			new object[] { RangeCheckType.SR5500_RTNumSamplesPerPacket, 5, "nsam" },
			new object[] { RangeCheckType.SR5500_RTIsCPReportingEnabled, true, "cp" },
			new object[] { RangeCheckType.SR5500_RTIsPDPReportingEnabled, true, "pdp" },
		};

		internal Thread rtThread;
		internal volatile bool isStopping;

		internal SR5500DriverRealTime()
		{
			paramDB = SR5500Params.Create(Params, this);
			_reportingQueue = Queue.Synchronized(new Queue());
			_reportingSignal = new AutoResetEvent(false);
			_gUISignal = new AutoResetEvent(false);
		}

		internal SR5500 Unit
		{
			get { return (SR5500)_upPtr; }
		}

		internal ParamElement Param(RangeCheckType type)
		{
			return paramDB[type] as ParamElement;
		}

		/// <summary>Range-checks and keeps a setting; a connected unit gets it at once.</summary>
		internal void Store(RangeCheckType type, object value)
		{
			ParamElement P = Param(type);
			SR5500.StoreParam(P, value, Unit.RangeChecker);
			if (Unit.Comm.IsConnected) Unit.SendNow("rt:" + P.Cmd + " " + SR5500Params.Format(P));
		}

		public override double BaseSamplingPeriod
		{
			get { return (double)Param(RangeCheckType.SR5500_RTBaseSamplingPeriod).CurrValue; }
			set { Store(RangeCheckType.SR5500_RTBaseSamplingPeriod, value); }
		}

		public override int NumSamplesPerPacket
		{
			get { return (int)Param(RangeCheckType.SR5500_RTNumSamplesPerPacket).CurrValue; }
			set { Store(RangeCheckType.SR5500_RTNumSamplesPerPacket, value); }
		}

		public override bool IsCPReportingEnabled
		{
			get { return (bool)Param(RangeCheckType.SR5500_RTIsCPReportingEnabled).CurrValue; }
			set { Store(RangeCheckType.SR5500_RTIsCPReportingEnabled, value); }
		}

		public override bool IsPDPReportingEnabled
		{
			get { return (bool)Param(RangeCheckType.SR5500_RTIsPDPReportingEnabled).CurrValue; }
			set { Store(RangeCheckType.SR5500_RTIsPDPReportingEnabled, value); }
		}

		/// <summary>
		/// Opens the connection to the unit's real-time port and starts reading packets; packets
		/// left from before (perhaps of another channel layout) are dropped.
		/// </summary>
		internal void Start()
		{
			Stop();
			_reportingQueue.Clear();
			repClient = new TcpClient();
			repClient.Connect(Unit.Comm.IPAddress, RealTimePort);
			packetTimeout = (int)(BaseSamplingPeriod * 1000 * NumSamplesPerPacket) + 500;
			hasGUIRespondedOnce = false;
			isStopping = false;
			rtThread = new Thread(new ThreadStart(ReadPackets));
			rtThread.Name = "SR5500 real-time client";
			rtThread.IsBackground = true;
			rtThread.Start();
		}

		/// <summary>Closes the connection and waits for the reading thread to end.</summary>
		internal void Stop()
		{
			isStopping = true;
			if (repClient != null) repClient.Close();
			if (rtThread != null && rtThread != Thread.CurrentThread) rtThread.Join(2000);
			repClient = null;
			rtThread = null;
		}

		/// <summary>
		/// Puts each packet on ReportingQueue and sets ReportingSignal; once the program has
		/// acknowledged a packet (GUISignal) it waits for each acknowledgement, at most a packet
		/// period and half a second. A connection lost while not stopping raises OnRecoverRTServer.
		/// </summary>
		internal void ReadPackets()
		{
			SR5500 unit = Unit;
			unit._isRTThreadAlive = true;
			try
			{
				BinaryReader r = new BinaryReader(repClient.GetStream());
				while (!isStopping)
				{
					int length = r.ReadUInt16();
					byte[] body = r.ReadBytes(length);
					if (body.Length < length) throw new EndOfStreamException();
					int[] layout;
					SR5500PeriodicReportingArgs packet = Parse(body, out layout);
					// The program reads each channel's paths by the driver's layout: a packet that
					// the unit sent before it had that layout is dropped.
					if (!HasLayout(unit, layout)) continue;
					_reportingQueue.Enqueue(packet);
					_reportingSignal.Set();
					if (hasGUIRespondedOnce) _gUISignal.WaitOne(packetTimeout);
					else hasGUIRespondedOnce = _gUISignal.WaitOne(0);
				}
			}
			catch (Exception)
			{
				if (!isStopping) unit.Raise_onRecoverRTServer(unit, EventArgs.Empty);
			}
			finally
			{
				unit._isRTThreadAlive = false;
			}
		}

		/// <summary>True when the unit's channels have these numbers of paths.</summary>
		static bool HasLayout(SR5500 unit, int[] layout)
		{
			try
			{
				if (unit._channels.Count != layout.Length) return false;
				for (int c = 0; c < layout.Length; c++)
					if (layout[c] >= 0 && unit._channels[c].NumPaths != layout[c]) return false;
				return true;
			}
			catch (ArgumentOutOfRangeException)
			{
				return false; // the layout changed meanwhile
			}
		}

		/// <summary>
		/// One packet (without its length) as the reporting arguments; layout gets each channel's
		/// number of paths (-1 when the packet has no samples).
		/// </summary>
		internal static SR5500PeriodicReportingArgs Parse(byte[] body, out int[] layout)
		{
			BinaryReader r = new BinaryReader(new MemoryStream(body));
			ushort header = r.ReadUInt16();
			int deeState = r.ReadInt32(), deeLoop = r.ReadInt32();
			int channels = r.ReadByte(), numSamples = r.ReadByte();
			layout = new int[channels];
			for (int c = 0; c < channels; c++) layout[c] = -1;
			ArrayList overload = new ArrayList(), input = new ArrayList(), output = new ArrayList();
			ArrayList setInput = new ArrayList(), setOutput = new ArrayList(), intMode = new ArrayList(), intBW = new ArrayList(), cToI = new ArrayList();
			ArrayList samples = new ArrayList();
			for (int c = 0; (header & 0x01) != 0 && c < channels; c++)
			{
				input.Add(r.ReadDouble());
				output.Add(r.ReadDouble());
				overload.Add(r.ReadByte() != 0);
			}
			for (int c = 0; (header & 0x40) != 0 && c < channels; c++)
			{
				setInput.Add(r.ReadDouble());
				setOutput.Add(r.ReadDouble());
				intMode.Add((InterfererModeType)r.ReadByte());
				intBW.Add(r.ReadDouble());
				cToI.Add(r.ReadDouble());
			}
			for (int s = 0; (header & 0x02) != 0 && s < numSamples; s++)
			{
				SR5500SampleContainer sample = new SR5500SampleContainer();
				sample.SampleNum = r.ReadInt32();
				sample.TimeElapsed = r.ReadInt16();
				ArrayList chans = new ArrayList();
				for (int c = 0, k = 0; c < channels; c++)
				{
					ArrayList paths = new ArrayList();
					layout[c] = r.ReadByte();
					for (int p = layout[c]; p > 0; p--, k++)
					{
						sample.Delays[k] = r.ReadInt32();
						sample.Powers[k] = r.ReadUInt16();
						sample.RelPathLosses[k] = r.ReadUInt16();
						paths.Add(new SR5500PDPPathObj(sample.Powers[k], sample.Delays[k], sample.RelPathLosses[k]));
					}
					chans.Add(new SR5500PDPChannelObj(paths));
				}
				samples.Add(new SR5500PDPSampleObj(chans, sample.SampleNum, sample.TimeElapsed * 1e-3));
			}
			return new SR5500PeriodicReportingArgs(samples, overload, input, output, samples.Count, header, deeState, deeLoop,
				setOutput, setInput, intMode, intBW, cToI);
		}
	}
}
