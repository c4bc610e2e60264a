using System.Drawing.Drawing2D;
using System.Windows.Forms;


namespace Infragistics.Win.UltraWinEditors
{
    /// <summary>
    /// The main element of a control that hosts an editor with a text area and a drop-down button.
    /// </summary>
    public class EditorWithTextDropDownControlUIElementBase : ControlUIElementBase
    {		
		bool mouseIsOverButton = false;

		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>		
		public EditorWithTextDropDownControlUIElementBase(EditorWithTextDropDownControlBase editor) : base(editor, editor)
		{
		}
		#endregion //Constructor

        #region PositionChildElements

		/// <summary>
        /// Overridden. Positions in the child elements of EditorWithTextDropDownControlUIElementBase so they can draw.
		/// </summary>
		protected override void PositionChildElements()
		{
			// cast the control to the underlying viewstyle.
			EditorWithTextDropDownControlBase controlForEditor = this.Control as EditorWithTextDropDownControlBase;

			// cache and clear the child collections to save repositioning
			UIElementsCollection oldChildren = this.childElementsCollection;

			// Clearing the collection here makes ChildElements start empty for the Add below,
			// while oldChildren still holds the previous elements so the embedded element can be
			// recycled.
			if ( this.childElementsCollection != null )
				this.childElementsCollection = null; //override this auto behavior

			// look for the existing embedded element so that we can recycle it
			EditorWithTextAndDropDownUIElementBase editorWithTextDropDownUIElement = 
				(EditorWithTextAndDropDownUIElementBase)UIElement.ExtractExistingElement( oldChildren, controlForEditor.ControlEditor.GetEmbeddableElementType(), true );
            // This is captured before GetEmbeddableElement runs, because afterwards the variable
            // always holds an element. OnEmbeddableElementCreated must fire only when no existing
            // element was recycled.
            bool isNewElement = editorWithTextDropDownUIElement == null;

			// get the embeddable UIElement to display in the editor
			editorWithTextDropDownUIElement = 
                controlForEditor.ControlEditor.GetEmbeddableElement(this, controlForEditor.Owner, controlForEditor, this.ShouldDisplayDropdown,
                false, true, editorWithTextDropDownUIElement) as
                EditorWithTextAndDropDownUIElementBase;

			// The embedded element fills the area inside this element's borders, so BorderSides
			// decides how much room the text area and button get.
			editorWithTextDropDownUIElement.Rect = this.RectInsideBorders;

			this.ChildElements.Add(editorWithTextDropDownUIElement);

            // Call this override method after the children are positioned.
            if (isNewElement)
            {
                // This runs after the element has its Rect and is in ChildElements, so the
                // callback sees a positioned element that already belongs to this parent.
                controlForEditor.OnEmbeddableElementCreated(editorWithTextDropDownUIElement);
            }
		}
		#endregion // PositionChildElements
        
		#region InitAppearance

		/// <summary>
		/// Virtual method that allows derived elements to override the appearance
		/// properties.
		/// </summary>
		/// <param name="appearance">AppearanceData to be configured with initial values.</param>
		/// <param name="requestedProps">Specifies which AppearanceData properties are actually being asked for. Implementatations of this method should attempt
		/// to optimize the resolution of the requested properties.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			EditorWithTextDropDownControlBase  editor = (EditorWithTextDropDownControlBase)this.Control;

			editor.ResolveAppearance( ref appearance, ref requestedProps );
		}
		#endregion // InitAppearance
		
		#region OnPreMouseDown
		/// <summary>
		/// Allows the UIElement to do per message processing. This gets called once per mouse message
		/// before any of the parent controls process the message.
		/// </summary>
		/// <param name="msgInfo">Structure containing information about the mouse message.</param>
		/// <returns>True to bypass any default processing for this mouse message.</returns>
		protected override bool OnPreMouseDown(ref MouseMessageInfo msgInfo)
		{
			EditorWithTextDropDownControlBase editor = (EditorWithTextDropDownControlBase)this.Control;
			// When the control asks for mouse handling to be bypassed, returning true stops
			// default processing, including the focus change below.
			if ( null != editor && editor.BypassMouseHandling )
				return true;

			if ( null != this.Control )
				this.Control.Focus();

           return base.OnPreMouseDown(ref msgInfo);
		}
		#endregion // OnPreMouseDown

		#region OnMouseUp
		/// <summary>
		/// Called when the left or right mouse button is released.
		/// </summary>
		/// <param name="e">Event arguments associated with the event.</param>
		protected override bool OnMouseUp( MouseEventArgs e )
		{
			EditorWithTextDropDownControlBase editor = (EditorWithTextDropDownControlBase)this.Control;
			if ( null != editor && editor.BypassMouseHandling )
				return true;

			return base.OnMouseUp( e );		
		}

