/*
 * Event data that adds no fields or values to EventArgs.
 */
namespace SysaVo.ChartFX
{
	using System;

	public sealed class ChangedByUserEventArgs : EventArgs
	{
		public ChangedByUserEventArgs()
		{
		}
	}
}
