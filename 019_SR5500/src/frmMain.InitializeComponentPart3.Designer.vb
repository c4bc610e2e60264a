Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Optimized
        Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 52)
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 658)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Optimized
        Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1064, 52)
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 658)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Optimized
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1064, 52)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Optimized
        Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 710)
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1064, 0)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'pnlHide
        '
        Me.pnlHide.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlHide.Location = New System.Drawing.Point(376, 136)
        Me.pnlHide.Name = "pnlHide"
        Me.pnlHide.Size = New System.Drawing.Size(336, 136)
        Me.pnlHide.TabIndex = 4
        '
        'pnlView
        '
        Me.pnlView.Controls.Add(Me.cmdNRs3dbSysSummary)
        Me.pnlView.Controls.Add(Me.cmdDebugPDPSampleU4)
        Me.pnlView.Controls.Add(Me.cmdDebugPDPSampleU1)
        Me.pnlView.Controls.Add(Me.cmdDebugPDPSampleU3)
        Me.pnlView.Controls.Add(Me.cmdDebugPDPSampleU2)
        Me.pnlView.Controls.Add(Me.cmdNRs3dbSysMod)
        Me.pnlView.Controls.Add(Me.cmdDebugPDPSample)
        Me.pnlView.Controls.Add(Me.cmdDebugFormSize)
        Me.pnlView.Controls.Add(Me.cmdDebugTable)
        Me.pnlView.Controls.Add(Me.cmdDEE)
        Me.pnlView.Controls.Add(Me.cmdInterferenceEditor)
        Me.pnlView.Controls.Add(Me.cmdTableView)
        Me.pnlView.Controls.Add(Me.cmdPlayerView)
        Me.pnlView.Controls.Add(Me.fraViews)
        Me.pnlView.Location = New System.Drawing.Point(4, PLAYER_PANEL_HEIGHT)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(136, 464)
        Me.pnlView.TabIndex = 0
        '
        'cmdNRs3dbSysSummary
        '
        Me.cmdNRs3dbSysSummary.BackColor = System.Drawing.SystemColors.Window
        Me.cmdNRs3dbSysSummary.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnLatch
        Me.cmdNRs3dbSysSummary.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRs3dbSysSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNRs3dbSysSummary.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdNRs3dbSysSummary.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdNRs3dbSysSummary.Location = New System.Drawing.Point(28, 328)
        Me.cmdNRs3dbSysSummary.Name = "cmdNRs3dbSysSummary"
        Me.cmdNRs3dbSysSummary.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRs3dbSysSummary.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdNRs3dbSysSummary.Size = New System.Drawing.Size(80, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdNRs3dbSysSummary.TabIndex = 14
        Me.cmdNRs3dbSysSummary.Text = "Summary"
        Me.cmdNRs3dbSysSummary.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdDebugPDPSampleU4
        '
        Me.cmdDebugPDPSampleU4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDebugPDPSampleU4.Location = New System.Drawing.Point(112, 432)
        Me.cmdDebugPDPSampleU4.Name = "cmdDebugPDPSampleU4"
        Me.cmdDebugPDPSampleU4.Size = New System.Drawing.Size(16, 16)
        Me.cmdDebugPDPSampleU4.TabIndex = 12
        Me.cmdDebugPDPSampleU4.Text = "4"
        '
        'cmdDebugPDPSampleU1
        '
        Me.cmdDebugPDPSampleU1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDebugPDPSampleU1.Location = New System.Drawing.Point(8, 416)
        Me.cmdDebugPDPSampleU1.Name = "cmdDebugPDPSampleU1"
        Me.cmdDebugPDPSampleU1.Size = New System.Drawing.Size(16, 16)
        Me.cmdDebugPDPSampleU1.TabIndex = 11
        Me.cmdDebugPDPSampleU1.Text = "1"
        '
        'cmdDebugPDPSampleU3
        '
        Me.cmdDebugPDPSampleU3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDebugPDPSampleU3.Location = New System.Drawing.Point(112, 416)
        Me.cmdDebugPDPSampleU3.Name = "cmdDebugPDPSampleU3"
        Me.cmdDebugPDPSampleU3.Size = New System.Drawing.Size(16, 16)
        Me.cmdDebugPDPSampleU3.TabIndex = 10
        Me.cmdDebugPDPSampleU3.Text = "3"
        '
        'cmdDebugPDPSampleU2
        '
        Me.cmdDebugPDPSampleU2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDebugPDPSampleU2.Location = New System.Drawing.Point(8, 432)
        Me.cmdDebugPDPSampleU2.Name = "cmdDebugPDPSampleU2"
        Me.cmdDebugPDPSampleU2.Size = New System.Drawing.Size(16, 16)
        Me.cmdDebugPDPSampleU2.TabIndex = 9
        Me.cmdDebugPDPSampleU2.Text = "2"
        '
        'cmdNRs3dbSysMod
        '
        Me.cmdNRs3dbSysMod.BackColor = System.Drawing.SystemColors.Window
        Me.cmdNRs3dbSysMod.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnLatch
        Me.cmdNRs3dbSysMod.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRs3dbSysMod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNRs3dbSysMod.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdNRs3dbSysMod.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdNRs3dbSysMod.Location = New System.Drawing.Point(28, 272)
        Me.cmdNRs3dbSysMod.Name = "cmdNRs3dbSysMod"
        Me.cmdNRs3dbSysMod.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRs3dbSysMod.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdNRs3dbSysMod.Size = New System.Drawing.Size(80, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdNRs3dbSysMod.TabIndex = 8
        Me.cmdNRs3dbSysMod.Text = "Instrument Setup"
        Me.cmdNRs3dbSysMod.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdDebugPDPSample
        '
        Me.cmdDebugPDPSample.Location = New System.Drawing.Point(28, 432)
        Me.cmdDebugPDPSample.Name = "cmdDebugPDPSample"
        Me.cmdDebugPDPSample.Size = New System.Drawing.Size(80, 20)
        Me.cmdDebugPDPSample.TabIndex = 7
        Me.cmdDebugPDPSample.Text = "PDPSample"
        '
        'cmdDebugFormSize
        '
        Me.cmdDebugFormSize.Location = New System.Drawing.Point(28, 412)
        Me.cmdDebugFormSize.Name = "cmdDebugFormSize"
        Me.cmdDebugFormSize.Size = New System.Drawing.Size(80, 20)
        Me.cmdDebugFormSize.TabIndex = 6
        Me.cmdDebugFormSize.Text = "Form Size"
        '
        'cmdDebugTable
        '
        Me.cmdDebugTable.Location = New System.Drawing.Point(28, 392)
        Me.cmdDebugTable.Name = "cmdDebugTable"
        Me.cmdDebugTable.Size = New System.Drawing.Size(80, 20)
        Me.cmdDebugTable.TabIndex = 5
        Me.cmdDebugTable.Text = "Old Table"
        '
        'cmdDEE
        '
        Me.cmdDEE.BackColor = System.Drawing.SystemColors.Window
        Me.cmdDEE.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnLatch
        Me.cmdDEE.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdDEE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDEE.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdDEE.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdDEE.Location = New System.Drawing.Point(28, 216)
        Me.cmdDEE.Name = "cmdDEE"
        Me.cmdDEE.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdDEE.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdDEE.Size = New System.Drawing.Size(80, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdDEE.TabIndex = 4
        Me.cmdDEE.Text = "D E E"
        Me.cmdDEE.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdInterferenceEditor
        '
        Me.cmdInterferenceEditor.BackColor = System.Drawing.SystemColors.Window
        Me.cmdInterferenceEditor.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnLatch
        Me.cmdInterferenceEditor.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdInterferenceEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInterferenceEditor.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdInterferenceEditor.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdInterferenceEditor.Location = New System.Drawing.Point(28, 160)
        Me.cmdInterferenceEditor.Name = "cmdInterferenceEditor"
        Me.cmdInterferenceEditor.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdInterferenceEditor.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdInterferenceEditor.Size = New System.Drawing.Size(80, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdInterferenceEditor.TabIndex = 3
        Me.cmdInterferenceEditor.Text = "Interference Editor"
        Me.cmdInterferenceEditor.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdTableView
        '
        Me.cmdTableView.BackColor = System.Drawing.SystemColors.Window
        Me.cmdTableView.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnLatch
        Me.cmdTableView.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdTableView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTableView.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdTableView.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdTableView.Location = New System.Drawing.Point(28, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdTableView.Name = "cmdTableView"
        Me.cmdTableView.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdTableView.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdTableView.Size = New System.Drawing.Size(80, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdTableView.TabIndex = 1
        Me.cmdTableView.Text = "Channel Editor"
        Me.cmdTableView.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdPlayerView
        '
        Me.cmdPlayerView.BackColor = System.Drawing.SystemColors.Window
        Me.cmdPlayerView.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnLatch
        Me.cmdPlayerView.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdPlayerView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlayerView.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdPlayerView.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdPlayerView.Location = New System.Drawing.Point(28, 104)
        Me.cmdPlayerView.Name = "cmdPlayerView"
        Me.cmdPlayerView.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdPlayerView.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdPlayerView.Size = New System.Drawing.Size(80, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.cmdPlayerView.TabIndex = 2
        Me.cmdPlayerView.Text = "Channel Player"
        Me.cmdPlayerView.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'fraViews
        '
        Me.fraViews.CornerRadius = 16
        Me.fraViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraViews.HeadingColor = System.Drawing.Color.LightGray
        Me.fraViews.HeadingHeight = 28
        Me.fraViews.Location = New System.Drawing.Point(4, 4)
        Me.fraViews.Name = "fraViews"
        Me.fraViews.Size = New System.Drawing.Size(128, 452)
        Me.fraViews.TabIndex = 0
        Me.fraViews.Text = "Vie&ws"
        '
        'pnlChannel
        '
        Me.pnlChannel.Controls.Add(Me.lblCh2MeasC_N)
        Me.pnlChannel.Controls.Add(Me.lblCh2MeasC_NLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh1MeasC_N)
        Me.pnlChannel.Controls.Add(Me.lblCh1MeasC_NLbl)
        Me.pnlChannel.Controls.Add(Me.cmdNRBCh2CableLoss)
        Me.pnlChannel.Controls.Add(Me.led5500Ch2CableLoss)
        Me.pnlChannel.Controls.Add(Me.fra5500Ch2CableLoss)
        Me.pnlChannel.Controls.Add(Me.cmdCh2Autoset)
        Me.pnlChannel.Controls.Add(Me.cmdCh2Bypass)
        Me.pnlChannel.Controls.Add(Me.LedChan2)
        Me.pnlChannel.Controls.Add(Me.fraCh2Overload)
        Me.pnlChannel.Controls.Add(Me.LedCh2Bypass)
        Me.pnlChannel.Controls.Add(Me.fraCh2Autoset)
        Me.pnlChannel.Controls.Add(Me.fraCh2Bypass)
        Me.pnlChannel.Controls.Add(Me.cmdNRBCh1CableLoss)
        Me.pnlChannel.Controls.Add(Me.led5500Ch1CableLoss)
        Me.pnlChannel.Controls.Add(Me.fra5500Ch1CableLoss)
        Me.pnlChannel.Controls.Add(Me.cmdCh1Bypass)
        Me.pnlChannel.Controls.Add(Me.LedChan1)
        Me.pnlChannel.Controls.Add(Me.fraCh1Overload)
        Me.pnlChannel.Controls.Add(Me.LedCh1Bypass)
        Me.pnlChannel.Controls.Add(Me.cmdCh1Autoset)
        Me.pnlChannel.Controls.Add(Me.fraCh1Autoset)
        Me.pnlChannel.Controls.Add(Me.fraCh1Bypass)
        Me.pnlChannel.Controls.Add(Me.txtCh2SetOutput)
        Me.pnlChannel.Controls.Add(Me.txtCh2SetInput)
        Me.pnlChannel.Controls.Add(Me.txtCh1SetOutput)
        Me.pnlChannel.Controls.Add(Me.txtCh1SetInput)
        Me.pnlChannel.Controls.Add(Me.lblCh2SetOutput)
        Me.pnlChannel.Controls.Add(Me.lblCh2SetInput)
        Me.pnlChannel.Controls.Add(Me.lblCh1SetOutput)
        Me.pnlChannel.Controls.Add(Me.lblCh1SetInput)
        Me.pnlChannel.Controls.Add(Me.cmdCh2Adjust)
        Me.pnlChannel.Controls.Add(Me.lblCh2Chan)
        Me.pnlChannel.Controls.Add(Me.lblCh2ChanLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh2Band)
        Me.pnlChannel.Controls.Add(Me.lblCh2BandLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh2Freq)
        Me.pnlChannel.Controls.Add(Me.lblCh2FreqLbl)
        Me.pnlChannel.Controls.Add(Me.fraCh2CarrierGray)
        Me.pnlChannel.Controls.Add(Me.cmdCh2InputDown)
        Me.pnlChannel.Controls.Add(Me.cmdCh2InputUp)
        Me.pnlChannel.Controls.Add(Me.lblCh2MeasInput)
        Me.pnlChannel.Controls.Add(Me.cmdCh2OutputDown)
        Me.pnlChannel.Controls.Add(Me.cmdCh2OutputUp)
        Me.pnlChannel.Controls.Add(Me.lblCh2Set)
        Me.pnlChannel.Controls.Add(Me.lblCh2SetOutputLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh2SetInputLbl)
        Me.pnlChannel.Controls.Add(Me.fraCh2SetGray)
        Me.pnlChannel.Controls.Add(Me.lblCh2Meas)
        Me.pnlChannel.Controls.Add(Me.lblCh2MeasOutputLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh2MeasOutput)
        Me.pnlChannel.Controls.Add(Me.lblCh2MeasInputLbl)
        Me.pnlChannel.Controls.Add(Me.fraCh2MeasGray)
        Me.pnlChannel.Controls.Add(Me.fraCh2Power)
        Me.pnlChannel.Controls.Add(Me.fraCh2Carrier)
        Me.pnlChannel.Controls.Add(Me.fraCh2)
        Me.pnlChannel.Controls.Add(Me.cmdCh1Adjust)
        Me.pnlChannel.Controls.Add(Me.lblCh1Chan)
        Me.pnlChannel.Controls.Add(Me.lblCh1ChanLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh1Band)
        Me.pnlChannel.Controls.Add(Me.lblCh1BandLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh1Freq)
        Me.pnlChannel.Controls.Add(Me.lblCh1FreqLbl)
        Me.pnlChannel.Controls.Add(Me.fraCh1CarrierGray)
        Me.pnlChannel.Controls.Add(Me.cmdCh1InputDown)
        Me.pnlChannel.Controls.Add(Me.cmdCh1InputUp)
        Me.pnlChannel.Controls.Add(Me.lblCh1MeasInput)
        Me.pnlChannel.Controls.Add(Me.cmdCh1OutputDown)
        Me.pnlChannel.Controls.Add(Me.cmdCh1OutputUp)
        Me.pnlChannel.Controls.Add(Me.lblCh1Set)
        Me.pnlChannel.Controls.Add(Me.lblCh1SetOutputLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh1SetInputLbl)
        Me.pnlChannel.Controls.Add(Me.fraCh1SetGray)
        Me.pnlChannel.Controls.Add(Me.lblCh1Meas)
        Me.pnlChannel.Controls.Add(Me.lblCh1MeasOutputLbl)
        Me.pnlChannel.Controls.Add(Me.lblCh1MeasOutput)
        Me.pnlChannel.Controls.Add(Me.lblCh1MeasInputLbl)
        Me.pnlChannel.Controls.Add(Me.fraCh1MeasGray)
        Me.pnlChannel.Controls.Add(Me.fraCh1Power)
        Me.pnlChannel.Controls.Add(Me.fraCh1Carrier)
        Me.pnlChannel.Controls.Add(Me.fraCh1)
        Me.pnlChannel.Location = New System.Drawing.Point(8, 504)
        Me.pnlChannel.Name = "pnlChannel"
        Me.pnlChannel.Size = New System.Drawing.Size(1008, 192)
        Me.pnlChannel.TabIndex = 1
        '
        'lblCh2MeasC_N
        '
        Me.lblCh2MeasC_N.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasC_N.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasC_N.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasC_N.Location = New System.Drawing.Point(692, 152)
        Me.lblCh2MeasC_N.Name = "lblCh2MeasC_N"
        Me.lblCh2MeasC_N.Size = New System.Drawing.Size(PLAYER_PANEL_HEIGHT, 20)
        Me.lblCh2MeasC_N.TabIndex = 20
        Me.lblCh2MeasC_N.Text = "-10"
        Me.lblCh2MeasC_N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasC_NLbl
        '
        Me.lblCh2MeasC_NLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2MeasC_NLbl.Location = New System.Drawing.Point(684, 136)
        Me.lblCh2MeasC_NLbl.Name = "lblCh2MeasC_NLbl"
        Me.lblCh2MeasC_NLbl.Size = New System.Drawing.Size(71, 16)
        Me.lblCh2MeasC_NLbl.TabIndex = 19
        Me.lblCh2MeasC_NLbl.Text = "C/N Ratio"
        Me.lblCh2MeasC_NLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasC_N
        '
        Me.lblCh1MeasC_N.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasC_N.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasC_N.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasC_N.Location = New System.Drawing.Point(188, 152)
        Me.lblCh1MeasC_N.Name = "lblCh1MeasC_N"
        Me.lblCh1MeasC_N.Size = New System.Drawing.Size(PLAYER_PANEL_HEIGHT, 20)
        Me.lblCh1MeasC_N.TabIndex = 18
        Me.lblCh1MeasC_N.Text = "-10"
        Me.lblCh1MeasC_N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasC_NLbl
        '
        Me.lblCh1MeasC_NLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1MeasC_NLbl.Location = New System.Drawing.Point(180, 136)
        Me.lblCh1MeasC_NLbl.Name = "lblCh1MeasC_NLbl"
        Me.lblCh1MeasC_NLbl.Size = New System.Drawing.Size(71, 16)
        Me.lblCh1MeasC_NLbl.TabIndex = 17
        Me.lblCh1MeasC_NLbl.Text = "C/N0 (dB/Hz)"
        Me.lblCh1MeasC_NLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdNRBCh2CableLoss
        '
        Me.cmdNRBCh2CableLoss.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNRBCh2CableLoss.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRBCh2CableLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNRBCh2CableLoss.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdNRBCh2CableLoss.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdNRBCh2CableLoss.Location = New System.Drawing.Point(924, 152)
        Me.cmdNRBCh2CableLoss.Name = "cmdNRBCh2CableLoss"
        Me.cmdNRBCh2CableLoss.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRBCh2CableLoss.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdNRBCh2CableLoss.Size = New System.Drawing.Size(72, STATUSBAR_HEIGHT)
        Me.cmdNRBCh2CableLoss.TabIndex = 95
        Me.cmdNRBCh2CableLoss.Text = "Cable Loss"
        Me.cmdNRBCh2CableLoss.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'led5500Ch2CableLoss
        '
        Me.led5500Ch2CableLoss.BackColor = System.Drawing.SystemColors.Control
        Me.led5500Ch2CableLoss.LEDSize = SR5500CustomControlLib.LEDControl.LEDSizes.Small
        Me.led5500Ch2CableLoss.Location = New System.Drawing.Point(908, 156)
        Me.led5500Ch2CableLoss.Name = "led5500Ch2CableLoss"
        Me.led5500Ch2CableLoss.Size = New System.Drawing.Size(80, 16)
        Me.led5500Ch2CableLoss.TabIndex = 94
        Me.led5500Ch2CableLoss.TabStop = False
        '
        'fra5500Ch2CableLoss
        '
        Me.fra5500Ch2CableLoss.BackColor = System.Drawing.SystemColors.Window
        Me.fra5500Ch2CableLoss.BodyColor = System.Drawing.SystemColors.Control
        Me.fra5500Ch2CableLoss.CornerRadius = 16
        Me.fra5500Ch2CableLoss.Location = New System.Drawing.Point(900, 148)
        Me.fra5500Ch2CableLoss.Name = "fra5500Ch2CableLoss"
        Me.fra5500Ch2CableLoss.ShowBorder = False
        Me.fra5500Ch2CableLoss.ShowHeading = False
        Me.fra5500Ch2CableLoss.Size = New System.Drawing.Size(96, 32)
        Me.fra5500Ch2CableLoss.TabIndex = 93
        '
        'cmdCh2Autoset
        '
        Me.cmdCh2Autoset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2Autoset.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2Autoset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2Autoset.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2Autoset.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2Autoset.Location = New System.Drawing.Point(924, 76)
        Me.cmdCh2Autoset.Name = "cmdCh2Autoset"
        Me.cmdCh2Autoset.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2Autoset.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdCh2Autoset.Size = New System.Drawing.Size(72, 28)
        Me.cmdCh2Autoset.TabIndex = 89
        Me.cmdCh2Autoset.Text = "Autoset"
        Me.cmdCh2Autoset.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdCh2Bypass
        '
        Me.cmdCh2Bypass.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2Bypass.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnOff
        Me.cmdCh2Bypass.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2Bypass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2Bypass.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2Bypass.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2Bypass.Location = New System.Drawing.Point(924, 116)
        Me.cmdCh2Bypass.Name = "cmdCh2Bypass"
        Me.cmdCh2Bypass.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2Bypass.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdCh2Bypass.Size = New System.Drawing.Size(72, STATUSBAR_HEIGHT)
        Me.cmdCh2Bypass.TabIndex = 92
        Me.cmdCh2Bypass.Text = "Bypass"
        Me.cmdCh2Bypass.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'LedChan2
        '
        Me.LedChan2.BackColor = System.Drawing.SystemColors.Control
        Me.LedChan2.LEDSize = SR5500CustomControlLib.LEDControl.LEDSizes.Small
        Me.LedChan2.LEDTextSpacing = 8
        Me.LedChan2.Location = New System.Drawing.Point(908, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.LedChan2.Name = "LedChan2"
        Me.LedChan2.Size = New System.Drawing.Size(80, 16)
        Me.LedChan2.TabIndex = 87
        Me.LedChan2.TabStop = False
        Me.LedChan2.Text = "Overload"
        '
        'fraCh2Overload
        '
        Me.fraCh2Overload.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2Overload.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh2Overload.CornerRadius = 16
        Me.fraCh2Overload.Location = New System.Drawing.Point(900, 44)
        Me.fraCh2Overload.Name = "fraCh2Overload"
        Me.fraCh2Overload.ShowBorder = False
        Me.fraCh2Overload.ShowHeading = False
        Me.fraCh2Overload.Size = New System.Drawing.Size(96, STATUSBAR_HEIGHT)
        Me.fraCh2Overload.TabIndex = 86
        '
        'LedCh2Bypass
        '
        Me.LedCh2Bypass.BackColor = System.Drawing.SystemColors.Control
        Me.LedCh2Bypass.LEDSize = SR5500CustomControlLib.LEDControl.LEDSizes.Small
        Me.LedCh2Bypass.Location = New System.Drawing.Point(908, 120)
        Me.LedCh2Bypass.Name = "LedCh2Bypass"
        Me.LedCh2Bypass.Size = New System.Drawing.Size(80, 16)
        Me.LedCh2Bypass.TabIndex = 91
        Me.LedCh2Bypass.TabStop = False
        '
        'fraCh2Autoset
        '
        Me.fraCh2Autoset.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2Autoset.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh2Autoset.CornerRadius = 16
        Me.fraCh2Autoset.Location = New System.Drawing.Point(900, 72)
        Me.fraCh2Autoset.Name = "fraCh2Autoset"
        Me.fraCh2Autoset.ShowBorder = False
        Me.fraCh2Autoset.ShowHeading = False
        Me.fraCh2Autoset.Size = New System.Drawing.Size(96, 36)
        Me.fraCh2Autoset.TabIndex = 88
        '
        'fraCh2Bypass
        '
        Me.fraCh2Bypass.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2Bypass.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh2Bypass.CornerRadius = 16
        Me.fraCh2Bypass.Location = New System.Drawing.Point(900, 112)
        Me.fraCh2Bypass.Name = "fraCh2Bypass"
        Me.fraCh2Bypass.ShowBorder = False
        Me.fraCh2Bypass.ShowHeading = False
        Me.fraCh2Bypass.Size = New System.Drawing.Size(96, 32)
        Me.fraCh2Bypass.TabIndex = 90
        '
        'cmdNRBCh1CableLoss
        '
        Me.cmdNRBCh1CableLoss.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNRBCh1CableLoss.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRBCh1CableLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNRBCh1CableLoss.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdNRBCh1CableLoss.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdNRBCh1CableLoss.Location = New System.Drawing.Point(416, 152)
        Me.cmdNRBCh1CableLoss.Name = "cmdNRBCh1CableLoss"
        Me.cmdNRBCh1CableLoss.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdNRBCh1CableLoss.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdNRBCh1CableLoss.Size = New System.Drawing.Size(72, STATUSBAR_HEIGHT)
        Me.cmdNRBCh1CableLoss.TabIndex = 85
        Me.cmdNRBCh1CableLoss.Text = "Cable Loss"
        Me.cmdNRBCh1CableLoss.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'led5500Ch1CableLoss
        '
        Me.led5500Ch1CableLoss.BackColor = System.Drawing.SystemColors.Control
        Me.led5500Ch1CableLoss.LEDSize = SR5500CustomControlLib.LEDControl.LEDSizes.Small
        Me.led5500Ch1CableLoss.Location = New System.Drawing.Point(400, 156)
        Me.led5500Ch1CableLoss.Name = "led5500Ch1CableLoss"
        Me.led5500Ch1CableLoss.Size = New System.Drawing.Size(80, 16)
        Me.led5500Ch1CableLoss.TabIndex = 84
        Me.led5500Ch1CableLoss.TabStop = False
        '
        'fra5500Ch1CableLoss
        '
        Me.fra5500Ch1CableLoss.BackColor = System.Drawing.SystemColors.Window
        Me.fra5500Ch1CableLoss.BodyColor = System.Drawing.SystemColors.Control
        Me.fra5500Ch1CableLoss.CornerRadius = 16
        Me.fra5500Ch1CableLoss.Location = New System.Drawing.Point(392, 148)
        Me.fra5500Ch1CableLoss.Name = "fra5500Ch1CableLoss"
        Me.fra5500Ch1CableLoss.ShowBorder = False
        Me.fra5500Ch1CableLoss.ShowHeading = False
        Me.fra5500Ch1CableLoss.Size = New System.Drawing.Size(96, 32)
        Me.fra5500Ch1CableLoss.TabIndex = 83
        '
        'cmdCh1Bypass
        '
        Me.cmdCh1Bypass.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1Bypass.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.OnOff
        Me.cmdCh1Bypass.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1Bypass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1Bypass.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1Bypass.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh1Bypass.Location = New System.Drawing.Point(416, 116)
        Me.cmdCh1Bypass.Name = "cmdCh1Bypass"
        Me.cmdCh1Bypass.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1Bypass.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.SquareButton
        Me.cmdCh1Bypass.Size = New System.Drawing.Size(72, STATUSBAR_HEIGHT)
        Me.cmdCh1Bypass.TabIndex = 82
        Me.cmdCh1Bypass.Text = "Bypass"
        Me.cmdCh1Bypass.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'LedChan1
        '
        Me.LedChan1.BackColor = System.Drawing.SystemColors.Control
        Me.LedChan1.LEDSize = SR5500CustomControlLib.LEDControl.LEDSizes.Small
        Me.LedChan1.LEDTextSpacing = 8
        Me.LedChan1.Location = New System.Drawing.Point(400, MENUBAR_PLUS_TOOLBAR_HEIGHT)
        Me.LedChan1.Name = "LedChan1"
        Me.LedChan1.Size = New System.Drawing.Size(80, 16)
        Me.LedChan1.TabIndex = 77
        Me.LedChan1.TabStop = False
        Me.LedChan1.Text = "Overload"
        '
        'fraCh1Overload
        '
        Me.fraCh1Overload.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh1Overload.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh1Overload.CornerRadius = 16
        Me.fraCh1Overload.Location = New System.Drawing.Point(400, 44)
        Me.fraCh1Overload.Name = "fraCh1Overload"
        Me.fraCh1Overload.ShowBorder = False
        Me.fraCh1Overload.ShowHeading = False
        Me.fraCh1Overload.Size = New System.Drawing.Size(76, STATUSBAR_HEIGHT)
        Me.fraCh1Overload.TabIndex = 76
        '
        'LedCh1Bypass
        '
        Me.LedCh1Bypass.BackColor = System.Drawing.SystemColors.Control
        Me.LedCh1Bypass.LEDSize = SR5500CustomControlLib.LEDControl.LEDSizes.Small
        Me.LedCh1Bypass.Location = New System.Drawing.Point(400, 120)
        Me.LedCh1Bypass.Name = "LedCh1Bypass"
        Me.LedCh1Bypass.Size = New System.Drawing.Size(80, 16)
        Me.LedCh1Bypass.TabIndex = 81
        Me.LedCh1Bypass.TabStop = False
        '
        'cmdCh1Autoset
        '
        Me.cmdCh1Autoset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1Autoset.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1Autoset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1Autoset.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1Autoset.HighlightColor = System.Drawing.Color.CornflowerBlue
    End Sub

End Class
