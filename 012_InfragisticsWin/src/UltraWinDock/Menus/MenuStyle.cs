using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing.Design;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinDock;

namespace Infragistics.Win.UltraWinDock.Menus
{
	#region MenuStyle

	/// <summary>
	/// Defines the style used to render menus.
	/// </summary>
	public enum MenuStyle
	{
		/// <summary>
		/// No values are given, so StandardMenu is 0, Custom 1, Office2000 2 and OfficeXP 3.
		/// StandardMenu is also the default.
		/// </summary>
		StandardMenu,
		Custom,
		/// <summary>
		/// Uses the office 2000 style settings
		/// </summary>
		Office2000,
		/// <summary>
		/// Uses the office xp style settings
		/// </summary>
		OfficeXP
    }

	#endregion //MenuStyle
}
