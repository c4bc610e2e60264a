Partial Class frmTableSlidingDelayParms
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents grpPropParams As System.Windows.Forms.GroupBox
    Friend WithEvents lblOscRateUnits As System.Windows.Forms.Label
    Friend WithEvents txtOscRate As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxValueUnits As System.Windows.Forms.Label
    Friend WithEvents lblMinValueUnits As System.Windows.Forms.Label
    Friend WithEvents txtMaxValue As System.Windows.Forms.TextBox
    Friend WithEvents txtMinValue As System.Windows.Forms.TextBox
    Friend WithEvents lblPeriodLbl As System.Windows.Forms.Label
    Friend WithEvents lblOscRateLbl As System.Windows.Forms.Label
    Friend WithEvents lblMaxValueLbl As System.Windows.Forms.Label
    Friend WithEvents lblMinValueLbl As System.Windows.Forms.Label
    Friend WithEvents lblPeriodUnits As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblPeriod As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpPropParams = New System.Windows.Forms.GroupBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.lblPeriodUnits = New System.Windows.Forms.Label
        Me.lblOscRateUnits = New System.Windows.Forms.Label
        Me.txtOscRate = New System.Windows.Forms.TextBox
        Me.lblMaxValueUnits = New System.Windows.Forms.Label
        Me.lblMinValueUnits = New System.Windows.Forms.Label
        Me.txtMaxValue = New System.Windows.Forms.TextBox
        Me.txtMinValue = New System.Windows.Forms.TextBox
        Me.lblPeriodLbl = New System.Windows.Forms.Label
        Me.lblOscRateLbl = New System.Windows.Forms.Label
        Me.lblMaxValueLbl = New System.Windows.Forms.Label
        Me.lblMinValueLbl = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.grpPropParams.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPropParams
        '
        Me.grpPropParams.Controls.Add(Me.lblPeriod)
        Me.grpPropParams.Controls.Add(Me.lblPeriodUnits)
        Me.grpPropParams.Controls.Add(Me.lblOscRateUnits)
        Me.grpPropParams.Controls.Add(Me.txtOscRate)
        Me.grpPropParams.Controls.Add(Me.lblMaxValueUnits)
        Me.grpPropParams.Controls.Add(Me.lblMinValueUnits)
        Me.grpPropParams.Controls.Add(Me.txtMaxValue)
        Me.grpPropParams.Controls.Add(Me.txtMinValue)
        Me.grpPropParams.Controls.Add(Me.lblPeriodLbl)
        Me.grpPropParams.Controls.Add(Me.lblOscRateLbl)
        Me.grpPropParams.Controls.Add(Me.lblMaxValueLbl)
        Me.grpPropParams.Controls.Add(Me.lblMinValueLbl)
        Me.grpPropParams.Location = New System.Drawing.Point(8, 8)
        Me.grpPropParams.Name = "grpPropParams"
        Me.grpPropParams.Size = New System.Drawing.Size(464, 120)
        Me.grpPropParams.TabIndex = 0
        Me.grpPropParams.TabStop = False
        Me.grpPropParams.Text = "Moving Propagation Parameters"
        '
        'lblPeriod
        '
        Me.lblPeriod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPeriod.Location = New System.Drawing.Point(336, 76)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(64, 20)
        Me.lblPeriod.TabIndex = 12
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPeriodUnits
        '
        Me.lblPeriodUnits.Location = New System.Drawing.Point(408, 80)
        Me.lblPeriodUnits.Name = "lblPeriodUnits"
        Me.lblPeriodUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblPeriodUnits.TabIndex = 11
        Me.lblPeriodUnits.Text = "sec"
        '
        'lblOscRateUnits
        '
        Me.lblOscRateUnits.Location = New System.Drawing.Point(408, 32)
        Me.lblOscRateUnits.Name = "lblOscRateUnits"
        Me.lblOscRateUnits.Size = New System.Drawing.Size(48, 16)
        Me.lblOscRateUnits.TabIndex = 8
        Me.lblOscRateUnits.Text = "rad/sec"
        '
        'txtOscRate
        '
        Me.txtOscRate.Location = New System.Drawing.Point(336, 28)
        Me.txtOscRate.Name = "txtOscRate"
        Me.txtOscRate.Size = New System.Drawing.Size(64, 20)
        Me.txtOscRate.TabIndex = 7
        Me.txtOscRate.Text = ""
        '
        'lblMaxValueUnits
        '
        Me.lblMaxValueUnits.Location = New System.Drawing.Point(192, 80)
        Me.lblMaxValueUnits.Name = "lblMaxValueUnits"
        Me.lblMaxValueUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblMaxValueUnits.TabIndex = 5
        Me.lblMaxValueUnits.Text = "us"
        '
        'lblMinValueUnits
        '
        Me.lblMinValueUnits.Location = New System.Drawing.Point(192, 32)
        Me.lblMinValueUnits.Name = "lblMinValueUnits"
        Me.lblMinValueUnits.Size = New System.Drawing.Size(24, 16)
        Me.lblMinValueUnits.TabIndex = 2
        Me.lblMinValueUnits.Text = "us"
        '
        'txtMaxValue
        '
        Me.txtMaxValue.Location = New System.Drawing.Point(120, 76)
        Me.txtMaxValue.Name = "txtMaxValue"
        Me.txtMaxValue.Size = New System.Drawing.Size(64, 20)
        Me.txtMaxValue.TabIndex = 4
        Me.txtMaxValue.Text = ""
        '
        'txtMinValue
        '
        Me.txtMinValue.Location = New System.Drawing.Point(120, 28)
        Me.txtMinValue.Name = "txtMinValue"
        Me.txtMinValue.Size = New System.Drawing.Size(64, 20)
        Me.txtMinValue.TabIndex = 1
        Me.txtMinValue.Text = ""
        '
        'lblPeriodLbl
        '
        Me.lblPeriodLbl.Location = New System.Drawing.Point(232, 80)
        Me.lblPeriodLbl.Name = "lblPeriodLbl"
        Me.lblPeriodLbl.Size = New System.Drawing.Size(56, 16)
        Me.lblPeriodLbl.TabIndex = 9
        Me.lblPeriodLbl.Text = "Period:"
        '
        'lblOscRateLbl
        '
        Me.lblOscRateLbl.Location = New System.Drawing.Point(232, 32)
        Me.lblOscRateLbl.Name = "lblOscRateLbl"
        Me.lblOscRateLbl.Size = New System.Drawing.Size(104, 16)
        Me.lblOscRateLbl.TabIndex = 6
        Me.lblOscRateLbl.Text = "Rate of Oscillation:"
        '
        'lblMaxValueLbl
        '
        Me.lblMaxValueLbl.Location = New System.Drawing.Point(16, 80)
        Me.lblMaxValueLbl.Name = "lblMaxValueLbl"
        Me.lblMaxValueLbl.Size = New System.Drawing.Size(104, 16)
        Me.lblMaxValueLbl.TabIndex = 3
        Me.lblMaxValueLbl.Text = "Max. Delay Value:"
        '
        'lblMinValueLbl
        '
        Me.lblMinValueLbl.Location = New System.Drawing.Point(16, 32)
        Me.lblMinValueLbl.Name = "lblMinValueLbl"
        Me.lblMinValueLbl.Size = New System.Drawing.Size(96, 16)
        Me.lblMinValueLbl.TabIndex = 0
        Me.lblMinValueLbl.Text = "Min. Delay Value:"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(304, 136)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(392, 136)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmTableSlidingDelayParms
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(482, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpPropParams)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableSlidingDelayParms"
        Me.Text = "frmTableSlidingDelayParms"
        Me.grpPropParams.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
