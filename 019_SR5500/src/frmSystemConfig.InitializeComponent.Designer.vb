Partial Class frmSystemConfig
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSystemConfig))
        Me.grpIPSettingU1 = New System.Windows.Forms.GroupBox()
        Me.btnIPConfigU1 = New System.Windows.Forms.Button()
        Me.lblIPConfigU1 = New System.Windows.Forms.Label()
        Me.lblIPU1 = New System.Windows.Forms.Label()
        Me.cntIPU1 = New NetIPAddress.NetIPAddress()
        Me.txtbcCh1CrestFacU1 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbcCh2CrestFacU1 = New TestKitCustomControlLib.TestKitTextBox()
        Me.lblCh1CrestFacUnitU1 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacUnitU1 = New System.Windows.Forms.Label()
        Me.cmbChanConfigU1 = New TestKitCustomControlLib.TestKitComboBox()
        Me.lblNumPathsU1 = New System.Windows.Forms.Label()
        Me.lblChanConfigU1 = New System.Windows.Forms.Label()
        Me.lblCh1CrestFacU1 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacU1 = New System.Windows.Forms.Label()
        Me.grpSysConfig = New System.Windows.Forms.GroupBox()
        Me.lblNumOfUnits = New System.Windows.Forms.Label()
        Me.cmbNumOfUnits = New TestKitCustomControlLib.TestKitComboBox()
        Me.cmbPCIP = New System.Windows.Forms.ComboBox()
        Me.lblPCIP = New System.Windows.Forms.Label()
        Me.cmbFreqMode = New TestKitCustomControlLib.TestKitComboBox()
        Me.lblFreqMode = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tabcUnits = New System.Windows.Forms.TabControl()
        Me.TabU1 = New System.Windows.Forms.TabPage()
        Me.grpbCrestFacU1 = New System.Windows.Forms.GroupBox()
        Me.lblPathFadingChanU1 = New System.Windows.Forms.Label()
        Me.TabU2 = New System.Windows.Forms.TabPage()
        Me.lblNumPathsU2 = New System.Windows.Forms.Label()
        Me.grpbCrestFacU2 = New System.Windows.Forms.GroupBox()
        Me.txtbcCh2CrestFacU2 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbcCh1CrestFacU2 = New TestKitCustomControlLib.TestKitTextBox()
        Me.lblCh1CrestFacUnitU2 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacUnitU2 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacU2 = New System.Windows.Forms.Label()
        Me.lblCh1CrestFacU2 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.grpIPSettingU2 = New System.Windows.Forms.GroupBox()
        Me.btnIPConfigU2 = New System.Windows.Forms.Button()
        Me.lblIPConfigU2 = New System.Windows.Forms.Label()
        Me.lblIPU2 = New System.Windows.Forms.Label()
        Me.cntIPU2 = New NetIPAddress.NetIPAddress()
        Me.cmbChanConfigU2 = New TestKitCustomControlLib.TestKitComboBox()
        Me.lblChanConfigU2 = New System.Windows.Forms.Label()
        Me.TabU3 = New System.Windows.Forms.TabPage()
        Me.lblNumPathsU3 = New System.Windows.Forms.Label()
        Me.grpbCrestFacU3 = New System.Windows.Forms.GroupBox()
        Me.txtbcCh2CrestFacU3 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbcCh1CrestFacU3 = New TestKitCustomControlLib.TestKitTextBox()
        Me.lblCh1CrestFacUnitU3 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacUnitU3 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacU3 = New System.Windows.Forms.Label()
        Me.lblCh1CrestFacU3 = New System.Windows.Forms.Label()
        Me.lblPathFadingChanU3 = New System.Windows.Forms.Label()
        Me.grpIPSettingU3 = New System.Windows.Forms.GroupBox()
        Me.btnIPConfigU3 = New System.Windows.Forms.Button()
        Me.lblIPConfigU3 = New System.Windows.Forms.Label()
        Me.lblIPU3 = New System.Windows.Forms.Label()
        Me.cntIPU3 = New NetIPAddress.NetIPAddress()
        Me.cmbChanConfigU3 = New TestKitCustomControlLib.TestKitComboBox()
        Me.lblChanConfigU3 = New System.Windows.Forms.Label()
        Me.TabU4 = New System.Windows.Forms.TabPage()
        Me.lblNumPathsU4 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtbcCh2CrestFacU4 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbcCh1CrestFacU4 = New TestKitCustomControlLib.TestKitTextBox()
        Me.lblCh1CrestFacUnitU4 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacUnitU4 = New System.Windows.Forms.Label()
        Me.lblCh2CrestFacU4 = New System.Windows.Forms.Label()
        Me.lblCh1CrestFacU4 = New System.Windows.Forms.Label()
        Me.lblPathFadingChanU4 = New System.Windows.Forms.Label()
        Me.grpIPSettingU4 = New System.Windows.Forms.GroupBox()
        Me.btnIPConfigU4 = New System.Windows.Forms.Button()
        Me.lblIPConfigU4 = New System.Windows.Forms.Label()
        Me.lblIPU4 = New System.Windows.Forms.Label()
        Me.cntIPU4 = New NetIPAddress.NetIPAddress()
        Me.cmbChanConfigU4 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.grpFreqMode = New System.Windows.Forms.GroupBox()
        Me.grpPCIP = New System.Windows.Forms.GroupBox()
        Me.lblDisableUnit4 = New System.Windows.Forms.Label()
        Me.lblDisableUnit2 = New System.Windows.Forms.Label()
        Me.lblDisableUnit3 = New System.Windows.Forms.Label()
        Me.grpSyncMode = New System.Windows.Forms.GroupBox()
        Me.grpCorrCoef = New System.Windows.Forms.GroupBox()
        Me.pnlSysBaseSorrCoef = New System.Windows.Forms.Panel()
        Me.cmbcSysCorrMode = New TestKitCustomControlLib.TestKitComboBox()
        Me.btnCorrCoef = New System.Windows.Forms.Button()
        Me.lblSysCorrType = New System.Windows.Forms.Label()
        Me.rbtnCorrCoefUnitBase = New System.Windows.Forms.RadioButton()
        Me.rbtnCorrCoefSysBase = New System.Windows.Forms.RadioButton()
        Me.pnlPPS = New System.Windows.Forms.Panel()
        Me.rbtnPPSOne = New System.Windows.Forms.RadioButton()
        Me.rbtnPPSAll = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSyncMode = New System.Windows.Forms.Label()
        Me.cmbSyncMode = New TestKitCustomControlLib.TestKitComboBox()
        Me.grpIPSettingU1.SuspendLayout()
        Me.grpSysConfig.SuspendLayout()
        Me.tabcUnits.SuspendLayout()
        Me.TabU1.SuspendLayout()
        Me.grpbCrestFacU1.SuspendLayout()
        Me.TabU2.SuspendLayout()
        Me.grpbCrestFacU2.SuspendLayout()
        Me.grpIPSettingU2.SuspendLayout()
        Me.TabU3.SuspendLayout()
        Me.grpbCrestFacU3.SuspendLayout()
        Me.grpIPSettingU3.SuspendLayout()
        Me.TabU4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpIPSettingU4.SuspendLayout()
        Me.grpFreqMode.SuspendLayout()
        Me.grpPCIP.SuspendLayout()
        Me.grpSyncMode.SuspendLayout()
        Me.grpCorrCoef.SuspendLayout()
        Me.pnlSysBaseSorrCoef.SuspendLayout()
        Me.pnlPPS.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpIPSettingU1
        '
        Me.grpIPSettingU1.Controls.Add(Me.btnIPConfigU1)
        Me.grpIPSettingU1.Controls.Add(Me.lblIPConfigU1)
        Me.grpIPSettingU1.Controls.Add(Me.lblIPU1)
        Me.grpIPSettingU1.Controls.Add(Me.cntIPU1)
        Me.grpIPSettingU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIPSettingU1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpIPSettingU1.Location = New System.Drawing.Point(6, 87)
        Me.grpIPSettingU1.Name = "grpIPSettingU1"
        Me.grpIPSettingU1.Size = New System.Drawing.Size(372, 72)
        Me.grpIPSettingU1.TabIndex = 2
        Me.grpIPSettingU1.TabStop = False
        Me.grpIPSettingU1.Text = "Ethernet Setting"
        '
        'btnIPConfigU1
        '
        Me.btnIPConfigU1.BackColor = System.Drawing.Color.Gainsboro
        Me.btnIPConfigU1.Location = New System.Drawing.Point(266, 43)
        Me.btnIPConfigU1.Name = "btnIPConfigU1"
        Me.btnIPConfigU1.Size = New System.Drawing.Size(96, 22)
        Me.btnIPConfigU1.TabIndex = 1
        Me.btnIPConfigU1.Text = "IP Configuration"
        '
        'lblIPConfigU1
        '
        Me.lblIPConfigU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPConfigU1.Location = New System.Drawing.Point(16, 44)
        Me.lblIPConfigU1.Name = "lblIPConfigU1"
        Me.lblIPConfigU1.Size = New System.Drawing.Size(248, 20)
        Me.lblIPConfigU1.TabIndex = 10
        Me.lblIPConfigU1.Text = "Query/Change the IP address of the remote unit :"
        Me.lblIPConfigU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIPU1
        '
        Me.lblIPU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPU1.Location = New System.Drawing.Point(16, 16)
        Me.lblIPU1.Name = "lblIPU1"
        Me.lblIPU1.Size = New System.Drawing.Size(208, 20)
        Me.lblIPU1.TabIndex = 9
        Me.lblIPU1.Text = "Enter the IP Address of the remote unit:"
        Me.lblIPU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cntIPU1
        '
        Me.cntIPU1.BackColor = System.Drawing.SystemColors.Window
        Me.cntIPU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cntIPU1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cntIPU1.IPAddress = ""
        Me.cntIPU1.Location = New System.Drawing.Point(221, 15)
        Me.cntIPU1.Name = "cntIPU1"
        Me.cntIPU1.Size = New System.Drawing.Size(141, 22)
        Me.cntIPU1.TabIndex = 0
        '
        'txtbcCh1CrestFacU1
        '
        Me.txtbcCh1CrestFacU1.AllowNullString = False
        Me.txtbcCh1CrestFacU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh1CrestFacU1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbcCh1CrestFacU1.FormatString = "0.0"
        Me.txtbcCh1CrestFacU1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh1CrestFacU1.Location = New System.Drawing.Point(88, 16)
        Me.txtbcCh1CrestFacU1.MaxVals = Nothing
        Me.txtbcCh1CrestFacU1.MinVals = Nothing
        Me.txtbcCh1CrestFacU1.Name = "txtbcCh1CrestFacU1"
        Me.txtbcCh1CrestFacU1.ParmID = Nothing
        Me.txtbcCh1CrestFacU1.ParmName = Nothing
        Me.txtbcCh1CrestFacU1.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh1CrestFacU1.TabIndex = 0
        Me.txtbcCh1CrestFacU1.Text = ""
        '
        'txtbcCh2CrestFacU1
        '
        Me.txtbcCh2CrestFacU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh2CrestFacU1.FormatString = "0.0"
        Me.txtbcCh2CrestFacU1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh2CrestFacU1.Location = New System.Drawing.Point(296, 16)
        Me.txtbcCh2CrestFacU1.MaxVals = Nothing
        Me.txtbcCh2CrestFacU1.MinVals = Nothing
        Me.txtbcCh2CrestFacU1.Name = "txtbcCh2CrestFacU1"
        Me.txtbcCh2CrestFacU1.ParmID = Nothing
        Me.txtbcCh2CrestFacU1.ParmName = Nothing
        Me.txtbcCh2CrestFacU1.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh2CrestFacU1.TabIndex = 1
        Me.txtbcCh2CrestFacU1.Text = ""
        '
        'lblCh1CrestFacUnitU1
        '
        Me.lblCh1CrestFacUnitU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacUnitU1.Location = New System.Drawing.Point(136, 16)
        Me.lblCh1CrestFacUnitU1.Name = "lblCh1CrestFacUnitU1"
        Me.lblCh1CrestFacUnitU1.Size = New System.Drawing.Size(18, 20)
        Me.lblCh1CrestFacUnitU1.TabIndex = 6
        Me.lblCh1CrestFacUnitU1.Text = "dB"
        Me.lblCh1CrestFacUnitU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacUnitU1
        '
        Me.lblCh2CrestFacUnitU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacUnitU1.Location = New System.Drawing.Point(344, 16)
        Me.lblCh2CrestFacUnitU1.Name = "lblCh2CrestFacUnitU1"
        Me.lblCh2CrestFacUnitU1.Size = New System.Drawing.Size(18, 20)
        Me.lblCh2CrestFacUnitU1.TabIndex = 7
        Me.lblCh2CrestFacUnitU1.Text = "dB"
        Me.lblCh2CrestFacUnitU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbChanConfigU1
        '
        Me.cmbChanConfigU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChanConfigU1.Location = New System.Drawing.Point(130, 7)
        Me.cmbChanConfigU1.Name = "cmbChanConfigU1"
        Me.cmbChanConfigU1.ParmID = Nothing
        Me.cmbChanConfigU1.ParmName = Nothing
        Me.cmbChanConfigU1.Size = New System.Drawing.Size(88, 21)
        Me.cmbChanConfigU1.TabIndex = 0
        '
        'lblNumPathsU1
        '
        Me.lblNumPathsU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumPathsU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPathsU1.Location = New System.Drawing.Point(354, 7)
        Me.lblNumPathsU1.Name = "lblNumPathsU1"
        Me.lblNumPathsU1.Size = New System.Drawing.Size(24, 20)
        Me.lblNumPathsU1.TabIndex = 3
        Me.lblNumPathsU1.Text = "12 "
        Me.lblNumPathsU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChanConfigU1
        '
        Me.lblChanConfigU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChanConfigU1.Location = New System.Drawing.Point(14, 7)
        Me.lblChanConfigU1.Name = "lblChanConfigU1"
        Me.lblChanConfigU1.Size = New System.Drawing.Size(124, 20)
        Me.lblChanConfigU1.TabIndex = 0
        Me.lblChanConfigU1.Text = "Channel Configuration :"
        Me.lblChanConfigU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh1CrestFacU1
        '
        Me.lblCh1CrestFacU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacU1.Location = New System.Drawing.Point(16, 16)
        Me.lblCh1CrestFacU1.Name = "lblCh1CrestFacU1"
        Me.lblCh1CrestFacU1.Size = New System.Drawing.Size(108, 20)
        Me.lblCh1CrestFacU1.TabIndex = 0
        Me.lblCh1CrestFacU1.Text = "Channel 1 :"
        Me.lblCh1CrestFacU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacU1
        '
        Me.lblCh2CrestFacU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacU1.Location = New System.Drawing.Point(224, 16)
        Me.lblCh2CrestFacU1.Name = "lblCh2CrestFacU1"
        Me.lblCh2CrestFacU1.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2CrestFacU1.TabIndex = 1
        Me.lblCh2CrestFacU1.Text = "Channel 2 :"
        Me.lblCh2CrestFacU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpSysConfig
        '
        Me.grpSysConfig.BackColor = System.Drawing.SystemColors.Control
        Me.grpSysConfig.Controls.Add(Me.lblNumOfUnits)
        Me.grpSysConfig.Controls.Add(Me.cmbNumOfUnits)
        Me.grpSysConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSysConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSysConfig.Location = New System.Drawing.Point(8, 8)
        Me.grpSysConfig.Name = "grpSysConfig"
        Me.grpSysConfig.Size = New System.Drawing.Size(392, 48)
        Me.grpSysConfig.TabIndex = 1
        Me.grpSysConfig.TabStop = False
        Me.grpSysConfig.Text = "Number of SR5500 units in the system"
        '
        'lblNumOfUnits
        '
        Me.lblNumOfUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumOfUnits.Location = New System.Drawing.Point(16, 16)
        Me.lblNumOfUnits.Name = "lblNumOfUnits"
        Me.lblNumOfUnits.Size = New System.Drawing.Size(280, 20)
        Me.lblNumOfUnits.TabIndex = 6
        Me.lblNumOfUnits.Text = "Number of SR5500 instruments controlled by TestKit :"
        Me.lblNumOfUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNumOfUnits
        '
        Me.cmbNumOfUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNumOfUnits.Location = New System.Drawing.Point(312, 16)
        Me.cmbNumOfUnits.Name = "cmbNumOfUnits"
        Me.cmbNumOfUnits.ParmID = Nothing
        Me.cmbNumOfUnits.ParmName = Nothing
        Me.cmbNumOfUnits.Size = New System.Drawing.Size(72, 21)
        Me.cmbNumOfUnits.TabIndex = 0
        '
        'cmbPCIP
        '
        Me.cmbPCIP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPCIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPCIP.Location = New System.Drawing.Point(280, 22)
        Me.cmbPCIP.Name = "cmbPCIP"
        Me.cmbPCIP.Size = New System.Drawing.Size(104, 21)
        Me.cmbPCIP.TabIndex = 1
        '
        'lblPCIP
        '
        Me.lblPCIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCIP.Location = New System.Drawing.Point(16, 16)
        Me.lblPCIP.Name = "lblPCIP"
        Me.lblPCIP.Size = New System.Drawing.Size(264, 32)
        Me.lblPCIP.TabIndex = 0
        Me.lblPCIP.Text = "Select the IP Address of this PC from the list of found IP Addresses for this PC:"
        Me.lblPCIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFreqMode
        '
        Me.cmbFreqMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFreqMode.Location = New System.Drawing.Point(192, 16)
        Me.cmbFreqMode.Name = "cmbFreqMode"
        Me.cmbFreqMode.ParmID = Nothing
        Me.cmbFreqMode.ParmName = Nothing
        Me.cmbFreqMode.Size = New System.Drawing.Size(192, 21)
        Me.cmbFreqMode.TabIndex = 1
        '
        'lblFreqMode
        '
        Me.lblFreqMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreqMode.Location = New System.Drawing.Point(16, 16)
        Me.lblFreqMode.Name = "lblFreqMode"
        Me.lblFreqMode.Size = New System.Drawing.Size(120, 20)
        Me.lblFreqMode.TabIndex = 0
        Me.lblFreqMode.Text = "RF Frequency Mode :"
        Me.lblFreqMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(224, 544)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(320, 544)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        '
        'tabcUnits
        '
        Me.tabcUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabcUnits.Controls.Add(Me.TabU1)
        Me.tabcUnits.Controls.Add(Me.TabU2)
        Me.tabcUnits.Controls.Add(Me.TabU3)
        Me.tabcUnits.Controls.Add(Me.TabU4)
        Me.tabcUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabcUnits.Location = New System.Drawing.Point(8, 344)
        Me.tabcUnits.Name = "tabcUnits"
        Me.tabcUnits.SelectedIndex = 0
        Me.tabcUnits.Size = New System.Drawing.Size(392, 192)
        Me.tabcUnits.TabIndex = 5
        '
        'TabU1
        '
        Me.TabU1.Controls.Add(Me.lblNumPathsU1)
        Me.TabU1.Controls.Add(Me.grpbCrestFacU1)
        Me.TabU1.Controls.Add(Me.lblPathFadingChanU1)
        Me.TabU1.Controls.Add(Me.grpIPSettingU1)
        Me.TabU1.Controls.Add(Me.cmbChanConfigU1)
        Me.TabU1.Controls.Add(Me.lblChanConfigU1)
        Me.TabU1.Location = New System.Drawing.Point(4, 22)
        Me.TabU1.Name = "TabU1"
        Me.TabU1.Size = New System.Drawing.Size(384, 166)
        Me.TabU1.TabIndex = 0
        Me.TabU1.Text = "  Unit 1  "
        '
        'grpbCrestFacU1
        '
        Me.grpbCrestFacU1.Controls.Add(Me.txtbcCh2CrestFacU1)
        Me.grpbCrestFacU1.Controls.Add(Me.txtbcCh1CrestFacU1)
        Me.grpbCrestFacU1.Controls.Add(Me.lblCh1CrestFacUnitU1)
        Me.grpbCrestFacU1.Controls.Add(Me.lblCh2CrestFacUnitU1)
        Me.grpbCrestFacU1.Controls.Add(Me.lblCh2CrestFacU1)
        Me.grpbCrestFacU1.Controls.Add(Me.lblCh1CrestFacU1)
        Me.grpbCrestFacU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpbCrestFacU1.Location = New System.Drawing.Point(6, 35)
        Me.grpbCrestFacU1.Name = "grpbCrestFacU1"
        Me.grpbCrestFacU1.Size = New System.Drawing.Size(372, 48)
        Me.grpbCrestFacU1.TabIndex = 1
        Me.grpbCrestFacU1.TabStop = False
        Me.grpbCrestFacU1.Text = "Crest Factor"
        '
        'lblPathFadingChanU1
        '
        Me.lblPathFadingChanU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathFadingChanU1.Location = New System.Drawing.Point(230, 7)
        Me.lblPathFadingChanU1.Name = "lblPathFadingChanU1"
        Me.lblPathFadingChanU1.Size = New System.Drawing.Size(124, 20)
        Me.lblPathFadingChanU1.TabIndex = 4
        Me.lblPathFadingChanU1.Text = "Paths/Fading Channel :"
        Me.lblPathFadingChanU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabU2
        '
        Me.TabU2.Controls.Add(Me.lblNumPathsU2)
        Me.TabU2.Controls.Add(Me.grpbCrestFacU2)
        Me.TabU2.Controls.Add(Me.Label16)
        Me.TabU2.Controls.Add(Me.grpIPSettingU2)
        Me.TabU2.Controls.Add(Me.cmbChanConfigU2)
        Me.TabU2.Controls.Add(Me.lblChanConfigU2)
        Me.TabU2.Location = New System.Drawing.Point(4, 22)
        Me.TabU2.Name = "TabU2"
        Me.TabU2.Size = New System.Drawing.Size(384, 166)
        Me.TabU2.TabIndex = 1
        Me.TabU2.Text = "  Unit 2  "
        '
        'lblNumPathsU2
        '
        Me.lblNumPathsU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumPathsU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPathsU2.Location = New System.Drawing.Point(354, 7)
        Me.lblNumPathsU2.Name = "lblNumPathsU2"
        Me.lblNumPathsU2.Size = New System.Drawing.Size(24, 20)
        Me.lblNumPathsU2.TabIndex = 13
        Me.lblNumPathsU2.Text = "12 "
        Me.lblNumPathsU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbCrestFacU2
        '
        Me.grpbCrestFacU2.Controls.Add(Me.txtbcCh2CrestFacU2)
        Me.grpbCrestFacU2.Controls.Add(Me.txtbcCh1CrestFacU2)
        Me.grpbCrestFacU2.Controls.Add(Me.lblCh1CrestFacUnitU2)
        Me.grpbCrestFacU2.Controls.Add(Me.lblCh2CrestFacUnitU2)
        Me.grpbCrestFacU2.Controls.Add(Me.lblCh2CrestFacU2)
        Me.grpbCrestFacU2.Controls.Add(Me.lblCh1CrestFacU2)
        Me.grpbCrestFacU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpbCrestFacU2.Location = New System.Drawing.Point(6, 35)
        Me.grpbCrestFacU2.Name = "grpbCrestFacU2"
        Me.grpbCrestFacU2.Size = New System.Drawing.Size(372, 48)
        Me.grpbCrestFacU2.TabIndex = 1
        Me.grpbCrestFacU2.TabStop = False
        Me.grpbCrestFacU2.Text = "Crest Factor"
        '
        'txtbcCh2CrestFacU2
        '
        Me.txtbcCh2CrestFacU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh2CrestFacU2.FormatString = "0.0"
        Me.txtbcCh2CrestFacU2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh2CrestFacU2.Location = New System.Drawing.Point(296, 16)
        Me.txtbcCh2CrestFacU2.MaxVals = Nothing
        Me.txtbcCh2CrestFacU2.MinVals = Nothing
        Me.txtbcCh2CrestFacU2.Name = "txtbcCh2CrestFacU2"
        Me.txtbcCh2CrestFacU2.ParmID = Nothing
        Me.txtbcCh2CrestFacU2.ParmName = Nothing
        Me.txtbcCh2CrestFacU2.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh2CrestFacU2.TabIndex = 1
        Me.txtbcCh2CrestFacU2.Text = ""
        '
        'txtbcCh1CrestFacU2
        '
        Me.txtbcCh1CrestFacU2.AllowNullString = False
        Me.txtbcCh1CrestFacU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh1CrestFacU2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbcCh1CrestFacU2.FormatString = "0.0"
        Me.txtbcCh1CrestFacU2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh1CrestFacU2.Location = New System.Drawing.Point(88, 16)
        Me.txtbcCh1CrestFacU2.MaxVals = Nothing
        Me.txtbcCh1CrestFacU2.MinVals = Nothing
        Me.txtbcCh1CrestFacU2.Name = "txtbcCh1CrestFacU2"
        Me.txtbcCh1CrestFacU2.ParmID = Nothing
        Me.txtbcCh1CrestFacU2.ParmName = Nothing
        Me.txtbcCh1CrestFacU2.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh1CrestFacU2.TabIndex = 0
        Me.txtbcCh1CrestFacU2.Text = ""
        '
        'lblCh1CrestFacUnitU2
        '
        Me.lblCh1CrestFacUnitU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacUnitU2.Location = New System.Drawing.Point(136, 16)
        Me.lblCh1CrestFacUnitU2.Name = "lblCh1CrestFacUnitU2"
        Me.lblCh1CrestFacUnitU2.Size = New System.Drawing.Size(18, 20)
        Me.lblCh1CrestFacUnitU2.TabIndex = 6
        Me.lblCh1CrestFacUnitU2.Text = "dB"
        Me.lblCh1CrestFacUnitU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacUnitU2
        '
        Me.lblCh2CrestFacUnitU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacUnitU2.Location = New System.Drawing.Point(344, 16)
        Me.lblCh2CrestFacUnitU2.Name = "lblCh2CrestFacUnitU2"
        Me.lblCh2CrestFacUnitU2.Size = New System.Drawing.Size(18, 20)
        Me.lblCh2CrestFacUnitU2.TabIndex = 7
        Me.lblCh2CrestFacUnitU2.Text = "dB"
        Me.lblCh2CrestFacUnitU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacU2
        '
        Me.lblCh2CrestFacU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacU2.Location = New System.Drawing.Point(224, 16)
        Me.lblCh2CrestFacU2.Name = "lblCh2CrestFacU2"
        Me.lblCh2CrestFacU2.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2CrestFacU2.TabIndex = 1
        Me.lblCh2CrestFacU2.Text = "Channel 2 :"
        Me.lblCh2CrestFacU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh1CrestFacU2
        '
        Me.lblCh1CrestFacU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacU2.Location = New System.Drawing.Point(16, 16)
        Me.lblCh1CrestFacU2.Name = "lblCh1CrestFacU2"
        Me.lblCh1CrestFacU2.Size = New System.Drawing.Size(108, 20)
        Me.lblCh1CrestFacU2.TabIndex = 0
        Me.lblCh1CrestFacU2.Text = "Channel 1 :"
        Me.lblCh1CrestFacU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(230, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(124, 20)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Paths/Fading Channel :"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpIPSettingU2
        '
        Me.grpIPSettingU2.Controls.Add(Me.btnIPConfigU2)
        Me.grpIPSettingU2.Controls.Add(Me.lblIPConfigU2)
        Me.grpIPSettingU2.Controls.Add(Me.lblIPU2)
        Me.grpIPSettingU2.Controls.Add(Me.cntIPU2)
        Me.grpIPSettingU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIPSettingU2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpIPSettingU2.Location = New System.Drawing.Point(6, 87)
        Me.grpIPSettingU2.Name = "grpIPSettingU2"
        Me.grpIPSettingU2.Size = New System.Drawing.Size(372, 72)
        Me.grpIPSettingU2.TabIndex = 2
        Me.grpIPSettingU2.TabStop = False
        Me.grpIPSettingU2.Text = "Ethernet Setting"
        '
        'btnIPConfigU2
        '
        Me.btnIPConfigU2.BackColor = System.Drawing.Color.Gainsboro
        Me.btnIPConfigU2.Location = New System.Drawing.Point(266, 43)
        Me.btnIPConfigU2.Name = "btnIPConfigU2"
        Me.btnIPConfigU2.Size = New System.Drawing.Size(96, 22)
        Me.btnIPConfigU2.TabIndex = 1
        Me.btnIPConfigU2.Text = "IP Configuration"
        '
        'lblIPConfigU2
        '
        Me.lblIPConfigU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPConfigU2.Location = New System.Drawing.Point(16, 44)
        Me.lblIPConfigU2.Name = "lblIPConfigU2"
        Me.lblIPConfigU2.Size = New System.Drawing.Size(248, 20)
        Me.lblIPConfigU2.TabIndex = 10
        Me.lblIPConfigU2.Text = "Query/Change the IP address of the remote unit :"
        Me.lblIPConfigU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIPU2
        '
        Me.lblIPU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPU2.Location = New System.Drawing.Point(16, 16)
        Me.lblIPU2.Name = "lblIPU2"
        Me.lblIPU2.Size = New System.Drawing.Size(208, 20)
        Me.lblIPU2.TabIndex = 9
        Me.lblIPU2.Text = "Enter the IP Address of the remote unit:"
        Me.lblIPU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cntIPU2
        '
        Me.cntIPU2.BackColor = System.Drawing.SystemColors.Window
        Me.cntIPU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cntIPU2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cntIPU2.IPAddress = ""
        Me.cntIPU2.Location = New System.Drawing.Point(221, 15)
        Me.cntIPU2.Name = "cntIPU2"
        Me.cntIPU2.Size = New System.Drawing.Size(141, 22)
        Me.cntIPU2.TabIndex = 0
        '
        'cmbChanConfigU2
        '
        Me.cmbChanConfigU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChanConfigU2.Location = New System.Drawing.Point(130, 7)
        Me.cmbChanConfigU2.Name = "cmbChanConfigU2"
        Me.cmbChanConfigU2.ParmID = Nothing
        Me.cmbChanConfigU2.ParmName = Nothing
        Me.cmbChanConfigU2.Size = New System.Drawing.Size(88, 21)
        Me.cmbChanConfigU2.TabIndex = 0
        '
        'lblChanConfigU2
        '
        Me.lblChanConfigU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChanConfigU2.Location = New System.Drawing.Point(14, 7)
        Me.lblChanConfigU2.Name = "lblChanConfigU2"
        Me.lblChanConfigU2.Size = New System.Drawing.Size(124, 20)
        Me.lblChanConfigU2.TabIndex = 12
        Me.lblChanConfigU2.Text = "Channel Configuration :"
        Me.lblChanConfigU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabU3
        '
        Me.TabU3.Controls.Add(Me.lblNumPathsU3)
        Me.TabU3.Controls.Add(Me.grpbCrestFacU3)
        Me.TabU3.Controls.Add(Me.lblPathFadingChanU3)
        Me.TabU3.Controls.Add(Me.grpIPSettingU3)
        Me.TabU3.Controls.Add(Me.cmbChanConfigU3)
        Me.TabU3.Controls.Add(Me.lblChanConfigU3)
        Me.TabU3.Location = New System.Drawing.Point(4, 22)
        Me.TabU3.Name = "TabU3"
        Me.TabU3.Size = New System.Drawing.Size(384, 166)
        Me.TabU3.TabIndex = 2
        Me.TabU3.Text = "  Unit 3  "
        '
        'lblNumPathsU3
        '
        Me.lblNumPathsU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumPathsU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPathsU3.Location = New System.Drawing.Point(354, 7)
        Me.lblNumPathsU3.Name = "lblNumPathsU3"
        Me.lblNumPathsU3.Size = New System.Drawing.Size(24, 20)
        Me.lblNumPathsU3.TabIndex = 13
        Me.lblNumPathsU3.Text = "12 "
        Me.lblNumPathsU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbCrestFacU3
        '
        Me.grpbCrestFacU3.Controls.Add(Me.txtbcCh2CrestFacU3)
        Me.grpbCrestFacU3.Controls.Add(Me.txtbcCh1CrestFacU3)
        Me.grpbCrestFacU3.Controls.Add(Me.lblCh1CrestFacUnitU3)
        Me.grpbCrestFacU3.Controls.Add(Me.lblCh2CrestFacUnitU3)
        Me.grpbCrestFacU3.Controls.Add(Me.lblCh2CrestFacU3)
        Me.grpbCrestFacU3.Controls.Add(Me.lblCh1CrestFacU3)
        Me.grpbCrestFacU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpbCrestFacU3.Location = New System.Drawing.Point(6, 35)
        Me.grpbCrestFacU3.Name = "grpbCrestFacU3"
        Me.grpbCrestFacU3.Size = New System.Drawing.Size(372, 48)
        Me.grpbCrestFacU3.TabIndex = 1
        Me.grpbCrestFacU3.TabStop = False
        Me.grpbCrestFacU3.Text = "Crest Factor"
        '
        'txtbcCh2CrestFacU3
        '
        Me.txtbcCh2CrestFacU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh2CrestFacU3.FormatString = "0.0"
        Me.txtbcCh2CrestFacU3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh2CrestFacU3.Location = New System.Drawing.Point(296, 16)
        Me.txtbcCh2CrestFacU3.MaxVals = Nothing
        Me.txtbcCh2CrestFacU3.MinVals = Nothing
        Me.txtbcCh2CrestFacU3.Name = "txtbcCh2CrestFacU3"
        Me.txtbcCh2CrestFacU3.ParmID = Nothing
        Me.txtbcCh2CrestFacU3.ParmName = Nothing
        Me.txtbcCh2CrestFacU3.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh2CrestFacU3.TabIndex = 1
        Me.txtbcCh2CrestFacU3.Text = ""
        '
        'txtbcCh1CrestFacU3
        '
        Me.txtbcCh1CrestFacU3.AllowNullString = False
        Me.txtbcCh1CrestFacU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh1CrestFacU3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbcCh1CrestFacU3.FormatString = "0.0"
        Me.txtbcCh1CrestFacU3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh1CrestFacU3.Location = New System.Drawing.Point(88, 16)
        Me.txtbcCh1CrestFacU3.MaxVals = Nothing
        Me.txtbcCh1CrestFacU3.MinVals = Nothing
        Me.txtbcCh1CrestFacU3.Name = "txtbcCh1CrestFacU3"
        Me.txtbcCh1CrestFacU3.ParmID = Nothing
        Me.txtbcCh1CrestFacU3.ParmName = Nothing
        Me.txtbcCh1CrestFacU3.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh1CrestFacU3.TabIndex = 0
        Me.txtbcCh1CrestFacU3.Text = ""
        '
        'lblCh1CrestFacUnitU3
        '
        Me.lblCh1CrestFacUnitU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacUnitU3.Location = New System.Drawing.Point(136, 16)
        Me.lblCh1CrestFacUnitU3.Name = "lblCh1CrestFacUnitU3"
        Me.lblCh1CrestFacUnitU3.Size = New System.Drawing.Size(18, 20)
        Me.lblCh1CrestFacUnitU3.TabIndex = 6
        Me.lblCh1CrestFacUnitU3.Text = "dB"
        Me.lblCh1CrestFacUnitU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacUnitU3
        '
        Me.lblCh2CrestFacUnitU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacUnitU3.Location = New System.Drawing.Point(344, 16)
        Me.lblCh2CrestFacUnitU3.Name = "lblCh2CrestFacUnitU3"
        Me.lblCh2CrestFacUnitU3.Size = New System.Drawing.Size(18, 20)
        Me.lblCh2CrestFacUnitU3.TabIndex = 7
        Me.lblCh2CrestFacUnitU3.Text = "dB"
        Me.lblCh2CrestFacUnitU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacU3
        '
        Me.lblCh2CrestFacU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacU3.Location = New System.Drawing.Point(224, 16)
        Me.lblCh2CrestFacU3.Name = "lblCh2CrestFacU3"
        Me.lblCh2CrestFacU3.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2CrestFacU3.TabIndex = 1
        Me.lblCh2CrestFacU3.Text = "Channel 2 :"
        Me.lblCh2CrestFacU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh1CrestFacU3
        '
        Me.lblCh1CrestFacU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacU3.Location = New System.Drawing.Point(16, 16)
        Me.lblCh1CrestFacU3.Name = "lblCh1CrestFacU3"
        Me.lblCh1CrestFacU3.Size = New System.Drawing.Size(108, 20)
        Me.lblCh1CrestFacU3.TabIndex = 0
        Me.lblCh1CrestFacU3.Text = "Channel 1 :"
        Me.lblCh1CrestFacU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPathFadingChanU3
        '
        Me.lblPathFadingChanU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathFadingChanU3.Location = New System.Drawing.Point(230, 7)
        Me.lblPathFadingChanU3.Name = "lblPathFadingChanU3"
        Me.lblPathFadingChanU3.Size = New System.Drawing.Size(124, 20)
        Me.lblPathFadingChanU3.TabIndex = 14
        Me.lblPathFadingChanU3.Text = "Paths/Fading Channel :"
        Me.lblPathFadingChanU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpIPSettingU3
        '
        Me.grpIPSettingU3.Controls.Add(Me.btnIPConfigU3)
        Me.grpIPSettingU3.Controls.Add(Me.lblIPConfigU3)
        Me.grpIPSettingU3.Controls.Add(Me.lblIPU3)
        Me.grpIPSettingU3.Controls.Add(Me.cntIPU3)
        Me.grpIPSettingU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIPSettingU3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpIPSettingU3.Location = New System.Drawing.Point(6, 87)
        Me.grpIPSettingU3.Name = "grpIPSettingU3"
        Me.grpIPSettingU3.Size = New System.Drawing.Size(372, 72)
        Me.grpIPSettingU3.TabIndex = 2
        Me.grpIPSettingU3.TabStop = False
        Me.grpIPSettingU3.Text = "Ethernet Setting"
        '
        'btnIPConfigU3
        '
        Me.btnIPConfigU3.BackColor = System.Drawing.Color.Gainsboro
        Me.btnIPConfigU3.Location = New System.Drawing.Point(266, 43)
        Me.btnIPConfigU3.Name = "btnIPConfigU3"
        Me.btnIPConfigU3.Size = New System.Drawing.Size(96, 22)
        Me.btnIPConfigU3.TabIndex = 1
        Me.btnIPConfigU3.Text = "IP Configuration"
        '
        'lblIPConfigU3
        '
        Me.lblIPConfigU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPConfigU3.Location = New System.Drawing.Point(16, 44)
        Me.lblIPConfigU3.Name = "lblIPConfigU3"
        Me.lblIPConfigU3.Size = New System.Drawing.Size(248, 20)
        Me.lblIPConfigU3.TabIndex = 10
        Me.lblIPConfigU3.Text = "Query/Change the IP address of the remote unit :"
        Me.lblIPConfigU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIPU3
        '
        Me.lblIPU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPU3.Location = New System.Drawing.Point(16, 16)
        Me.lblIPU3.Name = "lblIPU3"
        Me.lblIPU3.Size = New System.Drawing.Size(208, 20)
        Me.lblIPU3.TabIndex = 9
        Me.lblIPU3.Text = "Enter the IP Address of the remote unit:"
        Me.lblIPU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cntIPU3
        '
        Me.cntIPU3.BackColor = System.Drawing.SystemColors.Window
        Me.cntIPU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cntIPU3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cntIPU3.IPAddress = ""
        Me.cntIPU3.Location = New System.Drawing.Point(221, 15)
        Me.cntIPU3.Name = "cntIPU3"
        Me.cntIPU3.Size = New System.Drawing.Size(141, 22)
        Me.cntIPU3.TabIndex = 0
        '
        'cmbChanConfigU3
        '
        Me.cmbChanConfigU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChanConfigU3.Location = New System.Drawing.Point(130, 7)
        Me.cmbChanConfigU3.Name = "cmbChanConfigU3"
        Me.cmbChanConfigU3.ParmID = Nothing
        Me.cmbChanConfigU3.ParmName = Nothing
        Me.cmbChanConfigU3.Size = New System.Drawing.Size(88, 21)
        Me.cmbChanConfigU3.TabIndex = 0
        '
        'lblChanConfigU3
        '
        Me.lblChanConfigU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChanConfigU3.Location = New System.Drawing.Point(14, 7)
        Me.lblChanConfigU3.Name = "lblChanConfigU3"
        Me.lblChanConfigU3.Size = New System.Drawing.Size(124, 20)
        Me.lblChanConfigU3.TabIndex = 12
        Me.lblChanConfigU3.Text = "Channel Configuration :"
        Me.lblChanConfigU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabU4
        '
        Me.TabU4.Controls.Add(Me.lblNumPathsU4)
        Me.TabU4.Controls.Add(Me.GroupBox7)
        Me.TabU4.Controls.Add(Me.lblPathFadingChanU4)
        Me.TabU4.Controls.Add(Me.grpIPSettingU4)
        Me.TabU4.Controls.Add(Me.cmbChanConfigU4)
        Me.TabU4.Controls.Add(Me.Label28)
        Me.TabU4.Location = New System.Drawing.Point(4, 22)
        Me.TabU4.Name = "TabU4"
        Me.TabU4.Size = New System.Drawing.Size(384, 166)
        Me.TabU4.TabIndex = 3
        Me.TabU4.Text = "  Unit 4  "
        '
        'lblNumPathsU4
        '
        Me.lblNumPathsU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumPathsU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPathsU4.Location = New System.Drawing.Point(354, 7)
        Me.lblNumPathsU4.Name = "lblNumPathsU4"
        Me.lblNumPathsU4.Size = New System.Drawing.Size(24, 20)
        Me.lblNumPathsU4.TabIndex = 13
        Me.lblNumPathsU4.Text = "12 "
        Me.lblNumPathsU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtbcCh2CrestFacU4)
        Me.GroupBox7.Controls.Add(Me.txtbcCh1CrestFacU4)
        Me.GroupBox7.Controls.Add(Me.lblCh1CrestFacUnitU4)
        Me.GroupBox7.Controls.Add(Me.lblCh2CrestFacUnitU4)
        Me.GroupBox7.Controls.Add(Me.lblCh2CrestFacU4)
        Me.GroupBox7.Controls.Add(Me.lblCh1CrestFacU4)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(6, 35)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(372, 48)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Crest Factor"
        '
        'txtbcCh2CrestFacU4
        '
        Me.txtbcCh2CrestFacU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh2CrestFacU4.FormatString = "0.0"
        Me.txtbcCh2CrestFacU4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh2CrestFacU4.Location = New System.Drawing.Point(296, 16)
        Me.txtbcCh2CrestFacU4.MaxVals = Nothing
        Me.txtbcCh2CrestFacU4.MinVals = Nothing
        Me.txtbcCh2CrestFacU4.Name = "txtbcCh2CrestFacU4"
        Me.txtbcCh2CrestFacU4.ParmID = Nothing
        Me.txtbcCh2CrestFacU4.ParmName = Nothing
        Me.txtbcCh2CrestFacU4.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh2CrestFacU4.TabIndex = 1
        Me.txtbcCh2CrestFacU4.Text = ""
        '
        'txtbcCh1CrestFacU4
        '
        Me.txtbcCh1CrestFacU4.AllowNullString = False
        Me.txtbcCh1CrestFacU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcCh1CrestFacU4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbcCh1CrestFacU4.FormatString = "0.0"
        Me.txtbcCh1CrestFacU4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Unsigned
        Me.txtbcCh1CrestFacU4.Location = New System.Drawing.Point(88, 16)
        Me.txtbcCh1CrestFacU4.MaxVals = Nothing
        Me.txtbcCh1CrestFacU4.MinVals = Nothing
        Me.txtbcCh1CrestFacU4.Name = "txtbcCh1CrestFacU4"
        Me.txtbcCh1CrestFacU4.ParmID = Nothing
        Me.txtbcCh1CrestFacU4.ParmName = Nothing
        Me.txtbcCh1CrestFacU4.Size = New System.Drawing.Size(40, 20)
        Me.txtbcCh1CrestFacU4.TabIndex = 0
        Me.txtbcCh1CrestFacU4.Text = ""
        '
        'lblCh1CrestFacUnitU4
        '
        Me.lblCh1CrestFacUnitU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacUnitU4.Location = New System.Drawing.Point(136, 16)
        Me.lblCh1CrestFacUnitU4.Name = "lblCh1CrestFacUnitU4"
        Me.lblCh1CrestFacUnitU4.Size = New System.Drawing.Size(18, 20)
        Me.lblCh1CrestFacUnitU4.TabIndex = 6
        Me.lblCh1CrestFacUnitU4.Text = "dB"
        Me.lblCh1CrestFacUnitU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacUnitU4
        '
        Me.lblCh2CrestFacUnitU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacUnitU4.Location = New System.Drawing.Point(344, 16)
        Me.lblCh2CrestFacUnitU4.Name = "lblCh2CrestFacUnitU4"
        Me.lblCh2CrestFacUnitU4.Size = New System.Drawing.Size(18, 20)
        Me.lblCh2CrestFacUnitU4.TabIndex = 7
        Me.lblCh2CrestFacUnitU4.Text = "dB"
        Me.lblCh2CrestFacUnitU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2CrestFacU4
        '
        Me.lblCh2CrestFacU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2CrestFacU4.Location = New System.Drawing.Point(224, 16)
        Me.lblCh2CrestFacU4.Name = "lblCh2CrestFacU4"
        Me.lblCh2CrestFacU4.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2CrestFacU4.TabIndex = 1
        Me.lblCh2CrestFacU4.Text = "Channel 2 :"
        Me.lblCh2CrestFacU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh1CrestFacU4
        '
        Me.lblCh1CrestFacU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1CrestFacU4.Location = New System.Drawing.Point(16, 16)
        Me.lblCh1CrestFacU4.Name = "lblCh1CrestFacU4"
        Me.lblCh1CrestFacU4.Size = New System.Drawing.Size(108, 20)
        Me.lblCh1CrestFacU4.TabIndex = 0
        Me.lblCh1CrestFacU4.Text = "Channel 1 :"
        Me.lblCh1CrestFacU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPathFadingChanU4
        '
        Me.lblPathFadingChanU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathFadingChanU4.Location = New System.Drawing.Point(230, 7)
        Me.lblPathFadingChanU4.Name = "lblPathFadingChanU4"
        Me.lblPathFadingChanU4.Size = New System.Drawing.Size(124, 20)
        Me.lblPathFadingChanU4.TabIndex = 14
        Me.lblPathFadingChanU4.Text = "Paths/Fading Channel :"
        Me.lblPathFadingChanU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpIPSettingU4
        '
        Me.grpIPSettingU4.Controls.Add(Me.btnIPConfigU4)
        Me.grpIPSettingU4.Controls.Add(Me.lblIPConfigU4)
        Me.grpIPSettingU4.Controls.Add(Me.lblIPU4)
        Me.grpIPSettingU4.Controls.Add(Me.cntIPU4)
        Me.grpIPSettingU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIPSettingU4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpIPSettingU4.Location = New System.Drawing.Point(6, 87)
        Me.grpIPSettingU4.Name = "grpIPSettingU4"
        Me.grpIPSettingU4.Size = New System.Drawing.Size(372, 72)
        Me.grpIPSettingU4.TabIndex = 2
        Me.grpIPSettingU4.TabStop = False
        Me.grpIPSettingU4.Text = "Ethernet Setting"
        '
        'btnIPConfigU4
        '
        Me.btnIPConfigU4.BackColor = System.Drawing.Color.Gainsboro
        Me.btnIPConfigU4.Location = New System.Drawing.Point(266, 43)
        Me.btnIPConfigU4.Name = "btnIPConfigU4"
        Me.btnIPConfigU4.Size = New System.Drawing.Size(96, 22)
        Me.btnIPConfigU4.TabIndex = 1
        Me.btnIPConfigU4.Text = "IP Configuration"
        '
        'lblIPConfigU4
        '
        Me.lblIPConfigU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPConfigU4.Location = New System.Drawing.Point(16, 44)
        Me.lblIPConfigU4.Name = "lblIPConfigU4"
        Me.lblIPConfigU4.Size = New System.Drawing.Size(248, 20)
        Me.lblIPConfigU4.TabIndex = 10
        Me.lblIPConfigU4.Text = "Query/Change the IP address of the remote unit :"
        Me.lblIPConfigU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIPU4
        '
        Me.lblIPU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPU4.Location = New System.Drawing.Point(16, 16)
        Me.lblIPU4.Name = "lblIPU4"
        Me.lblIPU4.Size = New System.Drawing.Size(208, 20)
        Me.lblIPU4.TabIndex = 9
        Me.lblIPU4.Text = "Enter the IP Address of the remote unit:"
        Me.lblIPU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cntIPU4
        '
        Me.cntIPU4.BackColor = System.Drawing.SystemColors.Window
        Me.cntIPU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cntIPU4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cntIPU4.IPAddress = ""
        Me.cntIPU4.Location = New System.Drawing.Point(221, 15)
        Me.cntIPU4.Name = "cntIPU4"
        Me.cntIPU4.Size = New System.Drawing.Size(141, 22)
        Me.cntIPU4.TabIndex = 0
        '
        'cmbChanConfigU4
        '
        Me.cmbChanConfigU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChanConfigU4.Location = New System.Drawing.Point(130, 7)
        Me.cmbChanConfigU4.Name = "cmbChanConfigU4"
        Me.cmbChanConfigU4.ParmID = Nothing
        Me.cmbChanConfigU4.ParmName = Nothing
        Me.cmbChanConfigU4.Size = New System.Drawing.Size(88, 21)
        Me.cmbChanConfigU4.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(14, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(124, 20)
        Me.Label28.TabIndex = 12
        Me.Label28.Text = "Channel Configuration :"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpFreqMode
        '
        Me.grpFreqMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpFreqMode.BackColor = System.Drawing.SystemColors.Control
        Me.grpFreqMode.Controls.Add(Me.lblFreqMode)
        Me.grpFreqMode.Controls.Add(Me.cmbFreqMode)
        Me.grpFreqMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFreqMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpFreqMode.Location = New System.Drawing.Point(8, 224)
        Me.grpFreqMode.Name = "grpFreqMode"
        Me.grpFreqMode.Size = New System.Drawing.Size(392, 48)
        Me.grpFreqMode.TabIndex = 3
        Me.grpFreqMode.TabStop = False
        Me.grpFreqMode.Text = "Frequency Mode of the system"
        '
        'grpPCIP
        '
        Me.grpPCIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpPCIP.BackColor = System.Drawing.SystemColors.Control
        Me.grpPCIP.Controls.Add(Me.cmbPCIP)
        Me.grpPCIP.Controls.Add(Me.lblPCIP)
        Me.grpPCIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPCIP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpPCIP.Location = New System.Drawing.Point(8, 280)
        Me.grpPCIP.Name = "grpPCIP"
        Me.grpPCIP.Size = New System.Drawing.Size(392, 56)
        Me.grpPCIP.TabIndex = 4
        Me.grpPCIP.TabStop = False
        Me.grpPCIP.Text = "IP Address of this PC"
        '
        'lblDisableUnit4
        '
        Me.lblDisableUnit4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDisableUnit4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit4.Location = New System.Drawing.Point(160, 560)
        Me.lblDisableUnit4.Name = "lblDisableUnit4"
        Me.lblDisableUnit4.Size = New System.Drawing.Size(62, 19)
        Me.lblDisableUnit4.TabIndex = 8
        Me.lblDisableUnit4.Text = "Unit 4"
        Me.lblDisableUnit4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit2
        '
        Me.lblDisableUnit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDisableUnit2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit2.Location = New System.Drawing.Point(96, 544)
        Me.lblDisableUnit2.Name = "lblDisableUnit2"
        Me.lblDisableUnit2.Size = New System.Drawing.Size(62, 19)
        Me.lblDisableUnit2.TabIndex = 9
        Me.lblDisableUnit2.Text = "Unit 2"
        Me.lblDisableUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit3
        '
        Me.lblDisableUnit3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDisableUnit3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit3.Location = New System.Drawing.Point(160, 536)
        Me.lblDisableUnit3.Name = "lblDisableUnit3"
        Me.lblDisableUnit3.Size = New System.Drawing.Size(62, 19)
        Me.lblDisableUnit3.TabIndex = 10
        Me.lblDisableUnit3.Text = "Unit 3"
        Me.lblDisableUnit3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSyncMode
        '
        Me.grpSyncMode.BackColor = System.Drawing.SystemColors.Control
        Me.grpSyncMode.Controls.Add(Me.grpCorrCoef)
        Me.grpSyncMode.Controls.Add(Me.pnlPPS)
        Me.grpSyncMode.Controls.Add(Me.lblSyncMode)
        Me.grpSyncMode.Controls.Add(Me.cmbSyncMode)
        Me.grpSyncMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSyncMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSyncMode.Location = New System.Drawing.Point(8, 64)
        Me.grpSyncMode.Name = "grpSyncMode"
        Me.grpSyncMode.Size = New System.Drawing.Size(392, 152)
        Me.grpSyncMode.TabIndex = 2
        Me.grpSyncMode.TabStop = False
        Me.grpSyncMode.Text = "Synchronizartion Mode"
        '
        'grpCorrCoef
        '
        Me.grpCorrCoef.Controls.Add(Me.pnlSysBaseSorrCoef)
        Me.grpCorrCoef.Controls.Add(Me.rbtnCorrCoefUnitBase)
        Me.grpCorrCoef.Controls.Add(Me.rbtnCorrCoefSysBase)
        Me.grpCorrCoef.Location = New System.Drawing.Point(8, 80)
        Me.grpCorrCoef.Name = "grpCorrCoef"
        Me.grpCorrCoef.Size = New System.Drawing.Size(376, 64)
        Me.grpCorrCoef.TabIndex = 3
        Me.grpCorrCoef.TabStop = False
        Me.grpCorrCoef.Text = "Correlation Coefficient"
        '
        'pnlSysBaseSorrCoef
        '
        Me.pnlSysBaseSorrCoef.Controls.Add(Me.cmbcSysCorrMode)
        Me.pnlSysBaseSorrCoef.Controls.Add(Me.btnCorrCoef)
        Me.pnlSysBaseSorrCoef.Controls.Add(Me.lblSysCorrType)
        Me.pnlSysBaseSorrCoef.Location = New System.Drawing.Point(108, 16)
        Me.pnlSysBaseSorrCoef.Name = "pnlSysBaseSorrCoef"
        Me.pnlSysBaseSorrCoef.Size = New System.Drawing.Size(264, 21)
        Me.pnlSysBaseSorrCoef.TabIndex = 1
        '
        'cmbcSysCorrMode
        '
        Me.cmbcSysCorrMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbcSysCorrMode.Location = New System.Drawing.Point(180, 0)
        Me.cmbcSysCorrMode.Name = "cmbcSysCorrMode"
        Me.cmbcSysCorrMode.ParmID = Nothing
        Me.cmbcSysCorrMode.ParmName = Nothing
        Me.cmbcSysCorrMode.Size = New System.Drawing.Size(84, 21)
        Me.cmbcSysCorrMode.TabIndex = 1
        '
        'btnCorrCoef
        '
        Me.btnCorrCoef.Image = CType(resources.GetObject("btnCorrCoef.Image"), System.Drawing.Image)
        Me.btnCorrCoef.Location = New System.Drawing.Point(0, 0)
        Me.btnCorrCoef.Name = "btnCorrCoef"
        Me.btnCorrCoef.Size = New System.Drawing.Size(22, 21)
        Me.btnCorrCoef.TabIndex = 2
        Me.btnCorrCoef.Visible = False
        '
        'lblSysCorrType
        '
        Me.lblSysCorrType.BackColor = System.Drawing.SystemColors.Control
        Me.lblSysCorrType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysCorrType.Location = New System.Drawing.Point(24, -2)
        Me.lblSysCorrType.Name = "lblSysCorrType"
        Me.lblSysCorrType.Size = New System.Drawing.Size(160, 21)
        Me.lblSysCorrType.TabIndex = 0
        Me.lblSysCorrType.Text = "Correlation Coefficient type:"
        Me.lblSysCorrType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbtnCorrCoefUnitBase
        '
        Me.rbtnCorrCoefUnitBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnCorrCoefUnitBase.Location = New System.Drawing.Point(16, 40)
        Me.rbtnCorrCoefUnitBase.Name = "rbtnCorrCoefUnitBase"
        Me.rbtnCorrCoefUnitBase.Size = New System.Drawing.Size(112, 21)
        Me.rbtnCorrCoefUnitBase.TabIndex = 2
        Me.rbtnCorrCoefUnitBase.Text = "Instrument based"
        '
        'rbtnCorrCoefSysBase
        '
        Me.rbtnCorrCoefSysBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnCorrCoefSysBase.Location = New System.Drawing.Point(16, 16)
        Me.rbtnCorrCoefSysBase.Name = "rbtnCorrCoefSysBase"
        Me.rbtnCorrCoefSysBase.Size = New System.Drawing.Size(120, 21)
        Me.rbtnCorrCoefSysBase.TabIndex = 0
        Me.rbtnCorrCoefSysBase.Text = "System based"
        '
        'pnlPPS
        '
        Me.pnlPPS.Controls.Add(Me.rbtnPPSOne)
        Me.pnlPPS.Controls.Add(Me.rbtnPPSAll)
        Me.pnlPPS.Controls.Add(Me.Label1)
        Me.pnlPPS.Location = New System.Drawing.Point(16, 48)
        Me.pnlPPS.Name = "pnlPPS"
        Me.pnlPPS.Size = New System.Drawing.Size(368, 24)
        Me.pnlPPS.TabIndex = 2
        '
        'rbtnPPSOne
        '
        Me.rbtnPPSOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnPPSOne.Location = New System.Drawing.Point(272, 4)
        Me.rbtnPPSOne.Name = "rbtnPPSOne"
        Me.rbtnPPSOne.Size = New System.Drawing.Size(96, 16)
        Me.rbtnPPSOne.TabIndex = 2
        Me.rbtnPPSOne.Text = "Selected unit"
        '
        'rbtnPPSAll
        '
        Me.rbtnPPSAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnPPSAll.Location = New System.Drawing.Point(128, 4)
        Me.rbtnPPSAll.Name = "rbtnPPSAll"
        Me.rbtnPPSAll.Size = New System.Drawing.Size(104, 16)
        Me.rbtnPPSAll.TabIndex = 1
        Me.rbtnPPSAll.Text = "All units at once"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Play/Pause/Stop :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyncMode
        '
        Me.lblSyncMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncMode.Location = New System.Drawing.Point(16, 16)
        Me.lblSyncMode.Name = "lblSyncMode"
        Me.lblSyncMode.Size = New System.Drawing.Size(224, 20)
        Me.lblSyncMode.TabIndex = 1
        Me.lblSyncMode.Text = "Syncronize Play/Pause/Stop across units:"
        Me.lblSyncMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSyncMode
        '
        Me.cmbSyncMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSyncMode.Location = New System.Drawing.Point(240, 16)
        Me.cmbSyncMode.Name = "cmbSyncMode"
        Me.cmbSyncMode.ParmID = Nothing
        Me.cmbSyncMode.ParmName = Nothing
        Me.cmbSyncMode.Size = New System.Drawing.Size(144, 21)
        Me.cmbSyncMode.TabIndex = 0
        '
        'frmSystemConfig
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(406, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpSyncMode)
        Me.Controls.Add(Me.lblDisableUnit3)
        Me.Controls.Add(Me.lblDisableUnit2)
        Me.Controls.Add(Me.lblDisableUnit4)
        Me.Controls.Add(Me.grpSysConfig)
        Me.Controls.Add(Me.grpPCIP)
        Me.Controls.Add(Me.grpFreqMode)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.tabcUnits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSystemConfig"
        Me.Text = "System Configuration"
        Me.grpIPSettingU1.ResumeLayout(False)
        Me.grpSysConfig.ResumeLayout(False)
        Me.tabcUnits.ResumeLayout(False)
        Me.TabU1.ResumeLayout(False)
        Me.grpbCrestFacU1.ResumeLayout(False)
        Me.TabU2.ResumeLayout(False)
        Me.grpbCrestFacU2.ResumeLayout(False)
        Me.grpIPSettingU2.ResumeLayout(False)
        Me.TabU3.ResumeLayout(False)
        Me.grpbCrestFacU3.ResumeLayout(False)
        Me.grpIPSettingU3.ResumeLayout(False)
        Me.TabU4.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.grpIPSettingU4.ResumeLayout(False)
        Me.grpFreqMode.ResumeLayout(False)
        Me.grpPCIP.ResumeLayout(False)
        Me.grpSyncMode.ResumeLayout(False)
        Me.grpCorrCoef.ResumeLayout(False)
        Me.pnlSysBaseSorrCoef.ResumeLayout(False)
        Me.pnlPPS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
