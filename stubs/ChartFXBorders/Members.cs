// Stand-in for the missing part of SysaVo.ChartFX.Borders: members of its helper classes.
using System;
using System.Drawing;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Borders
{
	partial class BorderPiece
	{
		internal PieceFlags bq;
		internal int bm;
		internal int bo;
		internal int bn;
		internal int bp;
	}

	partial class AdornmentState
	{
		internal StateFlags fy;
		internal Color fz;
		internal AdornmentPart fu;
		internal AdornmentPart fv;
		internal AdornmentPart fw;
		internal AdornmentPart fx;
		internal AdornmentPart fq;
		internal AdornmentPart fr;
		internal AdornmentPart fs;
		internal int ge;
		internal AdornmentPart ft;
		internal int fp;
		internal int fo;
		internal int gf;
		internal int gc;
		internal int gd;
		internal Color ga;
		internal bool gb;
	}
}

