// Stand-in for the control suite's check editor and colour picker editor, as part 013
// (UltraWinEditors) uses them.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>An editor for a checked, unchecked or indeterminate value.</summary>
	public class CheckEditor : Infragistics.Win.CheckEditor
	{
		public delegate void BeforeCheckStateChangedHandler(object sender, CancelEventArgs e);

		public delegate void AfterCheckStateChangedHandler(object sender, EventArgs e);

		private CheckState checkState = CheckState.Unchecked;
		private AppearanceHolder checkedAppearance, hotTrackingAppearance, indeterminateAppearance;

		public CheckEditor() { }

		public CheckEditor(EmbeddableEditorOwnerBase owner) : base(owner) { }

		public event BeforeCheckStateChangedHandler BeforeCheckStateChanged;

		public event AfterCheckStateChangedHandler AfterCheckStateChanged;

		private string text = string.Empty;

		/// <summary>The caption shown beside the check box.</summary>
		public string Text
		{
			get { return this.text; }
			set { this.text = value ?? string.Empty; }
		}

		public EditCheckStyle Style { get; set; }

		/// <summary>The check state; a change a handler cancels is not made.</summary>
		public CheckState CheckState
		{
			get { return this.checkState; }
			set
			{
				if (value == this.checkState)
					return;
				CancelEventArgs e = new CancelEventArgs();
				if (this.BeforeCheckStateChanged != null)
					this.BeforeCheckStateChanged(this, e);
				if (e.Cancel)
					return;
				this.checkState = value;
				if (this.AfterCheckStateChanged != null)
					this.AfterCheckStateChanged(this, EventArgs.Empty);
				this.OnValueChanged(EventArgs.Empty);
			}
		}

		/// <summary>True, false, or DBNull when indeterminate.</summary>
		public override object Value
		{
			get
			{
				return this.checkState == CheckState.Indeterminate ? (object)DBNull.Value : this.checkState == CheckState.Checked;
			}
			set
			{
				this.CheckState = value is bool ? ((bool)value ? CheckState.Checked : CheckState.Unchecked)
					: this.ThreeState ? CheckState.Indeterminate : CheckState.Unchecked;
			}
		}

		public override bool IsInputKey(Keys keyData) { return (keyData & Keys.KeyCode) == Keys.Space; }

		public override EmbeddableUIElementBase GetEmbeddableElement(UIElement parent, EmbeddableEditorOwnerBase owner, object ownerContext,
			bool includeEditElements, bool reserveSpaceForEditElements, bool drawAsActive, EmbeddableUIElementBase previousElement)
		{
			if (previousElement is CheckEditorUIElement && previousElement.Editor == this)
			{
				previousElement.Initialize(owner, ownerContext);
				return previousElement;
			}
			return new CheckEditorUIElement(parent, this, owner, ownerContext);
		}

		public AppearanceBase CheckedAppearance
		{
			get { return Holder(ref this.checkedAppearance).Appearance; }
			set { Holder(ref this.checkedAppearance).Appearance = value; }
		}

		public AppearanceBase HotTrackingAppearance
		{
			get { return Holder(ref this.hotTrackingAppearance).Appearance; }
			set { Holder(ref this.hotTrackingAppearance).Appearance = value; }
		}

		public AppearanceBase IndeterminateAppearance
		{
			get { return Holder(ref this.indeterminateAppearance).Appearance; }
			set { Holder(ref this.indeterminateAppearance).Appearance = value; }
		}

		public bool HasHotTrackingAppearance { get { return this.hotTrackingAppearance != null && this.hotTrackingAppearance.HasAppearance; } }

		public bool ShouldSerializeCheckedAppearance() { return this.checkedAppearance != null && this.checkedAppearance.ShouldSerialize(); }

		public bool ShouldSerializeHotTrackingAppearance() { return this.hotTrackingAppearance != null && this.hotTrackingAppearance.ShouldSerialize(); }

		public bool ShouldSerializeIndeterminateAppearance() { return this.indeterminateAppearance != null && this.indeterminateAppearance.ShouldSerialize(); }

		public void ResetCheckedAppearance() { if (this.checkedAppearance != null) this.checkedAppearance.Reset(); }

		public void ResetHotTrackingAppearance() { if (this.hotTrackingAppearance != null) this.hotTrackingAppearance.Reset(); }

		public void ResetIndeterminateAppearance() { if (this.indeterminateAppearance != null) this.indeterminateAppearance.Reset(); }

		private static AppearanceHolder Holder(ref AppearanceHolder holder)
		{
			if (holder == null)
				holder = new AppearanceHolder();
			return holder;
		}
	}

	/// <summary>The element of a check editor: the check box and its caption.</summary>
	public class CheckEditorUIElement : EmbeddableUIElementBase
	{
		private const int BoxSize = 13;

		public CheckEditorUIElement(UIElement parent, CheckEditor editor, EmbeddableEditorOwnerBase owner, object ownerContext)
			: base(parent, editor, owner, ownerContext) { }

		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			CheckEditor editor = (CheckEditor)this.Editor;
			Rectangle rect = this.Rect;
			Rectangle box = new Rectangle(rect.X + 2, rect.Y + (rect.Height - BoxSize) / 2, BoxSize, BoxSize);
			ButtonState state = editor.CheckState == CheckState.Checked ? ButtonState.Checked
				: editor.CheckState == CheckState.Indeterminate ? ButtonState.Checked | ButtonState.Inactive : ButtonState.Normal;
			ControlPaint.DrawCheckBox(drawParams.Graphics, box, state | ButtonState.Flat);
			Rectangle textRect = new Rectangle(box.Right + 4, rect.Y, Math.Max(0, rect.Right - box.Right - 4), rect.Height);
			Color color = drawParams.AppearanceData.GetForeColor(this.Enabled);
			TextRenderer.DrawText(drawParams.Graphics, editor.Text, drawParams.Font ?? Control.DefaultFont, textRect,
				color.IsEmpty ? SystemColors.ControlText : color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
		}
	}

	/// <summary>A custom colour of a colour picker.</summary>
	public class CustomColor
	{
	}

	/// <summary>The element of a colour picker: names colours for its text.</summary>
	public class EmbeddableColorPickerUIElement : EditorWithTextAndDropDownUIElementBase
	{
		public EmbeddableColorPickerUIElement(UIElement parentElement, EmbeddableEditorOwnerBase owner, EmbeddableEditorBase editor, object ownerContext)
			: base(parentElement, owner, editor, ownerContext, true, true, true, false) { }

		/// <summary>The colour's name, or its #RRGGBB value if it has none.</summary>
		public static string GetColorName(Color color)
		{
			return ColorTranslator.ToHtml(color);
		}
	}
}

