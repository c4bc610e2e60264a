using System;
using Infragistics.Win;
using Infragistics.Win.UltraWinListBar;

namespace Infragistics.Win.UltraWinListBar
{
	#region Enum Orientation
	/// <summary>
	/// Specifies how the group items will be placed within a group.
	/// </summary>
	public enum Orientation 
	{
		/// <summary>
		/// Align the group items vertically.
		/// </summary>
		Vertical = 0,
	
		/// <summary>
		/// Align the group items horizontally.
		/// </summary>
		Horizontal = 1,
	}
	#endregion Enum Orientation
}
