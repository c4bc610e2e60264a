Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        '
        'cmdCh1Autoset
        '
        Me.cmdCh1Autoset.Location = New System.Drawing.Point(416, 76)
        Me.cmdCh1Autoset.Name = "cmdCh1Autoset"
        Me.cmdCh1Autoset.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1Autoset.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdCh1Autoset.Size = New System.Drawing.Size(72, 28)
        Me.cmdCh1Autoset.TabIndex = 79
        Me.cmdCh1Autoset.Text = "Autoset"
        Me.cmdCh1Autoset.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'fraCh1Autoset
        '
        Me.fraCh1Autoset.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh1Autoset.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh1Autoset.CornerRadius = 16
        Me.fraCh1Autoset.Location = New System.Drawing.Point(392, 72)
        Me.fraCh1Autoset.Name = "fraCh1Autoset"
        Me.fraCh1Autoset.ShowBorder = False
        Me.fraCh1Autoset.ShowHeading = False
        Me.fraCh1Autoset.Size = New System.Drawing.Size(96, 36)
        Me.fraCh1Autoset.TabIndex = 78
        '
        'fraCh1Bypass
        '
        Me.fraCh1Bypass.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh1Bypass.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh1Bypass.CornerRadius = 16
        Me.fraCh1Bypass.Location = New System.Drawing.Point(392, 112)
        Me.fraCh1Bypass.Name = "fraCh1Bypass"
        Me.fraCh1Bypass.ShowBorder = False
        Me.fraCh1Bypass.ShowHeading = False
        Me.fraCh1Bypass.Size = New System.Drawing.Size(96, 32)
        Me.fraCh1Bypass.TabIndex = 80
        '
        'txtCh2SetOutput
        '
        Me.txtCh2SetOutput.Location = New System.Drawing.Point(772, 136)
        Me.txtCh2SetOutput.MaxVals = Nothing
        Me.txtCh2SetOutput.MinVals = Nothing
        Me.txtCh2SetOutput.Name = "txtCh2SetOutput"
        Me.txtCh2SetOutput.ParmID = Nothing
        Me.txtCh2SetOutput.ParmName = Nothing
        Me.txtCh2SetOutput.Size = New System.Drawing.Size(48, 20)
        Me.txtCh2SetOutput.TabIndex = 75
        Me.txtCh2SetOutput.Text = "TestKitTextBox4"
        Me.txtCh2SetOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCh2SetInput
        '
        Me.txtCh2SetInput.Location = New System.Drawing.Point(772, 88)
        Me.txtCh2SetInput.MaxVals = Nothing
        Me.txtCh2SetInput.MinVals = Nothing
        Me.txtCh2SetInput.Name = "txtCh2SetInput"
        Me.txtCh2SetInput.ParmID = Nothing
        Me.txtCh2SetInput.ParmName = Nothing
        Me.txtCh2SetInput.Size = New System.Drawing.Size(48, 20)
        Me.txtCh2SetInput.TabIndex = 74
        Me.txtCh2SetInput.Text = "TestKitTextBox3"
        Me.txtCh2SetInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCh1SetOutput
        '
        Me.txtCh1SetOutput.Location = New System.Drawing.Point(268, 136)
        Me.txtCh1SetOutput.MaxVals = Nothing
        Me.txtCh1SetOutput.MinVals = Nothing
        Me.txtCh1SetOutput.Name = "txtCh1SetOutput"
        Me.txtCh1SetOutput.ParmID = Nothing
        Me.txtCh1SetOutput.ParmName = Nothing
        Me.txtCh1SetOutput.Size = New System.Drawing.Size(48, 20)
        Me.txtCh1SetOutput.TabIndex = 73
        Me.txtCh1SetOutput.Text = "TestKitTextBox2"
        Me.txtCh1SetOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCh1SetInput
        '
        Me.txtCh1SetInput.Location = New System.Drawing.Point(268, 88)
        Me.txtCh1SetInput.MaxVals = Nothing
        Me.txtCh1SetInput.MinVals = Nothing
        Me.txtCh1SetInput.Name = "txtCh1SetInput"
        Me.txtCh1SetInput.ParmID = Nothing
        Me.txtCh1SetInput.ParmName = Nothing
        Me.txtCh1SetInput.Size = New System.Drawing.Size(48, 20)
        Me.txtCh1SetInput.TabIndex = 72
        Me.txtCh1SetInput.Text = "TestKitTextBox1"
        Me.txtCh1SetInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCh2SetOutput
        '
        Me.lblCh2SetOutput.BackColor = System.Drawing.Color.Black
        Me.lblCh2SetOutput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2SetOutput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2SetOutput.Location = New System.Drawing.Point(780, 144)
        Me.lblCh2SetOutput.Name = "lblCh2SetOutput"
        Me.lblCh2SetOutput.Size = New System.Drawing.Size(48, 20)
        Me.lblCh2SetOutput.TabIndex = 62
        Me.lblCh2SetOutput.Text = "0.0"
        Me.lblCh2SetOutput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2SetInput
        '
        Me.lblCh2SetInput.BackColor = System.Drawing.Color.Black
        Me.lblCh2SetInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2SetInput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2SetInput.Location = New System.Drawing.Point(780, 96)
        Me.lblCh2SetInput.Name = "lblCh2SetInput"
        Me.lblCh2SetInput.Size = New System.Drawing.Size(48, 20)
        Me.lblCh2SetInput.TabIndex = 57
        Me.lblCh2SetInput.Text = "0.0"
        Me.lblCh2SetInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1SetOutput
        '
        Me.lblCh1SetOutput.BackColor = System.Drawing.Color.Black
        Me.lblCh1SetOutput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1SetOutput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1SetOutput.Location = New System.Drawing.Point(276, 144)
        Me.lblCh1SetOutput.Name = "lblCh1SetOutput"
        Me.lblCh1SetOutput.Size = New System.Drawing.Size(48, 20)
        Me.lblCh1SetOutput.TabIndex = 26
        Me.lblCh1SetOutput.Text = "0.0"
        Me.lblCh1SetOutput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1SetInput
        '
        Me.lblCh1SetInput.BackColor = System.Drawing.Color.Black
        Me.lblCh1SetInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1SetInput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1SetInput.Location = New System.Drawing.Point(276, 96)
        Me.lblCh1SetInput.Name = "lblCh1SetInput"
        Me.lblCh1SetInput.Size = New System.Drawing.Size(48, 20)
        Me.lblCh1SetInput.TabIndex = 21
        Me.lblCh1SetInput.Text = "0.0"
        Me.lblCh1SetInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCh2Adjust
        '
        Me.cmdCh2Adjust.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2Adjust.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2Adjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2Adjust.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2Adjust.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2Adjust.Location = New System.Drawing.Point(548, 140)
        Me.cmdCh2Adjust.Name = "cmdCh2Adjust"
        Me.cmdCh2Adjust.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2Adjust.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdCh2Adjust.Size = New System.Drawing.Size(88, 32)
        Me.cmdCh2Adjust.TabIndex = 45
        Me.cmdCh2Adjust.Text = "Adjust Carrier"
        Me.cmdCh2Adjust.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'lblCh2Chan
        '
        Me.lblCh2Chan.BackColor = System.Drawing.Color.Black
        Me.lblCh2Chan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2Chan.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2Chan.Location = New System.Drawing.Point(592, 112)
        Me.lblCh2Chan.Name = "lblCh2Chan"
        Me.lblCh2Chan.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2Chan.TabIndex = 44
        Me.lblCh2Chan.Text = "286"
        Me.lblCh2Chan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2ChanLbl
        '
        Me.lblCh2ChanLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2ChanLbl.Location = New System.Drawing.Point(528, 112)
        Me.lblCh2ChanLbl.Name = "lblCh2ChanLbl"
        Me.lblCh2ChanLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblCh2ChanLbl.TabIndex = 43
        Me.lblCh2ChanLbl.Text = "Channel:"
        Me.lblCh2ChanLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCh2Band
        '
        Me.lblCh2Band.BackColor = System.Drawing.Color.Black
        Me.lblCh2Band.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2Band.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2Band.Location = New System.Drawing.Point(592, 88)
        Me.lblCh2Band.Name = "lblCh2Band"
        Me.lblCh2Band.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2Band.TabIndex = 42
        Me.lblCh2Band.Text = "Op. Band 3"
        Me.lblCh2Band.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2BandLbl
        '
        Me.lblCh2BandLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2BandLbl.Location = New System.Drawing.Point(528, 88)
        Me.lblCh2BandLbl.Name = "lblCh2BandLbl"
        Me.lblCh2BandLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblCh2BandLbl.TabIndex = 41
        Me.lblCh2BandLbl.Text = "Band:"
        Me.lblCh2BandLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCh2Freq
        '
        Me.lblCh2Freq.BackColor = System.Drawing.Color.Black
        Me.lblCh2Freq.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2Freq.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2Freq.Location = New System.Drawing.Point(592, 64)
        Me.lblCh2Freq.Name = "lblCh2Freq"
        Me.lblCh2Freq.Size = New System.Drawing.Size(64, 20)
        Me.lblCh2Freq.TabIndex = 40
        Me.lblCh2Freq.Text = "1823.5"
        Me.lblCh2Freq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2FreqLbl
        '
        Me.lblCh2FreqLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2FreqLbl.Location = New System.Drawing.Point(528, 64)
        Me.lblCh2FreqLbl.Name = "lblCh2FreqLbl"
        Me.lblCh2FreqLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblCh2FreqLbl.TabIndex = 39
        Me.lblCh2FreqLbl.Text = "Freq (MHz):"
        Me.lblCh2FreqLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fraCh2CarrierGray
        '
        Me.fraCh2CarrierGray.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2CarrierGray.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh2CarrierGray.CornerRadius = 16
        Me.fraCh2CarrierGray.Location = New System.Drawing.Point(524, 48)
        Me.fraCh2CarrierGray.Name = "fraCh2CarrierGray"
        Me.fraCh2CarrierGray.ShowBorder = False
        Me.fraCh2CarrierGray.ShowHeading = False
        Me.fraCh2CarrierGray.Size = New System.Drawing.Size(136, 132)
        Me.fraCh2CarrierGray.TabIndex = 38
        '
        'cmdCh2InputDown
        '
        Me.cmdCh2InputDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2InputDown.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2InputDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2InputDown.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2InputDown.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2InputDown.Location = New System.Drawing.Point(852, 88)
        Me.cmdCh2InputDown.Name = "cmdCh2InputDown"
        Me.cmdCh2InputDown.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2InputDown.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.LeftArrow90
        Me.cmdCh2InputDown.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh2InputDown.TabIndex = 59
        Me.cmdCh2InputDown.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdCh2InputUp
        '
        Me.cmdCh2InputUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2InputUp.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2InputUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2InputUp.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2InputUp.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2InputUp.Location = New System.Drawing.Point(828, 88)
        Me.cmdCh2InputUp.Name = "cmdCh2InputUp"
        Me.cmdCh2InputUp.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2InputUp.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RightArrow90
        Me.cmdCh2InputUp.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh2InputUp.TabIndex = 58
        Me.cmdCh2InputUp.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'lblCh2MeasInput
        '
        Me.lblCh2MeasInput.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasInput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasInput.Location = New System.Drawing.Point(692, 80)
        Me.lblCh2MeasInput.Name = "lblCh2MeasInput"
        Me.lblCh2MeasInput.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasInput.TabIndex = 50
        Me.lblCh2MeasInput.Text = "-12.1"
        Me.lblCh2MeasInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCh2OutputDown
        '
        Me.cmdCh2OutputDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2OutputDown.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2OutputDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2OutputDown.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2OutputDown.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2OutputDown.Location = New System.Drawing.Point(852, 136)
        Me.cmdCh2OutputDown.Name = "cmdCh2OutputDown"
        Me.cmdCh2OutputDown.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2OutputDown.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.LeftArrow90
        Me.cmdCh2OutputDown.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh2OutputDown.TabIndex = 64
        Me.cmdCh2OutputDown.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdCh2OutputUp
        '
        Me.cmdCh2OutputUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh2OutputUp.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2OutputUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh2OutputUp.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh2OutputUp.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh2OutputUp.Location = New System.Drawing.Point(828, 136)
        Me.cmdCh2OutputUp.Name = "cmdCh2OutputUp"
        Me.cmdCh2OutputUp.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh2OutputUp.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RightArrow90
        Me.cmdCh2OutputUp.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh2OutputUp.TabIndex = 63
        Me.cmdCh2OutputUp.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'lblCh2Set
        '
        Me.lblCh2Set.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2Set.Location = New System.Drawing.Point(772, 52)
        Me.lblCh2Set.Name = "lblCh2Set"
        Me.lblCh2Set.Size = New System.Drawing.Size(104, 16)
        Me.lblCh2Set.TabIndex = 54
        Me.lblCh2Set.Text = "Set"
        Me.lblCh2Set.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCh2SetOutputLbl
        '
        Me.lblCh2SetOutputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2SetOutputLbl.Location = New System.Drawing.Point(772, 120)
        Me.lblCh2SetOutputLbl.Name = "lblCh2SetOutputLbl"
        Me.lblCh2SetOutputLbl.Size = New System.Drawing.Size(48, 16)
        Me.lblCh2SetOutputLbl.TabIndex = 60
        Me.lblCh2SetOutputLbl.Text = "Output"
        Me.lblCh2SetOutputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2SetInputLbl
        '
        Me.lblCh2SetInputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2SetInputLbl.Location = New System.Drawing.Point(772, 72)
        Me.lblCh2SetInputLbl.Name = "lblCh2SetInputLbl"
        Me.lblCh2SetInputLbl.Size = New System.Drawing.Size(48, 16)
        Me.lblCh2SetInputLbl.TabIndex = 55
        Me.lblCh2SetInputLbl.Text = "Input"
        Me.lblCh2SetInputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraCh2SetGray
        '
        Me.fraCh2SetGray.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2SetGray.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh2SetGray.CornerRadius = 16
        Me.fraCh2SetGray.Location = New System.Drawing.Point(764, 48)
        Me.fraCh2SetGray.Name = "fraCh2SetGray"
        Me.fraCh2SetGray.ShowBorder = False
        Me.fraCh2SetGray.ShowHeading = False
        Me.fraCh2SetGray.Size = New System.Drawing.Size(120, 132)
        Me.fraCh2SetGray.TabIndex = 53
        '
        'lblCh2Meas
        '
        Me.lblCh2Meas.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2Meas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh2Meas.Location = New System.Drawing.Point(688, 52)
        Me.lblCh2Meas.Name = "lblCh2Meas"
        Me.lblCh2Meas.Size = New System.Drawing.Size(56, 16)
        Me.lblCh2Meas.TabIndex = 48
        Me.lblCh2Meas.Text = "Measured"
        Me.lblCh2Meas.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCh2MeasOutputLbl
        '
        Me.lblCh2MeasOutputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2MeasOutputLbl.Location = New System.Drawing.Point(688, 100)
        Me.lblCh2MeasOutputLbl.Name = "lblCh2MeasOutputLbl"
        Me.lblCh2MeasOutputLbl.Size = New System.Drawing.Size(56, 16)
        Me.lblCh2MeasOutputLbl.TabIndex = 51
        Me.lblCh2MeasOutputLbl.Text = "Output"
        Me.lblCh2MeasOutputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasOutput
        '
        Me.lblCh2MeasOutput.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasOutput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasOutput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasOutput.Location = New System.Drawing.Point(692, 116)
        Me.lblCh2MeasOutput.Name = "lblCh2MeasOutput"
        Me.lblCh2MeasOutput.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasOutput.TabIndex = 52
        Me.lblCh2MeasOutput.Text = "-52.1"
        Me.lblCh2MeasOutput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasInputLbl
        '
        Me.lblCh2MeasInputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh2MeasInputLbl.Location = New System.Drawing.Point(688, 64)
        Me.lblCh2MeasInputLbl.Name = "lblCh2MeasInputLbl"
        Me.lblCh2MeasInputLbl.Size = New System.Drawing.Size(56, 16)
        Me.lblCh2MeasInputLbl.TabIndex = 49
        Me.lblCh2MeasInputLbl.Text = "Input"
        Me.lblCh2MeasInputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraCh2MeasGray
        '
        Me.fraCh2MeasGray.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2MeasGray.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh2MeasGray.CornerRadius = 16
        Me.fraCh2MeasGray.Location = New System.Drawing.Point(684, 48)
        Me.fraCh2MeasGray.Name = "fraCh2MeasGray"
        Me.fraCh2MeasGray.ShowBorder = False
        Me.fraCh2MeasGray.ShowHeading = False
        Me.fraCh2MeasGray.Size = New System.Drawing.Size(72, 132)
        Me.fraCh2MeasGray.TabIndex = 47
        '
        'fraCh2Power
        '
        Me.fraCh2Power.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2Power.CornerRadius = 16
        Me.fraCh2Power.Location = New System.Drawing.Point(676, 32)
        Me.fraCh2Power.Name = "fraCh2Power"
        Me.fraCh2Power.ShowHeading = False
        Me.fraCh2Power.Size = New System.Drawing.Size(216, 152)
        Me.fraCh2Power.TabIndex = 46
        Me.fraCh2Power.Text = "Power (dBm)"
        '
        'fraCh2Carrier
        '
        Me.fraCh2Carrier.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2Carrier.CornerRadius = 16
        Me.fraCh2Carrier.Location = New System.Drawing.Point(516, 32)
        Me.fraCh2Carrier.Name = "fraCh2Carrier"
        Me.fraCh2Carrier.ShowHeading = False
        Me.fraCh2Carrier.Size = New System.Drawing.Size(152, 152)
        Me.fraCh2Carrier.TabIndex = 37
        Me.fraCh2Carrier.Text = "Carrier"
        '
        'fraCh2
        '
        Me.fraCh2.CornerRadius = 16
        Me.fraCh2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCh2.HeadingColor = System.Drawing.Color.LightGray
        Me.fraCh2.HeadingHeight = 24
        Me.fraCh2.Location = New System.Drawing.Point(508, 4)
        Me.fraCh2.Name = "fraCh2"
        Me.fraCh2.Size = New System.Drawing.Size(496, 188)
        Me.fraCh2.TabIndex = 36
        Me.fraCh2.Text = "Unit1 ( Ch &2 )"
        '
        'cmdCh1Adjust
        '
        Me.cmdCh1Adjust.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1Adjust.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1Adjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1Adjust.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1Adjust.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh1Adjust.Location = New System.Drawing.Point(44, 140)
        Me.cmdCh1Adjust.Name = "cmdCh1Adjust"
        Me.cmdCh1Adjust.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1Adjust.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdCh1Adjust.Size = New System.Drawing.Size(88, 32)
        Me.cmdCh1Adjust.TabIndex = 9
        Me.cmdCh1Adjust.Text = "Adjust Carrier"
        Me.cmdCh1Adjust.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'lblCh1Chan
        '
        Me.lblCh1Chan.BackColor = System.Drawing.Color.Black
        Me.lblCh1Chan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1Chan.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1Chan.Location = New System.Drawing.Point(88, 112)
        Me.lblCh1Chan.Name = "lblCh1Chan"
        Me.lblCh1Chan.Size = New System.Drawing.Size(64, 20)
        Me.lblCh1Chan.TabIndex = 8
        Me.lblCh1Chan.Text = "286"
        Me.lblCh1Chan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1ChanLbl
        '
        Me.lblCh1ChanLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1ChanLbl.Location = New System.Drawing.Point(24, 116)
        Me.lblCh1ChanLbl.Name = "lblCh1ChanLbl"
        Me.lblCh1ChanLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblCh1ChanLbl.TabIndex = 7
        Me.lblCh1ChanLbl.Text = "Channel:"
        Me.lblCh1ChanLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCh1Band
        '
        Me.lblCh1Band.BackColor = System.Drawing.Color.Black
        Me.lblCh1Band.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1Band.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1Band.Location = New System.Drawing.Point(88, 88)
        Me.lblCh1Band.Name = "lblCh1Band"
        Me.lblCh1Band.Size = New System.Drawing.Size(64, 20)
        Me.lblCh1Band.TabIndex = 6
        Me.lblCh1Band.Text = "BC1"
        Me.lblCh1Band.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1BandLbl
        '
        Me.lblCh1BandLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1BandLbl.Location = New System.Drawing.Point(24, 92)
        Me.lblCh1BandLbl.Name = "lblCh1BandLbl"
        Me.lblCh1BandLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblCh1BandLbl.TabIndex = 5
        Me.lblCh1BandLbl.Text = "Band:"
        Me.lblCh1BandLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCh1Freq
        '
        Me.lblCh1Freq.BackColor = System.Drawing.Color.Black
        Me.lblCh1Freq.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1Freq.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1Freq.Location = New System.Drawing.Point(88, 64)
        Me.lblCh1Freq.Name = "lblCh1Freq"
        Me.lblCh1Freq.Size = New System.Drawing.Size(64, 20)
        Me.lblCh1Freq.TabIndex = 4
        Me.lblCh1Freq.Text = "1823.5"
        Me.lblCh1Freq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1FreqLbl
        '
        Me.lblCh1FreqLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1FreqLbl.Location = New System.Drawing.Point(24, 68)
        Me.lblCh1FreqLbl.Name = "lblCh1FreqLbl"
        Me.lblCh1FreqLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblCh1FreqLbl.TabIndex = 3
        Me.lblCh1FreqLbl.Text = "Freq (MHz):"
        Me.lblCh1FreqLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fraCh1CarrierGray
        '
        Me.fraCh1CarrierGray.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh1CarrierGray.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh1CarrierGray.CornerRadius = 16
        Me.fraCh1CarrierGray.Location = New System.Drawing.Point(20, 48)
        Me.fraCh1CarrierGray.Name = "fraCh1CarrierGray"
        Me.fraCh1CarrierGray.ShowBorder = False
        Me.fraCh1CarrierGray.ShowHeading = False
        Me.fraCh1CarrierGray.Size = New System.Drawing.Size(136, 132)
        Me.fraCh1CarrierGray.TabIndex = 2
        '
        'cmdCh1InputDown
        '
        Me.cmdCh1InputDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1InputDown.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1InputDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1InputDown.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1InputDown.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh1InputDown.Location = New System.Drawing.Point(348, 88)
        Me.cmdCh1InputDown.Name = "cmdCh1InputDown"
        Me.cmdCh1InputDown.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1InputDown.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.LeftArrow90
        Me.cmdCh1InputDown.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh1InputDown.TabIndex = 23
        Me.cmdCh1InputDown.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdCh1InputUp
        '
        Me.cmdCh1InputUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1InputUp.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1InputUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1InputUp.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1InputUp.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh1InputUp.Location = New System.Drawing.Point(324, 88)
        Me.cmdCh1InputUp.Name = "cmdCh1InputUp"
        Me.cmdCh1InputUp.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1InputUp.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RightArrow90
        Me.cmdCh1InputUp.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh1InputUp.TabIndex = 22
        Me.cmdCh1InputUp.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'lblCh1MeasInput
        '
        Me.lblCh1MeasInput.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasInput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasInput.Location = New System.Drawing.Point(188, 80)
        Me.lblCh1MeasInput.Name = "lblCh1MeasInput"
        Me.lblCh1MeasInput.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasInput.TabIndex = 14
        Me.lblCh1MeasInput.Text = " -12.1"
        Me.lblCh1MeasInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCh1OutputDown
        '
        Me.cmdCh1OutputDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1OutputDown.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1OutputDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1OutputDown.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1OutputDown.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh1OutputDown.Location = New System.Drawing.Point(348, 136)
        Me.cmdCh1OutputDown.Name = "cmdCh1OutputDown"
        Me.cmdCh1OutputDown.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1OutputDown.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.LeftArrow90
        Me.cmdCh1OutputDown.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh1OutputDown.TabIndex = 28
        Me.cmdCh1OutputDown.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdCh1OutputUp
        '
        Me.cmdCh1OutputUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCh1OutputUp.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1OutputUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCh1OutputUp.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdCh1OutputUp.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdCh1OutputUp.Location = New System.Drawing.Point(324, 136)
        Me.cmdCh1OutputUp.Name = "cmdCh1OutputUp"
        Me.cmdCh1OutputUp.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdCh1OutputUp.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RightArrow90
        Me.cmdCh1OutputUp.Size = New System.Drawing.Size(24, 16)
        Me.cmdCh1OutputUp.TabIndex = 27
        Me.cmdCh1OutputUp.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'lblCh1Set
        '
        Me.lblCh1Set.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1Set.Location = New System.Drawing.Point(268, 52)
        Me.lblCh1Set.Name = "lblCh1Set"
        Me.lblCh1Set.Size = New System.Drawing.Size(104, 16)
        Me.lblCh1Set.TabIndex = 18
        Me.lblCh1Set.Text = "Set"
        Me.lblCh1Set.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCh1SetOutputLbl
        '
        Me.lblCh1SetOutputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1SetOutputLbl.Location = New System.Drawing.Point(268, 120)
        Me.lblCh1SetOutputLbl.Name = "lblCh1SetOutputLbl"
        Me.lblCh1SetOutputLbl.Size = New System.Drawing.Size(48, 16)
        Me.lblCh1SetOutputLbl.TabIndex = 24
        Me.lblCh1SetOutputLbl.Text = "Output"
        Me.lblCh1SetOutputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1SetInputLbl
        '
        Me.lblCh1SetInputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1SetInputLbl.Location = New System.Drawing.Point(268, 72)
        Me.lblCh1SetInputLbl.Name = "lblCh1SetInputLbl"
        Me.lblCh1SetInputLbl.Size = New System.Drawing.Size(48, 16)
        Me.lblCh1SetInputLbl.TabIndex = 19
        Me.lblCh1SetInputLbl.Text = "Input"
        Me.lblCh1SetInputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraCh1SetGray
        '
        Me.fraCh1SetGray.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh1SetGray.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh1SetGray.CornerRadius = 16
        Me.fraCh1SetGray.Location = New System.Drawing.Point(260, 48)
        Me.fraCh1SetGray.Name = "fraCh1SetGray"
        Me.fraCh1SetGray.ShowBorder = False
        Me.fraCh1SetGray.ShowHeading = False
        Me.fraCh1SetGray.Size = New System.Drawing.Size(120, 132)
        Me.fraCh1SetGray.TabIndex = 17
        '
        'lblCh1Meas
        '
        Me.lblCh1Meas.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1Meas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1Meas.Location = New System.Drawing.Point(184, 52)
        Me.lblCh1Meas.Name = "lblCh1Meas"
        Me.lblCh1Meas.Size = New System.Drawing.Size(56, 16)
        Me.lblCh1Meas.TabIndex = 12
        Me.lblCh1Meas.Text = "Measured"
        Me.lblCh1Meas.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCh1MeasOutputLbl
        '
        Me.lblCh1MeasOutputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1MeasOutputLbl.Location = New System.Drawing.Point(184, 100)
        Me.lblCh1MeasOutputLbl.Name = "lblCh1MeasOutputLbl"
        Me.lblCh1MeasOutputLbl.Size = New System.Drawing.Size(56, 16)
        Me.lblCh1MeasOutputLbl.TabIndex = 15
        Me.lblCh1MeasOutputLbl.Text = "Output"
        Me.lblCh1MeasOutputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasOutput
        '
        Me.lblCh1MeasOutput.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasOutput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasOutput.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasOutput.Location = New System.Drawing.Point(188, 116)
        Me.lblCh1MeasOutput.Name = "lblCh1MeasOutput"
        Me.lblCh1MeasOutput.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasOutput.TabIndex = 16
        Me.lblCh1MeasOutput.Text = "-52.1"
    End Sub
End Class
