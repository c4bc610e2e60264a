using System;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Used to determine whether an event has already been fired or not.
	/// </summary>
	public class StatusBarEventManager : EventManagerBase
	{
		#region Methods
		private UltraStatusBar statusBar;

		/// <summary>
		/// Initializes a new instance of the <b>StatusBarEventManager</b> class.
		/// </summary>
		/// <param name="control">The controls whose EventManager this is.</param>
		public StatusBarEventManager ( UltraStatusBar control )
			: base( Enum.GetValues( typeof( StatusBarEventIds ) ).Length )
		{
			if ( control == null )
				throw new ArgumentNullException( StringResources.GetString( "LE_V2_Exception_0" ) );

			this.statusBar = control;
		}

        /// <summary>
        /// Gets the Control of the EventManager
        /// </summary>
        public UltraStatusBar StatusBar { get { return this.statusBar; } }

		/// <summary>
		/// Gets a flag indicating whether or not an event of the specified id is being
		/// processed. 
		/// </summary>
		/// <param name="eventid">The event to check on</param>
		public bool InProgress( StatusBarEventIds eventid )
		{
			return base.InProgress( ( Int32 )eventid );
		}

		/// <summary>
		/// Returns a flag indicating whether events of the specified id are enabled or not.
		/// </summary>
		/// <param name="eventid">The event to check on</param>
		public bool IsEnabled( StatusBarEventIds eventid )
		{
			return base.IsEnabled( ( Int32 )eventid );
		}

		/// <summary>
		/// Use this to turn on/off the specified event.
		/// </summary>
		/// <param name="eventid">The event to enable/disable.</param>
		/// <param name="enabled">A Boolean indicating whether the event is be enabled/disabled.</param>
		public void SetEnabled( StatusBarEventIds eventid, bool enabled )
		{
			base.SetEnabled( ( Int32 )eventid, enabled );
		}

		/// <summary>
		/// Returns a flag indicating whether events in the specified group are enabled or not.
		/// </summary>
		/// <param name="group">The group to check.</param>
		public bool IsEnabled( StatusBarEventGroups group )
		{
			// An unknown group reports false, and SetEnabled ignores it.
			switch ( group )
			{
				case StatusBarEventGroups.AllEvents:
					return this.AllEventsEnabled;
				case StatusBarEventGroups.BeforeEvents:
					return this.IsEnabled( this.BeforeEventIndexes );
				case StatusBarEventGroups.AfterEvents:
					return this.IsEnabled( this.AfterEventIndexes );
			}

			return false;
		}

		/// <summary>
		/// Use this to turn on/off a selection grouping.
		/// </summary>
		/// <param name="group">The group to change.</param>
		/// <param name="enabled"> A Boolean indicating whether the group is be enabled/disabled.</param>
		public void SetEnabled( StatusBarEventGroups group, bool enabled )
		{
			switch ( group )
			{
				case StatusBarEventGroups.AllEvents:
					this.AllEventsEnabled = enabled;
					break;
				case StatusBarEventGroups.BeforeEvents:
					this.SetEnabled( this.BeforeEventIndexes, enabled );
					break;
				case StatusBarEventGroups.AfterEvents:
					this.SetEnabled( this.AfterEventIndexes, enabled );
					break;
			}
		}
		#endregion //Methods
		
		#region Event Groupings
		/// <summary>
		/// Static, so every manager shares these arrays; each is built on first use.
		/// </summary>
		private static int[] beforeEventIndexes = null;
		private static int[] afterEventIndexes = null;

		/// <summary>
		/// Returns a collection of the ids to the ultra events that are grouped as 'after'.
		/// </summary>
		protected int[] AfterEventIndexes
		{
			get
			{
				// These are raw StatusBarEventIds values. Renumbering that enum silently changes
				// which events each group covers.
				if ( StatusBarEventManager.afterEventIndexes == null )
					StatusBarEventManager.afterEventIndexes = new int[] { 3, 5, 8 };

				return StatusBarEventManager.afterEventIndexes;
			}
		}

		/// <summary>
		/// Returns a collection of the ids to the ultra events that are grouped as 'before'.
		/// </summary>
		protected int[] BeforeEventIndexes
		{
			get
			{
				if ( StatusBarEventManager.beforeEventIndexes == null )
					StatusBarEventManager.beforeEventIndexes = new int[] { 2, 4, 9, 10 };

				return StatusBarEventManager.beforeEventIndexes;
			}
		}


		#endregion // Event Groupings
		#region Helpers

		/// <summary>
		/// Increments the counter for the specified event id (if it is already being processed).
		/// </summary>
		/// <param name="id">The StatusBarEventId corresponding to the event we are processing  now.</param>
		internal void BeginEvent( StatusBarEventIds id )
		{
			// Each call needs a matching EndEvent, or InProgress keeps reporting the id as
			// busy.
			base.IncrementInProgress( ( System.Int32 )id );
		}

		/// <summary>
		/// Decrements the counter for the specified event id (if it is being processed).
		/// </summary>
		/// <param name="id">The StatusBarEventId corresponding to the event we have just processed.</param>
		internal void EndEvent( StatusBarEventIds id )
		{
			base.DecrementInProgress( ( System.Int32 )id );
		}


		#endregion //Helpers
		/// <summary>
		/// Checks only the per-id enabled flag, not InProgress.
		/// </summary>
		public bool CanFireEvent( Infragistics.Win.UltraWinStatusBar.StatusBarEventIds eventid )
		{
			return IsEnabled( eventid );
		}
	}
}
