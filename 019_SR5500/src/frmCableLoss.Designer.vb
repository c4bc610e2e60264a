<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCableLoss
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOKCbL As System.Windows.Forms.Button
    Friend WithEvents picbCbL As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancelCbL As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtb5500ChXCbL As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents ckbEnChXCbL As System.Windows.Forms.CheckBox
    Friend WithEvents lbChXEquSign As System.Windows.Forms.Label
    Friend WithEvents lbChXCbLdBm As System.Windows.Forms.Label
    Friend WithEvents lbChXNegSign As System.Windows.Forms.Label
    Friend WithEvents lbChXOutp As System.Windows.Forms.Label
    Friend WithEvents lbChXCbL As System.Windows.Forms.Label
    Friend WithEvents lb5500ChXOutp As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCableLoss))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtb5500ChXCbL = New TestKitCustomControlLib.TestKitTextBox
        Me.ckbEnChXCbL = New System.Windows.Forms.CheckBox
        Me.lbChXEquSign = New System.Windows.Forms.Label
        Me.lbChXCbLdBm = New System.Windows.Forms.Label
        Me.lbChXNegSign = New System.Windows.Forms.Label
        Me.lbChXOutp = New System.Windows.Forms.Label
        Me.lbChXCbL = New System.Windows.Forms.Label
        Me.lb5500ChXOutp = New System.Windows.Forms.Label
        Me.btnOKCbL = New System.Windows.Forms.Button
        Me.picbCbL = New System.Windows.Forms.PictureBox
        Me.btnCancelCbL = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtb5500ChXCbL)
        Me.GroupBox1.Controls.Add(Me.ckbEnChXCbL)
        Me.GroupBox1.Controls.Add(Me.lbChXEquSign)
        Me.GroupBox1.Controls.Add(Me.lbChXCbLdBm)
        Me.GroupBox1.Controls.Add(Me.lbChXNegSign)
        Me.GroupBox1.Controls.Add(Me.lbChXOutp)
        Me.GroupBox1.Controls.Add(Me.lbChXCbL)
        Me.GroupBox1.Controls.Add(Me.lb5500ChXOutp)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(488, 64)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtb5500ChXCbL
        '
        Me.txtb5500ChXCbL.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.lwStandard
        Me.txtb5500ChXCbL.Location = New System.Drawing.Point(280, 30)
        Me.txtb5500ChXCbL.MaxVals = Nothing
        Me.txtb5500ChXCbL.MinVals = Nothing
        Me.txtb5500ChXCbL.Name = "txtb5500ChXCbL"
        Me.txtb5500ChXCbL.ParmID = Nothing
        Me.txtb5500ChXCbL.ParmName = Nothing
        Me.txtb5500ChXCbL.Size = New System.Drawing.Size(40, 20)
        Me.txtb5500ChXCbL.TabIndex = 1
        Me.txtb5500ChXCbL.Text = "2"
        Me.txtb5500ChXCbL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbEnChXCbL
        '
        Me.ckbEnChXCbL.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbEnChXCbL.Location = New System.Drawing.Point(16, 0)
        Me.ckbEnChXCbL.Name = "ckbEnChXCbL"
        Me.ckbEnChXCbL.Size = New System.Drawing.Size(272, 16)
        Me.ckbEnChXCbL.TabIndex = 0
        Me.ckbEnChXCbL.Text = "Enable Channel 1 Cable Loss Correction"
        Me.ckbEnChXCbL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbChXEquSign
        '
        Me.lbChXEquSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbChXEquSign.Location = New System.Drawing.Point(344, 30)
        Me.lbChXEquSign.Name = "lbChXEquSign"
        Me.lbChXEquSign.Size = New System.Drawing.Size(32, 20)
        Me.lbChXEquSign.TabIndex = 38
        Me.lbChXEquSign.Text = "="
        Me.lbChXEquSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbChXCbLdBm
        '
        Me.lbChXCbLdBm.Location = New System.Drawing.Point(320, 30)
        Me.lbChXCbLdBm.Name = "lbChXCbLdBm"
        Me.lbChXCbLdBm.Size = New System.Drawing.Size(32, 20)
        Me.lbChXCbLdBm.TabIndex = 35
        Me.lbChXCbLdBm.Text = "dB"
        Me.lbChXCbLdBm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbChXNegSign
        '
        Me.lbChXNegSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbChXNegSign.Location = New System.Drawing.Point(168, 30)
        Me.lbChXNegSign.Name = "lbChXNegSign"
        Me.lbChXNegSign.Size = New System.Drawing.Size(32, 20)
        Me.lbChXNegSign.TabIndex = 34
        Me.lbChXNegSign.Text = "-"
        Me.lbChXNegSign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbChXOutp
        '
        Me.lbChXOutp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbChXOutp.Location = New System.Drawing.Point(376, 30)
        Me.lbChXOutp.Name = "lbChXOutp"
        Me.lbChXOutp.Size = New System.Drawing.Size(104, 20)
        Me.lbChXOutp.TabIndex = 32
        Me.lbChXOutp.Text = "Output Power"
        Me.lbChXOutp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbChXCbL
        '
        Me.lbChXCbL.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbChXCbL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbChXCbL.Location = New System.Drawing.Point(200, 30)
        Me.lbChXCbL.Name = "lbChXCbL"
        Me.lbChXCbL.Size = New System.Drawing.Size(80, 20)
        Me.lbChXCbL.TabIndex = 31
        Me.lbChXCbL.Text = "Cable Loss"
        Me.lbChXCbL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb5500ChXOutp
        '
        Me.lb5500ChXOutp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb5500ChXOutp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lb5500ChXOutp.Location = New System.Drawing.Point(24, 30)
        Me.lb5500ChXOutp.Name = "lb5500ChXOutp"
        Me.lb5500ChXOutp.Size = New System.Drawing.Size(144, 20)
        Me.lb5500ChXOutp.TabIndex = 30
        Me.lb5500ChXOutp.Text = "SR5500 Output Power"
        Me.lb5500ChXOutp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOKCbL
        '
        Me.btnOKCbL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOKCbL.Location = New System.Drawing.Point(152, 320)
        Me.btnOKCbL.Name = "btnOKCbL"
        Me.btnOKCbL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOKCbL.Size = New System.Drawing.Size(96, 32)
        Me.btnOKCbL.TabIndex = 0
        Me.btnOKCbL.Text = "&OK"
        '
        'picbCbL
        '
        Me.picbCbL.BackColor = System.Drawing.Color.White
        Me.picbCbL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picbCbL.Image = CType(resources.GetObject("picbCbL.Image"), System.Drawing.Image)
        Me.picbCbL.Location = New System.Drawing.Point(8, 80)
        Me.picbCbL.Name = "picbCbL"
        Me.picbCbL.Size = New System.Drawing.Size(488, 232)
        Me.picbCbL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picbCbL.TabIndex = 32
        Me.picbCbL.TabStop = False
        '
        'btnCancelCbL
        '
        Me.btnCancelCbL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancelCbL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelCbL.Location = New System.Drawing.Point(256, 320)
        Me.btnCancelCbL.Name = "btnCancelCbL"
        Me.btnCancelCbL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancelCbL.Size = New System.Drawing.Size(96, 32)
        Me.btnCancelCbL.TabIndex = 0
        Me.btnCancelCbL.Text = "&Cancel"
        '
        'frmCableLoss
        '
        Me.AcceptButton = Me.btnOKCbL
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancelCbL
        Me.ClientSize = New System.Drawing.Size(504, 360)
        Me.Controls.Add(Me.btnCancelCbL)
        Me.Controls.Add(Me.btnOKCbL)
        Me.Controls.Add(Me.picbCbL)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCableLoss"
        Me.Text = "Cable Loss Setting"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
