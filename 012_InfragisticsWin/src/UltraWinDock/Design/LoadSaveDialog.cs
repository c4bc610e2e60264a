/*
 * Design-time dialog that loads a dock manager's layout from a file or saves it to one, in binary
 * or SOAP XML form. The user checks a Load or Save radio and a format radio, then picks a file in
 * the open or save dialog, whose FileOk handler copies the path into the read-only file name box.
 * updateButtons runs after each of these changes and enables OK only once an action, a format and
 * a non-empty path are all set. OK opens a FileStream on that path and passes it to the manager's
 * matching load or save method; on failure it shows an error and keeps the dialog open.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using System.Runtime.Serialization.Formatters.Soap;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinDock.Design

{
	/// <summary>
	/// Summary description for LoadSaveDialog.
	/// </summary>
	public class LoadSaveDialog : System.Windows.Forms.Form
	{
		private System.Windows.Forms.RadioButton radioActionLoad;
		private System.Windows.Forms.RadioButton radioActionSave;
		private System.Windows.Forms.TextBox textBoxFileName;
		private System.Windows.Forms.Button buttonFileName;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonOk;
		private System.Windows.Forms.Label labelSummary;
		private System.Windows.Forms.GroupBox groupBoxFormat;
		private System.Windows.Forms.RadioButton radioFormatBinary;
		private System.Windows.Forms.RadioButton radioFormatXML;
		private System.Windows.Forms.SaveFileDialog saveFileDialog1;
		private System.Windows.Forms.OpenFileDialog openFileDialog1;
		private System.Windows.Forms.Label labelFileName;
		private System.Windows.Forms.Label labelAction;
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Dock manager given to the constructor; buttonOk_Click loads or saves its layout through
		/// it.
		/// </summary>
		private UltraDockManager manager = null;

		public LoadSaveDialog( UltraDockManager manager )
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			
			// Set up the control strings
			//
			InitalizeStrings();

			this.manager = manager;
		}

		/// <summary>
		/// Replaces the designer's literal texts with resource strings, so it has to run after
		/// InitializeComponent has created the controls.
		/// </summary>
		private void InitalizeStrings()
		{
			// Set the button and label strings
			//
			radioActionLoad.Text = ResourceStringLookup.GetString( "LoadSaveDlgLoad" );
			radioActionSave.Text = ResourceStringLookup.GetString( "LoadSaveDlgSave" );
			buttonCancel.Text = ResourceStringLookup.GetString( "LoadSaveDlgCancel" );
			buttonOk.Text = ResourceStringLookup.GetString( "LoadSaveDlgOK" );
			labelSummary.Text = ResourceStringLookup.GetString( "LoadSaveDlgSummary" );
			groupBoxFormat.Text = ResourceStringLookup.GetString( "LoadSaveDlgFormat" );
			radioFormatBinary.Text = ResourceStringLookup.GetString( "LoadSaveDlgBinary" );
			radioFormatXML.Text = ResourceStringLookup.GetString( "LoadSaveDlgXML" );
			saveFileDialog1.Title = ResourceStringLookup.GetString( "LoadSaveDlgSaveLayout" );
			openFileDialog1.Title = ResourceStringLookup.GetString( "LoadSaveDlgLoadLayout" );
			labelFileName.Text = ResourceStringLookup.GetString( "LoadSaveDlgFilename" );
			labelAction.Text = ResourceStringLookup.GetString( "LoadSaveDlgAction" );
			this.Text = ResourceStringLookup.GetString( "LoadSaveDlgTitle" );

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

		#region Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.radioActionLoad = new System.Windows.Forms.RadioButton();
			this.radioActionSave = new System.Windows.Forms.RadioButton();
			this.textBoxFileName = new System.Windows.Forms.TextBox();
			this.buttonFileName = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonOk = new System.Windows.Forms.Button();
			this.labelSummary = new System.Windows.Forms.Label();
			this.groupBoxFormat = new System.Windows.Forms.GroupBox();
			this.radioFormatBinary = new System.Windows.Forms.RadioButton();
			this.radioFormatXML = new System.Windows.Forms.RadioButton();
			this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
			this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
			this.labelFileName = new System.Windows.Forms.Label();
			this.labelAction = new System.Windows.Forms.Label();
			this.groupBoxFormat.SuspendLayout();
			this.SuspendLayout();
			// 
			// radioActionLoad
			// 
			this.radioActionLoad.Location = new System.Drawing.Point(72, 48);
			this.radioActionLoad.Name = "radioActionLoad";
			this.radioActionLoad.Size = new System.Drawing.Size(72, 16);
			this.radioActionLoad.TabIndex = 2;
			this.radioActionLoad.Text = "&Load";
			this.radioActionLoad.CheckedChanged += new System.EventHandler(this.actionChanged);
			// 
			// radioActionSave
			// 
			this.radioActionSave.Location = new System.Drawing.Point(160, 48);
			this.radioActionSave.Name = "radioActionSave";
			this.radioActionSave.Size = new System.Drawing.Size(72, 16);
			this.radioActionSave.TabIndex = 3;
			this.radioActionSave.Text = "&Save";
			this.radioActionSave.CheckedChanged += new System.EventHandler(this.actionChanged);
			// 
			// textBoxFileName
			// 
			this.textBoxFileName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right)));
			this.textBoxFileName.BackColor = System.Drawing.SystemColors.Window;
			this.textBoxFileName.Location = new System.Drawing.Point(72, 72);
			this.textBoxFileName.Name = "textBoxFileName";
			this.textBoxFileName.ReadOnly = true;
			this.textBoxFileName.Size = new System.Drawing.Size(280, 20);
			this.textBoxFileName.TabIndex = 5;
			this.textBoxFileName.Text = "";
			// 
			// buttonFileName
			// 
			this.buttonFileName.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonFileName.Enabled = false;
			this.buttonFileName.Location = new System.Drawing.Point(352, 72);
			this.buttonFileName.Name = "buttonFileName";
			this.buttonFileName.Size = new System.Drawing.Size(24, 20);
			this.buttonFileName.TabIndex = 6;
			this.buttonFileName.Text = "...";
			this.buttonFileName.Click += new System.EventHandler(this.buttonFileName_Click);
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Location = new System.Drawing.Point(296, 138);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(80, 24);
			this.buttonCancel.TabIndex = 9;
			this.buttonCancel.Text = "&Cancel";
			// 
			// buttonOk
			// 
			this.buttonOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.buttonOk.Enabled = false;
			this.buttonOk.Location = new System.Drawing.Point(216, 138);
			this.buttonOk.Name = "buttonOk";
			this.buttonOk.Size = new System.Drawing.Size(80, 24);
			this.buttonOk.TabIndex = 8;
			this.buttonOk.Text = "&OK";
			this.buttonOk.Click += new System.EventHandler(this.buttonOk_Click);
			// 
			// labelSummary
			// 
			this.labelSummary.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			this.labelSummary.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			this.labelSummary.Location = new System.Drawing.Point(8, 8);
			this.labelSummary.Name = "labelSummary";
			this.labelSummary.Size = new System.Drawing.Size(368, 32);
			this.labelSummary.TabIndex = 0;
			this.labelSummary.Text = "Use this dialog to save or load the UltraDockManager settings. The information ca" +
				"n be saved as Binary or XML (SOAP).";
			// 
			// groupBoxFormat
			// 
			this.groupBoxFormat.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right)));
			this.groupBoxFormat.Controls.AddRange(new System.Windows.Forms.Control[] {
																						 this.radioFormatBinary,
																						 this.radioFormatXML});
			this.groupBoxFormat.Location = new System.Drawing.Point(8, 96);
			this.groupBoxFormat.Name = "groupBoxFormat";
			this.groupBoxFormat.Size = new System.Drawing.Size(368, 40);
			this.groupBoxFormat.TabIndex = 7;
			this.groupBoxFormat.TabStop = false;
			this.groupBoxFormat.Text = "F&ormat";
			// 
			// radioFormatBinary
			// 
			this.radioFormatBinary.Location = new System.Drawing.Point(120, 16);
			this.radioFormatBinary.Name = "radioFormatBinary";
			this.radioFormatBinary.Size = new System.Drawing.Size(88, 16);
			this.radioFormatBinary.TabIndex = 1;
			this.radioFormatBinary.Text = "&Binary";
			this.radioFormatBinary.CheckedChanged += new System.EventHandler(this.formatChanged);
			// 
			// radioFormatXML
			// 
			this.radioFormatXML.Location = new System.Drawing.Point(16, 16);
			this.radioFormatXML.Name = "radioFormatXML";
			this.radioFormatXML.Size = new System.Drawing.Size(88, 16);
			this.radioFormatXML.TabIndex = 0;
			this.radioFormatXML.Text = "&XML";
			this.radioFormatXML.CheckedChanged += new System.EventHandler(this.formatChanged);
			// 
			// saveFileDialog1
			// 
			this.saveFileDialog1.DefaultExt = "udm";
			this.saveFileDialog1.Filter = "UltraDockManager Files (*.udm)|*.udm|All Files (*.*)|*.*";
			this.saveFileDialog1.Title = "Save UltraDockManager Layout";
			this.saveFileDialog1.FileOk += new System.ComponentModel.CancelEventHandler(this.saveFileDialog1_FileOk);
			// 
			// openFileDialog1
			// 
			this.openFileDialog1.DefaultExt = "udm";
			this.openFileDialog1.Filter = "UltraDockManager Files (*.udm)|*.udm|All Files (*.*)|*.*";
			this.openFileDialog1.Title = "Load UltraDockManager Layout";
			this.openFileDialog1.FileOk += new System.ComponentModel.CancelEventHandler(this.openFileDialog1_FileOk);
			// 
			// labelFileName
			// 
			this.labelFileName.AutoSize = true;
			this.labelFileName.Location = new System.Drawing.Point(8, 75);
			this.labelFileName.Name = "labelFileName";
			this.labelFileName.Size = new System.Drawing.Size(56, 13);
			this.labelFileName.TabIndex = 4;
			this.labelFileName.Text = "&FileName:";
			// 
			// labelAction
			// 
			this.labelAction.AutoSize = true;
			this.labelAction.Location = new System.Drawing.Point(8, 48);
			this.labelAction.Name = "labelAction";
			this.labelAction.Size = new System.Drawing.Size(39, 13);
			this.labelAction.TabIndex = 1;
			this.labelAction.Text = "&Action:";
			// 
			// LoadSaveDialog
			// 
			this.AcceptButton = this.buttonOk;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.buttonCancel;
			this.ClientSize = new System.Drawing.Size(384, 168);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.labelAction,
																		  this.labelFileName,
																		  this.groupBoxFormat,
																		  this.labelSummary,
																		  this.buttonCancel,
																		  this.buttonOk,
																		  this.buttonFileName,
																		  this.textBoxFileName,
																		  this.radioActionSave,
																		  this.radioActionLoad});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "LoadSaveDialog";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Load/Save UltraDockManager Layout";
			this.Load += new EventHandler(LoadSaveDialog_Load);
			this.groupBoxFormat.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		private void LoadSaveDialog_Load(object sender, EventArgs e)
		{
			this.textBoxFileName.BackColor = SystemColors.Window;
		}
		#endregion

		private void actionChanged( object sender, System.EventArgs e )
		{
			
			updateButtons();

		}

		/// <summary>
		/// The Load radio selects the open dialog and anything else the save dialog; this button is
		/// enabled only when some action is checked, so the else branch means Save. The path
		/// reaches the text box through the FileOk handlers, not through the ShowDialog result.
		/// </summary>
		private void buttonFileName_Click(object sender, System.EventArgs e)
		{
			if ( this.radioActionLoad.Checked )
				openFileDialog1.ShowDialog( this );
			else
				saveFileDialog1.ShowDialog( this );
		}

		/// <summary>
		/// No radio is checked by the designer, so both buttons start disabled; e.g. with Save and
		/// XML checked but an empty path, the browse button turns on and OK stays off until a file
		/// is picked.
		/// </summary>
		private void updateButtons()
		{
			bool	actionEnabled	= this.radioActionLoad.Checked || this.radioActionSave.Checked;
			bool	formatEnabled	= this.radioFormatBinary.Checked || this.radioFormatXML.Checked;

			this.buttonFileName.Enabled = actionEnabled;
			this.buttonOk.Enabled = actionEnabled && formatEnabled && this.textBoxFileName.Text.Length > 0;
		}

		private void formatChanged(object sender, System.EventArgs e)
		{
			updateButtons();

		}

		/// <summary>
		/// FileOk is raised only when the user confirms a file, so cancelling the dialog leaves the
		/// path and button states unchanged.
		/// </summary>
		private void saveFileDialog1_FileOk(object sender, System.ComponentModel.CancelEventArgs e)
		{
			this.textBoxFileName.Text = saveFileDialog1.FileName;
			this.updateButtons();

		}

		private void openFileDialog1_FileOk(object sender, System.ComponentModel.CancelEventArgs e)
		{
			this.textBoxFileName.Text = openFileDialog1.FileName;
			this.updateButtons();
		}

		/// <summary>
		/// Because buttonOk.DialogResult is OK, the form closes after this click unless
		/// DialogResult is set to None, which the catch block does.
		/// </summary>
		private void buttonOk_Click(object sender, System.EventArgs e)
		{
			bool		load		= this.radioActionLoad.Checked;
			string		fileName	= this.textBoxFileName.Text;
			FileStream	file		= null;

			try
			{
				// OK is enabled only with a format checked, so false here means Binary.
				bool		SOAP		= this.radioFormatXML.Checked;

				if ( load )
				{
					file = new FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read );

					if ( SOAP )
						manager.LoadFromXML( file );
					else
						manager.LoadFromBinary( file );
				}
				else
				{
					// FileMode.Create truncates an existing file, and FileShare.None keeps other
					// openers out while saving.
					file = new FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.None );

					if ( SOAP )
						manager.SaveAsXML( file );
					else
						manager.SaveAsBinary( file );
				}
			}
			catch( System.Exception error )
			{
				// Cancels the automatic close so the user can choose another file or format and
				// retry.
				this.DialogResult = DialogResult.None;

				String	formatString;
				String	caption;

				if ( load )
				{
					formatString	= string.Format( "An error occured while attempting to load the layout file ({0}). Exception Details:\n{1}", fileName, error.Message );
					caption			= ResourceStringLookup.GetString( "MsgLoadLayout" );
				}
				else 
				{
					formatString	= string.Format( "An error occured while attempting to save the UltraDockManager layout to the specified file ({0}). Exception Details:\n{1}", fileName, error.Message );
					caption			= ResourceStringLookup.GetString( "MsgSaveLayout" );
				}

				MessageBox.Show( this, formatString, caption, MessageBoxButtons.OK, MessageBoxIcon.Error );
			}
			finally
			{
				// file stays null when the FileStream constructor itself threw, e.g. for a missing
				// file on load.
				if (file != null)
				{
					file.Close( );
				}
			}
		}
	}
}
