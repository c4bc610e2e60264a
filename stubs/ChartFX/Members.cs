// Stand-in for the missing core of SysaVo.ChartFX: members of the missing types that 001/002 use.
using System;
using System.Collections;
using System.Text;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Resources;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;
using SysaVo.ChartFX.Extensions;

namespace SysaVo.ChartFX
{
	partial class CommandsEventArgs
	{
		internal bool bContinue;
		internal int nID;
		internal int nID2;
		internal object objExtra;
		internal CommandEventNotify nNotify;
	}

	partial class Chart
	{
		internal ICommandBar Commands;
		internal bool IsSimpleGallery;
		internal ColorPalette Palette;
		internal object GetUIObject(string p0, object p1) { return default(object); }
		internal IWin32Window DialogOwner;
		internal AllowChart rk;
		internal LegendBox tg;
		internal bool akt;
		internal ChartSurface ta;
		internal string rw;
		internal AllowEdit rl;
		internal Line rv;
		internal ElementFlags rz;
		internal ExtensionManager sz;
		internal object DataSource;
		internal ChartTypeEx rj;
		internal Stacked Stacked;
		internal int ru;
		internal bool rm;
		internal ToolBar tm;
		internal LegendBox th;
		internal ToolBar tn;
		internal UserLegendBox ti;
		internal LabelList te;
		internal DataEditor tj;
		internal ChartColors rt;
		internal PersonalizedFlags sb;
		internal string PersonalizedName;
		internal ChartCommandController tb;
		internal CommandBar tl;
		internal GalleryInfo galleryInfo;
		internal object IntelliSense;
		internal MarginElement frame3D;
		internal int zLen;
		internal MarginElement legend;
		internal ChartStyleInfo styleChart;
		internal RECT uiMargins;
		internal string[] _aSeriesText;
		internal AttributeStore styleTags;
		internal AttributeStore styleSeries;
		internal ChartStyleInfo styleGeneric;
		internal ScrollBarInfo axisScrollBar;
		internal IBarClient axisControl;
		internal bool CrossHairs;
		internal IFrame tk;
		internal void DR(object p0, object p1, ref object p2) { }
		internal ChartLayer sw;
		internal ChartLayer sx;
		internal ChartLayer sy;
		internal HitType EG() { return default(HitType); }
		internal ChartLayer rp;
		internal void EE() { }
		internal void DZ(object p0, object p1, ref object p2) { }
		internal void E0(object p0, object p1) { }
		internal LabelList tf;
		internal string sc;
		internal void E9(object p0, object p1) { }
		internal bool AllowDrag;
		internal bool DataEditor;
		internal AttributeStore su;
		internal AttributeStore sv;
		internal TitleCollection m_rgTitles;
		internal ChartTypeEx m_nChartType;
		internal ChartStyle m_nStyle;
		internal ChartCanvas m_rgCanvas;
		internal AttributesBase list;
		internal string pointLabelFormat;
		internal AttributeStore seriesOverrides;
		internal AttributeStore pointOverrides;
		internal int pointLabelOffsetY;
		internal int pointLabelOffsetX;
		internal Font markerFont;
		internal int depthPixels;
		internal ColorPalette palette;
		internal I3DX view3D;
		internal int depthPercent;
		internal ChartTypeEx typeEx;
		internal Control PlotArea;
		internal ElementFlags ControlState;
		internal ColorPalette StockColors;
		internal ElementFlags m_nFlags;
		internal ColorPalette m_SeriesColors;
		internal Color BorderColor;
		internal Color PointLabelColor;
		internal ElementFlags m_dirty;
	}

	partial interface ICommandBar
	{
		Command GetCommandFromPos(int p0);
		int GetCommandPosFromID(object p0);
		void OnCommandChange(object p0, int p1, int p2, int p3, int p4);
		void ShowCommandMenu(object p0, object p1, object p2, object p3, object p4, object p5, object p6);
		void Init(object p0, int p1, int p2, int p3, int p4);
		bool IgnoreDirty { get; set; }
		int GetNextReservedID();
		void UpdateMargin(object p0);
	}

