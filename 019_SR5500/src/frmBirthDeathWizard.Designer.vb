Partial Class frmBirthDeathWizard
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblNumBins As System.Windows.Forms.Label
    Friend WithEvents lblInitialDelay As System.Windows.Forms.Label
    Friend WithEvents lblDelayRes As System.Windows.Forms.Label
    Friend WithEvents txtNumBins As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtInitialDelay As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtDelayRes As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblInitialDelayUnits As System.Windows.Forms.Label
    Friend WithEvents lblDelayResUnits As System.Windows.Forms.Label
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.lblNumBins = New System.Windows.Forms.Label
    Me.lblInitialDelay = New System.Windows.Forms.Label
    Me.lblDelayRes = New System.Windows.Forms.Label
    Me.txtNumBins = New TestKitCustomControlLib.TestKitTextBox
    Me.txtInitialDelay = New TestKitCustomControlLib.TestKitTextBox
    Me.txtDelayRes = New TestKitCustomControlLib.TestKitTextBox
    Me.lblInitialDelayUnits = New System.Windows.Forms.Label
    Me.lblDelayResUnits = New System.Windows.Forms.Label
    Me.cmdOK = New System.Windows.Forms.Button
    Me.cmdCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'lblNumBins
    '
    Me.lblNumBins.Location = New System.Drawing.Point(8, 16)
    Me.lblNumBins.Name = "lblNumBins"
    Me.lblNumBins.Size = New System.Drawing.Size(128, 20)
    Me.lblNumBins.TabIndex = 0
    Me.lblNumBins.Text = "Number of Delay &Bins:"
    Me.lblNumBins.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblInitialDelay
    '
    Me.lblInitialDelay.Location = New System.Drawing.Point(8, 48)
    Me.lblInitialDelay.Name = "lblInitialDelay"
    Me.lblInitialDelay.Size = New System.Drawing.Size(128, 20)
    Me.lblInitialDelay.TabIndex = 2
    Me.lblInitialDelay.Text = "Initial &Delay:"
    Me.lblInitialDelay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblDelayRes
    '
    Me.lblDelayRes.Location = New System.Drawing.Point(8, 80)
    Me.lblDelayRes.Name = "lblDelayRes"
    Me.lblDelayRes.Size = New System.Drawing.Size(128, 20)
    Me.lblDelayRes.TabIndex = 5
    Me.lblDelayRes.Text = "Delay &Resolution:"
    Me.lblDelayRes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtNumBins
    '
    Me.txtNumBins.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Integer
    Me.txtNumBins.Location = New System.Drawing.Point(160, 16)
    Me.txtNumBins.MaxVals = Nothing
    Me.txtNumBins.MinVals = Nothing
    Me.txtNumBins.Name = "txtNumBins"
    Me.txtNumBins.ParmID = Nothing
    Me.txtNumBins.ParmName = Nothing
    Me.txtNumBins.Size = New System.Drawing.Size(72, 20)
    Me.txtNumBins.TabIndex = 1
    Me.txtNumBins.Text = "TestKitTextBox1"
    '
    'txtInitialDelay
    '
    Me.txtInitialDelay.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Integer
    Me.txtInitialDelay.Location = New System.Drawing.Point(160, 48)
    Me.txtInitialDelay.MaxVals = Nothing
    Me.txtInitialDelay.MinVals = Nothing
    Me.txtInitialDelay.Name = "txtInitialDelay"
    Me.txtInitialDelay.ParmID = Nothing
    Me.txtInitialDelay.ParmName = Nothing
    Me.txtInitialDelay.Size = New System.Drawing.Size(72, 20)
    Me.txtInitialDelay.TabIndex = 3
    Me.txtInitialDelay.Text = "TestKitTextBox2"
    '
    'txtDelayRes
    '
    Me.txtDelayRes.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Integer
    Me.txtDelayRes.Location = New System.Drawing.Point(160, 80)
    Me.txtDelayRes.MaxVals = Nothing
    Me.txtDelayRes.MinVals = Nothing
    Me.txtDelayRes.Name = "txtDelayRes"
    Me.txtDelayRes.ParmID = Nothing
    Me.txtDelayRes.ParmName = Nothing
    Me.txtDelayRes.Size = New System.Drawing.Size(72, 20)
    Me.txtDelayRes.TabIndex = 6
    Me.txtDelayRes.Text = "TestKitTextBox3"
    '
    'lblInitialDelayUnits
    '
    Me.lblInitialDelayUnits.Location = New System.Drawing.Point(240, 48)
    Me.lblInitialDelayUnits.Name = "lblInitialDelayUnits"
    Me.lblInitialDelayUnits.Size = New System.Drawing.Size(32, 20)
    Me.lblInitialDelayUnits.TabIndex = 4
    Me.lblInitialDelayUnits.Text = "us"
    Me.lblInitialDelayUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblDelayResUnits
    '
    Me.lblDelayResUnits.Location = New System.Drawing.Point(240, 80)
    Me.lblDelayResUnits.Name = "lblDelayResUnits"
    Me.lblDelayResUnits.Size = New System.Drawing.Size(32, 20)
    Me.lblDelayResUnits.TabIndex = 7
    Me.lblDelayResUnits.Text = "us"
    Me.lblDelayResUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'cmdOK
    '
    Me.cmdOK.Location = New System.Drawing.Point(104, 120)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(80, 32)
    Me.cmdOK.TabIndex = 8
    Me.cmdOK.Text = "&OK"
    '
    'cmdCancel
    '
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.Location = New System.Drawing.Point(192, 120)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
    Me.cmdCancel.TabIndex = 9
    Me.cmdCancel.Text = "&Cancel"
    '
    'frmBirthDeathWizard
    '
    Me.AcceptButton = Me.cmdOK
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(280, 158)
    Me.ControlBox = False
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.lblDelayResUnits)
    Me.Controls.Add(Me.lblInitialDelayUnits)
    Me.Controls.Add(Me.txtDelayRes)
    Me.Controls.Add(Me.txtInitialDelay)
    Me.Controls.Add(Me.txtNumBins)
    Me.Controls.Add(Me.lblDelayRes)
    Me.Controls.Add(Me.lblInitialDelay)
    Me.Controls.Add(Me.lblNumBins)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmBirthDeathWizard"
    Me.Text = "Birth-Death Wizard"
    Me.ResumeLayout(False)

  End Sub

End Class
