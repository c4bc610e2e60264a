Partial Public Class frmPowerMeterParms
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPowerMeterParms))
		Me.grpCh1U3.Location = New System.Drawing.Point(6, 8)
		Me.grpCh1U3.Name = "grpCh1U3"
		Me.grpCh1U3.Size = New System.Drawing.Size(328, 392)
		Me.grpCh1U3.TabIndex = 0
		Me.grpCh1U3.TabStop = False
		Me.grpCh1U3.Text = "Channel 1"
		Me.Label5.Location = New System.Drawing.Point(176, 88)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(16, 20)
		Me.Label5.TabIndex = 75
		Me.Label5.Text = "%"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtbCh1DutyCycleU3.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh1DutyCycleU3.MaxVals = Nothing
		Me.txtbCh1DutyCycleU3.MinVals = Nothing
		Me.txtbCh1DutyCycleU3.Name = "txtbCh1DutyCycleU3"
		Me.txtbCh1DutyCycleU3.ParmID = Nothing
		Me.txtbCh1DutyCycleU3.ParmName = Nothing
		Me.txtbCh1DutyCycleU3.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh1DutyCycleU3.TabIndex = 4
		Me.txtbCh1DutyCycleU3.Text = ""
		Me.lblCh1DutyCycleU3.Location = New System.Drawing.Point(16, 88)
		Me.lblCh1DutyCycleU3.Name = "lblCh1DutyCycleU3"
		Me.lblCh1DutyCycleU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1DutyCycleU3.TabIndex = 74
		Me.lblCh1DutyCycleU3.Text = "Duty Cycle:"
		Me.lblCh1DutyCycleU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmbTypOutpCh1U3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbTypOutpCh1U3.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh1U3.Name = "cmbTypOutpCh1U3"
		Me.cmbTypOutpCh1U3.ParmID = Nothing
		Me.cmbTypOutpCh1U3.ParmName = Nothing
		Me.cmbTypOutpCh1U3.Size = New System.Drawing.Size(192, 20)
		Me.cmbTypOutpCh1U3.TabIndex = 6
		Me.cmbNumAveOutpCh1U3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbNumAveOutpCh1U3.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh1U3.Name = "cmbNumAveOutpCh1U3"
		Me.cmbNumAveOutpCh1U3.ParmID = Nothing
		Me.cmbNumAveOutpCh1U3.ParmName = Nothing
		Me.cmbNumAveOutpCh1U3.Size = New System.Drawing.Size(192, 20)
		Me.cmbNumAveOutpCh1U3.TabIndex = 7
		Me.LblNumAveOutpCh1U3.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh1U3.Name = "LblNumAveOutpCh1U3"
		Me.LblNumAveOutpCh1U3.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh1U3.TabIndex = 21
		Me.LblNumAveOutpCh1U3.Text = "Number of &Averages:"
		Me.LblNumAveOutpCh1U3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.LblOutputCh1U3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh1U3.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh1U3.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh1U3.Name = "LblOutputCh1U3"
		Me.LblOutputCh1U3.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh1U3.TabIndex = 18
		Me.LblOutputCh1U3.Text = "Output && Interference Ratio :"
		Me.LblInputCh1U3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh1U3.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh1U3.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh1U3.Name = "LblInputCh1U3"
		Me.LblInputCh1U3.Size = New System.Drawing.Size(48, 16)
		Me.LblInputCh1U3.TabIndex = 15
		Me.LblInputCh1U3.Text = "Input :"
		Me.LblTypOutpCh1U3.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh1U3.Name = "LblTypOutpCh1U3"
		Me.LblTypOutpCh1U3.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh1U3.TabIndex = 19
		Me.LblTypOutpCh1U3.Text = "&Type:"
		Me.LblTypOutpCh1U3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.grpCh1DebugU3.Controls.Add(Me.cmdCh1DebugClearU3)
		Me.grpCh1DebugU3.Controls.Add(Me.lblCh1DebugOverloadU3)
		Me.grpCh1DebugU3.Controls.Add(Me.lblCh1DebugOutputU3)
		Me.grpCh1DebugU3.Controls.Add(Me.lblCh1DebugInputU3)
		Me.grpCh1DebugU3.Controls.Add(Me.lblCh1DebugOverloadLblU3)
		Me.grpCh1DebugU3.Controls.Add(Me.lblCh1DebugOutputLblU3)
		Me.grpCh1DebugU3.Controls.Add(Me.lblCh1DebugInputLblU3)
		Me.grpCh1DebugU3.Controls.Add(Me.cmdCh1DebugRefreshU3)
		Me.grpCh1DebugU3.Location = New System.Drawing.Point(8, 240)
		Me.grpCh1DebugU3.Name = "grpCh1DebugU3"
		Me.grpCh1DebugU3.Size = New System.Drawing.Size(312, 88)
		Me.grpCh1DebugU3.TabIndex = 8
		Me.grpCh1DebugU3.TabStop = False
		Me.grpCh1DebugU3.Text = "Debug"
		Me.cmdCh1DebugClearU3.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh1DebugClearU3.Name = "cmdCh1DebugClearU3"
		Me.cmdCh1DebugClearU3.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugClearU3.TabIndex = 1
		Me.cmdCh1DebugClearU3.Text = "Clear ->"
		Me.lblCh1DebugOverloadU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOverloadU3.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh1DebugOverloadU3.Name = "lblCh1DebugOverloadU3"
		Me.lblCh1DebugOverloadU3.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOverloadU3.TabIndex = 7
		Me.lblCh1DebugOverloadU3.Text = "False"
		Me.lblCh1DebugOutputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOutputU3.Location = New System.Drawing.Point(240, 40)
		Me.lblCh1DebugOutputU3.Name = "lblCh1DebugOutputU3"
		Me.lblCh1DebugOutputU3.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOutputU3.TabIndex = 4
		Me.lblCh1DebugOutputU3.Text = "0.0"
		Me.lblCh1DebugInputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugInputU3.Location = New System.Drawing.Point(240, 16)
		Me.lblCh1DebugInputU3.Name = "lblCh1DebugInputU3"
		Me.lblCh1DebugInputU3.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugInputU3.TabIndex = 2
		Me.lblCh1DebugInputU3.Text = "0.0"
		Me.lblCh1DebugOverloadLblU3.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh1DebugOverloadLblU3.Name = "lblCh1DebugOverloadLblU3"
		Me.lblCh1DebugOverloadLblU3.Size = New System.Drawing.Size(80, 16)
		Me.lblCh1DebugOverloadLblU3.TabIndex = 6
		Me.lblCh1DebugOverloadLblU3.Text = "IsOverloaded:"
		Me.lblCh1DebugOutputLblU3.Location = New System.Drawing.Point(120, 40)
		Me.lblCh1DebugOutputLblU3.Name = "lblCh1DebugOutputLblU3"
		Me.lblCh1DebugOutputLblU3.Size = New System.Drawing.Size(120, 16)
		Me.lblCh1DebugOutputLblU3.TabIndex = 3
		Me.lblCh1DebugOutputLblU3.Text = "CurrMeasOutputLevel:"
		Me.lblCh1DebugInputLblU3.Location = New System.Drawing.Point(120, 16)
		Me.lblCh1DebugInputLblU3.Name = "lblCh1DebugInputLblU3"
		Me.lblCh1DebugInputLblU3.Size = New System.Drawing.Size(112, 16)
		Me.lblCh1DebugInputLblU3.TabIndex = 1
		Me.lblCh1DebugInputLblU3.Text = "CurrMeasInputLevel:"
		Me.cmdCh1DebugRefreshU3.Location = New System.Drawing.Point(12, 16)
		Me.cmdCh1DebugRefreshU3.Name = "cmdCh1DebugRefreshU3"
		Me.cmdCh1DebugRefreshU3.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugRefreshU3.TabIndex = 0
		Me.cmdCh1DebugRefreshU3.Text = "Refresh"
		Me.lblCh1TrigThreshLblU3.Location = New System.Drawing.Point(240, 56)
		Me.lblCh1TrigThreshLblU3.Name = "lblCh1TrigThreshLblU3"
		Me.lblCh1TrigThreshLblU3.Size = New System.Drawing.Size(40, 20)
		Me.lblCh1TrigThreshLblU3.TabIndex = 8
		Me.lblCh1TrigThreshLblU3.Text = "dBm"
		Me.lblCh1TrigThreshLblU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCh1TrigDownU3.Image = CType(resources.GetObject("cmdCh1TrigDownU3.Image"), System.Drawing.Image)
		Me.cmdCh1TrigDownU3.Location = New System.Drawing.Point(216, PIXEL_POS)
		Me.cmdCh1TrigDownU3.Name = "cmdCh1TrigDownU3"
		Me.cmdCh1TrigDownU3.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh1TrigDownU3.TabIndex = 3
		Me.cmdCh1TrigDownU3.TabStop = False
		Me.cmdCh1TrigUpU3.Image = CType(resources.GetObject("cmdCh1TrigUpU3.Image"), System.Drawing.Image)
		Me.cmdCh1TrigUpU3.Location = New System.Drawing.Point(216, 56)
		Me.cmdCh1TrigUpU3.Name = "cmdCh1TrigUpU3"
		Me.cmdCh1TrigUpU3.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh1TrigUpU3.TabIndex = 2
		Me.cmdCh1TrigUpU3.TabStop = False
		Me.txtCh1TrigThreshU3.Location = New System.Drawing.Point(128, 56)
		Me.txtCh1TrigThreshU3.MaxVals = Nothing
		Me.txtCh1TrigThreshU3.MinVals = Nothing
		Me.txtCh1TrigThreshU3.Name = "txtCh1TrigThreshU3"
		Me.txtCh1TrigThreshU3.ParmID = Nothing
		Me.txtCh1TrigThreshU3.ParmName = Nothing
		Me.txtCh1TrigThreshU3.Size = New System.Drawing.Size(88, 20)
		Me.txtCh1TrigThreshU3.TabIndex = 1
		Me.txtCh1TrigThreshU3.Text = ""
		Me.cmbCh1MeasTypeU3.Location = New System.Drawing.Point(128, 24)
		Me.cmbCh1MeasTypeU3.Name = "cmbCh1MeasTypeU3"
		Me.cmbCh1MeasTypeU3.ParmID = Nothing
		Me.cmbCh1MeasTypeU3.ParmName = Nothing
		Me.cmbCh1MeasTypeU3.Size = New System.Drawing.Size(128, 21)
		Me.cmbCh1MeasTypeU3.TabIndex = 0
		Me.cmbCh1NumAvgsU3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbCh1NumAvgsU3.Location = New System.Drawing.Point(128, 136)
		Me.cmbCh1NumAvgsU3.Name = "cmbCh1NumAvgsU3"
		Me.cmbCh1NumAvgsU3.ParmID = Nothing
		Me.cmbCh1NumAvgsU3.ParmName = Nothing
		Me.cmbCh1NumAvgsU3.Size = New System.Drawing.Size(192, 20)
		Me.cmbCh1NumAvgsU3.TabIndex = 5
		Me.lblCh1TrigThreshU3.Location = New System.Drawing.Point(16, 56)
		Me.lblCh1TrigThreshU3.Name = "lblCh1TrigThreshU3"
		Me.lblCh1TrigThreshU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1TrigThreshU3.TabIndex = 4
		Me.lblCh1TrigThreshU3.Text = "Trigger Threshold:"
		Me.lblCh1TrigThreshU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh1NumAvgsU3.Location = New System.Drawing.Point(16, 136)
		Me.lblCh1NumAvgsU3.Name = "lblCh1NumAvgsU3"
		Me.lblCh1NumAvgsU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1NumAvgsU3.TabIndex = 2
		Me.lblCh1NumAvgsU3.Text = "Number of Averages:"
		Me.lblCh1NumAvgsU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh1MeasTypeU3.Location = New System.Drawing.Point(16, 24)
		Me.lblCh1MeasTypeU3.Name = "lblCh1MeasTypeU3"
		Me.lblCh1MeasTypeU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1MeasTypeU3.TabIndex = 0
		Me.lblCh1MeasTypeU3.Text = "Measurement Type:"
		Me.lblCh1MeasTypeU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.grpCh2U3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.grpCh2U3.Controls.Add(Me.Label6)
		Me.grpCh2U3.Controls.Add(Me.txtbCh2DutyCycleU3)
		Me.grpCh2U3.Controls.Add(Me.lblCh2DutyCycleU3)
		Me.grpCh2U3.Controls.Add(Me.cmbTypOutpCh2U3)
		Me.grpCh2U3.Controls.Add(Me.cmbNumAveOutpCh2U3)
		Me.grpCh2U3.Controls.Add(Me.LblTypOutpCh2U3)
		Me.grpCh2U3.Controls.Add(Me.LblNumAveOutpCh2U3)
		Me.grpCh2U3.Controls.Add(Me.LblOutputCh2U3)
		Me.grpCh2U3.Controls.Add(Me.LblInputCh2U3)
		Me.grpCh2U3.Controls.Add(Me.grpCh2DebugU3)
		Me.grpCh2U3.Controls.Add(Me.lblCh2TrigThreshLblU3)
		Me.grpCh2U3.Controls.Add(Me.cmdCh2TrigDownU3)
		Me.grpCh2U3.Controls.Add(Me.cmdCh2TrigUpU3)
		Me.grpCh2U3.Controls.Add(Me.txtCh2TrigThreshU3)
		Me.grpCh2U3.Controls.Add(Me.cmbCh2MeasTypeU3)
		Me.grpCh2U3.Controls.Add(Me.cmbCh2NumAvgsU3)
		Me.grpCh2U3.Controls.Add(Me.lblCh2TrigThreshU3)
		Me.grpCh2U3.Controls.Add(Me.lblCh2NumAvgsU3)
		Me.grpCh2U3.Controls.Add(Me.lblCh2MeasTypeU3)
		Me.grpCh2U3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpCh2U3.Location = New System.Drawing.Point(342, 8)
		Me.grpCh2U3.Name = "grpCh2U3"
		Me.grpCh2U3.Size = New System.Drawing.Size(328, 392)
		Me.grpCh2U3.TabIndex = 1
		Me.grpCh2U3.TabStop = False
		Me.grpCh2U3.Text = "Channel 2"
		Me.Label6.Location = New System.Drawing.Point(176, 88)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(16, 20)
		Me.Label6.TabIndex = 75
		Me.Label6.Text = "%"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtbCh2DutyCycleU3.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh2DutyCycleU3.MaxVals = Nothing
		Me.txtbCh2DutyCycleU3.MinVals = Nothing
		Me.txtbCh2DutyCycleU3.Name = "txtbCh2DutyCycleU3"
		Me.txtbCh2DutyCycleU3.ParmID = Nothing
		Me.txtbCh2DutyCycleU3.ParmName = Nothing
		Me.txtbCh2DutyCycleU3.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh2DutyCycleU3.TabIndex = 4
		Me.txtbCh2DutyCycleU3.Text = ""
		Me.lblCh2DutyCycleU3.Location = New System.Drawing.Point(16, 88)
		Me.lblCh2DutyCycleU3.Name = "lblCh2DutyCycleU3"
		Me.lblCh2DutyCycleU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2DutyCycleU3.TabIndex = 74
		Me.lblCh2DutyCycleU3.Text = "Duty Cycle:"
		Me.lblCh2DutyCycleU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmbTypOutpCh2U3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbTypOutpCh2U3.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh2U3.Name = "cmbTypOutpCh2U3"
		Me.cmbTypOutpCh2U3.ParmID = Nothing
		Me.cmbTypOutpCh2U3.ParmName = Nothing
		Me.cmbTypOutpCh2U3.Size = New System.Drawing.Size(192, 20)
		Me.cmbTypOutpCh2U3.TabIndex = 6
		Me.cmbNumAveOutpCh2U3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbNumAveOutpCh2U3.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh2U3.Name = "cmbNumAveOutpCh2U3"
		Me.cmbNumAveOutpCh2U3.ParmID = Nothing
		Me.cmbNumAveOutpCh2U3.ParmName = Nothing
		Me.cmbNumAveOutpCh2U3.Size = New System.Drawing.Size(192, 20)
		Me.cmbNumAveOutpCh2U3.TabIndex = 7
		Me.LblTypOutpCh2U3.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh2U3.Name = "LblTypOutpCh2U3"
		Me.LblTypOutpCh2U3.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh2U3.TabIndex = 19
		Me.LblTypOutpCh2U3.Text = "&Type:"
		Me.LblNumAveOutpCh2U3.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh2U3.Name = "LblNumAveOutpCh2U3"
		Me.LblNumAveOutpCh2U3.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh2U3.TabIndex = 21
		Me.LblNumAveOutpCh2U3.Text = "Number of &Averages:"
		Me.LblOutputCh2U3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh2U3.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh2U3.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh2U3.Name = "LblOutputCh2U3"
		Me.LblOutputCh2U3.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh2U3.TabIndex = 18
		Me.LblOutputCh2U3.Text = "Output && Interference Ratio :"
		Me.LblInputCh2U3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh2U3.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh2U3.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh2U3.Name = "LblInputCh2U3"
		Me.LblInputCh2U3.Size = New System.Drawing.Size(40, 16)
		Me.LblInputCh2U3.TabIndex = 15
		Me.LblInputCh2U3.Text = "Input :"
		Me.grpCh2DebugU3.Controls.Add(Me.cmdCh2DebugClearU3)
		Me.grpCh2DebugU3.Controls.Add(Me.lblCh2DebugOverloadU3)
		Me.grpCh2DebugU3.Controls.Add(Me.lblCh2DebugOutputU3)
		Me.grpCh2DebugU3.Controls.Add(Me.lblCh2DebugInputU3)
		Me.grpCh2DebugU3.Controls.Add(Me.lblCh2DebugOverloadLblU3)
		Me.grpCh2DebugU3.Controls.Add(Me.lblCh2DebugOutputLblU3)
		Me.grpCh2DebugU3.Controls.Add(Me.lblCh2DebugInputLblU3)
		Me.grpCh2DebugU3.Controls.Add(Me.cmdCh2DebugRefreshU3)
		Me.grpCh2DebugU3.Location = New System.Drawing.Point(8, 240)
		Me.grpCh2DebugU3.Name = "grpCh2DebugU3"
		Me.grpCh2DebugU3.Size = New System.Drawing.Size(312, 88)
		Me.grpCh2DebugU3.TabIndex = 8
		Me.grpCh2DebugU3.TabStop = False
		Me.grpCh2DebugU3.Text = "Debug"
		Me.cmdCh2DebugClearU3.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh2DebugClearU3.Name = "cmdCh2DebugClearU3"
		Me.cmdCh2DebugClearU3.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh2DebugClearU3.TabIndex = 1
		Me.cmdCh2DebugClearU3.Text = "Clear ->"
		Me.lblCh2DebugOverloadU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugOverloadU3.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh2DebugOverloadU3.Name = "lblCh2DebugOverloadU3"
		Me.lblCh2DebugOverloadU3.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugOverloadU3.TabIndex = 7
		Me.lblCh2DebugOverloadU3.Text = "False"
		Me.lblCh2DebugOutputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugOutputU3.Location = New System.Drawing.Point(240, 40)
		Me.lblCh2DebugOutputU3.Name = "lblCh2DebugOutputU3"
		Me.lblCh2DebugOutputU3.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugOutputU3.TabIndex = 4
		Me.lblCh2DebugOutputU3.Text = "0.0"
		Me.lblCh2DebugInputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh2DebugInputU3.Location = New System.Drawing.Point(240, 16)
		Me.lblCh2DebugInputU3.Name = "lblCh2DebugInputU3"
		Me.lblCh2DebugInputU3.Size = New System.Drawing.Size(56, 16)
		Me.lblCh2DebugInputU3.TabIndex = 2
		Me.lblCh2DebugInputU3.Text = "0.0"
		Me.lblCh2DebugOverloadLblU3.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh2DebugOverloadLblU3.Name = "lblCh2DebugOverloadLblU3"
		Me.lblCh2DebugOverloadLblU3.Size = New System.Drawing.Size(80, 16)
		Me.lblCh2DebugOverloadLblU3.TabIndex = 6
		Me.lblCh2DebugOverloadLblU3.Text = "IsOverloaded:"
		Me.lblCh2DebugOutputLblU3.Location = New System.Drawing.Point(120, 40)
		Me.lblCh2DebugOutputLblU3.Name = "lblCh2DebugOutputLblU3"
		Me.lblCh2DebugOutputLblU3.Size = New System.Drawing.Size(120, 16)
		Me.lblCh2DebugOutputLblU3.TabIndex = 3
		Me.lblCh2DebugOutputLblU3.Text = "CurrMeasOutputLevel:"
		Me.lblCh2DebugInputLblU3.Location = New System.Drawing.Point(120, 16)
		Me.lblCh2DebugInputLblU3.Name = "lblCh2DebugInputLblU3"
		Me.lblCh2DebugInputLblU3.Size = New System.Drawing.Size(112, 16)
		Me.lblCh2DebugInputLblU3.TabIndex = 1
		Me.lblCh2DebugInputLblU3.Text = "CurrMeasInputLevel:"
		Me.cmdCh2DebugRefreshU3.Location = New System.Drawing.Point(12, 16)
		Me.cmdCh2DebugRefreshU3.Name = "cmdCh2DebugRefreshU3"
		Me.cmdCh2DebugRefreshU3.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh2DebugRefreshU3.TabIndex = 0
		Me.cmdCh2DebugRefreshU3.Text = "Refresh"
		Me.lblCh2TrigThreshLblU3.Location = New System.Drawing.Point(240, 56)
		Me.lblCh2TrigThreshLblU3.Name = "lblCh2TrigThreshLblU3"
		Me.lblCh2TrigThreshLblU3.Size = New System.Drawing.Size(40, 20)
		Me.lblCh2TrigThreshLblU3.TabIndex = 8
		Me.lblCh2TrigThreshLblU3.Text = "dBm"
		Me.lblCh2TrigThreshLblU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCh2TrigDownU3.Image = CType(resources.GetObject("cmdCh2TrigDownU3.Image"), System.Drawing.Image)
		Me.cmdCh2TrigDownU3.Location = New System.Drawing.Point(208, PIXEL_POS)
		Me.cmdCh2TrigDownU3.Name = "cmdCh2TrigDownU3"
		Me.cmdCh2TrigDownU3.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh2TrigDownU3.TabIndex = 3
		Me.cmdCh2TrigDownU3.TabStop = False
		Me.cmdCh2TrigUpU3.Image = CType(resources.GetObject("cmdCh2TrigUpU3.Image"), System.Drawing.Image)
		Me.cmdCh2TrigUpU3.Location = New System.Drawing.Point(208, 56)
		Me.cmdCh2TrigUpU3.Name = "cmdCh2TrigUpU3"
		Me.cmdCh2TrigUpU3.Size = New System.Drawing.Size(16, 10)
		Me.cmdCh2TrigUpU3.TabIndex = 2
		Me.cmdCh2TrigUpU3.TabStop = False
		Me.txtCh2TrigThreshU3.Location = New System.Drawing.Point(128, 56)
		Me.txtCh2TrigThreshU3.MaxVals = Nothing
		Me.txtCh2TrigThreshU3.MinVals = Nothing
		Me.txtCh2TrigThreshU3.Name = "txtCh2TrigThreshU3"
		Me.txtCh2TrigThreshU3.ParmID = Nothing
		Me.txtCh2TrigThreshU3.ParmName = Nothing
		Me.txtCh2TrigThreshU3.Size = New System.Drawing.Size(80, 20)
		Me.txtCh2TrigThreshU3.TabIndex = 1
		Me.txtCh2TrigThreshU3.Text = ""
		Me.cmbCh2MeasTypeU3.Location = New System.Drawing.Point(128, 24)
		Me.cmbCh2MeasTypeU3.Name = "cmbCh2MeasTypeU3"
		Me.cmbCh2MeasTypeU3.ParmID = Nothing
		Me.cmbCh2MeasTypeU3.ParmName = Nothing
		Me.cmbCh2MeasTypeU3.Size = New System.Drawing.Size(128, 21)
		Me.cmbCh2MeasTypeU3.TabIndex = 0
		Me.cmbCh2NumAvgsU3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbCh2NumAvgsU3.Location = New System.Drawing.Point(128, 136)
		Me.cmbCh2NumAvgsU3.Name = "cmbCh2NumAvgsU3"
		Me.cmbCh2NumAvgsU3.ParmID = Nothing
		Me.cmbCh2NumAvgsU3.ParmName = Nothing
		Me.cmbCh2NumAvgsU3.Size = New System.Drawing.Size(192, 20)
		Me.cmbCh2NumAvgsU3.TabIndex = 5
		Me.lblCh2TrigThreshU3.Location = New System.Drawing.Point(16, 56)
		Me.lblCh2TrigThreshU3.Name = "lblCh2TrigThreshU3"
		Me.lblCh2TrigThreshU3.Size = New System.Drawing.Size(104, 20)
		Me.lblCh2TrigThreshU3.TabIndex = 4
		Me.lblCh2TrigThreshU3.Text = "Trigger Threshold:"
		Me.lblCh2TrigThreshU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh2NumAvgsU3.Location = New System.Drawing.Point(16, 136)
		Me.lblCh2NumAvgsU3.Name = "lblCh2NumAvgsU3"
		Me.lblCh2NumAvgsU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2NumAvgsU3.TabIndex = 2
		Me.lblCh2NumAvgsU3.Text = "Number of Averages:"
		Me.lblCh2NumAvgsU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblCh2MeasTypeU3.Location = New System.Drawing.Point(16, 24)
		Me.lblCh2MeasTypeU3.Name = "lblCh2MeasTypeU3"
		Me.lblCh2MeasTypeU3.Size = New System.Drawing.Size(112, 20)
		Me.lblCh2MeasTypeU3.TabIndex = 0
		Me.lblCh2MeasTypeU3.Text = "Measurement Type:"
		Me.lblCh2MeasTypeU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.TabU4.Controls.Add(Me.grpCh1U4)
		Me.TabU4.Controls.Add(Me.grpCh2U4)
		Me.TabU4.Location = New System.Drawing.Point(4, 22)
		Me.TabU4.Name = "TabU4"
		Me.TabU4.Size = New System.Drawing.Size(676, 406)
		Me.TabU4.TabIndex = 3
		Me.TabU4.Text = "     Unit 4     "
		Me.grpCh1U4.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.grpCh1U4.Controls.Add(Me.Label7)
		Me.grpCh1U4.Controls.Add(Me.txtbCh1DutyCycleU4)
		Me.grpCh1U4.Controls.Add(Me.lblCh1DutyCycleU4)
		Me.grpCh1U4.Controls.Add(Me.cmbTypOutpCh1U4)
		Me.grpCh1U4.Controls.Add(Me.cmbNumAveOutpCh1U4)
		Me.grpCh1U4.Controls.Add(Me.LblNumAveOutpCh1U4)
		Me.grpCh1U4.Controls.Add(Me.LblOutputCh1U4)
		Me.grpCh1U4.Controls.Add(Me.LblInputCh1U4)
		Me.grpCh1U4.Controls.Add(Me.LblTypOutpCh1U4)
		Me.grpCh1U4.Controls.Add(Me.grpCh1DebugU4)
		Me.grpCh1U4.Controls.Add(Me.lblCh1TrigThreshLblU4)
		Me.grpCh1U4.Controls.Add(Me.cmdCh1TrigDownU4)
		Me.grpCh1U4.Controls.Add(Me.cmdCh1TrigUpU4)
		Me.grpCh1U4.Controls.Add(Me.txtCh1TrigThreshU4)
		Me.grpCh1U4.Controls.Add(Me.cmbCh1MeasTypeU4)
		Me.grpCh1U4.Controls.Add(Me.cmbCh1NumAvgsU4)
		Me.grpCh1U4.Controls.Add(Me.lblCh1TrigThreshU4)
		Me.grpCh1U4.Controls.Add(Me.lblCh1NumAvgsU4)
		Me.grpCh1U4.Controls.Add(Me.lblCh1MeasTypeU4)
		Me.grpCh1U4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpCh1U4.Location = New System.Drawing.Point(6, 8)
		Me.grpCh1U4.Name = "grpCh1U4"
		Me.grpCh1U4.Size = New System.Drawing.Size(328, 392)
		Me.grpCh1U4.TabIndex = 0
		Me.grpCh1U4.TabStop = False
		Me.grpCh1U4.Text = "Channel 1"
		Me.Label7.Location = New System.Drawing.Point(176, 88)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(16, 20)
		Me.Label7.TabIndex = 75
		Me.Label7.Text = "%"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtbCh1DutyCycleU4.Location = New System.Drawing.Point(128, 88)
		Me.txtbCh1DutyCycleU4.MaxVals = Nothing
		Me.txtbCh1DutyCycleU4.MinVals = Nothing
		Me.txtbCh1DutyCycleU4.Name = "txtbCh1DutyCycleU4"
		Me.txtbCh1DutyCycleU4.ParmID = Nothing
		Me.txtbCh1DutyCycleU4.ParmName = Nothing
		Me.txtbCh1DutyCycleU4.Size = New System.Drawing.Size(48, 20)
		Me.txtbCh1DutyCycleU4.TabIndex = 4
		Me.txtbCh1DutyCycleU4.Text = ""
		Me.lblCh1DutyCycleU4.Location = New System.Drawing.Point(16, 88)
		Me.lblCh1DutyCycleU4.Name = "lblCh1DutyCycleU4"
		Me.lblCh1DutyCycleU4.Size = New System.Drawing.Size(112, 20)
		Me.lblCh1DutyCycleU4.TabIndex = 74
		Me.lblCh1DutyCycleU4.Text = "Duty Cycle:"
		Me.lblCh1DutyCycleU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmbTypOutpCh1U4.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbTypOutpCh1U4.Location = New System.Drawing.Point(128, 184)
		Me.cmbTypOutpCh1U4.Name = "cmbTypOutpCh1U4"
		Me.cmbTypOutpCh1U4.ParmID = Nothing
		Me.cmbTypOutpCh1U4.ParmName = Nothing
		Me.cmbTypOutpCh1U4.Size = New System.Drawing.Size(192, 20)
		Me.cmbTypOutpCh1U4.TabIndex = 6
		Me.cmbNumAveOutpCh1U4.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.cmbNumAveOutpCh1U4.Location = New System.Drawing.Point(128, 208)
		Me.cmbNumAveOutpCh1U4.Name = "cmbNumAveOutpCh1U4"
		Me.cmbNumAveOutpCh1U4.ParmID = Nothing
		Me.cmbNumAveOutpCh1U4.ParmName = Nothing
		Me.cmbNumAveOutpCh1U4.Size = New System.Drawing.Size(192, 20)
		Me.cmbNumAveOutpCh1U4.TabIndex = 7
		Me.LblNumAveOutpCh1U4.Location = New System.Drawing.Point(16, 208)
		Me.LblNumAveOutpCh1U4.Name = "LblNumAveOutpCh1U4"
		Me.LblNumAveOutpCh1U4.Size = New System.Drawing.Size(112, 20)
		Me.LblNumAveOutpCh1U4.TabIndex = 21
		Me.LblNumAveOutpCh1U4.Text = "Number of &Averages:"
		Me.LblNumAveOutpCh1U4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.LblOutputCh1U4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblOutputCh1U4.ForeColor = System.Drawing.Color.Blue
		Me.LblOutputCh1U4.Location = New System.Drawing.Point(8, 168)
		Me.LblOutputCh1U4.Name = "LblOutputCh1U4"
		Me.LblOutputCh1U4.Size = New System.Drawing.Size(160, 16)
		Me.LblOutputCh1U4.TabIndex = 18
		Me.LblOutputCh1U4.Text = "Output && Interference Ratio :"
		Me.LblInputCh1U4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblInputCh1U4.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.LblInputCh1U4.Location = New System.Drawing.Point(8, 120)
		Me.LblInputCh1U4.Name = "LblInputCh1U4"
		Me.LblInputCh1U4.Size = New System.Drawing.Size(48, 16)
		Me.LblInputCh1U4.TabIndex = 15
		Me.LblInputCh1U4.Text = "Input :"
		Me.LblTypOutpCh1U4.Location = New System.Drawing.Point(16, 184)
		Me.LblTypOutpCh1U4.Name = "LblTypOutpCh1U4"
		Me.LblTypOutpCh1U4.Size = New System.Drawing.Size(112, 20)
		Me.LblTypOutpCh1U4.TabIndex = 19
		Me.LblTypOutpCh1U4.Text = "&Type:"
		Me.LblTypOutpCh1U4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.grpCh1DebugU4.Controls.Add(Me.cmdCh1DebugClearU4)
		Me.grpCh1DebugU4.Controls.Add(Me.lblCh1DebugOverloadU4)
		Me.grpCh1DebugU4.Controls.Add(Me.lblCh1DebugOutputU4)
		Me.grpCh1DebugU4.Controls.Add(Me.lblCh1DebugInputU4)
		Me.grpCh1DebugU4.Controls.Add(Me.lblCh1DebugOverloadLblU4)
		Me.grpCh1DebugU4.Controls.Add(Me.lblCh1DebugOutputLblU4)
		Me.grpCh1DebugU4.Controls.Add(Me.lblCh1DebugInputLblU4)
		Me.grpCh1DebugU4.Controls.Add(Me.cmdCh1DebugRefreshU4)
		Me.grpCh1DebugU4.Location = New System.Drawing.Point(8, 240)
		Me.grpCh1DebugU4.Name = "grpCh1DebugU4"
		Me.grpCh1DebugU4.Size = New System.Drawing.Size(312, 88)
		Me.grpCh1DebugU4.TabIndex = 8
		Me.grpCh1DebugU4.TabStop = False
		Me.grpCh1DebugU4.Text = "Debug"
		Me.cmdCh1DebugClearU4.Location = New System.Drawing.Point(12, 56)
		Me.cmdCh1DebugClearU4.Name = "cmdCh1DebugClearU4"
		Me.cmdCh1DebugClearU4.Size = New System.Drawing.Size(72, 24)
		Me.cmdCh1DebugClearU4.TabIndex = 1
		Me.cmdCh1DebugClearU4.Text = "Clear ->"
		Me.lblCh1DebugOverloadU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOverloadU4.Location = New System.Drawing.Point(240, PIXEL_POS)
		Me.lblCh1DebugOverloadU4.Name = "lblCh1DebugOverloadU4"
		Me.lblCh1DebugOverloadU4.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOverloadU4.TabIndex = 7
		Me.lblCh1DebugOverloadU4.Text = "False"
		Me.lblCh1DebugOutputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugOutputU4.Location = New System.Drawing.Point(240, 40)
		Me.lblCh1DebugOutputU4.Name = "lblCh1DebugOutputU4"
		Me.lblCh1DebugOutputU4.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugOutputU4.TabIndex = 4
		Me.lblCh1DebugOutputU4.Text = "0.0"
		Me.lblCh1DebugInputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCh1DebugInputU4.Location = New System.Drawing.Point(240, 16)
		Me.lblCh1DebugInputU4.Name = "lblCh1DebugInputU4"
		Me.lblCh1DebugInputU4.Size = New System.Drawing.Size(56, 16)
		Me.lblCh1DebugInputU4.TabIndex = 2
		Me.lblCh1DebugInputU4.Text = "0.0"
		Me.lblCh1DebugOverloadLblU4.Location = New System.Drawing.Point(120, PIXEL_POS)
		Me.lblCh1DebugOverloadLblU4.Name = "lblCh1DebugOverloadLblU4"
		Me.lblCh1DebugOverloadLblU4.Size = New System.Drawing.Size(80, 16)
		Me.lblCh1DebugOverloadLblU4.TabIndex = 6
	End Sub
#End Region
End Class
