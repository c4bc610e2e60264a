using System;
using Infragistics.Shared;
using Infragistics.Win;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{

	/// <summary>
	/// EmbeddableEditorOwnerBase. Only needed for UltraEditorControls.
	/// </summary>
    public class EditorWithComboOwner : TextEditorControlOwnerBase
    {
		private UltraComboEditor	comboEditorControl  = null;
		private Infragistics.Win.EditorWithCombo editor		  = null;


		/// <summary>
		/// Creates a new instance of the EditorWithComboOwner class.
		/// </summary>
		/// <param name="control">The control being wraped.</param>
		public EditorWithComboOwner( UltraComboEditor control ) : base( control )
		{
			// A null control is rejected here because every override below dereferences it without
			// checking.
			if ( control == null )

				throw new ArgumentException(SR.GetString("LE_V2_Exception_3"));


			this.comboEditorControl = control;
			// The editor is cached once; ShouldDrawFocus reads its dropped-down state through this
			// reference, so a later swap of the control's editor is not seen.
			this.editor = control.EditorWithCombo;
		}

		/// <summary>
		/// Gets the data type in effect.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>The type of data contained within in specified context.</returns>
		public override System.Type GetDataType( object ownerContext )
		{
			// We don't know what data type it is because assigning anything to
			// combo value is perfectly valid.
			//
			return typeof( object );
		}


		/// <summary>
		/// Gets a value  from the owner
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>The value of from the object passed in or None</returns>
		public override object GetValue( object ownerContext )
		{
			// The owner reports the data value that the control's editor holds, in every style,
			// so it matches the value list.
			return this.editor.Value;
		}


		/// <summary>
		/// Resolves the appearance to use to draw the specified area of the embeddable.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <param name="appearance">The appearance structure to resolve into.
		/// This is passed by reference.</param>
		/// <param name="requestedProps">The appearance properties requested. This
		/// is passed by reference.</param>
		/// <param name="area">Identifies the part of the embeddable being drawn.</param>
		/// <param name="hotTracking">Indicates whether or not the cursor is over the embeddable.</param>
		/// <param name="customArea">A custom area identifier string that is passed to the appearance resolution Provider invoked. Default value is String.Empty. Used for areas that are not supported by enumeration.</param>
		/// <returns>True if the function performed the resolution or false if it did not handle the resolution.</returns>
		public override bool ResolveAppearance( object ownerContext, 
            ref AppearanceData appearance, 
            ref AppearancePropFlags requestedProps, 
            EmbeddableEditorArea area,
			bool hotTracking,
			string customArea )
		{
			bool handled = false;

			if ( area == EmbeddableEditorArea.Button )
			{
				this.comboEditorControl.ResolveButtonAppearance( ref appearance, ref requestedProps );
				handled = true;
			}
				// If ArrowAtLeft type is used then used the item appearance when resolving
				// the appearance for the text.
				//
			else if ( EmbeddableEditorArea.Item == area )
			{
				this.comboEditorControl.ResolveItemAppearance( ref appearance, ref requestedProps );
				handled = true;
			}
			else if ( area == EmbeddableEditorArea.Default || area == EmbeddableEditorArea.Text )
			{
				this.comboEditorControl.ResolveAppearance( ref appearance, ref requestedProps );
				handled = true;
			}
			else if ( area == EmbeddableEditorArea.SelectedText && customArea.Equals( "SelectedText" ) )
			{
				// Only this branch can report false: the selected-text area is handled only when
				// the custom area string matches exactly and the control itself says it resolved
				// something.
				handled = this.comboEditorControl.ResolveSelectedItemAppearance( ref appearance, ref requestedProps );
			}
			// Any other area returns false so the embeddable falls back to its own default
			// appearance.
			return handled;
		}


		/// <summary>
		/// Determines whether or not the embeddable should draw the focus.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>True if the embeddable should draw the focus.</returns>
		public override bool ShouldDrawFocus( object ownerContext )
		{
			// Focus is drawn only for a DropDownList that is closed and focused; an editable style
			// shows a caret instead, and an open list would draw over the cue.
			return this.comboEditorControl.DropDownStyle == DropDownStyle.DropDownList
				&& !this.editor.IsDroppedDown
				&& this.comboEditorControl.Focused;
		}


		/// <summary>
		/// Retrieves whether or not the current value must be selected from the list.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>Indicates if the specified value is valid.</returns>
		public override bool MustSelectFromList( object ownerContext )
		{
			return this.comboEditorControl.DropDownStyle == DropDownStyle.DropDownList;
		}


		/// <summary>
		/// Called by the Editor Embeddable when a button Element needs to determine its appearance and other behavior.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <param name="buttonStyle">The button style to associate with the button Element.</param>
		/// <returns>True if the function performed the resolution.</returns>
		public override bool GetButtonStyle( object ownerContext, out Infragistics.Win.UIElementButtonStyle buttonStyle )
		{
			buttonStyle = this.comboEditorControl.ButtonStyleResolved;
			return true;
		}


		/// <summary>
		/// Gets whether or not the associated control should draw itself in 'active mode.'
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>True if the the owning control should be drawn in 'active' mode.</returns>
		public override DefaultableBoolean DrawAsActive( object ownerContext )
		{
			// At design time the control always paints as active so the designer sees its full
			// look.
			if ( this.DesignMode )
				return DefaultableBoolean.True;

			// With AlwaysInEditMode and a non-standard display style, focus or hover decides the
			// active look on its own; the inactive-form check below is skipped once an element
			// exists.
			if ( this.comboEditorControl.AlwaysInEditMode && this.comboEditorControl.DisplayStyle != EmbeddableElementDisplayStyle.Standard )
			{
				if ( this.comboEditorControl.ContainsFocus )
					return DefaultableBoolean.True;

				UltraComboEditorUIElement element = this.comboEditorControl.UIElement;
				if ( null != element )
				{
					if ( element.IsMouseOverElement )
						return DefaultableBoolean.True;
					else
						return DefaultableBoolean.False;
				}
			}

			Form parentForm = TextEditorControlBase.ComputeParentForm(this.comboEditorControl);
			// A non-standard style on a form that is not the active form paints inactive; a
			// control with no parent form skips this rule.
			if ( this.comboEditorControl.DisplayStyle != EmbeddableElementDisplayStyle.Standard &&
					null != parentForm && Form.ActiveForm != parentForm )
				return DefaultableBoolean.False;

			// Default leaves the decision to the embeddable's own logic.
			return DefaultableBoolean.Default;
		}


		/// <summary>
		/// Returns the valuelist that is to be used to compute the valid items if GetMustSelectFromList returns true and AutoEdit is enabled.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>An instance of an object which implements the IValueList interface. This may not be the same object as the one marked as the dropdown but different one with different order.eg you could use the underlying datasource from the valuelist that was marked as the dropdown IValuelist. This enables you to use the dropdownlist's autosuggest capability but use a different order.</returns>
		public override IValueList GetValueList( object ownerContext )
		{
			return this.comboEditorControl.ValueList;
		}


		/// <summary>
		/// Determines if we should enable Auto complete.
		/// </summary>
		/// <param name="ownerContext">Context information. Usually refers to an object
		/// which exposes the embeddable (e.g. specific grid cell or data node)</param>
		/// <returns>Indicates if Auto-complete is active</returns>
		public override bool GetAutoEdit( object ownerContext )
		{
			return this.comboEditorControl.AutoComplete;
		}


		/// <summary>
		/// Determines if the owner handles this embeddable specific keyboard input. If so then we don't even look at 
		/// the other code below and let the combo handle the input.This ensures things like navigation, editing ,etc. .
		/// </summary>
		/// <param name="keyData">This is the keys that the owner is calling the verification for. It contains any combination of 
		/// keys like enter,escape, f2, etc</param>
		/// <param name="element">The element that the combo is using. This way we can see if the numeric editor is in edit mode, etc.</param>
		/// <returns></returns>
		public override bool IsKeyMapped( Keys keyData, EmbeddableUIElementBase element )
		{
			// Also route tab keys to the editor.
			if( ( keyData == Keys.Tab ) || ( keyData == ( Keys.Shift | Keys.Tab ) ) )
				return true;

			// Let the internal comboeditor decide whether it want to handle this key.
			return this.comboEditorControl.IsKeyMapped( keyData );
		}
	}
}
