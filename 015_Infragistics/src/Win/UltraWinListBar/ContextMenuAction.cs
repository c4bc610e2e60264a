namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// Defines the different ContextMenuActions for the UltraListBar.
	/// </summary>
	public enum ContextMenuAction
	{
		/// <summary>
		/// Indicates that the Context Menu was used to request that a group be removed.
		/// </summary>
		RemoveGroup,
		
		/// <summary>
		/// Indicates that the Context Menu was used to request that a group be added.
		/// </summary>
		AddGroup,
		
		/// <summary>
		/// Indicates that the Context Menu was used to request that an item be removed.
		/// </summary>
		RemoveItem,
		
		/// <summary>
		/// Indicates that the Context Menu was used to request that an item be added.
		/// </summary>
		AddItem
	}
}
