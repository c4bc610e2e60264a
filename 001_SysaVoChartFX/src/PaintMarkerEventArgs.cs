/*
 * Hands the Graphics, series index, point index and position for one marker paint event to
 * handlers. Handled starts false and is read back by the raiser through isHandled.
 */
namespace SysaVo.ChartFX
{
	using System;
	using System.Drawing;

	public sealed class PaintMarkerEventArgs : EventArgs
	{
		private Graphics _graphicsContext;
		private int _series, _point;
		private Point _position;
		internal bool isHandled;

		internal PaintMarkerEventArgs( Graphics graphics, int series, int point, Point position )
		{
			_graphicsContext = graphics;
			_series = series;
			_point = point;
			_position = position;
			isHandled = false;
		}

		public int Series
		{
			get { return _series; }
		}

		public int Point
		{
			get { return _point; }
		}

		public Graphics Graphics
		{
			get { return _graphicsContext; }
		}

		public Point Position
		{
			get { return _position; }
		}

		public bool Handled
		{
			get { return isHandled; }
			set { isHandled = value; }
		}
	}
}
