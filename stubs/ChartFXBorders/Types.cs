// Stand-in for the missing part of SysaVo.ChartFX.Borders: the helper classes its borders use.
using System;
using System.Drawing;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Borders
{
	internal partial class AdornmentState
	{
	}

	internal partial class BorderPiece
	{
	}

	internal static partial class BorderUtils
	{
	}

	internal sealed partial class StockResourceExtractor
	{
	}
}
