// Stand-in for the missing core of SysaVo.ChartFX: the interfaces that 001/002 use.
using System;
using System.Drawing;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;
using SysaVo.ChartFX.Extensions;

namespace SysaVo.ChartFX
{
	public partial interface I3DX
	{
		void SelectMarker(IGraphicsEx gx, int nSeries, int nPoint);
		void SelectMarker(IGraphicsEx gx, object marker);
	}

	public partial interface IAdornmentHost
	{
		IFrameAmbient FrameAmbient { get; }
		void OnAdornmentDirty(bool layout, bool repaint);
		void DrawElement(IGraphicsEx gx, AdornmentElement element, ref Rectangle r);
	}

	public partial interface IFrameAmbient
	{
		Color GetElementColor(ElementColor element, Color color);
	}

	public partial interface IBorderAdornment
	{
	}

	public partial interface IBackAdornment
	{
	}

	public partial interface IBar
	{
		void AddToFrame(IFrame barFrame, bool isAssociated);
		bool PaintTest(PaintBar whatPaint);
		bool Paint(PaintBar whatPaint, ref PaintInfo pi);
		void RecalcLayout(BarLayoutEventArgs eventArgs);
		IFrame Frame { get; }
	}

	public partial interface IBarClient
	{
		int BarEvent(BarEvent what, object arg);
		int Width { get; set; }
		int Height { get; set; }
		bool PaintClient(PaintBar whatPaint, ref PaintInfo pi);
		void GetCompactDisplay(Docked docked, ref Rectangle r, ref Size sizeMinimum, ref Size sizeMaximum);
		Color BackColor { get; set; }
		IBarImpl Bar { get; }
		bool Visible { get; set; }
		bool GetToolTipText(Point p, ref string toolTip);
		void Invalidate();
		bool ShowToolTips();
		object HitTest(bool exact, int x, int y, ref object hint, ref HitType type);
	}

	public partial interface IBarClientMouse
	{
		bool OnMouseDown(MouseButton button, int x, int y, int clicks, int flags);
		bool OnMouseMove(MouseButton button, int x, int y, int clicks, int flags);
		bool OnMouseUp(MouseButton button, int x, int y, int clicks, int flags);
		void OnMouseLeave();
		void OnMouseEnter();
		void OnCancel();
	}

	public partial interface IBarImpl : IBar
	{
		Font MyFont { get; }
		void RecalcFrameLayout(bool invalidateMemberLayout);
		object TitleCollection { get; }
		int ExternalGap { get; set; }
		Size InternalGap { get; set; }
		object Control { get; }
		Rectangle PaintRectangle { get; }
		Graphics CreateGraphics();
		bool Capture { get; set; }
	}

	public partial interface ICommandBar
	{
	}

	internal partial interface IData
	{
	}

	internal partial interface IDataArray
	{
	}

	internal partial interface IDataArrayEx
	{
	}

	public partial interface IFrame
	{
	}

	public partial interface IGalleryDesign
	{
	}

	public partial interface IGalleryType
	{
		void Reset();
		int GetNumSeries(int nParam);
		GalleryProp GetProperties(int nParam);
		object GetAttr(int nParam, GalleryAttribute nAttr, int value, PaintMarkBase df);
		void Paint(int nSide, PaintMarkBase df, out int nIncX, out int nIncY);
	}

	public partial interface IGalleryTypeEx
	{
	}

	public partial interface IGalleryTypeHitTest
	{
		bool HitTest( int nIdx, PaintMarkBase m, int nX, int nY, ref IUIObject iui );
	}

	public partial interface IHitTest
	{
		object HitTest( int x, int y, ref object oExtra );
	}

	public partial interface ILabelList
	{
		string this[int index] { get; }
		Size GetTextExtent(IGraphicsEx graphics, Font font, bool vertical, out bool truncated);
	}

	public partial interface ILicense
	{
		string Extra { get; }
		bool Trial { get; }
		bool Expired { get; }
	}

	public partial interface IPersistBase
	{
	}

	public partial interface IPersistable
	{
		void Serialize(bool bStoring, IPersistBase base1);
	}

	public partial interface IRequiresDisplayInfo
	{
		void SetDisplayInfo(IDisplayInfo b);
	}

	public partial interface IToolBar
	{
	}

	public partial interface IUIObjPaint
	{
		void GetPaintLocation(out object o, out Rectangle r);
	}

	public partial interface IUIObject
	{
		int GetCommandMenu(object objNotUsed,int nID,int nID2);
		HitType HitType { get; }
		bool MouseTrack(int nX,int nY);
		string GetString(UIString iElem);
		Color GetColor(UIColor col);
		void OnCommandEvent(object cmdHostAlwaysNull, CommandsEventArgs args);
	}

	public partial interface IUIObjectTrack
	{
		UITrackDirection BeginMouseTrack(int nX,int nY);
		void MouseTracking(int nX,int nY);
		void EndMouseTrack(int nX,int nY);
	}

	public partial interface IValueFormat
	{
	}
}

namespace SysaVo.ChartFX.Base
{
	public partial interface IAdornment
	{
		AdornmentFlags Draw(AdornmentItem item, IGraphicsEx gx, ref Rectangle rc, ref AdornmentInfo ai, ref PaintInfo pi);
		void RecalcLayout(AdornmentItem item, ref Rectangle outerRect, ref Rectangle innerRect, int flags);
		void GetInternalOffset(IAdornment source, InternalBorder border, out int x, out int y);
		AdornmentFlags Flags { get; }
		IAdornmentHost Host { get; set; }
		Color Color { get; set; }
	}

	public partial interface IAxisBase
	{
		LineInfo GridInfo { get; }
		LineInfo LineInfo { get; }
		LineInfo MinorGridInfo { get; }
		double StepBase { get; set; }
		double MinorStep { get; set; }
		int AxisPos { get; }
		int FirstLabel { get; }
		AxisStyle Style { get; }
		double Factor { get; }
		bool YAxis { get; set; }
		AxisPosition Position { get; set; }
		void CalculateStep(PaintMarkBase mark, int size);
		void FitNewValue(double value);
		IValueFormat GetValueFormat(bool bData);
		ILabelList GetILabelList(out int iCount);
		void GetMinMax(out double min, out double max, bool bScroll);
		Font MyFont { get; }
		string GetAxisLabel( string label);
		string GetPointLabel(string buff, int series, int point);
		void ShowPointLabel(PaintMarkBase m, double dValue, ref Point pt, ref DrawText zText);
	}

	public partial interface ICommand
	{
	}

	public partial interface IDisplayInfo
	{
		Font Font { get; }
		void Repaint();
		void UpdateMargin(SetPropFlag what);
		void GetMargins(ref Size min, ref Size arrows);
		Color GetElementColor(ElementColor type, Color c);
		int XScrToPrn(int x);
	}

	public partial interface IGraphicsEx
	{
	}
}

namespace SysaVo.ChartFX.Extensions
{
	public partial interface IContainerX
	{
	}

	public partial interface IDataX
	{
	}

	public partial interface IExtensionX
	{
	}

	public partial interface IKeyboardX
	{
	}

	public partial interface IMouseX
	{
	}

	public partial interface IPaintX
	{
	}
}