	partial class ScaleInfoBase
	{
		internal bool m_bUseXData;
		internal ScaleFlag m_dwFlags;
		internal bool m_bHorizontal;
		internal ChartType m_dwTypeProp;
		internal bool m_bPrint;
		internal int m_nLogX;
		internal void ShowHorzLimit(object p0, object p1, object p2, object p3, bool p4) { }
		internal int m_x3DSig;
		internal int m_zWall;
		internal bool m_bFloor;
		internal void ShowVertLimit(object p0, object p1, object p2, object p3, bool p4) { }
		internal RECT m_rcChart;
		internal int m_zDesp;
		internal int m_xyMin;
		internal int m_iSig;
		internal int m_xyXMin;
		internal int m_iXsig;
		internal int m_nNumMark;
		internal RECT m_rcControl;
		internal bool m_bNeedResize;
		internal int m_nValidated;
		internal int m_zIncre;
		internal int m_xyIncre;
		internal int m_nLogY;
		internal int m_nDepth;
		internal int m_nScrollPos;
		internal int m_nSideBySide;
		internal int m_xyDist;
		internal int m_nFirstSer;
		internal int m_zMax;
		internal int m_zDist;
		internal int m_nLastSer;
		internal int m_nRemainder;
		internal int m_nFirstVal;
		internal int m_nLastVal;
		internal int m_wPaint;
		internal void CalcChartMargin(object p0, ref object p1, object p2) { }
		internal int m_nVisibleSeries;
		internal int m_xWall;
		internal Chart afc;
		internal bool m_bMultiStacked;
		internal int m_xyXMax;
		internal int m_xyMax;
		internal int m_zSig;
	}

	partial interface IPersistBase
	{
		int FileMask { get; set; }
		Object Serialize(string p0, object p1, string p2, object p3);
		ObjFlags Flags { get; set; }
		object SerializeAsFont(string p0, object p1, object p2);
		FileFormat FileVersion { get; set; }
		System.Globalization.CultureInfo Culture { get; set; }
		bool CanSerialize(object p0);
	}

	partial class Line
	{
		internal MultiFlag Color(object p0, object p1) { return default(MultiFlag); }
		internal object ColorSlot;
		internal LineInfo LineSettings;
		internal static void ds(object p0, object p1, object p2, object p3, object p4, bool p5) { }
		internal void CreatePen(object p0) { }
		internal short Width;
	}

	partial class LabelList
	{
		internal void Clear() { }
		internal object ads;
		internal int Count;
		internal static LabelList HY() { return default(LabelList); }
		internal object GetTextExtent(object p0, object p1, bool p2, out object p3) { p3 = default(object); return default(object); }
		internal sbyte akz;
	}

	partial struct Point3D
	{
		internal int x;
		internal Outside y;
		internal int z;
	}

	partial class DrawText
	{
		internal void DrawString(object p0, object p1, object p2, object p3) { }
		internal void Dispose() { }
		internal static object FromDT(object p0) { return default(object); }
		internal MultiFlag Color;
	}

	partial class AxisBase
	{
		internal void CR(object p0, object p1, object p2, object p3, out object p4) { p4 = default(object); }
		internal LabelList CJ(object p0, object p1, out object p2, out object p3) { p2 = default(object); p3 = default(object); return default(LabelList); }
		internal bool AutoScale;
		internal object Label;
		internal object KeyLabel;
	}

	partial interface IDataArrayEx
	{
		object DataObj { get; set; }
		void ClearData();
		bool HasData { get; set; }
		void ReOrder(object p0, object p1, object p2);
	}

	partial interface IGalleryDesign
	{
		void GetRandomData(object p0, object p1);
		double SetRange(object p0, object p1);
	}

	partial class ChartDataObj
	{
		internal object arrayRef;
	}

