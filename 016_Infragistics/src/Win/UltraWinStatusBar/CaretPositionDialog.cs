/*
 * Asks for a line number and moves a RichTextBox caret to the first character of that line.
 * InitializeDialog must be called with the target box before the form is used. It stores the box,
 * shows the valid range in the label and prefills the input with the caret's line. OnOk parses and
 * clamps the entry, turns it into a character index with GetScanPositionFromLineNumber, places the
 * caret there and closes. Bad input or a failed lookup shows a warning and leaves the form open.
 */
namespace Infragistics.Win.UltraWinStatusBar
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Windows.Forms;
        using System.Security.Permissions;



	/// <summary>
	/// Dialog that moves the caret of a rich text box to the beginning of a given line.
	/// </summary>
	public class CaretPositionDialog : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button buttonOk;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.TextBox textLineNumber;
		private System.ComponentModel.Container components = null;
		private RichTextBox richText = null;
		private System.Windows.Forms.Label labelDescription;

		public CaretPositionDialog()
		{
			InitializeComponent();

			this.MaximizeBox   = true;
			this.MinimizeBox   = true;
			this.ControlBox    = true;
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox   = false;
			this.MinimizeBox   = false;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}


        #region InitNumericTextBox

        /// <summary>
        /// Creates the digit-only box after asserting unmanaged code permission. Any exception
        /// yields a plain TextBox instead, so the form still builds, and OnOk rejects non-numeric
        /// text.
        /// </summary>
        private TextBox InitNumericTextBox()
        {
            try
            {
                new SecurityPermission( SecurityPermissionFlag.UnmanagedCode ).Assert();
                return InitNumericTextBoxImpl();
            }
            catch
            {
                return new TextBox();
            }
        }

        private TextBox InitNumericTextBoxImpl()
        {
            return new NumericTextBox();
        }
        #endregion //InitNumericTextBox


		/// <summary>
		/// Reads each control's layout, text and state from the resources of CaretPositionDialog.
		/// AcceptButton and CancelButton map Enter to buttonOk and Escape to buttonCancel.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(CaretPositionDialog));
			this.buttonOk = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.textLineNumber = InitNumericTextBox();
			this.labelDescription = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// buttonOk
			// 
			this.buttonOk.AccessibleDescription = ((string)(resources.GetObject("buttonOk.AccessibleDescription")));
			this.buttonOk.AccessibleName = ((string)(resources.GetObject("buttonOk.AccessibleName")));
			this.buttonOk.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("buttonOk.Anchor")));
			this.buttonOk.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("buttonOk.BackgroundImage")));
			this.buttonOk.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("buttonOk.Dock")));
			this.buttonOk.Enabled = ((bool)(resources.GetObject("buttonOk.Enabled")));
			this.buttonOk.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("buttonOk.FlatStyle")));
			this.buttonOk.Font = ((System.Drawing.Font)(resources.GetObject("buttonOk.Font")));
			this.buttonOk.Image = ((System.Drawing.Image)(resources.GetObject("buttonOk.Image")));
			this.buttonOk.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("buttonOk.ImageAlign")));
			this.buttonOk.ImageIndex = ((int)(resources.GetObject("buttonOk.ImageIndex")));
			this.buttonOk.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("buttonOk.ImeMode")));
			this.buttonOk.Location = ((System.Drawing.Point)(resources.GetObject("buttonOk.Location")));
			this.buttonOk.Name = "buttonOk";
			this.buttonOk.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("buttonOk.RightToLeft")));
			this.buttonOk.Size = ((System.Drawing.Size)(resources.GetObject("buttonOk.Size")));
			this.buttonOk.TabIndex = ((int)(resources.GetObject("buttonOk.TabIndex")));
			this.buttonOk.Text = resources.GetString("buttonOk.Text");
			this.buttonOk.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("buttonOk.TextAlign")));
			this.buttonOk.Visible = ((bool)(resources.GetObject("buttonOk.Visible")));
			this.buttonOk.Click += new System.EventHandler(this.OnOk);
			// 
			// buttonCancel
			// 
			this.buttonCancel.AccessibleDescription = ((string)(resources.GetObject("buttonCancel.AccessibleDescription")));
			this.buttonCancel.AccessibleName = ((string)(resources.GetObject("buttonCancel.AccessibleName")));
			this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("buttonCancel.Anchor")));
			this.buttonCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("buttonCancel.BackgroundImage")));
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("buttonCancel.Dock")));
			this.buttonCancel.Enabled = ((bool)(resources.GetObject("buttonCancel.Enabled")));
			this.buttonCancel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("buttonCancel.FlatStyle")));
			this.buttonCancel.Font = ((System.Drawing.Font)(resources.GetObject("buttonCancel.Font")));
			this.buttonCancel.Image = ((System.Drawing.Image)(resources.GetObject("buttonCancel.Image")));
			this.buttonCancel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("buttonCancel.ImageAlign")));
			this.buttonCancel.ImageIndex = ((int)(resources.GetObject("buttonCancel.ImageIndex")));
			this.buttonCancel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("buttonCancel.ImeMode")));
			this.buttonCancel.Location = ((System.Drawing.Point)(resources.GetObject("buttonCancel.Location")));
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("buttonCancel.RightToLeft")));
			this.buttonCancel.Size = ((System.Drawing.Size)(resources.GetObject("buttonCancel.Size")));
			this.buttonCancel.TabIndex = ((int)(resources.GetObject("buttonCancel.TabIndex")));
			this.buttonCancel.Text = resources.GetString("buttonCancel.Text");
			this.buttonCancel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("buttonCancel.TextAlign")));
			this.buttonCancel.Visible = ((bool)(resources.GetObject("buttonCancel.Visible")));
			this.buttonCancel.Click += new System.EventHandler(this.OnCancel);
			// 
			// textLineNumber
			// 
			this.textLineNumber.AccessibleDescription = ((string)(resources.GetObject("textLineNumber.AccessibleDescription")));
			this.textLineNumber.AccessibleName = ((string)(resources.GetObject("textLineNumber.AccessibleName")));
			this.textLineNumber.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("textLineNumber.Anchor")));
			this.textLineNumber.AutoSize = ((bool)(resources.GetObject("textLineNumber.AutoSize")));
			this.textLineNumber.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("textLineNumber.BackgroundImage")));
			this.textLineNumber.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("textLineNumber.Dock")));
			this.textLineNumber.Enabled = ((bool)(resources.GetObject("textLineNumber.Enabled")));
			this.textLineNumber.Font = ((System.Drawing.Font)(resources.GetObject("textLineNumber.Font")));
			this.textLineNumber.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("textLineNumber.ImeMode")));
			this.textLineNumber.Location = ((System.Drawing.Point)(resources.GetObject("textLineNumber.Location")));
			this.textLineNumber.MaxLength = ((int)(resources.GetObject("textLineNumber.MaxLength")));
			this.textLineNumber.Multiline = ((bool)(resources.GetObject("textLineNumber.Multiline")));
			this.textLineNumber.Name = "textLineNumber";
			this.textLineNumber.PasswordChar = ((char)(resources.GetObject("textLineNumber.PasswordChar")));
			this.textLineNumber.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("textLineNumber.RightToLeft")));
			this.textLineNumber.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("textLineNumber.ScrollBars")));
			this.textLineNumber.Size = ((System.Drawing.Size)(resources.GetObject("textLineNumber.Size")));
			this.textLineNumber.TabIndex = ((int)(resources.GetObject("textLineNumber.TabIndex")));
			this.textLineNumber.Text = resources.GetString("textLineNumber.Text");
			this.textLineNumber.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("textLineNumber.TextAlign")));
			this.textLineNumber.Visible = ((bool)(resources.GetObject("textLineNumber.Visible")));
			this.textLineNumber.WordWrap = ((bool)(resources.GetObject("textLineNumber.WordWrap")));
			// 
			// labelDescription
			// 
			this.labelDescription.AccessibleDescription = ((string)(resources.GetObject("labelDescription.AccessibleDescription")));
			this.labelDescription.AccessibleName = ((string)(resources.GetObject("labelDescription.AccessibleName")));
			this.labelDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("labelDescription.Anchor")));
			this.labelDescription.AutoSize = ((bool)(resources.GetObject("labelDescription.AutoSize")));
			this.labelDescription.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("labelDescription.Dock")));
			this.labelDescription.Enabled = ((bool)(resources.GetObject("labelDescription.Enabled")));
			this.labelDescription.Font = ((System.Drawing.Font)(resources.GetObject("labelDescription.Font")));
			this.labelDescription.Image = ((System.Drawing.Image)(resources.GetObject("labelDescription.Image")));
			this.labelDescription.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("labelDescription.ImageAlign")));
			this.labelDescription.ImageIndex = ((int)(resources.GetObject("labelDescription.ImageIndex")));
			this.labelDescription.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("labelDescription.ImeMode")));
			this.labelDescription.Location = ((System.Drawing.Point)(resources.GetObject("labelDescription.Location")));
			this.labelDescription.Name = "labelDescription";
			this.labelDescription.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("labelDescription.RightToLeft")));
			this.labelDescription.Size = ((System.Drawing.Size)(resources.GetObject("labelDescription.Size")));
			this.labelDescription.TabIndex = ((int)(resources.GetObject("labelDescription.TabIndex")));
			this.labelDescription.Text = resources.GetString("labelDescription.Text");
			this.labelDescription.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("labelDescription.TextAlign")));
			this.labelDescription.Visible = ((bool)(resources.GetObject("labelDescription.Visible")));
			// 
			// CaretPositionDialog
			// 
			this.AcceptButton = this.buttonOk;
			this.AccessibleDescription = ((string)(resources.GetObject("$this.AccessibleDescription")));
			this.AccessibleName = ((string)(resources.GetObject("$this.AccessibleName")));
			this.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("$this.Anchor")));
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this.buttonCancel;
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		   this.labelDescription,
																		   this.textLineNumber,
																		   this.buttonCancel,
																		   this.buttonOk});
			this.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("$this.Dock")));
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximizeBox = false;
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimizeBox = false;
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "CaretPositionDialog";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Visible = ((bool)(resources.GetObject("$this.Visible")));
			this.ResumeLayout(false);

		}


		/// <summary>
		/// InitializeDialog() fills the line number textbox and the description label with the current line number
		/// and the total number of lines.
		/// </summary>
		public void InitializeDialog( RichTextBox richText )
		{
			// A null box is accepted here; the input is then left empty and OnOk refuses to
			// navigate.
			this.richText = richText;

			int minLineNumber = 1;
			int maxLineNumber = UltraStatusPanel.GetLineCount(this.richText);

			string caption = Shared.StringResources.GetString("CaretPositionDialogLineNumberCaption");
			this.labelDescription.Text = string.Format(caption, minLineNumber, maxLineNumber);

			if ( this.richText == null )
			{
				this.textLineNumber.Text = string.Empty;
			}
			else
			{
				int lineNumber = 1;
				int curPosition = richText.SelectionStart + richText.SelectionLength;
				if (curPosition > 0)
					lineNumber = richText.GetLineFromCharIndex(curPosition) + 1;
				this.textLineNumber.Text = lineNumber.ToString();
			}
            // Selecting the prefilled number lets typing replace it.
            this.textLineNumber.SelectAll();
		}


		private void OnOk( object sender, System.EventArgs e )
		{
			string message = null;

			if ( this.richText == null )
			{
				message = Shared.StringResources.GetString("CaretPositionDialogUnableToNavigate");
				MessageBox.Show( this, message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning );
				return;
			}

			try
			{
				// Empty or non-digit text throws FormatException and gets the numeric-entry
				// warning. A value too large for int throws OverflowException and gets the generic
				// warning.
				int desiredLineNumber = int.Parse(this.textLineNumber.Text);
				// Clamps to 1..line count: 0 gives 1, and 99 on a 40-line box gives 40, which
				// becomes 39 once zero-based. With no lines Min gives 0 and Max lifts it to 1.
				desiredLineNumber = Math.Max(1, Math.Min(desiredLineNumber, this.richText.Lines.Length));
				desiredLineNumber--;	// Select() is zero-based


				int charIndex = GetScanPositionFromLineNumber(desiredLineNumber);

				//Set the current caret position to the beginning of the line
				this.richText.Select( charIndex, 0);
				this.richText.Focus();
				this.richText.ScrollToCaret();
				// Only a successful move closes the form; message stays null, so no box is shown.
				Close();
			}
			catch (System.FormatException)
			{
				message = Shared.StringResources.GetString("CaretPositionDialogMustEnterNumeric");
			}
			catch (Exception)
			{
				message = Shared.StringResources.GetString("CaretPositionDialogUnableToNavigate");
			}

			if ( message != null )
				MessageBox.Show( this, message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning );
		}

		private void OnCancel( object sender, System.EventArgs e )
		{
			Close();
		}


        #region GetScanPositionFromLineNumber
        private int GetScanPositionFromLineNumber( int desiredLineNumber )
		{
			int charIndex = -1;

			try
			{
                new SecurityPermission( SecurityPermissionFlag.UnmanagedCode ).Assert();

				charIndex = TextPositionHelper.GetFirstCharIndexFromLine( desiredLineNumber, this.richText );

				// Returning inside the try means the loop below runs only when the helper throws.
				return charIndex;
			}
			catch{}

			if ( charIndex >= 0 )
				return charIndex;

			charIndex = 0;
			for ( int i=0; i<desiredLineNumber; i++ )
				charIndex += this.richText.Lines[i].Length + 1;	//add 1 for the \n

			return charIndex;

		}
        #endregion //GetScanPositionFromLineNumber
	}
}
