Partial Public Class frmCommunicationSettings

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

    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdTcpIpSetting As System.Windows.Forms.Button
    Friend WithEvents lblTCPIPInfo As System.Windows.Forms.Label
    Friend WithEvents lblCommPort As System.Windows.Forms.Label
    Friend WithEvents cmbCommPort As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblTCPIPInfo2 As System.Windows.Forms.Label
    Friend WithEvents lblTCPIPInfo1 As System.Windows.Forms.Label
    Friend WithEvents lblTCPIPInfo3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.lblTCPIPInfo2 = New System.Windows.Forms.Label
        Me.lblTCPIPInfo1 = New System.Windows.Forms.Label
        Me.cmbCommPort = New System.Windows.Forms.ComboBox
        Me.lblCommPort = New System.Windows.Forms.Label
        Me.lblTCPIPInfo = New System.Windows.Forms.Label
        Me.cmdTcpIpSetting = New System.Windows.Forms.Button
        Me.lblTCPIPInfo3 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(424, 168)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(82, 32)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Exit"
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(8, 176)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(96, 24)
        Me.cmdHelp.TabIndex = 5
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.Visible = False
        '
        'lblTCPIPInfo2
        '
        Me.lblTCPIPInfo2.Location = New System.Drawing.Point(8, 64)
        Me.lblTCPIPInfo2.Name = "lblTCPIPInfo2"
        Me.lblTCPIPInfo2.Size = New System.Drawing.Size(312, 16)
        Me.lblTCPIPInfo2.TabIndex = 6
        Me.lblTCPIPInfo2.Text = "2)  Select the Comm Port from the pull down list."
        '
        'lblTCPIPInfo1
        '
        Me.lblTCPIPInfo1.Location = New System.Drawing.Point(8, 40)
        Me.lblTCPIPInfo1.Name = "lblTCPIPInfo1"
        Me.lblTCPIPInfo1.Size = New System.Drawing.Size(312, 16)
        Me.lblTCPIPInfo1.TabIndex = 5
        Me.lblTCPIPInfo1.Text = "1) Connect a serial cable between the PC and the SR5500."
        '
        'cmbCommPort
        '
        Me.cmbCommPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommPort.Location = New System.Drawing.Point(208, 120)
        Me.cmbCommPort.Name = "cmbCommPort"
        Me.cmbCommPort.Size = New System.Drawing.Size(72, 21)
        Me.cmbCommPort.TabIndex = 3
        '
        'lblCommPort
        '
        Me.lblCommPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommPort.Location = New System.Drawing.Point(136, 120)
        Me.lblCommPort.Name = "lblCommPort"
        Me.lblCommPort.Size = New System.Drawing.Size(72, 21)
        Me.lblCommPort.TabIndex = 2
        Me.lblCommPort.Text = "&Comm Port:"
        Me.lblCommPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTCPIPInfo
        '
        Me.lblTCPIPInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTCPIPInfo.Location = New System.Drawing.Point(0, 8)
        Me.lblTCPIPInfo.Name = "lblTCPIPInfo"
        Me.lblTCPIPInfo.Size = New System.Drawing.Size(496, 16)
        Me.lblTCPIPInfo.TabIndex = 1
        Me.lblTCPIPInfo.Text = "This feature configures the IP settings of the SR5500 via serial connection."
        '
        'cmdTcpIpSetting
        '
        Me.cmdTcpIpSetting.Location = New System.Drawing.Point(296, 117)
        Me.cmdTcpIpSetting.Name = "cmdTcpIpSetting"
        Me.cmdTcpIpSetting.Size = New System.Drawing.Size(80, 26)
        Me.cmdTcpIpSetting.TabIndex = 4
        Me.cmdTcpIpSetting.Text = "IP Settings"
        '
        'lblTCPIPInfo3
        '
        Me.lblTCPIPInfo3.Location = New System.Drawing.Point(8, 88)
        Me.lblTCPIPInfo3.Name = "lblTCPIPInfo3"
        Me.lblTCPIPInfo3.Size = New System.Drawing.Size(504, 16)
        Me.lblTCPIPInfo3.TabIndex = 7
        Me.lblTCPIPInfo3.Text = "3)  Click 'IP Settings' button to connect to the SR5500 serially and view/modify " & _
            "the IP configuration."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 216)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(496, 24)
        Me.ProgressBar1.TabIndex = 6
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(8, 244)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(592, 16)
        Me.lblProgress.TabIndex = 7
        '
        'Timer1
        '
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cmbCommPort)
        Me.Panel1.Controls.Add(Me.lblCommPort)
        Me.Panel1.Controls.Add(Me.cmdTcpIpSetting)
        Me.Panel1.Controls.Add(Me.lblTCPIPInfo1)
        Me.Panel1.Controls.Add(Me.lblTCPIPInfo)
        Me.Panel1.Controls.Add(Me.lblTCPIPInfo3)
        Me.Panel1.Controls.Add(Me.lblTCPIPInfo2)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 152)
        Me.Panel1.TabIndex = 8
        '
        'frmCommunicationSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(514, 264)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCommunicationSettings"
        Me.Text = "IP Configuration"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
