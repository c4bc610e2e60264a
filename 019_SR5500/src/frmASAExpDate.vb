' Shows one grid row per unit with its ASA expiration date or a status text. setTable must run
' first because it sets m_NumOfUnits, which gatherInformation loops over. When the hardware
' manager reports a connection, Load only shrinks the form to a small loading label and leaves the
' per-unit queries to the first Paint, so the window is on screen while they run. Otherwise the
' queries run straight away in Load. m_GatherInfoCompeleted makes sure gatherInformation runs once
' either way.
Imports System.Windows.Forms.Design
Public Class frmASAExpDate
    Inherits System.Windows.Forms.Form
    Private ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

#Region " Windows Form Designer generated code "

    Private m_NumOfUnits As Integer
    Private m_GatherInfoCompeleted As Boolean
    Public Sub New()
        MyBase.New()
        m_GatherInfoCompeleted = False
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub frmASAExpDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If APIInterface.HardwareManager.IsConnected Then
            ' Keeps the border and title height and sets the client area to 62 pixels, just enough
            ' for the loading label and the close button.
            Me.Height = Me.Height - Me.ClientSize.Height + 62
            Me.lblLoad.Top = 8
            Me.lblLoad.Left = 8
            Me.btnClose.Left = 88
            Me.btnClose.Top = 32
            setTable()
        Else
            setTable()
            gatherInformation()
            m_GatherInfoCompeleted = True
        End If
        CenterToScreen()
    End Sub

    Private Sub frmASAExpDate_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paint fires often, so the flag limits the slow per-unit queries to the first paint.
        If Not m_GatherInfoCompeleted Then
            gatherInformation()
            m_GatherInfoCompeleted = True
        End If
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
        Me.Close()
    End Sub

    Private Sub setTable()
        m_NumOfUnits = NumberOfUnits
        ' Row 0 is the header, so 3 units give 4 rows and a height of 27 + 3 * 25 = 102.
        gridASA.NumRows = m_NumOfUnits + 1
        gridASA.ColumnWidth(0) = 70
        gridASA.ColumnWidth(1) = 176
        gridASA.Width = gridASA.ColumnWidth(0) + gridASA.ColumnWidth(1) + 4
        gridASA.Height = 27 + m_NumOfUnits * 25
        gridASA.CellBackColor(0, 0) = Color.DarkBlue
        gridASA.CellBackColor(0, 1) = Color.Blue
        gridASA.CellText(0, 1) = "ASA Expiration Date"
        gridASA.CellAlignment(0, 1) = StringAlignment.Center
    End Sub

    Private Sub gatherInformation()
        Dim x As Integer
        Me.lblLoad.Text &= " ."
        For x = 1 To m_NumOfUnits
            gridASA.CellText(x, 0) = "Unit " & x.ToString
            gridASA.CellAlignment(x, 1) = StringAlignment.Center

            ' Grid rows start at 1 but the API unit index starts at 0. A valid ASA shows its date,
            ' a connected unit without one shows "Not Available", and any other unit shows "Not
            ' Connected".
            If APIInterface.Parameter("FaderASAIsValid", x - 1) = "True" Then
                'Active
                gridASA.CellText(x, 1) = APIInterface.Parameter("FaderASAExpiration", x - 1)
            ElseIf APIInterface.CommParameter("IsConnected", x - 1) = "True" Then
                gridASA.CellText(x, 1) = "Not Available"
            Else
                gridASA.CellText(x, 1) = "Not Connected"
            End If
            Me.lblLoad.Text &= " .."
        Next
        lblLoad.Visible = False
        gridASA.Visible = True

        Me.Width = Me.gridASA.Width + 20
        ' Grows the form to fit the grid, the button and margins, keeping the nonclient border
        ' size.
        Me.Height = Me.gridASA.Height + Me.btnClose.Height + Me.Height - Me.ClientSize.Height + 24
        Me.btnClose.Left = Me.Width - Me.btnClose.Width - 12
        Me.btnClose.Top = Me.gridASA.Top + Me.gridASA.Height + 8
        CenterToScreen()
    End Sub

End Class