	partial class ChartSeriesSet
	{
		internal IGalleryTypeEx m_pGalleryTypeEx;
		internal int m_nGalleryIndex;
		internal IGalleryType m_pGalleryType;
		internal AttributeCode m_pChart;
		internal Font m_fontLabel;
		internal Image m_image;
		internal void ForeColor(object p0, object p1) { }
		internal BorderEffect m_nBorderEffect;
		internal string m_sURL;
		internal short m_nSeparateSlice;
		internal MultiFlag m_nDirtyTypes;
		internal static MultiFlag GetDirtyFlag(object p0) { return default(MultiFlag); }
		internal ChartType m_dwTypeMask;
		internal short m_nCylSides;
		internal void IsType(object p0) { }
		internal AttributeCode m_Border;
		internal MarkerShape m_nMarkerShape;
		internal Scheme m_nScheme;
		internal short m_nMarkerSize;
		internal short m_nVolume;
		internal DT m_wLabelAlign;
		internal short m_nLabelAngle;
		internal void GetReqSeries() { }
		internal void GetGalleryTypeFromGallery(object p0, out object p1, out object p2) { p1 = default(object); p2 = default(object); }
		internal int m_nGallery;
		internal void OnSeriesGalleryChanged(object p0, object p1, object p2, bool p3, bool p4) { }
		internal Chart ChartReference;
		internal IAxisBase m_axis;
		internal bool m_nStacked;
		internal short m_nMarkerStep;
		internal SmoothFlags m_nSmoothFlags;
		internal GalleryProp m_dwTypeProp;
		internal short m_nPattern;
		internal void SetTypeFlag(object p0, object p1) { }
		internal Color m_clrLabel;
		internal bool m_bPostback;
		internal Color m_clrFore;
		internal Color m_clrBack;
		internal bool HN() { return default(bool); }
	}

	partial class Command
	{
		internal bool Checked;
		internal bool Enabled;
		internal object[] SubCommandID;
		internal void InsertSubCommands(object p0, int p1) { }
		internal MultiFlag Picture;
		internal object Text;
	}

	partial class CommandBar
	{
		internal event CommandEventHandler CommandEvent;
		internal event DrawItemCmdEventHandler DrawItem;
		internal event MeasureItemCmdEventHandler MeasureItem;
		internal static CommandUiProvider CmdUI;
		internal int AddPicture(object p0) { return default(int); }
		internal Command AddCommand(object p0) { return default(Command); }
	}

	partial class ChartCommandController
	{
		internal object iq;
		internal bool im(object p0) { return default(bool); }
		internal bool io(object p0, object p1, object p2) { return default(bool); }
	}

	partial class DrawItemCmdEventArgs
	{
		internal System.Drawing.Rectangle Bounds;
		internal CommandState SubIndex;
		internal CommandState State;
		internal int Param;
		internal IGraphicsEx Graphics;
		internal object Index;
	}

	partial class MeasureItemCmdEventArgs
	{
		internal object Index;
		internal int ItemWidth;
		internal int ItemHeight;
	}

	partial class DrawHelpers
	{
		internal static void SplitChartRectangles(ref object p0, ref object p1, object p2) { }
		internal static void SubtractRects(ref object p0, ref object p1, object p2) { }
	}

	partial class ZoomOverlay
	{
		internal void GR(object p0) { }
		internal void Dispose() { }
	}

	partial interface IFrame
	{
		bool FullBorder { get; set; }
		IAdornment Adornment { get; set; }
		void RecalcLayout(object p0, object p1);
		int IgnoreLayout { get; set; }
		object GetAdornmentInfo(ref object p0);
		object Ambient { get; set; }
		PaintBar fs(object p0, ref object p1, object p2);
		void Add(object p0, object p1, object p2);
		void PostAdd(object p0);
	}

	partial class ChartSurface
	{
		internal object HitTestButtons(object p0, object p1, object p2, object p3, ref object p4, ref object p5) { return default(object); }
	}

	partial class BarState
	{
		internal Docked Docked;
		internal bool AutoSize;
		internal AllowEdit BarBounds;
		internal void SerializeBarMembersOnly(object p0, object p1, ref object p2) { }
		internal TitleCollection TitleCollection;
		internal ObjFlags Flags;
		internal PaintLayers InternalFlags;
		internal void Init() { }
		internal ToolBorder ToolBorderStyle;
		internal void OnPaintTest(object p0) { }
		internal void OnPaint(object p0, ref object p1, object p2) { }
		internal bool ApplyCompactSettings(object p0, object p1, object p2) { return default(bool); }
		internal Size GetTotalMargins() { return default(Size); }
		internal object Width;
		internal object Height;
		internal BarFlags GapAtom;
		internal System.Drawing.Size CaptionGap;
		internal System.Drawing.Rectangle BarRect;
		internal void SetDocked(object p0) { }
		internal bool DrawingArea;
		internal bool Compact;
		internal ToolBorder ToolBorder;
		internal IAdornment BorderObject;
		internal int ID;
		internal void AdjustForExternalMargin(ref object p0, bool p1) { }
		internal object BarSize;
		internal object Display;
		internal bool OnUpdateMargin(object p0, object p1) { return default(bool); }
	}

