// Stand-in for the control suite's embeddable editors, as part 013 (UltraWinEditors) uses them:
// the editor's owner, edit mode with a WinForms TextBox put over the editor's element, the
// editor's events, and the text, drop-down, colour and check editors.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;

namespace Infragistics.Win
{
	public abstract partial class EmbeddableEditorBase
	{
		private EmbeddableUIElementBase editElement;

		protected EmbeddableEditorBase() { }

		protected EmbeddableEditorBase(EmbeddableEditorOwnerBase owner) { this.DefaultOwner = owner; }

		/// <summary>The owner the editor was created for, if any.</summary>
		public EmbeddableEditorOwnerBase DefaultOwner { get; private set; }

		public event EventHandler ValueChanged;
		public event CancelEventHandler BeforeEnterEditMode;
		public event EventHandler AfterEnterEditMode;
		public event BeforeExitEditModeEventHandler BeforeExitEditMode;
		public event EventHandler AfterExitEditMode;
		public event KeyEventHandler KeyDown;
		public event KeyPressEventHandler KeyPress;
		public event KeyEventHandler KeyUp;

		/// <summary>Whether the editor's current edit text is a valid value.</summary>
		public virtual bool IsValid { get { return true; } }

		/// <summary>Whether the editor keeps the focus.</summary>
		public virtual bool Focused { get { return false; } }

		public virtual bool IsInputKey(Keys keyData) { return false; }

		protected void OnValueChanged(EventArgs e)
		{
			if (this.ValueChanged != null)
				this.ValueChanged(this, e);
		}

		protected void OnKeyDown(KeyEventArgs e) { if (this.KeyDown != null) this.KeyDown(this, e); }

		protected void OnKeyPress(KeyPressEventArgs e) { if (this.KeyPress != null) this.KeyPress(this, e); }

		protected void OnKeyUp(KeyEventArgs e) { if (this.KeyUp != null) this.KeyUp(this, e); }

		/// <summary>Starts editing the value the element shows; false if a handler cancelled it.</summary>
		public bool EnterEditMode(EmbeddableUIElementBase element)
		{
			if (this.inEditMode || element == null)
				return this.inEditMode;
			CancelEventArgs e = new CancelEventArgs();
			if (this.BeforeEnterEditMode != null)
				this.BeforeEnterEditMode(this, e);
			if (e.Cancel)
				return false;
			this.editElement = element;
			this.value = element.Owner == null ? this.value : element.Owner.GetValue(element.OwnerContext);
			this.inEditMode = true;
			this.OnEnterEditMode(element);
			if (element.Owner != null)
				element.Owner.OnEnterEditor(this);
			if (this.AfterEnterEditMode != null)
				this.AfterEnterEditMode(this, EventArgs.Empty);
			return true;
		}

		/// <summary>Ends editing, keeping the edited value if asked; false if a handler kept the editor editing.</summary>
		public bool ExitEditMode(bool forceExit, bool applyChanges)
		{
			if (!this.inEditMode)
				return true;
			BeforeExitEditModeEventArgs e = new BeforeExitEditModeEventArgs(forceExit, !applyChanges);
			if (this.BeforeExitEditMode != null)
				this.BeforeExitEditMode(this, e);
			if (e.Cancel && !forceExit)
				return false;
			this.OnExitEditMode(applyChanges);
			this.inEditMode = false;
			EmbeddableUIElementBase element = this.editElement;
			this.editElement = null;
			if (element != null && element.Owner != null)
				element.Owner.OnLeaveEditor(this);
			if (element != null)
				element.DirtyChildElements(true);
			if (this.AfterExitEditMode != null)
				this.AfterExitEditMode(this, EventArgs.Empty);
			return true;
		}

		/// <summary>Called when edit mode starts, to show the editing control.</summary>
		protected virtual void OnEnterEditMode(EmbeddableUIElementBase element) { }

		/// <summary>Called when edit mode ends, to hide the editing control and take its value.</summary>
		protected virtual void OnExitEditMode(bool applyChanges) { }
	}

	public partial class EmbeddableUIElementBase
	{
		private bool isHotTracking;

		/// <summary>Raised when the mouse is pressed on the element.</summary>
		public event EmbeddableMouseDownEventHandler MouseDown;

		/// <summary>Whether the mouse is over the element.</summary>
		public bool IsHotTracking { get { return this.isHotTracking; } }

