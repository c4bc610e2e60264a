using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// EditorWithTextOwner
	/// </summary>
	public class EditorWithTextOwner : TextEditorControlOwnerBase
	{
		#region Private Vars

		UltraTextEditor control = null;
		// store a reference to the editor that this 
		// control owns
		//
		EditorWithText	editorRef	= null;
		#endregion Private Vars

		#region Constructor 
        public EditorWithTextOwner(UltraTextEditor control)
            : base(control)
        {
            if (null == control)
            {
                // A null control is rejected here, but base(control) has already run with that
                // null.
                throw new System.ArgumentException(Shared.SR.GetString("LE_V2_Exception_3"));
            }

            this.control = control;

            // The editor is captured once; a later replacement of ControlEditor is not seen
            // through this reference.
            this.editorRef = control.ControlEditor;
        }
		#endregion Constructor
		
		#region Base Class Overrides 

		#region GetPasswordChar

		/// <summary>
		/// Returns the character to be used in place of the actual characters for
        /// a single line EmbeddableTextBox.
		/// </summary>
		/// <returns>True if a value is being specified otherwise false.</returns>
		public override bool GetPasswordChar( object ownerContext, out char passwordChar )
		{
			passwordChar = this.control.PasswordChar;

			// Always true, so the control's character is used even when it is '\0'.
			return true;
		}

		#endregion GetPasswordChar

		#region WrapText
		/// <summary>
        /// Indicates if an EmbeddableTextBox should wrap its text in a multi-line
		/// control.
		/// </summary>
		/// <returns>True if the control should wrap text otherwise false.</returns>
		public override bool WrapText( object ownerContext )
		{
			return this.control.WordWrap;
		}
		#endregion WrapText

		#region DrawAsActive
		/// <summary>
        /// Determines if the EmbeddableTextBox should draw as if it had focus and
        /// its enabled property had been set to true.
		/// </summary>
		/// <returns>DefaultableBoolean which indicates what action should be taken.</returns>
		public override DefaultableBoolean DrawAsActive( object ownerContext )
		{
			// We have to look at the DesignMode of the owner control rather
			// than the editor because all the owners have the same editor.
			//
			if ( this.DesignMode )
			{
				// In the designer the editor always draws as active.
				return DefaultableBoolean.True;
			}

            //  See if the editor should draw as active based on whether
            //  the mouse is over the element.
            // 
            if ( this.control.AlwaysInEditMode &&
                this.control.DisplayStyle != EmbeddableElementDisplayStyle.Standard )
            {
                // With AlwaysInEditMode and a non-standard style, focus anywhere in the control,
                // or else hot tracking, decides whether it draws as active.
                if ( this.control.ContainsFocus )
                    return DefaultableBoolean.True;

                UltraTextEditorUIElement uiElement = this.control.UIElement;
                if ( uiElement != null )
                    return uiElement.IsMouseOverElement ? DefaultableBoolean.True : DefaultableBoolean.False;
            }

			// See if DisplayStyle is not standard and window is not active.
			//
			Form form = TextEditorControlBase.GetParentForm(this.control);
			if ( this.control.DisplayStyle != EmbeddableElementDisplayStyle.Standard && 
				null != form && 
				Form.ActiveForm != form )
			{
				// A non-standard style draws inactive while its form is not the active form;
				// Default leaves the choice to the editor.
				return DefaultableBoolean.False;
			}

			return DefaultableBoolean.Default;
		}
		#endregion DrawAsActive

		#region GetTextBoxScrollBars
		/// <summary>
        /// Determines what scrollbars should be displayed for a multi-line
        /// EmbeddableTextBox.
		/// </summary>
		/// <returns>Scroll bars that are to be displayed on a multi-line EmbeddableTextBox.</returns>
		public override ScrollBars GetTextBoxScrollBars( object ownerContext )
		{
			return this.control.Scrollbars;
		}
		#endregion GetTextBoxScrollBars

		#region IsKeyMapped
		/// <summary>
		/// Returns true if the key is mapped to the text editor.
		/// </summary>
		/// <param name="keyData">The key to test.</param>
		/// <param name="element">The element that the text editor is assocated with.</param>
		/// <returns></returns>
		public override bool IsKeyMapped(Keys keyData, EmbeddableUIElementBase element)
		{
			// This conditional check tests wether the key pressed is a TAB key
			// and the AcceptsTab property in the UTE is set to true. If both
			// conditioongs are true then return false since we do not want to 
			// mess with the EmbeddableTextBox when true. False will cause
			// the EmbeddableTextBox to exit EditMode and disrupt normal operation.
			if ( keyData == Keys.Tab && this.control.AcceptsTab && this.control.Multiline )
				return false;

			// TAB and SHIFT-TAB move the focus to the next or previous control.
			if( keyData == Keys.Tab || keyData == (Keys.Tab | Keys.Shift) )
				return true;

			// This conditional check tests wether the key pressed is a ENTER key
			// and the Multiline property in the UTE is set to true. If both
			// conditioongs are true then return false since we do not want to 
			// mess with the EmbeddableTextBox when true. False will cause
			// the EmbeddableTextBox to exit EditMode and disrupt normal operation.
			if ( keyData == Keys.Enter && this.control.Multiline && this.control.AcceptsReturn )
				return false;

			// The space key is never treated as a mapped key.
			//
			if ( keyData == Keys.Space )
				return false;

			// Keys not settled above fall back to the control's own key mapping.
			return this.control.IsKeyMappedInternal(keyData);
		}
		#endregion IsKeyMapped

		#endregion Base Class Overrides
    }
}
