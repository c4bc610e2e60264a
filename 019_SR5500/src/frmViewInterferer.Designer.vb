Partial Class frmViewInterferer
        Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
                If disposing Then
                        If Not components Is Nothing Then
                                components.Dispose()
                        End If
                End If
                MyBase.Dispose(disposing)
        End Sub


        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Friend WithEvents RoundTab1 As SR5500CustomControlLib.RoundTab
        Friend WithEvents pnlInterf As System.Windows.Forms.Panel
        Friend WithEvents pnlInterfControls As System.Windows.Forms.Panel
        Friend WithEvents lblInterfererState As System.Windows.Forms.Label
        Friend WithEvents lblRatio As System.Windows.Forms.Label
        Friend WithEvents lblAWGNBW As System.Windows.Forms.Label
        Friend WithEvents lblRecBW As System.Windows.Forms.Label
        Friend WithEvents lblBitRate As System.Windows.Forms.Label
        Friend WithEvents lblUnits As System.Windows.Forms.Label
        Friend WithEvents cmbInterferer As TestKitCustomControlLib.TestKitComboBox
        Friend WithEvents txtRatio As TestKitCustomControlLib.TestKitTextBox
        Friend WithEvents lblResBW As System.Windows.Forms.Label
        Friend WithEvents cmbAWGNBW As TestKitCustomControlLib.TestKitComboBox
        Friend WithEvents txtRecBW As TestKitCustomControlLib.TestKitTextBox
        Friend WithEvents txtBitRate As TestKitCustomControlLib.TestKitTextBox
        Friend WithEvents lblRatioUnits As System.Windows.Forms.Label
        Friend WithEvents lblAWGNBWUnits As System.Windows.Forms.Label
        Friend WithEvents lblRecBWUnits As System.Windows.Forms.Label
        Friend WithEvents lblBitRateUnits As System.Windows.Forms.Label
        Friend WithEvents cmbUnits As TestKitCustomControlLib.TestKitComboBox
        Friend WithEvents lblCarrierFreq As System.Windows.Forms.Label
        Friend WithEvents Chart1 As SysaVo.ChartFX.Chart
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
                Me.RoundTab1 = New SR5500CustomControlLib.RoundTab
                Me.pnlInterf = New System.Windows.Forms.Panel
                Me.lblCarrierFreq = New System.Windows.Forms.Label
                Me.lblResBW = New System.Windows.Forms.Label
                Me.pnlInterfControls = New System.Windows.Forms.Panel
                Me.lblBitRateUnits = New System.Windows.Forms.Label
                Me.lblRecBWUnits = New System.Windows.Forms.Label
                Me.lblAWGNBWUnits = New System.Windows.Forms.Label
                Me.lblRatioUnits = New System.Windows.Forms.Label
                Me.cmbUnits = New TestKitCustomControlLib.TestKitComboBox
                Me.txtBitRate = New TestKitCustomControlLib.TestKitTextBox
                Me.txtRecBW = New TestKitCustomControlLib.TestKitTextBox
                Me.cmbAWGNBW = New TestKitCustomControlLib.TestKitComboBox
                Me.txtRatio = New TestKitCustomControlLib.TestKitTextBox
                Me.cmbInterferer = New TestKitCustomControlLib.TestKitComboBox
                Me.lblUnits = New System.Windows.Forms.Label
                Me.lblBitRate = New System.Windows.Forms.Label
                Me.lblAWGNBW = New System.Windows.Forms.Label
                Me.lblRatio = New System.Windows.Forms.Label
                Me.lblInterfererState = New System.Windows.Forms.Label
                Me.lblRecBW = New System.Windows.Forms.Label
                Me.Chart1 = New SysaVo.ChartFX.Chart
                Me.pnlInterf.SuspendLayout()
                Me.pnlInterfControls.SuspendLayout()
                Me.SuspendLayout()
                '
                'RoundTab1
                '
                Me.RoundTab1.BodyBackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
                Me.RoundTab1.CornerRadius = 16
                Me.RoundTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Me.RoundTab1.Location = New System.Drawing.Point(8, 8)
                Me.RoundTab1.Name = "RoundTab1"
                Me.RoundTab1.NumTabs = 2
                Me.RoundTab1.Size = New System.Drawing.Size(672, 336)
                Me.RoundTab1.TabCaption = " Unit 1 (Channel 1) | Unit 1 (Channel 2)"
                Me.RoundTab1.TabHeight = 28
                Me.RoundTab1.TabIndex = 1
                Me.RoundTab1.TabNotSelBackColor = System.Drawing.Color.Silver
                Me.RoundTab1.TabSelBackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
                Me.RoundTab1.TabStyle = SR5500CustomControlLib.RoundTab.TabStyles.Buttons
                Me.RoundTab1.TabWidth = 174
                Me.RoundTab1.Text = "RoundTab1"
                '
                'pnlInterf
                '
                Me.pnlInterf.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
                Me.pnlInterf.Controls.Add(Me.lblCarrierFreq)
                Me.pnlInterf.Controls.Add(Me.lblResBW)
                Me.pnlInterf.Controls.Add(Me.pnlInterfControls)
                Me.pnlInterf.Controls.Add(Me.Chart1)
                Me.pnlInterf.Location = New System.Drawing.Point(24, 56)
                Me.pnlInterf.Name = "pnlInterf"
                Me.pnlInterf.Size = New System.Drawing.Size(640, 272)
                Me.pnlInterf.TabIndex = 2
                '
                'lblCarrierFreq
                '
                Me.lblCarrierFreq.BackColor = System.Drawing.Color.Gainsboro
                Me.lblCarrierFreq.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Me.lblCarrierFreq.Location = New System.Drawing.Point(552, 8)
                Me.lblCarrierFreq.Name = "lblCarrierFreq"
                Me.lblCarrierFreq.Size = New System.Drawing.Size(84, 16)
                Me.lblCarrierFreq.TabIndex = 25
                Me.lblCarrierFreq.Text = "CF 2200.000 MHZ"
                '
                'lblResBW
                '
                Me.lblResBW.BackColor = System.Drawing.Color.Gainsboro
                Me.lblResBW.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Me.lblResBW.Location = New System.Drawing.Point(552, 24)
                Me.lblResBW.Name = "lblResBW"
                Me.lblResBW.Size = New System.Drawing.Size(84, 16)
                Me.lblResBW.TabIndex = 26
                Me.lblResBW.Text = "Res BW 10 KHz"
                '
                'pnlInterfControls
                '
                Me.pnlInterfControls.Controls.Add(Me.lblBitRateUnits)
                Me.pnlInterfControls.Controls.Add(Me.lblRecBWUnits)
                Me.pnlInterfControls.Controls.Add(Me.lblAWGNBWUnits)
                Me.pnlInterfControls.Controls.Add(Me.lblRatioUnits)
                Me.pnlInterfControls.Controls.Add(Me.cmbUnits)
                Me.pnlInterfControls.Controls.Add(Me.txtBitRate)
                Me.pnlInterfControls.Controls.Add(Me.txtRecBW)
                Me.pnlInterfControls.Controls.Add(Me.cmbAWGNBW)
                Me.pnlInterfControls.Controls.Add(Me.txtRatio)
                Me.pnlInterfControls.Controls.Add(Me.cmbInterferer)
                Me.pnlInterfControls.Controls.Add(Me.lblUnits)
                Me.pnlInterfControls.Controls.Add(Me.lblBitRate)
                Me.pnlInterfControls.Controls.Add(Me.lblAWGNBW)
                Me.pnlInterfControls.Controls.Add(Me.lblRatio)
                Me.pnlInterfControls.Controls.Add(Me.lblInterfererState)
                Me.pnlInterfControls.Controls.Add(Me.lblRecBW)
                Me.pnlInterfControls.Location = New System.Drawing.Point(8, 8)
                Me.pnlInterfControls.Name = "pnlInterfControls"
                Me.pnlInterfControls.Size = New System.Drawing.Size(256, 256)
                Me.pnlInterfControls.TabIndex = 0
                '
                'lblBitRateUnits
                '
                Me.lblBitRateUnits.Location = New System.Drawing.Point(216, 160)
                Me.lblBitRateUnits.Name = "lblBitRateUnits"
                Me.lblBitRateUnits.Size = New System.Drawing.Size(32, 20)
                Me.lblBitRateUnits.TabIndex = 15
                Me.lblBitRateUnits.Text = "kbps"
                Me.lblBitRateUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblRecBWUnits
                '
                Me.lblRecBWUnits.Location = New System.Drawing.Point(216, 120)
                Me.lblRecBWUnits.Name = "lblRecBWUnits"
                Me.lblRecBWUnits.Size = New System.Drawing.Size(32, 20)
                Me.lblRecBWUnits.TabIndex = 14
                Me.lblRecBWUnits.Text = "MHz"
                Me.lblRecBWUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblAWGNBWUnits
                '
                Me.lblAWGNBWUnits.Location = New System.Drawing.Point(216, 80)
                Me.lblAWGNBWUnits.Name = "lblAWGNBWUnits"
                Me.lblAWGNBWUnits.Size = New System.Drawing.Size(32, 20)
                Me.lblAWGNBWUnits.TabIndex = 13
                Me.lblAWGNBWUnits.Text = "MHz"
                Me.lblAWGNBWUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblRatioUnits
                '
                Me.lblRatioUnits.Location = New System.Drawing.Point(216, 40)
                Me.lblRatioUnits.Name = "lblRatioUnits"
                Me.lblRatioUnits.Size = New System.Drawing.Size(40, 20)
                Me.lblRatioUnits.TabIndex = 12
                Me.lblRatioUnits.Text = "dB"
                Me.lblRatioUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'cmbUnits
                '
                Me.cmbUnits.Location = New System.Drawing.Point(128, 200)
                Me.cmbUnits.Name = "cmbUnits"
                Me.cmbUnits.ParmID = Nothing
                Me.cmbUnits.ParmName = Nothing
                Me.cmbUnits.Size = New System.Drawing.Size(80, 21)
                Me.cmbUnits.TabIndex = 11
                '
                'txtBitRate
                '
                Me.txtBitRate.Location = New System.Drawing.Point(128, 160)
                Me.txtBitRate.MaxVals = Nothing
                Me.txtBitRate.MinVals = Nothing
                Me.txtBitRate.Name = "txtBitRate"
                Me.txtBitRate.ParmID = Nothing
                Me.txtBitRate.ParmName = Nothing
                Me.txtBitRate.Size = New System.Drawing.Size(80, 20)
                Me.txtBitRate.TabIndex = 10
                Me.txtBitRate.Text = ""
                '
                'txtRecBW
                '
                Me.txtRecBW.Location = New System.Drawing.Point(128, 120)
                Me.txtRecBW.MaxVals = Nothing
                Me.txtRecBW.MinVals = Nothing
                Me.txtRecBW.Name = "txtRecBW"
                Me.txtRecBW.ParmID = Nothing
                Me.txtRecBW.ParmName = Nothing
                Me.txtRecBW.Size = New System.Drawing.Size(80, 20)
                Me.txtRecBW.TabIndex = 9
                Me.txtRecBW.Text = ""
                '
                'cmbAWGNBW
                '
                Me.cmbAWGNBW.Location = New System.Drawing.Point(128, 80)
                Me.cmbAWGNBW.Name = "cmbAWGNBW"
                Me.cmbAWGNBW.ParmID = Nothing
                Me.cmbAWGNBW.ParmName = Nothing
                Me.cmbAWGNBW.Size = New System.Drawing.Size(80, 21)
                Me.cmbAWGNBW.TabIndex = 8
                '
                'txtRatio
                '
                Me.txtRatio.Location = New System.Drawing.Point(128, 40)
                Me.txtRatio.MaxVals = Nothing
                Me.txtRatio.MinVals = Nothing
                Me.txtRatio.Name = "txtRatio"
                Me.txtRatio.ParmID = Nothing
                Me.txtRatio.ParmName = Nothing
                Me.txtRatio.Size = New System.Drawing.Size(80, 20)
                Me.txtRatio.TabIndex = 7
                Me.txtRatio.Text = ""
                '
                'cmbInterferer
                '
                Me.cmbInterferer.Location = New System.Drawing.Point(128, 0)
                Me.cmbInterferer.Name = "cmbInterferer"
                Me.cmbInterferer.ParmID = Nothing
                Me.cmbInterferer.ParmName = Nothing
                Me.cmbInterferer.Size = New System.Drawing.Size(80, 21)
                Me.cmbInterferer.TabIndex = 6
                '
                'lblUnits
                '
                Me.lblUnits.Location = New System.Drawing.Point(8, 200)
                Me.lblUnits.Name = "lblUnits"
                Me.lblUnits.Size = New System.Drawing.Size(120, 20)
                Me.lblUnits.TabIndex = 5
                Me.lblUnits.Text = "Units:"
                Me.lblUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblBitRate
                '
                Me.lblBitRate.Location = New System.Drawing.Point(8, 160)
                Me.lblBitRate.Name = "lblBitRate"
                Me.lblBitRate.Size = New System.Drawing.Size(120, 20)
                Me.lblBitRate.TabIndex = 4
                Me.lblBitRate.Text = "Bit Rate:"
                Me.lblBitRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblAWGNBW
                '
                Me.lblAWGNBW.Location = New System.Drawing.Point(8, 80)
                Me.lblAWGNBW.Name = "lblAWGNBW"
                Me.lblAWGNBW.Size = New System.Drawing.Size(120, 20)
                Me.lblAWGNBW.TabIndex = 2
                Me.lblAWGNBW.Text = "AWGN Bandwidth:"
                Me.lblAWGNBW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblRatio
                '
                Me.lblRatio.Location = New System.Drawing.Point(8, 40)
                Me.lblRatio.Name = "lblRatio"
                Me.lblRatio.Size = New System.Drawing.Size(120, 20)
                Me.lblRatio.TabIndex = 1
                Me.lblRatio.Text = "Ratio:"
                Me.lblRatio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblInterfererState
                '
                Me.lblInterfererState.Location = New System.Drawing.Point(8, 0)
                Me.lblInterfererState.Name = "lblInterfererState"
                Me.lblInterfererState.Size = New System.Drawing.Size(120, 20)
                Me.lblInterfererState.TabIndex = 0
                Me.lblInterfererState.Text = "Interferer State:"
                Me.lblInterfererState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'lblRecBW
                '
                Me.lblRecBW.Location = New System.Drawing.Point(8, 120)
                Me.lblRecBW.Name = "lblRecBW"
                Me.lblRecBW.Size = New System.Drawing.Size(120, 20)
                Me.lblRecBW.TabIndex = 3
                Me.lblRecBW.Text = "Receiver Bandwidth:"
                Me.lblRecBW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                '
                'Chart1
                '
                Me.Chart1.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
                Me.Chart1.BorderObject = New SysaVo.ChartFX.DefaultBorder(SysaVo.ChartFX.BorderType.Flat, System.Drawing.SystemColors.ControlDark)
                Me.Chart1.Gallery = SysaVo.ChartFX.Gallery.Lines
                Me.Chart1.InsideColor = System.Drawing.Color.Black
                Me.Chart1.Location = New System.Drawing.Point(272, 8)
                Me.Chart1.Name = "Chart1"
                Me.Chart1.Size = New System.Drawing.Size(360, 256)
                Me.Chart1.TabIndex = 27
                '
                'frmViewInterferer
                '
                Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
                Me.ClientSize = New System.Drawing.Size(720, 368)
                Me.ControlBox = False
                Me.Controls.Add(Me.pnlInterf)
                Me.Controls.Add(Me.RoundTab1)
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                Me.MaximizeBox = False
                Me.MinimizeBox = False
                Me.Name = "frmViewInterferer"
                Me.pnlInterf.ResumeLayout(False)
                Me.pnlInterfControls.ResumeLayout(False)
                Me.ResumeLayout(False)

        End Sub
#End Region
End Class
