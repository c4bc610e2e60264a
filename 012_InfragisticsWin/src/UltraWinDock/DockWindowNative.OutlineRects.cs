using System.Drawing;

namespace Infragistics.Win.UltraWinDock
{
	internal partial class DockWindowNative
	{
		/// <summary>
		/// The four bands of the outline of the rectangle, each as thick as the border: top,
		/// bottom, left and right.
		/// </summary>
		private static Rectangle[] ComputeResizableOutlineRects( Rectangle rect, int borderThickness, Location edge )
		{
			return new Rectangle[]
			{
				new Rectangle( rect.Left, rect.Top, rect.Width, borderThickness ),
				new Rectangle( rect.Left, rect.Bottom - borderThickness, rect.Width, borderThickness ),
				new Rectangle( rect.Left, rect.Top + borderThickness, borderThickness, rect.Height - 2 * borderThickness ),
				new Rectangle( rect.Right - borderThickness, rect.Top + borderThickness, borderThickness, rect.Height - 2 * borderThickness )
			};
		}
	}
}
