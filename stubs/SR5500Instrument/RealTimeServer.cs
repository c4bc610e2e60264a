// Stand-in for the SR5500 instrument (see Program.cs): its real-time reporting on port 6001.
//
// Commands on port 6000 (each also as a query, "<header>?"):
//   rt:per <s>        base sampling period in seconds (default 0.1)
//   rt:nsam <n>       samples per packet (default 5)
//   rt:cp 0|1         report channel powers (measured and set levels, overload, interferer)
//   rt:pdp 0|1        report power delay profile samples
//   rt:star / rt:abor   start / stop streaming to the real-time connections; rt:abor closes them
//   rt:stat?          1 while streaming, else 0
// While streaming, the unit takes a sample every period and sends a packet every n samples to each
// connection open on port 6001. The sample number counts the periods played since the last stop
// (it holds while paused and is 0 while stopped). A packet, all numbers little endian:
//   UInt16  length: the number of bytes that follow
//   UInt16  header: 0x01 channel powers, 0x02 PDP samples, 0x40 set levels (sent with 0x01)
//   Int32   DEE state number, Int32 DEE loop number (both 0 while the DEE is off; see Dee.cs)
//   byte    number of channels C, byte number of samples S (0 without 0x02)
//   0x01:   per channel: double measured input level (dBm), double measured output level (dBm),
//           byte overload (0/1)
//   0x40:   per channel: double set input level (dBm), double set output level (dBm), byte
//           interferer mode, double interferer bandwidth (Hz), double C/I (dB)
//   0x02:   per sample: Int32 sample number, Int16 milliseconds since the previous sample, then per
//           channel: byte number of paths P, per path: Int32 delay (0.1 ns), UInt16 power, UInt16
//           relative path loss. Power and relative loss are linear amplitudes on a full scale of
//           32767: power is the path's share of the channel's total power (enabled paths, from
//           their relative losses), relative loss is against the strongest path; both 0 for a
//           disabled path.
// Channels are those of the channel configuration (stat:cconf); levels, paths and interferer come
// from the stored settings (a setting never sent counts as 0).
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Net.Sockets;
using System.Threading;

namespace SR5500Instrument
{
	public partial class Program
	{
		double _rtPeriod = 0.1;
		int _rtSamplesPerPacket = 5;
		bool _rtChannelPowers = true, _rtProfiles = true, _rtStreaming;

		/// <summary>A real-time command (see above); the reply of a query, else null.</summary>
		string RealTimeCommand(string header, string argument, bool query)
		{
			switch (header)
			{
				case "rt:per":
					if (query) return _rtPeriod.ToString(CultureInfo.InvariantCulture);
					double period = double.Parse(argument, CultureInfo.InvariantCulture);
					if (period < 0.05 || period > 100) throw new ArgumentException("Illegal parameter value: " + argument);
					_rtPeriod = period;
					return null;
				case "rt:nsam":
					if (query) return _rtSamplesPerPacket.ToString(CultureInfo.InvariantCulture);
					int n = int.Parse(argument, CultureInfo.InvariantCulture);
					if (n < 1 || n > 20) throw new ArgumentException("Illegal parameter value: " + argument);
					_rtSamplesPerPacket = n;
					return null;
				case "rt:cp":
					if (query) return _rtChannelPowers ? "1" : "0";
					_rtChannelPowers = Flag(argument);
					return null;
				case "rt:pdp":
					if (query) return _rtProfiles ? "1" : "0";
					_rtProfiles = Flag(argument);
					return null;
				case "rt:stat":
					if (query) return _rtStreaming ? "1" : "0";
					break;
				case "rt:star":
					if (!query) { _rtStreaming = true; return null; }
					break;
				case "rt:abor":
					if (query) break;
					_rtStreaming = false;
					lock (_rtClients)
					{
						foreach (TcpClient c in _rtClients) c.Close();
						_rtClients.Clear();
					}
					return null;
			}
			AddError(-113, "Undefined header: " + header);
			return query ? "" : null;
		}

		static bool Flag(string argument)
		{
			if (argument == "1") return true;
			if (argument == "0") return false;
			throw new ArgumentException("Illegal parameter value: " + argument);
		}

