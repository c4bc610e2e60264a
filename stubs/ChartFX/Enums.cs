// Stand-in for the missing core of SysaVo.ChartFX: the enumerations that 001/002 use.
using System;
using System.Drawing;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;
using SysaVo.ChartFX.Extensions;

namespace SysaVo.ChartFX
{
	/// <summary>The chart parts that a border's artwork has room for.</summary>
	public enum AdornmentElement
	{
		None = 0
	}

	[Flags]
	public enum ResourceNameOptions
	{
		AbsoluteName = 1,
		HasLook = 2,
		HasNoId = 4,
		Numbered = 8,
		ReplaceExtension = 16
	}

	[Flags]
	public enum ACCUMFLAG
	{
		ACCORDING_VISIBLE = 1,
		ACCORDING_VISIBLE_X = 2,
		ACCUMULATE = 4,
		DONT_ACCUMULATE = 8,
		PERCENTAGE = 16
	}

	/// <summary>AX.Scroll is a AxisStyle value.</summary>
	public static class AX
	{
		public const AxisStyle Scroll = (AxisStyle)1048576;
	}

	[Flags]
	public enum AdornmentItem
	{
		ChartArea = 1,
		Content = 2,
		Adornment = 3,
		FillInternal = 4,
		InteriorBorder = 5,
		LookingGlass = 6
	}

	/// <summary>What an adornment reports it did or does.</summary>
	[Flags]
	public enum AdornmentFlags
	{
		None = 0,
		DrawAdornment = 1,
		DrawBefore = 2,
		DrawsLookingGlass = 4,
		MoveThis = 8,
		Native = 16,
		TransparentBack = 32
	}

	/// <summary>The inner edges of a border an adornment asks another for.</summary>
	public enum InternalBorder
	{
		Left = 0,
		Top = 1,
		Right = 2,
		Bottom = 3
	}

	[Flags]
	public enum AllowChart
	{
		Label = 1,
		Scroll = 2
	}

	[Flags]
	public enum AllowEdit
	{
		Size = 1,
		Width = 2,
		Height = 4
	}

	public enum AttributeCode
	{
		AlternateColor = 1,
		Axis = 2,
		AxisY = 3,
		BorderColor = 4,
		BorderEffect = 5,
		BorderStyle = 6,
		BorderWidth = 7,
		Color = 8,
		ColorBack = 9,
		ColorLabel = 10,
		CylSides = 11,
		DirtyTypes = 12,
		EndCap = 13,
		Font = 14,
		Gallery = 15,
		Image = 16,
		LabelAlignment = 17,
		LabelAngle = 18,
		Legend = 19,
		LineEndCap = 20,
		LineStartCap = 21,
		LineStyle = 22,
		LineWidth = 23,
		MarkerShape = 24,
		MarkerSize = 25,
		MarkerStep = 26,
		Pattern = 27,
		Picture = 28,
		Pie = 29,
		PointLabelAlign = 30,
		PointLabelAngle = 31,
		PointLabelColor = 32,
		PointLabelFont = 33,
		PointLabels = 34,
		PostBack = 35,
		Postback = 35,
		RTL = 37,
		Scheme = 38,
		SeparateSlice = 39,
		SerSmoothed = 40,
		SeriesLegend = 41,
		Shading = 42,
		Smooth = 43,
		SmoothFlags = 44,
		Stacked = 45,
		StartCap = 46,
		Tag = 47,
		ToString = 48,
		Type = 49,
		TypeMask = 50,
		URL = 51,
		Visible = 52,
		Volume = 53,
		YAxis = 54,
		Width = 55,
		m_dirty = 56,
		OnSetProp = 57,
		DashStyle = 58,
		m_pAxes = 59
	}

	[Flags]
	public enum AxesStyle
	{
		FlatFrame = 1,
		Frame = 2,
		Math = 4,
		None = 8
	}

