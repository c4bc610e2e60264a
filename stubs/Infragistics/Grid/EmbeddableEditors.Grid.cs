// Stand-in members of the control suite's embeddable editor family (Infragistics.Win) that the grid (part 014) calls:
// the editors a grid cell shows its value with, the element an editor puts into a cell, and their owner.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinMaskedEdit;

namespace Infragistics.Win
{
    public abstract partial class EmbeddableEditorOwnerBase
    {
    }


    public partial interface IProvidesEmbeddableEditor
    {
        EmbeddableEditorBase Editor { get; }
    }

    /// <summary>An editor that draws and edits a value inside an element owned by another control, such as a grid cell.</summary>
    public abstract partial class EmbeddableEditorBase : Infragistics.Shared.DisposableObject
    {
        private object value;
        private bool inEditMode;

        public virtual object Value
        {
            get { return this.value; }
            set { this.value = value; }
        }

        public bool IsInEditMode { get { return this.inEditMode; } }

        public virtual bool CanFocus { get { return false; } }

        public virtual bool SupportsDropDown { get { return false; } }

        public virtual string CurrentEditText { get { return this.value == null ? string.Empty : this.value.ToString(); } }

        public virtual bool CanEditType(Type type) { return true; }

        public virtual bool CanRenderType(Type type) { return true; }

        public virtual bool ComparesByValue(EmbeddableEditorOwnerBase owner, object ownerContext) { return true; }

        public virtual string DataValueToText(object dataValue, EmbeddableEditorOwnerBase owner, object ownerContext)
        {
            return dataValue == null || dataValue is DBNull ? string.Empty : dataValue.ToString();
        }

        public virtual bool Focus() { return false; }

        /// <summary>Releases what the editor holds; derived editors add their own resources.</summary>
        public new virtual void Dispose() { base.Dispose(); }

        /// <summary>The element that shows the owner's value in <paramref name="parent"/>; the previous one is reused when it fits.</summary>
        public virtual EmbeddableUIElementBase GetEmbeddableElement(UIElement parent, EmbeddableEditorOwnerBase owner, object ownerContext,
            bool includeEditElements, bool reserveSpaceForEditElements, bool drawAsActive, EmbeddableUIElementBase previousElement)
        {
            if (previousElement != null && previousElement.Editor == this && previousElement.Parent == parent)
            {
                previousElement.Initialize(owner, ownerContext);
                return previousElement;
            }
            return new EmbeddableValueUIElement(parent, this, owner, ownerContext);
        }

        public virtual Size GetSize(EmbeddableEditorOwnerBase owner, object ownerContext, bool a, bool b, bool c)
        {
            string text = this.DataValueToText(this.value, owner, ownerContext);
            return TextRenderer.MeasureText(text, Control.DefaultFont);
        }

    }

    /// <summary>The element an embeddable editor places into its owner's element.</summary>
    public abstract partial class EmbeddableUIElementBase : UIElement
    {
        private readonly EmbeddableEditorBase editor;
        private EmbeddableEditorOwnerBase owner;
        private object ownerContext;

        protected EmbeddableUIElementBase(UIElement parent, EmbeddableEditorBase editor, EmbeddableEditorOwnerBase owner, object ownerContext)
            : base(parent)
        {
            this.editor = editor;
            this.Initialize(owner, ownerContext);
        }

        internal void Initialize(EmbeddableEditorOwnerBase owner, object ownerContext)
        {
            this.owner = owner;
            this.ownerContext = ownerContext;
        }

        public EmbeddableEditorBase Editor { get { return this.editor; } }

        public EmbeddableEditorOwnerBase Owner { get { return this.owner; } }

        public object OwnerContext { get { return this.ownerContext; } }

        public virtual bool IsDataFullyVisible { get { return true; } }
    }

    internal sealed class EmbeddableValueUIElement : EmbeddableUIElementBase
    {
        internal EmbeddableValueUIElement(UIElement parent, EmbeddableEditorBase editor, EmbeddableEditorOwnerBase owner, object ownerContext)
            : base(parent, editor, owner, ownerContext) { }
    }

    public partial class EmbeddableMouseDownEventArgs : EventArgs
    {
        public EmbeddableMouseDownEventArgs(MouseEventArgs mouseArgs, bool isButton)
        {
            this.MouseArgs = mouseArgs;
            this.IsButton = isButton;
        }

        public MouseEventArgs MouseArgs { get; private set; }

        public bool IsButton { get; private set; }

        public bool EatMessage { get; set; }
    }

    public partial class EditorWithMask
    {
        private readonly ArrayList displayChars = new ArrayList();

        public event InvalidCharEventHandler InvalidChar;

        public event InvalidOperationEventHandler InvalidOperation;

        /// <summary>The characters shown in the edit portion, one per mask position.</summary>
        public IList DisplayChars { get { return this.displayChars; } }

        protected virtual void OnInvalidChar(InvalidCharEventArgs e)
        {
            if (this.InvalidChar != null)
                this.InvalidChar(this, e);
        }

        protected virtual void OnInvalidOperation(InvalidOperationEventArgs e)
        {
            if (this.InvalidOperation != null)
                this.InvalidOperation(this, e);
        }
    }

    public partial class CheckEditor
    {
        public ContentAlignment CheckAlign { get; set; }

        public bool ThreeState { get; set; }
    }
}
