#region Using directives

using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

using Infragistics.Shared;
#endregion Using directives

namespace Infragistics.Win.UltraWinEditors
{
    #region TextBoxShared Owner

    /// <summary>
    /// Implements the abstract TextEditorControlOwnerBase class for multi line textbox.
    /// </summary>
    /// <remarks>
    /// <para class="body">This is the class that will allow multi line textbox to reuse the normal textbox uielments and editors.</para>
    /// </remarks>
    public abstract class TextEditorControlOwnerBase: EmbeddableEditorOwnerBase
    {
        #region Constructor
		private TextEditorControlBase control = null;

        /// <summary>
        /// Creats an instance of the abstract TextEditorControlOwnerBase class
        /// </summary>
        ///
		/// <param name="control">Instance of multi-line text box</param>
        protected TextEditorControlOwnerBase( TextEditorControlBase control )
        {
			// Null is rejected up front because every override below dereferences the stored
			// control without further checks.
			if ( null == control )
				throw new ArgumentException( SR.GetString("LE_V2_Exception_3"));

			this.control = control;
			// The editor is captured once at construction, so a later replacement of the control's
			// ControlEditor is not seen here; GetEditor reads the control each time instead.
			this.editor = control.ControlEditor;
        }
        #endregion Constructor

		private EditorWithText editor = null;

		/// <summary>
		/// Control by which the owner context is owned
		/// </summary>
		/// <param name="ownerContext">Context owned by the control being returned.</param>
		public override System.Windows.Forms.Control GetControl( object ownerContext ) { return this.control; }

		/// <summary>
		/// Type of data managed by the editor.
		/// </summary>
		/// <param name="ownerContext">Context in which the editor resides</param>
		public override System.Type GetDataType( object ownerContext ) { return typeof( string ); }

		/// <summary>
		/// Current value of the editor.
		/// </summary>
		/// <param name="ownerContext">Context of the editor object</param>
		public override object GetValue( object ownerContext ) { return this.control.Text; }

		/// <summary>
		/// Enabled status of the context
		/// </summary>
		/// <param name="ownerContext">Context to be checked for Enabled state</param>
		public override bool IsEnabled( object ownerContext ) { return this.control.Enabled; }
		
		/// <summary>
		/// Whether the data type can accept null values.
		/// </summary>
		/// <param name="ownerContext">Context to be checked</param>
		public override bool IsNullable( object ownerContext ){ return this.control.Nullable; }

		/// <summary>
		/// Resolves the appearance based on various parameters.
		/// </summary>
		/// <param name="ownerContext">Context of the owner of the editor</param>
		/// <param name="appearance">Appearance structure being resolved</param>
		/// <param name="requestedProps">Properties being resolved</param>
		/// <param name="area">Area of the editor for which the appearance is being resolved</param>
		/// <param name="customArea">For Client or Element areas, identifies for which specific client or element this is.</param>
		/// <param name="hotTracking">Hot tracking status of the editor</param>
		public override bool ResolveAppearance( object ownerContext, ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, 
			bool hotTracking, string customArea )
		{
			// Only the client and element areas are resolved; any other area returns false and
			// leaves the appearance untouched for the caller to resolve.
			bool isResolved = false;

			// If client area, return MultiLineEditor's appearance
			if ( EmbeddableEditorArea.ClientArea == area || EmbeddableEditorArea.ElementArea == area )
			{
				control.ResolveAppearance( ref appearance, ref requestedProps );
				isResolved = true;
			}

			return isResolved;
		}

		/// <summary>
		/// Specifies if the focus indicator should be drawn or not.
		/// </summary>
		/// <param name="ownerContext">Context of the control</param>
		/// <returns>True if focus should be drawn; otherwise false</returns>
		/// <remarks>
		/// <para class="body">Returns true if the focus indicator has to be displayed around the client area.</para>
		/// </remarks>
		public override bool ShouldDrawFocus( object ownerContext )
		{
			// Focus is never drawn for this owner; the drop-down subclass overrides this with its
			// own rule.
			return false;
		}

