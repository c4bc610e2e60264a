using System;
namespace Infragistics.Win.UltraWinListBar
{
	#region GroupEvents
	/// <summary>
	/// Delegate for group events.
	/// </summary>
	/// <param name="sender">object that fired the event</param>
	/// <param name="e">Event arguments</param>
	/// <see cref="GroupEventHandler"/>
	public delegate void GroupEventHandler ( object sender, GroupEventArgs e);
	#endregion GroupEvents

	#region ItemEvents
	/// <summary>
	/// Delegate for item events
	/// </summary>
	/// <param name="sender">Object that fired the event</param>
	/// <param name="e">Event arguments</param>
	/// <see cref="ItemEventHandler"/>
	public delegate void ItemEventHandler (object sender, ItemEventArgs e);
	#endregion ItemEvents

	#region BeforeContextMenu
	/// <summary>
	/// Delegate for the BeforeDefaultContextMenuClick Event
	/// </summary>
	public delegate void BeforeDefaultContextMenuClickEventHandler(object sender, BeforeDefaultContextMenuClickArgs e);
	#endregion BeforeContextMenu

	#region AfterContextMenu
	/// <summary>
	/// Delegate for the AfterDefaultContextMenuClick Event
	/// </summary>
	public delegate void AfterDefaultContextMenuClickEventHandler(object sender, AfterDefaultContextMenuClickArgs e);
	#endregion AfterContextMenu
}
