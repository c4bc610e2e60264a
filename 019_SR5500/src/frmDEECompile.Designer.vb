Partial Class frmDEECompile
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

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblErrors As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents rtbErrors As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdEnterDEE As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblErrors = New System.Windows.Forms.Label
        Me.rtbErrors = New System.Windows.Forms.RichTextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdEnterDEE = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(472, 16)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Status..."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 24)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(472, 24)
        Me.ProgressBar1.TabIndex = 1
        '
        'lblErrors
        '
        Me.lblErrors.Location = New System.Drawing.Point(8, 56)
        Me.lblErrors.Name = "lblErrors"
        Me.lblErrors.Size = New System.Drawing.Size(208, 16)
        Me.lblErrors.TabIndex = 2
        Me.lblErrors.Text = "Warnings/Errors:"
        '
        'rtbErrors
        '
        Me.rtbErrors.Location = New System.Drawing.Point(8, 80)
        Me.rtbErrors.Name = "rtbErrors"
        Me.rtbErrors.Size = New System.Drawing.Size(472, 112)
        Me.rtbErrors.TabIndex = 3
        Me.rtbErrors.Text = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(392, 200)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 32)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdEnterDEE
        '
        Me.cmdEnterDEE.Location = New System.Drawing.Point(296, 200)
        Me.cmdEnterDEE.Name = "cmdEnterDEE"
        Me.cmdEnterDEE.Size = New System.Drawing.Size(88, 32)
        Me.cmdEnterDEE.TabIndex = 4
        Me.cmdEnterDEE.Text = "&Enter DEE"
        '
        'frmDEECompile
        '
        Me.AcceptButton = Me.cmdEnterDEE
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(488, 238)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdEnterDEE)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.rtbErrors)
        Me.Controls.Add(Me.lblErrors)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblStatus)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDEECompile"
        Me.Text = "Compiling..."
        Me.ResumeLayout(False)

    End Sub

End Class
