namespace Infragistics.Win.UltraWinStatusBar
{
	using System;
	using System.Windows.Forms;

	/// <summary>
	/// The TimerManager class manages the global tick the all Timer
	/// objectst that UltraControls depend on.
	/// </summary>
	public class TimerManager
	{
		#region Fields		
	
		/// <summary>
		/// All of this state is static and shared by every subscriber in the process. A single
		/// timer serves all handlers.
		/// </summary>
		private static Timer				timer						= null;
		private static EventHandler			timer_HostHandlers			= null;
		private static EventHandler			timer_Jobs					= null;

		#endregion
		#region Event Management

		#region JobTick
			
		private static void timer_JobTick (object sender, EventArgs e)
		{
			// Handlers are invoked with a null sender and empty event arguments, so they cannot
			// tell which timer fired.
			if (timer_Jobs != null)
				timer_Jobs.Invoke(null, EventArgs.Empty);
		}

		#endregion
		#region JobEvent

		private static void AddJobEvent(EventHandler value)
		{
			// Subscribing and unsubscribing are serialized on the type, so the timer is created
			// and disposed only once per transition.
			lock (typeof (TimerManager))
			{
				if (timer_Jobs == null)
				{
					if (timer == null)
					{
						timer = Infragistics.Win.Utilities.CreateTimer();
						// The host delegate is created once and reused, so the same instance can
						// be removed from the timer's Tick event later.
						if (timer_HostHandlers == null)
							timer_HostHandlers = new EventHandler(timer_JobTick);

						timer.Tick += timer_HostHandlers;						
					}

					// The interval is 500 ms, which matches the half-second contract of
					// TimeElapsed.
					timer.Interval = 500;
					timer.Start();

					timer_Jobs = value;
				}
				else
					timer_Jobs += value;
			}
		}

		private static void RemoveJobEvent(EventHandler value)
		{
			lock (typeof (TimerManager))
			{
				if (timer_Jobs != null)
					timer_Jobs -= value;

				// When the last handler is removed, the timer is stopped, unhooked, disposed and
				// set to null. The next subscription creates a new timer.
				if (timer_Jobs == null && timer != null)
				{
					timer.Stop();
					timer.Tick -= timer_HostHandlers;	
					timer.Dispose();
					timer = null;
				}
			}
		}
		
		/// <summary>
		/// Called once every half second, this event is a public
		/// mechanism that allows event handlers to have some processing
		/// performed at this interval.
		/// </summary>
		public static event EventHandler TimeElapsed
		{
			add
			{
				AddJobEvent(value);
			}
			remove
			{
				RemoveJobEvent(value);
			}
		}

		#endregion

		#endregion
	}
}
