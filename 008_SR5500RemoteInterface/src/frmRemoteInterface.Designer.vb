Partial Class frmRemoteInterface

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

    'Graphical interface components
    Friend WithEvents lblClientServerStatusLabel As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents chkEnableMessages As System.Windows.Forms.CheckBox
    Friend WithEvents lblCommMonitor As System.Windows.Forms.Label
    Friend WithEvents lblPortLabel As System.Windows.Forms.Label
    Friend WithEvents cmdSaveMonitor As System.Windows.Forms.Button
    Public WithEvents txtMonitor As System.Windows.Forms.RichTextBox
    Friend WithEvents lblRemoteIP As System.Windows.Forms.Label
    Friend WithEvents lblSR5500StatusLabel As System.Windows.Forms.Label
    Friend WithEvents lblClientServerStatus As System.Windows.Forms.Label
    Friend WithEvents lblSR5500Status As System.Windows.Forms.Label
    Friend WithEvents btnAPIPanel As System.Windows.Forms.Button
    Friend WithEvents lblRemoteIPLabel As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRemoteInterface))
        Me.txtMonitor = New System.Windows.Forms.RichTextBox
        Me.lblClientServerStatusLabel = New System.Windows.Forms.Label
        Me.lblSR5500StatusLabel = New System.Windows.Forms.Label
        Me.lblCommMonitor = New System.Windows.Forms.Label
        Me.chkEnableMessages = New System.Windows.Forms.CheckBox
        Me.cmdSaveMonitor = New System.Windows.Forms.Button
        Me.lblRemoteIPLabel = New System.Windows.Forms.Label
        Me.lblRemoteIP = New System.Windows.Forms.Label
        Me.lblPortLabel = New System.Windows.Forms.Label
        Me.lblPort = New System.Windows.Forms.Label
        Me.lblClientServerStatus = New System.Windows.Forms.Label
        Me.lblSR5500Status = New System.Windows.Forms.Label
        Me.btnAPIPanel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtMonitor
        '
        Me.txtMonitor.Location = New System.Drawing.Point(16, 32)
        Me.txtMonitor.Name = "txtMonitor"
        Me.txtMonitor.ReadOnly = True
        Me.txtMonitor.Size = New System.Drawing.Size(552, 264)
        Me.txtMonitor.TabIndex = 1
        Me.txtMonitor.Text = ""
        '
        'lblClientServerStatusLabel
        '
        Me.lblClientServerStatusLabel.Location = New System.Drawing.Point(16, 352)
        Me.lblClientServerStatusLabel.Name = "lblClientServerStatusLabel"
        Me.lblClientServerStatusLabel.Size = New System.Drawing.Size(120, 20)
        Me.lblClientServerStatusLabel.TabIndex = 7
        Me.lblClientServerStatusLabel.Text = "Client/Server Status:"
        Me.lblClientServerStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSR5500StatusLabel
        '
        Me.lblSR5500StatusLabel.Location = New System.Drawing.Point(16, 416)
        Me.lblSR5500StatusLabel.Name = "lblSR5500StatusLabel"
        Me.lblSR5500StatusLabel.Size = New System.Drawing.Size(120, 20)
        Me.lblSR5500StatusLabel.TabIndex = 9
        Me.lblSR5500StatusLabel.Text = "SR5500 Status:"
        Me.lblSR5500StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCommMonitor
        '
        Me.lblCommMonitor.Location = New System.Drawing.Point(16, 16)
        Me.lblCommMonitor.Name = "lblCommMonitor"
        Me.lblCommMonitor.Size = New System.Drawing.Size(272, 16)
        Me.lblCommMonitor.TabIndex = 0
        Me.lblCommMonitor.Text = "Client/Server communications monitor"
        '
        'chkEnableMessages
        '
        Me.chkEnableMessages.Location = New System.Drawing.Point(392, 8)
        Me.chkEnableMessages.Name = "chkEnableMessages"
        Me.chkEnableMessages.Size = New System.Drawing.Size(160, 16)
        Me.chkEnableMessages.TabIndex = 11
        Me.chkEnableMessages.Text = "Enable monitor messages"
        '
        'cmdSaveMonitor
        '
        Me.cmdSaveMonitor.Location = New System.Drawing.Point(448, 304)
        Me.cmdSaveMonitor.Name = "cmdSaveMonitor"
        Me.cmdSaveMonitor.Size = New System.Drawing.Size(120, 32)
        Me.cmdSaveMonitor.TabIndex = 6
        Me.cmdSaveMonitor.Text = "Save Monitor to file"
        '
        'lblRemoteIPLabel
        '
        Me.lblRemoteIPLabel.Location = New System.Drawing.Point(16, 312)
        Me.lblRemoteIPLabel.Name = "lblRemoteIPLabel"
        Me.lblRemoteIPLabel.Size = New System.Drawing.Size(120, 20)
        Me.lblRemoteIPLabel.TabIndex = 2
        Me.lblRemoteIPLabel.Text = "IP of Remote SR5500:"
        Me.lblRemoteIPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRemoteIP
        '
        Me.lblRemoteIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemoteIP.Location = New System.Drawing.Point(144, 312)
        Me.lblRemoteIP.Name = "lblRemoteIP"
        Me.lblRemoteIP.Size = New System.Drawing.Size(96, 20)
        Me.lblRemoteIP.TabIndex = 3
        Me.lblRemoteIP.Text = "000.000.000.000"
        Me.lblRemoteIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPortLabel
        '
        Me.lblPortLabel.Location = New System.Drawing.Point(248, 312)
        Me.lblPortLabel.Name = "lblPortLabel"
        Me.lblPortLabel.Size = New System.Drawing.Size(112, 20)
        Me.lblPortLabel.TabIndex = 4
        Me.lblPortLabel.Text = "Port of this Interface:"
        Me.lblPortLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPort
        '
        Me.lblPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPort.Location = New System.Drawing.Point(360, 312)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(56, 20)
        Me.lblPort.TabIndex = 5
        Me.lblPort.Text = "00000"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClientServerStatus
        '
        Me.lblClientServerStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblClientServerStatus.Location = New System.Drawing.Point(136, 352)
        Me.lblClientServerStatus.Name = "lblClientServerStatus"
        Me.lblClientServerStatus.Size = New System.Drawing.Size(432, 20)
        Me.lblClientServerStatus.TabIndex = 8
        Me.lblClientServerStatus.Text = "OK"
        Me.lblClientServerStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSR5500Status
        '
        Me.lblSR5500Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSR5500Status.Location = New System.Drawing.Point(136, 416)
        Me.lblSR5500Status.Name = "lblSR5500Status"
        Me.lblSR5500Status.Size = New System.Drawing.Size(432, 20)
        Me.lblSR5500Status.TabIndex = 10
        Me.lblSR5500Status.Text = "OK"
        Me.lblSR5500Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAPIPanel
        '
        Me.btnAPIPanel.Location = New System.Drawing.Point(232, 448)
        Me.btnAPIPanel.Name = "btnAPIPanel"
        Me.btnAPIPanel.Size = New System.Drawing.Size(128, 23)
        Me.btnAPIPanel.TabIndex = 12
        Me.btnAPIPanel.Text = "API Front Panel"
        '
        'frmRemoteInterface
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 474)
        Me.Controls.Add(Me.btnAPIPanel)
        Me.Controls.Add(Me.lblSR5500Status)
        Me.Controls.Add(Me.lblClientServerStatus)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.lblPortLabel)
        Me.Controls.Add(Me.lblRemoteIP)
        Me.Controls.Add(Me.lblRemoteIPLabel)
        Me.Controls.Add(Me.cmdSaveMonitor)
        Me.Controls.Add(Me.chkEnableMessages)
        Me.Controls.Add(Me.lblCommMonitor)
        Me.Controls.Add(Me.lblSR5500StatusLabel)
        Me.Controls.Add(Me.lblClientServerStatusLabel)
        Me.Controls.Add(Me.txtMonitor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(544, 192)
        Me.Name = "frmRemoteInterface"
        Me.Text = "SR5500 Remote Command Interface"
        Me.ResumeLayout(False)

    End Sub

End Class
