using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Resizes the form under the size grip: from the mouse press, the form's size follows the
	/// mouse until the button is released.
	/// </summary>
	internal static class SizeGripResize
	{
		/// <summary>
		/// Starts resizing the form of the control from its bottom-right corner. Returns 0 when
		/// the resize started.
		/// </summary>
		internal static int StartResize( Control control )
		{
			Form form = control == null ? null : control.FindForm();
			if ( form == null )
				return 1;

			Point start = Control.MousePosition;
			Size startSize = form.Size;
			MouseEventHandler move = null;
			MouseEventHandler up = null;
			move = delegate( object sender, MouseEventArgs e )
			{
				Point now = Control.MousePosition;
				form.Size = new Size( Math.Max( form.MinimumSize.Width, startSize.Width + now.X - start.X ),
					Math.Max( form.MinimumSize.Height, startSize.Height + now.Y - start.Y ) );
			};
			up = delegate( object sender, MouseEventArgs e )
			{
				control.MouseMove -= move;
				control.MouseUp -= up;
				control.Capture = false;
			};
			control.MouseMove += move;
			control.MouseUp += up;
			control.Capture = true;
			return 0;
		}
	}
}
