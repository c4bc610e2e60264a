using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// The main element of an <see cref="UltraCheckEditor"/>.
	/// </summary>
	public class UltraCheckControlUIElement : ControlUIElementBase
	{
		public UltraCheckControlUIElement( UltraCheckEditor control ) : base( control, control )
		{
		}
	}
}
