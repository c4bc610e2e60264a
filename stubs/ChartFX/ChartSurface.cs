// Stand-in for the missing part of SysaVo.ChartFX's ChartSurface (partial class in 001).
using System;
using System.Drawing;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	internal sealed partial class ChartSurface
	{
		UITrackDirection IUIObjectTrack.BeginMouseTrack(int x, int y)
		{
			trackRect = new RECT(x, y, x, y);
			isTracking = true;
			return UITrackDirection.Both;
		}
	}
}
