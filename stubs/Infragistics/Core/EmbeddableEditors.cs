// Stand-in for the control suite's embeddable editor family (namespace Infragistics.Win), declared
// here so that the parts that use it share one set of types. Base classes and members come with
// those parts (a partial class may name its base in any one of its files).
namespace Infragistics.Win
{
	public abstract partial class EmbeddableEditorBase { }
	public abstract partial class EmbeddableEditorOwnerBase { }
	public abstract partial class EmbeddableUIElementBase { }
	public partial class EditorWithText { }
	public partial class EditorWithMask { }
	public partial class EditorWithCombo { }
	public partial class CheckEditor { }
	public partial class ColorPickerEditor { }
	public partial class EmbeddableMouseDownEventArgs { }
	public partial interface IValueList { }
	public partial interface IProvidesEmbeddableEditor { }
}
