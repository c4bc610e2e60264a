using Infragistics.Win;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// ControlUIElement class for UltraComboEditor.
	/// </summary>
	public class UltraComboEditorUIElement : ControlUIElementBase
	{
		#region Private Vars
		// When the DropDownButtonDisplayStyle is OnMouseEnter, we need to know whether 
		// the mouse is over the element or not.
		//
		private bool isMouseOverElement = false;
		#endregion // Private Vars

		/// <summary>
		/// UltraComboEditorUIElement constructor.
		/// </summary>
		/// <param name="ultraComboEditor">The ultracomboeditor this uielement represents.</param>
		public UltraComboEditorUIElement( UltraComboEditor ultraComboEditor ) 
			: base( ultraComboEditor, ultraComboEditor )
		{
		}

        
		/// <summary>
		/// Implements positioning logic for child elements.
		/// </summary>
        protected override void PositionChildElements()
		{
			UltraComboEditor control = this.Control as UltraComboEditor;

			// Before calling IEmbedableEditor.GetEmbedableElement(), set this.childElementsCollection
			// to null since it needs to be set to null when calling ReInitialize of EditorWithCombs
			// which is in turn called by the GetEmbedableElement().
			//
			UIElementsCollection tmpChildElemsCollection = this.childElementsCollection;
			// The old children are held in a local and the field cleared before
			// GetEmbeddableElement runs, so the editor's reinitialisation sees no collection while
			// the existing editor element can still be reused.
			if ( null != this.childElementsCollection )
                this.childElementsCollection = null;

			EditorWithComboUIElement editUI = 
				(EditorWithComboUIElement)Infragistics.Win.UIElement.ExtractExistingElement( tmpChildElemsCollection, 
					typeof(EditorWithComboUIElement), true );

			// Computed before the call, because the call below returns a non-null element either
			// way.
			bool isNewEditorElem = null == editUI;

			// Get our embeddable element from the editor
			//
			EditorWithComboUIElement editorEmbeddable  = 
				((Infragistics.Win.EmbeddableEditorBase)control.EditorWithCombo).GetEmbeddableElement(
				this,
				control.Owner,
				control,
				this.ShouldDisplayDropdown,
				false,
				true,
                editUI ) as EditorWithComboUIElement;

			// The element we get back from the editor comes parented to the 
			// editor. We want it to be a child of this element.
			//
			editorEmbeddable.Rect = this.RectInsideBorders;
            // Added after the rect is set so the element is laid out inside this element's borders
            // rather than under the editor.
            this.ChildElements.Add(editorEmbeddable);

			// We need to filter out all the scroll bar regions. For that we need
			// to have a more permanant handle to the embeddable element rather than
			// keep getting it from the eidtor via GetEmbeddableElement method above.
			//
			if ( isNewEditorElem )
				control.InternalSetComboEmbeddableElement( editorEmbeddable );
		}


		/// <summary>
		/// Implements custom appearance resolution. The first appearance property that is set
		/// in the hierarchy of objects that can be responsible for the appearance of elements
		/// determines the value that should be assigned to the appearance data member.
		/// Properties that are unresolved should remain unresolved.
		/// </summary>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			UltraComboEditor editor = (UltraComboEditor)this.Control;
			editor.ResolveAppearance( ref appearance, ref requestedProps );
		}


		/// <summary>
		/// Allows the UIElement to cancel the control's mouse
		/// down processing. If it returns true, the message
		/// will be cancelled.
		/// </summary>
		protected override bool OnPreMouseDown(ref MouseMessageInfo msgInfo)
		{
            // cancel the mouse event if the control's BypassMouseHandling is true.
			UltraComboEditor editor = (UltraComboEditor)this.Control;

			if ( null != editor && editor.BypassMouseHandling )
				return true;

			return base.OnPreMouseDown( ref msgInfo );
		}


		/// <summary>
		/// Called when the user releases the mouse button.
		/// </summary>
		/// <param name="e">A MouseEventArgs containing information on the state of the mouse.</param>
		/// <returns>True to cancel further processing of the message.</returns>
		protected override bool OnMouseUp(MouseEventArgs e)
		{
			// cancel the mouse event if the control's BypassMouseHandling is true.
			UltraComboEditor editor = (UltraComboEditor)this.Control;

			if ( null != editor && editor.BypassMouseHandling )
				return true;

			return base.OnMouseUp(e);
		}

        
		/// <summary>
		/// Called when the mouse enters the element.
		/// </summary>
        protected override void OnMouseEnter()
		{
			// Check if the mouse is over the UIElement. We use it to determine whether we want 
			// to display the dropdown or not.
			//
			this.isMouseOverElement = true;
			
			UltraComboEditor editor = this.Control as UltraComboEditor;
			// Only the OnMouseEnter style changes button visibility on hover, so only then are
			// children rebuilt to show the button.
			if ( ButtonDisplayStyle.OnMouseEnter == editor.DropDownButtonDisplayStyle )
				this.DirtyChildElements( true );

			// Call the base's member, not the control's. Otherwise we will get more than 
			// one notifications for each event.
			//
			base.OnMouseEnter();
		}

        
		/// <summary>
		/// Called when the mouse leaves the element.
		/// </summary>
        protected override void OnMouseLeave()
		{
			// Check if the mouse is over the UIElement. We use it to determine whether we want 
			// to display the dropdown or not.
			//
			this.isMouseOverElement = false;

			UltraComboEditor editor = this.Control as UltraComboEditor;
			// Leaving also rebuilds for AlwaysInEditMode, since DrawAsActive ties its active look
			// to the hover state.
			if ( ButtonDisplayStyle.OnMouseEnter == editor.DropDownButtonDisplayStyle || editor.AlwaysInEditMode )
				this.DirtyChildElements( true );

			// Call the base's member, not the control's. Otherwise we will get more than 
			// one notifications for each event.
			//
			base.OnMouseLeave();					
		}

		#region BorderSides
		/// <summary>
		/// Returns the Border3DSides that are to be drawn by the element.
		/// </summary>
		public override Border3DSide BorderSides
		{
			get
			{
				return System.Windows.Forms.Border3DSide.All;			
			}
		}
		#endregion // BorderSides

		#region ShouldDisplayDropdown
		internal bool ShouldDisplayDropdown
		{
			get
			{
				UltraComboEditor control = this.Control as UltraComboEditor;
				// In the designer the button shows unless the style is Never, so it can be seen
				// without hovering.
				if ( control.IsDesignMode && ButtonDisplayStyle.Never != control.DropDownButtonDisplayStyle )
					return true;

				if ( ButtonDisplayStyle.Always == control.DropDownButtonDisplayStyle )
					return true;

				if ( ButtonDisplayStyle.Never == control.DropDownButtonDisplayStyle )
					return false;

				if ( ButtonDisplayStyle.OnMouseEnter == control.DropDownButtonDisplayStyle )
				{
					EditorWithComboUIElement comboElem = this.GetDescendant( typeof( EditorWithComboUIElement ) ) as EditorWithComboUIElement;
					if ( null != comboElem )
						return this.isMouseOverElement || comboElem.Editor.IsInEditMode;
					else
						return this.isMouseOverElement || control.ContainsFocus;
				}

				return true;
			}
		}
		#endregion // ShouldDisplayDropdown

		#region IsMouseOverElement
		internal bool IsMouseOverElement
		{
			get
			{
				// Hot tracking on the embedded element is preferred because the mouse may sit over
				// that child rather than this element.
				return null != this.EmbeddableElement ? this.EmbeddableElement.IsHotTracking : this.isMouseOverElement;
			}
		}
		#endregion // IsMouseOverElement

		#region EmbeddableElement
		internal EmbeddableUIElementBase EmbeddableElement
		{
			get
			{
				return this.GetDescendant( typeof( EmbeddableUIElementBase ) ) as EmbeddableUIElementBase;
			}
		}
		#endregion // EmbeddableElement
	}
}
