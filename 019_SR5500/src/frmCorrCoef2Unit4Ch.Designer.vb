<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorrCoef2Unit4Ch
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlCh1 As System.Windows.Forms.Panel
    Friend WithEvents pnlCh2 As System.Windows.Forms.Panel
    Friend WithEvents pnlCh3 As System.Windows.Forms.Panel
    Friend WithEvents pnlCh4 As System.Windows.Forms.Panel
    Friend WithEvents lblch1 As System.Windows.Forms.Label
    Friend WithEvents lblch2 As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents lblch3 As System.Windows.Forms.Label
    Friend WithEvents lblch4 As System.Windows.Forms.Label
    Friend WithEvents txtbCh1 As System.Windows.Forms.TextBox
    Friend WithEvents txtbCh2 As System.Windows.Forms.TextBox
    Friend WithEvents txtbCh3 As System.Windows.Forms.TextBox
    Friend WithEvents txtbCh4 As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents chbOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents lblch5 As System.Windows.Forms.Label
    Friend WithEvents pnlCh5 As System.Windows.Forms.Panel
    Friend WithEvents txtbCh5 As System.Windows.Forms.TextBox
    Friend WithEvents pnlCh6 As System.Windows.Forms.Panel
    Friend WithEvents txtbCh6 As System.Windows.Forms.TextBox
    Friend WithEvents lblch6 As System.Windows.Forms.Label
    Friend WithEvents lblch7 As System.Windows.Forms.Label
    Friend WithEvents txtbCh8 As System.Windows.Forms.TextBox
    Friend WithEvents lblch8 As System.Windows.Forms.Label
    Friend WithEvents pnlCh7 As System.Windows.Forms.Panel
    Friend WithEvents pnlCh8 As System.Windows.Forms.Panel
    Friend WithEvents txtbCh7 As System.Windows.Forms.TextBox
    Friend WithEvents chbActDualCh As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlCh1 = New System.Windows.Forms.Panel
        Me.txtbCh1 = New System.Windows.Forms.TextBox
        Me.lblch1 = New System.Windows.Forms.Label
        Me.pnlCh2 = New System.Windows.Forms.Panel
        Me.txtbCh2 = New System.Windows.Forms.TextBox
        Me.lblch2 = New System.Windows.Forms.Label
        Me.pnlCh3 = New System.Windows.Forms.Panel
        Me.txtbCh3 = New System.Windows.Forms.TextBox
        Me.lblch3 = New System.Windows.Forms.Label
        Me.pnlCh4 = New System.Windows.Forms.Panel
        Me.txtbCh4 = New System.Windows.Forms.TextBox
        Me.lblch4 = New System.Windows.Forms.Label
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.chbOnTop = New System.Windows.Forms.CheckBox
        Me.pnlCh5 = New System.Windows.Forms.Panel
        Me.txtbCh5 = New System.Windows.Forms.TextBox
        Me.lblch5 = New System.Windows.Forms.Label
        Me.pnlCh6 = New System.Windows.Forms.Panel
        Me.txtbCh6 = New System.Windows.Forms.TextBox
        Me.lblch6 = New System.Windows.Forms.Label
        Me.pnlCh7 = New System.Windows.Forms.Panel
        Me.txtbCh7 = New System.Windows.Forms.TextBox
        Me.lblch7 = New System.Windows.Forms.Label
        Me.pnlCh8 = New System.Windows.Forms.Panel
        Me.txtbCh8 = New System.Windows.Forms.TextBox
        Me.lblch8 = New System.Windows.Forms.Label
        Me.chbActDualCh = New System.Windows.Forms.CheckBox
        Me.pnlCh1.SuspendLayout()
        Me.pnlCh2.SuspendLayout()
        Me.pnlCh3.SuspendLayout()
        Me.pnlCh4.SuspendLayout()
        Me.pnlCh5.SuspendLayout()
        Me.pnlCh6.SuspendLayout()
        Me.pnlCh7.SuspendLayout()
        Me.pnlCh8.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCh1
        '
        Me.pnlCh1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh1.Controls.Add(Me.txtbCh1)
        Me.pnlCh1.Controls.Add(Me.lblch1)
        Me.pnlCh1.Location = New System.Drawing.Point(8, 8)
        Me.pnlCh1.Name = "pnlCh1"
        Me.pnlCh1.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh1.TabIndex = 1
        '
        'txtbCh1
        '
        Me.txtbCh1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh1.Location = New System.Drawing.Point(120, 1)
        Me.txtbCh1.Name = "txtbCh1"
        Me.txtbCh1.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh1.TabIndex = 1
        Me.txtbCh1.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch1
        '
        Me.lblch1.Location = New System.Drawing.Point(0, 0)
        Me.lblch1.Name = "lblch1"
        Me.lblch1.Size = New System.Drawing.Size(136, 23)
        Me.lblch1.TabIndex = 0
        Me.lblch1.Text = "Channel 1 Coefficients:  "
        Me.lblch1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCh2
        '
        Me.pnlCh2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh2.Controls.Add(Me.txtbCh2)
        Me.pnlCh2.Controls.Add(Me.lblch2)
        Me.pnlCh2.Location = New System.Drawing.Point(8, 40)
        Me.pnlCh2.Name = "pnlCh2"
        Me.pnlCh2.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh2.TabIndex = 2
        '
        'txtbCh2
        '
        Me.txtbCh2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh2.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh2.Name = "txtbCh2"
        Me.txtbCh2.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh2.TabIndex = 1
        Me.txtbCh2.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch2
        '
        Me.lblch2.Location = New System.Drawing.Point(0, 1)
        Me.lblch2.Name = "lblch2"
        Me.lblch2.Size = New System.Drawing.Size(136, 23)
        Me.lblch2.TabIndex = 0
        Me.lblch2.Text = "Channel 2 Coefficients:  "
        Me.lblch2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCh3
        '
        Me.pnlCh3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh3.Controls.Add(Me.txtbCh3)
        Me.pnlCh3.Controls.Add(Me.lblch3)
        Me.pnlCh3.Location = New System.Drawing.Point(8, 72)
        Me.pnlCh3.Name = "pnlCh3"
        Me.pnlCh3.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh3.TabIndex = 3
        '
        'txtbCh3
        '
        Me.txtbCh3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh3.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh3.Name = "txtbCh3"
        Me.txtbCh3.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh3.TabIndex = 1
        Me.txtbCh3.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch3
        '
        Me.lblch3.Location = New System.Drawing.Point(0, 1)
        Me.lblch3.Name = "lblch3"
        Me.lblch3.Size = New System.Drawing.Size(136, 23)
        Me.lblch3.TabIndex = 0
        Me.lblch3.Text = "Channel 3 Coefficients:  "
        Me.lblch3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCh4
        '
        Me.pnlCh4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh4.Controls.Add(Me.txtbCh4)
        Me.pnlCh4.Controls.Add(Me.lblch4)
        Me.pnlCh4.Location = New System.Drawing.Point(8, 104)
        Me.pnlCh4.Name = "pnlCh4"
        Me.pnlCh4.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh4.TabIndex = 4
        '
        'txtbCh4
        '
        Me.txtbCh4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh4.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh4.Name = "txtbCh4"
        Me.txtbCh4.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh4.TabIndex = 1
        Me.txtbCh4.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch4
        '
        Me.lblch4.Location = New System.Drawing.Point(0, 1)
        Me.lblch4.Name = "lblch4"
        Me.lblch4.Size = New System.Drawing.Size(136, 23)
        Me.lblch4.TabIndex = 0
        Me.lblch4.Text = "Channel 4 Coefficients:  "
        Me.lblch4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Location = New System.Drawing.Point(24, 296)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(112, 32)
        Me.btnSend.TabIndex = 10
        Me.btnSend.Text = "Send"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(248, 296)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(112, 32)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        '
        'chbOnTop
        '
        Me.chbOnTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbOnTop.Location = New System.Drawing.Point(24, 272)
        Me.chbOnTop.Name = "chbOnTop"
        Me.chbOnTop.Size = New System.Drawing.Size(88, 16)
        Me.chbOnTop.TabIndex = 9
        Me.chbOnTop.Text = "Keep on top"
        '
        'pnlCh5
        '
        Me.pnlCh5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh5.Controls.Add(Me.txtbCh5)
        Me.pnlCh5.Controls.Add(Me.lblch5)
        Me.pnlCh5.Location = New System.Drawing.Point(8, 136)
        Me.pnlCh5.Name = "pnlCh5"
        Me.pnlCh5.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh5.TabIndex = 5
        '
        'txtbCh5
        '
        Me.txtbCh5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh5.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh5.Name = "txtbCh5"
        Me.txtbCh5.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh5.TabIndex = 1
        Me.txtbCh5.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch5
        '
        Me.lblch5.Location = New System.Drawing.Point(0, 1)
        Me.lblch5.Name = "lblch5"
        Me.lblch5.Size = New System.Drawing.Size(136, 23)
        Me.lblch5.TabIndex = 0
        Me.lblch5.Text = "Channel 5 Coefficients:  "
        Me.lblch5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCh6
        '
        Me.pnlCh6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh6.Controls.Add(Me.txtbCh6)
        Me.pnlCh6.Controls.Add(Me.lblch6)
        Me.pnlCh6.Location = New System.Drawing.Point(8, 168)
        Me.pnlCh6.Name = "pnlCh6"
        Me.pnlCh6.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh6.TabIndex = 6
        '
        'txtbCh6
        '
        Me.txtbCh6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh6.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh6.Name = "txtbCh6"
        Me.txtbCh6.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh6.TabIndex = 1
        Me.txtbCh6.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch6
        '
        Me.lblch6.Location = New System.Drawing.Point(0, 1)
        Me.lblch6.Name = "lblch6"
        Me.lblch6.Size = New System.Drawing.Size(136, 23)
        Me.lblch6.TabIndex = 0
        Me.lblch6.Text = "Channel 6 Coefficients:  "
        Me.lblch6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCh7
        '
        Me.pnlCh7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh7.Controls.Add(Me.txtbCh7)
        Me.pnlCh7.Controls.Add(Me.lblch7)
        Me.pnlCh7.Location = New System.Drawing.Point(8, 200)
        Me.pnlCh7.Name = "pnlCh7"
        Me.pnlCh7.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh7.TabIndex = 7
        '
        'txtbCh7
        '
        Me.txtbCh7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh7.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh7.Name = "txtbCh7"
        Me.txtbCh7.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh7.TabIndex = 1
        Me.txtbCh7.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch7
        '
        Me.lblch7.Location = New System.Drawing.Point(0, 1)
        Me.lblch7.Name = "lblch7"
        Me.lblch7.Size = New System.Drawing.Size(136, 23)
        Me.lblch7.TabIndex = 0
        Me.lblch7.Text = "Channel 7 Coefficients:  "
        Me.lblch7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCh8
        '
        Me.pnlCh8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCh8.Controls.Add(Me.txtbCh8)
        Me.pnlCh8.Controls.Add(Me.lblch8)
        Me.pnlCh8.Location = New System.Drawing.Point(8, 232)
        Me.pnlCh8.Name = "pnlCh8"
        Me.pnlCh8.Size = New System.Drawing.Size(376, 24)
        Me.pnlCh8.TabIndex = 8
        '
        'txtbCh8
        '
        Me.txtbCh8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbCh8.Location = New System.Drawing.Point(120, 2)
        Me.txtbCh8.Name = "txtbCh8"
        Me.txtbCh8.Size = New System.Drawing.Size(248, 20)
        Me.txtbCh8.TabIndex = 1
        Me.txtbCh8.Text = "0, 0, 0, 0, 0, 0, 0, 0"
        '
        'lblch8
        '
        Me.lblch8.Location = New System.Drawing.Point(0, 1)
        Me.lblch8.Name = "lblch8"
        Me.lblch8.Size = New System.Drawing.Size(136, 23)
        Me.lblch8.TabIndex = 0
        Me.lblch8.Text = "Channel 8 Coefficients:  "
        Me.lblch8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chbActDualCh
        '
        Me.chbActDualCh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbActDualCh.Location = New System.Drawing.Point(248, 272)
        Me.chbActDualCh.Name = "chbActDualCh"
        Me.chbActDualCh.Size = New System.Drawing.Size(128, 16)
        Me.chbActDualCh.TabIndex = 11
        Me.chbActDualCh.Text = "Act as dual channel"
        '
        'frmCorrCoef2Unit4Ch
        '
        Me.AcceptButton = Me.btnSend
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(384, 334)
        Me.Controls.Add(Me.chbActDualCh)
        Me.Controls.Add(Me.pnlCh8)
        Me.Controls.Add(Me.pnlCh7)
        Me.Controls.Add(Me.pnlCh6)
        Me.Controls.Add(Me.pnlCh5)
        Me.Controls.Add(Me.chbOnTop)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.pnlCh4)
        Me.Controls.Add(Me.pnlCh3)
        Me.Controls.Add(Me.pnlCh2)
        Me.Controls.Add(Me.pnlCh1)
        Me.Name = "frmCorrCoef2Unit4Ch"
        Me.Text = "Correlation Coefficient"
        Me.pnlCh1.ResumeLayout(False)
        Me.pnlCh2.ResumeLayout(False)
        Me.pnlCh3.ResumeLayout(False)
        Me.pnlCh4.ResumeLayout(False)
        Me.pnlCh5.ResumeLayout(False)
        Me.pnlCh6.ResumeLayout(False)
        Me.pnlCh7.ResumeLayout(False)
        Me.pnlCh8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
