' Shows a two-line message form with a cycling arrow animation. The constructor stores both texts,
' Load copies them into the labels and starts the timer, and Closing stops the timer.
Option Strict Off
Option Explicit On
Public Class frmSimpleMessage
    Inherits System.Windows.Forms.Form
    Dim m_Message1, m_Message2 As String

    Public Sub New(ByVal Message1 As String, ByVal Message2 As String)
        MyBase.new()
        m_Message1 = Message1
        m_Message2 = Message2
        InitializeComponent()
    End Sub

    Private Sub frmSimpleMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMessage1.Text = m_Message1
        lblMessage2.Text = m_Message2
        Timer1.Start()
    End Sub

    Private Sub frmSimpleMessage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Timer1.Stop()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Cycles through four lengths: an empty label becomes ">", then ">>", ">>>" and ">>>>",
        ' and the next tick resets it to ">".
        If lblAnimation.Text = ">>>>" Then
            lblAnimation.Text = ">"
        Else
            lblAnimation.Text = lblAnimation.Text + ">"
        End If
    End Sub
End Class
