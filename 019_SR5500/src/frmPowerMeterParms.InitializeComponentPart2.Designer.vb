Option Strict Off
Option Explicit On
Imports TestKitCustomControlLib

Partial Public Class frmPowerMeterParms
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPowerMeterParms))
		Me.cmdCh2TrigUpU1.Location = New System.Drawing.Point(208, 56)
		Me.cmdCh2TrigUpU1.Name = "cmdCh2TrigUpU1"
		Me.cmdCh2TrigUpU1.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh2TrigUpU1.TabIndex = 2
		Me.cmdCh2TrigUpU1.TabStop = False
		Me.txtCh2TrigThreshU1.Location = New System.Drawing.Point(128, 56)
		Me.txtCh2TrigThreshU1.MaxVals = Nothing
		Me.txtCh2TrigThreshU1.MinVals = Nothing
		Me.txtCh2TrigThreshU1.Name = "txtCh2TrigThreshU1"
		Me.txtCh2TrigThreshU1.ParmID = Nothing
		Me.txtCh2TrigThreshU1.ParmName = Nothing
		Me.txtCh2TrigThreshU1.Size = New System.Drawing.Size(80, 20)
		Me.txtCh2TrigThreshU1.TabIndex = 1
		Me.txtCh2TrigThreshU1.Text = ""
		Me.cmbCh2MeasTypeU1.Location = New System.Drawing.Point(128, 24)
		Me.cmbCh2MeasTypeU1.Name = "cmbCh2MeasTypeU1"
		Me.cmbCh2MeasTypeU1.ParmID = Nothing
		Me.cmbCh2MeasTypeU1.ParmName = Nothing
		Me.cmbCh2MeasTypeU1.Size = New System.Drawing.Size(128, 21)
		Me.cmbCh2MeasTypeU1.TabIndex = 0
		Me.cmbCh2NumAvgsU1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbCh2NumAvgsU1.Location = New System.Drawing.Point(128, 136)
		Me.cmbCh2NumAvgsU1.Name = "cmbCh2NumAvgsU1"
		Me.cmbCh2NumAvgsU1.ParmID = Nothing
		Me.cmbCh2NumAvgsU1.ParmName = Nothing
		Me.cmbCh2NumAvgsU1.Size = New System.Drawing.Size(192, 21)
		Me.cmbCh2NumAvgsU1.TabIndex = 5
		Me.lblCh2TrigThreshU1.Location = New System.Drawing.Point(16, 56)
		Me.lblCh2TrigThreshU1.Name = "lblCh2TrigThreshU1"
		Me.lblCh2TrigThreshU1.Size = New System.Drawing.Size(104, 20)
		Me.lblCh2TrigThreshU1.TabIndex = 4
		Me.lblCh2TrigThreshU1.Text = "Trigger Threshold:"
		Me.lblCh2TrigThreshU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh2NumAvgsU1.Location = New System.Drawing.Point(16, 136)
		Me.lblCh2NumAvgsU1.Name = "lblCh2NumAvgsU1"
		Me.lblCh2NumAvgsU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2NumAvgsU1.TabIndex = 2
		Me.lblCh2NumAvgsU1.Text = "Number of Averages:"
		Me.lblCh2NumAvgsU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh2MeasTypeU1.Location = New System.Drawing.Point(16, 24)
		Me.lblCh2MeasTypeU1.Name = "lblCh2MeasTypeU1"
		Me.lblCh2MeasTypeU1.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2MeasTypeU1.TabIndex = 0
		Me.lblCh2MeasTypeU1.Text = "Measurement Type:"
		Me.lblCh2MeasTypeU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDebug.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmdDebug.Location = New System.Drawing.Point(356, 448)
		Me.cmdDebug.Name = "cmdDebug"
		Me.cmdDebug.Size = New System.Drawing.Size(88, 32)
		Me.cmdDebug.TabIndex = 3
		Me.cmdDebug.Text = "Debug>>>"
		Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(604, 448)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(88, 32)
		Me.cmdCancel.TabIndex = 0
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmdOK.Location = New System.Drawing.Point(504, 448)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(88, 32)
		Me.cmdOK.TabIndex = 2
		Me.cmdOK.Text = "&OK"
		Me.tabcUnits.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		  Or System.Windows.Forms.AnchorStyles.Left) _
		  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.tabcUnits.Controls.Add(Me.TabU1)
		Me.tabcUnits.Controls.Add(Me.TabU2)
		Me.tabcUnits.Controls.Add(Me.TabU3)
		Me.tabcUnits.Controls.Add(Me.TabU4)
		Me.tabcUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tabcUnits.Location = New System.Drawing.Point(8, 8)
		Me.tabcUnits.Name = "tabcUnits"
		Me.tabcUnits.SelectedIndex = 0
		Me.tabcUnits.Size = New System.Drawing.Size(684, 432)
		Me.tabcUnits.TabIndex = 1
		Me.TabU1.Controls.Add(Me.grpCh1U1)
		Me.TabU1.Controls.Add(Me.grpCh2U1)
		Me.TabU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TabU1.Location = New System.Drawing.Point(4, 22)
		Me.TabU1.Name = "TabU1"
		Me.TabU1.Size = New System.Drawing.Size(676, 406)
		Me.TabU1.TabIndex = 0
		Me.TabU1.Text = "     Unit 1     "
		Me.TabU2.Controls.Add(Me.grpCh1U2)
		Me.TabU2.Controls.Add(Me.grpCh2U2)
		Me.TabU2.Location = New System.Drawing.Point(4, 22)
		Me.TabU2.Name = "TabU2"
		Me.TabU2.Size = New System.Drawing.Size(676, 406)
		Me.TabU2.TabIndex = 1
		Me.TabU2.Text = "     Unit 2     "
		Me.grpCh1U2.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.grpCh1U2.Controls.Add(Me.Label3)
		Me.grpCh1U2.Controls.Add(Me.txtbCh1DutyCycleU2)
		Me.grpCh1U2.Controls.Add(Me.lblCh1DutyCycleU2)
		Me.grpCh1U2.Controls.Add(Me.cmbTypOutpCh1U2)
		Me.grpCh1U2.Controls.Add(Me.cmbNumAveOutpCh1U2)
		Me.grpCh1U2.Controls.Add(Me.LblNumAveOutpCh1U2)
		Me.grpCh1U2.Controls.Add(Me.LblOutputCh1U2)
		Me.grpCh1U2.Controls.Add(Me.LblInputCh1U2)
		Me.grpCh1U2.Controls.Add(Me.LblTypOutpCh1U2)
		Me.grpCh1U2.Controls.Add(Me.grpCh1DebugU2)
		Me.grpCh1U2.Controls.Add(Me.lblCh1TrigThreshLblU2)
		Me.grpCh1U2.Controls.Add(Me.cmdCh1TrigDownU2)
		Me.grpCh1U2.Controls.Add(Me.cmdCh1TrigUpU2)
		Me.grpCh1U2.Controls.Add(Me.txtCh1TrigThreshU2)
		Me.grpCh1U2.Controls.Add(Me.cmbCh1MeasTypeU2)
		Me.grpCh1U2.Controls.Add(Me.cmbCh1NumAvgsU2)
		Me.grpCh1U2.Controls.Add(Me.lblCh1TrigThreshU2)
		Me.grpCh1U2.Controls.Add(Me.lblCh1NumAvgsU2)
		Me.grpCh1U2.Controls.Add(Me.lblCh1MeasTypeU2)
		Me.grpCh1U2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpCh1U2.Location = New System.Drawing.Point(6, 8)
		Me.grpCh1U2.Name = "grpCh1U2"
		Me.grpCh1U2.Size = New System.Drawing.Size(328, 392)
		Me.grpCh1U2.TabIndex = 0
		Me.grpCh1U2.TabStop = False
		Me.grpCh1U2.Text = "Channel 1"
		Me.Label3.Location = New System.Drawing.Point(176, 88)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(16, 20)
		Me.Label3.TabIndex = 75
		Me.Label3.Text = "%"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtbCh1DutyCycleU2.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh1DutyCycleU2.MaxVals = Nothing
		Me.txtbCh1DutyCycleU2.MinVals = Nothing
		Me.txtbCh1DutyCycleU2.Name = "txtbCh1DutyCycleU2"
		Me.txtbCh1DutyCycleU2.ParmID = Nothing
		Me.txtbCh1DutyCycleU2.ParmName = Nothing
		Me.txtbCh1DutyCycleU2.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh1DutyCycleU2.TabIndex = 4
		Me.txtbCh1DutyCycleU2.Text = ""
		Me.lblCh1DutyCycleU2.Location = New System.Drawing.Point(16, 88)
		Me.lblCh1DutyCycleU2.Name = "lblCh1DutyCycleU2"
		Me.lblCh1DutyCycleU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1DutyCycleU2.TabIndex = 74
		Me.lblCh1DutyCycleU2.Text = "Duty Cycle:"
		Me.lblCh1DutyCycleU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmbTypOutpCh1U2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbTypOutpCh1U2.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh1U2.Name = "cmbTypOutpCh1U2"
		Me.cmbTypOutpCh1U2.ParmID = Nothing
		Me.cmbTypOutpCh1U2.ParmName = Nothing
		Me.cmbTypOutpCh1U2.Size = New System.Drawing.Size(192, 20)
		Me.cmbTypOutpCh1U2.TabIndex = 6
		Me.cmbNumAveOutpCh1U2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbNumAveOutpCh1U2.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh1U2.Name = "cmbNumAveOutpCh1U2"
		Me.cmbNumAveOutpCh1U2.ParmID = Nothing
		Me.cmbNumAveOutpCh1U2.ParmName = Nothing
		Me.cmbNumAveOutpCh1U2.Size = New System.Drawing.Size(192, 20)
		Me.cmbNumAveOutpCh1U2.TabIndex = 7
		Me.LblNumAveOutpCh1U2.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh1U2.Name = "LblNumAveOutpCh1U2"
		Me.LblNumAveOutpCh1U2.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh1U2.TabIndex = 21
		Me.LblNumAveOutpCh1U2.Text = "Number of &Averages:"
		Me.LblNumAveOutpCh1U2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.LblOutputCh1U2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh1U2.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh1U2.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh1U2.Name = "LblOutputCh1U2"
		Me.LblOutputCh1U2.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh1U2.TabIndex = 18
		Me.LblOutputCh1U2.Text = "Output && Interference Ratio :"
		Me.LblInputCh1U2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh1U2.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh1U2.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh1U2.Name = "LblInputCh1U2"
		Me.LblInputCh1U2.Size = New System.Drawing.Size(48, 16)
		Me.LblInputCh1U2.TabIndex = 15
		Me.LblInputCh1U2.Text = "Input :"
		Me.LblTypOutpCh1U2.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh1U2.Name = "LblTypOutpCh1U2"
		Me.LblTypOutpCh1U2.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh1U2.TabIndex = 19
		Me.LblTypOutpCh1U2.Text = "&Type:"
		Me.LblTypOutpCh1U2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.grpCh1DebugU2.Controls.Add(Me.cmdCh1DebugClearU2)
		Me.grpCh1DebugU2.Controls.Add(Me.lblCh1DebugOverloadU2)
		Me.grpCh1DebugU2.Controls.Add(Me.lblCh1DebugOutputU2)
		Me.grpCh1DebugU2.Controls.Add(Me.lblCh1DebugInputU2)
		Me.grpCh1DebugU2.Controls.Add(Me.lblCh1DebugOverloadLblU2)
		Me.grpCh1DebugU2.Controls.Add(Me.lblCh1DebugOutputLblU2)
		Me.grpCh1DebugU2.Controls.Add(Me.lblCh1DebugInputLblU2)
		Me.grpCh1DebugU2.Controls.Add(Me.cmdCh1DebugRefreshU2)
		Me.grpCh1DebugU2.Location = New System.Drawing.Point(8, 240)
		Me.grpCh1DebugU2.Name = "grpCh1DebugU2"
		Me.grpCh1DebugU2.Size = New System.Drawing.Size(312, 88)
		Me.grpCh1DebugU2.TabIndex = 8
		Me.grpCh1DebugU2.TabStop = False
		Me.grpCh1DebugU2.Text = "Debug"
		Me.cmdCh1DebugClearU2.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh1DebugClearU2.Name = "cmdCh1DebugClearU2"
		Me.cmdCh1DebugClearU2.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugClearU2.TabIndex = 1
		Me.cmdCh1DebugClearU2.Text = "Clear ->"
		Me.lblCh1DebugOverloadU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOverloadU2.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh1DebugOverloadU2.Name = "lblCh1DebugOverloadU2"
		Me.lblCh1DebugOverloadU2.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOverloadU2.TabIndex = 7
		Me.lblCh1DebugOverloadU2.Text = "False"
		Me.lblCh1DebugOutputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOutputU2.Location = New System.Drawing.Point(240, 40)
		Me.lblCh1DebugOutputU2.Name = "lblCh1DebugOutputU2"
		Me.lblCh1DebugOutputU2.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOutputU2.TabIndex = 4
		Me.lblCh1DebugOutputU2.Text = "0.0"
		Me.lblCh1DebugInputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugInputU2.Location = New System.Drawing.Point(240, 16)
		Me.lblCh1DebugInputU2.Name = "lblCh1DebugInputU2"
		Me.lblCh1DebugInputU2.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugInputU2.TabIndex = 2
		Me.lblCh1DebugInputU2.Text = "0.0"
		Me.lblCh1DebugOverloadLblU2.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh1DebugOverloadLblU2.Name = "lblCh1DebugOverloadLblU2"
		Me.lblCh1DebugOverloadLblU2.Size = New System.Drawing.Size(80, 16)
		Me.lblCh1DebugOverloadLblU2.TabIndex = 6
		Me.lblCh1DebugOverloadLblU2.Text = "IsOverloaded:"
		Me.lblCh1DebugOutputLblU2.Location = New System.Drawing.Point(120, 40)
		Me.lblCh1DebugOutputLblU2.Name = "lblCh1DebugOutputLblU2"
		Me.lblCh1DebugOutputLblU2.Size = New System.Drawing.Size(120, 16)
		Me.lblCh1DebugOutputLblU2.TabIndex = 3
		Me.lblCh1DebugOutputLblU2.Text = "CurrMeasOutputLevel:"
		Me.lblCh1DebugInputLblU2.Location = New System.Drawing.Point(120, 16)
		Me.lblCh1DebugInputLblU2.Name = "lblCh1DebugInputLblU2"
		Me.lblCh1DebugInputLblU2.Size = New System.Drawing.Size(112, 16)
		Me.lblCh1DebugInputLblU2.TabIndex = 1
		Me.lblCh1DebugInputLblU2.Text = "CurrMeasInputLevel:"
		Me.cmdCh1DebugRefreshU2.Location = New System.Drawing.Point(12, 16)
		Me.cmdCh1DebugRefreshU2.Name = "cmdCh1DebugRefreshU2"
		Me.cmdCh1DebugRefreshU2.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugRefreshU2.TabIndex = 0
		Me.cmdCh1DebugRefreshU2.Text = "Refresh"
		Me.lblCh1TrigThreshLblU2.Location = New System.Drawing.Point(240, 56)
		Me.lblCh1TrigThreshLblU2.Name = "lblCh1TrigThreshLblU2"
		Me.lblCh1TrigThreshLblU2.Size = New System.Drawing.Size(40, 20)
		Me.lblCh1TrigThreshLblU2.TabIndex = 8
		Me.lblCh1TrigThreshLblU2.Text = "dBm"
		Me.lblCh1TrigThreshLblU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCh1TrigDownU2.Image = CType(resources.GetObject("cmdCh1TrigDownU2.Image"), System.Drawing.Image)
		Me.cmdCh1TrigDownU2.Location = New System.Drawing.Point(216, PIXEL_POS)
		Me.cmdCh1TrigDownU2.Name = "cmdCh1TrigDownU2"
		Me.cmdCh1TrigDownU2.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh1TrigDownU2.TabIndex = 3
		Me.cmdCh1TrigDownU2.TabStop = False
		Me.cmdCh1TrigUpU2.Image = CType(resources.GetObject("cmdCh1TrigUpU2.Image"), System.Drawing.Image)
		Me.cmdCh1TrigUpU2.Location = New System.Drawing.Point(216, 56)
		Me.cmdCh1TrigUpU2.Name = "cmdCh1TrigUpU2"
		Me.cmdCh1TrigUpU2.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh1TrigUpU2.TabIndex = 2
		Me.cmdCh1TrigUpU2.TabStop = False
		Me.txtCh1TrigThreshU2.Location = New System.Drawing.Point(128, 56)
		Me.txtCh1TrigThreshU2.MaxVals = Nothing
		Me.txtCh1TrigThreshU2.MinVals = Nothing
		Me.txtCh1TrigThreshU2.Name = "txtCh1TrigThreshU2"
		Me.txtCh1TrigThreshU2.ParmID = Nothing
		Me.txtCh1TrigThreshU2.ParmName = Nothing
		Me.txtCh1TrigThreshU2.Size = New System.Drawing.Size(88, 20)
		Me.txtCh1TrigThreshU2.TabIndex = 1
		Me.txtCh1TrigThreshU2.Text = ""
		Me.cmbCh1MeasTypeU2.Location = New System.Drawing.Point(128, 24)
		Me.cmbCh1MeasTypeU2.Name = "cmbCh1MeasTypeU2"
		Me.cmbCh1MeasTypeU2.ParmID = Nothing
		Me.cmbCh1MeasTypeU2.ParmName = Nothing
		Me.cmbCh1MeasTypeU2.Size = New System.Drawing.Size(128, 21)
		Me.cmbCh1MeasTypeU2.TabIndex = 0
		Me.cmbCh1NumAvgsU2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbCh1NumAvgsU2.Location = New System.Drawing.Point(128, 136)
		Me.cmbCh1NumAvgsU2.Name = "cmbCh1NumAvgsU2"
		Me.cmbCh1NumAvgsU2.ParmID = Nothing
		Me.cmbCh1NumAvgsU2.ParmName = Nothing
		Me.cmbCh1NumAvgsU2.Size = New System.Drawing.Size(192, 20)
		Me.cmbCh1NumAvgsU2.TabIndex = 5
		Me.lblCh1TrigThreshU2.Location = New System.Drawing.Point(16, 56)
		Me.lblCh1TrigThreshU2.Name = "lblCh1TrigThreshU2"
		Me.lblCh1TrigThreshU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1TrigThreshU2.TabIndex = 4
		Me.lblCh1TrigThreshU2.Text = "Trigger Threshold:"
		Me.lblCh1TrigThreshU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh1NumAvgsU2.Location = New System.Drawing.Point(16, 136)
		Me.lblCh1NumAvgsU2.Name = "lblCh1NumAvgsU2"
		Me.lblCh1NumAvgsU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1NumAvgsU2.TabIndex = 2
		Me.lblCh1NumAvgsU2.Text = "Number of Averages:"
		Me.lblCh1NumAvgsU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh1MeasTypeU2.Location = New System.Drawing.Point(16, 24)
		Me.lblCh1MeasTypeU2.Name = "lblCh1MeasTypeU2"
		Me.lblCh1MeasTypeU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1MeasTypeU2.TabIndex = 0
		Me.lblCh1MeasTypeU2.Text = "Measurement Type:"
		Me.lblCh1MeasTypeU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.grpCh2U2.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.grpCh2U2.Controls.Add(Me.Label4)
		Me.grpCh2U2.Controls.Add(Me.txtbCh2DutyCycleU2)
		Me.grpCh2U2.Controls.Add(Me.lblCh2DutyCycleU2)
		Me.grpCh2U2.Controls.Add(Me.cmbTypOutpCh2U2)
		Me.grpCh2U2.Controls.Add(Me.cmbNumAveOutpCh2U2)
		Me.grpCh2U2.Controls.Add(Me.LblTypOutpCh2U2)
		Me.grpCh2U2.Controls.Add(Me.LblNumAveOutpCh2U2)
		Me.grpCh2U2.Controls.Add(Me.LblOutputCh2U2)
		Me.grpCh2U2.Controls.Add(Me.LblInputCh2U2)
		Me.grpCh2U2.Controls.Add(Me.grpCh2DebugU2)
		Me.grpCh2U2.Controls.Add(Me.lblCh2TrigThreshLblU2)
		Me.grpCh2U2.Controls.Add(Me.cmdCh2TrigDownU2)
		Me.grpCh2U2.Controls.Add(Me.cmdCh2TrigUpU2)
		Me.grpCh2U2.Controls.Add(Me.txtCh2TrigThreshU2)
		Me.grpCh2U2.Controls.Add(Me.cmbCh2MeasTypeU2)
		Me.grpCh2U2.Controls.Add(Me.cmbCh2NumAvgsU2)
		Me.grpCh2U2.Controls.Add(Me.lblCh2TrigThreshU2)
		Me.grpCh2U2.Controls.Add(Me.lblCh2NumAvgsU2)
		Me.grpCh2U2.Controls.Add(Me.lblCh2MeasTypeU2)
		Me.grpCh2U2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpCh2U2.Location = New System.Drawing.Point(342, 8)
		Me.grpCh2U2.Name = "grpCh2U2"
		Me.grpCh2U2.Size = New System.Drawing.Size(328, 392)
		Me.grpCh2U2.TabIndex = 1
		Me.grpCh2U2.TabStop = False
		Me.grpCh2U2.Text = "Channel 2"
		Me.Label4.Location = New System.Drawing.Point(176, 88)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(16, 20)
		Me.Label4.TabIndex = 75
		Me.Label4.Text = "%"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtbCh2DutyCycleU2.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh2DutyCycleU2.MaxVals = Nothing
		Me.txtbCh2DutyCycleU2.MinVals = Nothing
		Me.txtbCh2DutyCycleU2.Name = "txtbCh2DutyCycleU2"
		Me.txtbCh2DutyCycleU2.ParmID = Nothing
		Me.txtbCh2DutyCycleU2.ParmName = Nothing
		Me.txtbCh2DutyCycleU2.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh2DutyCycleU2.TabIndex = 4
		Me.txtbCh2DutyCycleU2.Text = ""
		Me.lblCh2DutyCycleU2.Location = New System.Drawing.Point(16, 88)
		Me.lblCh2DutyCycleU2.Name = "lblCh2DutyCycleU2"
		Me.lblCh2DutyCycleU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2DutyCycleU2.TabIndex = 74
		Me.lblCh2DutyCycleU2.Text = "Duty Cycle:"
		Me.lblCh2DutyCycleU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmbTypOutpCh2U2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbTypOutpCh2U2.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh2U2.Name = "cmbTypOutpCh2U2"
		Me.cmbTypOutpCh2U2.ParmID = Nothing
		Me.cmbTypOutpCh2U2.ParmName = Nothing
		Me.cmbTypOutpCh2U2.Size = New System.Drawing.Size(192, 20)
		Me.cmbTypOutpCh2U2.TabIndex = 6
		Me.cmbNumAveOutpCh2U2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbNumAveOutpCh2U2.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh2U2.Name = "cmbNumAveOutpCh2U2"
		Me.cmbNumAveOutpCh2U2.ParmID = Nothing
		Me.cmbNumAveOutpCh2U2.ParmName = Nothing
		Me.cmbNumAveOutpCh2U2.Size = New System.Drawing.Size(192, 20)
		Me.cmbNumAveOutpCh2U2.TabIndex = 7
		Me.LblTypOutpCh2U2.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh2U2.Name = "LblTypOutpCh2U2"
		Me.LblTypOutpCh2U2.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh2U2.TabIndex = 19
		Me.LblTypOutpCh2U2.Text = "&Type:"
		Me.LblNumAveOutpCh2U2.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh2U2.Name = "LblNumAveOutpCh2U2"
		Me.LblNumAveOutpCh2U2.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh2U2.TabIndex = 21
		Me.LblNumAveOutpCh2U2.Text = "Number of &Averages:"
		Me.LblOutputCh2U2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh2U2.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh2U2.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh2U2.Name = "LblOutputCh2U2"
		Me.LblOutputCh2U2.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh2U2.TabIndex = 18
		Me.LblOutputCh2U2.Text = "Output && Interference Ratio :"
		Me.LblInputCh2U2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh2U2.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh2U2.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh2U2.Name = "LblInputCh2U2"
		Me.LblInputCh2U2.Size = New System.Drawing.Size(40, 16)
		Me.LblInputCh2U2.TabIndex = 15
		Me.LblInputCh2U2.Text = "Input :"
		Me.grpCh2DebugU2.Controls.Add(Me.cmdCh2DebugClearU2)
		Me.grpCh2DebugU2.Controls.Add(Me.lblCh2DebugOverloadU2)
		Me.grpCh2DebugU2.Controls.Add(Me.lblCh2DebugOutputU2)
		Me.grpCh2DebugU2.Controls.Add(Me.lblCh2DebugInputU2)
		Me.grpCh2DebugU2.Controls.Add(Me.lblCh2DebugOverloadLblU2)
		Me.grpCh2DebugU2.Controls.Add(Me.lblCh2DebugOutputLblU2)
		Me.grpCh2DebugU2.Controls.Add(Me.lblCh2DebugInputLblU2)
		Me.grpCh2DebugU2.Controls.Add(Me.cmdCh2DebugRefreshU2)
		Me.grpCh2DebugU2.Location = New System.Drawing.Point(8, 240)
		Me.grpCh2DebugU2.Name = "grpCh2DebugU2"
		Me.grpCh2DebugU2.Size = New System.Drawing.Size(312, 88)
		Me.grpCh2DebugU2.TabIndex = 8
		Me.grpCh2DebugU2.TabStop = False
		Me.grpCh2DebugU2.Text = "Debug"
		Me.cmdCh2DebugClearU2.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh2DebugClearU2.Name = "cmdCh2DebugClearU2"
		Me.cmdCh2DebugClearU2.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh2DebugClearU2.TabIndex = 1
		Me.cmdCh2DebugClearU2.Text = "Clear ->"
		Me.lblCh2DebugOverloadU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugOverloadU2.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh2DebugOverloadU2.Name = "lblCh2DebugOverloadU2"
		Me.lblCh2DebugOverloadU2.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugOverloadU2.TabIndex = 7
		Me.lblCh2DebugOverloadU2.Text = "False"
		Me.lblCh2DebugOutputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugOutputU2.Location = New System.Drawing.Point(240, 40)
		Me.lblCh2DebugOutputU2.Name = "lblCh2DebugOutputU2"
		Me.lblCh2DebugOutputU2.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugOutputU2.TabIndex = 4
		Me.lblCh2DebugOutputU2.Text = "0.0"
		Me.lblCh2DebugInputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugInputU2.Location = New System.Drawing.Point(240, 16)
		Me.lblCh2DebugInputU2.Name = "lblCh2DebugInputU2"
		Me.lblCh2DebugInputU2.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugInputU2.TabIndex = 2
		Me.lblCh2DebugInputU2.Text = "0.0"
		Me.lblCh2DebugOverloadLblU2.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh2DebugOverloadLblU2.Name = "lblCh2DebugOverloadLblU2"
		Me.lblCh2DebugOverloadLblU2.Size = New System.Drawing.Size(80, 16)
		Me.lblCh2DebugOverloadLblU2.TabIndex = 6
		Me.lblCh2DebugOverloadLblU2.Text = "IsOverloaded:"
		Me.lblCh2DebugOutputLblU2.Location = New System.Drawing.Point(120, 40)
		Me.lblCh2DebugOutputLblU2.Name = "lblCh2DebugOutputLblU2"
		Me.lblCh2DebugOutputLblU2.Size = New System.Drawing.Size(120, 16)
		Me.lblCh2DebugOutputLblU2.TabIndex = 3
		Me.lblCh2DebugOutputLblU2.Text = "CurrMeasOutputLevel:"
		Me.lblCh2DebugInputLblU2.Location = New System.Drawing.Point(120, 16)
		Me.lblCh2DebugInputLblU2.Name = "lblCh2DebugInputLblU2"
		Me.lblCh2DebugInputLblU2.Size = New System.Drawing.Size(112, 16)
		Me.lblCh2DebugInputLblU2.TabIndex = 1
		Me.lblCh2DebugInputLblU2.Text = "CurrMeasInputLevel:"
		Me.cmdCh2DebugRefreshU2.Location = New System.Drawing.Point(12, 16)
		Me.cmdCh2DebugRefreshU2.Name = "cmdCh2DebugRefreshU2"
		Me.cmdCh2DebugRefreshU2.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh2DebugRefreshU2.TabIndex = 0
		Me.cmdCh2DebugRefreshU2.Text = "Refresh"
		Me.lblCh2TrigThreshLblU2.Location = New System.Drawing.Point(240, 56)
		Me.lblCh2TrigThreshLblU2.Name = "lblCh2TrigThreshLblU2"
		Me.lblCh2TrigThreshLblU2.Size = New System.Drawing.Size(40, 20)
		Me.lblCh2TrigThreshLblU2.TabIndex = 8
		Me.lblCh2TrigThreshLblU2.Text = "dBm"
		Me.lblCh2TrigThreshLblU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCh2TrigDownU2.Image = CType(resources.GetObject("cmdCh2TrigDownU2.Image"), System.Drawing.Image)
		Me.cmdCh2TrigDownU2.Location = New System.Drawing.Point(208, PIXEL_POS)
		Me.cmdCh2TrigDownU2.Name = "cmdCh2TrigDownU2"
		Me.cmdCh2TrigDownU2.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh2TrigDownU2.TabIndex = 3
		Me.cmdCh2TrigDownU2.TabStop = False
		Me.cmdCh2TrigUpU2.Image = CType(resources.GetObject("cmdCh2TrigUpU2.Image"), System.Drawing.Image)
		Me.cmdCh2TrigUpU2.Location = New System.Drawing.Point(208, 56)
		Me.cmdCh2TrigUpU2.Name = "cmdCh2TrigUpU2"
		Me.cmdCh2TrigUpU2.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh2TrigUpU2.TabIndex = 2
		Me.cmdCh2TrigUpU2.TabStop = False
		Me.txtCh2TrigThreshU2.Location = New System.Drawing.Point(128, 56)
		Me.txtCh2TrigThreshU2.MaxVals = Nothing
		Me.txtCh2TrigThreshU2.MinVals = Nothing
		Me.txtCh2TrigThreshU2.Name = "txtCh2TrigThreshU2"
		Me.txtCh2TrigThreshU2.ParmID = Nothing
		Me.txtCh2TrigThreshU2.ParmName = Nothing
		Me.txtCh2TrigThreshU2.Size = New System.Drawing.Size(80, 20)
		Me.txtCh2TrigThreshU2.TabIndex = 1
		Me.txtCh2TrigThreshU2.Text = ""
		Me.cmbCh2MeasTypeU2.Location = New System.Drawing.Point(128, 24)
		Me.cmbCh2MeasTypeU2.Name = "cmbCh2MeasTypeU2"
		Me.cmbCh2MeasTypeU2.ParmID = Nothing
		Me.cmbCh2MeasTypeU2.ParmName = Nothing
		Me.cmbCh2MeasTypeU2.Size = New System.Drawing.Size(128, 21)
		Me.cmbCh2MeasTypeU2.TabIndex = 0
		Me.cmbCh2NumAvgsU2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmbCh2NumAvgsU2.Location = New System.Drawing.Point(128, 136)
		Me.cmbCh2NumAvgsU2.Name = "cmbCh2NumAvgsU2"
		Me.cmbCh2NumAvgsU2.ParmID = Nothing
		Me.cmbCh2NumAvgsU2.ParmName = Nothing
		Me.cmbCh2NumAvgsU2.Size = New System.Drawing.Size(192, 20)
		Me.cmbCh2NumAvgsU2.TabIndex = 5
		Me.lblCh2TrigThreshU2.Location = New System.Drawing.Point(16, 56)
		Me.lblCh2TrigThreshU2.Name = "lblCh2TrigThreshU2"
		Me.lblCh2TrigThreshU2.Size = New System.Drawing.Size(104, 20)
		Me.lblCh2TrigThreshU2.TabIndex = 4
		Me.lblCh2TrigThreshU2.Text = "Trigger Threshold:"
		Me.lblCh2TrigThreshU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh2NumAvgsU2.Location = New System.Drawing.Point(16, 136)
		Me.lblCh2NumAvgsU2.Name = "lblCh2NumAvgsU2"
		Me.lblCh2NumAvgsU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2NumAvgsU2.TabIndex = 2
		Me.lblCh2NumAvgsU2.Text = "Number of Averages:"
		Me.lblCh2NumAvgsU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh2MeasTypeU2.Location = New System.Drawing.Point(16, 24)
		Me.lblCh2MeasTypeU2.Name = "lblCh2MeasTypeU2"
		Me.lblCh2MeasTypeU2.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2MeasTypeU2.TabIndex = 0
		Me.lblCh2MeasTypeU2.Text = "Measurement Type:"
		Me.lblCh2MeasTypeU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.TabU3.Controls.Add(Me.grpCh1U3)
		Me.TabU3.Controls.Add(Me.grpCh2U3)
		Me.TabU3.Location = New System.Drawing.Point(4, 22)
		Me.TabU3.Name = "TabU3"
		Me.TabU3.Size = New System.Drawing.Size(676, 406)
		Me.TabU3.TabIndex = 2
		Me.TabU3.Text = "     Unit 3     "
		Me.grpCh1U3.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.grpCh1U3.Controls.Add(Me.Label5)
		Me.grpCh1U3.Controls.Add(Me.txtbCh1DutyCycleU3)
		Me.grpCh1U3.Controls.Add(Me.lblCh1DutyCycleU3)
		Me.grpCh1U3.Controls.Add(Me.cmbTypOutpCh1U3)
		Me.grpCh1U3.Controls.Add(Me.cmbNumAveOutpCh1U3)
		Me.grpCh1U3.Controls.Add(Me.LblNumAveOutpCh1U3)
		Me.grpCh1U3.Controls.Add(Me.LblOutputCh1U3)
		Me.grpCh1U3.Controls.Add(Me.LblInputCh1U3)
		Me.grpCh1U3.Controls.Add(Me.LblTypOutpCh1U3)
		Me.grpCh1U3.Controls.Add(Me.grpCh1DebugU3)
		Me.grpCh1U3.Controls.Add(Me.lblCh1TrigThreshLblU3)
		Me.grpCh1U3.Controls.Add(Me.cmdCh1TrigDownU3)
		Me.grpCh1U3.Controls.Add(Me.cmdCh1TrigUpU3)
		Me.grpCh1U3.Controls.Add(Me.txtCh1TrigThreshU3)
		Me.grpCh1U3.Controls.Add(Me.cmbCh1MeasTypeU3)
		Me.grpCh1U3.Controls.Add(Me.cmbCh1NumAvgsU3)
		Me.grpCh1U3.Controls.Add(Me.lblCh1TrigThreshU3)
		Me.grpCh1U3.Controls.Add(Me.lblCh1NumAvgsU3)
		Me.grpCh1U3.Controls.Add(Me.lblCh1MeasTypeU3)
		Me.grpCh1U3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
	End Sub
#End Region
End Class
