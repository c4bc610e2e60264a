using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// Summary description for EmbeddableCalcDropDownUIElement.
	/// </summary>
    public class EmbeddableCalcDropDownUIElement : EditorWithTextAndDropDownUIElementBase   
	{
		#region Constructor
		/// <summary>
		/// The editor object for which this element is being constructed.
		/// </summary>
		/// <param name="parentElement">Parent ui element.</param>
		/// <param name="owner">Owner of this editor.</param>
		/// <param name="editor">The editor control that owns this element.</param>
		/// <param name="ownerContext">The context for which this editor is being created.</param>
		/// <param name="includeEditElements">Determines whether to include elements not visible to the user.</param>
		/// <param name="reserveSpaceForEditElements">Determines whether to reserve space for edit elements.</param>
		/// <param name="drawOuterBorders">Determines whether to draw outer borders.</param>		
		/// <param name="isToolTip">Determines whether this ui element is being used for tool tip.</param>
		public EmbeddableCalcDropDownUIElement( UIElement parentElement,
											    EmbeddableEditorOwnerBase owner,
											    EmbeddableEditorBase editor,
											    object ownerContext,
											    bool includeEditElements,
											    bool reserveSpaceForEditElements,
											    bool drawOuterBorders,
											    bool isToolTip )
            : base( parentElement, owner, editor, ownerContext, includeEditElements, reserveSpaceForEditElements, drawOuterBorders, isToolTip )
		{
		}
		#endregion // Constructor
    }
}
