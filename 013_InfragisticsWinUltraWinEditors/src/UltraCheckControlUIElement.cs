using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// The main element of an <see cref="UltraCheckEditor"/>: it holds the check editor's
	/// element, and a click on it moves the control to its next check state.
	/// </summary>
	public class UltraCheckControlUIElement : ControlUIElementBase
	{
		public UltraCheckControlUIElement( UltraCheckEditor control ) : base( control, control )
		{
		}

		protected override void PositionChildElements()
		{
			UltraCheckEditor control = (UltraCheckEditor)this.Control;
			UIElementsCollection oldChildren = this.childElementsCollection;
			this.childElementsCollection = null;
			EmbeddableUIElementBase previous = UIElement.ExtractExistingElement( oldChildren, typeof( CheckEditorUIElement ), true ) as EmbeddableUIElementBase;
			EmbeddableUIElementBase element = control.CheckEditor.GetEmbeddableElement( this, control.OwnerInfo, null, true, true, false, previous );
			element.Rect = this.RectInsideBorders;
			this.ChildElements.Add( element );
			// The control takes the presses on the editor's element itself (see OnClick).
			if ( element != previous )
				control.PrepareElementForEditor( element );
		}

		protected override void OnClick()
		{
			UltraCheckEditor control = (UltraCheckEditor)this.Control;
			if ( !control.Enabled )
				return;
			switch ( control.CheckState )
			{
				case CheckState.Unchecked:
					control.CheckState = CheckState.Checked;
					break;
				case CheckState.Checked:
					control.CheckState = control.ThreeState ? CheckState.Indeterminate : CheckState.Unchecked;
					break;
				default:
					control.CheckState = CheckState.Unchecked;
					break;
			}
			this.DirtyChildElements( true );
		}
	}
}
