Partial Public Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPowerMeterParms))
        '
        'lblCh1DebugOverloadLblU4
        '
        Me.lblCh1DebugOverloadLblU4.Text = "IsOverloaded:"
        '
        'lblCh1DebugOutputLblU4
        '
        Me.lblCh1DebugOutputLblU4.Location = New System.Drawing.Point(120, 40)
        Me.lblCh1DebugOutputLblU4.Name = "lblCh1DebugOutputLblU4"
        Me.lblCh1DebugOutputLblU4.Size = New System.Drawing.Size(120, 16)
        Me.lblCh1DebugOutputLblU4.TabIndex = 3
        Me.lblCh1DebugOutputLblU4.Text = "CurrMeasOutputLevel:"
        '
        'lblCh1DebugInputLblU4
        '
        Me.lblCh1DebugInputLblU4.Location = New System.Drawing.Point(120, 16)
        Me.lblCh1DebugInputLblU4.Name = "lblCh1DebugInputLblU4"
        Me.lblCh1DebugInputLblU4.Size = New System.Drawing.Size(112, 16)
        Me.lblCh1DebugInputLblU4.TabIndex = 1
        Me.lblCh1DebugInputLblU4.Text = "CurrMeasInputLevel:"
        '
        'cmdCh1DebugRefreshU4
        '
        Me.cmdCh1DebugRefreshU4.Location = New System.Drawing.Point(12, 16)
        Me.cmdCh1DebugRefreshU4.Name = "cmdCh1DebugRefreshU4"
        Me.cmdCh1DebugRefreshU4.Size = New System.Drawing.Size(72, 24)
        Me.cmdCh1DebugRefreshU4.TabIndex = 0
        Me.cmdCh1DebugRefreshU4.Text = "Refresh"
        '
        'lblCh1TrigThreshLblU4
        '
        Me.lblCh1TrigThreshLblU4.Location = New System.Drawing.Point(240, 56)
        Me.lblCh1TrigThreshLblU4.Name = "lblCh1TrigThreshLblU4"
        Me.lblCh1TrigThreshLblU4.Size = New System.Drawing.Size(40, 20)
        Me.lblCh1TrigThreshLblU4.TabIndex = 8
        Me.lblCh1TrigThreshLblU4.Text = "dBm"
        Me.lblCh1TrigThreshLblU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCh1TrigDownU4
        '
        Me.cmdCh1TrigDownU4.Image = CType(resources.GetObject("cmdCh1TrigDownU4.Image"), System.Drawing.Image)
        Me.cmdCh1TrigDownU4.Location = New System.Drawing.Point(216, PIXEL_POS)
        Me.cmdCh1TrigDownU4.Name = "cmdCh1TrigDownU4"
        Me.cmdCh1TrigDownU4.Size = New System.Drawing.Size(16, 10)
        Me.cmdCh1TrigDownU4.TabIndex = 3
        Me.cmdCh1TrigDownU4.TabStop = False
        '
        'cmdCh1TrigUpU4
        '
        Me.cmdCh1TrigUpU4.Image = CType(resources.GetObject("cmdCh1TrigUpU4.Image"), System.Drawing.Image)
        Me.cmdCh1TrigUpU4.Location = New System.Drawing.Point(216, 56)
        Me.cmdCh1TrigUpU4.Name = "cmdCh1TrigUpU4"
        Me.cmdCh1TrigUpU4.Size = New System.Drawing.Size(16, 10)
        Me.cmdCh1TrigUpU4.TabIndex = 2
        Me.cmdCh1TrigUpU4.TabStop = False
        '
        'txtCh1TrigThreshU4
        '
        Me.txtCh1TrigThreshU4.Location = New System.Drawing.Point(128, 56)
        Me.txtCh1TrigThreshU4.MaxVals = Nothing
        Me.txtCh1TrigThreshU4.MinVals = Nothing
        Me.txtCh1TrigThreshU4.Name = "txtCh1TrigThreshU4"
        Me.txtCh1TrigThreshU4.ParmID = Nothing
        Me.txtCh1TrigThreshU4.ParmName = Nothing
        Me.txtCh1TrigThreshU4.Size = New System.Drawing.Size(88, 20)
        Me.txtCh1TrigThreshU4.TabIndex = 1
        Me.txtCh1TrigThreshU4.Text = ""
        '
        'cmbCh1MeasTypeU4
        '
        Me.cmbCh1MeasTypeU4.Location = New System.Drawing.Point(128, 24)
        Me.cmbCh1MeasTypeU4.Name = "cmbCh1MeasTypeU4"
        Me.cmbCh1MeasTypeU4.ParmID = Nothing
        Me.cmbCh1MeasTypeU4.ParmName = Nothing
        Me.cmbCh1MeasTypeU4.Size = New System.Drawing.Size(128, 21)
        Me.cmbCh1MeasTypeU4.TabIndex = 0
        '
        'cmbCh1NumAvgsU4
        '
        Me.cmbCh1NumAvgsU4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCh1NumAvgsU4.Location = New System.Drawing.Point(128, 136)
        Me.cmbCh1NumAvgsU4.Name = "cmbCh1NumAvgsU4"
        Me.cmbCh1NumAvgsU4.ParmID = Nothing
        Me.cmbCh1NumAvgsU4.ParmName = Nothing
        Me.cmbCh1NumAvgsU4.Size = New System.Drawing.Size(192, 20)
        Me.cmbCh1NumAvgsU4.TabIndex = 5
        '
        'lblCh1TrigThreshU4
        '
        Me.lblCh1TrigThreshU4.Location = New System.Drawing.Point(16, 56)
        Me.lblCh1TrigThreshU4.Name = "lblCh1TrigThreshU4"
        Me.lblCh1TrigThreshU4.Size = New System.Drawing.Size(112, 20)
        Me.lblCh1TrigThreshU4.TabIndex = 4
        Me.lblCh1TrigThreshU4.Text = "Trigger Threshold:"
        Me.lblCh1TrigThreshU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh1NumAvgsU4
        '
        Me.lblCh1NumAvgsU4.Location = New System.Drawing.Point(16, 136)
        Me.lblCh1NumAvgsU4.Name = "lblCh1NumAvgsU4"
        Me.lblCh1NumAvgsU4.Size = New System.Drawing.Size(112, 20)
        Me.lblCh1NumAvgsU4.TabIndex = 2
        Me.lblCh1NumAvgsU4.Text = "Number of Averages:"
        Me.lblCh1NumAvgsU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh1MeasTypeU4
        '
        Me.lblCh1MeasTypeU4.Location = New System.Drawing.Point(16, 24)
        Me.lblCh1MeasTypeU4.Name = "lblCh1MeasTypeU4"
        Me.lblCh1MeasTypeU4.Size = New System.Drawing.Size(112, 20)
        Me.lblCh1MeasTypeU4.TabIndex = 0
        Me.lblCh1MeasTypeU4.Text = "Measurement Type:"
        Me.lblCh1MeasTypeU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpCh2U4
        '
        Me.grpCh2U4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCh2U4.Controls.Add(Me.Label8)
        Me.grpCh2U4.Controls.Add(Me.txtbCh2DutyCycleU4)
        Me.grpCh2U4.Controls.Add(Me.lblCh2DutyCycleU4)
        Me.grpCh2U4.Controls.Add(Me.cmbTypOutpCh2U4)
        Me.grpCh2U4.Controls.Add(Me.cmbNumAveOutpCh2U4)
        Me.grpCh2U4.Controls.Add(Me.LblTypOutpCh2U4)
        Me.grpCh2U4.Controls.Add(Me.LblNumAveOutpCh2U4)
        Me.grpCh2U4.Controls.Add(Me.LblOutputCh2U4)
        Me.grpCh2U4.Controls.Add(Me.LblInputCh2U4)
        Me.grpCh2U4.Controls.Add(Me.grpCh2DebugU4)
        Me.grpCh2U4.Controls.Add(Me.lblCh2TrigThreshLblU4)
        Me.grpCh2U4.Controls.Add(Me.cmdCh2TrigDownU4)
        Me.grpCh2U4.Controls.Add(Me.cmdCh2TrigUpU4)
        Me.grpCh2U4.Controls.Add(Me.txtCh2TrigThreshU4)
        Me.grpCh2U4.Controls.Add(Me.cmbCh2MeasTypeU4)
        Me.grpCh2U4.Controls.Add(Me.cmbCh2NumAvgsU4)
        Me.grpCh2U4.Controls.Add(Me.lblCh2TrigThreshU4)
        Me.grpCh2U4.Controls.Add(Me.lblCh2NumAvgsU4)
        Me.grpCh2U4.Controls.Add(Me.lblCh2MeasTypeU4)
        Me.grpCh2U4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCh2U4.Location = New System.Drawing.Point(342, 8)
        Me.grpCh2U4.Name = "grpCh2U4"
        Me.grpCh2U4.Size = New System.Drawing.Size(328, 392)
        Me.grpCh2U4.TabIndex = 1
        Me.grpCh2U4.TabStop = False
        Me.grpCh2U4.Text = "Channel 2"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(176, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 20)
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "%"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbCh2DutyCycleU4
        '
        Me.txtbCh2DutyCycleU4.Location = New System.Drawing.Point(128, 88)
        Me.txtbCh2DutyCycleU4.MaxVals = Nothing
        Me.txtbCh2DutyCycleU4.MinVals = Nothing
        Me.txtbCh2DutyCycleU4.Name = "txtbCh2DutyCycleU4"
        Me.txtbCh2DutyCycleU4.ParmID = Nothing
        Me.txtbCh2DutyCycleU4.ParmName = Nothing
        Me.txtbCh2DutyCycleU4.Size = New System.Drawing.Size(48, 20)
        Me.txtbCh2DutyCycleU4.TabIndex = 4
        Me.txtbCh2DutyCycleU4.Text = ""
        '
        'lblCh2DutyCycleU4
        '
        Me.lblCh2DutyCycleU4.Location = New System.Drawing.Point(16, 88)
        Me.lblCh2DutyCycleU4.Name = "lblCh2DutyCycleU4"
        Me.lblCh2DutyCycleU4.Size = New System.Drawing.Size(112, 20)
        Me.lblCh2DutyCycleU4.TabIndex = 74
        Me.lblCh2DutyCycleU4.Text = "Duty Cycle:"
        Me.lblCh2DutyCycleU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTypOutpCh2U4
        '
        Me.cmbTypOutpCh2U4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTypOutpCh2U4.Location = New System.Drawing.Point(128, 184)
        Me.cmbTypOutpCh2U4.Name = "cmbTypOutpCh2U4"
        Me.cmbTypOutpCh2U4.ParmID = Nothing
        Me.cmbTypOutpCh2U4.ParmName = Nothing
        Me.cmbTypOutpCh2U4.Size = New System.Drawing.Size(192, 20)
        Me.cmbTypOutpCh2U4.TabIndex = 6
        '
        'cmbNumAveOutpCh2U4
        '
        Me.cmbNumAveOutpCh2U4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbNumAveOutpCh2U4.Location = New System.Drawing.Point(128, 208)
        Me.cmbNumAveOutpCh2U4.Name = "cmbNumAveOutpCh2U4"
        Me.cmbNumAveOutpCh2U4.ParmID = Nothing
        Me.cmbNumAveOutpCh2U4.ParmName = Nothing
        Me.cmbNumAveOutpCh2U4.Size = New System.Drawing.Size(192, 20)
        Me.cmbNumAveOutpCh2U4.TabIndex = 7
        '
        'LblTypOutpCh2U4
        '
        Me.LblTypOutpCh2U4.Location = New System.Drawing.Point(16, 184)
        Me.LblTypOutpCh2U4.Name = "LblTypOutpCh2U4"
        Me.LblTypOutpCh2U4.Size = New System.Drawing.Size(112, 20)
        Me.LblTypOutpCh2U4.TabIndex = 19
        Me.LblTypOutpCh2U4.Text = "&Type:"
        '
        'LblNumAveOutpCh2U4
        '
        Me.LblNumAveOutpCh2U4.Location = New System.Drawing.Point(16, 208)
        Me.LblNumAveOutpCh2U4.Name = "LblNumAveOutpCh2U4"
        Me.LblNumAveOutpCh2U4.Size = New System.Drawing.Size(112, 20)
        Me.LblNumAveOutpCh2U4.TabIndex = 21
        Me.LblNumAveOutpCh2U4.Text = "Number of &Averages:"
        '
        'LblOutputCh2U4
        '
        Me.LblOutputCh2U4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOutputCh2U4.ForeColor = System.Drawing.Color.Blue
        Me.LblOutputCh2U4.Location = New System.Drawing.Point(8, 168)
        Me.LblOutputCh2U4.Name = "LblOutputCh2U4"
        Me.LblOutputCh2U4.Size = New System.Drawing.Size(160, 16)
        Me.LblOutputCh2U4.TabIndex = 18
        Me.LblOutputCh2U4.Text = "Output && Interference Ratio :"
        '
        'LblInputCh2U4
        '
        Me.LblInputCh2U4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInputCh2U4.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LblInputCh2U4.Location = New System.Drawing.Point(8, 120)
        Me.LblInputCh2U4.Name = "LblInputCh2U4"
        Me.LblInputCh2U4.Size = New System.Drawing.Size(40, 16)
        Me.LblInputCh2U4.TabIndex = 15
        Me.LblInputCh2U4.Text = "Input :"
        '
        'grpCh2DebugU4
        '
        Me.grpCh2DebugU4.Controls.Add(Me.cmdCh2DebugClearU4)
        Me.grpCh2DebugU4.Controls.Add(Me.lblCh2DebugOverloadU4)
        Me.grpCh2DebugU4.Controls.Add(Me.lblCh2DebugOutputU4)
        Me.grpCh2DebugU4.Controls.Add(Me.lblCh2DebugInputU4)
        Me.grpCh2DebugU4.Controls.Add(Me.lblCh2DebugOverloadLblU4)
        Me.grpCh2DebugU4.Controls.Add(Me.lblCh2DebugOutputLblU4)
        Me.grpCh2DebugU4.Controls.Add(Me.lblCh2DebugInputLblU4)
        Me.grpCh2DebugU4.Controls.Add(Me.cmdCh2DebugRefreshU4)
        Me.grpCh2DebugU4.Location = New System.Drawing.Point(8, 240)
        Me.grpCh2DebugU4.Name = "grpCh2DebugU4"
        Me.grpCh2DebugU4.Size = New System.Drawing.Size(312, 88)
        Me.grpCh2DebugU4.TabIndex = 8
        Me.grpCh2DebugU4.TabStop = False
        Me.grpCh2DebugU4.Text = "Debug"
        '
        'cmdCh2DebugClearU4
        '
        Me.cmdCh2DebugClearU4.Location = New System.Drawing.Point(12, 56)
        Me.cmdCh2DebugClearU4.Name = "cmdCh2DebugClearU4"
        Me.cmdCh2DebugClearU4.Size = New System.Drawing.Size(72, 24)
        Me.cmdCh2DebugClearU4.TabIndex = 1
        Me.cmdCh2DebugClearU4.Text = "Clear ->"
        '
        'lblCh2DebugOverloadU4
        '
        Me.lblCh2DebugOverloadU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2DebugOverloadU4.Location = New System.Drawing.Point(240, PIXEL_POS)
        Me.lblCh2DebugOverloadU4.Name = "lblCh2DebugOverloadU4"
        Me.lblCh2DebugOverloadU4.Size = New System.Drawing.Size(56, 16)
        Me.lblCh2DebugOverloadU4.TabIndex = 7
        Me.lblCh2DebugOverloadU4.Text = "False"
        '
        'lblCh2DebugOutputU4
        '
        Me.lblCh2DebugOutputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2DebugOutputU4.Location = New System.Drawing.Point(240, 40)
        Me.lblCh2DebugOutputU4.Name = "lblCh2DebugOutputU4"
        Me.lblCh2DebugOutputU4.Size = New System.Drawing.Size(56, 16)
        Me.lblCh2DebugOutputU4.TabIndex = 4
        Me.lblCh2DebugOutputU4.Text = "0.0"
        '
        'lblCh2DebugInputU4
        '
        Me.lblCh2DebugInputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2DebugInputU4.Location = New System.Drawing.Point(240, 16)
        Me.lblCh2DebugInputU4.Name = "lblCh2DebugInputU4"
        Me.lblCh2DebugInputU4.Size = New System.Drawing.Size(56, 16)
        Me.lblCh2DebugInputU4.TabIndex = 2
        Me.lblCh2DebugInputU4.Text = "0.0"
        '
        'lblCh2DebugOverloadLblU4
        '
        Me.lblCh2DebugOverloadLblU4.Location = New System.Drawing.Point(120, PIXEL_POS)
        Me.lblCh2DebugOverloadLblU4.Name = "lblCh2DebugOverloadLblU4"
        Me.lblCh2DebugOverloadLblU4.Size = New System.Drawing.Size(80, 16)
        Me.lblCh2DebugOverloadLblU4.TabIndex = 6
        Me.lblCh2DebugOverloadLblU4.Text = "IsOverloaded:"
        '
        'lblCh2DebugOutputLblU4
        '
        Me.lblCh2DebugOutputLblU4.Location = New System.Drawing.Point(120, 40)
        Me.lblCh2DebugOutputLblU4.Name = "lblCh2DebugOutputLblU4"
        Me.lblCh2DebugOutputLblU4.Size = New System.Drawing.Size(120, 16)
        Me.lblCh2DebugOutputLblU4.TabIndex = 3
        Me.lblCh2DebugOutputLblU4.Text = "CurrMeasOutputLevel:"
        '
        'lblCh2DebugInputLblU4
        '
        Me.lblCh2DebugInputLblU4.Location = New System.Drawing.Point(120, 16)
        Me.lblCh2DebugInputLblU4.Name = "lblCh2DebugInputLblU4"
        Me.lblCh2DebugInputLblU4.Size = New System.Drawing.Size(112, 16)
        Me.lblCh2DebugInputLblU4.TabIndex = 1
        Me.lblCh2DebugInputLblU4.Text = "CurrMeasInputLevel:"
        '
        'cmdCh2DebugRefreshU4
        '
        Me.cmdCh2DebugRefreshU4.Location = New System.Drawing.Point(12, 16)
        Me.cmdCh2DebugRefreshU4.Name = "cmdCh2DebugRefreshU4"
        Me.cmdCh2DebugRefreshU4.Size = New System.Drawing.Size(72, 24)
        Me.cmdCh2DebugRefreshU4.TabIndex = 0
        Me.cmdCh2DebugRefreshU4.Text = "Refresh"
        '
        'lblCh2TrigThreshLblU4
        '
        Me.lblCh2TrigThreshLblU4.Location = New System.Drawing.Point(240, 56)
        Me.lblCh2TrigThreshLblU4.Name = "lblCh2TrigThreshLblU4"
        Me.lblCh2TrigThreshLblU4.Size = New System.Drawing.Size(40, 20)
        Me.lblCh2TrigThreshLblU4.TabIndex = 8
        Me.lblCh2TrigThreshLblU4.Text = "dBm"
        Me.lblCh2TrigThreshLblU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCh2TrigDownU4
        '
        Me.cmdCh2TrigDownU4.Image = CType(resources.GetObject("cmdCh2TrigDownU4.Image"), System.Drawing.Image)
        Me.cmdCh2TrigDownU4.Location = New System.Drawing.Point(208, PIXEL_POS)
        Me.cmdCh2TrigDownU4.Name = "cmdCh2TrigDownU4"
        Me.cmdCh2TrigDownU4.Size = New System.Drawing.Size(16, 10)
        Me.cmdCh2TrigDownU4.TabIndex = 3
        Me.cmdCh2TrigDownU4.TabStop = False
        '
        'cmdCh2TrigUpU4
        '
        Me.cmdCh2TrigUpU4.Image = CType(resources.GetObject("cmdCh2TrigUpU4.Image"), System.Drawing.Image)
        Me.cmdCh2TrigUpU4.Location = New System.Drawing.Point(208, 56)
        Me.cmdCh2TrigUpU4.Name = "cmdCh2TrigUpU4"
        Me.cmdCh2TrigUpU4.Size = New System.Drawing.Size(16, 10)
        Me.cmdCh2TrigUpU4.TabIndex = 2
        Me.cmdCh2TrigUpU4.TabStop = False
        '
        'txtCh2TrigThreshU4
        '
        Me.txtCh2TrigThreshU4.Location = New System.Drawing.Point(128, 56)
        Me.txtCh2TrigThreshU4.MaxVals = Nothing
        Me.txtCh2TrigThreshU4.MinVals = Nothing
        Me.txtCh2TrigThreshU4.Name = "txtCh2TrigThreshU4"
        Me.txtCh2TrigThreshU4.ParmID = Nothing
        Me.txtCh2TrigThreshU4.ParmName = Nothing
        Me.txtCh2TrigThreshU4.Size = New System.Drawing.Size(80, 20)
        Me.txtCh2TrigThreshU4.TabIndex = 1
        Me.txtCh2TrigThreshU4.Text = ""
        '
        'cmbCh2MeasTypeU4
        '
        Me.cmbCh2MeasTypeU4.Location = New System.Drawing.Point(128, 24)
        Me.cmbCh2MeasTypeU4.Name = "cmbCh2MeasTypeU4"
        Me.cmbCh2MeasTypeU4.ParmID = Nothing
        Me.cmbCh2MeasTypeU4.ParmName = Nothing
        Me.cmbCh2MeasTypeU4.Size = New System.Drawing.Size(128, 21)
        Me.cmbCh2MeasTypeU4.TabIndex = 0
        '
        'cmbCh2NumAvgsU4
        '
        Me.cmbCh2NumAvgsU4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCh2NumAvgsU4.Location = New System.Drawing.Point(128, 136)
        Me.cmbCh2NumAvgsU4.Name = "cmbCh2NumAvgsU4"
        Me.cmbCh2NumAvgsU4.ParmID = Nothing
        Me.cmbCh2NumAvgsU4.ParmName = Nothing
        Me.cmbCh2NumAvgsU4.Size = New System.Drawing.Size(192, 20)
        Me.cmbCh2NumAvgsU4.TabIndex = 5
        '
        'lblCh2TrigThreshU4
        '
        Me.lblCh2TrigThreshU4.Location = New System.Drawing.Point(16, 56)
        Me.lblCh2TrigThreshU4.Name = "lblCh2TrigThreshU4"
        Me.lblCh2TrigThreshU4.Size = New System.Drawing.Size(104, 20)
        Me.lblCh2TrigThreshU4.TabIndex = 4
        Me.lblCh2TrigThreshU4.Text = "Trigger Threshold:"
        Me.lblCh2TrigThreshU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2NumAvgsU4
        '
        Me.lblCh2NumAvgsU4.Location = New System.Drawing.Point(16, 136)
        Me.lblCh2NumAvgsU4.Name = "lblCh2NumAvgsU4"
        Me.lblCh2NumAvgsU4.Size = New System.Drawing.Size(112, 20)
        Me.lblCh2NumAvgsU4.TabIndex = 2
        Me.lblCh2NumAvgsU4.Text = "Number of Averages:"
        Me.lblCh2NumAvgsU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh2MeasTypeU4
        '
        Me.lblCh2MeasTypeU4.Location = New System.Drawing.Point(16, 24)
        Me.lblCh2MeasTypeU4.Name = "lblCh2MeasTypeU4"
        Me.lblCh2MeasTypeU4.Size = New System.Drawing.Size(112, 20)
        Me.lblCh2MeasTypeU4.TabIndex = 0
        Me.lblCh2MeasTypeU4.Text = "Measurement Type:"
        Me.lblCh2MeasTypeU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDisableUnit2
        '
        Me.lblDisableUnit2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit2.Location = New System.Drawing.Point(88, 376)
        Me.lblDisableUnit2.Name = "lblDisableUnit2"
        Me.lblDisableUnit2.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit2.TabIndex = 10
        Me.lblDisableUnit2.Text = "Unit 2"
        Me.lblDisableUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit3
        '
        Me.lblDisableUnit3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit3.Location = New System.Drawing.Point(136, 392)
        Me.lblDisableUnit3.Name = "lblDisableUnit3"
        Me.lblDisableUnit3.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit3.TabIndex = 11
        Me.lblDisableUnit3.Text = "Unit 3"
        Me.lblDisableUnit3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit4
        '
        Me.lblDisableUnit4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit4.Location = New System.Drawing.Point(192, 408)
        Me.lblDisableUnit4.Name = "lblDisableUnit4"
        Me.lblDisableUnit4.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit4.TabIndex = 12
        Me.lblDisableUnit4.Text = "Unit 4"
        Me.lblDisableUnit4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmPowerMeterParms
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(698, 488)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDisableUnit2)
        Me.Controls.Add(Me.lblDisableUnit4)
        Me.Controls.Add(Me.lblDisableUnit3)
        Me.Controls.Add(Me.cmdDebug)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabcUnits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPowerMeterParms"
        Me.Text = "frmPowerMeterParms"
        Me.grpCh1U1.ResumeLayout(False)
        Me.grpCh1DebugU1.ResumeLayout(False)
        Me.grpCh2U1.ResumeLayout(False)
        Me.grpCh2DebugU1.ResumeLayout(False)
        Me.tabcUnits.ResumeLayout(False)
        Me.TabU1.ResumeLayout(False)
        Me.TabU2.ResumeLayout(False)
        Me.grpCh1U2.ResumeLayout(False)
        Me.grpCh1DebugU2.ResumeLayout(False)
        Me.grpCh2U2.ResumeLayout(False)
        Me.grpCh2DebugU2.ResumeLayout(False)
        Me.TabU3.ResumeLayout(False)
        Me.grpCh1U3.ResumeLayout(False)
        Me.grpCh1DebugU3.ResumeLayout(False)
        Me.grpCh2U3.ResumeLayout(False)
        Me.grpCh2DebugU3.ResumeLayout(False)
        Me.TabU4.ResumeLayout(False)
        Me.grpCh1U4.ResumeLayout(False)
        Me.grpCh1DebugU4.ResumeLayout(False)
        Me.grpCh2U4.ResumeLayout(False)
        Me.grpCh2DebugU4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
