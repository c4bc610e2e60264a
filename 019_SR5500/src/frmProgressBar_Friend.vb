' Shows a topmost progress dialog that follows a shared progress value and label, which other code
' updates while the form's timer polls them. Loading disables the main form's control box, and
' closing restores it. Each tick mirrors a changed label or adds a dot, jumps the bar to a higher
' shared value, or creeps the bar forward by the step size. Ticks slow down while no new progress
' arrives. The dialog hides itself with an OK result once the bar reaches 100.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Public Class frmProgressBar_Friend

    Private m_Interval As Integer = 1000
    Private m_OldLabel As String

    Private m_Steps As Integer

    Private m_Counter_Controlbox As Integer = 0

    Sub New(ByVal Interval As Integer, _
            ByVal Steps As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Interval = Interval
        m_Steps = Steps

    End Sub

    Private Sub frmProgressBar_Friend_Load(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True


        ProgressBar.Step = m_Steps


        Timer.Interval = m_Interval
        ProgressBar.Value = 0

        Label.Text = "Progressing"

        Timer.Start()

        ' Starts from whatever progress and label the shared values already hold, rather than from
        ' zero.
        ProgressBar.Value = ProgressbarVal

        If ProgressbarLabel <> "" Then
            Label.Text = ProgressbarLabel
        End If

        If IsMainFormOpen Then
            MainForm.ControlBox = False
        End If

    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick

        ' An unchanged label gains one dot per tick; after four dots they are removed and counting
        ' starts again.
        If m_OldLabel = ProgressbarLabel Then
            If Label.Text.EndsWith(" . . . .") Then
                Label.Text = Label.Text.Replace(" . . . .", "")
            End If
            Label.Text = Label.Text & " ."
        Else
            m_OldLabel = ProgressbarLabel
            Label.Text = m_OldLabel
        End If

        If ProgressBar.Value = 100 Then
            Timer.Stop()
            Me.Hide()
            Me.DialogResult = DialogResult.OK

            m_Counter_Controlbox = 0

            Exit Sub
        End If

        ' Shared progress moved ahead, so the bar jumps to it and the interval returns to its
        ' base; Stop/Start restarts the countdown with the new interval.
        If ProgressBar.Value < ProgressbarVal Then

            Timer.Interval = m_Interval

            ProgressBar.Value = ProgressbarVal

            Timer.Stop()
            Timer.Start()

        ElseIf ProgressBar.Value = ProgressbarVal Then
            If Timer.Interval <= 2 * m_Interval Then

                Timer.Interval += 100
                Timer.Stop()
                Timer.Start()
            End If

            ' Self-advance is capped at 100 - m_Steps, so only shared progress can reach 100. With
            ' m_Steps = 5, a value of 85 becomes 90, but 90 is clamped to 95.
            If ProgressBar.Value + m_Steps < 100 - m_Steps Then

                ' The shared value is written back so the next tick sees the two values as equal,
                ' not the bar as ahead.
                ProgressbarVal = ProgressBar.Value + m_Steps
                ProgressBar.Value = ProgressBar.Value + m_Steps
            Else
                ProgressbarVal = 100 - m_Steps
                ProgressBar.Value = 100 - m_Steps

                ' After more than 70 ticks at the cap, the main form's control box is re-enabled,
                ' or the dialog closes if there is no main form.
                If m_Counter_Controlbox < 70 Then
                    m_Counter_Controlbox = m_Counter_Controlbox + 1
                Else

                    If IsMainFormOpen Then
                        MainForm.ControlBox = True
                    Else
                        Me.Close()
                    End If

                End If

            End If
        ElseIf ProgressBar.Value > ProgressbarVal Then
            If Timer.Interval < 7 * m_Interval Then

                Timer.Interval += m_Interval
                Timer.Stop()
                Timer.Start()
            End If
        End If

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Re-enables the main form's control box that was disabled on load.
    ''' </summary>
    Private Sub frmProgressBar_Friend_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If IsMainFormOpen Then
            MainForm.ControlBox = True
        End If
    End Sub

End Class
