using System;
using System.Collections;
using System.Threading;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	// Connecting and synchronising the units of a suite. Synchronised units run on one clock:
	// the first active unit gives the 10 MHz reference, the last active one ends the system
	// (":SYST:CONF:ESYS YES"), and play, pause and stop on one of them reach all of them.
	public partial class SR5500Suite
	{
		/// <summary>The active units, in suite order.</summary>
		internal ArrayList ActiveUnits()
		{
			ArrayList units = new ArrayList();
			for (int i = 0; i < _units.Count; i++)
				if (_units[i].IsActiveInSuite) units.Add(_units[i]);
			return units;
		}

		public override SuiteConnectionStateType SuiteConnectionState
		{
			get { return suiteConnectionState(); }
		}

		/// <summary>
		/// Connects the active units side by side. A unit that fails leaves its exception in a
		/// MiroriaGroupException (GroupException(unit)); the others stay connected.
		/// </summary>
		public override void SuiteConnect()
		{
			_suiteCall = true;
			try
			{
				ArrayList threads = new ArrayList();
				foreach (SR5500 unit in ActiveUnits())
				{
					Thread t = new Thread(new ThreadStart(unit.ConnectParallel));
					t.Start();
					threads.Add(t);
				}
				foreach (Thread t in threads) t.Join();
				MiroriaGroupException group = null;
				foreach (SR5500 unit in ActiveUnits())
				{
					if (!unit.ParallelConnectError) continue;
					if (group == null) group = new MiroriaGroupException("One or more units of the suite reported an error while connecting.", _units.Count);
					group[unit.UnitNum] = unit.ParallelConnectException;
				}
				if (_suiteInSync) SyncUnits();
				if (group != null) throw group;
			}
			finally
			{
				_suiteCall = false;
			}
		}

		public override void SuiteDisconnect()
		{
			_suiteCall = true;
			try
			{
				foreach (SR5500 unit in ActiveUnits()) unit.Comm.DisConnect();
			}
			finally
			{
				_suiteCall = false;
			}
		}

		public override bool Sync()
		{
			return Sync(_runSyncTest);
		}

		/// <summary>
		/// Synchronises the active units; as UnSync does, only connected units are told at once,
		/// the others when SuiteConnect connects them. With runTest the connected units'
		/// references are checked first: only one may run on its internal 10 MHz reference.
		/// </summary>
		public override bool Sync(bool runTest)
		{
			if (_suiteInSync) return true;
			ArrayList units = ActiveUnits();
			if (runTest)
			{
				int internalRefs = 0;
				foreach (SR5500 unit in units)
					if (unit.Comm.IsConnected && unit.RefStatus == RefStatusType.Internal) internalRefs++;
				if (internalRefs > 1)
					throw new MiroriaException("Synchronization failed: more than one internal 10MHz reference signals were detected.");
			}
			SyncUnits();
			_suiteInSync = true;
			resizeCorrMatrixKludge();
			unsyncToSync();
			return true;
		}

		/// <summary>Tells the active units they run synchronised and which one ends the system.</summary>
		internal void SyncUnits()
		{
			ArrayList units = ActiveUnits();
			foreach (SR5500 unit in units)
				if (unit.Comm.IsConnected) unit.SyncState = true;
			if (units.Count > 0) SetLastSystem(((SR5500)units[units.Count - 1]).UnitNum);
		}

		public override void Unsync()
		{
			UnSync();
		}

		/// <summary>Marks the given unit as the last of the system and every other connected unit as not.</summary>
		public override void SetLastSystem(int unitNum)
		{
			for (int i = 0; i < _units.Count; i++)
				if (_units[i].Comm.IsConnected) ((SR5500)_units[i]).LastSystem = i == unitNum;
		}

		public override void ClearLastSystem()
		{
			for (int i = 0; i < _units.Count; i++)
				if (_units[i].Comm.IsConnected) ((SR5500)_units[i]).LastSystem = false;
		}

		/// <summary>Numbers the active units in the system from startNum on ("unit:num").</summary>
		public override void RenumberSystem(int startNum)
		{
			int n = startNum;
			foreach (SR5500 unit in ActiveUnits()) unit.Set(RangeCheckType.SR5500_UnitNum, n++);
		}
	}

	// Play, pause and stop on every active unit of the suite.
	public partial class SR5500DriverSuiteEmulation
	{
		internal SR5500Suite Suite { get { return (SR5500Suite)_upPtr; } }

		public override void SuitePlay() { Command("emul:play"); }
		public override void SuitePause() { Command("emul:paus"); }
		public override void SuiteStop() { Command("emul:stop"); }

		internal void Command(string cmd)
		{
			foreach (SR5500 unit in Suite.ActiveUnits())
				if (unit.Comm.IsConnected) ((SR5500DriverEmulation)unit.Emulation).Command(cmd);
		}

		/// <summary>The common state of the active units, Mixed when they differ.</summary>
		public override SuiteEmulationStateType SuiteEmulationState
		{
			get
			{
				EmulationStateType? common = null;
				foreach (SR5500 unit in Suite.ActiveUnits())
				{
					EmulationStateType state = unit.Emulation.EmulationState;
					if (common == null) common = state;
					else if (common != state) return SuiteEmulationStateType.Mixed;
				}
				switch (common)
				{
					case EmulationStateType.Playing: return SuiteEmulationStateType.AllPlaying;
					case EmulationStateType.Paused: return SuiteEmulationStateType.AllPaused;
					case EmulationStateType.Stopped: return SuiteEmulationStateType.AllStopped;
					default: return SuiteEmulationStateType.Indeterminate;
				}
			}
		}
	}
}

