/*
 * Carries the axis an axis event refers to, fixed at construction.
 */
namespace SysaVo.ChartFX
{
	using System;

	public sealed class AxisEventArgs : EventArgs
	{
		private Axis _axis;

		internal AxisEventArgs( Axis axis )
		{
			_axis = axis;
		}

		public Axis Axis
		{
			get { return _axis; }
		}
	}
}
