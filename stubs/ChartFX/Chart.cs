// Stand-in for the missing Chart control of SysaVo.ChartFX: holds the chart's data and settings
// through 001's own classes and paints its series with plain GDI+.
using System;
using System.Drawing;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;
using SysaVo.ChartFX.Extensions;

namespace SysaVo.ChartFX
{
	public partial class Chart : Control
	{
	}
}
