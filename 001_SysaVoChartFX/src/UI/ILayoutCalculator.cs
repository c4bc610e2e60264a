/*
 * Declares a calculator that builds an array of chart tab pages from property dialogs.
 */
namespace SysaVo.ChartFX.UI
{
	using SysaVo.ChartFX.Base;


	internal interface ILayoutCalculator
	{
		ChartTabPage[] CalculateLayouts(PropertyDialogs src, aj dst);
	}
}
