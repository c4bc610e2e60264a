Partial Class frmInstrumentOptions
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

    Friend WithEvents gridInstrOpts As DisplayGrid.DisplayGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnModuleVerU1 As System.Windows.Forms.Button
    Friend WithEvents btnModuleVerU2 As System.Windows.Forms.Button
    Friend WithEvents btnModuleVerU3 As System.Windows.Forms.Button
    Friend WithEvents btnModuleVerU4 As System.Windows.Forms.Button
    Friend WithEvents lblLoad As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.gridInstrOpts = New DisplayGrid.DisplayGrid
        Me.btnModuleVerU1 = New System.Windows.Forms.Button
        Me.btnModuleVerU2 = New System.Windows.Forms.Button
        Me.btnModuleVerU3 = New System.Windows.Forms.Button
        Me.btnModuleVerU4 = New System.Windows.Forms.Button
        Me.lblLoad = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(376, 282)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 24)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        '
        'gridInstrOpts
        '
        Me.gridInstrOpts.AllowColumnResizing = False
        Me.gridInstrOpts.CheckBoxVocabulary = "Yes/No, True/False, Enabled/Disabled, On/Off"
        Me.gridInstrOpts.FixedBackColor = System.Drawing.Color.Blue
        Me.gridInstrOpts.Location = New System.Drawing.Point(8, 8)
        Me.gridInstrOpts.Name = "gridInstrOpts"
        Me.gridInstrOpts.NumColumns = 2
        Me.gridInstrOpts.NumRows = 10
        Me.gridInstrOpts.SelectionBackColor = System.Drawing.Color.MidnightBlue
        Me.gridInstrOpts.SelectionMode = DisplayGrid.DisplayGrid.SelectionModes.MultiExtended
        Me.gridInstrOpts.Size = New System.Drawing.Size(224, 252)
        Me.gridInstrOpts.TabIndex = 1
        Me.gridInstrOpts.Visible = False
        '
        'btnModuleVerU1
        '
        Me.btnModuleVerU1.Location = New System.Drawing.Point(176, 98)
        Me.btnModuleVerU1.Name = "btnModuleVerU1"
        Me.btnModuleVerU1.Size = New System.Drawing.Size(92, 17)
        Me.btnModuleVerU1.TabIndex = 2
        Me.btnModuleVerU1.Text = "Module Version"
        Me.btnModuleVerU1.Visible = False
        '
        'btnModuleVerU2
        '
        Me.btnModuleVerU2.Location = New System.Drawing.Point(176, 130)
        Me.btnModuleVerU2.Name = "btnModuleVerU2"
        Me.btnModuleVerU2.Size = New System.Drawing.Size(92, 17)
        Me.btnModuleVerU2.TabIndex = 3
        Me.btnModuleVerU2.Text = "Module Version"
        Me.btnModuleVerU2.Visible = False
        '
        'btnModuleVerU3
        '
        Me.btnModuleVerU3.Location = New System.Drawing.Point(176, 162)
        Me.btnModuleVerU3.Name = "btnModuleVerU3"
        Me.btnModuleVerU3.Size = New System.Drawing.Size(92, 17)
        Me.btnModuleVerU3.TabIndex = 4
        Me.btnModuleVerU3.Text = "Module Version"
        Me.btnModuleVerU3.Visible = False
        '
        'btnModuleVerU4
        '
        Me.btnModuleVerU4.Location = New System.Drawing.Point(176, 210)
        Me.btnModuleVerU4.Name = "btnModuleVerU4"
        Me.btnModuleVerU4.Size = New System.Drawing.Size(92, 17)
        Me.btnModuleVerU4.TabIndex = 5
        Me.btnModuleVerU4.Text = "Module Version"
        Me.btnModuleVerU4.Visible = False
        '
        'lblLoad
        '
        Me.lblLoad.Location = New System.Drawing.Point(72, 282)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(232, 16)
        Me.lblLoad.TabIndex = 6
        Me.lblLoad.Text = "Loading hardware information"
        '
        'frmInstrumentOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(474, 314)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLoad)
        Me.Controls.Add(Me.btnModuleVerU4)
        Me.Controls.Add(Me.btnModuleVerU3)
        Me.Controls.Add(Me.btnModuleVerU2)
        Me.Controls.Add(Me.btnModuleVerU1)
        Me.Controls.Add(Me.gridInstrOpts)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmInstrumentOptions"
        Me.Text = "Instrument Options"
        Me.ResumeLayout(False)

    End Sub

End Class