	/// <summary>Label formats: the numeric ones come before Date (ValueFormat.IsNumericFormat).</summary>
	public enum AxisFormat
	{
		General = 0,
		Number = 1,
		Currency = 2,
		Scientific = 3,
		Percent = 4,
		Percentage = 4,
		Date = 5,
		DateTime = 6,
		Datetime = 6,
		Time = 7,
		Long_Date = 8,
		LongDate = 8
	}

	[Flags]
	public enum AxisItem
	{
		XAxis = 1
	}

	[Flags]
	public enum AxisPosition
	{
		Bottom = 1,
		Default = 2,
		Far = 4,
		Near = 8
	}

	/// <summary>An axis' style bits; names that differ only in spelling share a bit.</summary>
	[Flags]
	public enum AxisStyle
	{
		AutoScale = 1,
		Autoscale = 1,
		AxisLineAtZero = 2,
		Cross = 4,
		DecoratedPosition = 8,
		ForceZero = 16,
		GridValues = 32,
		Hide = 64,
		HideAxis = 64,
		HideText = 128,
		Interlaced = 256,
		Invert = 512,
		Inverted = 512,
		Logarithmic = 1024,
		Marks = 2048,
		NoCustomSteps = 4096,
		NoLabels = 8192,
		Notify = 16384,
		Reverse = 32768,
		ReverseRight = 65536,
		Staggered = 131072,
		Switch = 262144,
		ZeroLineBehind = 524288,
		Default = AutoScale
	}

	[Flags]
	public enum BI
	{
		DATA = 1
	}

	[Flags]
	public enum BarEvent
	{
		AddedToFrame = 1,
		AddedToHierarchy = 2,
		BestSize = 4,
		CalcRequiredSize = 8,
		Changed = 16,
		ClientResize = 32,
		Configure = 64,
		ContextMenuClick = 128,
		DockChanged = 256,
		DoubleBuffer = 512,
		ExternalGap = 1024,
		ForceInvalidate = 2048,
		RecalcLayout = 4096,
		RequestVisibility = 8192,
		ResetData = 16384,
		SetLinks = 32768
	}

	[Flags]
	public enum BarFlags
	{
		AutoVisible = 1,
		Gap = 2,
		IsAssociated = 4,
		Sizeable = 8
	}

	[Flags]
	public enum BarReset
	{
		RESET_SIZE_PARENT = 1
	}

	[Flags]
	public enum BorderEffect
	{
		AutoGradient = 1,
		Dark = 2,
		Light = 4,
		None = 8,
		Opposite = 16,
		Raised = 32,
		ThreeD = 64
	}

	/// <summary>BoundFlags.InverseY is a PaintMarkFlags value.</summary>
	public static class BoundFlags
	{
		public const PaintMarkFlags InverseY = (PaintMarkFlags)1048576;
	}

	[Flags]
	public enum CEFlags
	{
		UsingX = 1
	}

	[Flags]
	public enum ChannelFlags
	{
		Values = 1,
		XValues = 2,
		IniValues = 3,
		YMask = 15,
		AddData = 16,
		AdjustScale = 32,
		AroundScrolling = 64,
		LEFT = 128,
		NoAxisChange = 256,
		NoChanges = 512,
		NoSeriesData = 1024,
		OverLoop = 2048,
		RIGHT = 4096,
		ScrollToEnd = 8192,
		UnderLoop = 16384
	}

	[Flags]
	public enum ChartStyle
	{
		AxesX = 1,
		AxesY = 2,
		AxisGridlines = 4,
		ChartWithMaps = 8,
		Data = 16,
		Draggable = 32,
		Enhanced = 64,
		Legend = 128,
		Rotated3D = 256,
		ShowZoomMenu = 512,
		Titles = 1024,
		ToolBar = 2048,
		View3D = 4096
	}

