using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// A button of an MDIList panel for one MDI child form: shows the form's icon and caption,
	/// is down while the form is active, and activates the form when clicked.
	/// </summary>
	public class MDIButtonUIElement : DependentImageAndTextButtonUIElement
	{
		private Form form = null;

		public MDIButtonUIElement( bool isActive, IUIElementImageAndTextProvider provider, UIElement parent )
			: base( provider, parent )
		{
			this.ButtonType = UIElementButtonType.CheckButton;
			this.InitializeCheckState( isActive );
		}

		public Form Form
		{
			get { return this.form; }
			set
			{
				this.form = value;
				this.PrimaryContext = value;
			}
		}

		public Image FormImage
		{
			get { return this.form == null || this.form.Icon == null ? null : this.form.Icon.ToBitmap(); }
		}

		protected override void OnCheckStateChange()
		{
			if ( this.form != null && !this.form.IsDisposed )
				this.form.Activate();

			base.OnCheckStateChange();
		}
	}
}
