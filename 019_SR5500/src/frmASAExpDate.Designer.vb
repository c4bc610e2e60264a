<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmASAExpDate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gridASA As DisplayGrid.DisplayGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblLoad As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.gridASA = New DisplayGrid.DisplayGrid
        Me.lblLoad = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(88, 232)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        '
        'gridASA
        '
        Me.gridASA.AllowColumnResizing = False
        Me.gridASA.CheckBoxVocabulary = "Yes/No, True/False, Enabled/Disabled, On/Off"
        Me.gridASA.FixedBackColor = System.Drawing.Color.RoyalBlue
        Me.gridASA.Location = New System.Drawing.Point(8, 8)
        Me.gridASA.Name = "gridASA"
        Me.gridASA.NumColumns = 2
        Me.gridASA.NumRows = 2
        Me.gridASA.SelectionBackColor = System.Drawing.Color.MidnightBlue
        Me.gridASA.SelectionMode = DisplayGrid.DisplayGrid.SelectionModes.SelectFixedCell
        Me.gridASA.Size = New System.Drawing.Size(320, 52)
        Me.gridASA.TabIndex = 3
        Me.gridASA.Visible = False
        '
        'lblLoad
        '
        Me.lblLoad.Location = New System.Drawing.Point(8, 176)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(232, 16)
        Me.lblLoad.TabIndex = 4
        Me.lblLoad.Text = "Loading ASA expiration date"
        '
        'frmASAExpDate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(250, 264)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblLoad)
        Me.Controls.Add(Me.gridASA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmASAExpDate"
        Me.Text = "Annual Service Agreement Expiration"
        Me.ResumeLayout(False)

    End Sub

End Class