	public enum ChartType
	{
		Bar3D = 1,
		CandleStick = 2,
		Chart3D = 3,
		Clustered = 4,
		ColorLine = 5,
		Curve = 6,
		DataEditor = 7,
		Events = 8,
		Hidden = 9,
		Horz = 10,
		LabelValues = 11,
		Labels = 12,
		Legend = 13,
		MarkerArea = 14,
		MultiHorz = 15,
		MultipleColors = 16,
		NoBorders = 17,
		NoSmoothingCurve = 18,
		Only3D = 19,
		Percentage = 20,
		Pie = 21,
		Point = 22,
		PointLabels = 23,
		PointsAndFigures = 24,
		Polar = 25,
		Pyramid = 26,
		RTL = 27,
		Radar = 28,
		Rotated = 29,
		SeriesHidden = 30,
		Spectrum = 31,
		Stock = 32,
		ToolLegend = 33,
		UserLegend = 34,
		ValueLegend = 35,
		ValueToolLegend = 36,
		Vector = 37,
		_3D = 38
	}

	[Flags]
	public enum ChartTypeEx
	{
		BarLike = 1,
		ContourLabels = 2,
		Emboss = 4,
		Flipped = 8,
		Mono = 16,
		Monochrome = 32,
		NoLimitBoard = 64,
		NoMarkers = 128,
		NoSmoothing = 256,
		Pictorial = 512,
		Printer = 1024,
		ProfessionalStyling = 2048
	}

	/// <summary>The ChartTypePropFlags are GalleryProp values.</summary>
	public static class ChartTypePropFlags
	{
		public const GalleryProp Bubble = (GalleryProp)16777216;
		public const GalleryProp LineX = (GalleryProp)33554432;
		public const GalleryProp Position = (GalleryProp)67108864;
		public const GalleryProp TransposeLabels = (GalleryProp)134217728;
		public const GalleryProp View3D = (GalleryProp)268435456;
		public const GalleryProp View3D3D = (GalleryProp)536870912;
	}

	[Flags]
	public enum ClearDataFlag
	{
		Values = 1,
		XValues = 2,
		IniValues = 4,
		Everything = -1
	}

	/// <summary>The channels of Chart.OpenData/CloseData; the same values as ChannelFlags.</summary>
	[Flags]
	public enum COD
	{
		Values = 1,
		XValues = 2,
		IniValues = 3,
		AddData = 16,
		NoChanges = 512
	}

	/// <summary>The extra axes that 019 names: slots 3 and 4 of Chart.Axis.</summary>
	public enum AxisEnum
	{
		AxisX = 3,
		AxisY = 4
	}

	public enum BorderType
	{
		None = 0,
		Flat = 1
	}

	[Flags]
	public enum CommandEventNotify
	{
		Dispatch = 1
	}

	public enum CommandID
	{
		AxisXGridlines = 1,
		AxisYGridlines = 2,
		ColorBlend = 3,
		ColorBorder = 4,
		ColorCustomColor = 5,
		ColorPalette28 = 6,
		ColorShadow = 7,
		DI = 8,
		DS = 9,
		DT = 10,
		DU = 11,
		DV = 12,
		DW = 13,
		DescriptionColor = 14,
		EDIT_GRIDLINES = 15,
		EDIT_INTERLACE = 16,
		EDIT_MARKS = 17,
		EDIT_STAGGERED = 18,
		EDIT_VERTICALLABELS = 19,
		EDIT_VISIBLE = 20,
		ENG_PROPERTIES = 21,
		EditTitle = 22,
		FORMAT_FONT = 23,
		FORMAT_LABELCOLOR = 24,
		Font = 25,
		Properties = 26,
		Stripe = 27,
		Symbols = 28,
		TitleColor = 29,
		TitleFont = 30,
		ToolbarHorizAxis = 31,
		ToolbarLegend = 32,
		ToolbarPoints = 33,
		ToolbarSerial = 34,
		ToolbarStyle = 35,
		ToolbarTitles = 36,
		ToolbarValues = 37,
		cidEditor_Font = 38,
		mmidShowToolbarMove = 39
	}

	[Flags]
	public enum CommandMenuFlags
	{
		Filter = 1
	}

