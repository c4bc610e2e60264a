/*
 * Passes an axis label to event handlers. Assigning Label sets isLabelChanged, even for the same
 * string, so the raising code can tell whether a handler replaced the text.
 */
namespace SysaVo.ChartFX
{
	using System;

	public sealed class AxisLabelEventArgs : EventArgs
	{
		private Axis _axis;
		internal string labelText;
		internal bool isLabelChanged;

		internal AxisLabelEventArgs( Axis axis, string label )
		{
			_axis = axis;
			labelText = label;
			isLabelChanged = false;
		}

		public string Label
		{
			get { return labelText; }
			set { labelText = value; isLabelChanged = true; }
		}

		public Axis Axis
		{
			get { return _axis; }
		}
	}
}
