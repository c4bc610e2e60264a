using System;
using System.Collections;
using System.IO;
using System.Text;
using System.Threading;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator
{
	// The degraded-environment emulation (DEE) of an SR5500. The state file (.ssx) is a
	// MiroriaSystemSchema file whose Instrument entries are the states, numbered from 0 by their
	// InstrumentHandle. Compiling gives each state, in order, to an offline model of the unit
	// (range checks and couplings as when the unit is set; a coupled change ends the compile) and
	// writes the commands that give the unit each state to the compiled file (.smc, named as
	// deriveSMCFileName says): a first line "SR5500 SMC 1 <number of states>", then for each state
	// a line "STATE <n>" (from 1) followed by its command lines. Enabling has the unit fetch that
	// file from the FTP host it was given (res:ftp:host) and step through the states while it
	// plays ("dee:file", "dee:mode ONCE|LOOP", "dee:stat 1|0").
	public partial class SR5500DriverDEE
	{
		internal DEEPlayModeType _playMode = DEEPlayModeType.PlayOnce;
		internal bool _needsCompilation;

		internal SR5500 Unit
		{
			get { return (SR5500)_upPtr; }
		}

		/// <summary>Reads the state file; ConfigFileException when it is not a MiroriaSystemSchema file.</summary>
		internal void LoadSSXFile(string file)
		{
			MiroriaSystemSchema db;
			using (FileStream strm = new FileStream(file, FileMode.Open, FileAccess.Read)) db = SR5500.ReadConfig(strm);
			_ssxDB = db;
			_ssxFile = file;
			_numStates = States().Length;
			_needsCompilation = true;
		}

		/// <summary>The states of the state file, in the order of their numbers.</summary>
		internal MiroriaSystemSchema.InstrumentRow[] States()
		{
			MiroriaSystemSchema.InstrumentRow[] rows = new MiroriaSystemSchema.InstrumentRow[_ssxDB.Instrument.Count];
			int[] numbers = new int[rows.Length];
			for (int i = 0; i < rows.Length; i++)
			{
				rows[i] = _ssxDB.Instrument[i];
				int.TryParse(rows[i].InstrumentHandle, out numbers[i]);
			}
			Array.Sort(numbers, rows);
			return rows;
		}

		public override bool NeedsCompilation
		{
			get { return _ssxDB != null && (_needsCompilation || !File.Exists(deriveSMCFileName())); }
		}

		/// <summary>
		/// Compiles the state file on the compiler thread; progress, warnings and errors come as
		/// OnDEECompileProgressChange, the last one saying "Compile Ended". Unless forced, a file
		/// already compiled is not compiled again.
		/// </summary>
		public override void StartCompile(bool forceCompile)
		{
			if (_isCompileInProgress) throw new MiroriaException("A DEE compile is already in progress.");
			if (_ssxDB == null) throw new MiroriaException("No DEE state file (SSXFile) has been given.");
			_isCompileInProgress = true;
			compilerThreadStart = delegate { Compile(forceCompile); };
			compilerThread = new Thread(compilerThreadStart);
			compilerThread.Name = "DEE compiler";
			compilerThread.IsBackground = true;
			compilerThread.Start();
		}

		public override void AbortCompile()
		{
			Thread t = compilerThread;
			if (t != null && t.IsAlive) t.Abort();
		}

		internal void Report(string msg, DEECompileStatusType status)
		{
			TrapAndRaiseDEEMessages(this, new DEECompileProgressEventArgs(_messageCtr, msg, _percentComplete, status, _currStateNum));
		}

		internal void Compile(bool forceCompile)
		{
			int errors = 0;
			_messageCtr = 0;
			_currStateNum = 0;
			_percentComplete = 0;
			Report("Starting Compile of " + _ssxFile, DEECompileStatusType.Information);
			try
			{
				MiroriaSystemSchema.InstrumentRow[] states = States();
				if (forceCompile || NeedsCompilation)
				{
					SR5500 model = new SR5500();
					model._instrOptions._isExtFreqRangeAvailable = Unit._instrOptions._isExtFreqRangeAvailable;
					model._instrOptions._isMidFreqRangeAvailable = Unit._instrOptions._isMidFreqRangeAvailable;
					model._instrOptions._isAWGNOptionAvailable = Unit._instrOptions._isAWGNOptionAvailable;
					model.UnitNum = Unit.UnitNum;
					model.OnCoupledParamChange += new CoupledParamChangeHandler(TrapAndRaiseCoupledParamMessages);
					StringBuilder smc = new StringBuilder("SR5500 SMC 1 " + states.Length + "\r\n");
					for (int k = 0; k < states.Length; k++)
					{
						_currStateNum = k + 1;
						try
						{
							model.ApplyConfig(states[k]);
						}
						catch (MiroriaException e) when (!(e.InnerException is ThreadAbortException))
						{
							errors++;
							Report(e.Message, DEECompileStatusType.RecoverableError);
						}
						model.EnqueueDirtyParams();
						smc.Append("STATE ").Append(k + 1).Append("\r\n");
						while (model.cmdQueue.Count > 0) smc.Append(Encoding.ASCII.GetString((byte[])model.cmdQueue.Dequeue())).Append("\r\n");
						_percentComplete = 100.0 * (k + 1) / states.Length;
						Report("State " + (k + 1) + " of " + states.Length + " compiled", DEECompileStatusType.Information);
					}
					if (errors == 0)
					{
						File.WriteAllText(deriveSMCFileName(), smc.ToString());
						_needsCompilation = false;
					}
				}
				_numStates = states.Length;
			}
			catch (ThreadAbortException)
			{
				Thread.ResetAbort();
				errors++;
			}
			catch (Exception e)
			{
				errors++;
				Report(e.Message, DEECompileStatusType.NonRecoverableError);
			}
			finally
			{
				_isCompileInProgress = false;
			}
			DEECompileProgressEventArgs end = new DEECompileProgressEventArgs(_messageCtr, errors == 0
				? "Compile Ended successfully: " + _smcFile : "Compile Ended with errors (" + errors + ")", _percentComplete, DEECompileStatusType.Information, _currStateNum);
			_currentCompileStatus = end;
			raise_OnDEECompileProgressChange(this, end);
		}

		/// <summary>Arms or disarms the unit's DEE; arming needs the state file compiled.</summary>
		internal void SetEnabled(bool value)
		{
			SR5500 unit = Unit;
			if (!unit.Comm.IsConnected) throw new CommFailedException("Not connected to " + unit.Comm.IPAddress);
			if (value)
			{
				if (_ssxDB == null || NeedsCompilation)
					throw new MiroriaException("The DEE state file of unit " + (unit.UnitNum + 1) + " must be compiled before the DEE is enabled.");
				unit.SendNow("dee:file \"" + Path.GetFileName(_smcFile) + "\"");
				unit.SendNow("dee:mode " + PlayModeName(_playMode));
				unit.SendNow("dee:stat 1");
			}
			else
			{
				unit.SendNow("dee:stat 0");
				// The unit takes the driver's own settings again.
				unit.ExposeAllParams();
				unit.ExposeAndSendDirtyParams();
			}
			_isEnabled = value;
		}

		internal static string PlayModeName(DEEPlayModeType mode)
		{
			return mode == DEEPlayModeType.PlayOnce ? "ONCE" : "LOOP";
		}

		public override DEEPlayModeType DEEPlayMode
		{
			get { return _playMode; }
			set
			{
				if (Unit.Comm.IsConnected) Unit.SendNow("dee:mode " + PlayModeName(value));
				_playMode = value;
			}
		}
	}
}
