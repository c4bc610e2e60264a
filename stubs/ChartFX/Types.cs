// Stand-in for the missing core of SysaVo.ChartFX: the classes that 001/002 use.
using System;
using System.Drawing;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;
using SysaVo.ChartFX.Extensions;

namespace SysaVo.ChartFX.Base
{
	public partial class AttributesBase
	{
	}

	public partial struct PaintInfo
	{
	}

	public abstract partial class PaintMarkBase
	{
		public abstract void GetPointPos();
		public abstract void InitPercentageLabel(out SysaVo.ChartFX.Base.PercLabelInfo percLabel);
		public abstract string GetPercentageLabel(SysaVo.ChartFX.Base.PercLabelInfo percLabel, double dRel);
		public abstract void SelectSeries(int nSeries);
		public abstract bool SelectPoint(int nSeries, int nPoint);
		public abstract void SelectObjects();
		public abstract Color GetBorderColor(BorderEffect borderEffect, Color clr);
		public abstract void Restore();
		public abstract Pen CreateBorderPen(Color clr, BorderEffect borderEffect, out bool bDisposePen);
		public abstract SysaVo.ChartFX.Base.IAxisBase MultiAxis(SysaVo.ChartFX.Base.PaintMarkBase pms, int i);
		public abstract Color BackColor { get; }
		public abstract Color AreaColor { get; }
		public abstract bool DetectCheck();
		public abstract void ResetDetect();
		public abstract void DrawMarker(int x, int y, int z);
		public abstract void DrawMarker(int x, int y, int z, int nRadius);
		public abstract void DrawMarkerAsLegend(int xMarker, int yMarker, int nMarkerSize, int nMarkerHeight, bool bLine);
		public abstract bool BeginPaint(bool bAxis);
		public abstract Pen CreatePen(ref SysaVo.ChartFX.Base.LineInfo line, SysaVo.ChartFX.Base.ElementColor elem);
		public abstract int GetReqSeries(int nSeries);
		public abstract int XScrToPrn(int n);
		public abstract void EndPaint();
		public abstract void BeginLoop();
		public abstract void EndLoop(int nChangeSeries, int nChangePoint);
		public abstract void ShowPointLabel(ref System.Drawing.Point p2D, bool bDelayedLabel);
		public abstract int GetMarkerPos(int dataIndex, int series, int point, out double dataValue);
	}

	public partial class PercLabelInfo
	{
	}

}

namespace SysaVo.ChartFX
{
	public partial class ChartColors
	{
	}

	public partial class GalleryInfo
	{
	}

	public partial class MarginElement
	{
	}

	public partial class ChartStyleInfo
	{
	}

	public partial class AttributeStore
	{
	}

	public partial class ScrollBarInfo
	{
	}

	public partial class ChartLayer
	{
	}

	public partial class ChartCanvas
	{
	}

	public partial class BarBestSize
	{
	}

	public partial class BarLayoutEventArgs
	{
	}

	public partial class BarState
	{
	}

	public partial class ChartSeriesSet : AttributesBase
	{
	}

	public partial class Command
	{
	}

	public partial class CommandBar
	{
	}

	public delegate void CommandEventHandler(object sender, CommandsEventArgs e);

	public partial class CommandUiProvider
	{
	}

	public partial class CommandsEventArgs
	{
	}

	public partial class DefaultBorderCore
	{
	}

	public abstract partial class DisplayBaseCollection
	{
		protected abstract IRequiresDisplayInfo NewItem();
	}

	public partial class DrawItemCmdEventArgs
	{
	}

	public delegate void DrawItemCmdEventHandler(object sender, DrawItemCmdEventArgs e);

	public partial struct IntPoint
	{
	}

	public partial class LabelList
	{
	}

	public abstract partial class LegendBoxBase
	{
		protected abstract void DrawMarker(PaintMarkBase pms, int x, int y, int height);
		protected abstract void InitLabelList();
		protected abstract int GetNumItems(out int visibleItems);
		protected abstract bool Scrolls { get; }
		protected abstract int ScrollPos { get; }
		protected abstract string LabelMask { get; }
		protected abstract bool DrawMarkers { get; }
		protected abstract PaintMarkBase BeginPaint(IGraphicsEx gx);
		protected abstract void EndPaint(PaintMarkBase pms);
		protected abstract bool IsInverted(PaintMarkBase pms);
		protected abstract bool SkipLabel(PaintMarkBase pms, int item, string text);
		protected abstract void SelectItem(PaintMarkBase pms, int item);
		protected virtual void Dispose(bool disposing) { }
		public virtual void SizeToFit() { }
	}

	public partial class MeasureItemCmdEventArgs
	{
	}

	public delegate void MeasureItemCmdEventHandler(object sender, MeasureItemCmdEventArgs e);

	public partial struct Point3D
	{
	}

	public partial class Projection3DFactory
	{
	}

	public abstract partial class ScaleInfoBase
	{
		public abstract string GetInfoString(PaintMarkBase pms, string mask, HitType hitType, int hitSeries, int hitPoint, GetInfoStringFlag flags, object tag);
		public abstract Color GetSeriesColor(int series);
		public abstract Color GetElementColor(ElementColor elem, Color color);
		public abstract string GetPostBackURL(string sArgs);
	}

	public partial class TextProvider
	{
	}

	public partial class ToolBar
	{
	}

	public partial class ZoomOverlay
	{
	}
}

namespace SysaVo.ChartFX.Design
{
	public partial class EldevexDescriptionAttribute : Attribute
	{
		public EldevexDescriptionAttribute(string s) { }
	}
}

namespace SysaVo.ChartFX.UI
{
	public partial class PropertyDialogs
	{
	}

	internal partial class ag : ChartTabPage
	{
	}

	internal partial class ah : ChartTabPage
	{
	}

	internal partial class ar : ChartTabPage
	{
	}
}

