/*
 * Names four sides plus layout values, with Both being Grace plus Regular (4 + 8).
 */
namespace SysaVo.ChartFX.Base
{
	internal enum Placement
	{
		Top = 0,
		Bottom = 1,
		Left = 2,
		Right = 3,
		/// <summary>
		/// None shares 0 with Top, so the two compare equal.
		/// </summary>
		None = 0,
		Grace = 4,
		Regular = 8,
		Both = 12
	}
}
