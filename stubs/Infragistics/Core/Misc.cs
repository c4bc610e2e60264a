// Stand-in for smaller pieces of the control suite's core (namespace Infragistics.Win): provider
// interfaces, margins, event manager, drawing helpers and theme hooks (no themes here).
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Infragistics.Shared;

namespace Infragistics.Win
{
	public partial interface IUltraControl { }

	public partial interface IUltraControlElement { }

	public partial interface IImageListProvider
	{
		ImageList ImageList { get; }
	}

	public partial interface IStatusBar
	{
		bool AutoSense { get; set; }
		string StatusText { get; set; }
	}

	public partial class PropertyChangedEventArgs : EventArgs
	{
		public PropertyChangedEventArgs(PropChangeInfo changeInfo) { this.ChangeInfo = changeInfo; }

		public PropChangeInfo ChangeInfo { get; private set; }
	}

	public delegate void PropertyChangedEventHandler(object sender, PropertyChangedEventArgs e);

	public delegate void PropChangeEventHandler(object sender, PropChangeInfo propChange);

	public partial struct MouseMessageInfo { }

	/// <summary>Margins (left, top, right, bottom) around an area.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public partial class UIElementMargins : SubObjectBase, ICloneable
	{
		private int left, top, right, bottom;

		private enum PropIds { Margins }

		public UIElementMargins(int left, int top, int right, int bottom)
		{
			this.left = left;
			this.top = top;
			this.right = right;
			this.bottom = bottom;
		}

		public int Left { get { return this.left; } set { this.left = value; this.NotifyPropChange(PropIds.Margins); } }
		public int Top { get { return this.top; } set { this.top = value; this.NotifyPropChange(PropIds.Margins); } }
		public int Right { get { return this.right; } set { this.right = value; this.NotifyPropChange(PropIds.Margins); } }
		public int Bottom { get { return this.bottom; } set { this.bottom = value; this.NotifyPropChange(PropIds.Margins); } }

		public int Width { get { return this.left + this.right; } }
		public int Height { get { return this.top + this.bottom; } }

		public object Clone() { return new UIElementMargins(this.left, this.top, this.right, this.bottom); }

		public override bool Equals(object obj)
		{
			UIElementMargins other = obj as UIElementMargins;
			return other != null && other.left == this.left && other.top == this.top && other.right == this.right && other.bottom == this.bottom;
		}

		public override int GetHashCode() { return this.left ^ (this.top << 8) ^ (this.right << 16) ^ (this.bottom << 24); }

		public static Rectangle operator -(Rectangle rect, UIElementMargins margins)
		{
			if (margins == null)
				return rect;
			return new Rectangle(rect.X + margins.left, rect.Y + margins.top,
				rect.Width - margins.Width, rect.Height - margins.Height);
		}

		public override string ToString()
		{
			return string.Format("{0}, {1}, {2}, {3}", this.left, this.top, this.right, this.bottom);
		}
	}

	/// <summary>Keeps, per event id, whether the event is enabled and how often it is in progress.</summary>
	public abstract partial class EventManagerBase
	{
		private readonly bool[] disabled;
		private readonly int[] inProgress;

		protected EventManagerBase(int eventCount)
		{
			this.disabled = new bool[eventCount];
			this.inProgress = new int[eventCount];
			this.AllEventsEnabled = true;
		}

		public bool AllEventsEnabled { get; set; }

		public bool IsEnabled(int eventIndex) { return this.AllEventsEnabled && !this.disabled[eventIndex]; }

		protected bool IsEnabled(int[] eventIndexes)
		{
			foreach (int index in eventIndexes)
				if (!this.IsEnabled(index))
					return false;
			return true;
		}

		public void SetEnabled(int eventIndex, bool enabled) { this.disabled[eventIndex] = !enabled; }

		protected void SetEnabled(int[] eventIndexes, bool enabled)
		{
			foreach (int index in eventIndexes)
				this.SetEnabled(index, enabled);
		}

		public bool InProgress(int eventIndex) { return this.inProgress[eventIndex] > 0; }

		protected void IncrementInProgress(int eventIndex) { this.inProgress[eventIndex]++; }

		protected void DecrementInProgress(int eventIndex)
		{
			if (this.inProgress[eventIndex] > 0)
				this.inProgress[eventIndex]--;
		}
	}

	public static partial class Utilities
	{
		public static System.Windows.Forms.Timer CreateTimer() { return new System.Windows.Forms.Timer(); }
	}

	/// <summary>Pens and offsets used when drawing.</summary>
	public partial class DrawCache
	{
		public enum PenType { Solid, Dotted, ActiveCellTracker }

		/// <summary>How far a pressed button's text moves.</summary>
		public static Size GetButtonTextOffset(UIElementButtonState state, UIElementButtonStyle style, UIElementButtonType type)
		{
			return (state & (UIElementButtonState.MouseDown | UIElementButtonState.StateButtonDown)) != 0 ? new Size(1, 1) : Size.Empty;
		}

		public static Size GetButtonImageOffset(UIElementButtonState state, UIElementButtonStyle style, UIElementButtonType type)
		{
			return GetButtonTextOffset(state, style, type);
		}
	}

	public static partial class DrawUtility
	{
		/// <summary>The style an element draws for a setting; Default gives no border.</summary>
		public static UIElementBorderStyle AdjustBorderStyle(UIElementBorderStyle style, UIElement element)
		{
			return style == UIElementBorderStyle.Default ? UIElementBorderStyle.None : style;
		}

		public static UIElementButtonStyle AdjustedButtonStyle(UIElementButtonStyle style, UIElement element)
		{
			return style == UIElementButtonStyle.Default ? UIElementButtonStyle.Button3D : style;
		}
	}

	public partial class ThemedStatusBar
	{
		public enum StatusBarItem { Border, Pane, GripperPane }
	}

	/// <summary>Operating-system theme drawing; no themes are drawn here, so every call reports false.</summary>
	public static partial class XPThemes
	{
		public static partial class StatusBar
		{
			public static bool DrawStatusBarItem(ThemedStatusBar.StatusBarItem item, ref UIElementDrawParams drawParams, Rectangle rect, Rectangle invalidRect)
			{
				return false;
			}
		}
	}

	public partial class UltraControlDesigner : ControlDesigner { }
}

namespace Infragistics.Win.UltraWinDock
{
	public partial interface IDockingArea
	{
		int PriorityLevel { get; }
	}

	public partial class DockingAreaManager
	{
		public const int PRIORITY_LEVEL_STATUSBAR = 1000;
		public const int PRIORITY_LEVEL_UNPINNED_TAB_AREA_HORIZONTAL = 900;
		public const int PRIORITY_LEVEL_UNPINNED_TAB_AREA_VERTICAL = 800;
		public const int PRIORITY_LEVEL_DOCKED_WINDOW = 500;
	}
}

namespace Infragistics.Win.Serialization
{
	public abstract partial class Binder : System.Runtime.Serialization.SerializationBinder { }
}

namespace Infragistics.Shared.Serialization
{
	public static partial class Utils { }
}
