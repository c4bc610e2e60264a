namespace Miroria.WirelessChEmulator
{
	// Play, pause and stop on the unit ("emul:play", "emul:paus", "emul:stop"; "emul:stat?"
	// answers PLAY, PAUSE or STOP). The units of a synchronised suite play together.
	public partial class SR5500DriverEmulation
	{
		public override void Play()
		{
			Run("emul:play");
		}

		public override void Pause()
		{
			Run("emul:paus");
		}

		public override void Stop()
		{
			Run("emul:stop");
		}

		internal void Run(string cmd)
		{
			SR5500Suite suite = ((SR5500)_upPtr).UpPtr as SR5500Suite;
			if (suite != null && suite.IsInSync) ((SR5500DriverSuiteEmulation)suite.SuiteEmulation).Command(cmd);
			else Command(cmd);
		}

		/// <summary>Sends the command, then keeps the state the unit reports.</summary>
		internal void Command(string cmd)
		{
			SR5500 unit = (SR5500)_upPtr;
			if (!unit.Comm.IsConnected) throw new Errors.CommFailedException("Not connected to " + unit.Comm.IPAddress);
			lock (unit.Comm)
			{
				unit.EnqueueAndSendCmd(cmd);
				SetEmulationState(ParseState(unit.Comm.Receive("emul:stat?")));
			}
		}

		internal static EmulationStateType ParseState(string state)
		{
			switch (state.Trim().ToUpperInvariant())
			{
				case "PLAY": return EmulationStateType.Playing;
				case "PAUSE": return EmulationStateType.Paused;
				case "STOP": return EmulationStateType.Stopped;
				default: return EmulationStateType.Indeterminate;
			}
		}
	}
}