namespace Infragistics.Win
{
	public partial class CheckEditor
	{
		public CheckEditor() { }

		public CheckEditor(EmbeddableEditorOwnerBase owner) : base(owner) { }
	}

	public partial class ColorPickerEditor
	{
		public ColorPickerEditor() { }

		public ColorPickerEditor(EmbeddableEditorOwnerBase owner) : base(owner) { }

		public Color DefaultColor { get; set; }

		public Infragistics.Win.UltraWinEditors.CustomColor[] CustomColors { get; set; }

		/// <summary>The colour being edited.</summary>
		public Color Color
		{
			get { return this.Value is Color ? (Color)this.Value : ColorFromString(Convert.ToString(this.Value), this.DefaultColor); }
			set { this.Value = value; }
		}

		protected override object ValueFromText(string text) { return ColorFromString(text, this.DefaultColor); }

		public override string DataValueToText(object dataValue, EmbeddableEditorOwnerBase owner, object ownerContext)
		{
			return dataValue is Color ? ColorTranslator.ToHtml((Color)dataValue) : base.DataValueToText(dataValue, owner, ownerContext);
		}

		/// <summary>The colour a name or #RRGGBB value stands for, or the default if it stands for none.</summary>
		public static Color ColorFromString(string text, Color defaultColor)
		{
			if (string.IsNullOrEmpty(text))
				return defaultColor;
			try
			{
				return ColorTranslator.FromHtml(text.Trim());
			}
			catch (Exception)
			{
				return defaultColor;
			}
		}
	}
}