	partial class BarLayoutEventArgs
	{
		internal object m_rectLastBar;
		internal BoundFlags m_flags;
		internal object m_rectLastBarClient;
	}

	partial interface IBarClient
	{
		bool AutoSize { get; set; }
		Docked Docked { get; set; }
	}

	partial interface IBarImpl
	{
		IAdornment BorderObject { get; set; }
		bool Compact { get; set; }
		ToolBorder ToolBorder { get; set; }
		Docked Docked { get; set; }
	}

	partial interface IBar
	{
		BarFlags Flags { get; set; }
		int ID { get; set; }
	}

	partial class BarBestSize
	{
		internal int nDockPos;
		internal object rTotal;
		internal object sizeAvail;
		internal IGraphicsEx gx;
		internal bool bPrint;
		internal object size;
	}

	partial interface IData
	{
		int Points { get; set; }
		double NoHiddenValue(int nIndex);
		int GetDataIndex(int nSeries, int nValue);
		IDataArrayEx IniValues { get; set; }
		IDataArrayEx Values { get; set; }
	}

	partial class ToolBar
	{
		internal bool ShowImages;
		internal ICommandBar Commands;
	}

	partial interface IToolBar
	{
		void Init(object p0);
	}

	partial class LegendBoxBase
	{
		internal int VU;
		internal IDisplayInfo W4;
		internal LabelList W1;
		internal LabelList W2;
		internal LegendBoxFlag VV;
		internal void kc(object p0, object p1) { }
		internal PersistFlags Flags;
		internal int VO;
		internal void Invalidate() { }
	}

	partial struct IntPoint
	{
		internal int X;
		internal int Y;
	}

	partial class Projection3DFactory
	{
		internal static I3DX CreateFlat() { return default(I3DX); }
	}

	partial interface I3DX
	{
		Point Proyect(ref object p0);
		void SelectColor(object p0, object p1, object p2, object p3);
		void DrawLine(object p0, object p1, object p2, object p3, object p4, object p5, object p6, object p7);
		bool IsVisible(int p0, int p1, int p2, out object p3);
		void EndPaint(object p0);
		void Cube(object p0, object p1, object p2, object p3, object p4, object p5, object p6, int p7, object p8);
		object Cylinder(object p0, object p1, object p2);
		void Sphere(object p0, object p1, object p2, object p3, object p4);
		void MoveTo3D(object p0, object p1, object p2, object p3);
		void LineTo3D(object p0, object p1, object p2, object p3, object p4);
		bool Show3DView { get; set; }
		int AngleX { get; set; }
		int AngleY { get; set; }
		void SelectMarker(object p0, object p1, object p2);
		object PieSlice(object p0, ref object p1, object p2, object p3, object p4, object p5, object p6, object p7);
		I3DX Clone();
		bool Show3D { get; set; }
		int Perspective { get; set; }
		void SelectView(ref object p0, ref object p1, int p2, object p3);
		Shadow Shadow { get; set; }
		void Resize(ref object p0, object p1, object p2, int p3);
		void EraseBkgnd(object p0, object p1);
		void Plane(object p0, object p1, int p2, object p3, object p4);
	}

	partial class DefaultBorderCore
	{
		internal static object DrawEdge(object p0, ref object p1, object p2, object p3) { return default(object); }
	}

	partial class DisplayBaseCollection
	{
		internal object[] List;
		internal object FillTo(object p0) { return default(object); }
		internal object AddItems(object p0) { return default(object); }
		internal void IndexOf(object p0) { }
		internal ICommandBar displayInfo;
		internal int Count;
	}

	partial class GraphicsEx
	{
		internal void FillRectangle(object p0, object p1) { }
	}