	[Flags]
	public enum CommandState
	{
		Checked = 1,
		Dirty = 2,
		Enabled = 4
	}

	[Flags]
	public enum ContextMenus
	{
		Stripe = 1
	}

	/// <summary>ControlProp.CacheText is a ChartTypeEx value.</summary>
	public static class ControlProp
	{
		public const ChartTypeEx CacheText = (ChartTypeEx)1048576;
	}

	[Flags]
	public enum DT
	{
		BOTTOM = 1,
		CENTER = 2,
		HORIZONTAL = 4,
		LEFT = 8,
		NOCLIP = 16,
		NoWrap = 32,
		RIGHT = 64,
		SINGLELINE = 128,
		TOP = 256,
		VCENTER = 512,
		VERTICAL_ALIGNMENT = 1024
	}

	[Flags]
	public enum DockArea
	{
		Bottom = 1,
		Left = 2,
		Right = 4,
		Top = 8
	}

	[Flags]
	public enum Docked
	{
		Bottom = 1,
		Left = 2,
		Right = 4,
		Top = 8,
		VSNAP = 16
	}

	[Flags]
	public enum Face
	{
		All = 1,
		Back = 2,
		Border = 4,
		Bottom = 8,
		Front = 16,
		FrontBack = 32,
		Left = 64,
		LeftRight = 128,
		Right = 256,
		Top = 512
	}

	[Flags]
	public enum FileMask
	{
		AxisColor = 1,
		AxisInfo = 2,
		AxisTitle = 4,
		AxisValues = 8,
		Labels = 16,
		Nil = 32
	}

	[Flags]
	public enum Flag3D
	{
		Bottom = 1,
		Cylinder3D = 2,
		HBorder = 4,
		Horizontal = 8,
		IsDonut = 16,
		None = 32
	}

	public enum Gallery
	{
		Lines = 1,
		Bar = 2,
		Area = 3,
		Scatter = 4,
		Pie = 5,
		Curve = 6,
		Step = 7,
		HiLoClose = 8,
		Surface = 9,
		Radar = 10,
		Cube = 11,
		Doughnut = 12,
		Pyramid = 13,
		Gantt = 14,
		CurveArea = 15,
		Bubbles = 16,
		Candlestick = 17,
		Donut = 18,
		OHLC = 19,
		Pyramid2D = 20,
		Range = 21
	}

	[Flags]
	public enum GalleryAttrFlag
	{
		UsingX = 1,
		UsingXVal = 2
	}

	[Flags]
	public enum GalleryFaces
	{
		TriWallStyle = 1
	}

	[Flags]
	public enum GraphicsExCaps
	{
		Clip = 1,
		Fill = 2
	}

	/// <summary>Handled.Draw: the adornment drew the item.</summary>
	public static class Handled
	{
		public const AdornmentFlags Draw = AdornmentFlags.DrawAdornment;
	}

	[Flags]
	public enum HitType
	{
		Axis = 1,
		AxisScroll = 2,
		Between = 4,
		DataEditor = 8,
		None = 16,
		Plot3DX = 32,
		Plot3DY = 64,
		Point = 128,
		PointBeforeOrAfter = 256,
		Stripe = 512,
		Title = 1024,
		TrackableAxis = 2048,
		Undefined = 4096,
		Userside = 8192
	}

	[Flags]
	public enum ImageMode
	{
		BestFitAuto = 1,
		Center = 2,
		NoStretch = 4,
		Repeat = 8,
		Stretch = 16,
		Watermark = 32
	}

	[Flags]
	public enum Interlaced
	{
		Horizontal = 1,
		None = 2,
		Vertical = 4
	}

	[Flags]
	public enum LabelAlign
	{

	}

	[Flags]
	public enum LayoutFlag
	{
		NoBounds = 1,
		None = 2
	}

	[Flags]
	public enum LegendBoxFlag
	{
		HideEmpty = 1,
		Inverted = 2,
		Markers = 4
	}

