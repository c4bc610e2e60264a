Partial Class frmViewTable
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RoundTab1 As SR5500CustomControlLib.RoundTab
    Friend WithEvents lblVelocityCh1 As System.Windows.Forms.Label
    Friend WithEvents cmdBirthDeathCh1 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblVelocityCh2 As System.Windows.Forms.Label
    Friend WithEvents pnlCh1 As System.Windows.Forms.Panel
    Friend WithEvents pnlCh2 As System.Windows.Forms.Panel
    Friend WithEvents cmdBirthDeathCh2 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents GridCh1 As ParamTableGrid.ParamTableGrid
    Friend WithEvents GridCh2 As ParamTableGrid.ParamTableGrid
    Friend WithEvents txtVelocityCh1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtVelocityCh2 As TestKitCustomControlLib.TestKitTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.RoundTab1 = New SR5500CustomControlLib.RoundTab
        Me.pnlCh1 = New System.Windows.Forms.Panel
        Me.txtVelocityCh1 = New TestKitCustomControlLib.TestKitTextBox
        Me.GridCh1 = New ParamTableGrid.ParamTableGrid
        Me.cmdBirthDeathCh1 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
        Me.lblVelocityCh1 = New System.Windows.Forms.Label
        Me.pnlCh2 = New System.Windows.Forms.Panel
        Me.txtVelocityCh2 = New TestKitCustomControlLib.TestKitTextBox
        Me.GridCh2 = New ParamTableGrid.ParamTableGrid
        Me.cmdBirthDeathCh2 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
        Me.lblVelocityCh2 = New System.Windows.Forms.Label
        Me.pnlCh1.SuspendLayout()
        Me.pnlCh2.SuspendLayout()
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
        Me.RoundTab1.Size = New System.Drawing.Size(832, 280)
        Me.RoundTab1.TabCaption = " Unit 1 (Channel 1) | Unit 1 (Channel 2)"
        Me.RoundTab1.TabHeight = 28
        Me.RoundTab1.TabIndex = 0
        Me.RoundTab1.TabNotSelBackColor = System.Drawing.Color.Silver
        Me.RoundTab1.TabSelBackColor = System.Drawing.Color.LightSteelBlue
        Me.RoundTab1.TabStyle = SR5500CustomControlLib.RoundTab.TabStyles.WmpApplication
        Me.RoundTab1.TabWidth = 174
        Me.RoundTab1.Text = "RoundTab1"
        '
        'pnlCh1
        '
        Me.pnlCh1.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlCh1.Controls.Add(Me.txtVelocityCh1)
        Me.pnlCh1.Controls.Add(Me.GridCh1)
        Me.pnlCh1.Controls.Add(Me.cmdBirthDeathCh1)
        Me.pnlCh1.Controls.Add(Me.lblVelocityCh1)
        Me.pnlCh1.Location = New System.Drawing.Point(24, 72)
        Me.pnlCh1.Name = "pnlCh1"
        Me.pnlCh1.Size = New System.Drawing.Size(272, 200)
        Me.pnlCh1.TabIndex = 1
        '
        'txtVelocityCh1
        '
        Me.txtVelocityCh1.Location = New System.Drawing.Point(104, 8)
        Me.txtVelocityCh1.MaxVals = Nothing
        Me.txtVelocityCh1.MinVals = Nothing
        Me.txtVelocityCh1.Name = "txtVelocityCh1"
        Me.txtVelocityCh1.ParmID = Nothing
        Me.txtVelocityCh1.ParmName = Nothing
        Me.txtVelocityCh1.Size = New System.Drawing.Size(72, 20)
        Me.txtVelocityCh1.TabIndex = 4
        Me.txtVelocityCh1.Text = "TestKitTextBox1"
        '
        'GridCh1
        '
        Me.GridCh1.Location = New System.Drawing.Point(24, 48)
        Me.GridCh1.Name = "GridCh1"
        Me.GridCh1.Size = New System.Drawing.Size(200, 112)
        Me.GridCh1.TabIndex = 3
        Me.GridCh1.Text = "ParamTableGrid1"
        '
        'cmdBirthDeathCh1
        '
        Me.cmdBirthDeathCh1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.cmdBirthDeathCh1.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdBirthDeathCh1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBirthDeathCh1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdBirthDeathCh1.Location = New System.Drawing.Point(184, 8)
        Me.cmdBirthDeathCh1.Name = "cmdBirthDeathCh1"
        Me.cmdBirthDeathCh1.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdBirthDeathCh1.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundRectangle
        Me.cmdBirthDeathCh1.Size = New System.Drawing.Size(116, 24)
        Me.cmdBirthDeathCh1.TabIndex = 2
        Me.cmdBirthDeathCh1.Text = "Birth Death Settings"
        Me.cmdBirthDeathCh1.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdBirthDeathCh1.Visible = False
        '
        'lblVelocityCh1
        '
        Me.lblVelocityCh1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVelocityCh1.Location = New System.Drawing.Point(8, 8)
        Me.lblVelocityCh1.Name = "lblVelocityCh1"
        Me.lblVelocityCh1.Size = New System.Drawing.Size(96, 16)
        Me.lblVelocityCh1.TabIndex = 0
        Me.lblVelocityCh1.Text = "Velocity (km/h):"
        '
        'pnlCh2
        '
        Me.pnlCh2.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlCh2.Controls.Add(Me.txtVelocityCh2)
        Me.pnlCh2.Controls.Add(Me.GridCh2)
        Me.pnlCh2.Controls.Add(Me.cmdBirthDeathCh2)
        Me.pnlCh2.Controls.Add(Me.lblVelocityCh2)
        Me.pnlCh2.Location = New System.Drawing.Point(304, 72)
        Me.pnlCh2.Name = "pnlCh2"
        Me.pnlCh2.Size = New System.Drawing.Size(280, 200)
        Me.pnlCh2.TabIndex = 2
        '
        'txtVelocityCh2
        '
        Me.txtVelocityCh2.Location = New System.Drawing.Point(104, 8)
        Me.txtVelocityCh2.MaxVals = Nothing
        Me.txtVelocityCh2.MinVals = Nothing
        Me.txtVelocityCh2.Name = "txtVelocityCh2"
        Me.txtVelocityCh2.ParmID = Nothing
        Me.txtVelocityCh2.ParmName = Nothing
        Me.txtVelocityCh2.Size = New System.Drawing.Size(72, 20)
        Me.txtVelocityCh2.TabIndex = 4
        Me.txtVelocityCh2.Text = "TestKitTextBox2"
        '
        'GridCh2
        '
        Me.GridCh2.Location = New System.Drawing.Point(16, 48)
        Me.GridCh2.Name = "GridCh2"
        Me.GridCh2.Size = New System.Drawing.Size(200, 112)
        Me.GridCh2.TabIndex = 3
        Me.GridCh2.Text = "ParamTableGrid2"
        '
        'cmdBirthDeathCh2
        '
        Me.cmdBirthDeathCh2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.cmdBirthDeathCh2.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdBirthDeathCh2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBirthDeathCh2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdBirthDeathCh2.Location = New System.Drawing.Point(168, 8)
        Me.cmdBirthDeathCh2.Name = "cmdBirthDeathCh2"
        Me.cmdBirthDeathCh2.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdBirthDeathCh2.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundRectangle
        Me.cmdBirthDeathCh2.Size = New System.Drawing.Size(116, 24)
        Me.cmdBirthDeathCh2.TabIndex = 2
        Me.cmdBirthDeathCh2.Text = "Birth Death Settings"
        Me.cmdBirthDeathCh2.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdBirthDeathCh2.Visible = False
        '
        'lblVelocityCh2
        '
        Me.lblVelocityCh2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVelocityCh2.Location = New System.Drawing.Point(8, 8)
        Me.lblVelocityCh2.Name = "lblVelocityCh2"
        Me.lblVelocityCh2.Size = New System.Drawing.Size(96, 16)
        Me.lblVelocityCh2.TabIndex = 0
        Me.lblVelocityCh2.Text = "Velocity (km/h):"
        '
        'frmViewTable
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(856, 304)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlCh2)
        Me.Controls.Add(Me.pnlCh1)
        Me.Controls.Add(Me.RoundTab1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewTable"
        Me.pnlCh1.ResumeLayout(False)
        Me.pnlCh2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
