using System;
using System.Collections;
using System.Globalization;
using System.Threading;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	// Autoset: the unit measures the channel's input level, first once to range, then
	// AutosetAverages times to average, one measurement every AsyncCmdTimeInterval ms; the average
	// becomes the channel's input level. Progress goes out through OnAutosetProgressChange and
	// AsyncCmdInfo; the whole may take AsyncCmdTimeout ms.
	public partial class SR5500ChannelObj
	{
		internal const int AutosetAverages = 8;
		internal double _autosetSum;
		internal DateTime _autosetDeadline;

		/// <summary>Starts an autoset and returns at once.</summary>
		public override void BeginAutoSet()
		{
			SR5500 unit = Unit;
			if (!unit.Comm.IsConnected) throw new CommFailedException("Not connected to " + unit.Comm.IPAddress);
			lock (unit)
			{
				if (unit.isAsyncCmdInProgress) throw new MiroriaException("An autoset is already in progress.");
				unit.isAsyncCmdInProgress = true;
				unit.shouldCancelAsyncCommand = false;
				unit.asyncCmdTimeoutCtr = 0;
				unit.autosetInstrCmdEx = new ArrayList();
				_autosetSum = 0;
				_autosetDeadline = DateTime.UtcNow.AddMilliseconds(unit.AsyncCmdTimeout);
				DriverAutosetCmdInfo info = AutosetInfo;
				info.CurrAsyncCmd = AsyncCmdType.Autoset;
				info.CommandStatus = CommandStatusType.InProgress;
				info.AutosetStatus = AutosetStatusType.Ranging;
				info.NumAveragesCompleted = 0;
				info.PercentComplete = 0;
				int interval = unit.AsyncCmdTimeInterval;
				unit.asyncCmdTimerCallback = new TimerCallback(AutosetStep);
				unit.asyncCmdTimer = new Timer(unit.asyncCmdTimerCallback, null, interval, interval);
			}
		}

		/// <summary>An autoset that returns when it has ended.</summary>
		public override void AutoSet()
		{
			BeginAutoSet();
			while (Unit.isAsyncCmdInProgress) Thread.Sleep(10);
		}

		public override void CancelAutoSet()
		{
			Unit.shouldCancelAsyncCommand = true;
		}

		internal DriverAutosetCmdInfo AutosetInfo { get { return (DriverAutosetCmdInfo)Unit._asyncCmdInfo; } }

		/// <summary>One timer tick: a measurement, or the end (done, cancelled, timed out or failed).</summary>
		internal void AutosetStep(object state)
		{
			SR5500 unit = Unit;
			DriverAutosetCmdInfo info = AutosetInfo;
			lock (unit)
			{
				if (!unit.isAsyncCmdInProgress) return;
				try
				{
					if (unit.shouldCancelAsyncCommand) { EndAutoset(CommandStatusType.Aborted, "Autoset aborted"); return; }
					if (DateTime.UtcNow > _autosetDeadline) { EndAutoset(CommandStatusType.TimedOut, "Autoset timed out"); return; }
					double level = Measure("meas:inp?", _lastMeasInput);
					_lastMeasInput = level;
					if (info.AutosetStatus == AutosetStatusType.Ranging)
					{
						SetAutosetLevel(level);
						info.AutosetStatus = AutosetStatusType.Averaging;
					}
					else
					{
						_autosetSum += level;
						info.NumAveragesCompleted++;
					}
					info.PercentComplete = 100.0 * (info.NumAveragesCompleted + 1) / (AutosetAverages + 1);
					if (info.NumAveragesCompleted < AutosetAverages)
					{
						Report("Autoset " + info.AutosetStatus);
						return;
					}
					SetAutosetLevel(_autosetSum / AutosetAverages);
					ClearOverloadStatus();
					info.AutosetStatus = AutosetStatusType.Complete;
					EndAutoset(CommandStatusType.Complete, "Autoset complete: input level " + ((double)Param(RangeCheckType.SR5500_ChanInputLvl).CurrValue).ToString("0.00", CultureInfo.InvariantCulture) + " dBm");
				}
				catch (Exception e)
				{
					unit.autosetInstrCmdEx.Add(e);
					EndAutoset(CommandStatusType.Errored, "Autoset failed: " + e.Message);
				}
			}
		}

		/// <summary>The measured level as the input level, within what the range and the crest factor allow.</summary>
		internal void SetAutosetLevel(double level)
		{
			double max = MaxInputLevel((double)Param(RangeCheckType.SR5500_ChanCrestFactor).CurrValue);
			ChanInputLevel = Math.Round(Math.Min(Math.Max(level, -32.0), max), 2);
		}

		internal void EndAutoset(CommandStatusType status, string message)
		{
			SR5500 unit = Unit;
			unit.asyncCmdTimer.Dispose();
			AutosetInfo.CommandStatus = status;
			if (status == CommandStatusType.Complete) AutosetInfo.PercentComplete = 100;
			unit.isAsyncCmdInProgress = false;
			Report(message);
		}

		internal void Report(string message)
		{
			DriverAutosetCmdInfo info = AutosetInfo;
			DriverAutosetCmdInfo copy = new DriverAutosetCmdInfo();
			copy.CurrAsyncCmd = info.CurrAsyncCmd;
			copy.CommandStatus = info.CommandStatus;
			copy.AutosetStatus = info.AutosetStatus;
			copy.NumAveragesCompleted = info.NumAveragesCompleted;
			copy.PercentComplete = info.PercentComplete;
			Unit.Fire_OnAutosetProgressChange(this, new AutosetProgressEventArgs(message, info.PercentComplete, copy, Unit.autosetInstrCmdEx));
		}
	}

	public partial class SR5500
	{
		/// <summary>Cancels the autoset in progress; it ends at its next step.</summary>
		public override void CancelAsyncCmd()
		{
			shouldCancelAsyncCommand = true;
		}
	}
}
