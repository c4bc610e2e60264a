Option Explicit On
Option Strict On

Imports System.ComponentModel

Partial Public Class frmMessage
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdDetails As System.Windows.Forms.Button
	Friend WithEvents lblStackTrace As System.Windows.Forms.Label
	Friend WithEvents txtStackTrace As System.Windows.Forms.TextBox
	Friend WithEvents lblCommLog As System.Windows.Forms.Label
	Friend WithEvents txtCommLog As System.Windows.Forms.TextBox
	Friend WithEvents lblMessage As System.Windows.Forms.Label
	Friend WithEvents chkShowInFuture As System.Windows.Forms.CheckBox

	' Clean up any resources being used.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then 
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblMessage = New System.Windows.Forms.Label
		Me.chkShowInFuture = New System.Windows.Forms.CheckBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdDetails = New System.Windows.Forms.Button
		Me.lblStackTrace = New System.Windows.Forms.Label
		Me.txtStackTrace = New System.Windows.Forms.TextBox
		Me.lblCommLog = New System.Windows.Forms.Label
		Me.txtCommLog = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'lblMessage
		'
		Me.lblMessage.Location = New System.Drawing.Point(8, 8)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(408, 112)
		Me.lblMessage.TabIndex = 0
		Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'chkShowInFuture
		'
		Me.chkShowInFuture.Location = New System.Drawing.Point(8, 144)
		Me.chkShowInFuture.Name = "chkShowInFuture"
		Me.chkShowInFuture.Size = New System.Drawing.Size(184, 16)
		Me.chkShowInFuture.TabIndex = 1
		Me.chkShowInFuture.Text = "Show this warning in the future"
		'
		'cmdOK
		'
		Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdOK.Location = New System.Drawing.Point(200, 128)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(96, 32)
		Me.cmdOK.TabIndex = 2
		Me.cmdOK.Text = "&OK"
		'
		'cmdDetails
		'
		Me.cmdDetails.Location = New System.Drawing.Point(304, 128)
		Me.cmdDetails.Name = "cmdDetails"
		Me.cmdDetails.Size = New System.Drawing.Size(112, 32)
		Me.cmdDetails.TabIndex = 3
		Me.cmdDetails.Text = "&Show Details >>>"
		'
		'lblStackTrace
		'
		Me.lblStackTrace.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.lblStackTrace.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblStackTrace.Location = New System.Drawing.Point(8, 168)
		Me.lblStackTrace.Name = "lblStackTrace"
		Me.lblStackTrace.Size = New System.Drawing.Size(408, 24)
		Me.lblStackTrace.TabIndex = 4
		Me.lblStackTrace.Text = "Stack Trace"
		Me.lblStackTrace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtStackTrace
		'
		Me.txtStackTrace.BackColor = System.Drawing.SystemColors.Control
		Me.txtStackTrace.Location = New System.Drawing.Point(8, 192)
		Me.txtStackTrace.Multiline = True
		Me.txtStackTrace.Name = "txtStackTrace"
		Me.txtStackTrace.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtStackTrace.Size = New System.Drawing.Size(408, 64)
		Me.txtStackTrace.TabIndex = 5
		Me.txtStackTrace.Text = "TextBox1"
		'
		'lblCommLog
		'
		Me.lblCommLog.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.lblCommLog.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblCommLog.Location = New System.Drawing.Point(8, 256)
		Me.lblCommLog.Name = "lblCommLog"
		Me.lblCommLog.Size = New System.Drawing.Size(408, 24)
		Me.lblCommLog.TabIndex = 6
		Me.lblCommLog.Text = "Comm Log"
		Me.lblCommLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtCommLog
		'
		Me.txtCommLog.BackColor = System.Drawing.SystemColors.Control
		Me.txtCommLog.Location = New System.Drawing.Point(8, 280)
		Me.txtCommLog.Multiline = True
		Me.txtCommLog.Name = "txtCommLog"
		Me.txtCommLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtCommLog.Size = New System.Drawing.Size(408, 64)
		Me.txtCommLog.TabIndex = 7
		Me.txtCommLog.Text = "TextBox2"
		'
		'frmMessage
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.cmdOK
		Me.ClientSize = New System.Drawing.Size(424, 350)
		Me.ControlBox = False
		Me.Controls.Add(Me.txtCommLog)
		Me.Controls.Add(Me.lblCommLog)
		Me.Controls.Add(Me.txtStackTrace)
		Me.Controls.Add(Me.lblStackTrace)
		Me.Controls.Add(Me.cmdDetails)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.chkShowInFuture)
		Me.Controls.Add(Me.lblMessage)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMessage"
		Me.Text = "SR5500 TestKit"
		Me.ResumeLayout(False)

	End Sub

End Class
