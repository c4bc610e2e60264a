Partial Class frmIPConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblIPAddr As System.Windows.Forms.Label
    Friend WithEvents lblSubnet As System.Windows.Forms.Label
    Friend WithEvents lblGateway As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ipAddress As NetIPAddress.NetIPAddress
    Friend WithEvents ipSubnet As NetIPAddress.NetIPAddress
    Friend WithEvents ipGateway As NetIPAddress.NetIPAddress

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblIPAddr = New System.Windows.Forms.Label()
        Me.lblSubnet = New System.Windows.Forms.Label()
        Me.lblGateway = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ipAddress = New NetIPAddress.NetIPAddress()
        Me.ipSubnet = New NetIPAddress.NetIPAddress()
        Me.ipGateway = New NetIPAddress.NetIPAddress()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(192, 184)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 32)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(88, 184)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 32)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        '
        'lblIPAddr
        '
        Me.lblIPAddr.Location = New System.Drawing.Point(48, 80)
        Me.lblIPAddr.Name = "lblIPAddr"
        Me.lblIPAddr.Size = New System.Drawing.Size(72, 16)
        Me.lblIPAddr.TabIndex = 1
        Me.lblIPAddr.Text = "IP Address:"
        '
        'lblSubnet
        '
        Me.lblSubnet.Location = New System.Drawing.Point(48, 112)
        Me.lblSubnet.Name = "lblSubnet"
        Me.lblSubnet.Size = New System.Drawing.Size(72, 16)
        Me.lblSubnet.TabIndex = 3
        Me.lblSubnet.Text = "Subnet:"
        '
        'lblGateway
        '
        Me.lblGateway.Location = New System.Drawing.Point(48, 144)
        Me.lblGateway.Name = "lblGateway"
        Me.lblGateway.Size = New System.Drawing.Size(72, 16)
        Me.lblGateway.TabIndex = 5
        Me.lblGateway.Text = "Gateway:"
        '
        'lblInfo
        '
        Me.lblInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblInfo.Location = New System.Drawing.Point(8, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(272, 56)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "You are about to configure the IP, Subnet, and Gateway of the SR5500 via Serial C" & _
            "able.  Enter the new IP, Subnet, and Gateway and click 'OK' or click 'Cancel' to" & _
            " leave these settings unchanged."
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ipAddress
        '
        Me.ipAddress.BackColor = System.Drawing.SystemColors.Window
        Me.ipAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ipAddress.IPAddress = ""
        Me.ipAddress.Location = New System.Drawing.Point(120, 76)
        Me.ipAddress.Name = "ipAddress"
        Me.ipAddress.Size = New System.Drawing.Size(141, 22)
        Me.ipAddress.TabIndex = 2
        '
        'ipSubnet
        '
        Me.ipSubnet.BackColor = System.Drawing.SystemColors.Window
        Me.ipSubnet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ipSubnet.IPAddress = ""
        Me.ipSubnet.Location = New System.Drawing.Point(120, 108)
        Me.ipSubnet.Name = "ipSubnet"
        Me.ipSubnet.Size = New System.Drawing.Size(141, 22)
        Me.ipSubnet.TabIndex = 4
        '
        'ipGateway
        '
        Me.ipGateway.BackColor = System.Drawing.SystemColors.Window
        Me.ipGateway.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ipGateway.IPAddress = ""
        Me.ipGateway.Location = New System.Drawing.Point(120, 140)
        Me.ipGateway.Name = "ipGateway"
        Me.ipGateway.Size = New System.Drawing.Size(141, 22)
        Me.ipGateway.TabIndex = 6
        '
        'frmIPConfig
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(288, 222)
        Me.ControlBox = False
        Me.Controls.Add(Me.ipGateway)
        Me.Controls.Add(Me.ipSubnet)
        Me.Controls.Add(Me.ipAddress)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblGateway)
        Me.Controls.Add(Me.lblSubnet)
        Me.Controls.Add(Me.lblIPAddr)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIPConfig"
        Me.Text = "IP Configuration"
        Me.ResumeLayout(False)

    End Sub

End Class