	[Flags]
	public enum MarkerShape
	{
		Automatic = 1,
		Circle = 2,
		Cross = 4,
		Diamond = 8,
		HorizontalLine = 16,
		InvertedTriangle = 32,
		Many = 64,
		Marble = 128,
		None = 256,
		Picture = 512,
		Rect = 1024,
		Triangle = 2048,
		VerticalLine = 4096,
		X = 8192
	}

	/// <summary>The buttons of a mouse event, with the values of MouseButtons.</summary>
	public enum MouseButton
	{
		LeftDown = 1048576
	}

	[Flags]
	public enum ObjFlags
	{
		AllFiles = 1,
		CanNull = 2,
		Nil = 4,
		NoEncode = 8,
		None = 16,
		ObjectProperty = 32,
		Recursive = 64,
		Safe = 128,
		Save = 256,
		SaveType = 512,
		SaveValueRef = 1024,
		Serialize4Bytes = 2048,
		Create = 4096
	}

	[Flags]
	public enum PaintBar
	{
		Adorn = 1,
		All = 2,
		Background = 4,
		Border = 8,
		Legacy = 16,
		PaintAll = 32,
		PaintChartArea = 64,
		PaintImageOnPrint = 128
	}

	/// <summary>PersistBaseFlags.V511OrLater is a ObjFlags value.</summary>
	public static class PersistBaseFlags
	{
		public const ObjFlags V511OrLater = (ObjFlags)1048576;
	}

	/// <summary>PersistFlags.BrokenAutoSize is a ObjFlags value.</summary>
	public static class PersistFlags
	{
		public const ObjFlags BrokenAutoSize = (ObjFlags)1048576;
	}

	[Flags]
	public enum PersonalizedFlags
	{
		AutoSave = 1
	}

	public static class Predefined
	{
		public enum BarChart3DConstants
		{
			Cylinder = 1,
			ThinCylinder = 2,
			PictographOverlay = 3
		}

		public enum CurveConstants
		{
			Filled = 1
		}
	}

	public enum dwOpt
	{
		NOERASE = 1
	}

	[Flags]
	public enum RealTimeStyle
	{

	}

	[Flags]
	public enum Scheme
	{
		Gradient = 1,
		Monochrome = 2,
		Pattern = 4,
		Solid = 8
	}

	[Flags]
	public enum Shadow
	{
		None = 1
	}

	[Flags]
	public enum SmoothFlags
	{
		AntiAliasText = 1,
		None = 2
	}

	[Flags]
	public enum Stacked
	{
		None = 1,
		Normal = 2,
		Stacked100 = 4
	}

	[Flags]
	public enum TickMark
	{
		Cross = 1,
		Inside = 2,
		None = 4,
		Outside = 8
	}

	[Flags]
	public enum TitleFlag
	{
		AutoPlace = 1,
		Dockable = 2,
		DrawingArea = 4,
		FixedDock = 8,
		Visible = 16
	}

	[Flags]
	public enum ToolAlignment
	{
		Center = 1,
		Left = 2,
		None = 4,
		Right = 8
	}

	[Flags]
	public enum ToolBorder
	{
		Default = 1
	}

	[Flags]
	public enum ToolId
	{
		PrintPreview = 1
	}

	[Flags]
	public enum UIColor
	{
		Bg = 1,
		DragDrop = 2,
		Highlight = 4,
		ShadowColor = 8,
		ShadowLine = 16,
		Text = 32
	}

	[Flags]
	public enum UIString
	{
		DragDropInfo = 1,
		MainName = 2,
		ObjectURL = 4,
		ShortTitle = 8,
		Text = 16,
		Tip = 32,
		Title = 64,
		ToolTip = 128,
		URL = 256
	}

	[Flags]
	public enum UITrackDirection
	{
		Bidirectional = 1,
		Both = 2,
		Horizontal = 4,
		Vertical = 8
	}

