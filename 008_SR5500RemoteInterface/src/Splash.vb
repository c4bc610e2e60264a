'**************************************************************************
' Splash: the window shown while the remote interface starts, recalls a
' file or cleans up.  Shows a progress text and a progress bar.
'**************************************************************************
Public Class Splash
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelSpashText As System.Windows.Forms.Label
    Friend WithEvents progBar As System.Windows.Forms.ProgressBar

    Public Sub New()
        MyBase.New()
        Me.LabelSpashText = New System.Windows.Forms.Label
        Me.progBar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'LabelSpashText
        '
        Me.LabelSpashText.Location = New System.Drawing.Point(16, 16)
        Me.LabelSpashText.Name = "LabelSpashText"
        Me.LabelSpashText.Size = New System.Drawing.Size(368, 20)
        Me.LabelSpashText.Text = "Starting SR5500 Remote Command Interface...."
        '
        'progBar
        '
        Me.progBar.Location = New System.Drawing.Point(16, 48)
        Me.progBar.Name = "progBar"
        Me.progBar.Size = New System.Drawing.Size(368, 20)
        '
        'Splash
        '
        Me.ClientSize = New System.Drawing.Size(400, 84)
        Me.Controls.Add(Me.progBar)
        Me.Controls.Add(Me.LabelSpashText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Splash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SR5500 Remote Command Interface"
        Me.ResumeLayout(False)
    End Sub
End Class
