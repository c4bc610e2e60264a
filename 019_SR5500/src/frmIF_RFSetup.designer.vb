Partial Class frmIF_RFSetup
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDisableUnit3 = New System.Windows.Forms.Label()
        Me.lblDisableUnit4 = New System.Windows.Forms.Label()
        Me.lblDisableUnit2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabU1 = New System.Windows.Forms.TabPage()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.grpbCh2U1 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh2U1 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh2U1 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbIFtoIFCh2U1 = New System.Windows.Forms.RadioButton()
        Me.rdbRFtoRFCh2U1 = New System.Windows.Forms.RadioButton()
        Me.grpbRFCh2U1 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh2U1 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.grpbIFCh2U1 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh2U1 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbcNumPathU1 = New TestKitCustomControlLib.TestKitComboBox()
        Me.grpbCh1U1 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh1U1 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh1U1 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbIFtoIFCh1U1 = New System.Windows.Forms.RadioButton()
        Me.rdbRFtoRFCh1U1 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpbRFCh1U1 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh1U1 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.grpbIFCh1U1 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh1U1 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabU2 = New System.Windows.Forms.TabPage()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmbcNumPathU2 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.grpbCh1U2 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh1U2 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh1U2 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbIFtoIFCh1U2 = New System.Windows.Forms.RadioButton()
        Me.rdbRFtoRFCh1U2 = New System.Windows.Forms.RadioButton()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.grpbRFCh1U2 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh1U2 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.grpbIFCh1U2 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh1U2 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.grpbCh2U2 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh2U2 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh2U2 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbRFtoRFCh2U2 = New System.Windows.Forms.RadioButton()
        Me.rdbIFtoIFCh2U2 = New System.Windows.Forms.RadioButton()
        Me.grpbRFCh2U2 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh2U2 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.grpbIFCh2U2 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh2U2 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TabU3 = New System.Windows.Forms.TabPage()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cmbcNumPathU3 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.grpbCh2U3 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh2U3 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh2U3 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbIFtoIFCh2U3 = New System.Windows.Forms.RadioButton()
        Me.rdbRFtoRFCh2U3 = New System.Windows.Forms.RadioButton()
        Me.grpbRFCh2U3 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh2U3 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grpbIFCh2U3 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh2U3 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.grpbCh1U3 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh1U3 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh1U3 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbIFtoIFCh1U3 = New System.Windows.Forms.RadioButton()
        Me.rdbRFtoRFCh1U3 = New System.Windows.Forms.RadioButton()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.grpbRFCh1U3 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh1U3 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.grpbIFCh1U3 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh1U3 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TabU4 = New System.Windows.Forms.TabPage()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.grpbCh2U4 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh2U4 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh2U4 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbRFtoRFCh2U4 = New System.Windows.Forms.RadioButton()
        Me.rdbIFtoIFCh2U4 = New System.Windows.Forms.RadioButton()
        Me.grpbRFCh2U4 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh2U4 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.grpbIFCh2U4 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh2U4 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.grpbCh1U4 = New System.Windows.Forms.GroupBox()
        Me.txtbRFFrqCh1U4 = New TestKitCustomControlLib.TestKitTextBox()
        Me.txtbIFFrqCh1U4 = New TestKitCustomControlLib.TestKitTextBox()
        Me.rdbRFtoRFCh1U4 = New System.Windows.Forms.RadioButton()
        Me.rdbIFtoIFCh1U4 = New System.Windows.Forms.RadioButton()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.grpbRFCh1U4 = New System.Windows.Forms.GroupBox()
        Me.cmbcRFCh1U4 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.grpbIFCh1U4 = New System.Windows.Forms.GroupBox()
        Me.cmbcIFCh1U4 = New TestKitCustomControlLib.TestKitComboBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cmbcNumPathU4 = New TestKitCustomControlLib.TestKitComboBox()
        Me.TabcUnits = New System.Windows.Forms.TabControl()
        Me.TabU1.SuspendLayout()
        Me.grpbCh2U1.SuspendLayout()
        Me.grpbRFCh2U1.SuspendLayout()
        Me.grpbIFCh2U1.SuspendLayout()
        Me.grpbCh1U1.SuspendLayout()
        Me.grpbRFCh1U1.SuspendLayout()
        Me.grpbIFCh1U1.SuspendLayout()
        Me.TabU2.SuspendLayout()
        Me.grpbCh1U2.SuspendLayout()
        Me.grpbRFCh1U2.SuspendLayout()
        Me.grpbIFCh1U2.SuspendLayout()
        Me.grpbCh2U2.SuspendLayout()
        Me.grpbRFCh2U2.SuspendLayout()
        Me.grpbIFCh2U2.SuspendLayout()
        Me.TabU3.SuspendLayout()
        Me.grpbCh2U3.SuspendLayout()
        Me.grpbRFCh2U3.SuspendLayout()
        Me.grpbIFCh2U3.SuspendLayout()
        Me.grpbCh1U3.SuspendLayout()
        Me.grpbRFCh1U3.SuspendLayout()
        Me.grpbIFCh1U3.SuspendLayout()
        Me.TabU4.SuspendLayout()
        Me.grpbCh2U4.SuspendLayout()
        Me.grpbRFCh2U4.SuspendLayout()
        Me.grpbIFCh2U4.SuspendLayout()
        Me.grpbCh1U4.SuspendLayout()
        Me.grpbRFCh1U4.SuspendLayout()
        Me.grpbIFCh1U4.SuspendLayout()
        Me.TabcUnits.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDisableUnit3
        '
        Me.lblDisableUnit3.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisableUnit3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit3.Location = New System.Drawing.Point(24, 212)
        Me.lblDisableUnit3.Name = "lblDisableUnit3"
        Me.lblDisableUnit3.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit3.TabIndex = 115
        Me.lblDisableUnit3.Text = "Unit 3"
        Me.lblDisableUnit3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit4
        '
        Me.lblDisableUnit4.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisableUnit4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit4.Location = New System.Drawing.Point(36, 220)
        Me.lblDisableUnit4.Name = "lblDisableUnit4"
        Me.lblDisableUnit4.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit4.TabIndex = 114
        Me.lblDisableUnit4.Text = "Unit 4"
        Me.lblDisableUnit4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit2
        '
        Me.lblDisableUnit2.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisableUnit2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit2.Location = New System.Drawing.Point(16, 204)
        Me.lblDisableUnit2.Name = "lblDisableUnit2"
        Me.lblDisableUnit2.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit2.TabIndex = 113
        Me.lblDisableUnit2.Text = "Unit 2"
        Me.lblDisableUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(316, 208)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(104, 28)
        Me.btnOK.TabIndex = 116
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(428, 208)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 28)
        Me.btnCancel.TabIndex = 117
        Me.btnCancel.Text = "&Cancel"
        '
        'TabU1
        '
        Me.TabU1.BackColor = System.Drawing.SystemColors.Control
        Me.TabU1.Controls.Add(Me.Label36)
        Me.TabU1.Controls.Add(Me.Label37)
        Me.TabU1.Controls.Add(Me.grpbCh2U1)
        Me.TabU1.Controls.Add(Me.Label33)
        Me.TabU1.Controls.Add(Me.cmbcNumPathU1)
        Me.TabU1.Controls.Add(Me.grpbCh1U1)
        Me.TabU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabU1.Location = New System.Drawing.Point(4, 22)
        Me.TabU1.Name = "TabU1"
        Me.TabU1.Size = New System.Drawing.Size(520, 170)
        Me.TabU1.TabIndex = 0
        Me.TabU1.Text = "     Unit 1     "
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(100, 24)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 20)
        Me.Label36.TabIndex = 93
        Me.Label36.Text = "Channel 1"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.SystemColors.Control
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(356, 24)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(64, 20)
        Me.Label37.TabIndex = 93
        Me.Label37.Text = "Channel 2"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpbCh2U1
        '
        Me.grpbCh2U1.BackColor = System.Drawing.SystemColors.Control
        Me.grpbCh2U1.Controls.Add(Me.txtbRFFrqCh2U1)
        Me.grpbCh2U1.Controls.Add(Me.txtbIFFrqCh2U1)
        Me.grpbCh2U1.Controls.Add(Me.rdbIFtoIFCh2U1)
        Me.grpbCh2U1.Controls.Add(Me.rdbRFtoRFCh2U1)
        Me.grpbCh2U1.Controls.Add(Me.grpbRFCh2U1)
        Me.grpbCh2U1.Controls.Add(Me.grpbIFCh2U1)
        Me.grpbCh2U1.Controls.Add(Me.Label5)
        Me.grpbCh2U1.Controls.Add(Me.Label6)
        Me.grpbCh2U1.Controls.Add(Me.Label7)
        Me.grpbCh2U1.Controls.Add(Me.Label8)
        Me.grpbCh2U1.Location = New System.Drawing.Point(264, 32)
        Me.grpbCh2U1.Name = "grpbCh2U1"
        Me.grpbCh2U1.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh2U1.TabIndex = 94
        Me.grpbCh2U1.TabStop = False
        '
        'txtbRFFrqCh2U1
        '
        Me.txtbRFFrqCh2U1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh2U1.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh2U1.MaxVals = Nothing
        Me.txtbRFFrqCh2U1.MinVals = Nothing
        Me.txtbRFFrqCh2U1.Name = "txtbRFFrqCh2U1"
        Me.txtbRFFrqCh2U1.ParmID = Nothing
        Me.txtbRFFrqCh2U1.ParmName = Nothing
        Me.txtbRFFrqCh2U1.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh2U1.TabIndex = 96
        Me.txtbRFFrqCh2U1.Text = ""
        '
        'txtbIFFrqCh2U1
        '
        Me.txtbIFFrqCh2U1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh2U1.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh2U1.MaxVals = Nothing
        Me.txtbIFFrqCh2U1.MinVals = Nothing
        Me.txtbIFFrqCh2U1.Name = "txtbIFFrqCh2U1"
        Me.txtbIFFrqCh2U1.ParmID = Nothing
        Me.txtbIFFrqCh2U1.ParmName = Nothing
        Me.txtbIFFrqCh2U1.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh2U1.TabIndex = 95
        Me.txtbIFFrqCh2U1.Text = ""
        '
        'rdbIFtoIFCh2U1
        '
        Me.rdbIFtoIFCh2U1.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh2U1.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh2U1.Name = "rdbIFtoIFCh2U1"
        Me.rdbIFtoIFCh2U1.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh2U1.TabIndex = 89
        Me.rdbIFtoIFCh2U1.Text = "IF --> IF"
        '
        'rdbRFtoRFCh2U1
        '
        Me.rdbRFtoRFCh2U1.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh2U1.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh2U1.Name = "rdbRFtoRFCh2U1"
        Me.rdbRFtoRFCh2U1.Size = New System.Drawing.Size(74, 16)
        Me.rdbRFtoRFCh2U1.TabIndex = 94
        Me.rdbRFtoRFCh2U1.Text = "RF --> RF"
        '
        'grpbRFCh2U1
        '
        Me.grpbRFCh2U1.Controls.Add(Me.cmbcRFCh2U1)
        Me.grpbRFCh2U1.Controls.Add(Me.Label40)
        Me.grpbRFCh2U1.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh2U1.Name = "grpbRFCh2U1"
        Me.grpbRFCh2U1.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh2U1.TabIndex = 91
        Me.grpbRFCh2U1.TabStop = False
        '
        'cmbcRFCh2U1
        '
        Me.cmbcRFCh2U1.ItemHeight = 13
        Me.cmbcRFCh2U1.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh2U1.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh2U1.Name = "cmbcRFCh2U1"
        Me.cmbcRFCh2U1.ParmID = Nothing
        Me.cmbcRFCh2U1.ParmName = Nothing
        Me.cmbcRFCh2U1.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh2U1.TabIndex = 88
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Violet
        Me.Label40.Location = New System.Drawing.Point(8, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(48, 20)
        Me.Label40.TabIndex = 87
        Me.Label40.Text = "RF2 -->"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh2U1
        '
        Me.grpbIFCh2U1.Controls.Add(Me.cmbcIFCh2U1)
        Me.grpbIFCh2U1.Controls.Add(Me.Label41)
        Me.grpbIFCh2U1.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh2U1.Name = "grpbIFCh2U1"
        Me.grpbIFCh2U1.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh2U1.TabIndex = 92
        Me.grpbIFCh2U1.TabStop = False
        '
        'cmbcIFCh2U1
        '
        Me.cmbcIFCh2U1.ItemHeight = 13
        Me.cmbcIFCh2U1.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh2U1.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh2U1.Name = "cmbcIFCh2U1"
        Me.cmbcIFCh2U1.ParmID = Nothing
        Me.cmbcIFCh2U1.ParmName = Nothing
        Me.cmbcIFCh2U1.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh2U1.TabIndex = 88
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.MediumPurple
        Me.Label41.Location = New System.Drawing.Point(8, 20)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(48, 20)
        Me.Label41.TabIndex = 87
        Me.Label41.Text = "IF2 -->"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.GreenYellow
        Me.Label5.Location = New System.Drawing.Point(176, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 20)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "MHz"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label6.Location = New System.Drawing.Point(176, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 20)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "MHz"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.GreenYellow
        Me.Label7.Location = New System.Drawing.Point(40, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 20)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "RF Frq :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label8.Location = New System.Drawing.Point(40, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 20)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "IF Frq :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label33.Location = New System.Drawing.Point(168, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(96, 20)
        Me.Label33.TabIndex = 82
        Me.Label33.Text = "Number of Paths:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbcNumPathU1
        '
        Me.cmbcNumPathU1.ItemHeight = 13
        Me.cmbcNumPathU1.Items.AddRange(New Object() {"12", "24"})
        Me.cmbcNumPathU1.Location = New System.Drawing.Point(264, 8)
        Me.cmbcNumPathU1.Name = "cmbcNumPathU1"
        Me.cmbcNumPathU1.ParmID = Nothing
        Me.cmbcNumPathU1.ParmName = Nothing
        Me.cmbcNumPathU1.Size = New System.Drawing.Size(40, 21)
        Me.cmbcNumPathU1.TabIndex = 81
        '
        'grpbCh1U1
        '
        Me.grpbCh1U1.BackColor = System.Drawing.SystemColors.Control
        Me.grpbCh1U1.Controls.Add(Me.txtbRFFrqCh1U1)
        Me.grpbCh1U1.Controls.Add(Me.txtbIFFrqCh1U1)
        Me.grpbCh1U1.Controls.Add(Me.rdbIFtoIFCh1U1)
        Me.grpbCh1U1.Controls.Add(Me.rdbRFtoRFCh1U1)
        Me.grpbCh1U1.Controls.Add(Me.Label4)
        Me.grpbCh1U1.Controls.Add(Me.Label1)
        Me.grpbCh1U1.Controls.Add(Me.grpbRFCh1U1)
        Me.grpbCh1U1.Controls.Add(Me.grpbIFCh1U1)
        Me.grpbCh1U1.Controls.Add(Me.Label2)
        Me.grpbCh1U1.Controls.Add(Me.Label3)
        Me.grpbCh1U1.Location = New System.Drawing.Point(8, 32)
        Me.grpbCh1U1.Name = "grpbCh1U1"
        Me.grpbCh1U1.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh1U1.TabIndex = 93
        Me.grpbCh1U1.TabStop = False
        '
        'txtbRFFrqCh1U1
        '
        Me.txtbRFFrqCh1U1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh1U1.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh1U1.MaxVals = Nothing
        Me.txtbRFFrqCh1U1.MinVals = Nothing
        Me.txtbRFFrqCh1U1.Name = "txtbRFFrqCh1U1"
        Me.txtbRFFrqCh1U1.ParmID = Nothing
        Me.txtbRFFrqCh1U1.ParmName = Nothing
        Me.txtbRFFrqCh1U1.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh1U1.TabIndex = 94
        Me.txtbRFFrqCh1U1.Text = ""
        '
        'txtbIFFrqCh1U1
        '
        Me.txtbIFFrqCh1U1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh1U1.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh1U1.MaxVals = Nothing
        Me.txtbIFFrqCh1U1.MinVals = Nothing
        Me.txtbIFFrqCh1U1.Name = "txtbIFFrqCh1U1"
        Me.txtbIFFrqCh1U1.ParmID = Nothing
        Me.txtbIFFrqCh1U1.ParmName = Nothing
        Me.txtbIFFrqCh1U1.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh1U1.TabIndex = 93
        Me.txtbIFFrqCh1U1.Text = ""
        '
        'rdbIFtoIFCh1U1
        '
        Me.rdbIFtoIFCh1U1.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh1U1.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh1U1.Name = "rdbIFtoIFCh1U1"
        Me.rdbIFtoIFCh1U1.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh1U1.TabIndex = 87
        Me.rdbIFtoIFCh1U1.Text = "IF --> IF"
        '
        'rdbRFtoRFCh1U1
        '
        Me.rdbRFtoRFCh1U1.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh1U1.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh1U1.Name = "rdbRFtoRFCh1U1"
        Me.rdbRFtoRFCh1U1.Size = New System.Drawing.Size(74, 16)
        Me.rdbRFtoRFCh1U1.TabIndex = 86
        Me.rdbRFtoRFCh1U1.Text = "RF --> RF"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.GreenYellow
        Me.Label4.Location = New System.Drawing.Point(176, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 20)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "MHz"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Location = New System.Drawing.Point(40, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "IF Frq :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbRFCh1U1
        '
        Me.grpbRFCh1U1.Controls.Add(Me.cmbcRFCh1U1)
        Me.grpbRFCh1U1.Controls.Add(Me.Label34)
        Me.grpbRFCh1U1.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh1U1.Name = "grpbRFCh1U1"
        Me.grpbRFCh1U1.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh1U1.TabIndex = 91
        Me.grpbRFCh1U1.TabStop = False
        '
        'cmbcRFCh1U1
        '
        Me.cmbcRFCh1U1.ItemHeight = 13
        Me.cmbcRFCh1U1.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh1U1.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh1U1.Name = "cmbcRFCh1U1"
        Me.cmbcRFCh1U1.ParmID = Nothing
        Me.cmbcRFCh1U1.ParmName = Nothing
        Me.cmbcRFCh1U1.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh1U1.TabIndex = 88
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Violet
        Me.Label34.Location = New System.Drawing.Point(8, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(48, 20)
        Me.Label34.TabIndex = 87
        Me.Label34.Text = "RF1 -->"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh1U1
        '
        Me.grpbIFCh1U1.Controls.Add(Me.cmbcIFCh1U1)
        Me.grpbIFCh1U1.Controls.Add(Me.Label35)
        Me.grpbIFCh1U1.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh1U1.Name = "grpbIFCh1U1"
        Me.grpbIFCh1U1.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh1U1.TabIndex = 92
        Me.grpbIFCh1U1.TabStop = False
        '
        'cmbcIFCh1U1
        '
        Me.cmbcIFCh1U1.ItemHeight = 13
        Me.cmbcIFCh1U1.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh1U1.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh1U1.Name = "cmbcIFCh1U1"
        Me.cmbcIFCh1U1.ParmID = Nothing
        Me.cmbcIFCh1U1.ParmName = Nothing
        Me.cmbcIFCh1U1.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh1U1.TabIndex = 88
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.MediumPurple
        Me.Label35.Location = New System.Drawing.Point(8, 20)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(48, 20)
        Me.Label35.TabIndex = 87
        Me.Label35.Text = "IF1 -->"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.GreenYellow
        Me.Label2.Location = New System.Drawing.Point(40, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "RF Frq :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label3.Location = New System.Drawing.Point(176, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "MHz"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabU2
        '
        Me.TabU2.Controls.Add(Me.Label38)
        Me.TabU2.Controls.Add(Me.cmbcNumPathU2)
        Me.TabU2.Controls.Add(Me.Label54)
        Me.TabU2.Controls.Add(Me.Label47)
        Me.TabU2.Controls.Add(Me.grpbCh1U2)
        Me.TabU2.Controls.Add(Me.grpbCh2U2)
        Me.TabU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabU2.Location = New System.Drawing.Point(4, 22)
        Me.TabU2.Name = "TabU2"
        Me.TabU2.Size = New System.Drawing.Size(520, 170)
        Me.TabU2.TabIndex = 1
        Me.TabU2.Text = "     Unit 2     "
        Me.TabU2.Visible = False
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(356, 24)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(64, 20)
        Me.Label38.TabIndex = 93
        Me.Label38.Text = "Channel 2"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbcNumPathU2
        '
        Me.cmbcNumPathU2.ItemHeight = 13
        Me.cmbcNumPathU2.Items.AddRange(New Object() {"12", "24"})
        Me.cmbcNumPathU2.Location = New System.Drawing.Point(264, 8)
        Me.cmbcNumPathU2.Name = "cmbcNumPathU2"
        Me.cmbcNumPathU2.ParmID = Nothing
        Me.cmbcNumPathU2.ParmName = Nothing
        Me.cmbcNumPathU2.Size = New System.Drawing.Size(40, 21)
        Me.cmbcNumPathU2.TabIndex = 96
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label54.Location = New System.Drawing.Point(168, 8)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(96, 20)
        Me.Label54.TabIndex = 97
        Me.Label54.Text = "Number of Paths:"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(100, 24)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(64, 20)
        Me.Label47.TabIndex = 93
        Me.Label47.Text = "Channel 1"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpbCh1U2
        '
        Me.grpbCh1U2.Controls.Add(Me.txtbRFFrqCh1U2)
        Me.grpbCh1U2.Controls.Add(Me.txtbIFFrqCh1U2)
        Me.grpbCh1U2.Controls.Add(Me.rdbIFtoIFCh1U2)
        Me.grpbCh1U2.Controls.Add(Me.rdbRFtoRFCh1U2)
        Me.grpbCh1U2.Controls.Add(Me.Label48)
        Me.grpbCh1U2.Controls.Add(Me.Label49)
        Me.grpbCh1U2.Controls.Add(Me.grpbRFCh1U2)
        Me.grpbCh1U2.Controls.Add(Me.grpbIFCh1U2)
        Me.grpbCh1U2.Controls.Add(Me.Label52)
        Me.grpbCh1U2.Controls.Add(Me.Label53)
        Me.grpbCh1U2.Location = New System.Drawing.Point(8, 32)
        Me.grpbCh1U2.Name = "grpbCh1U2"
        Me.grpbCh1U2.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh1U2.TabIndex = 98
        Me.grpbCh1U2.TabStop = False
        '
        'txtbRFFrqCh1U2
        '
        Me.txtbRFFrqCh1U2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh1U2.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh1U2.MaxVals = Nothing
        Me.txtbRFFrqCh1U2.MinVals = Nothing
        Me.txtbRFFrqCh1U2.Name = "txtbRFFrqCh1U2"
        Me.txtbRFFrqCh1U2.ParmID = Nothing
        Me.txtbRFFrqCh1U2.ParmName = Nothing
        Me.txtbRFFrqCh1U2.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh1U2.TabIndex = 98
        Me.txtbRFFrqCh1U2.Text = ""
        '
        'txtbIFFrqCh1U2
        '
        Me.txtbIFFrqCh1U2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh1U2.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh1U2.MaxVals = Nothing
        Me.txtbIFFrqCh1U2.MinVals = Nothing
        Me.txtbIFFrqCh1U2.Name = "txtbIFFrqCh1U2"
        Me.txtbIFFrqCh1U2.ParmID = Nothing
        Me.txtbIFFrqCh1U2.ParmName = Nothing
        Me.txtbIFFrqCh1U2.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh1U2.TabIndex = 97
        Me.txtbIFFrqCh1U2.Text = ""
        '
        'rdbIFtoIFCh1U2
        '
        Me.rdbIFtoIFCh1U2.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh1U2.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh1U2.Name = "rdbIFtoIFCh1U2"
        Me.rdbIFtoIFCh1U2.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh1U2.TabIndex = 27
        Me.rdbIFtoIFCh1U2.Text = "IF --> IF"
        '
        'rdbRFtoRFCh1U2
        '
        Me.rdbRFtoRFCh1U2.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh1U2.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh1U2.Name = "rdbRFtoRFCh1U2"
        Me.rdbRFtoRFCh1U2.Size = New System.Drawing.Size(80, 16)
        Me.rdbRFtoRFCh1U2.TabIndex = 26
        Me.rdbRFtoRFCh1U2.Text = "RF --> RF"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.GreenYellow
        Me.Label48.Location = New System.Drawing.Point(176, 96)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(28, 20)
        Me.Label48.TabIndex = 14
        Me.Label48.Text = "MHz"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label49.Location = New System.Drawing.Point(40, 72)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(48, 20)
        Me.Label49.TabIndex = 10
        Me.Label49.Text = "IF Frq :"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbRFCh1U2
        '
        Me.grpbRFCh1U2.Controls.Add(Me.cmbcRFCh1U2)
        Me.grpbRFCh1U2.Controls.Add(Me.Label50)
        Me.grpbRFCh1U2.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh1U2.Name = "grpbRFCh1U2"
        Me.grpbRFCh1U2.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh1U2.TabIndex = 91
        Me.grpbRFCh1U2.TabStop = False
        '
        'cmbcRFCh1U2
        '
        Me.cmbcRFCh1U2.ItemHeight = 13
        Me.cmbcRFCh1U2.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh1U2.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh1U2.Name = "cmbcRFCh1U2"
        Me.cmbcRFCh1U2.ParmID = Nothing
        Me.cmbcRFCh1U2.ParmName = Nothing
        Me.cmbcRFCh1U2.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh1U2.TabIndex = 88
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Violet
        Me.Label50.Location = New System.Drawing.Point(8, 20)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(48, 20)
        Me.Label50.TabIndex = 87
        Me.Label50.Text = "RF1 -->"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh1U2
        '
        Me.grpbIFCh1U2.Controls.Add(Me.cmbcIFCh1U2)
        Me.grpbIFCh1U2.Controls.Add(Me.Label51)
        Me.grpbIFCh1U2.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh1U2.Name = "grpbIFCh1U2"
        Me.grpbIFCh1U2.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh1U2.TabIndex = 92
        Me.grpbIFCh1U2.TabStop = False
        '
        'cmbcIFCh1U2
        '
        Me.cmbcIFCh1U2.ItemHeight = 13
        Me.cmbcIFCh1U2.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh1U2.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh1U2.Name = "cmbcIFCh1U2"
        Me.cmbcIFCh1U2.ParmID = Nothing
        Me.cmbcIFCh1U2.ParmName = Nothing
        Me.cmbcIFCh1U2.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh1U2.TabIndex = 88
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.MediumPurple
        Me.Label51.Location = New System.Drawing.Point(8, 20)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(48, 20)
        Me.Label51.TabIndex = 87
        Me.Label51.Text = "IF1 -->"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.GreenYellow
        Me.Label52.Location = New System.Drawing.Point(40, 96)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(48, 20)
        Me.Label52.TabIndex = 12
        Me.Label52.Text = "RF Frq :"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label53.Location = New System.Drawing.Point(176, 72)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(28, 20)
        Me.Label53.TabIndex = 13
        Me.Label53.Text = "MHz"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbCh2U2
        '
        Me.grpbCh2U2.Controls.Add(Me.txtbRFFrqCh2U2)
        Me.grpbCh2U2.Controls.Add(Me.txtbIFFrqCh2U2)
        Me.grpbCh2U2.Controls.Add(Me.rdbRFtoRFCh2U2)
        Me.grpbCh2U2.Controls.Add(Me.rdbIFtoIFCh2U2)
        Me.grpbCh2U2.Controls.Add(Me.grpbRFCh2U2)
        Me.grpbCh2U2.Controls.Add(Me.grpbIFCh2U2)
        Me.grpbCh2U2.Controls.Add(Me.Label43)
        Me.grpbCh2U2.Controls.Add(Me.Label44)
        Me.grpbCh2U2.Controls.Add(Me.Label45)
        Me.grpbCh2U2.Controls.Add(Me.Label46)
        Me.grpbCh2U2.Location = New System.Drawing.Point(264, 32)
        Me.grpbCh2U2.Name = "grpbCh2U2"
        Me.grpbCh2U2.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh2U2.TabIndex = 99
        Me.grpbCh2U2.TabStop = False
        '
        'txtbRFFrqCh2U2
        '
        Me.txtbRFFrqCh2U2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh2U2.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh2U2.MaxVals = Nothing
        Me.txtbRFFrqCh2U2.MinVals = Nothing
        Me.txtbRFFrqCh2U2.Name = "txtbRFFrqCh2U2"
        Me.txtbRFFrqCh2U2.ParmID = Nothing
        Me.txtbRFFrqCh2U2.ParmName = Nothing
        Me.txtbRFFrqCh2U2.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh2U2.TabIndex = 98
        Me.txtbRFFrqCh2U2.Text = ""
        '
        'txtbIFFrqCh2U2
        '
        Me.txtbIFFrqCh2U2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh2U2.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh2U2.MaxVals = Nothing
        Me.txtbIFFrqCh2U2.MinVals = Nothing
        Me.txtbIFFrqCh2U2.Name = "txtbIFFrqCh2U2"
        Me.txtbIFFrqCh2U2.ParmID = Nothing
        Me.txtbIFFrqCh2U2.ParmName = Nothing
        Me.txtbIFFrqCh2U2.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh2U2.TabIndex = 97
        Me.txtbIFFrqCh2U2.Text = ""
        '
        'rdbRFtoRFCh2U2
        '
        Me.rdbRFtoRFCh2U2.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh2U2.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh2U2.Name = "rdbRFtoRFCh2U2"
        Me.rdbRFtoRFCh2U2.Size = New System.Drawing.Size(80, 16)
        Me.rdbRFtoRFCh2U2.TabIndex = 35
        Me.rdbRFtoRFCh2U2.Text = "RF --> RF"
        '
        'rdbIFtoIFCh2U2
        '
        Me.rdbIFtoIFCh2U2.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh2U2.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh2U2.Name = "rdbIFtoIFCh2U2"
        Me.rdbIFtoIFCh2U2.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh2U2.TabIndex = 36
        Me.rdbIFtoIFCh2U2.Text = "IF --> IF"
        '
        'grpbRFCh2U2
        '
        Me.grpbRFCh2U2.Controls.Add(Me.cmbcRFCh2U2)
        Me.grpbRFCh2U2.Controls.Add(Me.Label39)
        Me.grpbRFCh2U2.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh2U2.Name = "grpbRFCh2U2"
        Me.grpbRFCh2U2.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh2U2.TabIndex = 91
        Me.grpbRFCh2U2.TabStop = False
        '
        'cmbcRFCh2U2
        '
        Me.cmbcRFCh2U2.ItemHeight = 13
        Me.cmbcRFCh2U2.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh2U2.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh2U2.Name = "cmbcRFCh2U2"
        Me.cmbcRFCh2U2.ParmID = Nothing
        Me.cmbcRFCh2U2.ParmName = Nothing
        Me.cmbcRFCh2U2.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh2U2.TabIndex = 88
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Violet
        Me.Label39.Location = New System.Drawing.Point(8, 20)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(48, 20)
        Me.Label39.TabIndex = 87
        Me.Label39.Text = "RF2 -->"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh2U2
        '
        Me.grpbIFCh2U2.Controls.Add(Me.cmbcIFCh2U2)
        Me.grpbIFCh2U2.Controls.Add(Me.Label42)
        Me.grpbIFCh2U2.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh2U2.Name = "grpbIFCh2U2"
        Me.grpbIFCh2U2.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh2U2.TabIndex = 92
        Me.grpbIFCh2U2.TabStop = False
        '
        'cmbcIFCh2U2
        '
        Me.cmbcIFCh2U2.ItemHeight = 13
        Me.cmbcIFCh2U2.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh2U2.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh2U2.Name = "cmbcIFCh2U2"
        Me.cmbcIFCh2U2.ParmID = Nothing
        Me.cmbcIFCh2U2.ParmName = Nothing
        Me.cmbcIFCh2U2.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh2U2.TabIndex = 88
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.MediumPurple
        Me.Label42.Location = New System.Drawing.Point(8, 20)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(48, 20)
        Me.Label42.TabIndex = 87
        Me.Label42.Text = "IF2 -->"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.GreenYellow
        Me.Label43.Location = New System.Drawing.Point(176, 96)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(28, 20)
        Me.Label43.TabIndex = 23
        Me.Label43.Text = "MHz"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label44.Location = New System.Drawing.Point(176, 72)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(28, 20)
        Me.Label44.TabIndex = 22
        Me.Label44.Text = "MHz"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.GreenYellow
        Me.Label45.Location = New System.Drawing.Point(40, 96)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(48, 20)
        Me.Label45.TabIndex = 21
        Me.Label45.Text = "RF Frq :"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label46.Location = New System.Drawing.Point(40, 72)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(48, 20)
        Me.Label46.TabIndex = 19
        Me.Label46.Text = "IF Frq :"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabU3
        '
        Me.TabU3.Controls.Add(Me.Label59)
        Me.TabU3.Controls.Add(Me.Label66)
        Me.TabU3.Controls.Add(Me.cmbcNumPathU3)
        Me.TabU3.Controls.Add(Me.Label67)
        Me.TabU3.Controls.Add(Me.grpbCh2U3)
        Me.TabU3.Controls.Add(Me.grpbCh1U3)
        Me.TabU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabU3.Location = New System.Drawing.Point(4, 22)
        Me.TabU3.Name = "TabU3"
        Me.TabU3.Size = New System.Drawing.Size(520, 170)
        Me.TabU3.TabIndex = 2
        Me.TabU3.Text = "     Unit 3     "
        Me.TabU3.Visible = False
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(100, 24)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(64, 20)
        Me.Label59.TabIndex = 93
        Me.Label59.Text = "Channel 1"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label66.Location = New System.Drawing.Point(168, 8)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(96, 20)
        Me.Label66.TabIndex = 103
        Me.Label66.Text = "Number of Paths:"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbcNumPathU3
        '
        Me.cmbcNumPathU3.Items.AddRange(New Object() {"12", "24"})
        Me.cmbcNumPathU3.Location = New System.Drawing.Point(264, 8)
        Me.cmbcNumPathU3.Name = "cmbcNumPathU3"
        Me.cmbcNumPathU3.ParmID = Nothing
        Me.cmbcNumPathU3.ParmName = Nothing
        Me.cmbcNumPathU3.Size = New System.Drawing.Size(40, 21)
        Me.cmbcNumPathU3.TabIndex = 102
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(356, 24)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(64, 20)
        Me.Label67.TabIndex = 100
        Me.Label67.Text = "Channel 2"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpbCh2U3
        '
        Me.grpbCh2U3.Controls.Add(Me.txtbRFFrqCh2U3)
        Me.grpbCh2U3.Controls.Add(Me.txtbIFFrqCh2U3)
        Me.grpbCh2U3.Controls.Add(Me.rdbIFtoIFCh2U3)
        Me.grpbCh2U3.Controls.Add(Me.rdbRFtoRFCh2U3)
        Me.grpbCh2U3.Controls.Add(Me.grpbRFCh2U3)
        Me.grpbCh2U3.Controls.Add(Me.grpbIFCh2U3)
        Me.grpbCh2U3.Controls.Add(Me.Label55)
        Me.grpbCh2U3.Controls.Add(Me.Label56)
        Me.grpbCh2U3.Controls.Add(Me.Label57)
        Me.grpbCh2U3.Controls.Add(Me.Label58)
        Me.grpbCh2U3.Location = New System.Drawing.Point(264, 32)
        Me.grpbCh2U3.Name = "grpbCh2U3"
        Me.grpbCh2U3.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh2U3.TabIndex = 105
        Me.grpbCh2U3.TabStop = False
        '
        'txtbRFFrqCh2U3
        '
        Me.txtbRFFrqCh2U3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh2U3.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh2U3.MaxVals = Nothing
        Me.txtbRFFrqCh2U3.MinVals = Nothing
        Me.txtbRFFrqCh2U3.Name = "txtbRFFrqCh2U3"
        Me.txtbRFFrqCh2U3.ParmID = Nothing
        Me.txtbRFFrqCh2U3.ParmName = Nothing
        Me.txtbRFFrqCh2U3.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh2U3.TabIndex = 98
        Me.txtbRFFrqCh2U3.Text = ""
        '
        'txtbIFFrqCh2U3
        '
        Me.txtbIFFrqCh2U3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh2U3.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh2U3.MaxVals = Nothing
        Me.txtbIFFrqCh2U3.MinVals = Nothing
        Me.txtbIFFrqCh2U3.Name = "txtbIFFrqCh2U3"
        Me.txtbIFFrqCh2U3.ParmID = Nothing
        Me.txtbIFFrqCh2U3.ParmName = Nothing
        Me.txtbIFFrqCh2U3.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh2U3.TabIndex = 97
        Me.txtbIFFrqCh2U3.Text = ""
        '
        'rdbIFtoIFCh2U3
        '
        Me.rdbIFtoIFCh2U3.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh2U3.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh2U3.Name = "rdbIFtoIFCh2U3"
        Me.rdbIFtoIFCh2U3.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh2U3.TabIndex = 55
        Me.rdbIFtoIFCh2U3.Text = "IF --> IF"
        '
        'rdbRFtoRFCh2U3
        '
        Me.rdbRFtoRFCh2U3.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh2U3.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh2U3.Name = "rdbRFtoRFCh2U3"
        Me.rdbRFtoRFCh2U3.Size = New System.Drawing.Size(80, 16)
        Me.rdbRFtoRFCh2U3.TabIndex = 54
        Me.rdbRFtoRFCh2U3.Text = "RF --> RF"
        '
        'grpbRFCh2U3
        '
        Me.grpbRFCh2U3.Controls.Add(Me.cmbcRFCh2U3)
        Me.grpbRFCh2U3.Controls.Add(Me.Label9)
        Me.grpbRFCh2U3.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh2U3.Name = "grpbRFCh2U3"
        Me.grpbRFCh2U3.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh2U3.TabIndex = 91
        Me.grpbRFCh2U3.TabStop = False
        '
        'cmbcRFCh2U3
        '
        Me.cmbcRFCh2U3.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh2U3.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh2U3.Name = "cmbcRFCh2U3"
        Me.cmbcRFCh2U3.ParmID = Nothing
        Me.cmbcRFCh2U3.ParmName = Nothing
        Me.cmbcRFCh2U3.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh2U3.TabIndex = 88
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Violet
        Me.Label9.Location = New System.Drawing.Point(8, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 20)
        Me.Label9.TabIndex = 87
        Me.Label9.Text = "RF2 -->"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh2U3
        '
        Me.grpbIFCh2U3.Controls.Add(Me.cmbcIFCh2U3)
        Me.grpbIFCh2U3.Controls.Add(Me.Label10)
        Me.grpbIFCh2U3.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh2U3.Name = "grpbIFCh2U3"
        Me.grpbIFCh2U3.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh2U3.TabIndex = 92
        Me.grpbIFCh2U3.TabStop = False
        '
        'cmbcIFCh2U3
        '
        Me.cmbcIFCh2U3.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh2U3.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh2U3.Name = "cmbcIFCh2U3"
        Me.cmbcIFCh2U3.ParmID = Nothing
        Me.cmbcIFCh2U3.ParmName = Nothing
        Me.cmbcIFCh2U3.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh2U3.TabIndex = 88
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.MediumPurple
        Me.Label10.Location = New System.Drawing.Point(8, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(48, 20)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "IF2 -->"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.GreenYellow
        Me.Label55.Location = New System.Drawing.Point(176, 96)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(28, 20)
        Me.Label55.TabIndex = 23
        Me.Label55.Text = "MHz"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label56.Location = New System.Drawing.Point(176, 72)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(28, 20)
        Me.Label56.TabIndex = 22
        Me.Label56.Text = "MHz"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.GreenYellow
        Me.Label57.Location = New System.Drawing.Point(40, 96)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(48, 20)
        Me.Label57.TabIndex = 21
        Me.Label57.Text = "RF Frq :"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label58.Location = New System.Drawing.Point(40, 72)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(48, 20)
        Me.Label58.TabIndex = 19
        Me.Label58.Text = "IF Frq :"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbCh1U3
        '
        Me.grpbCh1U3.Controls.Add(Me.txtbRFFrqCh1U3)
        Me.grpbCh1U3.Controls.Add(Me.txtbIFFrqCh1U3)
        Me.grpbCh1U3.Controls.Add(Me.rdbIFtoIFCh1U3)
        Me.grpbCh1U3.Controls.Add(Me.rdbRFtoRFCh1U3)
        Me.grpbCh1U3.Controls.Add(Me.Label60)
        Me.grpbCh1U3.Controls.Add(Me.Label61)
        Me.grpbCh1U3.Controls.Add(Me.grpbRFCh1U3)
        Me.grpbCh1U3.Controls.Add(Me.grpbIFCh1U3)
        Me.grpbCh1U3.Controls.Add(Me.Label64)
        Me.grpbCh1U3.Controls.Add(Me.Label65)
        Me.grpbCh1U3.Location = New System.Drawing.Point(8, 32)
        Me.grpbCh1U3.Name = "grpbCh1U3"
        Me.grpbCh1U3.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh1U3.TabIndex = 104
        Me.grpbCh1U3.TabStop = False
        '
        'txtbRFFrqCh1U3
        '
        Me.txtbRFFrqCh1U3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh1U3.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh1U3.MaxVals = Nothing
        Me.txtbRFFrqCh1U3.MinVals = Nothing
        Me.txtbRFFrqCh1U3.Name = "txtbRFFrqCh1U3"
        Me.txtbRFFrqCh1U3.ParmID = Nothing
        Me.txtbRFFrqCh1U3.ParmName = Nothing
        Me.txtbRFFrqCh1U3.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh1U3.TabIndex = 98
        Me.txtbRFFrqCh1U3.Text = ""
        '
        'txtbIFFrqCh1U3
        '
        Me.txtbIFFrqCh1U3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh1U3.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh1U3.MaxVals = Nothing
        Me.txtbIFFrqCh1U3.MinVals = Nothing
        Me.txtbIFFrqCh1U3.Name = "txtbIFFrqCh1U3"
        Me.txtbIFFrqCh1U3.ParmID = Nothing
        Me.txtbIFFrqCh1U3.ParmName = Nothing
        Me.txtbIFFrqCh1U3.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh1U3.TabIndex = 97
        Me.txtbIFFrqCh1U3.Text = ""
        '
        'rdbIFtoIFCh1U3
        '
        Me.rdbIFtoIFCh1U3.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh1U3.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh1U3.Name = "rdbIFtoIFCh1U3"
        Me.rdbIFtoIFCh1U3.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh1U3.TabIndex = 46
        Me.rdbIFtoIFCh1U3.Text = "IF --> IF"
        '
        'rdbRFtoRFCh1U3
        '
        Me.rdbRFtoRFCh1U3.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh1U3.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh1U3.Name = "rdbRFtoRFCh1U3"
        Me.rdbRFtoRFCh1U3.Size = New System.Drawing.Size(80, 16)
        Me.rdbRFtoRFCh1U3.TabIndex = 45
        Me.rdbRFtoRFCh1U3.Text = "RF --> RF"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.GreenYellow
        Me.Label60.Location = New System.Drawing.Point(176, 96)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(28, 20)
        Me.Label60.TabIndex = 14
        Me.Label60.Text = "MHz"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label61.Location = New System.Drawing.Point(40, 72)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(48, 20)
        Me.Label61.TabIndex = 10
        Me.Label61.Text = "IF Frq :"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbRFCh1U3
        '
        Me.grpbRFCh1U3.Controls.Add(Me.cmbcRFCh1U3)
        Me.grpbRFCh1U3.Controls.Add(Me.Label62)
        Me.grpbRFCh1U3.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh1U3.Name = "grpbRFCh1U3"
        Me.grpbRFCh1U3.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh1U3.TabIndex = 91
        Me.grpbRFCh1U3.TabStop = False
        '
        'cmbcRFCh1U3
        '
        Me.cmbcRFCh1U3.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh1U3.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh1U3.Name = "cmbcRFCh1U3"
        Me.cmbcRFCh1U3.ParmID = Nothing
        Me.cmbcRFCh1U3.ParmName = Nothing
        Me.cmbcRFCh1U3.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh1U3.TabIndex = 88
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Violet
        Me.Label62.Location = New System.Drawing.Point(8, 20)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(48, 20)
        Me.Label62.TabIndex = 87
        Me.Label62.Text = "RF1 -->"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh1U3
        '
        Me.grpbIFCh1U3.Controls.Add(Me.cmbcIFCh1U3)
        Me.grpbIFCh1U3.Controls.Add(Me.Label63)
        Me.grpbIFCh1U3.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh1U3.Name = "grpbIFCh1U3"
        Me.grpbIFCh1U3.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh1U3.TabIndex = 92
        Me.grpbIFCh1U3.TabStop = False
        '
        'cmbcIFCh1U3
        '
        Me.cmbcIFCh1U3.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh1U3.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh1U3.Name = "cmbcIFCh1U3"
        Me.cmbcIFCh1U3.ParmID = Nothing
        Me.cmbcIFCh1U3.ParmName = Nothing
        Me.cmbcIFCh1U3.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh1U3.TabIndex = 88
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.MediumPurple
        Me.Label63.Location = New System.Drawing.Point(8, 20)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(48, 20)
        Me.Label63.TabIndex = 87
        Me.Label63.Text = "IF1 -->"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.GreenYellow
        Me.Label64.Location = New System.Drawing.Point(40, 96)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(48, 20)
        Me.Label64.TabIndex = 12
        Me.Label64.Text = "RF Frq :"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label65.Location = New System.Drawing.Point(176, 72)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(28, 20)
        Me.Label65.TabIndex = 13
        Me.Label65.Text = "MHz"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabU4
        '
        Me.TabU4.Controls.Add(Me.Label31)
        Me.TabU4.Controls.Add(Me.Label74)
        Me.TabU4.Controls.Add(Me.grpbCh2U4)
        Me.TabU4.Controls.Add(Me.grpbCh1U4)
        Me.TabU4.Controls.Add(Me.Label73)
        Me.TabU4.Controls.Add(Me.cmbcNumPathU4)
        Me.TabU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabU4.Location = New System.Drawing.Point(4, 22)
        Me.TabU4.Name = "TabU4"
        Me.TabU4.Size = New System.Drawing.Size(520, 170)
        Me.TabU4.TabIndex = 3
        Me.TabU4.Text = "     Unit 4     "
        Me.TabU4.Visible = False
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(100, 24)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 20)
        Me.Label31.TabIndex = 112
        Me.Label31.Text = "Channel 1"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label74
        '
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(356, 24)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(64, 20)
        Me.Label74.TabIndex = 113
        Me.Label74.Text = "Channel 2"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpbCh2U4
        '
        Me.grpbCh2U4.Controls.Add(Me.txtbRFFrqCh2U4)
        Me.grpbCh2U4.Controls.Add(Me.txtbIFFrqCh2U4)
        Me.grpbCh2U4.Controls.Add(Me.rdbRFtoRFCh2U4)
        Me.grpbCh2U4.Controls.Add(Me.rdbIFtoIFCh2U4)
        Me.grpbCh2U4.Controls.Add(Me.grpbRFCh2U4)
        Me.grpbCh2U4.Controls.Add(Me.grpbIFCh2U4)
        Me.grpbCh2U4.Controls.Add(Me.Label27)
        Me.grpbCh2U4.Controls.Add(Me.Label28)
        Me.grpbCh2U4.Controls.Add(Me.Label29)
        Me.grpbCh2U4.Controls.Add(Me.Label30)
        Me.grpbCh2U4.Location = New System.Drawing.Point(264, 32)
        Me.grpbCh2U4.Name = "grpbCh2U4"
        Me.grpbCh2U4.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh2U4.TabIndex = 117
        Me.grpbCh2U4.TabStop = False
        '
        'txtbRFFrqCh2U4
        '
        Me.txtbRFFrqCh2U4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh2U4.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh2U4.MaxVals = Nothing
        Me.txtbRFFrqCh2U4.MinVals = Nothing
        Me.txtbRFFrqCh2U4.Name = "txtbRFFrqCh2U4"
        Me.txtbRFFrqCh2U4.ParmID = Nothing
        Me.txtbRFFrqCh2U4.ParmName = Nothing
        Me.txtbRFFrqCh2U4.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh2U4.TabIndex = 98
        Me.txtbRFFrqCh2U4.Text = ""
        '
        'txtbIFFrqCh2U4
        '
        Me.txtbIFFrqCh2U4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh2U4.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh2U4.MaxVals = Nothing
        Me.txtbIFFrqCh2U4.MinVals = Nothing
        Me.txtbIFFrqCh2U4.Name = "txtbIFFrqCh2U4"
        Me.txtbIFFrqCh2U4.ParmID = Nothing
        Me.txtbIFFrqCh2U4.ParmName = Nothing
        Me.txtbIFFrqCh2U4.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh2U4.TabIndex = 97
        Me.txtbIFFrqCh2U4.Text = ""
        '
        'rdbRFtoRFCh2U4
        '
        Me.rdbRFtoRFCh2U4.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh2U4.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh2U4.Name = "rdbRFtoRFCh2U4"
        Me.rdbRFtoRFCh2U4.Size = New System.Drawing.Size(80, 16)
        Me.rdbRFtoRFCh2U4.TabIndex = 73
        Me.rdbRFtoRFCh2U4.Text = "RF --> RF"
        '
        'rdbIFtoIFCh2U4
        '
        Me.rdbIFtoIFCh2U4.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh2U4.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh2U4.Name = "rdbIFtoIFCh2U4"
        Me.rdbIFtoIFCh2U4.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh2U4.TabIndex = 74
        Me.rdbIFtoIFCh2U4.Text = "IF --> IF"
        '
        'grpbRFCh2U4
        '
        Me.grpbRFCh2U4.Controls.Add(Me.cmbcRFCh2U4)
        Me.grpbRFCh2U4.Controls.Add(Me.Label25)
        Me.grpbRFCh2U4.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh2U4.Name = "grpbRFCh2U4"
        Me.grpbRFCh2U4.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh2U4.TabIndex = 91
        Me.grpbRFCh2U4.TabStop = False
        '
        'cmbcRFCh2U4
        '
        Me.cmbcRFCh2U4.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh2U4.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh2U4.Name = "cmbcRFCh2U4"
        Me.cmbcRFCh2U4.ParmID = Nothing
        Me.cmbcRFCh2U4.ParmName = Nothing
        Me.cmbcRFCh2U4.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh2U4.TabIndex = 88
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Violet
        Me.Label25.Location = New System.Drawing.Point(8, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 20)
        Me.Label25.TabIndex = 87
        Me.Label25.Text = "RF2 -->"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh2U4
        '
        Me.grpbIFCh2U4.Controls.Add(Me.cmbcIFCh2U4)
        Me.grpbIFCh2U4.Controls.Add(Me.Label26)
        Me.grpbIFCh2U4.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh2U4.Name = "grpbIFCh2U4"
        Me.grpbIFCh2U4.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh2U4.TabIndex = 92
        Me.grpbIFCh2U4.TabStop = False
        '
        'cmbcIFCh2U4
        '
        Me.cmbcIFCh2U4.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh2U4.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh2U4.Name = "cmbcIFCh2U4"
        Me.cmbcIFCh2U4.ParmID = Nothing
        Me.cmbcIFCh2U4.ParmName = Nothing
        Me.cmbcIFCh2U4.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh2U4.TabIndex = 88
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.MediumPurple
        Me.Label26.Location = New System.Drawing.Point(8, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(48, 20)
        Me.Label26.TabIndex = 87
        Me.Label26.Text = "IF2 -->"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.GreenYellow
        Me.Label27.Location = New System.Drawing.Point(176, 96)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 20)
        Me.Label27.TabIndex = 23
        Me.Label27.Text = "MHz"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label28.Location = New System.Drawing.Point(176, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(28, 20)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "MHz"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.GreenYellow
        Me.Label29.Location = New System.Drawing.Point(40, 96)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(48, 20)
        Me.Label29.TabIndex = 21
        Me.Label29.Text = "RF Frq :"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label30.Location = New System.Drawing.Point(40, 72)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 20)
        Me.Label30.TabIndex = 19
        Me.Label30.Text = "IF Frq :"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbCh1U4
        '
        Me.grpbCh1U4.Controls.Add(Me.txtbRFFrqCh1U4)
        Me.grpbCh1U4.Controls.Add(Me.txtbIFFrqCh1U4)
        Me.grpbCh1U4.Controls.Add(Me.rdbRFtoRFCh1U4)
        Me.grpbCh1U4.Controls.Add(Me.rdbIFtoIFCh1U4)
        Me.grpbCh1U4.Controls.Add(Me.Label32)
        Me.grpbCh1U4.Controls.Add(Me.Label68)
        Me.grpbCh1U4.Controls.Add(Me.grpbRFCh1U4)
        Me.grpbCh1U4.Controls.Add(Me.grpbIFCh1U4)
        Me.grpbCh1U4.Controls.Add(Me.Label71)
        Me.grpbCh1U4.Controls.Add(Me.Label72)
        Me.grpbCh1U4.Location = New System.Drawing.Point(8, 32)
        Me.grpbCh1U4.Name = "grpbCh1U4"
        Me.grpbCh1U4.Size = New System.Drawing.Size(248, 128)
        Me.grpbCh1U4.TabIndex = 116
        Me.grpbCh1U4.TabStop = False
        '
        'txtbRFFrqCh1U4
        '
        Me.txtbRFFrqCh1U4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbRFFrqCh1U4.Location = New System.Drawing.Point(88, 96)
        Me.txtbRFFrqCh1U4.MaxVals = Nothing
        Me.txtbRFFrqCh1U4.MinVals = Nothing
        Me.txtbRFFrqCh1U4.Name = "txtbRFFrqCh1U4"
        Me.txtbRFFrqCh1U4.ParmID = Nothing
        Me.txtbRFFrqCh1U4.ParmName = Nothing
        Me.txtbRFFrqCh1U4.Size = New System.Drawing.Size(88, 20)
        Me.txtbRFFrqCh1U4.TabIndex = 98
        Me.txtbRFFrqCh1U4.Text = ""
        '
        'txtbIFFrqCh1U4
        '
        Me.txtbIFFrqCh1U4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatInput
        Me.txtbIFFrqCh1U4.Location = New System.Drawing.Point(88, 72)
        Me.txtbIFFrqCh1U4.MaxVals = Nothing
        Me.txtbIFFrqCh1U4.MinVals = Nothing
        Me.txtbIFFrqCh1U4.Name = "txtbIFFrqCh1U4"
        Me.txtbIFFrqCh1U4.ParmID = Nothing
        Me.txtbIFFrqCh1U4.ParmName = Nothing
        Me.txtbIFFrqCh1U4.Size = New System.Drawing.Size(88, 20)
        Me.txtbIFFrqCh1U4.TabIndex = 97
        Me.txtbIFFrqCh1U4.Text = ""
        '
        'rdbRFtoRFCh1U4
        '
        Me.rdbRFtoRFCh1U4.BackColor = System.Drawing.SystemColors.Control
        Me.rdbRFtoRFCh1U4.Location = New System.Drawing.Point(16, 16)
        Me.rdbRFtoRFCh1U4.Name = "rdbRFtoRFCh1U4"
        Me.rdbRFtoRFCh1U4.Size = New System.Drawing.Size(80, 16)
        Me.rdbRFtoRFCh1U4.TabIndex = 64
        Me.rdbRFtoRFCh1U4.Text = "RF --> RF"
        '
        'rdbIFtoIFCh1U4
        '
        Me.rdbIFtoIFCh1U4.BackColor = System.Drawing.SystemColors.Control
        Me.rdbIFtoIFCh1U4.Location = New System.Drawing.Point(136, 16)
        Me.rdbIFtoIFCh1U4.Name = "rdbIFtoIFCh1U4"
        Me.rdbIFtoIFCh1U4.Size = New System.Drawing.Size(64, 16)
        Me.rdbIFtoIFCh1U4.TabIndex = 65
        Me.rdbIFtoIFCh1U4.Text = "IF --> IF"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.GreenYellow
        Me.Label32.Location = New System.Drawing.Point(176, 96)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(28, 20)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = "MHz"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label68.Location = New System.Drawing.Point(40, 72)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(48, 20)
        Me.Label68.TabIndex = 10
        Me.Label68.Text = "IF Frq :"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbRFCh1U4
        '
        Me.grpbRFCh1U4.Controls.Add(Me.cmbcRFCh1U4)
        Me.grpbRFCh1U4.Controls.Add(Me.Label69)
        Me.grpbRFCh1U4.Location = New System.Drawing.Point(8, 16)
        Me.grpbRFCh1U4.Name = "grpbRFCh1U4"
        Me.grpbRFCh1U4.Size = New System.Drawing.Size(112, 48)
        Me.grpbRFCh1U4.TabIndex = 91
        Me.grpbRFCh1U4.TabStop = False
        '
        'cmbcRFCh1U4
        '
        Me.cmbcRFCh1U4.Items.AddRange(New Object() {"RF1", "RF2"})
        Me.cmbcRFCh1U4.Location = New System.Drawing.Point(56, 20)
        Me.cmbcRFCh1U4.Name = "cmbcRFCh1U4"
        Me.cmbcRFCh1U4.ParmID = Nothing
        Me.cmbcRFCh1U4.ParmName = Nothing
        Me.cmbcRFCh1U4.Size = New System.Drawing.Size(48, 21)
        Me.cmbcRFCh1U4.TabIndex = 88
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Violet
        Me.Label69.Location = New System.Drawing.Point(8, 20)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(48, 20)
        Me.Label69.TabIndex = 87
        Me.Label69.Text = "RF1 -->"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbIFCh1U4
        '
        Me.grpbIFCh1U4.Controls.Add(Me.cmbcIFCh1U4)
        Me.grpbIFCh1U4.Controls.Add(Me.Label70)
        Me.grpbIFCh1U4.Location = New System.Drawing.Point(128, 16)
        Me.grpbIFCh1U4.Name = "grpbIFCh1U4"
        Me.grpbIFCh1U4.Size = New System.Drawing.Size(112, 48)
        Me.grpbIFCh1U4.TabIndex = 92
        Me.grpbIFCh1U4.TabStop = False
        '
        'cmbcIFCh1U4
        '
        Me.cmbcIFCh1U4.Items.AddRange(New Object() {"IF1", "IF2"})
        Me.cmbcIFCh1U4.Location = New System.Drawing.Point(56, 20)
        Me.cmbcIFCh1U4.Name = "cmbcIFCh1U4"
        Me.cmbcIFCh1U4.ParmID = Nothing
        Me.cmbcIFCh1U4.ParmName = Nothing
        Me.cmbcIFCh1U4.Size = New System.Drawing.Size(48, 21)
        Me.cmbcIFCh1U4.TabIndex = 88
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.MediumPurple
        Me.Label70.Location = New System.Drawing.Point(8, 20)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(48, 20)
        Me.Label70.TabIndex = 87
        Me.Label70.Text = "IF1 -->"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.GreenYellow
        Me.Label71.Location = New System.Drawing.Point(40, 96)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(48, 20)
        Me.Label71.TabIndex = 12
        Me.Label71.Text = "RF Frq :"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label72.Location = New System.Drawing.Point(176, 72)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(28, 20)
        Me.Label72.TabIndex = 13
        Me.Label72.Text = "MHz"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label73.Location = New System.Drawing.Point(168, 8)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(96, 20)
        Me.Label73.TabIndex = 115
        Me.Label73.Text = "Number of Paths:"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbcNumPathU4
        '
        Me.cmbcNumPathU4.Items.AddRange(New Object() {"12", "24"})
        Me.cmbcNumPathU4.Location = New System.Drawing.Point(264, 8)
        Me.cmbcNumPathU4.Name = "cmbcNumPathU4"
        Me.cmbcNumPathU4.ParmID = Nothing
        Me.cmbcNumPathU4.ParmName = Nothing
        Me.cmbcNumPathU4.Size = New System.Drawing.Size(40, 21)
        Me.cmbcNumPathU4.TabIndex = 114
        '
        'TabcUnits
        '
        Me.TabcUnits.Controls.Add(Me.TabU1)
        Me.TabcUnits.Controls.Add(Me.TabU2)
        Me.TabcUnits.Controls.Add(Me.TabU3)
        Me.TabcUnits.Controls.Add(Me.TabU4)
        Me.TabcUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabcUnits.ItemSize = New System.Drawing.Size(86, 18)
        Me.TabcUnits.Location = New System.Drawing.Point(4, 4)
        Me.TabcUnits.Name = "TabcUnits"
        Me.TabcUnits.SelectedIndex = 0
        Me.TabcUnits.Size = New System.Drawing.Size(528, 196)
        Me.TabcUnits.TabIndex = 112
        '
        'frmIF_RFSetup
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(536, 242)
        Me.Controls.Add(Me.lblDisableUnit4)
        Me.Controls.Add(Me.lblDisableUnit3)
        Me.Controls.Add(Me.lblDisableUnit2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabcUnits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIF_RFSetup"
        Me.Text = "IF / RF Setup "
        Me.TabU1.ResumeLayout(False)
        Me.grpbCh2U1.ResumeLayout(False)
        Me.grpbRFCh2U1.ResumeLayout(False)
        Me.grpbIFCh2U1.ResumeLayout(False)
        Me.grpbCh1U1.ResumeLayout(False)
        Me.grpbRFCh1U1.ResumeLayout(False)
        Me.grpbIFCh1U1.ResumeLayout(False)
        Me.TabU2.ResumeLayout(False)
        Me.grpbCh1U2.ResumeLayout(False)
        Me.grpbRFCh1U2.ResumeLayout(False)
        Me.grpbIFCh1U2.ResumeLayout(False)
        Me.grpbCh2U2.ResumeLayout(False)
        Me.grpbRFCh2U2.ResumeLayout(False)
        Me.grpbIFCh2U2.ResumeLayout(False)
        Me.TabU3.ResumeLayout(False)
        Me.grpbCh2U3.ResumeLayout(False)
        Me.grpbRFCh2U3.ResumeLayout(False)
        Me.grpbIFCh2U3.ResumeLayout(False)
        Me.grpbCh1U3.ResumeLayout(False)
        Me.grpbRFCh1U3.ResumeLayout(False)
        Me.grpbIFCh1U3.ResumeLayout(False)
        Me.TabU4.ResumeLayout(False)
        Me.grpbCh2U4.ResumeLayout(False)
        Me.grpbRFCh2U4.ResumeLayout(False)
        Me.grpbIFCh2U4.ResumeLayout(False)
        Me.grpbCh1U4.ResumeLayout(False)
        Me.grpbRFCh1U4.ResumeLayout(False)
        Me.grpbIFCh1U4.ResumeLayout(False)
        Me.TabcUnits.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
