Partial Class frmAdjustCarrier
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents txtChan As System.Windows.Forms.TextBox
	Friend WithEvents cmbBC As System.Windows.Forms.ComboBox
	Friend WithEvents txtFreq As System.Windows.Forms.TextBox
	Friend WithEvents lblChan As System.Windows.Forms.Label
	Friend WithEvents lblBC As System.Windows.Forms.Label
	Friend WithEvents lblFreq As System.Windows.Forms.Label
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents optBand As System.Windows.Forms.RadioButton
	Friend WithEvents optFreq As System.Windows.Forms.RadioButton
	Friend WithEvents lblCrFrq As System.Windows.Forms.Label
	Friend WithEvents grpBandChannel As System.Windows.Forms.GroupBox
	Friend WithEvents cmbChan As System.Windows.Forms.ComboBox
	Friend WithEvents grpCarrierFreq As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpBandChannel = New System.Windows.Forms.GroupBox
        Me.txtChan = New System.Windows.Forms.TextBox
        Me.cmbBC = New System.Windows.Forms.ComboBox
        Me.lblChan = New System.Windows.Forms.Label
        Me.lblBC = New System.Windows.Forms.Label
        Me.cmbChan = New System.Windows.Forms.ComboBox
        Me.grpCarrierFreq = New System.Windows.Forms.GroupBox
        Me.lblCrFrq = New System.Windows.Forms.Label
        Me.txtFreq = New System.Windows.Forms.TextBox
        Me.lblFreq = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.optBand = New System.Windows.Forms.RadioButton
        Me.optFreq = New System.Windows.Forms.RadioButton
        Me.grpBandChannel.SuspendLayout()
        Me.grpCarrierFreq.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpBandChannel
        '
        Me.grpBandChannel.Controls.Add(Me.txtChan)
        Me.grpBandChannel.Controls.Add(Me.cmbBC)
        Me.grpBandChannel.Controls.Add(Me.lblChan)
        Me.grpBandChannel.Controls.Add(Me.lblBC)
        Me.grpBandChannel.Controls.Add(Me.cmbChan)
        Me.grpBandChannel.Location = New System.Drawing.Point(8, 8)
        Me.grpBandChannel.Name = "grpBandChannel"
        Me.grpBandChannel.Size = New System.Drawing.Size(312, 112)
        Me.grpBandChannel.TabIndex = 1
        Me.grpBandChannel.TabStop = False
        '
        'txtChan
        '
        Me.txtChan.Location = New System.Drawing.Point(136, 72)
        Me.txtChan.Name = "txtChan"
        Me.txtChan.Size = New System.Drawing.Size(80, 20)
        Me.txtChan.TabIndex = 3
        Me.txtChan.Text = ""
        '
        'cmbBC
        '
        Me.cmbBC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBC.Location = New System.Drawing.Point(136, 32)
        Me.cmbBC.Name = "cmbBC"
        Me.cmbBC.Size = New System.Drawing.Size(160, 21)
        Me.cmbBC.TabIndex = 1
        '
        'lblChan
        '
        Me.lblChan.BackColor = System.Drawing.SystemColors.Control
        Me.lblChan.Location = New System.Drawing.Point(16, 72)
        Me.lblChan.Name = "lblChan"
        Me.lblChan.Size = New System.Drawing.Size(112, 16)
        Me.lblChan.TabIndex = 2
        Me.lblChan.Text = "RF &Channel Number:"
        Me.lblChan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBC
        '
        Me.lblBC.BackColor = System.Drawing.SystemColors.Control
        Me.lblBC.Location = New System.Drawing.Point(64, 32)
        Me.lblBC.Name = "lblBC"
        Me.lblBC.Size = New System.Drawing.Size(56, 16)
        Me.lblBC.TabIndex = 0
        Me.lblBC.Text = "&Band:"
        Me.lblBC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbChan
        '
        Me.cmbChan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChan.Location = New System.Drawing.Point(136, 72)
        Me.cmbChan.Name = "cmbChan"
        Me.cmbChan.Size = New System.Drawing.Size(80, 21)
        Me.cmbChan.TabIndex = 6
        Me.cmbChan.Visible = False
        '
        'grpCarrierFreq
        '
        Me.grpCarrierFreq.Controls.Add(Me.lblCrFrq)
        Me.grpCarrierFreq.Controls.Add(Me.txtFreq)
        Me.grpCarrierFreq.Controls.Add(Me.lblFreq)
        Me.grpCarrierFreq.Location = New System.Drawing.Point(8, 128)
        Me.grpCarrierFreq.Name = "grpCarrierFreq"
        Me.grpCarrierFreq.Size = New System.Drawing.Size(312, 80)
        Me.grpCarrierFreq.TabIndex = 3
        Me.grpCarrierFreq.TabStop = False
        '
        'lblCrFrq
        '
        Me.lblCrFrq.Location = New System.Drawing.Point(218, 34)
        Me.lblCrFrq.Name = "lblCrFrq"
        Me.lblCrFrq.Size = New System.Drawing.Size(40, 16)
        Me.lblCrFrq.TabIndex = 2
        Me.lblCrFrq.Text = "MHz"
        Me.lblCrFrq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFreq
        '
        Me.txtFreq.Location = New System.Drawing.Point(136, 32)
        Me.txtFreq.Name = "txtFreq"
        Me.txtFreq.Size = New System.Drawing.Size(80, 20)
        Me.txtFreq.TabIndex = 1
        Me.txtFreq.Text = ""
        '
        'lblFreq
        '
        Me.lblFreq.BackColor = System.Drawing.SystemColors.Control
        Me.lblFreq.Location = New System.Drawing.Point(24, 32)
        Me.lblFreq.Name = "lblFreq"
        Me.lblFreq.Size = New System.Drawing.Size(104, 16)
        Me.lblFreq.TabIndex = 0
        Me.lblFreq.Text = "Carrier &Frequency:"
        Me.lblFreq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(240, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(152, 216)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'optBand
        '
        Me.optBand.Location = New System.Drawing.Point(16, 6)
        Me.optBand.Name = "optBand"
        Me.optBand.Size = New System.Drawing.Size(208, 16)
        Me.optBand.TabIndex = 0
        Me.optBand.Text = "Select &Band and Channel Number"
        '
        'optFreq
        '
        Me.optFreq.Location = New System.Drawing.Point(16, 126)
        Me.optFreq.Name = "optFreq"
        Me.optFreq.Size = New System.Drawing.Size(152, 16)
        Me.optFreq.TabIndex = 2
        Me.optFreq.Text = "Select Carrier &Frequency"
        '
        'frmAdjustCarrier
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(328, 254)
        Me.ControlBox = False
        Me.Controls.Add(Me.optFreq)
        Me.Controls.Add(Me.optBand)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpCarrierFreq)
        Me.Controls.Add(Me.grpBandChannel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdjustCarrier"
        Me.Text = "Adjust Carrier Frequency"
        Me.grpBandChannel.ResumeLayout(False)
        Me.grpCarrierFreq.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
