// Stand-in for the control suite's embeddable editors and editor controls that part 013
// (UltraWinEditors) builds on.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
	public abstract partial class EmbeddableEditorBase { }
	public abstract partial class EmbeddableEditorOwnerBase { }
	public partial class EditorWithText : EmbeddableEditorBase { }
	public partial class EditorWithMask : EmbeddableEditorBase { }
	public partial class EditorWithCombo : Infragistics.Win.UltraWinEditors.EditorWithTextAndDropDownBase { }
	public partial class ColorPickerEditor : Infragistics.Win.UltraWinEditors.EditorWithTextAndDropDownBase { }
	public partial class CheckEditor : EmbeddableEditorBase { }
}

namespace Infragistics.Win.UltraWinEditors
{
	public abstract partial class EditorWithTextAndDropDownBase : Infragistics.Win.EditorWithText { }
	public class EditorWithTextUIElement : EmbeddableUIElementBase
	{
		public EditorWithTextUIElement(UIElement parent, EmbeddableEditorBase editor, EmbeddableEditorOwnerBase owner, object ownerContext)
			: base(parent, editor, owner, ownerContext) { }
	}
	public class EditorWithComboUIElement : EditorWithTextUIElement
	{
		public EditorWithComboUIElement(UIElement parent, EmbeddableEditorBase editor, EmbeddableEditorOwnerBase owner, object ownerContext)
			: base(parent, editor, owner, ownerContext) { }
	}
	public class EditorWithMaskEmbeddableUIElement : EmbeddableUIElementBase
	{
		public EditorWithMaskEmbeddableUIElement(UIElement parent, EmbeddableEditorBase editor, EmbeddableEditorOwnerBase owner, object ownerContext)
			: base(parent, editor, owner, ownerContext) { }
	}
	public class EditorWithTextAndDropDownUIElementBase : EditorWithTextUIElement
	{
		public EditorWithTextAndDropDownUIElementBase(UIElement parentElement, EmbeddableEditorOwnerBase owner, EmbeddableEditorBase editor,
			object ownerContext, bool includeEditElements, bool reserveSpaceForEditElements, bool drawOuterBorders, bool isToolTip)
			: base(parentElement, editor, owner, ownerContext) { }
	}
	public class EmbeddableMouseEventArgs : EventArgs { }
}
