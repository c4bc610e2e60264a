using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// Base class of the numeric editor controls, which show their value through an embedded
	/// <see cref="EditorWithMask"/>.
	/// </summary>
	public abstract class UltraNumericEditorBase : UltraWinEditorMaskedControlBase
	{
	}

	/// <summary>
	/// The main element of a numeric editor control.
	/// </summary>
	public class UltraNumericEditorUIElement : ControlUIElementBase
	{
		public UltraNumericEditorUIElement( UltraNumericEditorBase control ) : base( control, control )
		{
		}
	}

	/// <summary>
	/// Designer of the numeric editor controls.
	/// </summary>
	public class UltraNumericEditorDesigner : UltraControlDesigner
	{
	}
}
