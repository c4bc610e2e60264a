// Stand-in for the control suite's core enumerations (namespace Infragistics.Win).
using System;

namespace Infragistics.Win
{
	public enum DefaultableBoolean { Default = 0, True = 1, False = 2 }

	public enum HAlign { Default = 0, Left = 1, Center = 2, Right = 3 }

	public enum VAlign { Default = 0, Top = 1, Middle = 2, Bottom = 3 }

	public enum AlphaBlendMode { Default = 0, Optimized = 1, Standard = 2, Disabled = 3 }

	public enum ScaleImage { Default = 0, Never = 1, OnlyWhenNeeded = 2, Always = 3 }

	public enum ImageBackgroundStyle { Default = 0, Centered = 1, Stretched = 2, Tiled = 3 }

	public enum TextPlacement { Default = 0, LeftOfImage = 1, RightOfImage = 2, AboveImage = 3, BelowImage = 4 }

	public enum MaskMode { Raw = 0, IncludeLiterals = 1, IncludePromptChars = 2, IncludeBoth = 3 }

	public enum UIElementBorderStyle
	{
		Default = 0, None = 1, Solid = 2, Dashed = 3, Inset = 4, InsetSoft = 5,
		Raised = 6, RaisedSoft = 7, Etched = 8, Dotted = 9
	}

	public enum UIElementButtonStyle
	{
		Default = 0, Flat = 1, Borderless = 2, Button = 3, Popup = 4, PopupBorderless = 5,
		PopupSoftBorderless = 6, FlatBorderless = 7, WindowsXPCommandButton = 8, WindowsVista = 9,
		Button3D = 10, ComboDropDownButton = 11
	}

	public enum UIElementButtonType { Default = 0, Button = 1, PushButton = 2, CheckButton = 3 }

	[Flags]
	public enum UIElementButtonState { None = 0, MouseOver = 1, MouseDown = 2, StateButtonDown = 4 }

	[Flags]
	public enum AppearancePropFlags : long
	{
		None = 0,
		Empty = 0,
		BackColor = 1 << 0,
		BackColorDisabled = 1 << 1,
		ForeColor = 1 << 2,
		ForeColorDisabled = 1 << 3,
		BorderColor = 1 << 4,
		BorderColor3DBase = 1 << 5,
		BorderAlpha = 1 << 6,
		Image = 1 << 7,
		ImageHAlign = 1 << 8,
		ImageVAlign = 1 << 9,
		TextHAlign = 1 << 10,
		TextVAlign = 1 << 11,
		TextTrimming = 1 << 12,
		Cursor = 1 << 13,
		ImageBackground = 1 << 14,
		ImageBackgroundStyle = 1 << 15,
		ImageBackgroundAlpha = 1 << 16,
		ShowBorderShadow = 1 << 17,
		FontBold = 1 << 18,
		FontItalic = 1 << 19,
		FontUnderline = 1 << 20,
		FontStrikeout = 1 << 21,
		FontName = 1 << 22,
		FontSize = 1 << 23,
		FontData = FontBold | FontItalic | FontUnderline | FontStrikeout | FontName | FontSize,
		AllRenderingRelated = (1 << 24) - 1,
		AllRender = AllRenderingRelated,
	}

	public enum AppearancePropIds
	{
		BackColor, BackColorDisabled, ForeColor, ForeColorDisabled, BorderColor, BorderColor3DBase,
		Image, ImageHAlign, ImageVAlign, TextHAlign, TextVAlign, TextTrimming, FontData, Cursor,
		ImageBackground, ImageBackgroundStyle, Picture, ImageSize
	}
}

namespace Infragistics.Win
{
	public enum TextTrimming { Default = 0, None = 1, Character = 2, Word = 3, EllipsisCharacter = 4, EllipsisWord = 5, EllipsisPath = 6, EllipsisWithin = 7 }
}