	partial interface IGalleryTypeEx
	{
		object ConvertData(object p0, object p1);
		void InitCommands(object p0);
	}

	partial interface IValueFormat
	{
		int Decimals { get; set; }
		String FormatNumber( double v );
	}
}

namespace SysaVo.ChartFX.UI
{
	partial class PropertyDialogs
	{
		internal static bool ShowProperties(object p0, object p1, object p2, object p3) { return default(bool); }
		internal static object lz(object p0, object p1, object p2, object p3, object p4) { return default(object); }
	}
}

namespace SysaVo.ChartFX.Base
{
	partial class PaintMarkBase
	{
		internal bool m_bDetecting;
		internal I3DX m_px3D;
		internal bool m_b3DViewVal;
		internal IGraphicsEx m_gx;
		internal int m_nCurSer;
		internal int m_nCurVal;
		internal Font m_fontLabels;
		internal ushort m_flags;
		internal bool IsMulti(object p0) { return default(bool); }
		internal int m_nLastSer;
		internal int m_nFirstSer;
		internal bool m_bAxis;
		internal GalleryProp m_dwTypeProp;
		internal int m_xyIncre;
		internal int m_nIndex;
		internal int m_xyIndex;
		internal double m_dXValue;
		internal Point3D m_p3DMarker;
		internal int m_zWidth;
		internal bool IsType(object p0) { return default(bool); }
		internal System.Drawing.Color IsTypeEx(object p0) { return default(System.Drawing.Color); }
		internal object m_bitmapDetect;
		internal int m_xDetect;
		internal int m_yDetect;
		internal Pen m_penBorder;
		internal Brush m_brushFill;
		internal Pen m_penMarker;
		internal Pen m_penMarkerLeft;
		internal string m_cultureInfo;
		internal AttributesBase m_attributesThis;
		internal bool m_bPaint;
		internal bool m_bFirst;
		internal int m_xyValue;
		internal int m_xyZero;
		internal double m_dValue;
		internal Outside m_nClipped;
		internal Brush m_brushClipped;
		internal IAxisBase m_axis;
		internal double m_fZero;
		internal double m_dMax;
		internal IData m_data;
		internal double m_dMin;
		internal ScaleInfoBase m_scaleInfo;
		internal bool m_bBorders;
		internal int m_xyLastValue;
		internal RECT m_rcChart;
		internal int m_xyDist;
		internal int m_xyWidth;
		internal int m_nSide;
		internal double m_dFactor;
		internal int m_nValues;
		internal int m_nSerie;
		internal System.Drawing.Region m_regionClip;
		internal System.Drawing.Region m_regionFull;
		internal int m_nHidden;
		internal int m_nLastVal;
		internal int m_nFirstVal;
		internal bool m_bHitMarker;
		internal int m_nPoint;
		internal int m_nOldVal;
		internal int m_nOldSer;
		internal double m_dTotalSeries;
		internal int m_dAcumMax;
		internal ACCUMFLAG m_dMarkerValue;
		internal int m_cyLabel;
		internal object CrossHorizontalBoundary(ref object p0, ref object p1, ref object p2, ref object p3, object p4) { return default(object); }
		internal object CrossVerticalBoundary(ref object p0, ref object p1, ref object p2, ref object p3, object p4) { return default(object); }
		internal Stacked m_nStackedVal;
		internal ACCUMFLAG m_nAccumulate;
		internal ACCUMFLAG m_dTotalValue;
		internal ACCUMFLAG m_dAcumMin;
		internal int m_nDepthVal;
		internal MultiFlag m_dwMultiMask;
		internal int m_nOriginalMarkerShape;
		internal int m_yLabelOffset;
		internal int m_xLabelOffset;
		internal int m_xLabelUserOffset;
		internal int m_yLabelUserOffset;
		internal DrawText m_udtLabels;
		internal DT m_wLabelAlign;
		internal Font m_fontPoint;
		internal ChartTypeEx m_dwTypeExVal;
		internal int m_nCluster;
		internal static MarkerShape GetMarkerShape(object p0, object p1) { return default(MarkerShape); }
		internal bool m_bConnected;
		internal int m_zIncre;
		internal object ScaleInfo;
		internal int m_nThisCluster;
		internal double m_dxMin;
		internal double m_dxMax;
		internal RECT m_udtLabelsInvert;
		internal int m_nOldClipped;
		internal int m_nValidated;
		internal object m_axisX;
		internal GalleryProp m_nOldHidden;
		internal int m_xyLastIndex;
	}

