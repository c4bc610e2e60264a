// Stand-in for the SR5500 instrument (see Program.cs): its degraded-environment emulation (DEE).
//
// Commands on port 6000 (each also as a query, "<header>?"):
//   dee:file "<name>"   the compiled DEE file (.smc) to fetch, by its name on the FTP host
//   dee:mode ONCE|LOOP  play the states once or in a loop (default ONCE)
//   dee:stat 1|0        enable: fetches the file by anonymous FTP (port 21) from the host that
//                       res:ftp:host gave, loads its states and takes state 1; disable: drops them
//                       (the settings of the state last taken stay)
//   dee:nst?            number of states loaded
// A failed fetch or a file that is not a compiled DEE file leaves error -250 and the DEE off.
// The compiled file (written by the driver, 018 SR5500DriverDEE) is text: a first line
// "SR5500 SMC 1 <number of states>", then for each state a line "STATE <n>" followed by the
// command lines that give the unit that state's settings. While enabled, each state lasts
// DeeStateSeconds of play: the unit takes the next state's settings as its own, and its real-time
// packets carry the state number (1..n) and the loop number (1 for the first pass). Played once,
// it holds the last state when done and the loop number becomes 2; in a loop it starts again at
// state 1 with the next loop number. A stop goes back to state 1, loop 1.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;

namespace SR5500Instrument
{
	public partial class Program
	{
		const double DeeStateSeconds = 1.0;
		List<List<string>> _deeStates;
		string _deeFile = "";
		bool _deeOnce = true;
		int _deeState, _deeLoop;

		/// <summary>A DEE command (see above); the reply of a query, else null.</summary>
		string DeeCommand(string header, string argument, bool query)
		{
			switch (header)
			{
				case "dee:file":
					if (query) return _deeFile;
					_deeFile = Unquote(argument);
					return null;
				case "dee:mode":
					if (query) return _deeOnce ? "ONCE" : "LOOP";
					string mode = argument.ToUpperInvariant();
					if (mode != "ONCE" && mode != "LOOP") throw new ArgumentException("Illegal parameter value: " + argument);
					_deeOnce = mode == "ONCE";
					return null;
				case "dee:stat":
					if (query) return _deeStates == null ? "0" : "1";
					if (!Flag(argument)) _deeStates = null;
					else LoadDee();
					return null;
				case "dee:nst":
					if (query) return _deeStates == null ? "0" : _deeStates.Count.ToString(CultureInfo.InvariantCulture);
					break;
			}
			AddError(-113, "Undefined header: " + header);
			return query ? "" : null;
		}

		void LoadDee()
		{
			string text;
			try
			{
				FtpWebRequest request = (FtpWebRequest)WebRequest.Create(new Uri("ftp://" + _ftpHost + "/" + Uri.EscapeDataString(_deeFile)));
				request.Credentials = new NetworkCredential("anonymous", "anonymous");
				request.Method = WebRequestMethods.Ftp.DownloadFile;
				request.UseBinary = true;
				using (WebResponse response = request.GetResponse())
				using (StreamReader reader = new StreamReader(response.GetResponseStream()))
					text = reader.ReadToEnd();
			}
			catch (Exception e)
			{
				AddError(-250, "DEE file " + _deeFile + " could not be fetched from " + _ftpHost + ": " + e.Message);
				return;
			}
			string[] lines = text.Replace("\r", "").Split('\n');
			string[] head = lines[0].Split(' ');
			List<List<string>> states = new List<List<string>>();
			for (int i = 1; i < lines.Length; i++)
			{
				if (lines[i].StartsWith("STATE ")) states.Add(new List<string>());
				else if (lines[i].Length > 0 && states.Count > 0) states[states.Count - 1].Add(lines[i]);
			}
			int n;
			if (head.Length != 4 || head[0] != "SR5500" || head[1] != "SMC" || !int.TryParse(head[3], out n) || n != states.Count || n == 0)
			{
				AddError(-250, "DEE file " + _deeFile + " is not a compiled DEE file");
				return;
			}
			_deeStates = states;
			_deeState = 0;
			StepDee(0);
		}

		/// <summary>Takes the state that the time played reaches, when it is not the one taken.</summary>
		void StepDee(double played)
		{
			if (_deeStates == null) return;
			int n = _deeStates.Count, step = (int)(played / DeeStateSeconds);
			int state = _deeOnce && step >= n ? n : step % n + 1;
			_deeLoop = _deeOnce && step >= n ? 2 : step / n + 1;
			if (state == _deeState) return;
			_deeState = state;
			foreach (string line in _deeStates[state - 1]) Execute(line);
		}
	}
}
