// Stand-in for the missing part of SysaVo.ChartFX.Borders: the enumerations its borders use.
using System;

namespace SysaVo.ChartFX.Borders
{
	internal enum AdornmentPart
	{
		Bottom = 0,
		BottomEdge = 1,
		BottomLeft = 2,
		BottomLeftCorner = 3,
		BottomRightCorner = 4,
		GlassBottomEdge = 5,
		GlassBottomLeftCorner = 6,
		GlassBottomRightCorner = 7,
		GlassLeftEdge = 8,
		GlassRightEdge = 9,
		GlassTopEdge = 10,
		GlassTopLeftCorner = 11,
		GlassTopRightCorner = 12,
		HorizontalDivider = 13,
		HorizontalDividerEnd = 14,
		HorizontalDividerStart = 15,
		IndexMask = 255,
		Left = 17,
		LeftEdge = 18,
		Middle = 19,
		Right = 20,
		RightEdge = 21,
		Top = 22,
		TopEdge = 23,
		TopLeft = 24,
		TopLeftCorner = 25,
		TopRight = 26,
		TopRightCorner = 27,
		VerticalDivider = 28,
		VerticalDividerEnd = 29,
		VerticalDividerStart = 30
	}

	[Flags]
	internal enum BorderFlags
	{
		AdornmentResizable = 1,
		AlternateStock = 2,
		BuiltIn = 4,
		DrawBefore = 8,
		ExternalCorners = 16,
		FillBackground = 32,
		Inner = 64,
		InnerExtra = 128,
		KindaBevel = 256,
		LookingGlass = 512,
		ModifiedLookingGlassBehaviour = 1024,
		NoSideImages = 2048,
		OutsideBorder = 4096,
		Stock = 8192,
		TileMask = 16384
	}

	[Flags]
	internal enum PieceFlags
	{
		FromLeft = 1,
		FromTop = 2,
		StretchHeight = 4,
		StretchWidth = 8
	}

	[Flags]
	internal enum StateFlags
	{
		FillBackground = 1,
		LookingGlass = 2,
		SkipBackground = 4
	}

	public enum GradientType
	{
		Horizontal = 0,
		Vertical = 1,
		ForwardDiagonal = 2,
		BackwardDiagonal = 3,
		Angled = 4,
		Radial = 5
	}

	public enum ImageBorderType
	{
		Emboss = 0
	}
}
