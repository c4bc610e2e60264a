Partial Class frmTableModParms
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpFading As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSpectrum As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpectrumLbl As System.Windows.Forms.Label
    Friend WithEvents lblDopplerUnits As System.Windows.Forms.Label
    Friend WithEvents txtDoppler As System.Windows.Forms.TextBox
    Friend WithEvents lblDopplerLbl As System.Windows.Forms.Label
    Friend WithEvents lblVelocityUnits As System.Windows.Forms.Label
    Friend WithEvents txtVelocity As System.Windows.Forms.TextBox
    Friend WithEvents lblVelocityLbl As System.Windows.Forms.Label
    Friend WithEvents picArrows As System.Windows.Forms.PictureBox
    Friend WithEvents grpRician As System.Windows.Forms.GroupBox
    Friend WithEvents grpStatic As System.Windows.Forms.GroupBox
    Friend WithEvents lblKFactorLbl As System.Windows.Forms.Label
    Friend WithEvents lblLOSAOA As System.Windows.Forms.Label
    Friend WithEvents lblLOSDopplerLbl As System.Windows.Forms.Label
    Friend WithEvents txtKFactor As System.Windows.Forms.TextBox
    Friend WithEvents txtLOSAOA As System.Windows.Forms.TextBox
    Friend WithEvents lblKFactorUnits As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblLOSAOAUnits As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblLOSDopplerUnits As System.Windows.Forms.Label
    Friend WithEvents lblLOSDoppler As System.Windows.Forms.Label
    Friend WithEvents lblPhaseShiftLbl As System.Windows.Forms.Label
    Friend WithEvents lblFreqShiftUnits As System.Windows.Forms.Label
    Friend WithEvents lblPhaseShiftUnits As System.Windows.Forms.Label
    Friend WithEvents txtFreqShift As System.Windows.Forms.TextBox
    Friend WithEvents txtPhaseShift As System.Windows.Forms.TextBox
    Friend WithEvents lblFreqShiftLbl As System.Windows.Forms.Label

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTableModParms))
        Me.grpFading = New System.Windows.Forms.GroupBox
        Me.cmbSpectrum = New System.Windows.Forms.ComboBox
        Me.lblSpectrumLbl = New System.Windows.Forms.Label
        Me.lblDopplerUnits = New System.Windows.Forms.Label
        Me.txtDoppler = New System.Windows.Forms.TextBox
        Me.lblDopplerLbl = New System.Windows.Forms.Label
        Me.lblVelocityUnits = New System.Windows.Forms.Label
        Me.txtVelocity = New System.Windows.Forms.TextBox
        Me.lblVelocityLbl = New System.Windows.Forms.Label
        Me.picArrows = New System.Windows.Forms.PictureBox
        Me.grpRician = New System.Windows.Forms.GroupBox
        Me.lblLOSDoppler = New System.Windows.Forms.Label
        Me.lblLOSDopplerUnits = New System.Windows.Forms.Label
        Me.lblLOSAOAUnits = New System.Windows.Forms.Label
        Me.lblKFactorUnits = New System.Windows.Forms.Label
        Me.txtLOSAOA = New System.Windows.Forms.TextBox
        Me.txtKFactor = New System.Windows.Forms.TextBox
        Me.lblLOSDopplerLbl = New System.Windows.Forms.Label
        Me.lblLOSAOA = New System.Windows.Forms.Label
        Me.lblKFactorLbl = New System.Windows.Forms.Label
        Me.grpStatic = New System.Windows.Forms.GroupBox
        Me.lblFreqShiftUnits = New System.Windows.Forms.Label
        Me.lblPhaseShiftUnits = New System.Windows.Forms.Label
        Me.txtFreqShift = New System.Windows.Forms.TextBox
        Me.txtPhaseShift = New System.Windows.Forms.TextBox
        Me.lblFreqShiftLbl = New System.Windows.Forms.Label
        Me.lblPhaseShiftLbl = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.grpFading.SuspendLayout()
        Me.grpRician.SuspendLayout()
        Me.grpStatic.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFading
        '
        Me.grpFading.Controls.Add(Me.cmbSpectrum)
        Me.grpFading.Controls.Add(Me.lblSpectrumLbl)
        Me.grpFading.Controls.Add(Me.lblDopplerUnits)
        Me.grpFading.Controls.Add(Me.txtDoppler)
        Me.grpFading.Controls.Add(Me.lblDopplerLbl)
        Me.grpFading.Controls.Add(Me.lblVelocityUnits)
        Me.grpFading.Controls.Add(Me.txtVelocity)
        Me.grpFading.Controls.Add(Me.lblVelocityLbl)
        Me.grpFading.Controls.Add(Me.picArrows)
        Me.grpFading.Location = New System.Drawing.Point(8, 8)
        Me.grpFading.Name = "grpFading"
        Me.grpFading.Size = New System.Drawing.Size(432, 112)
        Me.grpFading.TabIndex = 0
        Me.grpFading.TabStop = False
        Me.grpFading.Text = "Fading Parameters"
        '
        'cmbSpectrum
        '
        Me.cmbSpectrum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpectrum.Location = New System.Drawing.Point(120, 68)
        Me.cmbSpectrum.Name = "cmbSpectrum"
        Me.cmbSpectrum.Size = New System.Drawing.Size(272, 21)
        Me.cmbSpectrum.TabIndex = 7
        '
        'lblSpectrumLbl
        '
        Me.lblSpectrumLbl.Location = New System.Drawing.Point(16, 72)
        Me.lblSpectrumLbl.Name = "lblSpectrumLbl"
        Me.lblSpectrumLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblSpectrumLbl.TabIndex = 6
        Me.lblSpectrumLbl.Text = "Spectrum Shape:"
        '
        'lblDopplerUnits
        '
        Me.lblDopplerUnits.Location = New System.Drawing.Point(400, 32)
        Me.lblDopplerUnits.Name = "lblDopplerUnits"
        Me.lblDopplerUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblDopplerUnits.TabIndex = 5
        Me.lblDopplerUnits.Text = "Hz"
        '
        'txtDoppler
        '
        Me.txtDoppler.Location = New System.Drawing.Point(312, 28)
        Me.txtDoppler.Name = "txtDoppler"
        Me.txtDoppler.Size = New System.Drawing.Size(80, 20)
        Me.txtDoppler.TabIndex = 4
        Me.txtDoppler.Text = ""
        '
        'lblDopplerLbl
        '
        Me.lblDopplerLbl.Location = New System.Drawing.Point(264, 32)
        Me.lblDopplerLbl.Name = "lblDopplerLbl"
        Me.lblDopplerLbl.Size = New System.Drawing.Size(48, 16)
        Me.lblDopplerLbl.TabIndex = 3
        Me.lblDopplerLbl.Text = "Doppler:"
        '
        'lblVelocityUnits
        '
        Me.lblVelocityUnits.Location = New System.Drawing.Point(160, 32)
        Me.lblVelocityUnits.Name = "lblVelocityUnits"
        Me.lblVelocityUnits.Size = New System.Drawing.Size(40, 16)
        Me.lblVelocityUnits.TabIndex = 2
        Me.lblVelocityUnits.Text = "km/h"
        '
        'txtVelocity
        '
        Me.txtVelocity.Location = New System.Drawing.Point(72, 28)
        Me.txtVelocity.Name = "txtVelocity"
        Me.txtVelocity.Size = New System.Drawing.Size(80, 20)
        Me.txtVelocity.TabIndex = 1
        Me.txtVelocity.Text = ""
        '
        'lblVelocityLbl
        '
        Me.lblVelocityLbl.Location = New System.Drawing.Point(16, 32)
        Me.lblVelocityLbl.Name = "lblVelocityLbl"
        Me.lblVelocityLbl.Size = New System.Drawing.Size(48, 16)
        Me.lblVelocityLbl.TabIndex = 0
        Me.lblVelocityLbl.Text = "Velocity:"
        '
        'picArrows
        '
        Me.picArrows.BackColor = System.Drawing.SystemColors.Control
        Me.picArrows.Image = CType(resources.GetObject("picArrows.Image"), System.Drawing.Image)
        Me.picArrows.Location = New System.Drawing.Point(200, 28)
        Me.picArrows.Name = "picArrows"
        Me.picArrows.Size = New System.Drawing.Size(52, 20)
        Me.picArrows.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picArrows.TabIndex = 1
        Me.picArrows.TabStop = False
        '
        'grpRician
        '
        Me.grpRician.Controls.Add(Me.lblLOSDoppler)
        Me.grpRician.Controls.Add(Me.lblLOSDopplerUnits)
        Me.grpRician.Controls.Add(Me.lblLOSAOAUnits)
        Me.grpRician.Controls.Add(Me.lblKFactorUnits)
        Me.grpRician.Controls.Add(Me.txtLOSAOA)
        Me.grpRician.Controls.Add(Me.txtKFactor)
        Me.grpRician.Controls.Add(Me.lblLOSDopplerLbl)
        Me.grpRician.Controls.Add(Me.lblLOSAOA)
        Me.grpRician.Controls.Add(Me.lblKFactorLbl)
        Me.grpRician.Location = New System.Drawing.Point(8, 128)
        Me.grpRician.Name = "grpRician"
        Me.grpRician.Size = New System.Drawing.Size(208, 128)
        Me.grpRician.TabIndex = 1
        Me.grpRician.TabStop = False
        Me.grpRician.Text = "Rician Parameters"
        '
        'lblLOSDoppler
        '
        Me.lblLOSDoppler.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLOSDoppler.Location = New System.Drawing.Point(96, 92)
        Me.lblLOSDoppler.Name = "lblLOSDoppler"
        Me.lblLOSDoppler.Size = New System.Drawing.Size(64, 20)
        Me.lblLOSDoppler.TabIndex = 9
        Me.lblLOSDoppler.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLOSDopplerUnits
        '
        Me.lblLOSDopplerUnits.Location = New System.Drawing.Point(168, 96)
        Me.lblLOSDopplerUnits.Name = "lblLOSDopplerUnits"
        Me.lblLOSDopplerUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblLOSDopplerUnits.TabIndex = 8
        Me.lblLOSDopplerUnits.Text = "Hz"
        '
        'lblLOSAOAUnits
        '
        Me.lblLOSAOAUnits.Location = New System.Drawing.Point(168, 64)
        Me.lblLOSAOAUnits.Name = "lblLOSAOAUnits"
        Me.lblLOSAOAUnits.Size = New System.Drawing.Size(32, 16)
        Me.lblLOSAOAUnits.TabIndex = 5
        Me.lblLOSAOAUnits.Text = "Deg"
        '
        'lblKFactorUnits
        '
        Me.lblKFactorUnits.Location = New System.Drawing.Point(168, 32)
        Me.lblKFactorUnits.Name = "lblKFactorUnits"
        Me.lblKFactorUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblKFactorUnits.TabIndex = 2
        Me.lblKFactorUnits.Text = "dB"
        '
        'txtLOSAOA
        '
        Me.txtLOSAOA.Location = New System.Drawing.Point(96, 60)
        Me.txtLOSAOA.Name = "txtLOSAOA"
        Me.txtLOSAOA.Size = New System.Drawing.Size(64, 20)
        Me.txtLOSAOA.TabIndex = 4
        Me.txtLOSAOA.Text = ""
        '
        'txtKFactor
        '
        Me.txtKFactor.Location = New System.Drawing.Point(96, 28)
        Me.txtKFactor.Name = "txtKFactor"
        Me.txtKFactor.Size = New System.Drawing.Size(64, 20)
        Me.txtKFactor.TabIndex = 1
        Me.txtKFactor.Text = ""
        '
        'lblLOSDopplerLbl
        '
        Me.lblLOSDopplerLbl.Location = New System.Drawing.Point(16, 96)
        Me.lblLOSDopplerLbl.Name = "lblLOSDopplerLbl"
        Me.lblLOSDopplerLbl.Size = New System.Drawing.Size(80, 16)
        Me.lblLOSDopplerLbl.TabIndex = 6
        Me.lblLOSDopplerLbl.Text = "LOS Doppler:"
        '
        'lblLOSAOA
        '
        Me.lblLOSAOA.Location = New System.Drawing.Point(16, 64)
        Me.lblLOSAOA.Name = "lblLOSAOA"
        Me.lblLOSAOA.Size = New System.Drawing.Size(64, 16)
        Me.lblLOSAOA.TabIndex = 3
        Me.lblLOSAOA.Text = "LOS AOA:"
        '
        'lblKFactorLbl
        '
        Me.lblKFactorLbl.Location = New System.Drawing.Point(16, 32)
        Me.lblKFactorLbl.Name = "lblKFactorLbl"
        Me.lblKFactorLbl.Size = New System.Drawing.Size(64, 16)
        Me.lblKFactorLbl.TabIndex = 0
        Me.lblKFactorLbl.Text = "K Factor:"
        '
        'grpStatic
        '
        Me.grpStatic.Controls.Add(Me.lblFreqShiftUnits)
        Me.grpStatic.Controls.Add(Me.lblPhaseShiftUnits)
        Me.grpStatic.Controls.Add(Me.txtFreqShift)
        Me.grpStatic.Controls.Add(Me.txtPhaseShift)
        Me.grpStatic.Controls.Add(Me.lblFreqShiftLbl)
        Me.grpStatic.Controls.Add(Me.lblPhaseShiftLbl)
        Me.grpStatic.Location = New System.Drawing.Point(224, 128)
        Me.grpStatic.Name = "grpStatic"
        Me.grpStatic.Size = New System.Drawing.Size(216, 128)
        Me.grpStatic.TabIndex = 2
        Me.grpStatic.TabStop = False
        Me.grpStatic.Text = "Static Parameters"
        '
        'lblFreqShiftUnits
        '
        Me.lblFreqShiftUnits.Location = New System.Drawing.Point(176, 64)
        Me.lblFreqShiftUnits.Name = "lblFreqShiftUnits"
        Me.lblFreqShiftUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblFreqShiftUnits.TabIndex = 5
        Me.lblFreqShiftUnits.Text = "Hz"
        '
        'lblPhaseShiftUnits
        '
        Me.lblPhaseShiftUnits.Location = New System.Drawing.Point(176, 32)
        Me.lblPhaseShiftUnits.Name = "lblPhaseShiftUnits"
        Me.lblPhaseShiftUnits.Size = New System.Drawing.Size(32, 16)
        Me.lblPhaseShiftUnits.TabIndex = 2
        Me.lblPhaseShiftUnits.Text = "Deg"
        '
        'txtFreqShift
        '
        Me.txtFreqShift.Location = New System.Drawing.Point(104, 60)
        Me.txtFreqShift.Name = "txtFreqShift"
        Me.txtFreqShift.Size = New System.Drawing.Size(64, 20)
        Me.txtFreqShift.TabIndex = 4
        Me.txtFreqShift.Text = ""
        '
        'txtPhaseShift
        '
        Me.txtPhaseShift.Location = New System.Drawing.Point(104, 28)
        Me.txtPhaseShift.Name = "txtPhaseShift"
        Me.txtPhaseShift.Size = New System.Drawing.Size(64, 20)
        Me.txtPhaseShift.TabIndex = 1
        Me.txtPhaseShift.Text = ""
        '
        'lblFreqShiftLbl
        '
        Me.lblFreqShiftLbl.Location = New System.Drawing.Point(16, 64)
        Me.lblFreqShiftLbl.Name = "lblFreqShiftLbl"
        Me.lblFreqShiftLbl.Size = New System.Drawing.Size(88, 16)
        Me.lblFreqShiftLbl.TabIndex = 3
        Me.lblFreqShiftLbl.Text = "Frequency Shift:"
        '
        'lblPhaseShiftLbl
        '
        Me.lblPhaseShiftLbl.Location = New System.Drawing.Point(16, 32)
        Me.lblPhaseShiftLbl.Name = "lblPhaseShiftLbl"
        Me.lblPhaseShiftLbl.Size = New System.Drawing.Size(72, 16)
        Me.lblPhaseShiftLbl.TabIndex = 0
        Me.lblPhaseShiftLbl.Text = "Phase Shift:"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(360, 264)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(272, 264)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        '
        'frmTableModParms
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(448, 304)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpStatic)
        Me.Controls.Add(Me.grpRician)
        Me.Controls.Add(Me.grpFading)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableModParms"
        Me.Text = "frmTableModParms"
        Me.grpFading.ResumeLayout(False)
        Me.grpRician.ResumeLayout(False)
        Me.grpStatic.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
