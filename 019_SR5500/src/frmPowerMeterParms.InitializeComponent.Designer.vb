Partial Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPowerMeterParms))
		Me.grpCh1U1 = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtbCh1DutyCycleU1 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh1DutyCycleU1 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh1U1 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh1U1 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblNumAveOutpCh1U1 = New System.Windows.Forms.Label
		Me.LblOutputCh1U1 = New System.Windows.Forms.Label
		Me.LblInputCh1U1 = New System.Windows.Forms.Label
		Me.LblTypOutpCh1U1 = New System.Windows.Forms.Label
		Me.grpCh1DebugU1 = New System.Windows.Forms.GroupBox
		Me.cmdCh1DebugClearU1 = New System.Windows.Forms.Button
		Me.lblCh1DebugOverloadU1 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputU1 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputU1 = New System.Windows.Forms.Label
		Me.lblCh1DebugOverloadLblU1 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputLblU1 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputLblU1 = New System.Windows.Forms.Label
		Me.cmdCh1DebugRefreshU1 = New System.Windows.Forms.Button
		Me.lblCh1TrigThreshLblU1 = New System.Windows.Forms.Label
		Me.cmdCh1TrigDownU1 = New System.Windows.Forms.Button
		Me.cmdCh1TrigUpU1 = New System.Windows.Forms.Button
		Me.txtCh1TrigThreshU1 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh1MeasTypeU1 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh1NumAvgsU1 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh1TrigThreshU1 = New System.Windows.Forms.Label
		Me.lblCh1NumAvgsU1 = New System.Windows.Forms.Label
		Me.lblCh1MeasTypeU1 = New System.Windows.Forms.Label
		Me.grpCh2U1 = New System.Windows.Forms.GroupBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtbCh2DutyCycleU1 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh2DutyCycleU1 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh2U1 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh2U1 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblTypOutpCh2U1 = New System.Windows.Forms.Label
		Me.LblNumAveOutpCh2U1 = New System.Windows.Forms.Label
		Me.LblOutputCh2U1 = New System.Windows.Forms.Label
		Me.LblInputCh2U1 = New System.Windows.Forms.Label
		Me.grpCh2DebugU1 = New System.Windows.Forms.GroupBox
		Me.cmdCh2DebugClearU1 = New System.Windows.Forms.Button
		Me.lblCh2DebugOverloadU1 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputU1 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputU1 = New System.Windows.Forms.Label
		Me.lblCh2DebugOverloadLblU1 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputLblU1 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputLblU1 = New System.Windows.Forms.Label
		Me.cmdCh2DebugRefreshU1 = New System.Windows.Forms.Button
		Me.lblCh2TrigThreshLblU1 = New System.Windows.Forms.Label
		Me.cmdCh2TrigDownU1 = New System.Windows.Forms.Button
		Me.cmdCh2TrigUpU1 = New System.Windows.Forms.Button
		Me.txtCh2TrigThreshU1 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh2MeasTypeU1 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh2NumAvgsU1 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh2TrigThreshU1 = New System.Windows.Forms.Label
		Me.lblCh2NumAvgsU1 = New System.Windows.Forms.Label
		Me.lblCh2MeasTypeU1 = New System.Windows.Forms.Label
		Me.cmdDebug = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.timerUpDownArrows = New System.Windows.Forms.Timer(Me.components)
		Me.tabcUnits = New System.Windows.Forms.TabControl
		Me.TabU1 = New System.Windows.Forms.TabPage
		Me.TabU2 = New System.Windows.Forms.TabPage
		Me.grpCh1U2 = New System.Windows.Forms.GroupBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtbCh1DutyCycleU2 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh1DutyCycleU2 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh1U2 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh1U2 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblNumAveOutpCh1U2 = New System.Windows.Forms.Label
		Me.LblOutputCh1U2 = New System.Windows.Forms.Label
		Me.LblInputCh1U2 = New System.Windows.Forms.Label
		Me.LblTypOutpCh1U2 = New System.Windows.Forms.Label
		Me.grpCh1DebugU2 = New System.Windows.Forms.GroupBox
		Me.cmdCh1DebugClearU2 = New System.Windows.Forms.Button
		Me.lblCh1DebugOverloadU2 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputU2 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputU2 = New System.Windows.Forms.Label
		Me.lblCh1DebugOverloadLblU2 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputLblU2 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputLblU2 = New System.Windows.Forms.Label
		Me.cmdCh1DebugRefreshU2 = New System.Windows.Forms.Button
		Me.lblCh1TrigThreshLblU2 = New System.Windows.Forms.Label
		Me.cmdCh1TrigDownU2 = New System.Windows.Forms.Button
		Me.cmdCh1TrigUpU2 = New System.Windows.Forms.Button
		Me.txtCh1TrigThreshU2 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh1MeasTypeU2 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh1NumAvgsU2 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh1TrigThreshU2 = New System.Windows.Forms.Label
		Me.lblCh1NumAvgsU2 = New System.Windows.Forms.Label
		Me.lblCh1MeasTypeU2 = New System.Windows.Forms.Label
		Me.grpCh2U2 = New System.Windows.Forms.GroupBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtbCh2DutyCycleU2 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh2DutyCycleU2 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh2U2 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh2U2 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblTypOutpCh2U2 = New System.Windows.Forms.Label
		Me.LblNumAveOutpCh2U2 = New System.Windows.Forms.Label
		Me.LblOutputCh2U2 = New System.Windows.Forms.Label
		Me.LblInputCh2U2 = New System.Windows.Forms.Label
		Me.grpCh2DebugU2 = New System.Windows.Forms.GroupBox
		Me.cmdCh2DebugClearU2 = New System.Windows.Forms.Button
		Me.lblCh2DebugOverloadU2 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputU2 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputU2 = New System.Windows.Forms.Label
		Me.lblCh2DebugOverloadLblU2 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputLblU2 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputLblU2 = New System.Windows.Forms.Label
		Me.cmdCh2DebugRefreshU2 = New System.Windows.Forms.Button
		Me.lblCh2TrigThreshLblU2 = New System.Windows.Forms.Label
		Me.cmdCh2TrigDownU2 = New System.Windows.Forms.Button
		Me.cmdCh2TrigUpU2 = New System.Windows.Forms.Button
		Me.txtCh2TrigThreshU2 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh2MeasTypeU2 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh2NumAvgsU2 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh2TrigThreshU2 = New System.Windows.Forms.Label
		Me.lblCh2NumAvgsU2 = New System.Windows.Forms.Label
		Me.lblCh2MeasTypeU2 = New System.Windows.Forms.Label
		Me.TabU3 = New System.Windows.Forms.TabPage
		Me.grpCh1U3 = New System.Windows.Forms.GroupBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtbCh1DutyCycleU3 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh1DutyCycleU3 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh1U3 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh1U3 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblNumAveOutpCh1U3 = New System.Windows.Forms.Label
		Me.LblOutputCh1U3 = New System.Windows.Forms.Label
		Me.LblInputCh1U3 = New System.Windows.Forms.Label
		Me.LblTypOutpCh1U3 = New System.Windows.Forms.Label
		Me.grpCh1DebugU3 = New System.Windows.Forms.GroupBox
		Me.cmdCh1DebugClearU3 = New System.Windows.Forms.Button
		Me.lblCh1DebugOverloadU3 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputU3 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputU3 = New System.Windows.Forms.Label
		Me.lblCh1DebugOverloadLblU3 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputLblU3 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputLblU3 = New System.Windows.Forms.Label
		Me.cmdCh1DebugRefreshU3 = New System.Windows.Forms.Button
		Me.lblCh1TrigThreshLblU3 = New System.Windows.Forms.Label
		Me.cmdCh1TrigDownU3 = New System.Windows.Forms.Button
		Me.cmdCh1TrigUpU3 = New System.Windows.Forms.Button
		Me.txtCh1TrigThreshU3 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh1MeasTypeU3 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh1NumAvgsU3 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh1TrigThreshU3 = New System.Windows.Forms.Label
		Me.lblCh1NumAvgsU3 = New System.Windows.Forms.Label
		Me.lblCh1MeasTypeU3 = New System.Windows.Forms.Label
		Me.grpCh2U3 = New System.Windows.Forms.GroupBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.txtbCh2DutyCycleU3 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh2DutyCycleU3 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh2U3 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh2U3 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblTypOutpCh2U3 = New System.Windows.Forms.Label
		Me.LblNumAveOutpCh2U3 = New System.Windows.Forms.Label
		Me.LblOutputCh2U3 = New System.Windows.Forms.Label
		Me.LblInputCh2U3 = New System.Windows.Forms.Label
		Me.grpCh2DebugU3 = New System.Windows.Forms.GroupBox
		Me.cmdCh2DebugClearU3 = New System.Windows.Forms.Button
		Me.lblCh2DebugOverloadU3 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputU3 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputU3 = New System.Windows.Forms.Label
		Me.lblCh2DebugOverloadLblU3 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputLblU3 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputLblU3 = New System.Windows.Forms.Label
		Me.cmdCh2DebugRefreshU3 = New System.Windows.Forms.Button
		Me.lblCh2TrigThreshLblU3 = New System.Windows.Forms.Label
		Me.cmdCh2TrigDownU3 = New System.Windows.Forms.Button
		Me.cmdCh2TrigUpU3 = New System.Windows.Forms.Button
		Me.txtCh2TrigThreshU3 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh2MeasTypeU3 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh2NumAvgsU3 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh2TrigThreshU3 = New System.Windows.Forms.Label
		Me.lblCh2NumAvgsU3 = New System.Windows.Forms.Label
		Me.lblCh2MeasTypeU3 = New System.Windows.Forms.Label
		Me.TabU4 = New System.Windows.Forms.TabPage
		Me.grpCh1U4 = New System.Windows.Forms.GroupBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.txtbCh1DutyCycleU4 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh1DutyCycleU4 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh1U4 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh1U4 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblNumAveOutpCh1U4 = New System.Windows.Forms.Label
		Me.LblOutputCh1U4 = New System.Windows.Forms.Label
		Me.LblInputCh1U4 = New System.Windows.Forms.Label
		Me.LblTypOutpCh1U4 = New System.Windows.Forms.Label
		Me.grpCh1DebugU4 = New System.Windows.Forms.GroupBox
		Me.cmdCh1DebugClearU4 = New System.Windows.Forms.Button
		Me.lblCh1DebugOverloadU4 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputU4 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputU4 = New System.Windows.Forms.Label
		Me.lblCh1DebugOverloadLblU4 = New System.Windows.Forms.Label
		Me.lblCh1DebugOutputLblU4 = New System.Windows.Forms.Label
		Me.lblCh1DebugInputLblU4 = New System.Windows.Forms.Label
		Me.cmdCh1DebugRefreshU4 = New System.Windows.Forms.Button
		Me.lblCh1TrigThreshLblU4 = New System.Windows.Forms.Label
		Me.cmdCh1TrigDownU4 = New System.Windows.Forms.Button
		Me.cmdCh1TrigUpU4 = New System.Windows.Forms.Button
		Me.txtCh1TrigThreshU4 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh1MeasTypeU4 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh1NumAvgsU4 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh1TrigThreshU4 = New System.Windows.Forms.Label
		Me.lblCh1NumAvgsU4 = New System.Windows.Forms.Label
		Me.lblCh1MeasTypeU4 = New System.Windows.Forms.Label
		Me.grpCh2U4 = New System.Windows.Forms.GroupBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.txtbCh2DutyCycleU4 = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh2DutyCycleU4 = New System.Windows.Forms.Label
		Me.cmbTypOutpCh2U4 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbNumAveOutpCh2U4 = New TestKitCustomControlLib.TestKitComboBox
		Me.LblTypOutpCh2U4 = New System.Windows.Forms.Label
		Me.LblNumAveOutpCh2U4 = New System.Windows.Forms.Label
		Me.LblOutputCh2U4 = New System.Windows.Forms.Label
		Me.LblInputCh2U4 = New System.Windows.Forms.Label
		Me.grpCh2DebugU4 = New System.Windows.Forms.GroupBox
		Me.cmdCh2DebugClearU4 = New System.Windows.Forms.Button
		Me.lblCh2DebugOverloadU4 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputU4 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputU4 = New System.Windows.Forms.Label
		Me.lblCh2DebugOverloadLblU4 = New System.Windows.Forms.Label
		Me.lblCh2DebugOutputLblU4 = New System.Windows.Forms.Label
		Me.lblCh2DebugInputLblU4 = New System.Windows.Forms.Label
		Me.cmdCh2DebugRefreshU4 = New System.Windows.Forms.Button
		Me.lblCh2TrigThreshLblU4 = New System.Windows.Forms.Label
		Me.cmdCh2TrigDownU4 = New System.Windows.Forms.Button
		Me.cmdCh2TrigUpU4 = New System.Windows.Forms.Button
		Me.txtCh2TrigThreshU4 = New TestKitCustomControlLib.TestKitTextBox
		Me.cmbCh2MeasTypeU4 = New TestKitCustomControlLib.TestKitComboBox
		Me.cmbCh2NumAvgsU4 = New TestKitCustomControlLib.TestKitComboBox
		Me.lblCh2TrigThreshU4 = New System.Windows.Forms.Label
		Me.lblCh2NumAvgsU4 = New System.Windows.Forms.Label
		Me.lblCh2MeasTypeU4 = New System.Windows.Forms.Label
		Me.lblDisableUnit2 = New System.Windows.Forms.Label
		Me.lblDisableUnit3 = New System.Windows.Forms.Label
		Me.lblDisableUnit4 = New System.Windows.Forms.Label
		Me.grpCh1U1.SuspendLayout()
		Me.grpCh1DebugU1.SuspendLayout()
		Me.grpCh2U1.SuspendLayout()
		Me.grpCh2DebugU1.SuspendLayout()
		Me.tabcUnits.SuspendLayout()
		Me.TabU1.SuspendLayout()
		Me.TabU2.SuspendLayout()
		Me.grpCh1U2.SuspendLayout()
		Me.grpCh1DebugU2.SuspendLayout()
		Me.grpCh2U2.SuspendLayout()
		Me.grpCh2DebugU2.SuspendLayout()
		Me.TabU3.SuspendLayout()
		Me.grpCh1U3.SuspendLayout()
		Me.grpCh1DebugU3.SuspendLayout()
		Me.grpCh2U3.SuspendLayout()
		Me.grpCh2DebugU3.SuspendLayout()
		Me.TabU4.SuspendLayout()
		Me.grpCh1U4.SuspendLayout()
		Me.grpCh1DebugU4.SuspendLayout()
		Me.grpCh2U4.SuspendLayout()
		Me.grpCh2DebugU4.SuspendLayout()
		Me.SuspendLayout()
		'
		'grpCh1U1
		'
		Me.grpCh1U1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpCh1U1.Controls.Add(Me.Label1)
		Me.grpCh1U1.Controls.Add(Me.txtbCh1DutyCycleU1)
		Me.grpCh1U1.Controls.Add(Me.lblCh1DutyCycleU1)
		Me.grpCh1U1.Controls.Add(Me.cmbTypOutpCh1U1)
		Me.grpCh1U1.Controls.Add(Me.cmbNumAveOutpCh1U1)
		Me.grpCh1U1.Controls.Add(Me.LblNumAveOutpCh1U1)
		Me.grpCh1U1.Controls.Add(Me.LblOutputCh1U1)
		Me.grpCh1U1.Controls.Add(Me.LblInputCh1U1)
		Me.grpCh1U1.Controls.Add(Me.LblTypOutpCh1U1)
		Me.grpCh1U1.Controls.Add(Me.grpCh1DebugU1)
		Me.grpCh1U1.Controls.Add(Me.lblCh1TrigThreshLblU1)
		Me.grpCh1U1.Controls.Add(Me.cmdCh1TrigDownU1)
		Me.grpCh1U1.Controls.Add(Me.cmdCh1TrigUpU1)
		Me.grpCh1U1.Controls.Add(Me.txtCh1TrigThreshU1)
		Me.grpCh1U1.Controls.Add(Me.cmbCh1MeasTypeU1)
		Me.grpCh1U1.Controls.Add(Me.cmbCh1NumAvgsU1)
		Me.grpCh1U1.Controls.Add(Me.lblCh1TrigThreshU1)
		Me.grpCh1U1.Controls.Add(Me.lblCh1NumAvgsU1)
		Me.grpCh1U1.Controls.Add(Me.lblCh1MeasTypeU1)
		Me.grpCh1U1.Location = New System.Drawing.Point(6, 8)
		Me.grpCh1U1.Name = "grpCh1U1"
		Me.grpCh1U1.Size = New System.Drawing.Size(328, 392)
		Me.grpCh1U1.TabIndex = 0
		Me.grpCh1U1.TabStop = False
		Me.grpCh1U1.Text = "Channel 1"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(176, 88)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(16, 20)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "%"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtbCh1DutyCycleU1
		'
		Me.txtbCh1DutyCycleU1.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh1DutyCycleU1.MaxVals = Nothing
		Me.txtbCh1DutyCycleU1.MinVals = Nothing
		Me.txtbCh1DutyCycleU1.Name = "txtbCh1DutyCycleU1"
		Me.txtbCh1DutyCycleU1.ParmID = Nothing
		Me.txtbCh1DutyCycleU1.ParmName = Nothing
		Me.txtbCh1DutyCycleU1.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh1DutyCycleU1.TabIndex = 4
		Me.txtbCh1DutyCycleU1.Text = ""
		'
		'lblCh1DutyCycleU1
		'
		Me.lblCh1DutyCycleU1.Location = New System.Drawing.Point(16, 88)
		Me.lblCh1DutyCycleU1.Name = "lblCh1DutyCycleU1"
		Me.lblCh1DutyCycleU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1DutyCycleU1.TabIndex = 72
		Me.lblCh1DutyCycleU1.Text = "Duty Cycle:"
		Me.lblCh1DutyCycleU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmbTypOutpCh1U1
		'
		Me.cmbTypOutpCh1U1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbTypOutpCh1U1.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh1U1.Name = "cmbTypOutpCh1U1"
		Me.cmbTypOutpCh1U1.ParmID = Nothing
		Me.cmbTypOutpCh1U1.ParmName = Nothing
		Me.cmbTypOutpCh1U1.Size = New System.Drawing.Size(192, 21)
		Me.cmbTypOutpCh1U1.TabIndex = 6
		'
		'cmbNumAveOutpCh1U1
		'
		Me.cmbNumAveOutpCh1U1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbNumAveOutpCh1U1.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh1U1.Name = "cmbNumAveOutpCh1U1"
		Me.cmbNumAveOutpCh1U1.ParmID = Nothing
		Me.cmbNumAveOutpCh1U1.ParmName = Nothing
		Me.cmbNumAveOutpCh1U1.Size = New System.Drawing.Size(192, 21)
		Me.cmbNumAveOutpCh1U1.TabIndex = 7
		'
		'LblNumAveOutpCh1U1
		'
		Me.LblNumAveOutpCh1U1.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh1U1.Name = "LblNumAveOutpCh1U1"
		Me.LblNumAveOutpCh1U1.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh1U1.TabIndex = 21
		Me.LblNumAveOutpCh1U1.Text = "Number of &Averages:"
		Me.LblNumAveOutpCh1U1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LblOutputCh1U1
		'
		Me.LblOutputCh1U1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh1U1.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh1U1.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh1U1.Name = "LblOutputCh1U1"
		Me.LblOutputCh1U1.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh1U1.TabIndex = 18
		Me.LblOutputCh1U1.Text = "Output && Interference Ratio :"
		'
		'LblInputCh1U1
		'
		Me.LblInputCh1U1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh1U1.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh1U1.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh1U1.Name = "LblInputCh1U1"
		Me.LblInputCh1U1.Size = New System.Drawing.Size(48, 16)
		Me.LblInputCh1U1.TabIndex = 15
		Me.LblInputCh1U1.Text = "Input :"
		'
		'LblTypOutpCh1U1
		'
		Me.LblTypOutpCh1U1.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh1U1.Name = "LblTypOutpCh1U1"
		Me.LblTypOutpCh1U1.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh1U1.TabIndex = 19
		Me.LblTypOutpCh1U1.Text = "&Type:"
		Me.LblTypOutpCh1U1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'grpCh1DebugU1
		'
		Me.grpCh1DebugU1.Controls.Add(Me.cmdCh1DebugClearU1)
		Me.grpCh1DebugU1.Controls.Add(Me.lblCh1DebugOverloadU1)
		Me.grpCh1DebugU1.Controls.Add(Me.lblCh1DebugOutputU1)
		Me.grpCh1DebugU1.Controls.Add(Me.lblCh1DebugInputU1)
		Me.grpCh1DebugU1.Controls.Add(Me.lblCh1DebugOverloadLblU1)
		Me.grpCh1DebugU1.Controls.Add(Me.lblCh1DebugOutputLblU1)
		Me.grpCh1DebugU1.Controls.Add(Me.lblCh1DebugInputLblU1)
		Me.grpCh1DebugU1.Controls.Add(Me.cmdCh1DebugRefreshU1)
		Me.grpCh1DebugU1.Location = New System.Drawing.Point(8, 240)
		Me.grpCh1DebugU1.Name = "grpCh1DebugU1"
		Me.grpCh1DebugU1.Size = New System.Drawing.Size(312, 88)
		Me.grpCh1DebugU1.TabIndex = 8
		Me.grpCh1DebugU1.TabStop = False
		Me.grpCh1DebugU1.Text = "Debug"
		'
		'cmdCh1DebugClearU1
		'
		Me.cmdCh1DebugClearU1.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh1DebugClearU1.Name = "cmdCh1DebugClearU1"
		Me.cmdCh1DebugClearU1.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugClearU1.TabIndex = 1
		Me.cmdCh1DebugClearU1.Text = "Clear ->"
		'
		'lblCh1DebugOverloadU1
		'
		Me.lblCh1DebugOverloadU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOverloadU1.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh1DebugOverloadU1.Name = "lblCh1DebugOverloadU1"
		Me.lblCh1DebugOverloadU1.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOverloadU1.TabIndex = 7
		Me.lblCh1DebugOverloadU1.Text = "False"
		'
		'lblCh1DebugOutputU1
		'
		Me.lblCh1DebugOutputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOutputU1.Location = New System.Drawing.Point(240, 40)
		Me.lblCh1DebugOutputU1.Name = "lblCh1DebugOutputU1"
		Me.lblCh1DebugOutputU1.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOutputU1.TabIndex = 4
		Me.lblCh1DebugOutputU1.Text = "0.0"
		'
		'lblCh1DebugInputU1
		'
		Me.lblCh1DebugInputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugInputU1.Location = New System.Drawing.Point(240, 16)
		Me.lblCh1DebugInputU1.Name = "lblCh1DebugInputU1"
		Me.lblCh1DebugInputU1.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugInputU1.TabIndex = 2
		Me.lblCh1DebugInputU1.Text = "0.0"
		'
		'lblCh1DebugOverloadLblU1
		'
		Me.lblCh1DebugOverloadLblU1.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh1DebugOverloadLblU1.Name = "lblCh1DebugOverloadLblU1"
		Me.lblCh1DebugOverloadLblU1.Size = New System.Drawing.Size(80, 16)
		Me.lblCh1DebugOverloadLblU1.TabIndex = 6
		Me.lblCh1DebugOverloadLblU1.Text = "IsOverloaded:"
		'
		'lblCh1DebugOutputLblU1
		'
		Me.lblCh1DebugOutputLblU1.Location = New System.Drawing.Point(120, 40)
		Me.lblCh1DebugOutputLblU1.Name = "lblCh1DebugOutputLblU1"
		Me.lblCh1DebugOutputLblU1.Size = New System.Drawing.Size(120, 16)
		Me.lblCh1DebugOutputLblU1.TabIndex = 3
		Me.lblCh1DebugOutputLblU1.Text = "CurrMeasOutputLevel:"
		'
		'lblCh1DebugInputLblU1
		'
		Me.lblCh1DebugInputLblU1.Location = New System.Drawing.Point(120, 16)
		Me.lblCh1DebugInputLblU1.Name = "lblCh1DebugInputLblU1"
		Me.lblCh1DebugInputLblU1.Size = New System.Drawing.Size(112, 16)
		Me.lblCh1DebugInputLblU1.TabIndex = 1
		Me.lblCh1DebugInputLblU1.Text = "CurrMeasInputLevel:"
		'
		'cmdCh1DebugRefreshU1
		'
		Me.cmdCh1DebugRefreshU1.Location = New System.Drawing.Point(12, 16)
		Me.cmdCh1DebugRefreshU1.Name = "cmdCh1DebugRefreshU1"
		Me.cmdCh1DebugRefreshU1.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugRefreshU1.TabIndex = 0
		Me.cmdCh1DebugRefreshU1.Text = "Refresh"
		'
		'lblCh1TrigThreshLblU1
		'
		Me.lblCh1TrigThreshLblU1.Location = New System.Drawing.Point(240, 56)
		Me.lblCh1TrigThreshLblU1.Name = "lblCh1TrigThreshLblU1"
		Me.lblCh1TrigThreshLblU1.Size = New System.Drawing.Size(40, 20)
		Me.lblCh1TrigThreshLblU1.TabIndex = 8
		Me.lblCh1TrigThreshLblU1.Text = "dBm"
		Me.lblCh1TrigThreshLblU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmdCh1TrigDownU1
		'
		Me.cmdCh1TrigDownU1.Image = CType(resources.GetObject("cmdCh1TrigDownU1.Image"), System.Drawing.Image)
		Me.cmdCh1TrigDownU1.Location = New System.Drawing.Point(216, PIXEL_POS)
		Me.cmdCh1TrigDownU1.Name = "cmdCh1TrigDownU1"
		Me.cmdCh1TrigDownU1.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh1TrigDownU1.TabIndex = 3
		Me.cmdCh1TrigDownU1.TabStop = False
		'
		'cmdCh1TrigUpU1
		'
		Me.cmdCh1TrigUpU1.Image = CType(resources.GetObject("cmdCh1TrigUpU1.Image"), System.Drawing.Image)
		Me.cmdCh1TrigUpU1.Location = New System.Drawing.Point(216, 56)
		Me.cmdCh1TrigUpU1.Name = "cmdCh1TrigUpU1"
		Me.cmdCh1TrigUpU1.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh1TrigUpU1.TabIndex = 2
		Me.cmdCh1TrigUpU1.TabStop = False
		'
		'txtCh1TrigThreshU1
		'
		Me.txtCh1TrigThreshU1.Location = New System.Drawing.Point(128, 56)
		Me.txtCh1TrigThreshU1.MaxVals = Nothing
		Me.txtCh1TrigThreshU1.MinVals = Nothing
		Me.txtCh1TrigThreshU1.Name = "txtCh1TrigThreshU1"
		Me.txtCh1TrigThreshU1.ParmID = Nothing
		Me.txtCh1TrigThreshU1.ParmName = Nothing
		Me.txtCh1TrigThreshU1.Size = New System.Drawing.Size(88, 20)
		Me.txtCh1TrigThreshU1.TabIndex = 1
		Me.txtCh1TrigThreshU1.Text = ""
		'
		'cmbCh1MeasTypeU1
		'
		Me.cmbCh1MeasTypeU1.Location = New System.Drawing.Point(128, 24)
		Me.cmbCh1MeasTypeU1.Name = "cmbCh1MeasTypeU1"
		Me.cmbCh1MeasTypeU1.ParmID = Nothing
		Me.cmbCh1MeasTypeU1.ParmName = Nothing
		Me.cmbCh1MeasTypeU1.Size = New System.Drawing.Size(128, 21)
		Me.cmbCh1MeasTypeU1.TabIndex = 0
		'
		'cmbCh1NumAvgsU1
		'
		Me.cmbCh1NumAvgsU1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbCh1NumAvgsU1.Location = New System.Drawing.Point(128, 136)
		Me.cmbCh1NumAvgsU1.Name = "cmbCh1NumAvgsU1"
		Me.cmbCh1NumAvgsU1.ParmID = Nothing
		Me.cmbCh1NumAvgsU1.ParmName = Nothing
		Me.cmbCh1NumAvgsU1.Size = New System.Drawing.Size(192, 21)
		Me.cmbCh1NumAvgsU1.TabIndex = 5
		'
		'lblCh1TrigThreshU1
		'
		Me.lblCh1TrigThreshU1.Location = New System.Drawing.Point(16, 56)
		Me.lblCh1TrigThreshU1.Name = "lblCh1TrigThreshU1"
		Me.lblCh1TrigThreshU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1TrigThreshU1.TabIndex = 4
		Me.lblCh1TrigThreshU1.Text = "Trigger Threshold:"
		Me.lblCh1TrigThreshU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCh1NumAvgsU1
		'
		Me.lblCh1NumAvgsU1.Location = New System.Drawing.Point(16, 136)
		Me.lblCh1NumAvgsU1.Name = "lblCh1NumAvgsU1"
		Me.lblCh1NumAvgsU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1NumAvgsU1.TabIndex = 2
		Me.lblCh1NumAvgsU1.Text = "Number of Averages:"
		Me.lblCh1NumAvgsU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCh1MeasTypeU1
		'
		Me.lblCh1MeasTypeU1.Location = New System.Drawing.Point(16, 24)
		Me.lblCh1MeasTypeU1.Name = "lblCh1MeasTypeU1"
		Me.lblCh1MeasTypeU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1MeasTypeU1.TabIndex = 0
		Me.lblCh1MeasTypeU1.Text = "Measurement Type:"
		Me.lblCh1MeasTypeU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'grpCh2U1
		'
		Me.grpCh2U1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpCh2U1.Controls.Add(Me.Label2)
		Me.grpCh2U1.Controls.Add(Me.txtbCh2DutyCycleU1)
		Me.grpCh2U1.Controls.Add(Me.lblCh2DutyCycleU1)
		Me.grpCh2U1.Controls.Add(Me.cmbTypOutpCh2U1)
		Me.grpCh2U1.Controls.Add(Me.cmbNumAveOutpCh2U1)
		Me.grpCh2U1.Controls.Add(Me.LblTypOutpCh2U1)
		Me.grpCh2U1.Controls.Add(Me.LblNumAveOutpCh2U1)
		Me.grpCh2U1.Controls.Add(Me.LblOutputCh2U1)
		Me.grpCh2U1.Controls.Add(Me.LblInputCh2U1)
		Me.grpCh2U1.Controls.Add(Me.grpCh2DebugU1)
		Me.grpCh2U1.Controls.Add(Me.lblCh2TrigThreshLblU1)
		Me.grpCh2U1.Controls.Add(Me.cmdCh2TrigDownU1)
		Me.grpCh2U1.Controls.Add(Me.cmdCh2TrigUpU1)
		Me.grpCh2U1.Controls.Add(Me.txtCh2TrigThreshU1)
		Me.grpCh2U1.Controls.Add(Me.cmbCh2MeasTypeU1)
		Me.grpCh2U1.Controls.Add(Me.cmbCh2NumAvgsU1)
		Me.grpCh2U1.Controls.Add(Me.lblCh2TrigThreshU1)
		Me.grpCh2U1.Controls.Add(Me.lblCh2NumAvgsU1)
		Me.grpCh2U1.Controls.Add(Me.lblCh2MeasTypeU1)
		Me.grpCh2U1.Location = New System.Drawing.Point(342, 8)
		Me.grpCh2U1.Name = "grpCh2U1"
		Me.grpCh2U1.Size = New System.Drawing.Size(328, 392)
		Me.grpCh2U1.TabIndex = 1
		Me.grpCh2U1.TabStop = False
		Me.grpCh2U1.Text = "Channel 2"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(176, 88)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(16, 20)
		Me.Label2.TabIndex = 75
		Me.Label2.Text = "%"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtbCh2DutyCycleU1
		'
		Me.txtbCh2DutyCycleU1.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh2DutyCycleU1.MaxVals = Nothing
		Me.txtbCh2DutyCycleU1.MinVals = Nothing
		Me.txtbCh2DutyCycleU1.Name = "txtbCh2DutyCycleU1"
		Me.txtbCh2DutyCycleU1.ParmID = Nothing
		Me.txtbCh2DutyCycleU1.ParmName = Nothing
		Me.txtbCh2DutyCycleU1.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh2DutyCycleU1.TabIndex = 4
		Me.txtbCh2DutyCycleU1.Text = ""
		'
		'lblCh2DutyCycleU1
		'
		Me.lblCh2DutyCycleU1.Location = New System.Drawing.Point(16, 88)
		Me.lblCh2DutyCycleU1.Name = "lblCh2DutyCycleU1"
		Me.lblCh2DutyCycleU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2DutyCycleU1.TabIndex = 74
		Me.lblCh2DutyCycleU1.Text = "Duty Cycle:"
		Me.lblCh2DutyCycleU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmbTypOutpCh2U1
		'
		Me.cmbTypOutpCh2U1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbTypOutpCh2U1.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh2U1.Name = "cmbTypOutpCh2U1"
		Me.cmbTypOutpCh2U1.ParmID = Nothing
		Me.cmbTypOutpCh2U1.ParmName = Nothing
		Me.cmbTypOutpCh2U1.Size = New System.Drawing.Size(192, 21)
		Me.cmbTypOutpCh2U1.TabIndex = 6
		'
		'cmbNumAveOutpCh2U1
		'
		Me.cmbNumAveOutpCh2U1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbNumAveOutpCh2U1.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh2U1.Name = "cmbNumAveOutpCh2U1"
		Me.cmbNumAveOutpCh2U1.ParmID = Nothing
		Me.cmbNumAveOutpCh2U1.ParmName = Nothing
		Me.cmbNumAveOutpCh2U1.Size = New System.Drawing.Size(192, 21)
		Me.cmbNumAveOutpCh2U1.TabIndex = 7
		'
		'LblTypOutpCh2U1
		'
		Me.LblTypOutpCh2U1.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh2U1.Name = "LblTypOutpCh2U1"
		Me.LblTypOutpCh2U1.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh2U1.TabIndex = 19
		Me.LblTypOutpCh2U1.Text = "&Type:"
		'
		'LblNumAveOutpCh2U1
		'
		Me.LblNumAveOutpCh2U1.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh2U1.Name = "LblNumAveOutpCh2U1"
		Me.LblNumAveOutpCh2U1.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh2U1.TabIndex = 21
		Me.LblNumAveOutpCh2U1.Text = "Number of &Averages:"
		'
		'LblOutputCh2U1
		'
		Me.LblOutputCh2U1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh2U1.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh2U1.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh2U1.Name = "LblOutputCh2U1"
		Me.LblOutputCh2U1.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh2U1.TabIndex = 18
		Me.LblOutputCh2U1.Text = "Output && Interference Ratio :"
		'
		'LblInputCh2U1
		'
		Me.LblInputCh2U1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh2U1.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh2U1.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh2U1.Name = "LblInputCh2U1"
		Me.LblInputCh2U1.Size = New System.Drawing.Size(40, 16)
		Me.LblInputCh2U1.TabIndex = 15
		Me.LblInputCh2U1.Text = "Input :"
		'
		'grpCh2DebugU1
		'
		Me.grpCh2DebugU1.Controls.Add(Me.cmdCh2DebugClearU1)
		Me.grpCh2DebugU1.Controls.Add(Me.lblCh2DebugOverloadU1)
		Me.grpCh2DebugU1.Controls.Add(Me.lblCh2DebugOutputU1)
		Me.grpCh2DebugU1.Controls.Add(Me.lblCh2DebugInputU1)
		Me.grpCh2DebugU1.Controls.Add(Me.lblCh2DebugOverloadLblU1)
		Me.grpCh2DebugU1.Controls.Add(Me.lblCh2DebugOutputLblU1)
		Me.grpCh2DebugU1.Controls.Add(Me.lblCh2DebugInputLblU1)
		Me.grpCh2DebugU1.Controls.Add(Me.cmdCh2DebugRefreshU1)
		Me.grpCh2DebugU1.Location = New System.Drawing.Point(8, 240)
		Me.grpCh2DebugU1.Name = "grpCh2DebugU1"
		Me.grpCh2DebugU1.Size = New System.Drawing.Size(312, 88)
		Me.grpCh2DebugU1.TabIndex = 9
		Me.grpCh2DebugU1.TabStop = False
		Me.grpCh2DebugU1.Text = "Debug"
		'
		'cmdCh2DebugClearU1
		'
		Me.cmdCh2DebugClearU1.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh2DebugClearU1.Name = "cmdCh2DebugClearU1"
		Me.cmdCh2DebugClearU1.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh2DebugClearU1.TabIndex = 1
		Me.cmdCh2DebugClearU1.Text = "Clear ->"
		'
		'lblCh2DebugOverloadU1
		'
		Me.lblCh2DebugOverloadU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugOverloadU1.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh2DebugOverloadU1.Name = "lblCh2DebugOverloadU1"
		Me.lblCh2DebugOverloadU1.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugOverloadU1.TabIndex = 7
		Me.lblCh2DebugOverloadU1.Text = "False"
		'
		'lblCh2DebugOutputU1
		'
		Me.lblCh2DebugOutputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugOutputU1.Location = New System.Drawing.Point(240, 40)
		Me.lblCh2DebugOutputU1.Name = "lblCh2DebugOutputU1"
		Me.lblCh2DebugOutputU1.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugOutputU1.TabIndex = 4
		Me.lblCh2DebugOutputU1.Text = "0.0"
		'
		'lblCh2DebugInputU1
		'
		Me.lblCh2DebugInputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugInputU1.Location = New System.Drawing.Point(240, 16)
		Me.lblCh2DebugInputU1.Name = "lblCh2DebugInputU1"
		Me.lblCh2DebugInputU1.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugInputU1.TabIndex = 2
		Me.lblCh2DebugInputU1.Text = "0.0"
		'
		'lblCh2DebugOverloadLblU1
		'
		Me.lblCh2DebugOverloadLblU1.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh2DebugOverloadLblU1.Name = "lblCh2DebugOverloadLblU1"
		Me.lblCh2DebugOverloadLblU1.Size = New System.Drawing.Size(80, 16)
		Me.lblCh2DebugOverloadLblU1.TabIndex = 6
		Me.lblCh2DebugOverloadLblU1.Text = "IsOverloaded:"
		'
		'lblCh2DebugOutputLblU1
		'
		Me.lblCh2DebugOutputLblU1.Location = New System.Drawing.Point(120, 40)
		Me.lblCh2DebugOutputLblU1.Name = "lblCh2DebugOutputLblU1"
		Me.lblCh2DebugOutputLblU1.Size = New System.Drawing.Size(120, 16)
		Me.lblCh2DebugOutputLblU1.TabIndex = 3
		Me.lblCh2DebugOutputLblU1.Text = "CurrMeasOutputLevel:"
		'
		'lblCh2DebugInputLblU1
		'
		Me.lblCh2DebugInputLblU1.Location = New System.Drawing.Point(120, 16)
		Me.lblCh2DebugInputLblU1.Name = "lblCh2DebugInputLblU1"
		Me.lblCh2DebugInputLblU1.Size = New System.Drawing.Size(112, 16)
		Me.lblCh2DebugInputLblU1.TabIndex = 1
		Me.lblCh2DebugInputLblU1.Text = "CurrMeasInputLevel:"
		'
		'cmdCh2DebugRefreshU1
		'
		Me.cmdCh2DebugRefreshU1.Location = New System.Drawing.Point(12, 16)
		Me.cmdCh2DebugRefreshU1.Name = "cmdCh2DebugRefreshU1"
		Me.cmdCh2DebugRefreshU1.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh2DebugRefreshU1.TabIndex = 0
		Me.cmdCh2DebugRefreshU1.Text = "Refresh"
		'
		'lblCh2TrigThreshLblU1
		'
		Me.lblCh2TrigThreshLblU1.Location = New System.Drawing.Point(240, 56)
		Me.lblCh2TrigThreshLblU1.Name = "lblCh2TrigThreshLblU1"
		Me.lblCh2TrigThreshLblU1.Size = New System.Drawing.Size(40, 20)
		Me.lblCh2TrigThreshLblU1.TabIndex = 8
		Me.lblCh2TrigThreshLblU1.Text = "dBm"
		Me.lblCh2TrigThreshLblU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmdCh2TrigDownU1
		'
		Me.cmdCh2TrigDownU1.Image = CType(resources.GetObject("cmdCh2TrigDownU1.Image"), System.Drawing.Image)
		Me.cmdCh2TrigDownU1.Location = New System.Drawing.Point(208, PIXEL_POS)
		Me.cmdCh2TrigDownU1.Name = "cmdCh2TrigDownU1"
		Me.cmdCh2TrigDownU1.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh2TrigDownU1.TabIndex = 3
		Me.cmdCh2TrigDownU1.TabStop = False
		'
		'cmdCh2TrigUpU1
		'
		Me.cmdCh2TrigUpU1.Image = CType(resources.GetObject("cmdCh2TrigUpU1.Image"), System.Drawing.Image)
		InitializeComponentPart2()
		InitializeComponentPart3()
		InitializeComponentPart4()
	End Sub
End Class
