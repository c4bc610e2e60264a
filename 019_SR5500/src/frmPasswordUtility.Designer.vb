<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswordUtility
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmbPorts = New System.Windows.Forms.ComboBox
        Me.cmdSend = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblPortToUse = New System.Windows.Forms.Label
        Me.lstFoundFiles = New System.Windows.Forms.ListBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grpbPassword = New System.Windows.Forms.GroupBox
        Me.rbnFoundFiles = New System.Windows.Forms.RadioButton
        Me.rbnPassword = New System.Windows.Forms.RadioButton
        Me.lblOR = New System.Windows.Forms.Label
        Me.txtbPassword = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpbUPVia = New System.Windows.Forms.GroupBox
        Me.rbtSerialPort = New System.Windows.Forms.RadioButton
        Me.rbtEthernetConn = New System.Windows.Forms.RadioButton
        Me.grpbEC = New System.Windows.Forms.GroupBox
        Me.cmbcUnitNum = New TestKitCustomControlLib.TestKitComboBox
        Me.lblUnitNum = New System.Windows.Forms.Label
        Me.lblEC4 = New System.Windows.Forms.Label
        Me.lblEC3 = New System.Windows.Forms.Label
        Me.lblEC1 = New System.Windows.Forms.Label
        Me.lblEC2 = New System.Windows.Forms.Label
        Me.grpbSP = New System.Windows.Forms.GroupBox
        Me.lblSP4 = New System.Windows.Forms.Label
        Me.lblSP3 = New System.Windows.Forms.Label
        Me.lblSP1 = New System.Windows.Forms.Label
        Me.lblSP2 = New System.Windows.Forms.Label
        Me.grpbPassword.SuspendLayout()
        Me.grpbUPVia.SuspendLayout()
        Me.grpbEC.SuspendLayout()
        Me.grpbSP.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblInfo.Location = New System.Drawing.Point(8, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(432, 32)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = "This utility allows you to select a password or password file to configure the re" & _
            "mote instrument via a serial or eternet connection."
        '
        'cmbPorts
        '
        Me.cmbPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPorts.Location = New System.Drawing.Point(208, 96)
        Me.cmbPorts.Name = "cmbPorts"
        Me.cmbPorts.Size = New System.Drawing.Size(72, 21)
        Me.cmbPorts.TabIndex = 0
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(224, 520)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(104, 32)
        Me.cmdSend.TabIndex = 4
        Me.cmdSend.Text = "&Send Password"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(336, 520)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(104, 32)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        '
        'lblPortToUse
        '
        Me.lblPortToUse.Location = New System.Drawing.Point(112, 96)
        Me.lblPortToUse.Name = "lblPortToUse"
        Me.lblPortToUse.Size = New System.Drawing.Size(104, 21)
        Me.lblPortToUse.TabIndex = 1
        Me.lblPortToUse.Text = "Comm Port to Use:"
        Me.lblPortToUse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstFoundFiles
        '
        Me.lstFoundFiles.Location = New System.Drawing.Point(152, 56)
        Me.lstFoundFiles.Name = "lstFoundFiles"
        Me.lstFoundFiles.Size = New System.Drawing.Size(272, 69)
        Me.lstFoundFiles.TabIndex = 3
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 584)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(432, 24)
        Me.ProgressBar1.TabIndex = 11
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(8, 568)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(424, 16)
        Me.lblProgress.TabIndex = 12
        Me.lblProgress.Text = "Progress Message"
        '
        'Timer1
        '
        '
        'grpbPassword
        '
        Me.grpbPassword.Controls.Add(Me.lstFoundFiles)
        Me.grpbPassword.Controls.Add(Me.rbnFoundFiles)
        Me.grpbPassword.Controls.Add(Me.rbnPassword)
        Me.grpbPassword.Controls.Add(Me.lblOR)
        Me.grpbPassword.Controls.Add(Me.txtbPassword)
        Me.grpbPassword.Location = New System.Drawing.Point(8, 368)
        Me.grpbPassword.Name = "grpbPassword"
        Me.grpbPassword.Size = New System.Drawing.Size(432, 136)
        Me.grpbPassword.TabIndex = 3
        Me.grpbPassword.TabStop = False
        Me.grpbPassword.Text = "Password"
        '
        'rbnFoundFiles
        '
        Me.rbnFoundFiles.Location = New System.Drawing.Point(8, 72)
        Me.rbnFoundFiles.Name = "rbnFoundFiles"
        Me.rbnFoundFiles.Size = New System.Drawing.Size(152, 24)
        Me.rbnFoundFiles.TabIndex = 2
        Me.rbnFoundFiles.Text = "Select the password file :"
        '
        'rbnPassword
        '
        Me.rbnPassword.Location = New System.Drawing.Point(8, 24)
        Me.rbnPassword.Name = "rbnPassword"
        Me.rbnPassword.Size = New System.Drawing.Size(128, 24)
        Me.rbnPassword.TabIndex = 0
        Me.rbnPassword.Text = "Enter the password :"
        '
        'lblOR
        '
        Me.lblOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOR.Location = New System.Drawing.Point(16, 48)
        Me.lblOR.Name = "lblOR"
        Me.lblOR.Size = New System.Drawing.Size(32, 24)
        Me.lblOR.TabIndex = 2
        Me.lblOR.Text = "OR"
        Me.lblOR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbPassword
        '
        Me.txtbPassword.Location = New System.Drawing.Point(152, 24)
        Me.txtbPassword.Name = "txtbPassword"
        Me.txtbPassword.Size = New System.Drawing.Size(272, 20)
        Me.txtbPassword.TabIndex = 1
        Me.txtbPassword.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(8, 344)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 24)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Note:  You have to upgrade 5500 unit Firmware if Firmware version is 1.00 or 1.01"
        '
        'grpbUPVia
        '
        Me.grpbUPVia.Controls.Add(Me.rbtSerialPort)
        Me.grpbUPVia.Controls.Add(Me.rbtEthernetConn)
        Me.grpbUPVia.Controls.Add(Me.grpbEC)
        Me.grpbUPVia.Controls.Add(Me.grpbSP)
        Me.grpbUPVia.Location = New System.Drawing.Point(8, 40)
        Me.grpbUPVia.Name = "grpbUPVia"
        Me.grpbUPVia.Size = New System.Drawing.Size(432, 296)
        Me.grpbUPVia.TabIndex = 2
        Me.grpbUPVia.TabStop = False
        Me.grpbUPVia.Text = "Upgrade the passwort via:"
        '
        'rbtSerialPort
        '
        Me.rbtSerialPort.Location = New System.Drawing.Point(16, 24)
        Me.rbtSerialPort.Name = "rbtSerialPort"
        Me.rbtSerialPort.Size = New System.Drawing.Size(104, 16)
        Me.rbtSerialPort.TabIndex = 0
        Me.rbtSerialPort.Text = "Serial Port"
        '
        'rbtEthernetConn
        '
        Me.rbtEthernetConn.Location = New System.Drawing.Point(16, 160)
        Me.rbtEthernetConn.Name = "rbtEthernetConn"
        Me.rbtEthernetConn.Size = New System.Drawing.Size(128, 16)
        Me.rbtEthernetConn.TabIndex = 1
        Me.rbtEthernetConn.Text = "Ethernet Connection"
        '
        'grpbEC
        '
        Me.grpbEC.Controls.Add(Me.cmbcUnitNum)
        Me.grpbEC.Controls.Add(Me.lblUnitNum)
        Me.grpbEC.Controls.Add(Me.lblEC4)
        Me.grpbEC.Controls.Add(Me.lblEC3)
        Me.grpbEC.Controls.Add(Me.lblEC1)
        Me.grpbEC.Controls.Add(Me.lblEC2)
        Me.grpbEC.Location = New System.Drawing.Point(8, 160)
        Me.grpbEC.Name = "grpbEC"
        Me.grpbEC.Size = New System.Drawing.Size(416, 128)
        Me.grpbEC.TabIndex = 1
        Me.grpbEC.TabStop = False
        '
        'cmbcUnitNum
        '
        Me.cmbcUnitNum.Location = New System.Drawing.Point(208, 96)
        Me.cmbcUnitNum.Name = "cmbcUnitNum"
        Me.cmbcUnitNum.ParmID = Nothing
        Me.cmbcUnitNum.ParmName = Nothing
        Me.cmbcUnitNum.Size = New System.Drawing.Size(72, 21)
        Me.cmbcUnitNum.TabIndex = 13
        Me.cmbcUnitNum.ValidateExternal = True
        '
        'lblUnitNum
        '
        Me.lblUnitNum.Location = New System.Drawing.Point(112, 96)
        Me.lblUnitNum.Name = "lblUnitNum"
        Me.lblUnitNum.Size = New System.Drawing.Size(104, 21)
        Me.lblUnitNum.TabIndex = 1
        Me.lblUnitNum.Text = "Unit Number:"
        Me.lblUnitNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEC4
        '
        Me.lblEC4.ForeColor = System.Drawing.Color.Blue
        Me.lblEC4.Location = New System.Drawing.Point(7, 72)
        Me.lblEC4.Name = "lblEC4"
        Me.lblEC4.Size = New System.Drawing.Size(400, 16)
        Me.lblEC4.TabIndex = 12
        Me.lblEC4.Text = "4)  Click 'Send Password' button to send the password to the remote unit."
        '
        'lblEC3
        '
        Me.lblEC3.ForeColor = System.Drawing.Color.Blue
        Me.lblEC3.Location = New System.Drawing.Point(7, 56)
        Me.lblEC3.Name = "lblEC3"
        Me.lblEC3.Size = New System.Drawing.Size(400, 16)
        Me.lblEC3.TabIndex = 10
        Me.lblEC3.Text = "3)  Select the unit's serial number from the list below, or enter the password"
        '
        'lblEC1
        '
        Me.lblEC1.ForeColor = System.Drawing.Color.Blue
        Me.lblEC1.Location = New System.Drawing.Point(7, 24)
        Me.lblEC1.Name = "lblEC1"
        Me.lblEC1.Size = New System.Drawing.Size(400, 16)
        Me.lblEC1.TabIndex = 9
        Me.lblEC1.Text = "1) If you are not connected to the desired unit, go to main view and connect.   "
        '
        'lblEC2
        '
        Me.lblEC2.ForeColor = System.Drawing.Color.Blue
        Me.lblEC2.Location = New System.Drawing.Point(7, 40)
        Me.lblEC2.Name = "lblEC2"
        Me.lblEC2.Size = New System.Drawing.Size(400, 16)
        Me.lblEC2.TabIndex = 11
        Me.lblEC2.Text = "2)  Select the desired unit number."
        '
        'grpbSP
        '
        Me.grpbSP.Controls.Add(Me.lblSP4)
        Me.grpbSP.Controls.Add(Me.lblSP3)
        Me.grpbSP.Controls.Add(Me.lblSP1)
        Me.grpbSP.Controls.Add(Me.cmbPorts)
        Me.grpbSP.Controls.Add(Me.lblPortToUse)
        Me.grpbSP.Controls.Add(Me.lblSP2)
        Me.grpbSP.Location = New System.Drawing.Point(8, 24)
        Me.grpbSP.Name = "grpbSP"
        Me.grpbSP.Size = New System.Drawing.Size(416, 128)
        Me.grpbSP.TabIndex = 0
        Me.grpbSP.TabStop = False
        '
        'lblSP4
        '
        Me.lblSP4.ForeColor = System.Drawing.Color.Blue
        Me.lblSP4.Location = New System.Drawing.Point(8, 72)
        Me.lblSP4.Name = "lblSP4"
        Me.lblSP4.Size = New System.Drawing.Size(382, 16)
        Me.lblSP4.TabIndex = 8
        Me.lblSP4.Text = "4)  Click 'Send Password' button to send the password to the remote unit."
        '
        'lblSP3
        '
        Me.lblSP3.ForeColor = System.Drawing.Color.Blue
        Me.lblSP3.Location = New System.Drawing.Point(8, 56)
        Me.lblSP3.Name = "lblSP3"
        Me.lblSP3.Size = New System.Drawing.Size(382, 16)
        Me.lblSP3.TabIndex = 6
        Me.lblSP3.Text = "3)  Select the unit's serial number from the list below, or enter the password"
        '
        'lblSP1
        '
        Me.lblSP1.ForeColor = System.Drawing.Color.Blue
        Me.lblSP1.Location = New System.Drawing.Point(8, 24)
        Me.lblSP1.Name = "lblSP1"
        Me.lblSP1.Size = New System.Drawing.Size(382, 16)
        Me.lblSP1.TabIndex = 5
        Me.lblSP1.Text = "1)  Connect a serial cable between this PC and the remote 5500 unit."
        '
        'lblSP2
        '
        Me.lblSP2.ForeColor = System.Drawing.Color.Blue
        Me.lblSP2.Location = New System.Drawing.Point(8, 40)
        Me.lblSP2.Name = "lblSP2"
        Me.lblSP2.Size = New System.Drawing.Size(382, 16)
        Me.lblSP2.TabIndex = 7
        Me.lblSP2.Text = "2)  Select the Serial Port you will be using."
        '
        'frmPasswordUtility
        '
        Me.AcceptButton = Me.cmdSend
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(446, 616)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpbUPVia)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.grpbPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPasswordUtility"
        Me.Text = "Password Utility"
        Me.grpbPassword.ResumeLayout(False)
        Me.grpbUPVia.ResumeLayout(False)
        Me.grpbEC.ResumeLayout(False)
        Me.grpbSP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbPorts As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblPortToUse As System.Windows.Forms.Label
    Friend WithEvents lstFoundFiles As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtbPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblOR As System.Windows.Forms.Label
    Friend WithEvents rbnPassword As System.Windows.Forms.RadioButton
    Friend WithEvents rbnFoundFiles As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtSerialPort As System.Windows.Forms.RadioButton
    Friend WithEvents lblSP2 As System.Windows.Forms.Label
    Friend WithEvents lblSP4 As System.Windows.Forms.Label
    Friend WithEvents lblSP3 As System.Windows.Forms.Label
    Friend WithEvents lblSP1 As System.Windows.Forms.Label
    Friend WithEvents rbtEthernetConn As System.Windows.Forms.RadioButton
    Friend WithEvents grpbPassword As System.Windows.Forms.GroupBox
    Friend WithEvents grpbUPVia As System.Windows.Forms.GroupBox
    Friend WithEvents grpbSP As System.Windows.Forms.GroupBox
    Friend WithEvents lblEC4 As System.Windows.Forms.Label
    Friend WithEvents lblEC3 As System.Windows.Forms.Label
    Friend WithEvents lblEC1 As System.Windows.Forms.Label
    Friend WithEvents lblEC2 As System.Windows.Forms.Label
    Friend WithEvents grpbEC As System.Windows.Forms.GroupBox
    Friend WithEvents lblUnitNum As System.Windows.Forms.Label
    Friend WithEvents cmbcUnitNum As TestKitCustomControlLib.TestKitComboBox
End Class
