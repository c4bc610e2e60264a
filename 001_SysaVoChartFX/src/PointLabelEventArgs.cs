/*
 * Passes a point label with its series, point and axis to handlers. Assigning Label sets
 * isLabelChanged even for an unchanged string, and Handled starts false; the raising code reads
 * both back.
 */
namespace SysaVo.ChartFX
{
	using System;

	public sealed class PointLabelEventArgs : EventArgs
	{
		private int _series, _point;
		private Axis _axis;
		internal string labelText;
		internal bool isHandled;
		internal bool isLabelChanged;

		internal PointLabelEventArgs( string label, int series, int point, Axis axis )
		{
			labelText = label;
			_series = series;
			_point = point;
			isLabelChanged = false;
			isHandled = false;
			_axis = axis;
		}

		public string Label
		{
			get { return labelText; }
			set { labelText = value; isLabelChanged = true; }
		}

		public int Series
		{
			get { return _series; }
		}

		public int Point
		{
			get { return _point; }
		}

		public bool Handled
		{
			get { return isHandled; }
			set { isHandled = value; }
		}

		public Axis Axis
		{
			get { return _axis; }
		}
	}
}
