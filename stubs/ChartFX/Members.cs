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
		internal ChartSurface surface;
		internal string rw;
		internal AllowEdit rl;
		internal Line rv;
		internal ElementFlags rz;
		internal ExtensionManager extensionManager;
		internal object DataSource;
		internal ChartTypeEx rj;
		internal Stacked Stacked;
		internal int ru;
		internal bool rm;
		internal ToolBar tm;
		internal LegendBox th;
		internal ToolBar tn;
		internal UserLegendBox userLegendBox;
		internal LabelList te;
		internal DataEditor tj;
		internal ChartColors chartColors;
		internal PersonalizedFlags personalizedFlags;
		internal string PersonalizedName;
		internal ChartCommandController commandController;
		internal CommandBar commandBar;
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
		internal IFrame frame;
		internal ChartLayer sw;
		internal ChartLayer sx;
		internal ChartLayer sy;
		internal HitType EG() { return default(HitType); }
		internal ChartLayer rp;
		internal void EE() { }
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
		void Init(System.Resources.ResourceSet res, int size, int first, int last, int reserved);
		bool IgnoreDirty { get; set; }
		int GetNextReservedID();
		void UpdateMargin(object p0);
	}

	partial class ScaleInfoBase
	{
		internal bool m_bUseXData;
		internal ScaleFlag m_dwFlags;
		internal bool m_bHorizontal;
		internal GalleryProp m_dwTypeProp;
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
		internal PaintBar m_wPaint;
		internal void CalcChartMargin(object p0, ref System.Drawing.Rectangle p1, object p2) { }
		internal int m_nVisibleSeries;
		internal int m_xWall;
		internal bool m_bMultiStacked;
		internal int m_xyXMax;
		internal int m_xyMax;
		internal int m_zSig;
	}

	partial struct Point3D
	{
		internal int x;
		internal int y;
		internal int z;
	}

	partial class AxisBase
	{
		internal void CR(object p0, object p1, object p2, object p3, out LayoutInfo p4) { p4 = default(LayoutInfo); }
		internal LabelList CJ(object p0, object p1, out System.Drawing.Size p2, out int p3) { p2 = default(System.Drawing.Size); p3 = default(int); return default(LabelList); }
	}

	partial interface IGalleryDesign
	{
		void GetRandomData(object p0, object p1);
		double SetRange(object p0, object p1);
	}

	partial class ChartSeriesSet
	{
		internal IGalleryTypeEx m_pGalleryTypeEx;
		internal int m_nGalleryIndex;
		internal IGalleryType m_pGalleryType;
		internal Chart m_pChart;
		internal Font m_fontLabel;
		internal Image m_image;
		internal BorderEffect m_nBorderEffect;
		internal string m_sURL;
		internal short m_nSeparateSlice;
		internal MultiFlag m_nDirtyTypes;
		internal ChartType m_dwTypeMask;
		internal short m_nCylSides;
		internal LineInfo m_Border;
		internal MarkerShape m_nMarkerShape;
		internal Scheme m_nScheme;
		internal short m_nMarkerSize;
		internal short m_nVolume;
		internal DT m_wLabelAlign;
		internal short m_nLabelAngle;
		internal int GetReqSeries() { return default(int); }
		internal void GetGalleryTypeFromGallery(object p0, out IGalleryType p1, out IGalleryTypeEx p2) { p1 = default(IGalleryType); p2 = default(IGalleryTypeEx); }
		internal Gallery m_nGallery;
		internal Chart ChartReference;
		internal IAxisBase m_axis;
		internal Stacked m_nStacked;
		internal short m_nMarkerStep;
		internal SmoothFlags m_nSmoothFlags;
		internal GalleryProp m_dwTypeProp;
		internal short m_nPattern;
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
		internal System.Collections.Generic.List<int> SubCommandID;
		internal void InsertSubCommands(object p0, int p1) { }
		internal int Picture;
		internal object Text;
	}

	partial class CommandBar : ICommandBar
	{
		internal event CommandEventHandler CommandEvent;
		internal event DrawItemCmdEventHandler DrawItem;
		internal event MeasureItemCmdEventHandler MeasureItem;
		internal static CommandUiProvider CmdUI;
		internal int AddPicture(object p0) { return default(int); }
		internal Command AddCommand(object p0) { return default(Command); }
		Command ICommandBar.GetCommandFromPos(int p0) { return default(Command); }
		int ICommandBar.GetCommandPosFromID(object p0) { return default(int); }
		void ICommandBar.OnCommandChange(object p0, int p1, int p2, int p3, int p4) {  }
		void ICommandBar.ShowCommandMenu(object p0, object p1, object p2, object p3, object p4, object p5, object p6) {  }
		void ICommandBar.Init(System.Resources.ResourceSet res, int size, int first, int last, int reserved) {  }
		bool ICommandBar.IgnoreDirty { get { return default(bool); } set { } }
		int ICommandBar.GetNextReservedID() { return default(int); }
		void ICommandBar.UpdateMargin(object p0) {  }
	}

	partial class ChartCommandController
	{
		internal void iq(object sender, CommandsEventArgs e) { }
		internal bool im(object p0) { return default(bool); }
		internal bool io(object p0, object p1, object p2) { return default(bool); }
	}

	partial class DrawItemCmdEventArgs
	{
		internal System.Drawing.Rectangle Bounds;
		internal int SubIndex;
		internal CommandState State;
		internal int Param;
		internal Graphics Graphics;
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
		internal static System.Drawing.Rectangle[] SplitChartRectangles(ref RECT p0, ref RECT p1, object p2) { return default(System.Drawing.Rectangle[]); }
		internal static System.Drawing.Rectangle[] SubtractRects(ref RECT p0, ref RECT p1, object p2) { return default(System.Drawing.Rectangle[]); }
	}

	partial class ZoomOverlay
	{
		internal void GR(object p0) { }
		internal void Dispose() { }
		internal ZoomOverlay(object p0, object p1, int p2) { }
	}

	partial interface IFrame
	{
		bool FullBorder { get; set; }
		IAdornment Adornment { get; set; }
		void RecalcLayout(object p0, LayoutFlag p1);
		int IgnoreLayout { get; set; }
		object GetAdornmentInfo(ref AdornmentInfo p0);
		object Ambient { get; set; }
		PaintBar fs(object p0, ref System.Drawing.Rectangle p1, object p2);
		void Add(object p0, object p1, object p2);
		void PostAdd(object p0);
	}

	partial class ChartSurface
	{
		internal IUIObject HitTestButtons(object p0, object p1, object p2, object p3, ref System.Drawing.Point p4, ref object p5) { return default(IUIObject); }
		internal IUIObject yo;
		internal ToolTipManager yu;
		internal void GJ(int nPoint, GalleryProp flags, bool broken, bool bDown, int index) { }
	}

	partial class BarState
	{
		internal Docked Docked;
		internal bool AutoSize;
		internal Rectangle BarBounds;
		internal void SerializeBarMembersOnly(object p0, object p1, ref IBarClient p2) { }
		internal TitleCollection TitleCollection;
		internal BarFlags Flags;
		internal PaintLayers InternalFlags;
		internal void Init(object p0, int p1, int p2, int p3, int p4) { }
		internal void Init(object p0) { }
		internal void Init() { }
		internal ToolBorder ToolBorderStyle;
		internal bool OnPaintTest(object p0) { return default(bool); }
		internal bool OnPaint(object p0, ref PaintInfo p1, object p2) { return default(bool); }
		internal bool ApplyCompactSettings(object p0, object p1, object p2) { return default(bool); }
		internal Size GetTotalMargins() { return default(Size); }
		internal object Width;
		internal object Height;
		internal int GapAtom;
		internal System.Drawing.Size CaptionGap;
		internal System.Drawing.Rectangle BarRect;
		internal void SetDocked(object p0) { }
		internal bool DrawingArea;
		internal bool Compact;
		internal ToolBorder ToolBorder;
		internal IAdornment BorderObject;
		internal int ID;
		internal void AdjustForExternalMargin(ref System.Drawing.Rectangle p0, bool p1) { }
		internal Size BarSize;
		internal IDisplayInfo Display;
		internal bool OnUpdateMargin(object p0, object p1) { return default(bool); }
	}

	partial class BarLayoutEventArgs
	{
		internal Rectangle m_rectLastBar;
		internal BarFlags m_flags;
		internal Rectangle m_rectLastBarClient;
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
		internal Rectangle rTotal;
		internal Size sizeAvail;
		internal GraphicsEx gx;
		internal bool bPrint;
		internal Size size;
	}

	partial interface IData
	{
		int Points { get; set; }
		double NoHiddenValue(int nIndex);
		int GetDataIndex(int nSeries, int nValue);
		IDataArrayEx IniValues { get; set; }
		IDataArrayEx Values { get; set; }
	}

	partial class ToolBar : IBarClient
	{
		internal bool ShowImages;
		internal ICommandBar Commands;
		int IBarClient.BarEvent(BarEvent what, object arg) { return default(int); }
		int IBarClient.Width { get { return default(int); } set { } }
		int IBarClient.Height { get { return default(int); } set { } }
		bool IBarClient.PaintClient(PaintBar whatPaint, ref PaintInfo pi) { return default(bool); }
		void IBarClient.GetCompactDisplay(Docked docked, ref Rectangle r, ref Size sizeMinimum, ref Size sizeMaximum) {  }
		Color IBarClient.BackColor { get { return default(Color); } set { } }
		IBarImpl IBarClient.Bar { get { return default(IBarImpl); } }
		bool IBarClient.Visible { get { return default(bool); } set { } }
		bool IBarClient.GetToolTipText(Point p, ref string toolTip) { return default(bool); }
		void IBarClient.Invalidate() {  }
		bool IBarClient.ShowToolTips() { return default(bool); }
		object IBarClient.HitTest(bool exact, int x, int y, ref object hint, ref HitType type) { return default(object); }
		bool IBarClient.AutoSize { get { return default(bool); } set { } }
		Docked IBarClient.Docked { get { return default(Docked); } set { } }
	}

	partial interface IToolBar
	{
		void Init(object p0, int p1, int p2, int p3, int p4);
		void Init(object p0);
	}

	partial class LegendBoxBase : IBarClient
	{
		internal int VU;
		internal ChartDisplayInfo W4;
		internal LabelList W1;
		internal LabelList W2;
		internal LegendBoxFlag VV;
		internal void kc(object p0, object p1) { }
		internal LegendBoxFlag Flags;
		internal int VO;
		internal void Invalidate() { }
		int IBarClient.BarEvent(BarEvent what, object arg) { return default(int); }
		int IBarClient.Width { get { return default(int); } set { } }
		int IBarClient.Height { get { return default(int); } set { } }
		bool IBarClient.PaintClient(PaintBar whatPaint, ref PaintInfo pi) { return default(bool); }
		void IBarClient.GetCompactDisplay(Docked docked, ref Rectangle r, ref Size sizeMinimum, ref Size sizeMaximum) {  }
		Color IBarClient.BackColor { get { return default(Color); } set { } }
		IBarImpl IBarClient.Bar { get { return default(IBarImpl); } }
		bool IBarClient.Visible { get { return default(bool); } set { } }
		bool IBarClient.GetToolTipText(Point p, ref string toolTip) { return default(bool); }
		void IBarClient.Invalidate() {  }
		bool IBarClient.ShowToolTips() { return default(bool); }
		object IBarClient.HitTest(bool exact, int x, int y, ref object hint, ref HitType type) { return default(object); }
		bool IBarClient.AutoSize { get { return default(bool); } set { } }
		Docked IBarClient.Docked { get { return default(Docked); } set { } }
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
		Point Proyect(ref Point3D p0);
		void SelectColor(object p0, object p1, object p2, object p3);
		void DrawLine(object p0, object p1, object p2, object p3, object p4, object p5, object p6, object p7);
		bool IsVisible(int p0, int p1, int p2, out Point3D p3);
		void EndPaint(object p0);
		void Cube(object p0, object p1, object p2, object p3, object p4, object p5, object p6, Flag3D p7, object p8, object p9);
		void Cube(object p0, object p1, object p2, object p3, object p4, object p5, object p6, Flag3D p7, object p8);
		object Cylinder(object p0, object p1, object p2, object p3, object p4, object p5, object p6, object p7, object p8, int p9, object p10);
		object Cylinder(object p0, object p1, object p2);
		void Sphere(object p0, object p1, object p2, object p3, object p4);
		void MoveTo3D(object p0, object p1, object p2, object p3);
		void LineTo3D(object p0, object p1, object p2, object p3, object p4);
		bool Show3DView { get; set; }
		int AngleX { get; set; }
		int AngleY { get; set; }
		object PieSlice(object p0, ref System.Drawing.Rectangle p1, object p2, object p3, object p4, object p5, object p6, object p7, ref System.Drawing.Rectangle p8, object p9, object p10);
		object PieSlice(object p0, ref System.Drawing.Rectangle p1, object p2, object p3, object p4, object p5, object p6, object p7);
		I3DX Clone();
		bool Show3D { get; set; }
		int Perspective { get; set; }
		void SelectView(ref RECT p0, ref RECT p1, int p2, object p3);
		Shadow Shadow { get; set; }
		void Resize(ref RECT p0, object p1, object p2, int p3);
		void EraseBkgnd(object p0, object p1);
		void Plane(object p0, object p1, int p2, object p3, object p4);
	}

	partial class DefaultBorderCore
	{
		internal static object DrawEdge(object p0, ref System.Drawing.Rectangle p1, object p2, object p3, object p4, bool p5) { return default(object); }
		internal static object DrawEdge(object p0, ref System.Drawing.Rectangle p1, object p2, object p3) { return default(object); }
	}

	partial interface IGalleryTypeEx
	{
		bool ConvertData(object p0, object p1);
		void InitCommands(object p0);
	}

	partial interface IValueFormat
	{
		int Decimals { get; set; }
		String FormatNumber( double v );
	}

	partial class ChartColors
	{
		internal Color[] alb;
	}

	partial class GalleryInfo
	{
		internal bool IsType(object p0) { return default(bool); }
		internal ChartType m_dwTypeProp;
	}

	partial class MarginElement
	{
		internal void AdjustMargins(object p0, ref System.Drawing.Rectangle p1, object p2) { }
	}

	partial class AttributeStore
	{
		internal PointAttributes GetAttribs(object p0, object p1) { return default(PointAttributes); }
		internal SeriesAttributes GetSeriesAttributes(object p0) { return default(SeriesAttributes); }
		internal PointAttributes BG(object p0, object p1) { return default(PointAttributes); }
		internal PointAttributes HQ(object p0) { return default(PointAttributes); }
		internal bool Apply(object p0, object p1, object p2) { return default(bool); }
		internal bool Apply(object p0, object p1) { return default(bool); }
	}

	partial class ScrollBarInfo
	{
		internal bool visible;
		internal object ScrollPosition;
	}

	partial class ChartLayer
	{
		internal IUIObject KH(object p0, object p1) { return default(IUIObject); }
		internal IUIObject FU(object p0, object p1, bool p2) { return default(IUIObject); }
		internal IUIObject KS(object p0, object p1, object p2) { return default(IUIObject); }
		internal IUIObject HitTest(object p0, object p1) { return default(IUIObject); }
	}

	partial class ChartCanvas
	{
		internal object DrawCanvas(object p0, ref System.Drawing.Rectangle p1, object p2, out LayoutFlag p3, out LayoutFlag p4) { p3 = default(LayoutFlag); p4 = default(LayoutFlag); return default(object); }
		internal void DrawChart(object p0, ref System.Drawing.Rectangle p1, object p2, object p3) { }
	}

	partial class TextProvider
	{
		internal TextProvider(object p0) { }
	}
}

