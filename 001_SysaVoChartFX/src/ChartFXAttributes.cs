/*
 * Declares internal contracts that chart parts share for numbering, layout metrics, hover tips,
 * timers and mouse input, plus the public file format codes and the event handler delegate types.
 * DrawHelpers.SetPositionRecursive uses IPositionable, assigning numbers through its write-only
 * property; the other interfaces and LayoutInfo carry no behaviour of their own.
 */
using System;
using System.Drawing;

namespace SysaVo.ChartFX
{
	/* Internal interfaces and structures */
	/// <exclude/>
	internal interface IPositionable
	{
		/// <summary>
		/// Write-only; SetPositionRecursive gives each item of a collection the next number in
		/// sequence.
		/// </summary>
		int Position { set; }
	}

	/// <exclude/>
	internal struct LayoutInfo
	{
		/// <summary>
		/// LayoutInfo is a struct, so assigning or passing it copies every field, and changes made
		/// to a copy do not reach the original.
		/// </summary>
		public int Left;
		public int Top;
		public int Right;
		public int Bottom;
		public int Spacing;
		public int Padding;
		public bool IsVisible;
		public int Level;
		public Size Extent;
		public int Margin;
	}

	/// <exclude/>
	internal interface IHoverTip
	{
		bool TryGetTip(Point point, ref string tip);
		bool IsTipEnabled();
	}

	/// <exclude/>
	internal interface ITimerControl : IDisposable
	{
		void StopTimer(int nextInterval, bool dispose);
		void StartTimer();
	}

	/// <exclude/>
	internal interface IMouseHandler
	{
		void OnMouseDown(MouseEventArgsX args);
		void OnMouseUp(MouseEventArgsX args);
		void OnMouseMove(MouseEventArgsX args);
	}

	public enum FileFormat : int
	{
		Binary = 0,
		BinaryTemplate = 1,
		XML = 2,
		Text = 3,
		Bitmap = 4,
		Metafile = 5,
		/// <summary>
		/// Codes are not contiguous: Unknown is -1 and CFX5 starts at 8, leaving 6 and 7 unused.
		/// </summary>
		Unknown = -1,
		CFX5 = 8,
		CFX504 = 9,
	}

	/* Event delegates */
	public delegate void AxisEventHandler(object sender, AxisEventArgs e);
	public delegate void AxisLabelEventHandler(object sender, AxisLabelEventArgs e);
	public delegate void ChangedByUserEventHandler(object sender, ChangedByUserEventArgs e);
	public delegate void CommandUIEventHandler(object sender, CommandUIEventArgs e);
	public delegate void GetTipEventHandler(object sender, GetTipEventArgs e);
	public delegate void MouseEventHandlerX(object sender, MouseEventArgsX e);
	public delegate void PaintMarkerEventHandler(object sender, PaintMarkerEventArgs e);
	public delegate void PointLabelEventHandler(object sender, PointLabelEventArgs e);
	public delegate void ProcessUrlEventHandler(object sender, ProcessUrlEventArgs e);
	public delegate void WHEventHandler(object sender, WHEventArgs e);
}