		#endregion  // OnMouseUp

		#region OnMouseEnter

		/// <summary>
		/// Called when the mouse moves over this UIElement. This method is called even if the mouse is over a child
		/// element. If the area underneath the mouse changes from one item to another, this method will be called
		/// twice, first for the UIElement the mouse left (OnMouseEnter/OnMouseLeave), an then again for the element
		/// the mouse entered (OnMouseEnter).
		/// </summary>
		protected override void OnMouseEnter()
		{
			// Set before DirtyChildElements so that ShouldDisplayDropdown sees the hover state
			// when the children are repositioned.
			this.mouseIsOverButton = true;

			EditorWithTextDropDownControlBase editor = this.Control as EditorWithTextDropDownControlBase;

			// dirty the elements if mouse hovering is used
			
            if (editor.DropDownButtonDisplayStyle == ButtonDisplayStyle.MouseHover)
                this.DirtyChildElements(true);

			base.OnMouseEnter();
		}


		#endregion // OnMouseEnter

		#region OnMouseLeave

		/// <summary>
		/// Called when the mouse moves off this UIElement.
		/// </summary>
		protected override void OnMouseLeave()
		{
			this.mouseIsOverButton = false;

			EditorWithTextDropDownControlBase editor = this.Control as EditorWithTextDropDownControlBase;

			// In AlwaysInEditMode the children are repositioned on leave as well, whatever the
			// button display style.
			if (editor.DropDownButtonDisplayStyle == ButtonDisplayStyle.MouseHover ||
				editor.AlwaysInEditMode)
				this.DirtyChildElements(true);

            base.OnMouseLeave();
 
        }
		#endregion // OnMouseLeave

		#region BorderSides

		/// <summary>
        /// Overridden. Gets the sides of the control area to be bordered.
		/// </summary>
		/// <value>A bitwise combination of the <see cref="System.Windows.Forms.Border3DSide"/> values.</value>
		public override Border3DSide BorderSides
		{
			get { return Border3DSide.Left | Border3DSide.Top | Border3DSide.Bottom | Border3DSide.Right | Border3DSide.Middle; }
		}		

		#endregion // BorderSides

		#region ShouldDisplayDropdown

		/// <summary>
		/// MouseHover shows the button while the pointer is over the element or the editor is in
		/// edit mode. If no embedded element exists yet, focus within the control stands in for
		/// edit mode. Design mode shows the button for every style except Never.
		/// </summary>
		internal bool ShouldDisplayDropdown
        {
            get
            {
				EditorWithTextDropDownControlBase control = this.Control as EditorWithTextDropDownControlBase;
                
				// display the button at all times in design mode
                if (control.IsDesignMode && control.DropDownButtonDisplayStyle != ButtonDisplayStyle.Never)
                    return true;
					
                if (control.DropDownButtonDisplayStyle == ButtonDisplayStyle.Always)
                    return true;
				
                if (control.DropDownButtonDisplayStyle == ButtonDisplayStyle.Never)
                    return false;

                if (control.DropDownButtonDisplayStyle == ButtonDisplayStyle.MouseHover)
                {
                    EditorWithTextAndDropDownUIElementBase editor = this.GetDescendant(typeof(EditorWithTextAndDropDownUIElementBase)) as EditorWithTextAndDropDownUIElementBase;
                    if (editor != null)
                        return this.mouseIsOverButton || editor.Editor.IsInEditMode;
                    else
						return this.mouseIsOverButton || this.Control.ContainsFocus;
                }

                // default to always
                return true;
            }
		}




		#endregion // ShouldDisplayDropdown



		#region IsMouseOverElement
		/// <summary>
		/// Indicates whether or not the mouse in this element or not
		/// </summary>
		internal bool IsMouseOverElement
		{
			get
			{ 

				// When an embedded element exists, its own hot-tracking state takes precedence
				// over the flag kept by this element's enter and leave handlers.
				if ( this.EmbeddableElement != null )
					return this.EmbeddableElement.IsHotTracking;
			
				return this.mouseIsOverButton;
			}
		}
		#endregion // IsMouseOverElement

		#region EmbeddableElement
		internal EmbeddableUIElementBase EmbeddableElement
		{
			get
			{ 
				return this.GetDescendant(typeof(EmbeddableUIElementBase)) as EmbeddableUIElementBase;
			}
		}
		#endregion // EmbeddableElement
	}
}
