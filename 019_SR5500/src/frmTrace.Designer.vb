Partial Class frmTrace
	Inherits System.Windows.Forms.Form
	Friend WithEvents chkErr As System.Windows.Forms.CheckBox
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents cboTraceLevel As System.Windows.Forms.ComboBox
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents txtBuffer As System.Windows.Forms.RichTextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
	Friend WithEvents Button1 As System.Windows.Forms.Button

	'UPGRADE_NOTE: Form overrides dispose to clean up the component list. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A198B4D2-3E2F-43AB-AE9B-4BF8A7CCDD22"'
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.txtBuffer = New System.Windows.Forms.RichTextBox
		Me.cboTraceLevel = New System.Windows.Forms.ComboBox
		Me.cmdClose = New System.Windows.Forms.Button
		Me.Button3 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Button1 = New System.Windows.Forms.Button
		Me.chkTopMost = New System.Windows.Forms.CheckBox
		Me.chkErr = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'txtBuffer
		'
		Me.txtBuffer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
						Or System.Windows.Forms.AnchorStyles.Left) _
						Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtBuffer.Location = New System.Drawing.Point(0, 0)
		Me.txtBuffer.Name = "txtBuffer"
		Me.txtBuffer.Size = New System.Drawing.Size(528, 120)
		Me.txtBuffer.TabIndex = 0
		Me.txtBuffer.Text = "RichTextBox1"
		Me.txtBuffer.WordWrap = False
		'
		'cboTraceLevel
		'
		Me.cboTraceLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cboTraceLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboTraceLevel.Items.AddRange(New Object() {"Low", "Medium", "High"})
		Me.cboTraceLevel.Location = New System.Drawing.Point(64, 124)
		Me.cboTraceLevel.Name = "cboTraceLevel"
		Me.cboTraceLevel.Size = New System.Drawing.Size(72, 21)
		Me.cboTraceLevel.TabIndex = 5
		'
		'cmdClose
		'
		Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdClose.Location = New System.Drawing.Point(456, 124)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(64, 20)
		Me.cmdClose.TabIndex = 11
		Me.cmdClose.Text = "&Close"
		'
		'Button3
		'
		Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button3.Location = New System.Drawing.Point(400, 136)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(40, 16)
		Me.Button3.TabIndex = 15
		Me.Button3.Text = "2RS"
		Me.Button3.Visible = False
		'
		'Button2
		'
		Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button2.Location = New System.Drawing.Point(400, 120)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(40, 16)
		Me.Button2.TabIndex = 14
		Me.Button2.Text = "1SD"
		Me.Button2.Visible = False
		'
		'Button1
		'
		Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Button1.Location = New System.Drawing.Point(368, 126)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(32, 16)
		Me.Button1.TabIndex = 13
		Me.Button1.Text = "UL"
		Me.Button1.Visible = False
		'
		'chkTopMost
		'
		Me.chkTopMost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkTopMost.Checked = True
		Me.chkTopMost.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkTopMost.Location = New System.Drawing.Point(280, 126)
		Me.chkTopMost.Name = "chkTopMost"
		Me.chkTopMost.Size = New System.Drawing.Size(96, 16)
		Me.chkTopMost.TabIndex = 12
		Me.chkTopMost.Text = "Keep On Top"
		'
		'chkErr
		'
		Me.chkErr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkErr.Location = New System.Drawing.Point(144, 125)
		Me.chkErr.Name = "chkErr"
		Me.chkErr.Size = New System.Drawing.Size(136, 18)
		Me.chkErr.TabIndex = 10
		Me.chkErr.Text = "Detailed Error Message"
		'
		'Label1
		'
		Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label1.Location = New System.Drawing.Point(0, 126)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(72, 16)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "Trace Level:"
		'
		'frmTrace
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.cmdClose
		Me.ClientSize = New System.Drawing.Size(528, 150)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.txtBuffer)
		Me.Controls.Add(Me.cboTraceLevel)
		Me.Controls.Add(Me.chkTopMost)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.chkErr)
		Me.Controls.Add(Me.Button2)
		Me.DockPadding.All = 8
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.MaximizeBox = False
		Me.Name = "frmTrace"
		Me.Text = "Trace Log"
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