		/// <summary>
		/// Gets the casing on the editor.
		/// </summary>
		/// <param name="ownerContext">Editor context</param>
		/// <returns>CharacterCasing for the editor</returns>
		public override CharacterCasing GetCharacterCasing( object ownerContext ) { return this.control.CharacterCasing; }

		/// <summary>
		/// Returns max length of editor. Returns false if not applicable.
		/// </summary>
		/// <param name="ownerContext">Context of editor whose max length is being queried.</param>
		/// <param name="maxLength">Ref parameter. Return max length of editor.</param>
		/// <returns>True if editor supports length, else false.</returns>
		public override bool GetMaxLength( object ownerContext, out int maxLength )
		{
			// Always reports that a length limit applies, and passes the control's MaxLength
			// through unchanged.
			maxLength = this.control.MaxLength;
			return true;
		}

		/// <summary>
		/// Retrieves the maximum value allowed for a value type editor. 
		/// Useful to determine the max value for a numeric editor.
		/// </summary>
		/// <param name="ownerContext">Context of the editor owner for which the max value is needed</param>
		/// <returns>Max value allowed in the editor</returns>
		public override object GetMaxValue( object ownerContext )
		{
			// No numeric bounds apply to a text owner, so both limits are null.
			return null;
		}

		/// <summary>
		/// Retrieves the min value allowed for a value type editor.
		/// </summary>
		/// <param name="ownerContext">Context of the editor</param>
		/// <returns>Value in the editor</returns>
		public override object GetMinValue( object ownerContext )
		{
			return null;
		}

		/// <summary>
		/// Gets the nullText value for the editor. 
		/// </summary>
		/// <param name="ownerContext">Context of editor</param>
		/// <param name="nullText">Ref param. String containing the nulltext value </param>
		/// <returns>True is editor has null text else false. </returns>
		public override bool GetNullText( object ownerContext, out string nullText )
		{
			// Always reports null text as present, passing the control's NullText as it is, even
			// when empty.
			nullText = this.control.NullText;
			return true;
		}

		/// <summary>
		/// Gets the display character for the editor.
		/// </summary>
		/// <param name="ownerContext">Context of the editor</param>
		/// <param name="passwordChar">Character to be displayed in the editor</param>
		/// <returns>True if password character, else False</returns>
		/// <remarks>
		/// <para class="body">
		/// Returns false if passwordcharacter is not applicable.
		/// </para>
		/// </remarks>
		public override bool GetPasswordChar( object ownerContext, out char passwordChar )
		{
			// Returns true while handing back the null character.
			passwordChar = '\0';
			return true;
		}

		/// <summary>
		/// Returns true if multiline, else false.
		/// </summary>
		/// <param name="ownerContext">Context of the editor</param>
		public override bool IsMultiLine( object ownerContext ) { return this.control.IsMultiline; }

		/// <summary>
		/// Returns true if read only, else false.
		/// </summary>
		/// <param name="ownerContext">Context to be checked</param>
		public override bool IsReadOnly( object ownerContext ) { return this.control.ReadOnly; }

		/// <summary>
		/// Returns true if the text should be wrapped when displayed.
		/// </summary>
		/// <param name="ownerContext">Context of the editor to verify Multiline status</param>
		/// <returns>True if T ext should be wrapped when displayed</returns>
		public override bool WrapText( object ownerContext ) { return false; }

		/// <summary>
		/// Returns true if the border can be resolved
		/// </summary>
		/// <param name="ownerContext">Context of edtor whose style is needed. </param>
		/// <param name="borderStyle">return ref paramterer for border style</param>
		public override bool GetBorderStyle( object ownerContext, out UIElementBorderStyle borderStyle )
		{
			// The resolved border style is used, so the control's defaults are already applied
			// here.
			borderStyle = this.control.BorderStyleResolved;
			return true;
		}

