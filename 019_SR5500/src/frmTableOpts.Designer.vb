<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableOpts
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
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLogNormal As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFadSpecShape As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRicianK As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFreqShift As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPhaseShift As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFadVel As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFadDopp As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDelay As System.Windows.Forms.ComboBox
    Friend WithEvents lblLogNormalLbl As System.Windows.Forms.Label
    Friend WithEvents lblFadSpecShapeLbl As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblRicianKLbl As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblFadVelLbl As System.Windows.Forms.Label
    Friend WithEvents lblFadDoppLbl As System.Windows.Forms.Label
    Friend WithEvents lblDelayLbl As System.Windows.Forms.Label
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents cmdShowAll As System.Windows.Forms.Button
    Friend WithEvents chkShowWarning As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLOSDopp As System.Windows.Forms.ComboBox
    Friend WithEvents lblLOSDoppLbl As System.Windows.Forms.Label
    Friend WithEvents lblPhaseShiftLbl As System.Windows.Forms.Label
    Friend WithEvents lblFreqShiftLbl As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpFormat = New System.Windows.Forms.GroupBox
        Me.cmdShowAll = New System.Windows.Forms.Button
        Me.cmdDefault = New System.Windows.Forms.Button
        Me.cmbLogNormal = New System.Windows.Forms.ComboBox
        Me.cmbFadSpecShape = New System.Windows.Forms.ComboBox
        Me.cmbLOSDopp = New System.Windows.Forms.ComboBox
        Me.cmbRicianK = New System.Windows.Forms.ComboBox
        Me.cmbFreqShift = New System.Windows.Forms.ComboBox
        Me.cmbPhaseShift = New System.Windows.Forms.ComboBox
        Me.cmbFadVel = New System.Windows.Forms.ComboBox
        Me.cmbFadDopp = New System.Windows.Forms.ComboBox
        Me.cmbDelay = New System.Windows.Forms.ComboBox
        Me.lblLogNormalLbl = New System.Windows.Forms.Label
        Me.lblFadSpecShapeLbl = New System.Windows.Forms.Label
        Me.lblLOSDoppLbl = New System.Windows.Forms.Label
        Me.lblRicianKLbl = New System.Windows.Forms.Label
        Me.lblFreqShiftLbl = New System.Windows.Forms.Label
        Me.lblPhaseShiftLbl = New System.Windows.Forms.Label
        Me.lblFadVelLbl = New System.Windows.Forms.Label
        Me.lblFadDoppLbl = New System.Windows.Forms.Label
        Me.lblDelayLbl = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkShowWarning = New System.Windows.Forms.CheckBox
        Me.grpFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.cmdShowAll)
        Me.grpFormat.Controls.Add(Me.cmdDefault)
        Me.grpFormat.Controls.Add(Me.cmbLogNormal)
        Me.grpFormat.Controls.Add(Me.cmbFadSpecShape)
        Me.grpFormat.Controls.Add(Me.cmbLOSDopp)
        Me.grpFormat.Controls.Add(Me.cmbRicianK)
        Me.grpFormat.Controls.Add(Me.cmbFreqShift)
        Me.grpFormat.Controls.Add(Me.cmbPhaseShift)
        Me.grpFormat.Controls.Add(Me.cmbFadVel)
        Me.grpFormat.Controls.Add(Me.cmbFadDopp)
        Me.grpFormat.Controls.Add(Me.cmbDelay)
        Me.grpFormat.Controls.Add(Me.lblLogNormalLbl)
        Me.grpFormat.Controls.Add(Me.lblFadSpecShapeLbl)
        Me.grpFormat.Controls.Add(Me.lblLOSDoppLbl)
        Me.grpFormat.Controls.Add(Me.lblRicianKLbl)
        Me.grpFormat.Controls.Add(Me.lblFreqShiftLbl)
        Me.grpFormat.Controls.Add(Me.lblPhaseShiftLbl)
        Me.grpFormat.Controls.Add(Me.lblFadVelLbl)
        Me.grpFormat.Controls.Add(Me.lblFadDoppLbl)
        Me.grpFormat.Controls.Add(Me.lblDelayLbl)
        Me.grpFormat.Location = New System.Drawing.Point(8, 8)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(440, 256)
        Me.grpFormat.TabIndex = 0
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "Table Format Configuration"
        '
        'cmdShowAll
        '
        Me.cmdShowAll.Location = New System.Drawing.Point(344, 208)
        Me.cmdShowAll.Name = "cmdShowAll"
        Me.cmdShowAll.Size = New System.Drawing.Size(80, 32)
        Me.cmdShowAll.TabIndex = 19
        Me.cmdShowAll.Text = "Show All"
        '
        'cmdDefault
        '
        Me.cmdDefault.Location = New System.Drawing.Point(256, 208)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(80, 32)
        Me.cmdDefault.TabIndex = 18
        Me.cmdDefault.Text = "Default View"
        '
        'cmbLogNormal
        '
        Me.cmbLogNormal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogNormal.Location = New System.Drawing.Point(160, 220)
        Me.cmbLogNormal.Name = "cmbLogNormal"
        Me.cmbLogNormal.Size = New System.Drawing.Size(80, 21)
        Me.cmbLogNormal.TabIndex = 17
        '
        'cmbFadSpecShape
        '
        Me.cmbFadSpecShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFadSpecShape.Location = New System.Drawing.Point(160, 196)
        Me.cmbFadSpecShape.Name = "cmbFadSpecShape"
        Me.cmbFadSpecShape.Size = New System.Drawing.Size(80, 21)
        Me.cmbFadSpecShape.TabIndex = 16
        '
        'cmbLOSDopp
        '
        Me.cmbLOSDopp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLOSDopp.Location = New System.Drawing.Point(160, 172)
        Me.cmbLOSDopp.Name = "cmbLOSDopp"
        Me.cmbLOSDopp.Size = New System.Drawing.Size(80, 21)
        Me.cmbLOSDopp.TabIndex = 15
        '
        'cmbRicianK
        '
        Me.cmbRicianK.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRicianK.Location = New System.Drawing.Point(160, 148)
        Me.cmbRicianK.Name = "cmbRicianK"
        Me.cmbRicianK.Size = New System.Drawing.Size(80, 21)
        Me.cmbRicianK.TabIndex = 14
        '
        'cmbFreqShift
        '
        Me.cmbFreqShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFreqShift.Location = New System.Drawing.Point(160, 124)
        Me.cmbFreqShift.Name = "cmbFreqShift"
        Me.cmbFreqShift.Size = New System.Drawing.Size(80, 21)
        Me.cmbFreqShift.TabIndex = 13
        '
        'cmbPhaseShift
        '
        Me.cmbPhaseShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPhaseShift.Location = New System.Drawing.Point(160, 100)
        Me.cmbPhaseShift.Name = "cmbPhaseShift"
        Me.cmbPhaseShift.Size = New System.Drawing.Size(80, 21)
        Me.cmbPhaseShift.TabIndex = 12
        '
        'cmbFadVel
        '
        Me.cmbFadVel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFadVel.Location = New System.Drawing.Point(160, 76)
        Me.cmbFadVel.Name = "cmbFadVel"
        Me.cmbFadVel.Size = New System.Drawing.Size(80, 21)
        Me.cmbFadVel.TabIndex = 11
        '
        'cmbFadDopp
        '
        Me.cmbFadDopp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFadDopp.Location = New System.Drawing.Point(160, 52)
        Me.cmbFadDopp.Name = "cmbFadDopp"
        Me.cmbFadDopp.Size = New System.Drawing.Size(80, 21)
        Me.cmbFadDopp.TabIndex = 10
        '
        'cmbDelay
        '
        Me.cmbDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDelay.Location = New System.Drawing.Point(160, 28)
        Me.cmbDelay.Name = "cmbDelay"
        Me.cmbDelay.Size = New System.Drawing.Size(80, 21)
        Me.cmbDelay.TabIndex = 9
        '
        'lblLogNormalLbl
        '
        Me.lblLogNormalLbl.Location = New System.Drawing.Point(24, 224)
        Me.lblLogNormalLbl.Name = "lblLogNormalLbl"
        Me.lblLogNormalLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblLogNormalLbl.TabIndex = 8
        Me.lblLogNormalLbl.Text = "Log Normal:"
        '
        'lblFadSpecShapeLbl
        '
        Me.lblFadSpecShapeLbl.Location = New System.Drawing.Point(24, 200)
        Me.lblFadSpecShapeLbl.Name = "lblFadSpecShapeLbl"
        Me.lblFadSpecShapeLbl.Size = New System.Drawing.Size(136, 16)
        Me.lblFadSpecShapeLbl.TabIndex = 7
        Me.lblFadSpecShapeLbl.Text = "Fading Spectrum Shape:"
        '
        'lblLOSDoppLbl
        '
        Me.lblLOSDoppLbl.Location = New System.Drawing.Point(24, 176)
        Me.lblLOSDoppLbl.Name = "lblLOSDoppLbl"
        Me.lblLOSDoppLbl.Size = New System.Drawing.Size(104, 16)
        Me.lblLOSDoppLbl.TabIndex = 6
        Me.lblLOSDoppLbl.Text = "LOS Doppler:"
        '
        'lblRicianKLbl
        '
        Me.lblRicianKLbl.Location = New System.Drawing.Point(24, 152)
        Me.lblRicianKLbl.Name = "lblRicianKLbl"
        Me.lblRicianKLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblRicianKLbl.TabIndex = 5
        Me.lblRicianKLbl.Text = "Rician K:"
        '
        'lblFreqShiftLbl
        '
        Me.lblFreqShiftLbl.Location = New System.Drawing.Point(24, 128)
        Me.lblFreqShiftLbl.Name = "lblFreqShiftLbl"
        Me.lblFreqShiftLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblFreqShiftLbl.TabIndex = 4
        Me.lblFreqShiftLbl.Text = "Frequency Shift:"
        '
        'lblPhaseShiftLbl
        '
        Me.lblPhaseShiftLbl.Location = New System.Drawing.Point(24, 104)
        Me.lblPhaseShiftLbl.Name = "lblPhaseShiftLbl"
        Me.lblPhaseShiftLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblPhaseShiftLbl.TabIndex = 3
        Me.lblPhaseShiftLbl.Text = "Phase Shift:"
        '
        'lblFadVelLbl
        '
        Me.lblFadVelLbl.Location = New System.Drawing.Point(24, 80)
        Me.lblFadVelLbl.Name = "lblFadVelLbl"
        Me.lblFadVelLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblFadVelLbl.TabIndex = 2
        Me.lblFadVelLbl.Text = "Fading Velocity:"
        '
        'lblFadDoppLbl
        '
        Me.lblFadDoppLbl.Location = New System.Drawing.Point(24, 56)
        Me.lblFadDoppLbl.Name = "lblFadDoppLbl"
        Me.lblFadDoppLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblFadDoppLbl.TabIndex = 1
        Me.lblFadDoppLbl.Text = "Fading Doppler:"
        '
        'lblDelayLbl
        '
        Me.lblDelayLbl.Location = New System.Drawing.Point(24, 32)
        Me.lblDelayLbl.Name = "lblDelayLbl"
        Me.lblDelayLbl.Size = New System.Drawing.Size(104, 16)
        Me.lblDelayLbl.TabIndex = 0
        Me.lblDelayLbl.Text = "Delay Parameters:"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(280, 272)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(368, 272)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'chkShowWarning
        '
        Me.chkShowWarning.Location = New System.Drawing.Point(8, 280)
        Me.chkShowWarning.Name = "chkShowWarning"
        Me.chkShowWarning.Size = New System.Drawing.Size(208, 16)
        Me.chkShowWarning.TabIndex = 30
        Me.chkShowWarning.Text = "Show Coupled Parameters Warning"
        '
        'frmTableOpts
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(456, 312)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkShowWarning)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableOpts"
        Me.Text = "Table Configuration"
        Me.grpFormat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