namespace SysaVo.ChartFX.UI
{
	partial class PropertyDialogs
	{
		internal static bool ShowProperties(object p0, object p1, object p2, object p3, int p4) { return default(bool); }
		internal static bool ShowProperties(object p0, object p1, object p2, object p3) { return default(bool); }
		internal static object lz(object p0, object p1, object p2, object p3, object p4) { return default(object); }
	}

	partial class ah
	{
		internal ah(object p0) { }
	}

	partial class ar
	{
		internal ar(object p0) { }
	}

	partial class ag
	{
		internal ag(object p0) { }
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
		internal PaintMarkFlags m_flags;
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
		internal bool IsTypeEx(object p0) { return default(bool); }
		internal Bitmap m_bitmapDetect;
		internal int m_xDetect;
		internal int m_yDetect;
		internal Pen m_penBorder;
		internal Brush m_brushFill;
		internal Pen m_penMarker;
		internal Pen m_penMarkerLeft;
		internal System.Globalization.CultureInfo m_cultureInfo;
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
		internal Rectangle m_rcChart;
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
		internal double m_dAcumMax;
		internal double m_dMarkerValue;
		internal int m_cyLabel;
		internal object CrossHorizontalBoundary(ref RECT p0, ref RECT p1, ref IntPoint[] p2, ref int p3, object p4) { return default(object); }
		internal object CrossVerticalBoundary(ref RECT p0, ref RECT p1, ref IntPoint[] p2, ref int p3, object p4) { return default(object); }
		internal Stacked m_nStackedVal;
		internal ACCUMFLAG m_nAccumulate;
		internal double m_dTotalValue;
		internal double m_dAcumMin;
		internal int m_nDepthVal;
		internal MultiFlag m_dwMultiMask;
		internal MarkerShape m_nOriginalMarkerShape;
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
		internal int m_nThisCluster;
		internal double m_dxMin;
		internal double m_dxMax;
		internal DrawText m_udtLabelsInvert;
		internal Outside m_nOldClipped;
		internal int m_nValidated;
		internal object m_axisX;
		internal int m_nOldHidden;
		internal int m_xyLastIndex;
	}

	partial interface ICommand
	{
		CommandState State { get; set; }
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
		internal LineInfo m_Border;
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
		internal IGraphicsEx gx;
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
		internal ILabelList m_pLabel;
	}

	partial interface IAxisBase
	{
		int ValueToPixel(double value);
	}
}

namespace SysaVo.ChartFX.Extensions
{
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

