using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// Base class of the editor controls that show their value through an embedded
	/// <see cref="EditorWithText"/>.
	/// </summary>
	public abstract class TextEditorControlBase : UltraControlBase
	{
	}
}
