using System;
using System.ComponentModel;
using System.Drawing;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Settings of a Marquee panel, and where its text stands within the panel.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class MarqueeInfo : Infragistics.Shared.SubObjectBase
	{
		private MarqueeStyle style = MarqueeStyle.Scrolling;

		public MarqueeStyle MarqueeStyle
		{
			get { return this.style; }
			set { if (value != this.style) { this.style = value; this.NotifyPropChange(StatusBarPropertyIds.MarqueeStyle); } }
		}

		/// <summary>Whether the text is in view.</summary>
		[Browsable(false)]
		public bool IsItemVisible { get { return true; } }

		/// <summary>The rectangle of the text within the panel's area.</summary>
		public Rectangle GetItemRect(Rectangle rect)
		{
			return rect;
		}
	}
}
