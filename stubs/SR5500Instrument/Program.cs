// Stand-in for the SR5500 instrument (a device, not rebuilt): a console program that answers the
// driver (018) and the program (019) the way the unit's shell does, so that they can run without
// the hardware. `mono SR5500Instrument.exe 127.0.0.1 [options [INT|EXT [device]]]` listens on that address;
// several units are several stand-ins on 127.0.0.1, 127.0.0.2, ... `options` is the unit's option
// flag string (default 11111: '1' at index 1 extended frequency range, 2 mid range, 4 AWGN); INT
// or EXT says whether its 10 MHz reference is its own or comes in by cable from another unit
// (default INT). `device` is a serial device (e.g. one end of a pseudo-terminal pair made by
// socat, the other end standing for the program's COM port) on which the shell runs as well; a
// serial line has no connect, so there the prompt follows each line only.
//
// Port 6000, commands: a shell. On connect it sends the prompt "SR5500> ". It echoes each line
// it receives (ended by CR, LF or CRLF), then answers "\r\n" [reply "\r\n"] "SR5500> ". Headers
// are case-insensitive; a header ending in '?' is a query. A command it cannot carry out
// leaves an error that `err?` returns. Every line received is printed on standard output.
//   *idn?                       Miroria Communications,SR5500,<serial>,<firmware version>
//   *rst                        forgets every stored parameter, stops emulation
//   err?                        oldest error "<code>,"<text>"", or 0,"No error"
//   syst:opt?                   option flag string
//   syst:vers? / syst:date?     firmware version / its release date ("Mon YYYY")
//   syst:mod?                   module versions, "<module>-<version> " each (a space ends each)
//   syst:mac?                   MAC address
//   syst:ref?                   10 MHz reference in use: INT or EXT, as started
//   supp:pass "<pw>"            no password is ever accepted: error -221,"Invalid ASA password"
//   supp:pass? / supp:exp?      installed ASA password and its expiry: empty, none is installed
//   comm:lan:ipad|smas|gat "<v>" and ...?   LAN settings (pending); comm:lan:init applies them
//                               (the open connections stay)
//   :syst:conf:esys YES|NO and ?    last unit of a system
//   res:ftp:host "<ip>","<user>","<pw>" and ?   FTP host the unit fetches files from
//   emul:play|paus|stop, emul:stat?   emulation state PLAY, PAUSE or STOP
//   unit:<name> <value>, chan<n>:<name> <value>, chan<n>:path<m>:<name> <value>,
//   chan<n>:int:<name> <value>  parameters (n 1-12, m 1-48; the name letters, then maybe digits),
//                               stored as sent; the same with '?' answers the stored value
//                               (error -230 if never set).
//                               Names the unit itself uses: ipow (input level, dBm), pow (output
//                               level, dBm), path<m>:stat (0/1), path<m>:del (s), path<m>:loss (dB)
//   chan<n>:meas:inp? / chan<n>:meas:outp?   measured input/output level (dBm): the signal at the
//                               input (sim:chan<n>:sig, else the set input level ipow) and
//                               pow + (signal - ipow); a signal above ipow latches overload
//   chan<n>:ovl? / chan<n>:ovl:cle   overload status 0/1 / clears it
//   sim:chan<n>:sig <dBm>       the level of the signal fed to channel n's input (the test bench)
//   stat:cconf <hex>            binary channel configuration, 3 bytes a channel: number of paths,
//                               input source code, output sink code; stored as chan<n>:npat,
//                               chan<n>:inp, chan<n>:outp; channels it leaves out are forgotten
//   stat:path <n>,<m>,<hex>     binary path state: the 3 header bytes PHB then the parameter
//                               bytes in the order of PHB[1]'s bits (0x01 fade shape 1 byte,
//                               0x02 Doppler 3, 0x04 LOS shift 3, 0x08 Rician K 2, 0x10
//                               Nakagami M 1, 0x20 phase shift 2, 0x40 frequency shift 3, 0x80
//                               birth-death: start offset 3, duration 3, intra 3, extra
//                               dependence 3, active bins 1; all little endian, signed); each
//                               value is stored as chan<n>:path<m>:shap|dopp|losf|rick|nakm|
//                               phas|fsh|bdof|bddu|bdid|bded|bdnb, the delay mode (PHB[2] bits
//                               2-4) as chan<n>:path<m>:dmod
// Port 6001, real-time data: accepts the driver's real-time clients; see RealTimeServer.cs for
// the rt: commands and the packets, Dee.cs for the dee: commands.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace SR5500Instrument
{
	public partial class Program
	{
		public const int CommandPort = 6000;
		public const int RealTimePort = 6001;
		const string Prompt = "SR5500> ";

		readonly IPAddress _address;
		readonly string _options;
		readonly string _reference;
		readonly object _lock = new object();
		readonly Dictionary<string, string> _params = new Dictionary<string, string>();
		readonly Queue<string> _errors = new Queue<string>();
		readonly Dictionary<string, string> _lan = new Dictionary<string, string>();
		readonly Dictionary<string, string> _lanPending = new Dictionary<string, string>();
		readonly HashSet<int> _overloaded = new HashSet<int>();
		readonly List<TcpClient> _rtClients = new List<TcpClient>();
		string _emulation = "STOP";
		string _lastSystem = "YES";
		string _ftpHost = "";

		public static int Main(string[] args)
		{
			if (args.Length < 1)
			{
				Console.Error.WriteLine("usage: SR5500Instrument <address> [options [INT|EXT [device]]]");
				return 2;
			}
			Program unit = new Program(IPAddress.Parse(args[0]), args.Length > 1 ? args[1] : "11111", args.Length > 2 ? args[2].ToUpperInvariant() : "INT");
			if (args.Length > 3)
			{
				FileStream serial = new FileStream(args[3], FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1);
				new Thread(() => unit.Serve(serial, false)) { IsBackground = true }.Start();
			}
			unit.Run();
			return 0;
		}

		Program(IPAddress address, string options, string reference)
		{
			_address = address;
			_options = options;
			_reference = reference;
			byte[] b = address.GetAddressBytes();
			_lan["ipad"] = address.ToString();
			_lan["smas"] = "255.0.0.0";
			_lan["gat"] = b[0] + "." + b[1] + "." + b[2] + ".254";
		}

		string Serial { get { return "SR5500-" + _address.GetAddressBytes()[3].ToString("000000"); } }

		void Run()
		{
			TcpListener commands = new TcpListener(_address, CommandPort);
			TcpListener realTime = new TcpListener(_address, RealTimePort);
			commands.Start();
			realTime.Start();
			new Thread(() => AcceptRealTime(realTime)) { IsBackground = true }.Start();
			new Thread(StreamRealTime) { IsBackground = true }.Start();
			Console.WriteLine("SR5500 stand-in " + Serial + " listening on " + _address + ":" + CommandPort + " (commands) and :" + RealTimePort + " (real-time data)");
			while (true)
			{
				TcpClient client = commands.AcceptTcpClient();
				new Thread(() => { using (client) Serve(client.GetStream(), true); }) { IsBackground = true }.Start();
			}
		}

		void AcceptRealTime(TcpListener listener)
		{
			while (true)
			{
				TcpClient client = listener.AcceptTcpClient();
				lock (_rtClients) _rtClients.Add(client);
			}
		}

		void Serve(Stream stream, bool greet)
		{
			StringBuilder line = new StringBuilder();
			int last = 0, c;
			try
			{
				if (greet) Write(stream, Prompt);
				while ((c = stream.ReadByte()) >= 0)
				{
					if (c == '\n' && last == '\r') { last = c; continue; }
					last = c;
					if (c != '\r' && c != '\n')
					{
						line.Append((char)c);
						continue;
					}
					string command = line.ToString();
					line.Length = 0;
					Log("< " + command);
					string reply = Execute(command.Trim());
					if (reply != null) Log("> " + reply);
					Write(stream, command + "\r\n" + (reply == null ? "" : reply + "\r\n") + Prompt);
				}
			}
			catch (IOException) { }
			catch (ObjectDisposedException) { }
		}

		/// <summary>Shows a line on standard output; a closed output does not stop the unit.</summary>
		static void Log(string line)
		{
			try { Console.WriteLine(line); }
			catch (IOException) { }
		}

		static void Write(Stream stream, string text)
		{
			byte[] bytes = Encoding.GetEncoding(28591).GetBytes(text);
			stream.Write(bytes, 0, bytes.Length);
			stream.Flush();
		}

		/// <summary>Carries out one command line; returns the reply of a query, else null.</summary>
		internal string Execute(string line)
		{
			if (line.Length == 0) return null;
			int space = line.IndexOfAny(new[] { ' ', '\t' });
			string header = (space < 0 ? line : line.Substring(0, space)).ToLowerInvariant().TrimStart(':');
			string argument = space < 0 ? "" : line.Substring(space + 1).Trim();
			bool query = header.EndsWith("?");
			if (query) header = header.TrimEnd('?');
			lock (_lock)
			{
				try
				{
					if (header.StartsWith("rt:")) return RealTimeCommand(header, argument, query);
					if (header.StartsWith("dee:")) return DeeCommand(header, argument, query);
					return query ? Query(header) : Set(header, argument);
				}
				catch (FormatException)
				{
					AddError(-104, "Data type error");
				}
				catch (ArgumentException e)
				{
					AddError(-224, e.Message);
				}
				return query ? "" : null;
			}
		}

		string Query(string header)
		{
			Match m;
			switch (header)
			{
				case "*idn": return "Miroria Communications,SR5500," + Serial + ",1.30.02";
				case "err":
					return _errors.Count > 0 ? _errors.Dequeue() : "0,\"No error\"";
				case "syst:opt": return _options;
				case "syst:vers": return "1.30.02";
				case "syst:date": return "Mar 2006";
				case "syst:mod": return "DSP-1.04 FPGA-2.11 RF-1.02 ";
				case "syst:ref": return _reference;
				case "syst:mac":
					byte[] b = _address.GetAddressBytes();
					return string.Format("00:50:C2:{0:X2}:{1:X2}:{2:X2}", b[1], b[2], b[3]);
				case "supp:pass":
				case "supp:exp": return "";
				case "syst:conf:esys": return _lastSystem;
				case "res:ftp:host": return _ftpHost;
				case "emul:stat": return _emulation;
			}
			if ((m = Regex.Match(header, @"^comm:lan:(ipad|smas|gat)$")).Success) return _lan[m.Groups[1].Value];
			if ((m = Regex.Match(header, @"^chan(\d+):meas:(inp|outp)$")).Success)
			{
				int chan = Channel(m.Groups[1].Value);
				double signal = Signal(chan);
				double level = m.Groups[2].Value == "inp" ? signal : Number("chan" + chan + ":pow") + signal - Number("chan" + chan + ":ipow");
				return level.ToString("0.00", CultureInfo.InvariantCulture);
			}
			if ((m = Regex.Match(header, @"^chan(\d+):ovl$")).Success)
			{
				int chan = Channel(m.Groups[1].Value);
				Signal(chan);
				return _overloaded.Contains(chan) ? "1" : "0";
			}
			if (IsParameter(header))
			{
				string value;
				if (_params.TryGetValue(header, out value)) return value;
				AddError(-230, "Data not set: " + header);
				return "";
			}
			AddError(-113, "Undefined header: " + header);
			return "";
		}

		string Set(string header, string argument)
		{
			Match m;
			switch (header)
			{
				case "*rst":
					_params.Clear();
					_overloaded.Clear();
					_emulation = "STOP";
					return null;
				case "supp:pass":
					AddError(-221, "Invalid ASA password");
					return null;
				case "comm:lan:init":
					foreach (KeyValuePair<string, string> p in _lanPending) _lan[p.Key] = p.Value;
					_lanPending.Clear();
					return null;
				case "syst:conf:esys":
					string esys = argument.ToUpperInvariant();
					if (esys != "YES" && esys != "NO") throw new ArgumentException("Illegal parameter value: " + argument);
					_lastSystem = esys;
					return null;
				case "res:ftp:host":
					_ftpHost = Unquote(argument.Split(',')[0]);
					return null;
				case "emul:play": _emulation = "PLAY"; return null;
				case "emul:paus": _emulation = "PAUSE"; return null;
				case "emul:stop": _emulation = "STOP"; return null;
				case "stat:cconf":
					byte[] conf = Hex(argument);
					for (int n = conf.Length / 3 + 1; _params.Remove("chan" + n + ":npat"); n++)
					{
						_params.Remove("chan" + n + ":inp");
						_params.Remove("chan" + n + ":outp");
					}
					for (int i = 0; i + 2 < conf.Length; i += 3)
					{
						_params["chan" + (i / 3 + 1) + ":npat"] = conf[i].ToString();
						_params["chan" + (i / 3 + 1) + ":inp"] = conf[i + 1].ToString();
						_params["chan" + (i / 3 + 1) + ":outp"] = conf[i + 2].ToString();
					}
					return null;
				case "stat:path":
					string[] parts = argument.Split(',');
					if (parts.Length != 3) throw new ArgumentException("Missing parameter");
					SetPathState("chan" + Channel(parts[0]) + ":path" + Index(parts[1], 48) + ":", Hex(parts[2]));
					return null;
			}
			if ((m = Regex.Match(header, @"^comm:lan:(ipad|smas|gat)$")).Success)
			{
				string value = Unquote(argument);
				IPAddress.Parse(value);
				_lanPending[m.Groups[1].Value] = value;
				return null;
			}
			if ((m = Regex.Match(header, @"^chan(\d+):ovl:cle$")).Success)
			{
				_overloaded.Remove(Channel(m.Groups[1].Value));
				return null;
			}
			if ((m = Regex.Match(header, @"^sim:chan(\d+):sig$")).Success)
			{
				Channel(m.Groups[1].Value);
				double.Parse(argument, CultureInfo.InvariantCulture);
				_params[header] = argument;
				return null;
			}
			if (IsParameter(header))
			{
				if (argument.Length == 0) throw new ArgumentException("Missing parameter");
				_params[header] = Unquote(argument);
				return null;
			}
			AddError(-113, "Undefined header: " + header);
			return null;
		}

		/// <summary>Decodes a path's binary state (see the protocol above) into its parameters.</summary>
		void SetPathState(string prefix, byte[] s)
		{
			if (s.Length < 3) throw new ArgumentException("Path state too short");
			int at = 3;
			Func<int, int> take = n =>
			{
				if (at + n > s.Length) throw new ArgumentException("Path state too short");
				int v = 0;
				for (int i = n - 1; i >= 0; i--) v = v << 8 | s[at + i];
				at += n;
				int shift = 32 - 8 * n;
				return n == 1 ? v : v << shift >> shift;
			};
			string[][] fields = {
				new[] { "shap" }, new[] { "dopp" }, new[] { "losf" }, new[] { "rick" },
				new[] { "nakm" }, new[] { "phas" }, new[] { "fsh" }, new[] { "bdof", "bddu", "bdid", "bded", "bdnb" } };
			int[][] sizes = { new[] { 1 }, new[] { 3 }, new[] { 3 }, new[] { 2 }, new[] { 1 }, new[] { 2 }, new[] { 3 }, new[] { 3, 3, 3, 3, 1 } };
			for (int bit = 0; bit < 8; bit++)
			{
				if ((s[1] & 1 << bit) == 0) continue;
				for (int f = 0; f < fields[bit].Length; f++) _params[prefix + fields[bit][f]] = take(sizes[bit][f]).ToString();
			}
			if ((s[1] & 0x80) != 0) _params[prefix + "dmod"] = (s[2] >> 2 & 7).ToString();
		}

		static bool IsParameter(string header)
		{
			return Regex.IsMatch(header, @"^(unit:|chan([1-9]|1[0-2]):((path([1-9]|[1-3]\d|4[0-8])|int):)?)[a-z]+\d*$");
		}

		/// <summary>The level at channel n's input; a level above the set input level latches overload.</summary>
		double Signal(int chan)
		{
			string value;
			double signal = _params.TryGetValue("sim:chan" + chan + ":sig", out value)
				? double.Parse(value, CultureInfo.InvariantCulture) : Number("chan" + chan + ":ipow");
			if (signal > Number("chan" + chan + ":ipow")) _overloaded.Add(chan);
			return signal;
		}

		double Number(string key)
		{
			string value;
			if (!_params.TryGetValue(key, out value)) throw new ArgumentException("Data not set: " + key);
			return double.Parse(value, CultureInfo.InvariantCulture);
		}

		static int Channel(string text) { return Index(text, 12); }

		static int Index(string text, int max)
		{
			int n = int.Parse(text.Trim(), CultureInfo.InvariantCulture);
			if (n < 1 || n > max) throw new ArgumentException("Index out of range: " + n);
			return n;
		}

		static byte[] Hex(string text)
		{
			text = text.Trim();
			if (text.Length % 2 != 0) throw new FormatException();
			byte[] bytes = new byte[text.Length / 2];
			for (int i = 0; i < bytes.Length; i++) bytes[i] = byte.Parse(text.Substring(2 * i, 2), NumberStyles.HexNumber);
			return bytes;
		}

		static string Unquote(string text)
		{
			text = text.Trim();
			return text.Length >= 2 && text[0] == '"' && text[text.Length - 1] == '"' ? text.Substring(1, text.Length - 2) : text;
		}

		void AddError(int code, string text)
		{
			_errors.Enqueue(code + ",\"" + text + "\"");
		}
	}
}
