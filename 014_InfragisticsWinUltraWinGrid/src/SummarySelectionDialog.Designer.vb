#If Not WITHPROJECT Then

Partial Class SummarySelectionDialog
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region "Dispose"

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

#End Region	' Dispose

	' Required by the Windows Form Designer
	Private components As System.ComponentModel.Container = Nothing

#Region "InitializeComponent"

	' Required by the Windows Form Designer
	Private Sub InitializeComponent()
		Me.averageCheckBox = New System.Windows.Forms.CheckBox()
		Me.countCheckBox = New System.Windows.Forms.CheckBox()
		Me.maximumCheckBox = New System.Windows.Forms.CheckBox()
		Me.minimumCheckBox = New System.Windows.Forms.CheckBox()
		Me.sumCheckBox = New System.Windows.Forms.CheckBox()
		Me.okButton = New System.Windows.Forms.Button()
		Me.cancelDialogButton = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'averageCheckBox
		'
		Me.averageCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.averageCheckBox.Location = New System.Drawing.Point(16, 8)
		Me.averageCheckBox.Name = "averageCheckBox"
		Me.averageCheckBox.Size = New System.Drawing.Size(200, 24)
		Me.averageCheckBox.TabIndex = 0
		Me.averageCheckBox.Text = "Average"
		AddHandler Me.averageCheckBox.CheckStateChanged, AddressOf Me.checkBox_CheckedStateChanged
		'
		'countCheckBox
		'
		Me.countCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.countCheckBox.Location = New System.Drawing.Point(16, 32)
		Me.countCheckBox.Name = "countCheckBox"
		Me.countCheckBox.Size = New System.Drawing.Size(200, 24)
		Me.countCheckBox.TabIndex = 1
		Me.countCheckBox.Text = "Count"
		AddHandler Me.countCheckBox.CheckStateChanged, AddressOf Me.checkBox_CheckedStateChanged
		'
		'maximumCheckBox
		'
		Me.maximumCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.maximumCheckBox.Location = New System.Drawing.Point(16, 56)
		Me.maximumCheckBox.Name = "maximumCheckBox"
		Me.maximumCheckBox.Size = New System.Drawing.Size(200, 24)
		Me.maximumCheckBox.TabIndex = 2
		Me.maximumCheckBox.Text = "Maximum"
		AddHandler Me.maximumCheckBox.CheckStateChanged, AddressOf Me.checkBox_CheckedStateChanged
		'
		'minimumCheckBox
		'
		Me.minimumCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.minimumCheckBox.Location = New System.Drawing.Point(16, 80)
		Me.minimumCheckBox.Name = "minimumCheckBox"
		Me.minimumCheckBox.Size = New System.Drawing.Size(200, 24)
		Me.minimumCheckBox.TabIndex = 3
		Me.minimumCheckBox.Text = "Minimum"
		AddHandler Me.minimumCheckBox.CheckStateChanged, AddressOf Me.checkBox_CheckedStateChanged
		'
		'sumCheckBox
		'
		Me.sumCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.sumCheckBox.Location = New System.Drawing.Point(16, 104)
		Me.sumCheckBox.Name = "sumCheckBox"
		Me.sumCheckBox.Size = New System.Drawing.Size(200, 24)
		Me.sumCheckBox.TabIndex = 4
		Me.sumCheckBox.Text = "Sum"
		AddHandler Me.sumCheckBox.CheckStateChanged, AddressOf Me.checkBox_CheckedStateChanged
		'
		'okButton
		'
		Me.okButton.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.okButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.okButton.Location = New System.Drawing.Point(16, 136)
		Me.okButton.Name = "okButton"
		Me.okButton.Size = New System.Drawing.Size(80, 32)
		Me.okButton.TabIndex = 5
		Me.okButton.Text = "O&k"
		'
		'cancelButton
		'
		Me.cancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cancelDialogButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.cancelDialogButton.Location = New System.Drawing.Point(112, 136)
		Me.cancelDialogButton.Name = "cancelButton"
		Me.cancelDialogButton.Size = New System.Drawing.Size(96, 32)
		Me.cancelDialogButton.TabIndex = 6
		Me.cancelDialogButton.Text = "&Cancel"
		'
		'SummaryDialog
		'
		Me.AcceptButton = Me.okButton
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.cancelDialogButton
		Me.ClientSize = New System.Drawing.Size(226, 175)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cancelDialogButton, Me.okButton, Me.sumCheckBox, Me.minimumCheckBox, Me.maximumCheckBox, Me.countCheckBox, Me.averageCheckBox})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SummaryDialog"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Select Summaries"
		AddHandler Me.VisibleChanged, AddressOf Me.SummarySelectionDialog_VisibleChanged
		Me.ResumeLayout(False)

	End Sub

#End Region	' InitializeComponent

	Private averageCheckBox As System.Windows.Forms.CheckBox
	Private countCheckBox As System.Windows.Forms.CheckBox
	Private maximumCheckBox As System.Windows.Forms.CheckBox
	Private minimumCheckBox As System.Windows.Forms.CheckBox
	Private sumCheckBox As System.Windows.Forms.CheckBox
	Private okButton As System.Windows.Forms.Button
	Private cancelDialogButton As System.Windows.Forms.Button

#End Region

End Class

#End If
