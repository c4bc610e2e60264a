using System;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX {
	/* Internal enumerations */
	/// <exclude/>
	[Flags]
		internal enum AlignFlags : int
	{
		None = 0,
		AlignLeft = 1,
		AlignRight = 2,
		AlignTop = 4,
		FitAll = 7,
		/// <summary>
		/// Several names share a bit: Collapsed and Hidden are both 32768, and Disabled and Frozen
		/// are both 16384.
		/// </summary>
		Collapsed = 32768,
		Disabled = 16384,
		Locked = 8192,
		Frozen = 16384,
		Hidden = 32768,
	}

	/// <exclude/>
		internal enum Orientation : int
	{
		Horizontal = 1,
		Vertical = 2,
	}

	/// <exclude/>
	[Flags]
		internal enum ElementFlags : int
	{
		Enabled = 1,
		Hover = 32,
		Pressed = 64,
		Selected = 128,
		/// <summary>
		/// Active is the combination Hover | Pressed | Selected.
		/// </summary>
		Active = 224,
		Focused = 256,
		Shadow = 65536,
		Gradient = 131072,
		Outlined = 262144,
		Rounded = 524288,
		Dashed = 1048576,
		Hidden = 2097152,
		Locked = 4194304,
	}

	/// <exclude/>
	[Flags]
		internal enum TextFlags : int
	{
		None = 0,
		Left = 1,
		Right = 2,
		Top = 4,
		Bottom = 8,
		Center = 16,
		Middle = 32,
		Stretch = 64,
		Wrap = 128,
		Shrink = 256,
		Clip = 512,
		Truncate = 1024,
	}

	/// <exclude/>
		internal enum BorderEdges : int
	{
		Left = 1,
		Top = 2,
		Right = 4,
		Bottom = 8,
	}

	/// <exclude/>
		internal enum ViewMode : int
	{
		Default = 0,
		Compact = 1,
		Expanded = 2,
		Wide = 3,
		Tall = 4,
		Custom = 5,
	}

	/// <exclude/>
	[Flags]
		internal enum ChangeFlags : int
	{
		/// <summary>
		/// Nothing is defined for zero, so "no change" has no named value.
		/// </summary>
		Changed = 1,
	}

	/// <exclude/>
	[Flags]
		internal enum DockSides : int
	{
		Left = 1,
		Top = 2,
		Right = 4,
		Bottom = 8,
	}

	/// <exclude/>
	[Flags]
		internal enum PaintLayers : int
	{
		Background = 1,
		Grid = 2,
		Series = 4,
		Labels = 8,
		Legend = 16,
		Title = 32,
	}

	/// <exclude/>
	[Flags]
		internal enum ScrollFlags : int
	{
		Horizontal = 1,
		Vertical = 2,
		Wheel = 4,
		Keys = 8,
		Drag = 16,
	}

	/// <exclude/>
		internal enum SortDirection : int
	{
		Ascending = 0,
		Descending = 1,
	}
}

namespace SysaVo.ChartFX.Base {
	/// <exclude/>
		internal enum Capabilities : int
	{
		Option01 = 1,
		Option02 = 2,
		Option03 = 4,
		Option04 = 8,
		Option05 = 16,
		Option06 = 32,
		Option07 = 64,
		Option08 = 128,
		Option09 = 256,
		Option10 = 512,
		Option11 = 1024,
		Option12 = 2048,
		Option13 = 4096,
		Option14 = 8192,
		Option15 = 16384,
		Option16 = 32768,
		Option17 = 65536,
		Option18 = 131072,
		/// <summary>
		/// The values are not all single bits. Option19 jumps to bit 24, and Option26 and later are
		/// sums such as 1048576 + 2097152, so they overlap with earlier options.
		/// </summary>
		Option19 = 16777216,
		Option20 = 33554432,
		Option21 = 67108864,
		Option22 = 134217728,
		Option23 = 268435456,
		Option24 = 1048576,
		Option25 = 2097152,
		Option26 = 3145728,
		Option27 = 4194304,
		Option28 = 5242880,
		Option29 = 6291456,
		Option30 = 7340032,
		Option31 = 8388608,
		Option32 = 9437184,
		Option33 = 10485760,
		Option34 = 11534336,
	}
}
