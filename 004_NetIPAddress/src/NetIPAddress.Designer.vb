Partial Class NetIPAddress
    Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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

	Friend WithEvents pnlIP As System.Windows.Forms.Panel
	Friend WithEvents lblDot3 As System.Windows.Forms.Label
	Friend WithEvents lblDot2 As System.Windows.Forms.Label
	Friend WithEvents lblDot1 As System.Windows.Forms.Label
	Friend WithEvents txtDigit2 As System.Windows.Forms.TextBox
	Friend WithEvents txtDigit3 As System.Windows.Forms.TextBox
	Friend WithEvents txtDigit4 As System.Windows.Forms.TextBox
	Friend WithEvents txtDigit1 As System.Windows.Forms.TextBox
		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.  
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()> _
		Private Sub InitializeComponent()
			Me.pnlIP = New System.Windows.Forms.Panel
			Me.lblDot3 = New System.Windows.Forms.Label
			Me.lblDot2 = New System.Windows.Forms.Label
			Me.lblDot1 = New System.Windows.Forms.Label
			Me.txtDigit2 = New System.Windows.Forms.TextBox
			Me.txtDigit3 = New System.Windows.Forms.TextBox
			Me.txtDigit4 = New System.Windows.Forms.TextBox
			Me.txtDigit1 = New System.Windows.Forms.TextBox
			Me.pnlIP.SuspendLayout()
			Me.SuspendLayout()
			'
			'pnlIP
			'
			Me.pnlIP.BackColor = System.Drawing.SystemColors.Window
			Me.pnlIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
			Me.pnlIP.Controls.Add(Me.lblDot3)
			Me.pnlIP.Controls.Add(Me.lblDot2)
			Me.pnlIP.Controls.Add(Me.lblDot1)
			Me.pnlIP.Controls.Add(Me.txtDigit2)
			Me.pnlIP.Controls.Add(Me.txtDigit3)
			Me.pnlIP.Controls.Add(Me.txtDigit4)
			Me.pnlIP.Controls.Add(Me.txtDigit1)
			Me.pnlIP.Location = New System.Drawing.Point(16, 8)
			Me.pnlIP.Name = "pnlIP"
			Me.pnlIP.Size = New System.Drawing.Size(192, 40)
			Me.pnlIP.TabIndex = 1
			'
			'lblDot3
			'
			Me.lblDot3.BackColor = System.Drawing.SystemColors.Window
			Me.lblDot3.Location = New System.Drawing.Point(136, 8)
			Me.lblDot3.Name = "lblDot3"
			Me.lblDot3.Size = New System.Drawing.Size(8, 16)
			Me.lblDot3.TabIndex = 5
			Me.lblDot3.Text = "."
			'
			'lblDot2
			'
			Me.lblDot2.BackColor = System.Drawing.SystemColors.Window
			Me.lblDot2.Location = New System.Drawing.Point(90, 10)
			Me.lblDot2.Name = "lblDot2"
			Me.lblDot2.Size = New System.Drawing.Size(8, 16)
			Me.lblDot2.TabIndex = 3
			Me.lblDot2.Text = "."
			'
			'lblDot1
			'
			Me.lblDot1.BackColor = System.Drawing.SystemColors.Window
			Me.lblDot1.Location = New System.Drawing.Point(32, 8)
			Me.lblDot1.Name = "lblDot1"
			Me.lblDot1.Size = New System.Drawing.Size(8, 16)
			Me.lblDot1.TabIndex = 1
			Me.lblDot1.Text = "."
			'
			'txtDigit2
			'
			Me.txtDigit2.AutoSize = False
			Me.txtDigit2.BackColor = System.Drawing.SystemColors.Window
			Me.txtDigit2.BorderStyle = System.Windows.Forms.BorderStyle.None
			Me.txtDigit2.Location = New System.Drawing.Point(56, 8)
			Me.txtDigit2.Name = "txtDigit2"
			Me.txtDigit2.Size = New System.Drawing.Size(24, 20)
			Me.txtDigit2.TabIndex = 2
			Me.txtDigit2.TabStop = False
			Me.txtDigit2.Text = "000"
			Me.txtDigit2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
			'
			'txtDigit3
			'
			Me.txtDigit3.AutoSize = False
			Me.txtDigit3.BackColor = System.Drawing.SystemColors.Window
			Me.txtDigit3.BorderStyle = System.Windows.Forms.BorderStyle.None
			Me.txtDigit3.Location = New System.Drawing.Point(104, 8)
			Me.txtDigit3.Name = "txtDigit3"
			Me.txtDigit3.Size = New System.Drawing.Size(24, 20)
			Me.txtDigit3.TabIndex = 4
			Me.txtDigit3.TabStop = False
			Me.txtDigit3.Text = "000"
			Me.txtDigit3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
			'
			'txtDigit4
			'
			Me.txtDigit4.AutoSize = False
			Me.txtDigit4.BackColor = System.Drawing.SystemColors.Window
			Me.txtDigit4.BorderStyle = System.Windows.Forms.BorderStyle.None
			Me.txtDigit4.Location = New System.Drawing.Point(152, 8)
			Me.txtDigit4.Name = "txtDigit4"
			Me.txtDigit4.Size = New System.Drawing.Size(24, 20)
			Me.txtDigit4.TabIndex = 6
			Me.txtDigit4.TabStop = False
			Me.txtDigit4.Text = "000"
			Me.txtDigit4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
			'
			'txtDigit1
			'
			Me.txtDigit1.AutoSize = False
			Me.txtDigit1.BackColor = System.Drawing.SystemColors.Window
			Me.txtDigit1.BorderStyle = System.Windows.Forms.BorderStyle.None
			Me.txtDigit1.Location = New System.Drawing.Point(8, 8)
			Me.txtDigit1.Name = "txtDigit1"
			Me.txtDigit1.Size = New System.Drawing.Size(24, 20)
			Me.txtDigit1.TabIndex = 0
			Me.txtDigit1.Text = "000"
			Me.txtDigit1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
			'
			'NetIPAddress
			'
			Me.Controls.Add(Me.pnlIP)
			Me.Name = "NetIPAddress"
			Me.Size = New System.Drawing.Size(224, 56)
			Me.pnlIP.ResumeLayout(False)
			Me.ResumeLayout(False)

		End Sub

End Class
