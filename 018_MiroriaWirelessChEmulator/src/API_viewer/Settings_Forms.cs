using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace API_viewer
{
	/// <summary>
	/// A window with a PropertyGrid on one part of the SR5500, as Comm_Form shows its Comm part.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class PropertyGrid_Form : System.Windows.Forms.Form
	{
		public System.Windows.Forms.PropertyGrid Settings_propertyGrid;
		public Miroria.WirelessChEmulator.SR5500 myChEmulator;

		public PropertyGrid_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj, string title)
		{
			myChEmulator = SR5500Obj;
			this.Settings_propertyGrid = new System.Windows.Forms.PropertyGrid();
			this.SuspendLayout();
			this.Settings_propertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.Settings_propertyGrid.HelpVisible = false;
			this.Settings_propertyGrid.Name = "Settings_propertyGrid";
			this.Settings_propertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
			this.Settings_propertyGrid.ToolbarVisible = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(320, 260);
			this.Controls.Add(this.Settings_propertyGrid);
			this.MaximizeBox = false;
			this.Text = title;
			this.Load += new System.EventHandler(this.Settings_Form_Load);
			this.ResumeLayout(false);
		}

		/// <summary>
		/// The part of the SR5500 that the grid shows.
		/// </summary>
		protected virtual object Settings
		{
			get { return null; }
		}

		private void Settings_Form_Load(Object sender, System.EventArgs e)
		{
			Settings_propertyGrid.SelectedObject = Settings;
		}
	}

	[EditorBrowsable(EditorBrowsableState.Never)]
	public class DEE_Form : PropertyGrid_Form
	{
		public DEE_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj) : base(SR5500Obj, "DEE Settings") { }

		protected override object Settings
		{
			get { return myChEmulator.DEE; }
		}
	}

	[EditorBrowsable(EditorBrowsableState.Never)]
	public class Corr_Form : PropertyGrid_Form
	{
		public Corr_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj) : base(SR5500Obj, "Correlation Settings") { }

		protected override object Settings
		{
			get { return myChEmulator.Correlation; }
		}
	}

	[EditorBrowsable(EditorBrowsableState.Never)]
	public class Help_About_Form : PropertyGrid_Form
	{
		public Help_About_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj) : base(SR5500Obj, "About") { }

		protected override object Settings
		{
			get { return myChEmulator.Identity; }
		}
	}

	/// <summary>
	/// The interferer of each channel, chosen in the list above the grid.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class AWGN_form : PropertyGrid_Form
	{
		private System.Windows.Forms.ComboBox Channel_ComboBox;

		public AWGN_form(Miroria.WirelessChEmulator.SR5500 SR5500Obj) : base(SR5500Obj, "AWGN Settings")
		{
			Channel_ComboBox = new System.Windows.Forms.ComboBox();
			Channel_ComboBox.Dock = System.Windows.Forms.DockStyle.Top;
			Channel_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			for (int i = 0; i < myChEmulator.NumChannels; i++)
				Channel_ComboBox.Items.Add("Channel " + (i + 1));
			Channel_ComboBox.SelectedIndexChanged += new System.EventHandler(Channel_ComboBox_SelectedIndexChanged);
			Controls.Add(Channel_ComboBox);
			if (Channel_ComboBox.Items.Count > 0) Channel_ComboBox.SelectedIndex = 0;
		}

		protected override object Settings
		{
			get { return Channel_ComboBox.SelectedIndex < 0 ? null : myChEmulator[Channel_ComboBox.SelectedIndex].Interferer; }
		}

		private void Channel_ComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			Settings_propertyGrid.SelectedObject = Settings;
		}
	}

	/// <summary>
	/// Shows the communication with the unit as it happens.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class CommLog_Form : System.Windows.Forms.Form
	{
		public System.Windows.Forms.RichTextBox CommLog_TextBox;
		private Miroria.WirelessChEmulator.SR5500 myChEmulator;
		private Miroria.Communication.CommTraceWriteHandler commTraceHandler;

		public CommLog_Form(Miroria.WirelessChEmulator.SR5500 SR5500Obj)
		{
			myChEmulator = SR5500Obj;
			CommLog_TextBox = new System.Windows.Forms.RichTextBox();
			CommLog_TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			CommLog_TextBox.ReadOnly = true;
			ClientSize = new System.Drawing.Size(480, 300);
			Controls.Add(CommLog_TextBox);
			Text = "Communication Log";
			commTraceHandler = new Miroria.Communication.CommTraceWriteHandler(CommTraceTrappingFunction);
			myChEmulator.Comm.OnCommTraceWrite += commTraceHandler;
			myChEmulator.Comm.IsCommTraceEnabled = true;
		}

		private void CommTraceTrappingFunction(object sender, Miroria.Communication.CommTraceEventArgs args)
		{
			if (IsDisposed) return;
			if (InvokeRequired)
			{
				BeginInvoke(new Miroria.Communication.CommTraceWriteHandler(CommTraceTrappingFunction), new object[] { sender, args });
				return;
			}
			CommLog_TextBox.AppendText(args.Message + Environment.NewLine);
		}

		protected override void Dispose(bool disposing)
		{
			myChEmulator.Comm.OnCommTraceWrite -= commTraceHandler;
			base.Dispose(disposing);
		}
	}
}