	/// <summary>VisualAndStyleMask.Border3D is a ChartType value.</summary>
	public static class VisualAndStyleMask
	{
		public const ChartType Border3D = (ChartType)1048576;
	}

	[Flags]
	public enum YAxis
	{
		Left = 1
	}

	[Flags]
	public enum aj
	{

	}
}

namespace SysaVo.ChartFX.Base
{
	[Flags]
	public enum BorderCoreFlag
	{
		Adjust = 1,
		Bottom = 2,
		Left = 4,
		Right = 8,
		Top = 16
	}

	[Flags]
	public enum BorderCoreType
	{
		Rect = 1
	}

	/// <summary>The chart elements that have a colour of their own, by index.</summary>
	public enum ElementColor
	{
		Axis = 0,
		AxisText = 1,
		AxisText1 = 2,
		BackData = 3,
		BackData2 = 4,
		BackHdr = 5,
		Chart = 6,
		DocGridLines = 7,
		DocText = 8,
		DocText2 = 9,
		DocTextHdr = 10,
		Grid = 11,
		PointLabels = 12,
		SeriesLegend = 13,
		Stripe = 14,
		ToolStripBack = 15,
		Border = 16,
		End = 17,
		Start = 18
	}

	[Flags]
	public enum GalleryAttribute
	{
		ApplyMarkAttribute = 1,
		CmdCount = 2,
		CmdString = 4,
		InitLocalProperties = 8,
		Mask = 16,
		Pal = 32,
		Rows = 64
	}

	public enum GalleryProp
	{
		AttributesPerPoint = 1,
		BorderSupport = 2,
		Broken = 3,
		Button = 4,
		CanBeLine = 5,
		Clusterizable = 6,
		Connected = 7,
		Family1 = 8,
		Family4 = 9,
		FastMode = 10,
		ForcePie = 11,
		ForcePositive = 12,
		HTMLImageCapable = 13,
		Head = 14,
		LabelFont = 15,
		LimitArea = 16,
		Lines = 17,
		MarkerSupport = 18,
		Markers = 19,
		NoAxes = 20,
		NoAxesMinMaxLabels = 21,
		NoAxisDependent = 22,
		NoClip = 23,
		NoClustering = 24,
		NoHoles = 25,
		NoXStaggered = 26,
		NoYStaggered = 27,
		NoZ = 28,
		OpenHolder = 29,
		OriginalMarkerSize = 30,
		OriginalMarkerWidth = 31,
		Outlinable = 32,
		Percents = 33,
		Pie = 34,
		PointColors = 35,
		ProvidesColors = 36,
		Pyramidable = 37,
		Real = 38,
		RequiresHLOC = 39,
		SeriesPercentage = 40,
		Sharedable = 41,
		ShowPointsBetween = 42,
		SideBySide = 43,
		Stackable = 44,
		Stacked = 45,
		UseIndex = 46,
		UseIniValues = 47,
		UseXData = 48,
		UsesPlottingAreaBackground = 49,
		UsesProgressive = 50,
		UsesStackedValues = 51,
		X = 52,
		Y = 53,
		Z = 54,
		_2DOnly = 55,
		values = 56,
		NoHiddenValue = 57,
		xValues = 58,
		MaxSeriesAbsSum = 59,
		pointCount = 60,
		GetDataIndex = 61,
		SumAbsoluteByPoint = 62,
		iniValues = 63,
		IsHiddenValue = 64
	}

	[Flags]
	public enum GetInfoStringFlag
	{
		None = 1
	}

	[Flags]
	public enum MultiFlag
	{
		AnyOrMissing = 1,
		BackColor = 2,
		Border = 4,
		BorderColor = 8,
		BorderEffect = 16,
		Color = 32,
		LabelAlign = 64,
		LabelAngle = 128,
		LabelColor = 256,
		LabelFont = 512,
		LineStyle = 1024,
		LineWidth = 2048,
		MarkerShape = 4096,
		MarkerSize = 8192,
		MultiStacked = 16384,
		MultiType = 32768,
		MultiVisible = 65536,
		Pattern = 131072,
		Picture = 262144,
		Scheme = 524288,
		Series = 1048576,
		SeriesColor = 2097152,
		SeriesColorSet = 4194304,
		SliceConfiguration = 8388608,
		Visibility = 16777216,
		VisibleIndex = 33554432,
		YAxis = 67108864
	}

