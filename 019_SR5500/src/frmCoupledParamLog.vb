' Log window that lists messages in three columns: timestamp, unit number and text. AddLine breaks
' multi-line text into rows; only the first row gets the time and unit, and later rows leave those
' columns blank. The layout is recomputed on load and on each resize. DontShow reports the
' checkbox state, and OK disposes the form.
Option Strict Off
Option Explicit On
Public Class frmCoupledParamLog
    Inherits System.Windows.Forms.Form

    Private messageHolder As String
    Private m_bDontShow As Boolean = False

    Private Sub frmCoupledParamLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        formResize()
        CenterPopScreen(Me)

        ListView1.View = View.Details
        ListView1.Columns.Add("Timestamp", 140, HorizontalAlignment.Left)
        ListView1.Columns.Add("Unit Number", 80, HorizontalAlignment.Left)
        ListView1.Columns.Add("Message", 900, HorizontalAlignment.Left)
    End Sub

    Private Sub formResize()
        ListView1.Location = New System.Drawing.Point(8, 8)
        ' The list keeps 8 px margins and leaves room for the button below. For a 600x400 client
        ' area and a 23 px button, the list is 584x353 at (8,8), and the button's top is
        ' 8+353+8=369.
        ListView1.Size = New System.Drawing.Size(Me.ClientSize.Width - 16, Me.ClientSize.Height - cmdOK.Height - 24)
        cmdOK.Location = New System.Drawing.Point(Me.ClientSize.Width - cmdOK.Width - 8, ListView1.Top + ListView1.Height + 8)
        ' Aligns the checkbox's bottom edge with the button's bottom edge.
        chkDontShow.Location = New System.Drawing.Point(8, cmdOK.Top + (cmdOK.Height - chkDontShow.Height))
    End Sub

    Public Sub AddLine(ByVal txt As String, ByVal sUnitNum As String)
        Dim iLine As Integer

        ' CRLF becomes a single CR before splitting on Keys.Enter (13), so "a" CRLF "b" gives two
        ' rows, "a" and "b", not an empty one.
        Dim sOld As String = txt.Replace(vbCrLf, vbCr)

        Dim sLines() As String = sOld.Split(Chr(Keys.Enter))

        If sLines Is Nothing Then
            Return
        End If

        If sLines.GetUpperBound(0) < 0 Then
            Return
        End If

        Dim vLine As New ListViewItem(Format(DateTime.Now, "General Date"))
        vLine.SubItems.Add(sUnitNum)
        vLine.SubItems.Add(sLines(0))
        ListView1.Items.Add(vLine)

        For iLine = 1 To sLines.GetUpperBound(0)
            ' Empty item text leaves the timestamp column blank, and the first added subitem
            ' blanks the unit column.
            vLine = New ListViewItem()
            vLine.SubItems.Add("")
            vLine.SubItems.Add(sLines(iLine))
            ListView1.Items.Add(vLine)
        Next
        Try
            ' Scrolls to the newest row after each call.
            ListView1.EnsureVisible(ListView1.Items.Count - 1)
        Catch ex As ArgumentOutOfRangeException When Type.GetType("Mono.Runtime") IsNot Nothing
            ' Mono's list view, while the log's thread is still laying it out, can work out a scroll
            ' position below its range; the next line scrolls again.
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dispose()
    End Sub

    Private Sub frmCoupledParamLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        formResize()
    End Sub

    Private Sub chkDontShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDontShow.CheckedChanged
        If chkDontShow.Checked = True Then
            m_bDontShow = True
        Else
            m_bDontShow = False
        End If
    End Sub

    Public ReadOnly Property DontShow() As Boolean
        Get
            DontShow = m_bDontShow
        End Get
    End Property
End Class
