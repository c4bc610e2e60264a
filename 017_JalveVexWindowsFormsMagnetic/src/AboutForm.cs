/*
 * Builds a fixed-border dialog with a LabelButton title, text labels, a link and an OK
 * ShapeButton. The OK button is the AcceptButton, so both Enter and a click reach its Click
 * handler, which closes the form. Clicking the link passes the link's text to Process.Start.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Diagnostics;

namespace JalveVex.Windows.Forms.Magnetic
{
	internal class AboutForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label4;
		private ShapeButton shapeButton1;
		private System.Windows.Forms.Label label5;
		private LabelButton labelButton1;
		private System.Windows.Forms.LinkLabel linkLabel1;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public AboutForm()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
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

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.label2 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.shapeButton1 = new JalveVex.Windows.Forms.Magnetic.ShapeButton();
			this.label5 = new System.Windows.Forms.Label();
			this.labelButton1 = new JalveVex.Windows.Forms.Magnetic.LabelButton();
			this.linkLabel1 = new System.Windows.Forms.LinkLabel();
			this.SuspendLayout();
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 40);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(264, 16);
			this.label2.TabIndex = 1;
			this.label2.Text = "(c) 2002  vendor.example ";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(8, 72);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(264, 16);
			this.label4.TabIndex = 4;
			this.label4.Text = "All source code written by John Smith";
			// 
			// shapeButton1
			// 
			this.shapeButton1.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.shapeButton1.Location = new System.Drawing.Point(104, 152);
			this.shapeButton1.Name = "shapeButton1";
			this.shapeButton1.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle;
			this.shapeButton1.Size = new System.Drawing.Size(75, 23);
			this.shapeButton1.TabIndex = 5;
			this.shapeButton1.Text = "OK";
			this.shapeButton1.Text3D = new JalveVex.Windows.Forms.Magnetic.Text3D(true,true,System.Drawing.Color.DarkGray,System.Drawing.Color.White);
			this.shapeButton1.Click += new System.EventHandler(this.shapeButton1_Click);
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(8, 96);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(264, 48);
			this.label5.TabIndex = 6;
			this.label5.Text = "Magnetic Controls  is not FreeWare, it is ShareWare. Please order your copy. Visit" +
				" our home page for more info.";
			// 
			// labelButton1
			// 
			this.labelButton1.Font = new System.Drawing.Font("Arial", 18F, System.Drawing.FontStyle.Bold | System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((System.Byte)(204)));
			this.labelButton1.ForeColor = System.Drawing.Color.Brown;
			this.labelButton1.Location = new System.Drawing.Point(8, 8);
			this.labelButton1.Name = "labelButton1";
			this.labelButton1.Size = new System.Drawing.Size(248, 24);
			this.labelButton1.TabIndex = 7;
			this.labelButton1.Text = "Magnetic Controls";
			this.labelButton1.Text3D = new JalveVex.Windows.Forms.Magnetic.Text3D(true,true,System.Drawing.Color.DarkGray,System.Drawing.Color.White);
			// 
			// linkLabel1
			// 
			this.linkLabel1.Location = new System.Drawing.Point(8, 56);
			this.linkLabel1.Name = "linkLabel1";
			this.linkLabel1.Size = new System.Drawing.Size(264, 16);
			this.linkLabel1.TabIndex = 8;
			this.linkLabel1.TabStop = true;
			this.linkLabel1.Text = "http://www.vendor.example";
			this.linkLabel1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel1_LinkClicked);
			// 
			// AboutForm
			// 
			this.AcceptButton = this.shapeButton1;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(282, 191);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.linkLabel1,
																		  this.labelButton1,
																		  this.label5,
																		  this.shapeButton1,
																		  this.label4,
																		  this.label2});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.Name = "AboutForm";
			this.Text = "Magnetic Controls Suite";
			this.ResumeLayout(false);

		}
		#endregion

		private void shapeButton1_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// Conditional removes every call to this method unless the TRIAL symbol is defined where
		/// the call is compiled.
		/// </summary>
		[Conditional("TRIAL")]
		internal static void ShowNagScreen()
		{
			// The using block disposes the form after ShowDialog returns, because a form shown
			// modally is only hidden, not disposed, when it closes.
			using (AboutForm f = new AboutForm())
				f.ShowDialog();
		}

		private void linkLabel1_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			Process.Start(linkLabel1.Text);
		}
	}
}