	[Flags]
	public enum Outside
	{
		Bottom = 1,
		Clipping = 2,
		Inside = 4,
		Left = 8,
		None = 16,
		Right = 32,
		Top = 64
	}

	[Flags]
	public enum PaintMarkFlags
	{
		UseXData = 1
	}

	[Flags]
	public enum ScaleFlag
	{
		AxXNeg = 32,
		AxXPos = 64,
		AxYNeg = 128,
		AxYPos = 256,
		Border = 512,
		Invert = 1024,
		NoZero = 2048,
		ShowLabels = 4096,
		Title = 8192,
		axisBottom = 8,
		axisLeft = 1,
		axisRight = 4,
		axisTop = 2
	}

	/// <summary>What changed in a chart; Left, Top, Right and Bottom match ScaleFlag's axis sides.</summary>
	[Flags]
	public enum SetPropFlag : uint
	{
		Appearance = 64u,
		Area3D = 128u,
		Auto3D = 256u,
		BOTTOM = 8u,
		BarFromLabels = 512u,
		Bottom = 8u,
		COLORS = 1024u,
		ContStepGen = 2048u,
		ContValGen = 4096u,
		DRAWNBACK = 8192u,
		Data = 16384u,
		DataEditor = 32768u,
		Dimensionality = 65536u,
		EnableFlags = 131072u,
		EqualsStepGen = 262144u,
		EqualsValGen = 524288u,
		FSIZE = 1048576u,
		FlushLayout = 2097152u,
		GRIDS = 8388608u,
		Gallery = 16777216u,
		GetInfo = 33554432u,
		GfxCommand = 67108864u,
		GridChange = 134217728u,
		Height = 8u,
		Horizontal = 1073741824u,
		Image = 2147483648u,
		IsLayoutDirty = 64u,
		LABELS = 128u,
		LEFT = 1u,
		LayoutResetCache = 256u,
		Left = 1u,
		Legend = 512u,
		Margin = 1024u,
		MetadataEncode = 2048u,
		POINTCOORD = 4096u,
		PaintChange = 8192u,
		PaintingData = 16384u,
		Plot = 32768u,
		PortleDimensionsPlot = 65536u,
		REPOS = 131072u,
		RIGHT = 4u,
		RedrawChart = 262144u,
		Repaint = 524288u,
		Right = 4u,
		SCROLL = 1048576u,
		STRIPE = 2097152u,
		Scale = 8388608u,
		Stacking = 16777216u,
		TICKS = 33554432u,
		TOP = 2u,
		Toolbar = 67108864u,
		Tooltip = 134217728u,
		Top = 2u,
		UPDATE = 1073741824u,
		UpdateMask = 4294967295u,
		VertLayout = 2147483648u,
		Vertical = 64u,
		View3D = 128u,
		W22 = 4194304u,
		W28_29 = 805306368u,
		W4 = 16u,
		W5 = 32u,
		Width = 4u,
		X = 1u,
		XYOuterView = 256u,
		Y = 2u
	}
}

namespace SysaVo.ChartFX.UI
{
	[Flags]
	public enum PropertyFrame
	{

	}
}

namespace SysaVo.ChartFX.Extensions
{
	/// <summary>The methods of the mouse extensions that a chart calls.</summary>
	public enum IMouseXMethod
	{
		MouseDown = 1,
		MouseMove = 2,
		MouseUp = 3
	}

	/// <summary>The methods of the data extensions that a chart calls.</summary>
	public enum IDataXMethod
	{
		ConvertData = 0
	}
}
