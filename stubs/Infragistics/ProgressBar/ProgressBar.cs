// Stand-in for the control suite's progress bar (namespace Infragistics.Win.UltraWinProgressBar):
// the progress bar element that status bar panels and UltraProgressBar draw with, and the
// UltraProgressBar control that 019 uses.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinProgressBar
{
	public enum ProgressBarStyle { Continuous = 0, Segmented = 1 }

	public enum ProgressBarPropertyIds
	{
		Minimum, Maximum, Value, Style, Appearance, FillAppearance, LabelText, PercentFormat, ShowLabel, SegmentWidth, Step
	}

	/// <summary>What a progress bar element shows.</summary>
	public interface IProgressBarInfo
	{
		int Minimum { get; }
		int Maximum { get; }
		int Value { get; }
		ProgressBarStyle Style { get; }
		string Label { get; }
		string PercentFormat { get; }
		bool ShowLabel { get; }
		AppearanceBase Appearance { get; }
		bool HasAppearance { get; }
		AppearanceBase FillAppearance { get; }
		bool HasFillAppearance { get; }
		Orientation Orientation { get; }
		UIElementBorderStyle BorderStyle { get; }
		void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps);
		void ResolveFillAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps);
		IFormatProvider FormatInfo { get; }
		int SegmentWidth { get; }
	}

	/// <summary>Draws a progress bar: the background, the part filled to the value, and the label.</summary>
	public class ProgressBarUIElement : UIElement
	{
		private IProgressBarInfo info;

		public ProgressBarUIElement(UIElement parent, IProgressBarInfo info) : base(parent)
		{
			this.info = info;
		}

		public void Initialize(IProgressBarInfo info)
		{
			this.info = info;
		}

		public override UIElementBorderStyle BorderStyle { get { return this.info.BorderStyle; } }

		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			this.info.ResolveAppearance(ref appearance, ref requestedProps);
		}

		/// <summary>The part of the bar's inner area that the value fills.</summary>
		public Rectangle FillRect
		{
			get
			{
				Rectangle inner = this.RectInsideBorders;
				int range = this.info.Maximum - this.info.Minimum;
				double fraction = range <= 0 ? 0 : Math.Max(0, Math.Min(1, (this.info.Value - this.info.Minimum) / (double)range));
				if (this.info.Orientation == Orientation.Vertical)
				{
					int height = (int)Math.Round(inner.Height * fraction);
					return new Rectangle(inner.X, inner.Bottom - height, inner.Width, height);
				}
				return new Rectangle(inner.X, inner.Y, (int)Math.Round(inner.Width * fraction), inner.Height);
			}
		}

		/// <summary>The label with its tokens replaced by the current values.</summary>
		public string LabelText
		{
			get
			{
				int range = this.info.Maximum - this.info.Minimum;
				double fraction = range <= 0 ? 0 : (this.info.Value - this.info.Minimum) / (double)range;
				string format = string.IsNullOrEmpty(this.info.PercentFormat) ? "P0" : this.info.PercentFormat;
				return (this.info.Label ?? string.Empty)
					.Replace("[Formatted]", fraction.ToString(format, this.info.FormatInfo))
					.Replace("[Value]", this.info.Value.ToString(this.info.FormatInfo))
					.Replace("[Minimum]", this.info.Minimum.ToString(this.info.FormatInfo))
					.Replace("[Maximum]", this.info.Maximum.ToString(this.info.FormatInfo));
			}
		}

		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			AppearanceData fill = new AppearanceData();
			AppearancePropFlags requested = AppearancePropFlags.AllRenderingRelated;
			this.info.ResolveFillAppearance(ref fill, ref requested);
			Rectangle fillRect = this.FillRect;
			using (Brush brush = new SolidBrush(fill.BackColor))
			{
				int segment = this.info.SegmentWidth > 0 ? this.info.SegmentWidth : Math.Max(2, fillRect.Height * 2 / 3);
				if (this.info.Style == ProgressBarStyle.Segmented && this.info.Orientation == Orientation.Horizontal)
					for (int x = fillRect.X; x < fillRect.Right; x += segment + 2)
						drawParams.Graphics.FillRectangle(brush, x, fillRect.Y, Math.Min(segment, fillRect.Right - x), fillRect.Height);
				else
					drawParams.Graphics.FillRectangle(brush, fillRect);
			}

			if (!this.info.ShowLabel)
				return;
			string label = this.LabelText;
			if (label.Length == 0)
				return;
			Rectangle inner = this.RectInsideBorders;
			TextFormatFlags flags = TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine;
			Font font = drawParams.Font ?? Control.DefaultFont;
			// The label takes the bar's fore colour outside the fill and the fill's fore colour over it.
			TextRenderer.DrawText(drawParams.Graphics, label, font, inner, drawParams.AppearanceData.ForeColor, flags);
			Region clip = drawParams.Graphics.Clip;
			drawParams.Graphics.SetClip(fillRect, System.Drawing.Drawing2D.CombineMode.Intersect);
			TextRenderer.DrawText(drawParams.Graphics, label, font, inner, fill.ForeColor, flags);
			drawParams.Graphics.Clip = clip;
		}
	}

	/// <summary>A progress bar control with a label that shows the value formatted.</summary>
	[DefaultProperty("Value")]
	public class UltraProgressBar : UltraControlBase, IProgressBarInfo, IImageListProvider
	{
		private int minimum = 0, maximum = 100, value = 0, step = 10, segmentWidth = -1;
		private ProgressBarStyle style = ProgressBarStyle.Segmented;
		private string percentFormat = "P0";
		private bool showLabel = true;
		private Orientation orientation = Orientation.Horizontal;
		private UIElementBorderStyle borderStyle = UIElementBorderStyle.Inset;
		private readonly AppearanceHolder appearance = new AppearanceHolder();
		private readonly AppearanceHolder fillAppearance = new AppearanceHolder();
		private ControlElement controlElement;

		public UltraProgressBar()
		{
			this.SetStyle(ControlStyles.Selectable, false);
			this.Text = "[Formatted]";
			this.appearance.SubObjectPropChanged += this.OnAppearanceChanged;
			this.fillAppearance.SubObjectPropChanged += this.OnAppearanceChanged;
		}

		private void OnAppearanceChanged(PropChangeInfo propChange) { this.Invalidate(); }

		protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				if (this.controlElement == null || this.controlElement.Disposed)
					this.controlElement = new ControlElement(this);
				return this.controlElement;
			}
		}

		protected override Size DefaultSize { get { return new Size(100, 23); } }

		public int Minimum
		{
			get { return this.minimum; }
			set
			{
				this.minimum = value;
				if (this.maximum < value) this.maximum = value;
				if (this.value < value) this.value = value;
				this.Invalidate();
			}
		}

		public int Maximum
		{
			get { return this.maximum; }
			set
			{
				this.maximum = value;
				if (this.minimum > value) this.minimum = value;
				if (this.value > value) this.value = value;
				this.Invalidate();
			}
		}

		public int Value
		{
			get { return this.value; }
			set
			{
				if (value < this.minimum || value > this.maximum)
					throw new ArgumentOutOfRangeException("Value", value, "Value must lie between Minimum and Maximum.");
				if (value == this.value)
					return;
				this.value = value;
				this.Invalidate();
				this.Update();
			}
		}

		[DefaultValue(10)]
		public int Step { get { return this.step; } set { this.step = value; } }

		public void PerformStep() { this.Value = Math.Min(this.maximum, Math.Max(this.minimum, this.value + this.step)); }

		public ProgressBarStyle Style { get { return this.style; } set { this.style = value; this.Invalidate(); } }

		/// <summary>The label; the same as Text.</summary>
		public string Label { get { return this.Text; } set { this.Text = value; } }

		public string PercentFormat { get { return this.percentFormat; } set { this.percentFormat = value; this.Invalidate(); } }

		public bool ShowLabel { get { return this.showLabel; } set { this.showLabel = value; this.Invalidate(); } }

		public int SegmentWidth { get { return this.segmentWidth; } set { this.segmentWidth = value; this.Invalidate(); } }

		public Orientation Orientation { get { return this.orientation; } set { this.orientation = value; this.Invalidate(); } }

		public UIElementBorderStyle BorderStyle { get { return this.borderStyle; } set { this.borderStyle = value; this.Invalidate(); } }

		public IFormatProvider FormatInfo { get; set; }

		public AppearanceBase Appearance { get { return this.appearance.Appearance; } set { this.appearance.Appearance = value; } }

		[Browsable(false)]
		public bool HasAppearance { get { return this.appearance.HasAppearance; } }

		public AppearanceBase FillAppearance { get { return this.fillAppearance.Appearance; } set { this.fillAppearance.Appearance = value; } }

		[Browsable(false)]
		public bool HasFillAppearance { get { return this.fillAppearance.HasAppearance; } }

		public ImageList ImageList { get; set; }

		protected override void OnTextChanged(EventArgs e)
		{
			this.Invalidate();
			base.OnTextChanged(e);
		}

		void IProgressBarInfo.ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if (this.HasAppearance)
				this.Appearance.MergeData(ref appearance, ref requestedProps);
			if ((requestedProps & AppearancePropFlags.BackColor) != 0 && !appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor))
				appearance.BackColor = this.BackColor;
			ResolveAppearance(this, ref appearance, ref requestedProps);
		}

		void IProgressBarInfo.ResolveFillAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			ResolveFillAppearance(this, ref appearance, ref requestedProps);
		}

		/// <summary>The bar's appearance: its own settings, then the standard colours.</summary>
		public static void ResolveAppearance(IProgressBarInfo info, ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if (info.HasAppearance)
				info.Appearance.MergeData(ref appearance, ref requestedProps);
			if ((requestedProps & AppearancePropFlags.BackColor) != 0 && !appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor))
				appearance.BackColor = SystemColors.Control;
			if ((requestedProps & AppearancePropFlags.ForeColor) != 0 && !appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor))
				appearance.ForeColor = SystemColors.ControlText;
			requestedProps &= ~(AppearancePropFlags.BackColor | AppearancePropFlags.ForeColor);
		}

		/// <summary>The filled part's appearance: its own settings, then the highlight colours.</summary>
		public static void ResolveFillAppearance(IProgressBarInfo info, ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if (info.HasFillAppearance)
				info.FillAppearance.MergeData(ref appearance, ref requestedProps);
			if ((requestedProps & AppearancePropFlags.BackColor) != 0 && !appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor))
				appearance.BackColor = SystemColors.Highlight;
			if ((requestedProps & AppearancePropFlags.ForeColor) != 0 && !appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor))
				appearance.ForeColor = SystemColors.HighlightText;
			requestedProps &= ~(AppearancePropFlags.BackColor | AppearancePropFlags.ForeColor);
		}

		private class ControlElement : ControlUIElementBase
		{
			private readonly UltraProgressBar owner;
			private ProgressBarUIElement bar;

			public ControlElement(UltraProgressBar owner) : base(owner, owner)
			{
				this.owner = owner;
			}

			protected override void PositionChildElements()
			{
				if (this.bar == null)
					this.bar = new ProgressBarUIElement(this, this.owner);
				this.bar.Rect = this.Rect;
				this.childElementsCollection = null;
				this.ChildElements.Add(this.bar);
			}
		}
	}
}