		/// <summary>
		/// Returns the display style for text based elements.
		/// </summary>
		/// <param name="ownerContext">Context of the editor of which the display style is needed</param>
		/// <returns>Display style of the editor</returns>
		public override EmbeddableElementDisplayStyle GetDisplayStyle( object ownerContext )
		{
			return this.control.DisplayStyle;
		}

		/// <summary>
		/// Returns the image list for the editor.
		/// </summary>
		/// <param name="ownerContext">Context of the editor whose image list is desired</param>
		/// <returns>Image list</returns>
		public override System.Windows.Forms.ImageList GetImageList( object ownerContext )
		{
			return this.control.ImageList;
		}

		/// <summary>
		/// Returns the context menu for an editor in multi line control.
		/// </summary>
		/// <param name="ownerContext">context of the control</param>
		/// <returns>Context Menu</returns>
		public override System.Windows.Forms.ContextMenu GetContextMenu( object ownerContext )
		{			
			return this.control.ContextMenu;
		}

		/// <summary>
		/// Returns the transparency color of the image in the multi line control.
		/// </summary>
		///<param name="ownerContext">Context of the editor whose transparency color is desired</param>
		/// <returns>Transparency color</returns>
		public override System.Drawing.Color GetImageTransparentColor( object ownerContext )
		{
			return this.control.ImageTransparentColor;
		}

		/// <summary>
		/// Returns whether the container control for the editor is in design mode or not
		/// </summary>
		public override bool DesignMode
		{
			get
			{
				return this.control.IsDesignMode;
			}
		}

		/// <summary>
		/// Returns the corresponding editor based on the given context
		/// </summary>
		/// <param name="ownerContext">Context based on which the editor should be returned</param>
		/// <returns>Corresponding editor to the given context</returns>
		public override EmbeddableEditorBase GetEditor( object ownerContext )
		{
			return this.control.ControlEditor;
		}
    }
    #endregion // TextBoxShared Owner

    #region EditorWithTextDropDownControlOwnerBase Class

    /// <summary>
	/// Class don't need any additional methods so everything has been placed 
	/// in TextEditorControlOwnerBase so that it can also be used by 
	/// MultiLineTextEditorControlOwner class.
    /// </summary>
    public class EditorWithTextDropDownControlOwnerBase : TextEditorControlOwnerBase
    {
		#region Member variables
		/// <summary>
		/// Kept as the drop-down control type so button appearance, drop-down style and combo keys
		/// can be reached without casting the base field.
		/// </summary>
		private EditorWithTextDropDownControlBase control = null;
		private EditorWithText editor = null;
		#endregion // Member variables
        #region Constructor
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="control">control</param>       
        public EditorWithTextDropDownControlOwnerBase( EditorWithTextDropDownControlBase control ) : base( control )
        {            
            // Repeats the base check so this constructor does not rely on what the base does with
            // the argument.
            if ( control == null )
                throw new ArgumentException( SR.GetString("LE_V2_Exception_3") ) ;
            this.control = control;
			// Captured here so ShouldDrawFocus can read the dropped-down state of this same
			// editor.
			this.editor = control.ControlEditor;
        }
        #endregion Constructor

		#region public overrides

		/// <summary>
		/// Type of data managed by the editor.
		/// </summary>
		/// <param name="ownerContext">Context in which the editor resides</param>
		public override System.Type GetDataType( object ownerContext ) 
		{ 
			// Drop-down controls can hold values of any type, so object replaces the base string
			// type; subclasses such as the color picker narrow it again.
			return typeof( object ); 
		}

