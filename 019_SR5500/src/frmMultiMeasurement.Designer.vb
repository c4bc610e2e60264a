<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMultiMeasurement
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblCh1MeasC_NLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasInputLbl As System.Windows.Forms.Label
    Friend WithEvents fraCh1MeasGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh2Power As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh1Meas As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame1 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame2 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame3 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents RoundFrame4 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame5 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame6 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents RoundFrame7 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame8 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame9 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents RoundFrame10 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblCh1MeasInputU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasInputU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasInputU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasInputU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasInputU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasInputU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasInputU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasInputU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasC_NU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutputLblU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutputU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasC_NU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasOutputU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasC_NU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasOutputU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasC_NU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutputU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasC_NU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasOutputU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasC_NU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutputU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasC_NU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasOutputU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasC_NU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutputU3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RoundFrame11 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnManualRefresh As System.Windows.Forms.Button
    Friend WithEvents btnAutoRefresh As System.Windows.Forms.Button
    Friend WithEvents txtbcInterval As TestKitCustomControlLib.TestKitTextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblCh1MeasC_NU1 = New System.Windows.Forms.Label
        Me.lblCh1MeasC_NLbl = New System.Windows.Forms.Label
        Me.lblCh1MeasInputU1 = New System.Windows.Forms.Label
        Me.lblCh1MeasOutputLblU1 = New System.Windows.Forms.Label
        Me.lblCh1MeasOutputU1 = New System.Windows.Forms.Label
        Me.lblCh1MeasInputLbl = New System.Windows.Forms.Label
        Me.fraCh1MeasGray = New SR5500CustomControlLib.RoundFrame
        Me.fraCh2Power = New SR5500CustomControlLib.RoundFrame
        Me.lblCh1Meas = New System.Windows.Forms.Label
        Me.lblCh2MeasC_NU1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCh2MeasInputU1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblCh2MeasOutputU1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.RoundFrame1 = New SR5500CustomControlLib.RoundFrame
        Me.lblCh2MeasC_NU2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblCh2MeasInputU2 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblCh2MeasOutputU2 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.RoundFrame2 = New SR5500CustomControlLib.RoundFrame
        Me.lblCh1MeasC_NU2 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblCh1MeasInputU2 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblCh1MeasOutputU2 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.RoundFrame3 = New SR5500CustomControlLib.RoundFrame
        Me.RoundFrame4 = New SR5500CustomControlLib.RoundFrame
        Me.lblCh2MeasC_NU4 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblCh2MeasInputU4 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblCh2MeasOutputU4 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.RoundFrame5 = New SR5500CustomControlLib.RoundFrame
        Me.lblCh1MeasC_NU4 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblCh1MeasInputU4 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblCh1MeasOutputU4 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.RoundFrame6 = New SR5500CustomControlLib.RoundFrame
        Me.RoundFrame7 = New SR5500CustomControlLib.RoundFrame
        Me.lblCh2MeasC_NU3 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.lblCh2MeasInputU3 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.lblCh2MeasOutputU3 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.RoundFrame8 = New SR5500CustomControlLib.RoundFrame
        Me.lblCh1MeasC_NU3 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.lblCh1MeasInputU3 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.lblCh1MeasOutputU3 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.RoundFrame9 = New SR5500CustomControlLib.RoundFrame
        Me.RoundFrame10 = New SR5500CustomControlLib.RoundFrame
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnManualRefresh = New System.Windows.Forms.Button
        Me.btnAutoRefresh = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.RoundFrame11 = New SR5500CustomControlLib.RoundFrame
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtbcInterval = New TestKitCustomControlLib.TestKitTextBox
        Me.SuspendLayout()
        '
        'lblCh1MeasC_NU1
        '
        Me.lblCh1MeasC_NU1.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasC_NU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasC_NU1.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasC_NU1.Location = New System.Drawing.Point(40, 136)
        Me.lblCh1MeasC_NU1.Name = "lblCh1MeasC_NU1"
        Me.lblCh1MeasC_NU1.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasC_NU1.TabIndex = 26
        Me.lblCh1MeasC_NU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasC_NLbl
        '
        Me.lblCh1MeasC_NLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1MeasC_NLbl.Location = New System.Drawing.Point(32, 120)
        Me.lblCh1MeasC_NLbl.Name = "lblCh1MeasC_NLbl"
        Me.lblCh1MeasC_NLbl.Size = New System.Drawing.Size(71, 16)
        Me.lblCh1MeasC_NLbl.TabIndex = 25
        Me.lblCh1MeasC_NLbl.Text = "C/N0 (dB/Hz)"
        Me.lblCh1MeasC_NLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasInputU1
        '
        Me.lblCh1MeasInputU1.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasInputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasInputU1.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasInputU1.Location = New System.Drawing.Point(40, 64)
        Me.lblCh1MeasInputU1.Name = "lblCh1MeasInputU1"
        Me.lblCh1MeasInputU1.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasInputU1.TabIndex = 22
        Me.lblCh1MeasInputU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasOutputLblU1
        '
        Me.lblCh1MeasOutputLblU1.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1MeasOutputLblU1.Location = New System.Drawing.Point(40, 84)
        Me.lblCh1MeasOutputLblU1.Name = "lblCh1MeasOutputLblU1"
        Me.lblCh1MeasOutputLblU1.Size = New System.Drawing.Size(56, 16)
        Me.lblCh1MeasOutputLblU1.TabIndex = 23
        Me.lblCh1MeasOutputLblU1.Text = "Output"
        Me.lblCh1MeasOutputLblU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasOutputU1
        '
        Me.lblCh1MeasOutputU1.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasOutputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasOutputU1.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasOutputU1.Location = New System.Drawing.Point(40, 100)
        Me.lblCh1MeasOutputU1.Name = "lblCh1MeasOutputU1"
        Me.lblCh1MeasOutputU1.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasOutputU1.TabIndex = 24
        Me.lblCh1MeasOutputU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasInputLbl
        '
        Me.lblCh1MeasInputLbl.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1MeasInputLbl.Location = New System.Drawing.Point(40, 48)
        Me.lblCh1MeasInputLbl.Name = "lblCh1MeasInputLbl"
        Me.lblCh1MeasInputLbl.Size = New System.Drawing.Size(56, 16)
        Me.lblCh1MeasInputLbl.TabIndex = 21
        Me.lblCh1MeasInputLbl.Text = "Input"
        Me.lblCh1MeasInputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraCh1MeasGray
        '
        Me.fraCh1MeasGray.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh1MeasGray.BodyColor = System.Drawing.SystemColors.Control
        Me.fraCh1MeasGray.CornerRadius = 16
        Me.fraCh1MeasGray.Location = New System.Drawing.Point(16, 24)
        Me.fraCh1MeasGray.Name = "fraCh1MeasGray"
        Me.fraCh1MeasGray.ShowBorder = False
        Me.fraCh1MeasGray.ShowHeading = False
        Me.fraCh1MeasGray.Size = New System.Drawing.Size(100, 140)
        Me.fraCh1MeasGray.TabIndex = 19
        '
        'fraCh2Power
        '
        Me.fraCh2Power.BackColor = System.Drawing.SystemColors.Window
        Me.fraCh2Power.CornerRadius = 16
        Me.fraCh2Power.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCh2Power.ForeColor = System.Drawing.Color.Blue
        Me.fraCh2Power.Location = New System.Drawing.Point(8, 8)
        Me.fraCh2Power.Name = "fraCh2Power"
        Me.fraCh2Power.ShowHeading = False
        Me.fraCh2Power.Size = New System.Drawing.Size(232, 160)
        Me.fraCh2Power.TabIndex = 47
        Me.fraCh2Power.Text = "Unit 1"
        '
        'lblCh1Meas
        '
        Me.lblCh1Meas.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh1Meas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh1Meas.Location = New System.Drawing.Point(24, 32)
        Me.lblCh1Meas.Name = "lblCh1Meas"
        Me.lblCh1Meas.Size = New System.Drawing.Size(88, 16)
        Me.lblCh1Meas.TabIndex = 20
        Me.lblCh1Meas.Text = "Ch1 Measured"
        Me.lblCh1Meas.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCh2MeasC_NU1
        '
        Me.lblCh2MeasC_NU1.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasC_NU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasC_NU1.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasC_NU1.Location = New System.Drawing.Point(152, 136)
        Me.lblCh2MeasC_NU1.Name = "lblCh2MeasC_NU1"
        Me.lblCh2MeasC_NU1.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasC_NU1.TabIndex = 55
        Me.lblCh2MeasC_NU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(144, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 16)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "C/N0 (dB/Hz)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasInputU1
        '
        Me.lblCh2MeasInputU1.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasInputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasInputU1.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasInputU1.Location = New System.Drawing.Point(152, 64)
        Me.lblCh2MeasInputU1.Name = "lblCh2MeasInputU1"
        Me.lblCh2MeasInputU1.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasInputU1.TabIndex = 51
        Me.lblCh2MeasInputU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(136, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Ch1 Measured"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(152, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Output"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasOutputU1
        '
        Me.lblCh2MeasOutputU1.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasOutputU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasOutputU1.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasOutputU1.Location = New System.Drawing.Point(152, 100)
        Me.lblCh2MeasOutputU1.Name = "lblCh2MeasOutputU1"
        Me.lblCh2MeasOutputU1.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasOutputU1.TabIndex = 53
        Me.lblCh2MeasOutputU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Location = New System.Drawing.Point(152, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "Input"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame1
        '
        Me.RoundFrame1.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame1.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame1.CornerRadius = 16
        Me.RoundFrame1.Location = New System.Drawing.Point(128, 24)
        Me.RoundFrame1.Name = "RoundFrame1"
        Me.RoundFrame1.ShowBorder = False
        Me.RoundFrame1.ShowHeading = False
        Me.RoundFrame1.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame1.TabIndex = 48
        '
        'lblCh2MeasC_NU2
        '
        Me.lblCh2MeasC_NU2.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasC_NU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasC_NU2.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasC_NU2.Location = New System.Drawing.Point(392, 136)
        Me.lblCh2MeasC_NU2.Name = "lblCh2MeasC_NU2"
        Me.lblCh2MeasC_NU2.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasC_NU2.TabIndex = 72
        Me.lblCh2MeasC_NU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(384, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 16)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "C/N0 (dB/Hz)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasInputU2
        '
        Me.lblCh2MeasInputU2.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasInputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasInputU2.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasInputU2.Location = New System.Drawing.Point(392, 64)
        Me.lblCh2MeasInputU2.Name = "lblCh2MeasInputU2"
        Me.lblCh2MeasInputU2.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasInputU2.TabIndex = 68
        Me.lblCh2MeasInputU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(376, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 66
        Me.Label11.Text = "Ch1 Measured"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Location = New System.Drawing.Point(392, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 69
        Me.Label12.Text = "Output"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasOutputU2
        '
        Me.lblCh2MeasOutputU2.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasOutputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasOutputU2.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasOutputU2.Location = New System.Drawing.Point(392, 100)
        Me.lblCh2MeasOutputU2.Name = "lblCh2MeasOutputU2"
        Me.lblCh2MeasOutputU2.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasOutputU2.TabIndex = 70
        Me.lblCh2MeasOutputU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Location = New System.Drawing.Point(392, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.TabIndex = 67
        Me.Label14.Text = "Input"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame2
        '
        Me.RoundFrame2.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame2.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame2.CornerRadius = 16
        Me.RoundFrame2.Location = New System.Drawing.Point(368, 24)
        Me.RoundFrame2.Name = "RoundFrame2"
        Me.RoundFrame2.ShowBorder = False
        Me.RoundFrame2.ShowHeading = False
        Me.RoundFrame2.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame2.TabIndex = 65
        '
        'lblCh1MeasC_NU2
        '
        Me.lblCh1MeasC_NU2.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasC_NU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasC_NU2.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasC_NU2.Location = New System.Drawing.Point(280, 136)
        Me.lblCh1MeasC_NU2.Name = "lblCh1MeasC_NU2"
        Me.lblCh1MeasC_NU2.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasC_NU2.TabIndex = 63
        Me.lblCh1MeasC_NU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Location = New System.Drawing.Point(272, 120)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 16)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "C/N0 (dB/Hz)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasInputU2
        '
        Me.lblCh1MeasInputU2.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasInputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasInputU2.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasInputU2.Location = New System.Drawing.Point(280, 64)
        Me.lblCh1MeasInputU2.Name = "lblCh1MeasInputU2"
        Me.lblCh1MeasInputU2.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasInputU2.TabIndex = 59
        Me.lblCh1MeasInputU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(264, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 16)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "Ch1 Measured"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Location = New System.Drawing.Point(280, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 16)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "Output"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasOutputU2
        '
        Me.lblCh1MeasOutputU2.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasOutputU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasOutputU2.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasOutputU2.Location = New System.Drawing.Point(280, 100)
        Me.lblCh1MeasOutputU2.Name = "lblCh1MeasOutputU2"
        Me.lblCh1MeasOutputU2.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasOutputU2.TabIndex = 61
        Me.lblCh1MeasOutputU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Location = New System.Drawing.Point(280, 48)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 16)
        Me.Label21.TabIndex = 58
        Me.Label21.Text = "Input"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame3
        '
        Me.RoundFrame3.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame3.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame3.CornerRadius = 16
        Me.RoundFrame3.Location = New System.Drawing.Point(256, 24)
        Me.RoundFrame3.Name = "RoundFrame3"
        Me.RoundFrame3.ShowBorder = False
        Me.RoundFrame3.ShowHeading = False
        Me.RoundFrame3.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame3.TabIndex = 56
        '
        'RoundFrame4
        '
        Me.RoundFrame4.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame4.CornerRadius = 16
        Me.RoundFrame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RoundFrame4.ForeColor = System.Drawing.Color.Blue
        Me.RoundFrame4.Location = New System.Drawing.Point(248, 8)
        Me.RoundFrame4.Name = "RoundFrame4"
        Me.RoundFrame4.ShowHeading = False
        Me.RoundFrame4.Size = New System.Drawing.Size(232, 160)
        Me.RoundFrame4.TabIndex = 64
        Me.RoundFrame4.Text = "Unit 2"
        '
        'lblCh2MeasC_NU4
        '
        Me.lblCh2MeasC_NU4.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasC_NU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasC_NU4.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasC_NU4.Location = New System.Drawing.Point(392, 304)
        Me.lblCh2MeasC_NU4.Name = "lblCh2MeasC_NU4"
        Me.lblCh2MeasC_NU4.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasC_NU4.TabIndex = 106
        Me.lblCh2MeasC_NU4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Location = New System.Drawing.Point(384, 288)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(71, 16)
        Me.Label23.TabIndex = 105
        Me.Label23.Text = "C/N0 (dB/Hz)"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasInputU4
        '
        Me.lblCh2MeasInputU4.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasInputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasInputU4.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasInputU4.Location = New System.Drawing.Point(392, 232)
        Me.lblCh2MeasInputU4.Name = "lblCh2MeasInputU4"
        Me.lblCh2MeasInputU4.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasInputU4.TabIndex = 102
        Me.lblCh2MeasInputU4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(376, 200)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(88, 16)
        Me.Label25.TabIndex = 100
        Me.Label25.Text = "Ch1 Measured"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Location = New System.Drawing.Point(392, 252)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 16)
        Me.Label26.TabIndex = 103
        Me.Label26.Text = "Output"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasOutputU4
        '
        Me.lblCh2MeasOutputU4.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasOutputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasOutputU4.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasOutputU4.Location = New System.Drawing.Point(392, 268)
        Me.lblCh2MeasOutputU4.Name = "lblCh2MeasOutputU4"
        Me.lblCh2MeasOutputU4.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasOutputU4.TabIndex = 104
        Me.lblCh2MeasOutputU4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Location = New System.Drawing.Point(392, 216)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 16)
        Me.Label28.TabIndex = 101
        Me.Label28.Text = "Input"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame5
        '
        Me.RoundFrame5.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame5.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame5.CornerRadius = 16
        Me.RoundFrame5.Location = New System.Drawing.Point(368, 192)
        Me.RoundFrame5.Name = "RoundFrame5"
        Me.RoundFrame5.ShowBorder = False
        Me.RoundFrame5.ShowHeading = False
        Me.RoundFrame5.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame5.TabIndex = 99
        '
        'lblCh1MeasC_NU4
        '
        Me.lblCh1MeasC_NU4.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasC_NU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasC_NU4.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasC_NU4.Location = New System.Drawing.Point(280, 304)
        Me.lblCh1MeasC_NU4.Name = "lblCh1MeasC_NU4"
        Me.lblCh1MeasC_NU4.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasC_NU4.TabIndex = 97
        Me.lblCh1MeasC_NU4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Location = New System.Drawing.Point(272, 288)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(71, 16)
        Me.Label30.TabIndex = 96
        Me.Label30.Text = "C/N0 (dB/Hz)"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasInputU4
        '
        Me.lblCh1MeasInputU4.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasInputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasInputU4.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasInputU4.Location = New System.Drawing.Point(280, 232)
        Me.lblCh1MeasInputU4.Name = "lblCh1MeasInputU4"
        Me.lblCh1MeasInputU4.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasInputU4.TabIndex = 93
        Me.lblCh1MeasInputU4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(264, 200)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(88, 16)
        Me.Label32.TabIndex = 91
        Me.Label32.Text = "Ch1 Measured"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.Location = New System.Drawing.Point(280, 252)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(56, 16)
        Me.Label33.TabIndex = 94
        Me.Label33.Text = "Output"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasOutputU4
        '
        Me.lblCh1MeasOutputU4.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasOutputU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasOutputU4.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasOutputU4.Location = New System.Drawing.Point(280, 268)
        Me.lblCh1MeasOutputU4.Name = "lblCh1MeasOutputU4"
        Me.lblCh1MeasOutputU4.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasOutputU4.TabIndex = 95
        Me.lblCh1MeasOutputU4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.SystemColors.Control
        Me.Label35.Location = New System.Drawing.Point(280, 216)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 16)
        Me.Label35.TabIndex = 92
        Me.Label35.Text = "Input"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame6
        '
        Me.RoundFrame6.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame6.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame6.CornerRadius = 16
        Me.RoundFrame6.Location = New System.Drawing.Point(256, 192)
        Me.RoundFrame6.Name = "RoundFrame6"
        Me.RoundFrame6.ShowBorder = False
        Me.RoundFrame6.ShowHeading = False
        Me.RoundFrame6.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame6.TabIndex = 90
        '
        'RoundFrame7
        '
        Me.RoundFrame7.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame7.CornerRadius = 16
        Me.RoundFrame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RoundFrame7.ForeColor = System.Drawing.Color.Blue
        Me.RoundFrame7.Location = New System.Drawing.Point(248, 176)
        Me.RoundFrame7.Name = "RoundFrame7"
        Me.RoundFrame7.ShowHeading = False
        Me.RoundFrame7.Size = New System.Drawing.Size(232, 160)
        Me.RoundFrame7.TabIndex = 98
        Me.RoundFrame7.Text = "Unit 4"
        '
        'lblCh2MeasC_NU3
        '
        Me.lblCh2MeasC_NU3.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasC_NU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasC_NU3.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasC_NU3.Location = New System.Drawing.Point(152, 304)
        Me.lblCh2MeasC_NU3.Name = "lblCh2MeasC_NU3"
        Me.lblCh2MeasC_NU3.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasC_NU3.TabIndex = 89
        Me.lblCh2MeasC_NU3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.SystemColors.Control
        Me.Label37.Location = New System.Drawing.Point(144, 288)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(71, 16)
        Me.Label37.TabIndex = 88
        Me.Label37.Text = "C/N0 (dB/Hz)"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasInputU3
        '
        Me.lblCh2MeasInputU3.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasInputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasInputU3.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasInputU3.Location = New System.Drawing.Point(152, 232)
        Me.lblCh2MeasInputU3.Name = "lblCh2MeasInputU3"
        Me.lblCh2MeasInputU3.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasInputU3.TabIndex = 85
        Me.lblCh2MeasInputU3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(136, 200)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 16)
        Me.Label39.TabIndex = 83
        Me.Label39.Text = "Ch1 Measured"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Location = New System.Drawing.Point(152, 252)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 16)
        Me.Label40.TabIndex = 86
        Me.Label40.Text = "Output"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh2MeasOutputU3
        '
        Me.lblCh2MeasOutputU3.BackColor = System.Drawing.Color.Black
        Me.lblCh2MeasOutputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh2MeasOutputU3.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh2MeasOutputU3.Location = New System.Drawing.Point(152, 268)
        Me.lblCh2MeasOutputU3.Name = "lblCh2MeasOutputU3"
        Me.lblCh2MeasOutputU3.Size = New System.Drawing.Size(56, 20)
        Me.lblCh2MeasOutputU3.TabIndex = 87
        Me.lblCh2MeasOutputU3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Location = New System.Drawing.Point(152, 216)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(56, 16)
        Me.Label42.TabIndex = 84
        Me.Label42.Text = "Input"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame8
        '
        Me.RoundFrame8.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame8.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame8.CornerRadius = 16
        Me.RoundFrame8.Location = New System.Drawing.Point(128, 192)
        Me.RoundFrame8.Name = "RoundFrame8"
        Me.RoundFrame8.ShowBorder = False
        Me.RoundFrame8.ShowHeading = False
        Me.RoundFrame8.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame8.TabIndex = 82
        '
        'lblCh1MeasC_NU3
        '
        Me.lblCh1MeasC_NU3.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasC_NU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasC_NU3.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasC_NU3.Location = New System.Drawing.Point(40, 304)
        Me.lblCh1MeasC_NU3.Name = "lblCh1MeasC_NU3"
        Me.lblCh1MeasC_NU3.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasC_NU3.TabIndex = 80
        Me.lblCh1MeasC_NU3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Location = New System.Drawing.Point(32, 288)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(71, 16)
        Me.Label44.TabIndex = 79
        Me.Label44.Text = "C/N0 (dB/Hz)"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasInputU3
        '
        Me.lblCh1MeasInputU3.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasInputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasInputU3.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasInputU3.Location = New System.Drawing.Point(40, 232)
        Me.lblCh1MeasInputU3.Name = "lblCh1MeasInputU3"
        Me.lblCh1MeasInputU3.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasInputU3.TabIndex = 76
        Me.lblCh1MeasInputU3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(24, 200)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(88, 16)
        Me.Label46.TabIndex = 74
        Me.Label46.Text = "Ch1 Measured"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.SystemColors.Control
        Me.Label47.Location = New System.Drawing.Point(40, 252)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(56, 16)
        Me.Label47.TabIndex = 77
        Me.Label47.Text = "Output"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh1MeasOutputU3
        '
        Me.lblCh1MeasOutputU3.BackColor = System.Drawing.Color.Black
        Me.lblCh1MeasOutputU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh1MeasOutputU3.ForeColor = System.Drawing.Color.LightGreen
        Me.lblCh1MeasOutputU3.Location = New System.Drawing.Point(40, 268)
        Me.lblCh1MeasOutputU3.Name = "lblCh1MeasOutputU3"
        Me.lblCh1MeasOutputU3.Size = New System.Drawing.Size(56, 20)
        Me.lblCh1MeasOutputU3.TabIndex = 78
        Me.lblCh1MeasOutputU3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.SystemColors.Control
        Me.Label49.Location = New System.Drawing.Point(40, 216)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(56, 16)
        Me.Label49.TabIndex = 75
        Me.Label49.Text = "Input"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundFrame9
        '
        Me.RoundFrame9.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame9.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame9.CornerRadius = 16
        Me.RoundFrame9.Location = New System.Drawing.Point(16, 192)
        Me.RoundFrame9.Name = "RoundFrame9"
        Me.RoundFrame9.ShowBorder = False
        Me.RoundFrame9.ShowHeading = False
        Me.RoundFrame9.Size = New System.Drawing.Size(100, 140)
        Me.RoundFrame9.TabIndex = 73
        '
        'RoundFrame10
        '
        Me.RoundFrame10.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame10.CornerRadius = 16
        Me.RoundFrame10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RoundFrame10.ForeColor = System.Drawing.Color.Blue
        Me.RoundFrame10.Location = New System.Drawing.Point(8, 176)
        Me.RoundFrame10.Name = "RoundFrame10"
        Me.RoundFrame10.ShowHeading = False
        Me.RoundFrame10.Size = New System.Drawing.Size(232, 160)
        Me.RoundFrame10.TabIndex = 81
        Me.RoundFrame10.Text = "Unit 3"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 5000
        '
        'btnManualRefresh
        '
        Me.btnManualRefresh.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnManualRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnManualRefresh.Location = New System.Drawing.Point(24, 356)
        Me.btnManualRefresh.Name = "btnManualRefresh"
        Me.btnManualRefresh.Size = New System.Drawing.Size(208, 32)
        Me.btnManualRefresh.TabIndex = 107
        Me.btnManualRefresh.Text = "Refresh the Measurments"
        '
        'btnAutoRefresh
        '
        Me.btnAutoRefresh.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnAutoRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoRefresh.Location = New System.Drawing.Point(256, 356)
        Me.btnAutoRefresh.Name = "btnAutoRefresh"
        Me.btnAutoRefresh.Size = New System.Drawing.Size(216, 32)
        Me.btnAutoRefresh.TabIndex = 108
        Me.btnAutoRefresh.Text = "Auto Measurment"
        Me.btnAutoRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(360, 362)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Interval:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RoundFrame11
        '
        Me.RoundFrame11.BackColor = System.Drawing.SystemColors.Window
        Me.RoundFrame11.BodyColor = System.Drawing.SystemColors.Control
        Me.RoundFrame11.CornerRadius = 16
        Me.RoundFrame11.Location = New System.Drawing.Point(8, 344)
        Me.RoundFrame11.Name = "RoundFrame11"
        Me.RoundFrame11.ShowBorder = False
        Me.RoundFrame11.ShowHeading = False
        Me.RoundFrame11.Size = New System.Drawing.Size(472, 56)
        Me.RoundFrame11.TabIndex = 111
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label3.Location = New System.Drawing.Point(448, 362)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 20)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "ms"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtbcInterval
        '
        Me.txtbcInterval.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcInterval.Location = New System.Drawing.Point(400, 362)
        Me.txtbcInterval.MaxVals = Nothing
        Me.txtbcInterval.MinVals = Nothing
        Me.txtbcInterval.Name = "txtbcInterval"
        Me.txtbcInterval.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Real
        Me.txtbcInterval.ParmID = Nothing
        Me.txtbcInterval.ParmName = Nothing
        Me.txtbcInterval.Size = New System.Drawing.Size(48, 20)
        Me.txtbcInterval.TabIndex = 113
        Me.txtbcInterval.Text = "5000"
        Me.txtbcInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmMultiMeasurement
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(488, 406)
        Me.Controls.Add(Me.txtbcInterval)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnManualRefresh)
        Me.Controls.Add(Me.lblCh2MeasC_NU4)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.lblCh2MeasInputU4)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.lblCh2MeasOutputU4)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.RoundFrame5)
        Me.Controls.Add(Me.lblCh1MeasC_NU4)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.lblCh1MeasInputU4)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.lblCh1MeasOutputU4)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.RoundFrame6)
        Me.Controls.Add(Me.RoundFrame7)
        Me.Controls.Add(Me.lblCh2MeasC_NU3)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.lblCh2MeasInputU3)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.lblCh2MeasOutputU3)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.RoundFrame8)
        Me.Controls.Add(Me.lblCh1MeasC_NU3)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.lblCh1MeasInputU3)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.lblCh1MeasOutputU3)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.lblCh2MeasC_NU2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblCh2MeasInputU2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblCh2MeasOutputU2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.RoundFrame2)
        Me.Controls.Add(Me.lblCh1MeasC_NU2)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblCh1MeasInputU2)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lblCh1MeasOutputU2)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.RoundFrame3)
        Me.Controls.Add(Me.RoundFrame4)
        Me.Controls.Add(Me.lblCh2MeasC_NU1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblCh2MeasInputU1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblCh2MeasOutputU1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.RoundFrame1)
        Me.Controls.Add(Me.lblCh1MeasC_NU1)
        Me.Controls.Add(Me.lblCh1MeasC_NLbl)
        Me.Controls.Add(Me.lblCh1MeasInputU1)
        Me.Controls.Add(Me.lblCh1Meas)
        Me.Controls.Add(Me.lblCh1MeasOutputLblU1)
        Me.Controls.Add(Me.lblCh1MeasOutputU1)
        Me.Controls.Add(Me.lblCh1MeasInputLbl)
        Me.Controls.Add(Me.fraCh1MeasGray)
        Me.Controls.Add(Me.fraCh2Power)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.RoundFrame9)
        Me.Controls.Add(Me.RoundFrame10)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAutoRefresh)
        Me.Controls.Add(Me.RoundFrame11)
        Me.MaximizeBox = False
        Me.Name = "frmMultiMeasurement"
        Me.Text = "frmMultiMeasurement"
        Me.ResumeLayout(False)

    End Sub

End Class
