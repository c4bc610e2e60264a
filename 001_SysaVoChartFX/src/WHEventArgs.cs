/*
 * Passes a Graphics with a width and height to handlers and records whether one set Handled, which
 * starts false and is read back through bHandled.
 */
namespace SysaVo.ChartFX
{
	using System;
	using System.Drawing;

	public sealed class WHEventArgs : EventArgs
	{
		private Graphics _graphicsContext;
		private int _width, _height;
		internal bool bHandled;

		internal WHEventArgs( Graphics graphics, int width, int height )
		{
			_width = width;
			_height = height;
			_graphicsContext = graphics;
			bHandled = false;
		}

		public bool Handled
		{
			get { return bHandled; }
			set { bHandled = value; }
		}

		public int Width
		{
			get { return _width; }
		}

		public int Height
		{
			get { return _height; }
		}

		public Graphics Graphics
		{
			get { return _graphicsContext; }
		}
	}
}