namespace Miroria.WirelessChEmulator
{
	// Suite configuration files: the suite's settings and each unit, as Instrument entries named
	// after the handle root and the unit number.
	public partial class SR5500Suite
	{
		public override void SaveSuiteConfigFile(string fileName, string instrHandleRoot)
		{
			SaveSuiteConfigFile(fileName, instrHandleRoot, new MiroriaSystemSchema());
		}

		public override void SaveSuiteConfigFile(string fileName, string instrHandleRoot, MiroriaSystemSchema sch)
		{
			if (sch.MiroriaSystem.Count == 0) sch.MiroriaSystem.AddMiroriaSystemRow("1.30.2");
			addSuiteInfoToSchema(sch, instrHandleRoot);
			for (int i = 0; i < _units.Count; i++) ((SR5500)_units[i]).AddToSchema(sch, instrHandleRoot + i);
			using (System.IO.FileStream strm = new System.IO.FileStream(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write))
				sch.WriteXml(strm);
		}

		/// <summary>
		/// Gives each unit its entry of the file. The correlation mode follows the file; its matrix
		/// too when the suite is in sync as the file was.
		/// </summary>
		public override void LoadSuiteConfigFile(string fileName, string instrHandleRoot)
		{
			MiroriaSystemSchema sch;
			using (System.IO.FileStream strm = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read))
				sch = SR5500.ReadConfig(strm);
			_suiteFileLoading = true;
			try
			{
				for (int i = 0; i < _units.Count; i++)
					foreach (MiroriaSystemSchema.InstrumentRow row in sch.Instrument)
						if (row.InstrumentHandle == instrHandleRoot + i) ((SR5500)_units[i]).ApplyConfig(row);
				foreach (MiroriaSystemSchema.SuiteSettingsRow settings in sch.SuiteSettings)
				{
					SuiteCorrelation.CorrMode = (SuiteCorrelMode)Enum.Parse(typeof(SuiteCorrelMode), settings.CorrMode);
					if (!settings.IsInSync || !_suiteInSync) continue;
					foreach (MiroriaSystemSchema.CorrMatrixRow m in settings.GetCorrMatrixRows())
					{
						MiroriaSystemSchema.CorrMatrixCoeffRow[] coeffs = m.GetCorrMatrixCoeffRows();
						if (coeffs.Length == 0 || coeffs.Length != SuiteCorrelation.NumCorrElements) continue;
						double[] v = new double[coeffs.Length];
						for (int k = 0; k < v.Length; k++) v[k] = coeffs[k].Value;
						SuiteCorrelation.CorrMatrix = v;
					}
				}
			}
			catch (ConfigFileException)
			{
				throw;
			}
			catch (Exception e)
			{
				throw new ConfigFileException("The suite configuration file holds a setting the suite does not take: " + e.Message, null, e);
			}
			finally
			{
				_suiteFileLoading = false;
			}
		}
	}
}