		protected override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
		{
			if (this.MouseDown != null)
			{
				EmbeddableMouseDownEventArgs args = new EmbeddableMouseDownEventArgs(e, false);
				this.MouseDown(this, args);
				if (args.EatMessage)
					return false;
			}
			return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
		}

		protected override void OnMouseEnter() { this.isHotTracking = true; base.OnMouseEnter(); }

		protected override void OnMouseLeave() { this.isHotTracking = false; base.OnMouseLeave(); }
	}

	/// <summary>Takes the keys that its editor's text box does not handle itself.</summary>
	public partial interface IEmbeddableTextBoxListener
	{
		void OnKeyDown(KeyEventArgs e);
	}

	public partial class EditorWithText : IEmbeddableTextBoxListener
	{
		private TextBox textBox;

		public EditorWithText() { }

		public EditorWithText(EmbeddableEditorOwnerBase owner) : base(owner) { }

		public bool AcceptsReturn { get; set; }

		public bool AcceptsTab { get; set; }

		public ScrollBars ScrollBars { get; set; }

		private bool droppedDown;

		public event CancelEventHandler BeforeDropDown;
		public event EventHandler AfterDropDown;
		public event EventHandler AfterCloseUp;
		public event EventHandler SelectionChanged;
		public event EventHandler SelectionChangeCommitted;

		/// <summary>Whether the drop-down of the editor is open.</summary>
		public bool IsDroppedDown { get { return this.droppedDown; } }

		/// <summary>Opens the drop-down; false if a handler cancelled it.</summary>
		public virtual bool DropDown()
		{
			if (this.droppedDown)
				return true;
			CancelEventArgs e = new CancelEventArgs();
			if (this.BeforeDropDown != null)
				this.BeforeDropDown(this, e);
			if (e.Cancel)
				return false;
			this.droppedDown = true;
			if (this.AfterDropDown != null)
				this.AfterDropDown(this, EventArgs.Empty);
			return true;
		}

		/// <summary>Closes the drop-down.</summary>
		public virtual void CloseUp()
		{
			if (!this.droppedDown)
				return;
			this.droppedDown = false;
			if (this.AfterCloseUp != null)
				this.AfterCloseUp(this, EventArgs.Empty);
		}

		/// <summary>Raises <see cref="SelectionChanged"/>.</summary>
		protected void OnSelectionChanged(EventArgs e)
		{
			if (this.SelectionChanged != null)
				this.SelectionChanged(this, e);
		}

		/// <summary>The text box the editor edits in.</summary>
		public Control TextBox
		{
			get
			{
				if (this.textBox == null)
				{
					this.textBox = new TextBox();
					this.textBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
					this.textBox.Visible = false;
					this.textBox.KeyDown += delegate(object sender, KeyEventArgs e) { this.OnKeyDown(e); };
					this.textBox.KeyPress += delegate(object sender, KeyPressEventArgs e) { this.OnKeyPress(e); };
					this.textBox.KeyUp += delegate(object sender, KeyEventArgs e) { this.OnKeyUp(e); };
					this.textBox.TextChanged += delegate { if (this.IsInEditMode) this.SetEditValue(this.textBox.Text); };
				}
				return this.textBox;
			}
		}

		public override bool CanFocus { get { return this.IsInEditMode && this.textBox != null && this.textBox.Visible; } }

		public override bool Focused { get { return this.textBox != null && this.textBox.Focused; } }

		public override bool Focus() { return this.CanFocus && this.textBox.Focus(); }

		public override object Value
		{
			get { return base.Value; }
			set
			{
				// While editing, the text box holds the value: its change sets the value.
				string text = this.DataValueToText(value, null, null);
				if (this.IsInEditMode && this.textBox != null && this.textBox.Text != text)
				{
					this.textBox.Text = text;
					return;
				}
				if (object.Equals(base.Value, value))
					return;
				base.Value = value;
				this.OnValueChanged(EventArgs.Empty);
			}
		}

		private void SetEditValue(string text)
		{
			object value = this.ValueFromText(text);
			if (object.Equals(base.Value, value))
				return;
			base.Value = value;
			this.OnValueChanged(EventArgs.Empty);
		}

		/// <summary>The value the edited text stands for.</summary>
		protected virtual object ValueFromText(string text) { return text; }

		/// <summary>The type of the element the editor puts into its owner.</summary>
		public virtual Type GetEmbeddableElementType() { return typeof(EditorWithTextUIElement); }

