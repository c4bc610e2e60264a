Partial Class frmProgress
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    Friend WithEvents progAutoSet As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdCancelAutoset As System.Windows.Forms.Button
    Friend WithEvents lblAutosetStatus As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblZeroPercent As System.Windows.Forms.Label
    Friend WithEvents lblOneHundredPercent As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.progAutoSet = New System.Windows.Forms.ProgressBar
        Me.cmdCancelAutoset = New System.Windows.Forms.Button
        Me.lblZeroPercent = New System.Windows.Forms.Label
        Me.lblOneHundredPercent = New System.Windows.Forms.Label
        Me.lblAutosetStatus = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'progAutoSet
        '
        Me.progAutoSet.Location = New System.Drawing.Point(32, 48)
        Me.progAutoSet.Name = "progAutoSet"
        Me.progAutoSet.Size = New System.Drawing.Size(400, 16)
        Me.progAutoSet.Step = 1
        Me.progAutoSet.TabIndex = 3
        '
        'cmdCancelAutoset
        '
        Me.cmdCancelAutoset.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelAutoset.Location = New System.Drawing.Point(192, 72)
        Me.cmdCancelAutoset.Name = "cmdCancelAutoset"
        Me.cmdCancelAutoset.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancelAutoset.TabIndex = 0
        Me.cmdCancelAutoset.Text = "&Abort"
        '
        'lblZeroPercent
        '
        Me.lblZeroPercent.Location = New System.Drawing.Point(8, 48)
        Me.lblZeroPercent.Name = "lblZeroPercent"
        Me.lblZeroPercent.Size = New System.Drawing.Size(24, 16)
        Me.lblZeroPercent.TabIndex = 1
        Me.lblZeroPercent.Text = "0%"
        Me.lblZeroPercent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOneHundredPercent
        '
        Me.lblOneHundredPercent.Location = New System.Drawing.Point(432, 48)
        Me.lblOneHundredPercent.Name = "lblOneHundredPercent"
        Me.lblOneHundredPercent.Size = New System.Drawing.Size(40, 16)
        Me.lblOneHundredPercent.TabIndex = 4
        Me.lblOneHundredPercent.Text = "100%"
        '
        'lblAutosetStatus
        '
        Me.lblAutosetStatus.AutoSize = False
        Me.lblAutosetStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblAutosetStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblAutosetStatus.Location = New System.Drawing.Point(32, 8)
        Me.lblAutosetStatus.Multiline = True
        Me.lblAutosetStatus.Name = "lblAutosetStatus"
        Me.lblAutosetStatus.ReadOnly = True
        Me.lblAutosetStatus.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.lblAutosetStatus.Size = New System.Drawing.Size(400, 32)
        Me.lblAutosetStatus.TabIndex = 2
        Me.lblAutosetStatus.TabStop = False
        Me.lblAutosetStatus.Text = ""
        Me.lblAutosetStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Timer1
        '
        '
        'frmProgress
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.CancelButton = Me.cmdCancelAutoset
        Me.ClientSize = New System.Drawing.Size(474, 104)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAutosetStatus)
        Me.Controls.Add(Me.lblOneHundredPercent)
        Me.Controls.Add(Me.lblZeroPercent)
        Me.Controls.Add(Me.cmdCancelAutoset)
        Me.Controls.Add(Me.progAutoSet)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgress"
        Me.Text = "Channel 1 Autoset Status"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