	partial interface IGraphicsEx
	{
		void FillRectangle(object p0, object p1);
		Size MeasureString(object p0, object p1);
		void Dispose();
		int Smooth { get; set; }
		void DrawLine(object p0, object p1, object p2, object p3, object p4);
		int GetFontHeight(object p0);
		void DrawImage(object p0, object p1);
		IGraphicsEx Graphics { get; set; }
		void DrawRectangle(object p0, object p1, object p2, object p3, object p4);
		void FillEllipse(object p0, object p1, object p2, object p3, object p4);
		void DrawEllipse(object p0, object p1, object p2, object p3, object p4);
		void DrawArc(object p0, object p1, object p2, object p3, object p4, double p5, double p6);
		void FillPolygon(object p0, object p1);
		void DrawPolygon(object p0, object p1);
		void DrawString(object p0, object p1, object p2, object p3, object p4, object p5);
		System.Drawing.Region Clip { get; set; }
		object CurrentObject { get; set; }
		GraphicsExCaps Caps { get; set; }
	}

	partial class LineInfo
	{
		internal MultiFlag Color;
		internal void CreatePen(object p0) { }
	}

	partial interface ICommand
	{
		CommandState State { get; set; }
	}

	partial interface IAdornment
	{
		void RecalcLayout(object p0, ref object p1, ref object p2, int p3);
		object Draw(object p0, object p1, ref object p2, ref object p3, ref object p4);
	}

	partial class AttributesBase
	{
		internal int GetReqSeries() { return default(int); }
		internal short m_nVolume;
		internal int m_nGalleryIndex;
		internal IGalleryType m_pGalleryType;
		internal ChartType m_dwTypeMask;
		internal short m_nCylSides;
		internal MarkerShape m_nMarkerShape;
		internal short m_nMarkerSize;
		internal Image m_image;
		internal AttributeCode m_Border;
		internal DT m_wLabelAlign;
		internal short m_nLabelAngle;
		internal Scheme m_nScheme;
		internal BorderEffect m_nBorderEffect;
		internal Color m_clrFore;
		internal Color m_clrBack;
		internal string m_sURL;
		internal SmoothFlags m_nSmoothFlags;
		internal short m_nMarkerStep;
		internal Stacked m_nStacked;
		internal IAxisBase m_axis;
		internal Gallery m_nGallery;
		internal short m_nPattern;
		internal void SetTypeFlag(object p0, object p1) { }
		internal short m_nSeparateSlice;
		internal Color m_clrLabel;
		internal Font m_fontLabel;
		internal bool m_bPostback;
		internal AttributesBase GetClone() { return default(AttributesBase); }
		internal GalleryProp m_dwTypeProp;
		internal MultiFlag multiMask;
	}

	partial struct PaintInfo
	{
		internal GraphicsEx gx;
		internal System.Drawing.Rectangle rAll;
		internal System.Drawing.Rectangle r;
		internal System.Drawing.Rectangle rClient;
		internal AdornmentInfo adornmentInfo;
		internal object adornment;
		internal System.Drawing.Rectangle rMain;
	}

	partial class PercLabelInfo
	{
		internal Size m_szSizeLabel;
		internal int m_nLabelCount;
		internal StringBuilder m_sb;
		internal string m_sFormat;
		internal object[] m_pLabel;
	}

	partial interface IAxisBase
	{
		int ValueToPixel(double value);
	}
}

namespace SysaVo.ChartFX.Extensions
{
	partial interface IMouseXMethod
	{
		object MouseDown { get; set; }
		object MouseUp { get; set; }
		object MouseMove { get; set; }
	}

	partial interface IExtensionX
	{
		void Attach(object p0);
	}
}

namespace SysaVo.ChartFX.GalleryObj
{
	partial class Curve
	{
		internal void DrawSplineContour(object p0, object p1, object p2) { }
		internal bool FillGaps(object p0, object p1, object p2, object p3) { return default(bool); }
	}
}