		/// <summary>
		/// Resolves the appearance based on various parameters.
		/// </summary>
		/// <param name="ownerContext">Context of the owner of the editor</param>
		/// <param name="appearance">Appearance structure being resolved</param>
		/// <param name="requestedProps">Properties being resolved</param>
		/// <param name="area">Area of the editor for which the appearance is being resolved</param>
		/// <param name="customArea">For Client or Element areas, identifies for which specific client or element this is.</param>
		/// <param name="hotTracking">Hot tracking status of the editor</param>
		public override bool ResolveAppearance( object ownerContext, ref AppearanceData appearance,
			 ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, 
			 bool hotTracking, string customArea )
		{
			// The button area is checked first so it goes to the button appearance; client and
			// element areas fall back to the control appearance, and other areas return false.
			bool isResolved = false;
			// resolve button appearance
			if ( EmbeddableEditorArea.Button == area )
			{
				control.ResolveButtonAppearance( ref appearance, ref requestedProps );
				isResolved = true;
			}
			else if ( EmbeddableEditorArea.ClientArea == area || EmbeddableEditorArea.ElementArea == area )
			{
				control.ResolveAppearance( ref appearance, ref requestedProps );
				isResolved = true;
			}
			return isResolved;
		}

		/// <summary>
		/// Returns true if the focus indicator should be drawn
		/// </summary>
		/// <param name="ownerContext">Context of the control</param>
		public override bool ShouldDrawFocus( object ownerContext )
		{
			// don't draw focus when dropdown
			return (control.DropDownStyle == DropDownStyle.DropDownList && 
				!editor.IsDroppedDown && control.Focused );
		}

		/// <summary>
		/// Resolves the button style for the editor.
		/// </summary>
		/// <param name="ownerContext">Context of the control with the button</param>
		/// <param name="buttonStyle">Ref button style that needs to be resolved</param>
		/// <returns>Return false if button style cannot be resolved (not applicable)</returns>
		public override bool GetButtonStyle( object ownerContext, out UIElementButtonStyle buttonStyle)
		{
			// Always reports a button style, taken from the control's resolved value.
			buttonStyle = control.ButtonStyleResolved;
			return true;
		}

		/// <summary>
		/// Returns a boolean value indicating whether the owner of the editor
		/// supports the ability to determine whether row/cell should be drawn active	
		/// </summary>
		/// <param name="ownerContext">Context of editor</param>
		public override DefaultableBoolean DrawAsActive(object ownerContext)
		{			
			// In design mode controls always draw as active regardless of focus or hover.
			if ( this.DesignMode )
				return DefaultableBoolean.True;

			// if always in edit mode and always draw in active style and
			// this editor embedded in a grid then return true if any of the editors is focused
            if (control.AlwaysInEditMode && control.DisplayStyle != EmbeddableElementDisplayStyle.Standard)
            {
                // Focus on the control or any child, such as an embedded text box, counts as
                // active.
                if (control.ContainsFocus)
                    return DefaultableBoolean.True;

                // The mouse-over test only applies when the UI element is an
                // UltraComboEditorUIElement; otherwise the form check below decides.
                UltraComboEditorUIElement editorUIElem = control.GetEditorUIElement() as UltraComboEditorUIElement;

				if ( editorUIElem != null )
				{
					if( editorUIElem.IsMouseOverElement )
						return DefaultableBoolean.True;
					else
						return DefaultableBoolean.False;
				}
			}
            System.Windows.Forms.Form form = TextEditorControlBase.GetParentForm(control);
            // With a non-standard display style, a control on a form other than the active one
            // draws inactive; a control with no parent form skips this test.
            if (control.DisplayStyle != EmbeddableElementDisplayStyle.Standard &&
                form != null && System.Windows.Forms.Form.ActiveForm != form)
			{
				return DefaultableBoolean.False;
			}

            // Default leaves the decision to the editor's own handling.
            return DefaultableBoolean.Default;
		}

		/// <summary>
		/// Returns whether the key is a mapped key for the editor.
		/// </summary>
		/// <param name="keyData">Key that is pressed for which elements id being verified</param>
		/// <param name="element">UI element if any</param>
		/// <returns>True if mapped, else False.</returns>
		public override bool IsKeyMapped( Keys keyData, EmbeddableUIElementBase element )
		{
			// if is tab key, return true.
			if ( keyData == Keys.Tab || keyData == ( Keys.Tab | Keys.Shift ) )
				return true;
			else
				return control.IsComboKey( keyData );
		}

		#endregion // public overrides

    }
    #endregion EditorWithTextDropDownControlOwnerBase Class

}
