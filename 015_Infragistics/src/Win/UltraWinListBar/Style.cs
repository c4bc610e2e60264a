using System;
using System.Drawing;
using Infragistics.Win;
using Infragistics.Win.UltraWinListBar;

namespace Infragistics.Win.UltraWinListBar
{
	#region Enum Style
	/// <summary>
	/// Style enumeration to be used to determine the style of an UltraListBarGroup or UltraListBarItem.
	/// </summary>
	public enum Style 
	{
		/// <summary>
		/// Large Icon style for the UltraListBarGroup or UltraListBarItem.
		/// </summary>
		LargeIcons = 0,
	
		/// <summary>
		/// Small Icon style for the UltraListBarGroup or UltraListBarItem.
		/// </summary>
		SmallIcons = 1,
	};
	#endregion Enum Style
}
