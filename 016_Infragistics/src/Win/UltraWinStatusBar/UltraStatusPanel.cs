using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// A panel of an UltraStatusBar: shows its text, the time, a key state, a button, a
	/// progress bar or a control, as its Style says.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class UltraStatusPanel : KeyedSubObjectBase
	{
		private const int DEFAULT_WIDTH = 100;

		private string text = string.Empty;
		private string displayText = null;
		private PanelStyle style = UltraStatusBar.DefaultPanelStyle;
		private PanelSizingMode sizingMode = PanelSizingMode.Fixed;
		private int width = DEFAULT_WIDTH;
		private int minWidth = 0;
		private bool visible = true;
		private bool enabled = true;
		private bool isChecked = false;
		private string toolTipText = string.Empty;
		private string dateTimeFormat = null;
		private DefaultableBoolean wrapText = DefaultableBoolean.Default;
		private UIElementBorderStyle borderStyle = UIElementBorderStyle.Default;
		private Size padding = Size.Empty;
		private AppearanceHolder appearanceHolder = null;
		private ProgressBarInfo progressBarInfo = null;
		private KeyStateInfo keyStateInfo = null;
		private MarqueeInfo marqueeInfo = null;
		private Control control = null;
		private UltraStatusBar statusBar = null;
		private bool hasPanelElement = false;
		private int autoSizeWidth = -1;

		public UltraStatusPanel() : this(string.Empty, string.Empty, UltraStatusBar.DefaultPanelStyle, null)
		{
		}

		public UltraStatusPanel(string key, string text, PanelStyle style, UltraStatusPanelsCollection panels) : base(key)
		{
			this.text = text ?? string.Empty;
			this.style = style;
		}

		#region Properties

		public UltraStatusBar UltraStatusBar { get { return this.statusBar; } }

		[Localizable(true)]
		public string Text
		{
			get { return this.text; }
			set
			{
				value = value ?? string.Empty;
				if (value == this.text)
					return;
				this.text = value;
				this.ResetFormattedText();
				this.NotifyPropChange(StatusBarPropertyIds.Text);
			}
		}

		public PanelStyle Style
		{
			get { return this.style; }
			set
			{
				if (value == this.style)
					return;
				this.style = value;
				this.ResetFormattedText();
				this.NotifyPropChange(StatusBarPropertyIds.Style);
			}
		}

		public PanelSizingMode SizingMode
		{
			get { return this.sizingMode; }
			set { if (value != this.sizingMode) { this.sizingMode = value; this.NotifyPropChange(StatusBarPropertyIds.SizingMode); } }
		}

		[DefaultValue(DEFAULT_WIDTH)]
		public int Width
		{
			get { return this.width; }
			set
			{
				value = Math.Max(value, this.minWidth);
				if (value != this.width) { this.width = value; this.NotifyPropChange(StatusBarPropertyIds.Width); }
			}
		}

		public int MinWidth
		{
			get { return this.minWidth; }
			set
			{
				if (value < 0)
					throw new ArgumentOutOfRangeException("value");
				if (value == this.minWidth)
					return;
				this.minWidth = value;
				if (this.width < value)
					this.width = value;
				this.NotifyPropChange(StatusBarPropertyIds.MinWidth);
			}
		}

		public bool Visible
		{
			get { return this.visible; }
			set { if (value != this.visible) { this.visible = value; this.NotifyPropChange(StatusBarPropertyIds.Visible); } }
		}

		public bool Enabled
		{
			get { return this.enabled; }
			set { if (value != this.enabled) { this.enabled = value; this.NotifyPropChange(StatusBarPropertyIds.Enabled); } }
		}

		public bool Checked
		{
			get { return this.isChecked; }
			set { if (value != this.isChecked) { this.isChecked = value; this.NotifyPropChange(StatusBarPropertyIds.Checked); } }
		}

		public string ToolTipText
		{
			get { return this.toolTipText; }
			set { this.toolTipText = value ?? string.Empty; this.NotifyPropChange(StatusBarPropertyIds.ToolTipText); }
		}

		/// <summary>Format of the date or time shown by Date and Time panels.</summary>
		public string DateTimeFormat
		{
			get { return this.dateTimeFormat; }
			set { this.dateTimeFormat = value; this.ResetFormattedText(); this.NotifyPropChange(StatusBarPropertyIds.DateTimeFormat); }
		}

		public DefaultableBoolean WrapText
		{
			get { return this.wrapText; }
			set { if (value != this.wrapText) { this.wrapText = value; this.NotifyPropChange(StatusBarPropertyIds.WrapText); } }
		}

		public UIElementBorderStyle BorderStyle
		{
			get { return this.borderStyle; }
			set { if (value != this.borderStyle) { this.borderStyle = value; this.NotifyPropChange(StatusBarPropertyIds.BorderStylePanel); } }
		}

		[Browsable(false)]
		public UIElementBorderStyle BorderStyleResolved
		{
			get
			{
				if (this.borderStyle != UIElementBorderStyle.Default)
					return this.borderStyle;
				if (this.statusBar != null && this.statusBar.BorderStylePanel != UIElementBorderStyle.Default)
					return this.statusBar.BorderStylePanel;
				return UltraStatusBar.FixedBorderStyle;
			}
		}

		public Size Padding
		{
			get { return this.padding; }
			set { if (value != this.padding) { this.padding = value; this.NotifyPropChange(StatusBarPropertyIds.Padding); } }
		}

		public AppearanceBase Appearance
		{
			get
			{
				if (this.appearanceHolder == null)
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				if (this.statusBar != null)
					this.appearanceHolder.Collection = this.statusBar.Appearances;
				return this.appearanceHolder.Appearance;
			}
			set
			{
				if (this.appearanceHolder != null && this.appearanceHolder.HasAppearance && value == this.appearanceHolder.Appearance)
					return;
				if (this.appearanceHolder == null)
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				this.appearanceHolder.Appearance = value;
				this.NotifyPropChange(StatusBarPropertyIds.Appearance);
			}
		}

		[Browsable(false)]
		public bool HasAppearance { get { return this.appearanceHolder != null && this.appearanceHolder.HasAppearance; } }

		public ProgressBarInfo ProgressBarInfo
		{
			get
			{
				if (this.progressBarInfo == null)
				{
					this.progressBarInfo = new ProgressBarInfo();
					this.progressBarInfo.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.progressBarInfo;
			}
		}

		public KeyStateInfo KeyStateInfo
		{
			get
			{
				if (this.keyStateInfo == null)
				{
					this.keyStateInfo = new KeyStateInfo();
					this.keyStateInfo.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.keyStateInfo;
			}
		}

		public MarqueeInfo MarqueeInfo
		{
			get
			{
				if (this.marqueeInfo == null)
				{
					this.marqueeInfo = new MarqueeInfo();
					this.marqueeInfo.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.marqueeInfo;
			}
		}

		/// <summary>The control that a ControlContainer panel hosts.</summary>
		public Control Control
		{
			get { return this.control; }
			set
			{
				if (value == this.control)
					return;
				Control old = this.control;
				this.control = value;
				if (this.statusBar != null)
				{
					if (old != null)
						this.statusBar.SetParentControl(old, null);
					if (value != null)
						this.statusBar.SetParentControl(value, this.statusBar);
				}
				this.NotifyPropChange(StatusBarPropertyIds.Control);
			}
		}

		/// <summary>The text the panel shows, as its style makes it.</summary>
		[Browsable(false)]
		public string DisplayText
		{
			get
			{
				if (this.displayText != null)
					return this.displayText;
				switch (this.style)
				{
					case PanelStyle.Date:
					case PanelStyle.Time:
						this.displayText = this.FormatDateTime(DateTime.Now);
						break;
					case PanelStyle.KeyState:
						this.displayText = this.KeyStateInfo.DisplayStyle == KeyStateDisplayStyle.ChangeText && !this.KeyStateInfo.Toggled
							? this.KeyStateInfo.OffTextResolved : this.KeyStateInfo.OnTextResolved;
						break;
					case PanelStyle.AutoStatusText:
						return this.text;
					default:
						return this.text;
				}
				return this.displayText;
			}
		}

		/// <summary>The width that shows the whole display text (and image) of the panel.</summary>
		[Browsable(false)]
		public int AutoSizeWidth
		{
			get
			{
				if (this.autoSizeWidth >= 0)
					return this.autoSizeWidth;
				Font font = this.statusBar != null ? this.statusBar.Font : Control.DefaultFont;
				string measured = this.DisplayText;
				int textWidth = string.IsNullOrEmpty(measured) ? 0 : TextRenderer.MeasureText(measured, font).Width;
				int result = textWidth + 2 * UIElement.BorderWidth(this.BorderStyleResolved) + 2 * this.padding.Width + 4;
				if (this.HasAppearance && this.Appearance.Image != null && this.statusBar != null)
					result += this.statusBar.ScaledImageSize.Width + 2;
				this.autoSizeWidth = Math.Max(result, this.minWidth);
				return this.autoSizeWidth;
			}
		}

		#endregion

		#region Methods

		public string FormatDateTime(DateTime dateTime)
		{
			if (!string.IsNullOrEmpty(this.dateTimeFormat))
				return dateTime.ToString(this.dateTimeFormat);
			return this.style == PanelStyle.Time ? dateTime.ToShortTimeString() : dateTime.ToShortDateString();
		}

		/// <summary>Sets the text shown (by the status bar, for its automatic panel styles).</summary>
		internal void UpdateDisplayText(string newText)
		{
			if (this.style == PanelStyle.AutoStatusText)
			{
				this.text = newText ?? string.Empty;
				this.displayText = null;
			}
			else if (this.style == PanelStyle.KeyState)
				this.displayText = null;
			else
				this.displayText = newText;
			this.OnResetCachePropertyValues();
			this.NotifyPropChange(StatusBarPropertyIds.Text);
		}

		internal void ResetFormattedText()
		{
			this.displayText = null;
			this.autoSizeWidth = -1;
		}

		internal void OnResetCachePropertyValues()
		{
			this.autoSizeWidth = -1;
		}

		internal void InitControl(UltraStatusBar owner)
		{
			this.statusBar = owner;
			if (this.control != null && owner != null)
				owner.SetParentControl(this.control, owner);
		}

		internal void UnhookStatusBar()
		{
			if (this.control != null && this.statusBar != null)
				this.control.Visible = false;
			this.statusBar = null;
		}

		/// <summary>Records whether the panel currently has an element; a hosted control shows only then.</summary>
		internal void SetPanelElement(bool hasElement)
		{
			this.hasPanelElement = hasElement;
			if (this.control != null && this.style == PanelStyle.ControlContainer)
				this.control.Visible = hasElement && this.visible;
		}

		public void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if (this.statusBar != null)
				this.statusBar.ResolvePanelAppearance(this, ref appearance, ref requestedProps);
			else if (this.HasAppearance)
				this.Appearance.MergeData(ref appearance, ref requestedProps);
		}

		/// <summary>Asks for a line number and moves the caret of the active rich text box there.</summary>
		internal void ShowCaretPositionDialog()
		{
			if (this.statusBar == null || (this.style != PanelStyle.CharacterPosition && this.style != PanelStyle.CursorPosition))
				return;
			Form form = this.statusBar.FindForm();
			RichTextBox richText = form == null ? null : form.ActiveControl as RichTextBox;
			if (richText == null)
				return;
			CancelablePanelEventArgs before = new CancelablePanelEventArgs(this);
			this.statusBar.RaiseStatusBarEvent(StatusBarEventIds.BeforeDisplayCharacterPositionDialog, before);
			if (before.Cancel)
				return;
			using (CaretPositionDialog dialog = new CaretPositionDialog())
			{
				dialog.InitializeDialog(richText);
				dialog.ShowDialog(form);
			}
			this.statusBar.RaiseStatusBarEvent(StatusBarEventIds.AfterDisplayCharacterPositionDialog, new PanelEventArgs(this));
		}

		/// <summary>The number of lines in the rich text box (1 when it is empty or missing).</summary>
		public static int GetLineCount(RichTextBox richText)
		{
			if (richText == null || richText.TextLength == 0)
				return 1;
			return richText.GetLineFromCharIndex(richText.TextLength) + 1;
		}

		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			if (this.keyStateInfo != null && propChange.Source == this.keyStateInfo)
			{
				this.ResetFormattedText();
				this.NotifyPropChange(StatusBarPropertyIds.KeyStateInfo, propChange);
			}
			else if (this.progressBarInfo != null && propChange.Source == this.progressBarInfo)
				this.NotifyPropChange(StatusBarPropertyIds.ProgressBarInfo, propChange);
			else if (this.marqueeInfo != null && propChange.Source == this.marqueeInfo)
				this.NotifyPropChange(StatusBarPropertyIds.MarqueeStyle, propChange);
			else
			{
				this.OnResetCachePropertyValues();
				this.NotifyPropChange(StatusBarPropertyIds.Appearance, propChange);
			}
		}

		protected override void OnDispose()
		{
			if (this.progressBarInfo != null)
				this.progressBarInfo.Dispose();
			if (this.keyStateInfo != null)
				this.keyStateInfo.Dispose();
			base.OnDispose();
		}

		public override string ToString()
		{
			return string.Format("UltraStatusPanel [{0}] {1}", this.Key, this.text);
		}

		#endregion
	}
}
