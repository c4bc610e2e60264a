''' <summary>
''' Debug > Comm Log > All Units: the communication log of every unit, one pane a unit, as
''' frmCommMonitor shows it for one unit. Closing keeps the window's place in CommLogLocation.
''' </summary>
Public Class frmCommMonitorAllUnits
    Inherits System.Windows.Forms.Form

    Private m_Fader As Miroria.WirelessChEmulator.SR5500Suite
    Private m_objTraceWriter(3) As clsMyTextWriter
    Private m_txtbU(3) As RichTextBox

    Public Sub New(ByVal objFader As Miroria.WirelessChEmulator.SR5500Suite)
        MyBase.New()
        m_Fader = objFader
        Me.Text = "Communication Log"
        Me.ClientSize = New Size(640, 480)
        Dim tblUnits As New TableLayoutPanel
        tblUnits.Dock = DockStyle.Fill
        tblUnits.RowCount = 4
        For i As Integer = 0 To 3
            tblUnits.RowStyles.Add(New RowStyle(SizeType.Percent, 25))
            Dim grpUnit As New GroupBox
            grpUnit.Text = "Unit " & (i + 1).ToString
            grpUnit.Dock = DockStyle.Fill
            m_txtbU(i) = New RichTextBox
            m_txtbU(i).Dock = DockStyle.Fill
            m_txtbU(i).ReadOnly = True
            grpUnit.Controls.Add(m_txtbU(i))
            tblUnits.Controls.Add(grpUnit, 0, i)
        Next
        Me.Controls.Add(tblUnits)
    End Sub

    Private Sub frmCommMonitorAllUnits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 0 To 3
            m_objTraceWriter(i) = Utilities.CommTraceWriter(i)
            m_txtbU(i).Text = ""
            m_objTraceWriter(i).MyTextWriter(m_txtbU(i))
        Next
        Me.TopMost = True
    End Sub

    Private Sub frmCommMonitorAllUnits_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        For i As Integer = 0 To 3
            m_objTraceWriter(i).CleanUpTextBoxOperation()
        Next
        Dim t_WindowLocation As WindowLocation
        t_WindowLocation.Top = Top
        t_WindowLocation.Left = Left
        t_WindowLocation.Width = Width
        t_WindowLocation.Height = Height
        CommLogLocation = t_WindowLocation
    End Sub

    Private Sub frmCommMonitorAllUnits_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Dispose()
    End Sub
End Class