		public override EmbeddableUIElementBase GetEmbeddableElement(UIElement parent, EmbeddableEditorOwnerBase owner, object ownerContext,
			bool includeEditElements, bool reserveSpaceForEditElements, bool drawAsActive, EmbeddableUIElementBase previousElement)
		{
			if (previousElement != null && previousElement.GetType() == this.GetEmbeddableElementType() && previousElement.Editor == this)
			{
				previousElement.Initialize(owner, ownerContext);
				return previousElement;
			}
			return this.CreateEmbeddableElement(parent, owner, ownerContext);
		}

		/// <summary>Creates the element the editor puts into its owner.</summary>
		protected virtual EmbeddableUIElementBase CreateEmbeddableElement(UIElement parent, EmbeddableEditorOwnerBase owner, object ownerContext)
		{
			return new EditorWithTextUIElement(parent, this, owner, ownerContext);
		}

		protected override void OnEnterEditMode(EmbeddableUIElementBase element)
		{
			Control host = element.Control;
			TextBox box = (TextBox)this.TextBox;
			box.Text = this.DataValueToText(this.Value, element.Owner, element.OwnerContext);
			if (element.Owner != null)
			{
				char passwordChar;
				if (element.Owner.GetPasswordChar(element.OwnerContext, out passwordChar))
					box.PasswordChar = passwordChar;
				box.Multiline = element.Owner.IsMultiLine(element.OwnerContext);
				box.ReadOnly = element.Owner.IsReadOnly(element.OwnerContext);
				box.CharacterCasing = element.Owner.GetCharacterCasing(element.OwnerContext);
			}
			if (host != null)
			{
				box.Bounds = element.RectInsideBorders;
				host.Controls.Add(box);
				box.Visible = true;
				box.BringToFront();
			}
		}

		protected override void OnExitEditMode(bool applyChanges)
		{
			if (this.textBox == null)
				return;
			if (applyChanges)
				this.SetEditValue(this.textBox.Text);
			this.textBox.Visible = false;
			if (this.textBox.Parent != null)
				this.textBox.Parent.Controls.Remove(this.textBox);
		}

		void IEmbeddableTextBoxListener.OnKeyDown(KeyEventArgs e)
		{
			if (e.Handled || !this.IsInEditMode)
				return;
			if (e.KeyCode == Keys.Escape)
				e.Handled = this.ExitEditMode(true, false);
			else if (e.KeyCode == Keys.Enter && !this.AcceptsReturn)
				e.Handled = this.ExitEditMode(false, true);
		}

		public override void Dispose()
		{
			if (this.textBox != null)
				this.textBox.Dispose();
			base.Dispose();
		}
	}

	public partial class EditorWithCombo
	{
		public EditorWithCombo() { }

		public EditorWithCombo(EmbeddableEditorOwnerBase owner) : base(owner) { }

		public override Type GetEmbeddableElementType() { return typeof(EditorWithComboUIElement); }

		protected override EmbeddableUIElementBase CreateEmbeddableElement(UIElement parent, EmbeddableEditorOwnerBase owner, object ownerContext)
		{
			return new EditorWithComboUIElement(parent, this, owner, ownerContext);
		}
	}

	public partial class EditorWithMask
	{
		public EditorWithMask() { }

		public EditorWithMask(EmbeddableEditorOwnerBase owner) : base(owner) { }

		/// <summary>The text being edited, selected and the selection's start and length.</summary>
		public string SelectedText { get; set; }

		public int SelectionStart { get; set; }

		public int SelectionLength { get; set; }

		/// <summary>The value as text, as the mask mode shows it.</summary>
		public string GetText(MaskMode maskMode)
		{
			return this.DataValueToText(this.Value, this.DefaultOwner, null);
		}
	}
}

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>A text editor with a drop-down button.</summary>
	public abstract partial class EditorWithTextAndDropDownBase
	{
		protected EditorWithTextAndDropDownBase() { }

		protected EditorWithTextAndDropDownBase(EmbeddableEditorOwnerBase owner) : base(owner) { }

		public ButtonAlignment ButtonAlignment { get; set; }

		public override Type GetEmbeddableElementType() { return typeof(EditorWithTextAndDropDownUIElementBase); }

		protected override EmbeddableUIElementBase CreateEmbeddableElement(UIElement parent, EmbeddableEditorOwnerBase owner, object ownerContext)
		{
			return new EditorWithTextAndDropDownUIElementBase(parent, owner, this, ownerContext, true, true, true, false);
		}
	}
}
