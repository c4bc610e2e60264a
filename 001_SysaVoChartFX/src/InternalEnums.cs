/*
 * Declares internal flag and mode enumerations for layout, element state, text, borders, docking,
 * painting and scrolling, plus Capabilities in the Base namespace. Several enums give one number
 * more than one name, so a value alone does not tell which meaning is meant, and a bit test
 * matches every alias.
 */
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
		/// <summary>
		/// FitAll is AlignLeft | AlignRight | AlignTop (1 + 2 + 4).
		/// </summary>
		FitAll = 7,
		/// <summary>
		/// Collapsed equals Hidden (32768) and Disabled equals Frozen (16384); Left, Right and
		/// Center repeat 1, 2 and 4, so Center also tests as AlignTop.
		/// </summary>
		Collapsed = 32768,
		Disabled = 16384,
		Locked = 8192,
		Frozen = 16384,
		Hidden = 32768,
		Left = 1,
		Right = 2,
		Center = 4,
		HitTrack = 8,
		HitNumber = 16,
		HitTitle = 32,
	}

	/// <exclude/>
		public enum Orientation : int
	{
		/// <summary>
		/// Horizontal and LandScape share 1, Vertical and Portrait share 2, and Auto is 0, the
		/// value of an unset field.
		/// </summary>
		Horizontal = 1,
		Vertical = 2,
		Auto = 0,
		LandScape = 1,
		Portrait = 2,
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
		/// Active is Hover | Pressed | Selected (32 + 64 + 128), so masking with it is nonzero when
		/// any one of the three is set.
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
		ScaleChanged = 2,
		True = 4,
		ClearHtml = 8,
		NeedsReconfiguration = 16,
		HTTP_URL = 512,
		Layout = 1024,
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
		/// <summary>
		/// From here the values restart at 1, so HasData equals Left and UpdatePending equals
		/// Truncate.
		/// </summary>
		HasData = 1,
		KeepScale = 2,
		Cleared = 4,
		NoSeriesData = 8,
		GrowPoints = 16,
		BufferWrapped = 32,
		LoopForward = 64,
		LoopBackward = 128,
		PointsChanged = 256,
		SeriesChanged = 512,
		UpdatePending = 1024,
	}

	/// <exclude/>
		internal enum BorderEdges : int
	{
		Left = 1,
		Top = 2,
		Right = 4,
		Bottom = 8,
		DeleteAxis = 16,
		AutoScaling = 32,
		NoScaleReset = 64,
		ClearScale = 128,
		NoResults = 256,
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
		/// <summary>
		/// MouseX equals Expanded (2) and Data equals Tall (4).
		/// </summary>
		MouseX = 2,
		Data = 4,
	}

	/// <exclude/>
	[Flags]
		internal enum ChangeFlags : int
	{
		Changed = 1,
		isCustom = 1,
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
		Date = 1,
		IssueCode = 2,
		Validity = 4,
		ObsoleteDate = 8,
		Product = 16,
		Division = 32,
		Extra = 64,
		ExperimentalDate = 128,
		TypeCode = 256,
		Grace = 512,
		Obsolete3 = 1024,
		Obsolete2 = 2048,
		User = 4096,
		Signature = 8192,
		Obsolete1 = 16384,
		Mode = 32768,
		BaseKey = 65536,
		TrialKey = 131072,
		/// <summary>
		/// The values are not all single bits. Temporary jumps to bit 24, and Unlic and later are
		/// sums such as 1048576 + 2097152, so they overlap with earlier options.
		/// </summary>
		Temporary = 16777216,
		Pending = 33554432,
		Version = 67108864,
		AlternateLicense = 134217728,
		Unchecked = 268435456,
		/// <summary>
		/// These codes run from 1 to 11 times 1048576, a number held in bits 20 to 23 rather than
		/// separate bits.
		/// </summary>
		LicenseInvalid = 1048576,
		Expired = 2097152,
		Unlic = 3145728,
		NotFound = 4194304,
		NoAccess = 5242880,
		LicenseInvalidKeyFormat = 6291456,
		LicenseHashCreationFailure = 7340032,
		LicenseNoCrypto = 8388608,
		LicenseVerifyFailure = 9437184,
		LicenseKeyCheckFailure = 10485760,
		LicenseMissingSignature = 11534336,
		None = 0,
		OsVersion = 536870912,
	}
}
