/*
 * Shows the Comm property of an SR5500 instance in a fixed-size dialog's PropertyGrid. The object
 * is stored at construction, and the grid is bound only when the form loads.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;


namespace API_viewer
{
	/// <summary>
	/// Hides this form from IntelliSense listings in editors.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Never)] 

	public class Comm_Form : System.Windows.Forms.Form
	{
		public System.Windows.Forms.PropertyGrid Comm_propertyGrid;
		public Miroria.WirelessChEmulator.SR5500 myComm_Info; 	
		private System.ComponentModel.Container components;

		public Comm_Form(Miroria.WirelessChEmulator.SR5500 myComm)
		{
			InitializeComponent();
			myComm_Info = new Miroria.WirelessChEmulator.SR5500();
			myComm_Info = myComm;					
		}

		/// <summary>
		/// Falls back to a freshly constructed SR5500, so the grid still has an object to show.
		/// </summary>
		public Comm_Form()
		{
			InitializeComponent();
			myComm_Info = new Miroria.WirelessChEmulator.SR5500();
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
            this.Comm_propertyGrid = new System.Windows.Forms.PropertyGrid();
            this.SuspendLayout();
            // 
            // Comm_propertyGrid
            // 
            this.Comm_propertyGrid.CommandsVisibleIfAvailable = true;
            this.Comm_propertyGrid.HelpVisible = false;
            this.Comm_propertyGrid.LargeButtons = false;
            this.Comm_propertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
            this.Comm_propertyGrid.Location = new System.Drawing.Point(16, 16);
            this.Comm_propertyGrid.Name = "Comm_propertyGrid";
            this.Comm_propertyGrid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
            this.Comm_propertyGrid.Size = new System.Drawing.Size(232, 160);
            this.Comm_propertyGrid.TabIndex = 0;
            this.Comm_propertyGrid.Text = "PropertyGrid";
            this.Comm_propertyGrid.ToolbarVisible = false;
            this.Comm_propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
            this.Comm_propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
            // 
            // Comm_Form
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(264, 190);
            this.Controls.Add(this.Comm_propertyGrid);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Name = "Comm_Form";
            this.Text = "Communication  Settings";
            this.Load += new System.EventHandler(this.Comm_Form_Load);
            this.ResumeLayout(false);

}

		private void Comm_Form_Load(Object sender, System.EventArgs e)
		{				
			// Binding happens here rather than in the constructor, so replacing myComm_Info before
			// the form is shown changes what is displayed.
			Comm_propertyGrid.SelectedObject= myComm_Info.Comm;					
		}
	}
	
}    
