Option Strict Off
Option Explicit On

Imports Miroria.TASCommunications

Imports System.Drawing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports SR5500CustomControlLib
Imports TestKitCustomControlLib
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewSystemMode))
        Me.picbRltSysMod = New System.Windows.Forms.PictureBox
        Me.txtbChPra1_3 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra1_4 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra2_1 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra2_2 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra2_3 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra2_4 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra3_1 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra3_2 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra3_3 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra3_4 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra1_2 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbChPra1_1 = New TestKitCustomControlLib.TestKitTextBox
        Me.rbnChPra3 = New System.Windows.Forms.RadioButton
        Me.lblChPra3_1 = New System.Windows.Forms.Label
        Me.lblChPra3_2 = New System.Windows.Forms.Label
        Me.lblChPra3_3 = New System.Windows.Forms.Label
        Me.lblChPra3_4 = New System.Windows.Forms.Label
        Me.rbnChPra2 = New System.Windows.Forms.RadioButton
        Me.lblChPra2_1 = New System.Windows.Forms.Label
        Me.lblChPra2_2 = New System.Windows.Forms.Label
        Me.lblChPra2_3 = New System.Windows.Forms.Label
        Me.lblChPra2_4 = New System.Windows.Forms.Label
        Me.rbnChPra1 = New System.Windows.Forms.RadioButton
        Me.lblChPra1_4 = New System.Windows.Forms.Label
        Me.lblChPra1_3 = New System.Windows.Forms.Label
        Me.lblChPra1_2 = New System.Windows.Forms.Label
        Me.lblChPra1_1 = New System.Windows.Forms.Label
        Me.rfra5500ChPra3 = New SR5500CustomControlLib.RoundFrame
        Me.rfra5500ChPra2 = New SR5500CustomControlLib.RoundFrame
        Me.rfra5500ChPra1 = New SR5500CustomControlLib.RoundFrame
        Me.rfra5500RltSysPic = New SR5500CustomControlLib.RoundFrame
        Me.rfra5500ChPram = New SR5500CustomControlLib.RoundFrame
        Me.rfra5500SysMod = New SR5500CustomControlLib.RoundFrame
        Me.picbSingleCh = New System.Windows.Forms.PictureBox
        Me.picbDualCh = New System.Windows.Forms.PictureBox
        Me.picbRxDiversity = New System.Windows.Forms.PictureBox
        Me.picbTxDiversity = New System.Windows.Forms.PictureBox
        Me.lblUnit1_1 = New System.Windows.Forms.Label
        Me.lblUnit3_2 = New System.Windows.Forms.Label
        Me.lblUnit2_3 = New System.Windows.Forms.Label
        Me.lblUnit2_1 = New System.Windows.Forms.Label
        Me.lblUnit1_4 = New System.Windows.Forms.Label
        Me.lblUnit1_3 = New System.Windows.Forms.Label
        Me.lblUnit1_2 = New System.Windows.Forms.Label
        Me.lblUnit3_4 = New System.Windows.Forms.Label
        Me.lblUnit3_3 = New System.Windows.Forms.Label
        Me.lblUnit2_4 = New System.Windows.Forms.Label
        Me.lblUnit2_2 = New System.Windows.Forms.Label
        Me.lblUnit3_1 = New System.Windows.Forms.Label
        Me.rfra5500RltSysChCorrLbl = New SR5500CustomControlLib.RoundFrame
        Me.lblRltSysChCorrType = New System.Windows.Forms.Label
        Me.cmbSR5500RltSysChCorrMode = New TestKitCustomControlLib.TestKitComboBox
        Me.lblRltSysChCorCof = New System.Windows.Forms.Label
        Me.txtb5500RltSysChCorCoe = New TestKitCustomControlLib.TestKitTextBox
        Me.rfra5500RltSysChCorr = New SR5500CustomControlLib.RoundFrame
        Me.rfra5500RltSysAWGNCorrLbl = New SR5500CustomControlLib.RoundFrame
        Me.cmbSR5500AWGNCorCof = New TestKitCustomControlLib.TestKitComboBox
        Me.lblAWGNCorcof = New System.Windows.Forms.Label
        Me.rfra5500RltSysAWGNCorr = New SR5500CustomControlLib.RoundFrame
        Me.lblNo1 = New System.Windows.Forms.Label
        Me.lblNo1Val = New System.Windows.Forms.Label
        Me.lblNo2Val = New System.Windows.Forms.Label
        Me.lblNo2 = New System.Windows.Forms.Label
        Me.lblNoVal = New System.Windows.Forms.Label
        Me.lblNo = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'picbRltSysMod
        '
        Me.picbRltSysMod.BackColor = System.Drawing.SystemColors.Window
        Me.picbRltSysMod.Image = CType(resources.GetObject("picbRltSysMod.Image"), System.Drawing.Image)
        Me.picbRltSysMod.Location = New System.Drawing.Point(208, 56)
        Me.picbRltSysMod.Name = "picbRltSysMod"
        Me.picbRltSysMod.Size = New System.Drawing.Size(640, 280)
        Me.picbRltSysMod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picbRltSysMod.TabIndex = 198
        Me.picbRltSysMod.TabStop = False
        '
        'txtbChPra1_3
        '
        Me.txtbChPra1_3.AllowNullString = False
        Me.txtbChPra1_3.Cursor = System.Windows.Forms.Cursors.Cross
        Me.txtbChPra1_3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra1_3.Location = New System.Drawing.Point(96, 112)
        Me.txtbChPra1_3.MaxLength = 10
        Me.txtbChPra1_3.MaxVals = Nothing
        Me.txtbChPra1_3.MinVals = Nothing
        Me.txtbChPra1_3.Name = "txtbChPra1_3"
        Me.txtbChPra1_3.ParmID = Nothing
        Me.txtbChPra1_3.ParmName = Nothing
        Me.txtbChPra1_3.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra1_3.TabIndex = 3
        Me.txtbChPra1_3.Text = "0"
        Me.txtbChPra1_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra1_4
        '
        Me.txtbChPra1_4.AllowNullString = False
        Me.txtbChPra1_4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra1_4.Location = New System.Drawing.Point(96, 136)
        Me.txtbChPra1_4.MaxLength = 10
        Me.txtbChPra1_4.MaxVals = Nothing
        Me.txtbChPra1_4.MinVals = Nothing
        Me.txtbChPra1_4.Name = "txtbChPra1_4"
        Me.txtbChPra1_4.ParmID = Nothing
        Me.txtbChPra1_4.ParmName = Nothing
        Me.txtbChPra1_4.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra1_4.TabIndex = 4
        Me.txtbChPra1_4.Text = "0"
        Me.txtbChPra1_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra2_1
        '
        Me.txtbChPra2_1.AllowNullString = False
        Me.txtbChPra2_1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra2_1.Location = New System.Drawing.Point(96, 176)
        Me.txtbChPra2_1.MaxLength = 10
        Me.txtbChPra2_1.MaxVals = Nothing
        Me.txtbChPra2_1.MinVals = Nothing
        Me.txtbChPra2_1.Name = "txtbChPra2_1"
        Me.txtbChPra2_1.ParmID = Nothing
        Me.txtbChPra2_1.ParmName = Nothing
        Me.txtbChPra2_1.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra2_1.TabIndex = 6
        Me.txtbChPra2_1.Text = "0"
        Me.txtbChPra2_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra2_2
        '
        Me.txtbChPra2_2.AllowNullString = False
        Me.txtbChPra2_2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra2_2.Location = New System.Drawing.Point(96, 200)
        Me.txtbChPra2_2.MaxLength = 10
        Me.txtbChPra2_2.MaxVals = Nothing
        Me.txtbChPra2_2.MinVals = Nothing
        Me.txtbChPra2_2.Name = "txtbChPra2_2"
        Me.txtbChPra2_2.ParmID = Nothing
        Me.txtbChPra2_2.ParmName = Nothing
        Me.txtbChPra2_2.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra2_2.TabIndex = 7
        Me.txtbChPra2_2.Text = "0"
        Me.txtbChPra2_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra2_3
        '
        Me.txtbChPra2_3.AllowNullString = False
        Me.txtbChPra2_3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra2_3.Location = New System.Drawing.Point(96, 224)
        Me.txtbChPra2_3.MaxLength = 10
        Me.txtbChPra2_3.MaxVals = Nothing
        Me.txtbChPra2_3.MinVals = Nothing
        Me.txtbChPra2_3.Name = "txtbChPra2_3"
        Me.txtbChPra2_3.ParmID = Nothing
        Me.txtbChPra2_3.ParmName = Nothing
        Me.txtbChPra2_3.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra2_3.TabIndex = 8
        Me.txtbChPra2_3.Text = "0"
        Me.txtbChPra2_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra2_4
        '
        Me.txtbChPra2_4.AllowNullString = False
        Me.txtbChPra2_4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra2_4.Location = New System.Drawing.Point(96, 248)
        Me.txtbChPra2_4.MaxLength = 10
        Me.txtbChPra2_4.MaxVals = Nothing
        Me.txtbChPra2_4.MinVals = Nothing
        Me.txtbChPra2_4.Name = "txtbChPra2_4"
        Me.txtbChPra2_4.ParmID = Nothing
        Me.txtbChPra2_4.ParmName = Nothing
        Me.txtbChPra2_4.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra2_4.TabIndex = 9
        Me.txtbChPra2_4.Text = "0"
        Me.txtbChPra2_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra3_1
        '
        Me.txtbChPra3_1.AllowNullString = False
        Me.txtbChPra3_1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra3_1.Location = New System.Drawing.Point(96, 288)
        Me.txtbChPra3_1.MaxLength = 10
        Me.txtbChPra3_1.MaxVals = Nothing
        Me.txtbChPra3_1.MinVals = Nothing
        Me.txtbChPra3_1.Name = "txtbChPra3_1"
        Me.txtbChPra3_1.ParmID = Nothing
        Me.txtbChPra3_1.ParmName = Nothing
        Me.txtbChPra3_1.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra3_1.TabIndex = 11
        Me.txtbChPra3_1.Text = "0"
        Me.txtbChPra3_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra3_2
        '
        Me.txtbChPra3_2.AllowNullString = False
        Me.txtbChPra3_2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra3_2.Location = New System.Drawing.Point(96, 312)
        Me.txtbChPra3_2.MaxLength = 10
        Me.txtbChPra3_2.MaxVals = Nothing
        Me.txtbChPra3_2.MinVals = Nothing
        Me.txtbChPra3_2.Name = "txtbChPra3_2"
        Me.txtbChPra3_2.ParmID = Nothing
        Me.txtbChPra3_2.ParmName = Nothing
        Me.txtbChPra3_2.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra3_2.TabIndex = 12
        Me.txtbChPra3_2.Text = "0"
        Me.txtbChPra3_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra3_3
        '
        Me.txtbChPra3_3.AllowNullString = False
        Me.txtbChPra3_3.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra3_3.Location = New System.Drawing.Point(96, 336)
        Me.txtbChPra3_3.MaxLength = 10
        Me.txtbChPra3_3.MaxVals = Nothing
        Me.txtbChPra3_3.MinVals = Nothing
        Me.txtbChPra3_3.Name = "txtbChPra3_3"
        Me.txtbChPra3_3.ParmID = Nothing
        Me.txtbChPra3_3.ParmName = Nothing
        Me.txtbChPra3_3.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra3_3.TabIndex = 13
        Me.txtbChPra3_3.Text = "0"
        Me.txtbChPra3_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra3_4
        '
        Me.txtbChPra3_4.AllowNullString = False
        Me.txtbChPra3_4.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra3_4.Location = New System.Drawing.Point(96, 360)
        Me.txtbChPra3_4.MaxLength = 10
        Me.txtbChPra3_4.MaxVals = Nothing
        Me.txtbChPra3_4.MinVals = Nothing
        Me.txtbChPra3_4.Name = "txtbChPra3_4"
        Me.txtbChPra3_4.ParmID = Nothing
        Me.txtbChPra3_4.ParmName = Nothing
        Me.txtbChPra3_4.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra3_4.TabIndex = 14
        Me.txtbChPra3_4.Text = "0"
        Me.txtbChPra3_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra1_2
        '
        Me.txtbChPra1_2.AllowNullString = False
        Me.txtbChPra1_2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra1_2.Location = New System.Drawing.Point(96, 88)
        Me.txtbChPra1_2.MaxLength = 10
        Me.txtbChPra1_2.MaxVals = Nothing
        Me.txtbChPra1_2.MinVals = Nothing
        Me.txtbChPra1_2.Name = "txtbChPra1_2"
        Me.txtbChPra1_2.ParmID = Nothing
        Me.txtbChPra1_2.ParmName = Nothing
        Me.txtbChPra1_2.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra1_2.TabIndex = 2
        Me.txtbChPra1_2.Text = "0"
        Me.txtbChPra1_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbChPra1_1
        '
        Me.txtbChPra1_1.AllowNullString = False
        Me.txtbChPra1_1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtbChPra1_1.Location = New System.Drawing.Point(96, 64)
        Me.txtbChPra1_1.MaxLength = 10
        Me.txtbChPra1_1.MaxVals = Nothing
        Me.txtbChPra1_1.MinVals = Nothing
        Me.txtbChPra1_1.Name = "txtbChPra1_1"
        Me.txtbChPra1_1.ParmID = Nothing
        Me.txtbChPra1_1.ParmName = Nothing
        Me.txtbChPra1_1.Size = New System.Drawing.Size(48, 20)
        Me.txtbChPra1_1.TabIndex = 1
        Me.txtbChPra1_1.Text = "0"
        Me.txtbChPra1_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbnChPra3
        '
        Me.rbnChPra3.BackColor = System.Drawing.SystemColors.Control
        Me.rbnChPra3.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbnChPra3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbnChPra3.ForeColor = System.Drawing.Color.Blue
        Me.rbnChPra3.Location = New System.Drawing.Point(32, 288)
        Me.rbnChPra3.Name = "rbnChPra3"
        Me.rbnChPra3.Size = New System.Drawing.Size(144, 88)
        Me.rbnChPra3.TabIndex = 10
        '
        'lblChPra3_1
        '
        Me.lblChPra3_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra3_1.Location = New System.Drawing.Point(48, 288)
        Me.lblChPra3_1.Name = "lblChPra3_1"
        Me.lblChPra3_1.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra3_1.TabIndex = 181
        Me.lblChPra3_1.Text = "C1/N1="
        Me.lblChPra3_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra3_2
        '
        Me.lblChPra3_2.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra3_2.Location = New System.Drawing.Point(48, 312)
        Me.lblChPra3_2.Name = "lblChPra3_2"
        Me.lblChPra3_2.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra3_2.TabIndex = 180
        Me.lblChPra3_2.Text = "N1="
        Me.lblChPra3_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra3_3
        '
        Me.lblChPra3_3.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra3_3.Location = New System.Drawing.Point(48, 336)
        Me.lblChPra3_3.Name = "lblChPra3_3"
        Me.lblChPra3_3.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra3_3.TabIndex = 179
        Me.lblChPra3_3.Text = "C2/N2="
        Me.lblChPra3_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra3_4
        '
        Me.lblChPra3_4.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra3_4.Location = New System.Drawing.Point(48, 360)
        Me.lblChPra3_4.Name = "lblChPra3_4"
        Me.lblChPra3_4.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra3_4.TabIndex = 178
        Me.lblChPra3_4.Text = "N2="
        Me.lblChPra3_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbnChPra2
        '
        Me.rbnChPra2.BackColor = System.Drawing.SystemColors.Control
        Me.rbnChPra2.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbnChPra2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbnChPra2.ForeColor = System.Drawing.Color.Blue
        Me.rbnChPra2.Location = New System.Drawing.Point(32, 176)
        Me.rbnChPra2.Name = "rbnChPra2"
        Me.rbnChPra2.Size = New System.Drawing.Size(144, 88)
        Me.rbnChPra2.TabIndex = 5
        '
        'lblChPra2_1
        '
        Me.lblChPra2_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra2_1.Location = New System.Drawing.Point(48, 176)
        Me.lblChPra2_1.Name = "lblChPra2_1"
        Me.lblChPra2_1.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra2_1.TabIndex = 175
        Me.lblChPra2_1.Text = "N1="
        Me.lblChPra2_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra2_2
        '
        Me.lblChPra2_2.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra2_2.Location = New System.Drawing.Point(48, 200)
        Me.lblChPra2_2.Name = "lblChPra2_2"
        Me.lblChPra2_2.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra2_2.TabIndex = 172
        Me.lblChPra2_2.Text = "C1/N1="
        Me.lblChPra2_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra2_3
        '
        Me.lblChPra2_3.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra2_3.Location = New System.Drawing.Point(48, 224)
        Me.lblChPra2_3.Name = "lblChPra2_3"
        Me.lblChPra2_3.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra2_3.TabIndex = 171
        Me.lblChPra2_3.Text = "N2="
        Me.lblChPra2_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra2_4
        '
        Me.lblChPra2_4.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra2_4.Location = New System.Drawing.Point(48, 248)
        Me.lblChPra2_4.Name = "lblChPra2_4"
        Me.lblChPra2_4.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra2_4.TabIndex = 170
        Me.lblChPra2_4.Text = "C2/N2="
        Me.lblChPra2_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbnChPra1
        '
        Me.rbnChPra1.BackColor = System.Drawing.SystemColors.Control
        Me.rbnChPra1.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbnChPra1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbnChPra1.ForeColor = System.Drawing.Color.Blue
        Me.rbnChPra1.Location = New System.Drawing.Point(32, 64)
        Me.rbnChPra1.Name = "rbnChPra1"
        Me.rbnChPra1.Size = New System.Drawing.Size(144, 88)
        Me.rbnChPra1.TabIndex = 0
        '
        'lblChPra1_4
        '
        Me.lblChPra1_4.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra1_4.Location = New System.Drawing.Point(48, 136)
        Me.lblChPra1_4.Name = "lblChPra1_4"
        Me.lblChPra1_4.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra1_4.TabIndex = 167
        Me.lblChPra1_4.Text = "C2/N2="
        Me.lblChPra1_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra1_3
        '
        Me.lblChPra1_3.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra1_3.Location = New System.Drawing.Point(48, 112)
        Me.lblChPra1_3.Name = "lblChPra1_3"
        Me.lblChPra1_3.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra1_3.TabIndex = 164
        Me.lblChPra1_3.Text = "C2="
        Me.lblChPra1_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra1_2
        '
        Me.lblChPra1_2.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra1_2.Location = New System.Drawing.Point(48, 88)
        Me.lblChPra1_2.Name = "lblChPra1_2"
        Me.lblChPra1_2.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra1_2.TabIndex = 163
        Me.lblChPra1_2.Text = "C1/N1="
        Me.lblChPra1_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChPra1_1
        '
        Me.lblChPra1_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblChPra1_1.Location = New System.Drawing.Point(48, 64)
        Me.lblChPra1_1.Name = "lblChPra1_1"
        Me.lblChPra1_1.Size = New System.Drawing.Size(48, 20)
        Me.lblChPra1_1.TabIndex = 161
        Me.lblChPra1_1.Text = "C1="
        Me.lblChPra1_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rfra5500ChPra3
        '
        Me.rfra5500ChPra3.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500ChPra3.BodyColor = System.Drawing.SystemColors.Control
        Me.rfra5500ChPra3.CornerRadius = 16
        Me.rfra5500ChPra3.Location = New System.Drawing.Point(24, 280)
        Me.rfra5500ChPra3.Name = "rfra5500ChPra3"
        Me.rfra5500ChPra3.ShowBorder = False
        Me.rfra5500ChPra3.ShowHeading = False
        Me.rfra5500ChPra3.Size = New System.Drawing.Size(160, 104)
        Me.rfra5500ChPra3.TabIndex = 183
        Me.rfra5500ChPra3.TabStop = False
        '
        'rfra5500ChPra2
        '
        Me.rfra5500ChPra2.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500ChPra2.BodyColor = System.Drawing.SystemColors.Control
        Me.rfra5500ChPra2.CornerRadius = 16
        Me.rfra5500ChPra2.Location = New System.Drawing.Point(24, 168)
        Me.rfra5500ChPra2.Name = "rfra5500ChPra2"
        Me.rfra5500ChPra2.ShowBorder = False
        Me.rfra5500ChPra2.ShowHeading = False
        Me.rfra5500ChPra2.Size = New System.Drawing.Size(160, 104)
        Me.rfra5500ChPra2.TabIndex = 179
        Me.rfra5500ChPra2.TabStop = False
        '
        'rfra5500ChPra1
        '
        Me.rfra5500ChPra1.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500ChPra1.BodyColor = System.Drawing.SystemColors.Control
        Me.rfra5500ChPra1.CornerRadius = 16
        Me.rfra5500ChPra1.Location = New System.Drawing.Point(24, 56)
        Me.rfra5500ChPra1.Name = "rfra5500ChPra1"
        Me.rfra5500ChPra1.ShowBorder = False
        Me.rfra5500ChPra1.ShowHeading = False
        Me.rfra5500ChPra1.Size = New System.Drawing.Size(160, 104)
        Me.rfra5500ChPra1.TabIndex = 167
        Me.rfra5500ChPra1.TabStop = False
        '
        'rfra5500RltSysPic
        '
        Me.rfra5500RltSysPic.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500RltSysPic.CornerRadius = 16
        Me.rfra5500RltSysPic.Location = New System.Drawing.Point(200, 40)
        Me.rfra5500RltSysPic.Name = "rfra5500RltSysPic"
        Me.rfra5500RltSysPic.ShowHeading = False
        Me.rfra5500RltSysPic.Size = New System.Drawing.Size(656, 352)
        Me.rfra5500RltSysPic.TabIndex = 160
        Me.rfra5500RltSysPic.TabStop = False
        Me.rfra5500RltSysPic.Text = "... Channel"
        '
        'rfra5500ChPram
        '
        Me.rfra5500ChPram.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500ChPram.CornerRadius = 16
        Me.rfra5500ChPram.Cursor = System.Windows.Forms.Cursors.Default
        Me.rfra5500ChPram.Location = New System.Drawing.Point(16, 40)
        Me.rfra5500ChPram.Name = "rfra5500ChPram"
        Me.rfra5500ChPram.ShowHeading = False
        Me.rfra5500ChPram.Size = New System.Drawing.Size(176, 352)
        Me.rfra5500ChPram.TabIndex = 154
        Me.rfra5500ChPram.TabStop = False
        Me.rfra5500ChPram.Text = "Channel Parameters"
        '
        'rfra5500SysMod
        '
        Me.rfra5500SysMod.BackColor = System.Drawing.SystemColors.Control
        Me.rfra5500SysMod.CornerRadius = 16
        Me.rfra5500SysMod.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfra5500SysMod.HeadingColor = System.Drawing.Color.LightGray
        Me.rfra5500SysMod.HeadingHeight = 28
        Me.rfra5500SysMod.Location = New System.Drawing.Point(8, 4)
        Me.rfra5500SysMod.Name = "rfra5500SysMod"
        Me.rfra5500SysMod.Size = New System.Drawing.Size(860, 396)
        Me.rfra5500SysMod.TabIndex = 150
        Me.rfra5500SysMod.TabStop = False
        Me.rfra5500SysMod.Text = "Instrument Setup (Unit 1)"
        '
        'picbSingleCh
        '
        Me.picbSingleCh.Enabled = False
        Me.picbSingleCh.Image = CType(resources.GetObject("picbSingleCh.Image"), System.Drawing.Image)
        Me.picbSingleCh.Location = New System.Drawing.Point(216, 80)
        Me.picbSingleCh.Name = "picbSingleCh"
        Me.picbSingleCh.Size = New System.Drawing.Size(176, 152)
        Me.picbSingleCh.TabIndex = 199
        Me.picbSingleCh.TabStop = False
        Me.picbSingleCh.Visible = False
        '
        'picbDualCh
        '
        Me.picbDualCh.Enabled = False
        Me.picbDualCh.Image = CType(resources.GetObject("picbDualCh.Image"), System.Drawing.Image)
        Me.picbDualCh.Location = New System.Drawing.Point(248, 96)
        Me.picbDualCh.Name = "picbDualCh"
        Me.picbDualCh.Size = New System.Drawing.Size(168, 152)
        Me.picbDualCh.TabIndex = 200
        Me.picbDualCh.TabStop = False
        Me.picbDualCh.Visible = False
        '
        'picbRxDiversity
        '
        Me.picbRxDiversity.Enabled = False
        Me.picbRxDiversity.Image = CType(resources.GetObject("picbRxDiversity.Image"), System.Drawing.Image)
        Me.picbRxDiversity.Location = New System.Drawing.Point(272, 120)
        Me.picbRxDiversity.Name = "picbRxDiversity"
        Me.picbRxDiversity.Size = New System.Drawing.Size(168, 152)
        Me.picbRxDiversity.TabIndex = 201
        Me.picbRxDiversity.TabStop = False
        Me.picbRxDiversity.Visible = False
        '
        'picbTxDiversity
        '
        Me.picbTxDiversity.Enabled = False
        Me.picbTxDiversity.Image = CType(resources.GetObject("picbTxDiversity.Image"), System.Drawing.Image)
        Me.picbTxDiversity.Location = New System.Drawing.Point(296, 144)
        Me.picbTxDiversity.Name = "picbTxDiversity"
        Me.picbTxDiversity.Size = New System.Drawing.Size(168, 152)
        Me.picbTxDiversity.TabIndex = 202
        Me.picbTxDiversity.TabStop = False
        Me.picbTxDiversity.Visible = False
        '
        'lblUnit1_1
        '
        Me.lblUnit1_1.Location = New System.Drawing.Point(144, 64)
        Me.lblUnit1_1.Name = "lblUnit1_1"
        Me.lblUnit1_1.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit1_1.TabIndex = 203
        Me.lblUnit1_1.Text = "dBm"
        '
        'lblUnit3_2
        '
        Me.lblUnit3_2.Location = New System.Drawing.Point(144, 312)
        Me.lblUnit3_2.Name = "lblUnit3_2"
        Me.lblUnit3_2.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit3_2.TabIndex = 204
        Me.lblUnit3_2.Text = "dBm"
        '
        'lblUnit2_3
        '
        Me.lblUnit2_3.Location = New System.Drawing.Point(144, 224)
        Me.lblUnit2_3.Name = "lblUnit2_3"
        Me.lblUnit2_3.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit2_3.TabIndex = 205
        Me.lblUnit2_3.Text = "dBm"
        '
        'lblUnit2_1
        '
        Me.lblUnit2_1.Location = New System.Drawing.Point(144, 176)
        Me.lblUnit2_1.Name = "lblUnit2_1"
        Me.lblUnit2_1.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit2_1.TabIndex = 206
        Me.lblUnit2_1.Text = "dBm"
        '
        'lblUnit1_4
        '
        Me.lblUnit1_4.Location = New System.Drawing.Point(144, 136)
        Me.lblUnit1_4.Name = "lblUnit1_4"
        Me.lblUnit1_4.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit1_4.TabIndex = 207
        Me.lblUnit1_4.Text = "dBm"
        '
        'lblUnit1_3
        '
        Me.lblUnit1_3.Location = New System.Drawing.Point(144, 112)
        Me.lblUnit1_3.Name = "lblUnit1_3"
        Me.lblUnit1_3.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit1_3.TabIndex = 208
        Me.lblUnit1_3.Text = "dBm"
        '
        'lblUnit1_2
        '
        Me.lblUnit1_2.Location = New System.Drawing.Point(144, 88)
        Me.lblUnit1_2.Name = "lblUnit1_2"
        Me.lblUnit1_2.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit1_2.TabIndex = 209
        Me.lblUnit1_2.Text = "dBm"
        '
        'lblUnit3_4
        '
        Me.lblUnit3_4.Location = New System.Drawing.Point(144, 360)
        Me.lblUnit3_4.Name = "lblUnit3_4"
        Me.lblUnit3_4.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit3_4.TabIndex = 210
        Me.lblUnit3_4.Text = "dBm"
        '
        'lblUnit3_3
        '
        Me.lblUnit3_3.Location = New System.Drawing.Point(144, 336)
        Me.lblUnit3_3.Name = "lblUnit3_3"
        Me.lblUnit3_3.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit3_3.TabIndex = 211
        Me.lblUnit3_3.Text = "dB"
        '
        'lblUnit2_4
        '
        Me.lblUnit2_4.Location = New System.Drawing.Point(144, 248)
        Me.lblUnit2_4.Name = "lblUnit2_4"
        Me.lblUnit2_4.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit2_4.TabIndex = 212
        Me.lblUnit2_4.Text = "dB"
        '
        'lblUnit2_2
        '
        Me.lblUnit2_2.Location = New System.Drawing.Point(144, 200)
        Me.lblUnit2_2.Name = "lblUnit2_2"
        Me.lblUnit2_2.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit2_2.TabIndex = 213
        Me.lblUnit2_2.Text = "dB"
        '
        'lblUnit3_1
        '
        Me.lblUnit3_1.Location = New System.Drawing.Point(144, 288)
        Me.lblUnit3_1.Name = "lblUnit3_1"
        Me.lblUnit3_1.Size = New System.Drawing.Size(32, 20)
        Me.lblUnit3_1.TabIndex = 214
        Me.lblUnit3_1.Text = "dB"
        '
        'rfra5500RltSysChCorrLbl
        '
        Me.rfra5500RltSysChCorrLbl.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500RltSysChCorrLbl.CornerRadius = 16
        Me.rfra5500RltSysChCorrLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfra5500RltSysChCorrLbl.Location = New System.Drawing.Point(208, 330)
        Me.rfra5500RltSysChCorrLbl.Name = "rfra5500RltSysChCorrLbl"
        Me.rfra5500RltSysChCorrLbl.ShowBorder = False
        Me.rfra5500RltSysChCorrLbl.ShowHeading = False
        Me.rfra5500RltSysChCorrLbl.Size = New System.Drawing.Size(416, 54)
        Me.rfra5500RltSysChCorrLbl.TabIndex = 220
        Me.rfra5500RltSysChCorrLbl.TabStop = False
        Me.rfra5500RltSysChCorrLbl.Text = "Channel"
        '
        'lblRltSysChCorrType
        '
        Me.lblRltSysChCorrType.BackColor = System.Drawing.SystemColors.Control
        Me.lblRltSysChCorrType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRltSysChCorrType.Location = New System.Drawing.Point(216, 352)
        Me.lblRltSysChCorrType.Name = "lblRltSysChCorrType"
        Me.lblRltSysChCorrType.Size = New System.Drawing.Size(104, 23)
        Me.lblRltSysChCorrType.TabIndex = 223
        Me.lblRltSysChCorrType.Text = "Correlation Type:"
        Me.lblRltSysChCorrType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbSR5500RltSysChCorrMode
        '
        Me.cmbSR5500RltSysChCorrMode.Location = New System.Drawing.Point(320, 352)
        Me.cmbSR5500RltSysChCorrMode.Name = "cmbSR5500RltSysChCorrMode"
        Me.cmbSR5500RltSysChCorrMode.ParmID = Nothing
        Me.cmbSR5500RltSysChCorrMode.ParmName = Nothing
        Me.cmbSR5500RltSysChCorrMode.Size = New System.Drawing.Size(88, 21)
        Me.cmbSR5500RltSysChCorrMode.TabIndex = 15
        '
        'lblRltSysChCorCof
        '
        Me.lblRltSysChCorCof.BackColor = System.Drawing.SystemColors.Control
        Me.lblRltSysChCorCof.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRltSysChCorCof.Location = New System.Drawing.Point(416, 352)
        Me.lblRltSysChCorCof.Name = "lblRltSysChCorCof"
        Me.lblRltSysChCorCof.Size = New System.Drawing.Size(136, 23)
        Me.lblRltSysChCorCof.TabIndex = 222
        Me.lblRltSysChCorCof.Text = "Correlation Coefficient:"
        Me.lblRltSysChCorCof.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtb5500RltSysChCorCoe
        '
        Me.txtb5500RltSysChCorCoe.AllowNullString = False
        Me.txtb5500RltSysChCorCoe.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.UnSignedInteger
        Me.txtb5500RltSysChCorCoe.Location = New System.Drawing.Point(552, 352)
        Me.txtb5500RltSysChCorCoe.MaxLength = 10
        Me.txtb5500RltSysChCorCoe.MaxVals = Nothing
        Me.txtb5500RltSysChCorCoe.MinVals = Nothing
        Me.txtb5500RltSysChCorCoe.Name = "txtb5500RltSysChCorCoe"
        Me.txtb5500RltSysChCorCoe.ParmID = Nothing
        Me.txtb5500RltSysChCorCoe.ParmName = Nothing
        Me.txtb5500RltSysChCorCoe.Size = New System.Drawing.Size(48, 20)
        Me.txtb5500RltSysChCorCoe.TabIndex = 16
        Me.txtb5500RltSysChCorCoe.Text = "0"
        Me.txtb5500RltSysChCorCoe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rfra5500RltSysChCorr
        '
        Me.rfra5500RltSysChCorr.BackColor = System.Drawing.Color.White
        Me.rfra5500RltSysChCorr.BodyColor = System.Drawing.SystemColors.Control
        Me.rfra5500RltSysChCorr.CornerRadius = 16
        Me.rfra5500RltSysChCorr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfra5500RltSysChCorr.Location = New System.Drawing.Point(208, 344)
        Me.rfra5500RltSysChCorr.Name = "rfra5500RltSysChCorr"
        Me.rfra5500RltSysChCorr.ShowBorder = False
        Me.rfra5500RltSysChCorr.ShowHeading = False
        Me.rfra5500RltSysChCorr.Size = New System.Drawing.Size(416, 40)
        Me.rfra5500RltSysChCorr.TabIndex = 225
        Me.rfra5500RltSysChCorr.TabStop = False
        '
        'rfra5500RltSysAWGNCorrLbl
        '
        Me.rfra5500RltSysAWGNCorrLbl.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500RltSysAWGNCorrLbl.CornerRadius = 16
        Me.rfra5500RltSysAWGNCorrLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfra5500RltSysAWGNCorrLbl.Location = New System.Drawing.Point(632, 330)
        Me.rfra5500RltSysAWGNCorrLbl.Name = "rfra5500RltSysAWGNCorrLbl"
        Me.rfra5500RltSysAWGNCorrLbl.ShowBorder = False
        Me.rfra5500RltSysAWGNCorrLbl.ShowHeading = False
        Me.rfra5500RltSysAWGNCorrLbl.Size = New System.Drawing.Size(216, 54)
        Me.rfra5500RltSysAWGNCorrLbl.TabIndex = 226
        Me.rfra5500RltSysAWGNCorrLbl.TabStop = False
        Me.rfra5500RltSysAWGNCorrLbl.Text = "AWGN"
        '
        'cmbSR5500AWGNCorCof
        '
        Me.cmbSR5500AWGNCorCof.Location = New System.Drawing.Point(784, 352)
        Me.cmbSR5500AWGNCorCof.Name = "cmbSR5500AWGNCorCof"
        Me.cmbSR5500AWGNCorCof.ParmID = Nothing
        Me.cmbSR5500AWGNCorCof.ParmName = Nothing
        Me.cmbSR5500AWGNCorCof.Size = New System.Drawing.Size(48, 21)
        Me.cmbSR5500AWGNCorCof.TabIndex = 17
        '
        'lblAWGNCorcof
        '
        Me.lblAWGNCorcof.BackColor = System.Drawing.SystemColors.Control
        Me.lblAWGNCorcof.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAWGNCorcof.Location = New System.Drawing.Point(648, 352)
        Me.lblAWGNCorcof.Name = "lblAWGNCorcof"
        Me.lblAWGNCorcof.Size = New System.Drawing.Size(136, 23)
        Me.lblAWGNCorcof.TabIndex = 228
        Me.lblAWGNCorcof.Text = "Correlation Coefficient:"
        Me.lblAWGNCorcof.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rfra5500RltSysAWGNCorr
        '
        Me.rfra5500RltSysAWGNCorr.BackColor = System.Drawing.SystemColors.Window
        Me.rfra5500RltSysAWGNCorr.BodyColor = System.Drawing.SystemColors.Control
        Me.rfra5500RltSysAWGNCorr.CornerRadius = 16
        Me.rfra5500RltSysAWGNCorr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rfra5500RltSysAWGNCorr.Location = New System.Drawing.Point(632, 344)
        Me.rfra5500RltSysAWGNCorr.Name = "rfra5500RltSysAWGNCorr"
        Me.rfra5500RltSysAWGNCorr.ShowBorder = False
        Me.rfra5500RltSysAWGNCorr.ShowHeading = False
        Me.rfra5500RltSysAWGNCorr.Size = New System.Drawing.Size(216, 40)
        Me.rfra5500RltSysAWGNCorr.TabIndex = 227
        Me.rfra5500RltSysAWGNCorr.TabStop = False
        '
        'lblNo1
        '
        Me.lblNo1.Location = New System.Drawing.Point(24, 16)
        Me.lblNo1.Name = "lblNo1"
        Me.lblNo1.Size = New System.Drawing.Size(120, 16)
        Me.lblNo1.TabIndex = 229
        Me.lblNo1.Text = "No1 =                 dBm"
        Me.lblNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNo1.Visible = False
        '
        'lblNo1Val
        '
        Me.lblNo1Val.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNo1Val.Location = New System.Drawing.Point(72, 16)
        Me.lblNo1Val.Name = "lblNo1Val"
        Me.lblNo1Val.Size = New System.Drawing.Size(40, 16)
        Me.lblNo1Val.TabIndex = 232
        Me.lblNo1Val.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNo1Val.Visible = False
        '
        'lblNo2Val
        '
        Me.lblNo2Val.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNo2Val.Location = New System.Drawing.Point(232, 16)
        Me.lblNo2Val.Name = "lblNo2Val"
        Me.lblNo2Val.Size = New System.Drawing.Size(40, 16)
        Me.lblNo2Val.TabIndex = 234
        Me.lblNo2Val.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNo2Val.Visible = False
        '
        'lblNo2
        '
        Me.lblNo2.Location = New System.Drawing.Point(184, 16)
        Me.lblNo2.Name = "lblNo2"
        Me.lblNo2.Size = New System.Drawing.Size(120, 16)
        Me.lblNo2.TabIndex = 233
        Me.lblNo2.Text = "No2 =                 dBm"
        Me.lblNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNo2.Visible = False
        '
        'lblNoVal
        '
        Me.lblNoVal.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNoVal.Location = New System.Drawing.Point(600, 16)
        Me.lblNoVal.Name = "lblNoVal"
        Me.lblNoVal.Size = New System.Drawing.Size(40, 16)
        Me.lblNoVal.TabIndex = 236
        Me.lblNoVal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNoVal.Visible = False
        '
        'lblNo
        '
        Me.lblNo.Location = New System.Drawing.Point(560, 16)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.Size = New System.Drawing.Size(120, 16)
        Me.lblNo.TabIndex = 235
        Me.lblNo.Text = "No =                 dBm"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNo.Visible = False
        '
        'frmViewSystemMode
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(872, 408)
        Me.Controls.Add(Me.lblNoVal)
        Me.Controls.Add(Me.lblNo)
        Me.Controls.Add(Me.lblNo2Val)
        Me.Controls.Add(Me.lblNo2)
        Me.Controls.Add(Me.lblNo1Val)
        Me.Controls.Add(Me.lblNo1)
        Me.Controls.Add(Me.cmbSR5500AWGNCorCof)
        Me.Controls.Add(Me.lblAWGNCorcof)
        Me.Controls.Add(Me.rfra5500RltSysAWGNCorr)
        Me.Controls.Add(Me.rfra5500RltSysAWGNCorrLbl)
        Me.Controls.Add(Me.lblRltSysChCorrType)
        Me.Controls.Add(Me.cmbSR5500RltSysChCorrMode)
        Me.Controls.Add(Me.lblRltSysChCorCof)
        Me.Controls.Add(Me.txtb5500RltSysChCorCoe)
        Me.Controls.Add(Me.txtbChPra2_1)
        Me.Controls.Add(Me.txtbChPra2_2)
        Me.Controls.Add(Me.txtbChPra2_3)
        Me.Controls.Add(Me.txtbChPra2_4)
        Me.Controls.Add(Me.txtbChPra1_3)
        Me.Controls.Add(Me.txtbChPra1_4)
        Me.Controls.Add(Me.txtbChPra3_1)
        Me.Controls.Add(Me.txtbChPra3_2)
        Me.Controls.Add(Me.txtbChPra3_3)
        Me.Controls.Add(Me.txtbChPra3_4)
        Me.Controls.Add(Me.txtbChPra1_2)
        Me.Controls.Add(Me.txtbChPra1_1)
        Me.Controls.Add(Me.rfra5500RltSysChCorr)
        Me.Controls.Add(Me.rfra5500RltSysChCorrLbl)
        Me.Controls.Add(Me.lblUnit2_2)
        Me.Controls.Add(Me.lblUnit2_4)
        Me.Controls.Add(Me.lblUnit2_1)
        Me.Controls.Add(Me.lblUnit2_3)
        Me.Controls.Add(Me.lblChPra2_1)
        Me.Controls.Add(Me.lblChPra2_2)
        Me.Controls.Add(Me.lblChPra2_3)
        Me.Controls.Add(Me.lblChPra2_4)
        Me.Controls.Add(Me.lblChPra3_1)
        Me.Controls.Add(Me.lblChPra3_2)
        Me.Controls.Add(Me.lblChPra3_3)
        Me.Controls.Add(Me.lblChPra3_4)
        Me.Controls.Add(Me.rbnChPra2)
        Me.Controls.Add(Me.lblChPra1_4)
        Me.Controls.Add(Me.lblChPra1_3)
        Me.Controls.Add(Me.lblChPra1_2)
        Me.Controls.Add(Me.lblChPra1_1)
        Me.Controls.Add(Me.lblUnit3_1)
        Me.Controls.Add(Me.lblUnit3_3)
        Me.Controls.Add(Me.lblUnit3_4)
        Me.Controls.Add(Me.lblUnit1_2)
        Me.Controls.Add(Me.lblUnit1_3)
        Me.Controls.Add(Me.lblUnit1_4)
        Me.Controls.Add(Me.lblUnit3_2)
        Me.Controls.Add(Me.lblUnit1_1)
        Me.Controls.Add(Me.picbTxDiversity)
        Me.Controls.Add(Me.picbRxDiversity)
        Me.Controls.Add(Me.picbDualCh)
        Me.Controls.Add(Me.picbSingleCh)
        Me.Controls.Add(Me.picbRltSysMod)
        Me.Controls.Add(Me.rbnChPra3)
        Me.Controls.Add(Me.rbnChPra1)
        Me.Controls.Add(Me.rfra5500ChPra3)
        Me.Controls.Add(Me.rfra5500ChPra2)
        Me.Controls.Add(Me.rfra5500ChPra1)
        Me.Controls.Add(Me.rfra5500RltSysPic)
        Me.Controls.Add(Me.rfra5500ChPram)
        Me.Controls.Add(Me.rfra5500SysMod)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "frmViewSystemMode"
        Me.Text = "100"
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
