using System.Windows.Forms;

using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// Summary description for UltraTextEditorUIElement.
	/// </summary>
	public class UltraTextEditorUIElement : ControlUIElementBase
	{
		#region Member Vars

		private bool isMouseOver = false;
		#endregion Member Vars

		#region Constructor
		/// <summary>
		/// Creates a UIElement associated with a UltraTextEditor control control
		/// </summary>
		/// <param name="ultraTextEditor"></param>
        public UltraTextEditorUIElement(UltraTextEditor ultraTextEditor)
            : base((Control)ultraTextEditor, ultraTextEditor) { }
		#endregion Constructor

		#region Base Class Overrides

		#region PositionChildElements
		/// <summary>
		/// Called the position the child elements.
		/// </summary>
		protected override void PositionChildElements()
		{
			// get a refernce to our underlying control
			// 
			UltraTextEditor editor = this.Control as UltraTextEditor;	

			// Existing children are held aside and the collection is cleared, so the editor
			// element can be reused and not rebuilt on every layout.
			UIElementsCollection tempCol = this.childElementsCollection;
			
			// Keep the existing child elements in a temporary collection
			// and set the ChildElements collection to null. This way
			// we will get a chance to reuse the existing editor element
			//
			if ( this.childElementsCollection != null )
				this.childElementsCollection = null;

			EditorWithTextUIElement editorWithTextElement 
				= (EditorWithTextUIElement)UIElement.ExtractExistingElement( tempCol, typeof(EditorWithTextUIElement),  true );

			// Events are wired only for a newly created element, so a reused element is not wired
			// twice.
			bool	newEditorCreated = editorWithTextElement == null;
			
			// Pass in the temp editorelement (if any) in order to give a chance
			// to reuse it
			//
			EditorWithTextUIElement editorUIElement = 
				editor.ControlEditor.GetEmbeddableElement( this, editor.Owner, editor, false, false, true, editorWithTextElement ) as EditorWithTextUIElement;

			// The editor element fills the area inside the borders.
			editorUIElement.Rect = this.RectInsideBorders;

			this.ChildElements.Add( editorUIElement );

			if ( newEditorCreated )
				editor.WireEditorWithTextEvents( editorUIElement );
		}

		#endregion PositionChildElements

		#region InitAppearance
		/// <summary>
		/// Called to initialize appearance for this UIElement
		/// </summary>
		/// <param name="appearance">AppearanceData to be initialized.</param>
		/// <param name="requestedProps">Requested properties.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// get a refernce to our control
			// 
			UltraTextEditor control = (UltraTextEditor) this.Control;

			// get the resolved appearance
			// 
			control.ResolveAppearance( ref appearance, ref requestedProps );
		}

		#endregion InitAppearance

		#region OnMouseDown

		// Need to override OnPreMouseDown when we bypass mouse handling since the
		// standard mouse handling is executed in OnMouseDown of the button UIElement.
		//
		protected override bool OnPreMouseDown( ref MouseMessageInfo msgInfo )
		{
			UltraTextEditor ute = (UltraTextEditor)this.Control;

			// Returning true while the control bypasses mouse handling stops the standard
			// handling, so the event the control raises is not processed twice.
			if ( null != ute && ute.BypassMouseHandling )
				return true;

			return base.OnPreMouseDown( ref msgInfo );
		}

		
		#endregion OnMouseDown

		#region OnMouseUp

		protected override bool OnMouseUp( MouseEventArgs e )
		{
			UltraTextEditor textEditor = (UltraTextEditor)this.Control;

			if ( null != textEditor && textEditor.BypassMouseHandling )
				return true;

			return base.OnMouseUp( e );
		}

		#endregion OnMouseUp

		#region BorderSides
		
		/// <summary>
		/// Returns the border sides. If no sides are returned then a border will not
		/// get drawn.
		/// </summary>
		public override Border3DSide BorderSides 
		{
			get 
			{
				return 
					Border3DSide.Left | 
					Border3DSide.Right | 
					Border3DSide.Top | 
					Border3DSide.Bottom |
					Border3DSide.Middle;
			}
		}
		#endregion BorderSides

		#region OnMouseEnter

		/// <summary>
		/// Overides OnMouseEnter in order to process the mouse enter state of the Elements
		/// </summary>
		protected override void OnMouseEnter() 
		{
			this.isMouseOver = true;

			UltraTextEditor uteEditor = this.Control as UltraTextEditor;
			// Only an always-editing control redraws on hover, because its active drawing depends
			// on the mouse.
			if (uteEditor.AlwaysInEditMode)
				this.DirtyChildElements();

			base.OnMouseEnter();

		}
		#endregion OnMouseEnter

		#region OnMouseLeave
		/// <summary>
		/// Overides OnMouseLeave in order to process the mouse leave state of the Elements
		/// </summary>
		protected override void OnMouseLeave() 
		{
			this.isMouseOver = false;

			UltraTextEditor uteEditor = this.Control as UltraTextEditor;
			if (uteEditor.AlwaysInEditMode)
				this.DirtyChildElements();

			base.OnMouseLeave();
		}

		#endregion OnMouseLeave

		#endregion Base Class Overrides

		internal bool IsMouseOverElement
		{
			get
			{
				// Hot tracking on the embedded element is preferred; the local flag is used only
				// when there is no such descendant.
				if ( null != this.EmbeddableElement )
					return this.EmbeddableElement.IsHotTracking;
				
				return this.isMouseOver;
			}
		}

		internal EmbeddableUIElementBase EmbeddableElement
		{
			get
			{
                return this.GetDescendant(typeof(EmbeddableUIElementBase)) as EmbeddableUIElementBase;
			}
		}
	}
}