		/// <summary>Takes the samples and sends the packets while streaming; steps the DEE while it plays.</summary>
		void StreamRealTime()
		{
			Stopwatch clock = Stopwatch.StartNew();
			double last = 0, played = 0;
			int count = 0;
			MemoryStream samples = new MemoryStream();
			while (true)
			{
				Thread.Sleep(TimeSpan.FromSeconds(_rtPeriod));
				byte[] packet = null;
				lock (_lock)
				{
					double now = clock.Elapsed.TotalSeconds, dt = now - last;
					last = now;
					if (_emulation == "PLAY") played += dt;
					else if (_emulation == "STOP") played = 0;
					StepDee(played);
					if (!_rtStreaming)
					{
						count = 0;
						samples.SetLength(0);
						continue;
					}
					if (_rtProfiles) WriteSample(new BinaryWriter(samples), (int)(played / _rtPeriod), dt);
					if (++count >= _rtSamplesPerPacket)
					{
						packet = Packet(samples.ToArray(), _rtProfiles ? count : 0);
						count = 0;
						samples.SetLength(0);
					}
				}
				if (packet != null) Send(packet);
			}
		}

		int ChannelCount()
		{
			int n = 0;
			while (_params.ContainsKey("chan" + (n + 1) + ":npat")) n++;
			return n;
		}

		double Stored(string key)
		{
			string value;
			double d;
			return _params.TryGetValue(key, out value) && double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out d) ? d : 0;
		}

		void WriteSample(BinaryWriter w, int sampleNum, double dt)
		{
			w.Write(sampleNum);
			w.Write((short)Math.Min(short.MaxValue, Math.Round(dt * 1000)));
			for (int c = 1; c <= ChannelCount(); c++)
			{
				int paths = (int)Stored("chan" + c + ":npat");
				double[] share = new double[paths];
				double total = 0, least = double.MaxValue;
				for (int p = 0; p < paths; p++)
				{
					if (Stored("chan" + c + ":path" + (p + 1) + ":stat") == 0) continue;
					double loss = Stored("chan" + c + ":path" + (p + 1) + ":loss");
					share[p] = Math.Pow(10, -loss / 10);
					total += share[p];
					least = Math.Min(least, loss);
				}
				w.Write((byte)paths);
				for (int p = 0; p < paths; p++)
				{
					string prefix = "chan" + c + ":path" + (p + 1) + ":";
					w.Write((int)Math.Round(Stored(prefix + "del") * 1e10));
					bool on = share[p] > 0;
					w.Write(on ? Amplitude(Math.Sqrt(share[p] / total)) : (ushort)0);
					w.Write(on ? Amplitude(Math.Pow(10, -(Stored(prefix + "loss") - least) / 20)) : (ushort)0);
				}
			}
		}

		static ushort Amplitude(double fraction)
		{
			return (ushort)Math.Max(1, Math.Round(32767 * Math.Min(1, fraction)));
		}

		byte[] Packet(byte[] samples, int numSamples)
		{
			MemoryStream body = new MemoryStream();
			BinaryWriter w = new BinaryWriter(body);
			int channels = ChannelCount();
			w.Write((ushort)((_rtChannelPowers ? 0x41 : 0) | (numSamples > 0 ? 0x02 : 0)));
			w.Write(_deeStates == null ? 0 : _deeState);
			w.Write(_deeStates == null ? 0 : _deeLoop);
			w.Write((byte)channels);
			w.Write((byte)numSamples);
			if (_rtChannelPowers)
			{
				for (int c = 1; c <= channels; c++)
				{
					string ch = "chan" + c;
					double input = Stored(ch + ":ipow");
					string sig;
					double signal = _params.TryGetValue("sim:" + ch + ":sig", out sig) ? double.Parse(sig, CultureInfo.InvariantCulture) : input;
					if (signal > input) _overloaded.Add(c);
					w.Write(signal);
					w.Write(Stored(ch + ":pow") + signal - input);
					w.Write((byte)(_overloaded.Contains(c) ? 1 : 0));
				}
				for (int c = 1; c <= channels; c++)
				{
					string ch = "chan" + c;
					w.Write(Stored(ch + ":ipow"));
					w.Write(Stored(ch + ":pow"));
					w.Write((byte)Stored(ch + ":int:mode"));
					w.Write(Stored(ch + ":int:bw"));
					w.Write(Stored(ch + ":int:ctoi"));
				}
			}
			w.Write(samples);
			byte[] packet = new byte[body.Length + 2];
			packet[0] = (byte)body.Length;
			packet[1] = (byte)(body.Length >> 8);
			body.ToArray().CopyTo(packet, 2);
			return packet;
		}

		void Send(byte[] packet)
		{
			lock (_rtClients)
			{
				for (int i = _rtClients.Count - 1; i >= 0; i--)
				{
					try
					{
						NetworkStream s = _rtClients[i].GetStream();
						s.WriteTimeout = 5000;
						s.Write(packet, 0, packet.Length);
					}
					catch (Exception)
					{
						_rtClients[i].Close();
						_rtClients.RemoveAt(i);
					}
				}
			}
		}
	}
}
