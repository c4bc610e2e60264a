// Stand-in for the control suite's EmbeddableEditorOwnerBase: what an embedded editor asks of the
// control or cell that owns it. Part 013 (UltraWinEditors) overrides these; the defaults are
// those of an owner that sets nothing.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
	public abstract partial class EmbeddableEditorOwnerBase
	{
		/// <summary>Raised when a key is released in an editor of this owner.</summary>
		public event KeyEventHandler KeyUp;

		public virtual bool DesignMode { get { return false; } }

		public virtual object GetValue(object ownerContext) { return null; }

		public virtual Type GetDataType(object ownerContext) { return typeof(object); }

		public virtual Control GetControl(object ownerContext) { return null; }

		public virtual EmbeddableEditorBase GetEditor(object ownerContext) { return null; }

		public virtual bool IsEnabled(object ownerContext) { return true; }

		public virtual bool IsReadOnly(object ownerContext) { return false; }

		public virtual bool IsNullable(object ownerContext) { return true; }

		public virtual bool IsMultiLine(object ownerContext) { return false; }

		public virtual bool WrapText(object ownerContext) { return false; }

		public virtual bool ShouldDrawFocus(object ownerContext) { return false; }

		public virtual DefaultableBoolean DrawAsActive(object ownerContext) { return DefaultableBoolean.Default; }

		public virtual bool GetAutoEdit(object ownerContext) { return true; }

		public virtual bool MustSelectFromList(object ownerContext) { return false; }

		public virtual IValueList GetValueList(object ownerContext) { return null; }

		public virtual object GetMinValue(object ownerContext) { return null; }

		public virtual object GetMaxValue(object ownerContext) { return null; }

		public virtual bool GetMaxLength(object ownerContext, out int maxLength) { maxLength = 0; return false; }

		public virtual bool GetNullText(object ownerContext, out string nullText) { nullText = null; return false; }

		public virtual bool GetPasswordChar(object ownerContext, out char passwordChar) { passwordChar = '\0'; return false; }

		public virtual bool GetPromptChar(object ownerContext, out char promptChar) { promptChar = '_'; return false; }

		public virtual bool GetBorderStyle(object ownerContext, out UIElementBorderStyle borderStyle)
		{
			borderStyle = UIElementBorderStyle.Default;
			return false;
		}

		public virtual bool GetButtonStyle(object ownerContext, out UIElementButtonStyle buttonStyle)
		{
			buttonStyle = UIElementButtonStyle.Default;
			return false;
		}

		public virtual bool GetMaskInfo(object ownerContext, out string mask, out MaskMode dataMode, out MaskMode displayMode, out MaskMode clipMode)
		{
			mask = null;
			dataMode = displayMode = clipMode = MaskMode.Raw;
			return false;
		}

		public virtual void GetFormatInfo(object ownerContext, out string format, out IFormatProvider provider)
		{
			format = null;
			provider = null;
		}

		public virtual CharacterCasing GetCharacterCasing(object ownerContext) { return CharacterCasing.Normal; }

		public virtual ContextMenu GetContextMenu(object ownerContext) { return null; }

		public virtual EmbeddableElementDisplayStyle GetDisplayStyle(object ownerContext) { return EmbeddableElementDisplayStyle.Default; }

		public virtual ImageList GetImageList(object ownerContext) { return null; }

		public virtual Color GetImageTransparentColor(object ownerContext) { return Color.Transparent; }

		public virtual ScrollBars GetTextBoxScrollBars(object ownerContext) { return ScrollBars.None; }

		public virtual bool IsKeyMapped(Keys keyData, EmbeddableUIElementBase element) { return false; }

		/// <summary>Fills in the appearance of an area of the editor; true when the owner set anything.</summary>
		public virtual bool ResolveAppearance(object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps,
			EmbeddableEditorArea area, bool hotTracking, string customArea)
		{
			return false;
		}

		public virtual void OnEnterEditor(EmbeddableEditorBase editor) { }

		public virtual void OnLeaveEditor(EmbeddableEditorBase editor) { }

		/// <summary>Raises <see cref="KeyUp"/> for an editor of this owner.</summary>
		public void RaiseKeyUp(KeyEventArgs e)
		{
			if (this.KeyUp != null)
				this.KeyUp(this, e);
		}
	}
}
