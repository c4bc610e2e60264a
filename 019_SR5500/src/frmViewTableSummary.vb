''' <summary>
''' The Summary view: every path of every configured unit and channel in one table (Fader view), or
''' every channel's carrier, levels and interferer (Interferer view), with the columns that
''' clsTableConfigurationSummary hides left out. The view shown is kept in
''' MainMod.SummaryCurrentView. Cells can be edited only with the debug flag SummaryViewEditable;
''' an edit is written through APIInterface and the cell is read back.
''' </summary>
Public Class frmViewTableSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The API parameter behind each column of TableFaderColumns and TableInterfererColumn; the
    ''' Unit, Channel and Path columns have none.
    ''' </summary>
    Private Shared ReadOnly FaderColumnParams() As String = {"", "", "", "PathStatus", "PathFadingDoppFreq", "PathFadingDoppVel", _
        "PathPhaseShift", "PathFreqShift", "PathLOSAOA", "PathLOSDoppler", "PathRicianK", "PathFadSpecShape", "PathDelayMode", _
        "PathDelayValue", "PathDelayMin", "PathDelayMax", "PathDelayFreq", "PathDelayPeriod", "PathRelPathLoss", "PathLNEnabled", _
        "PathLNRate", "PathLNStdDev"}
    Private Shared ReadOnly InterfererColumnParams() As String = {"", "", "ChanCarrierFreq", "ChanBypassed", "ChanSetInputLevel", _
        "ChanSetOutputLevel", "ChanCrestFactor", "ChanCableLoss", "ChanDutyCycle", "InterfMode", "InterfCNRatio", "InterfPowerUnits", _
        "InterfBitRate", "InterfReceiverBandWidth", "InterfAWGNBandWidth"}

    Private m_APIInterface As APIInterface
    Private m_TableConfigSummary As clsTableConfigurationSummary
    Private m_eView As eSummaryCurrentView
    Private m_bFilling As Boolean = False
    Private WithEvents grdSummary As New DataGridView
    Private WithEvents optFader As New RadioButton
    Private WithEvents optInterferer As New RadioButton

    Public Sub New(ByVal objAPIInterface As APIInterface, ByVal objTableConfigSummary As clsTableConfigurationSummary, ByVal eView As eSummaryCurrentView)
        MyBase.New()
        m_APIInterface = objAPIInterface
        m_TableConfigSummary = objTableConfigSummary
        m_eView = eView
        Me.Text = "Summary"
        Me.FormBorderStyle = FormBorderStyle.None
        Dim pnlSelect As New Panel
        pnlSelect.Dock = DockStyle.Top
        pnlSelect.Height = 28
        optFader.Text = "Fader"
        optFader.SetBounds(8, 4, 90, 20)
        optInterferer.Text = "Interferer"
        optInterferer.SetBounds(104, 4, 100, 20)
        pnlSelect.Controls.AddRange(New Control() {optFader, optInterferer})
        grdSummary.Dock = DockStyle.Fill
        grdSummary.AllowUserToAddRows = False
        grdSummary.AllowUserToDeleteRows = False
        grdSummary.RowHeadersVisible = False
        grdSummary.ReadOnly = Not SummaryViewEditable
        Me.Controls.Add(grdSummary)
        Me.Controls.Add(pnlSelect)
    End Sub

    Public Sub SetUILock(ByVal bLocked As Boolean)
        grdSummary.Enabled = Not bLocked
        optFader.Enabled = Not bLocked
        optInterferer.Enabled = Not bLocked
    End Sub

    Private Sub frmViewTableSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checking a button fills the table through its CheckedChanged.
        If m_eView = eSummaryCurrentView.InterfererView Then optInterferer.Checked = True Else optFader.Checked = True
    End Sub

    Private Sub optView_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFader.CheckedChanged, optInterferer.CheckedChanged
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        If optInterferer.Checked Then m_eView = eSummaryCurrentView.InterfererView Else m_eView = eSummaryCurrentView.FaderView
        SummaryCurrentView = m_eView
        FillTable()
    End Sub

    ''' <summary>
    ''' One row per path (Fader view) or per channel (Interferer view) of every configured unit;
    ''' single-channel units give channel 1 only.
    ''' </summary>
    Private Sub FillTable()
        m_bFilling = True
        grdSummary.Rows.Clear()
        grdSummary.Columns.Clear()
        Dim bFader As Boolean = (m_eView = eSummaryCurrentView.FaderView)
        Dim asParams() As String = CType(IIf(bFader, FaderColumnParams, InterfererColumnParams), String())
        Dim aNames() As String
        If bFader Then
            aNames = System.Enum.GetNames(GetType(clsTableConfigurationSummary.TableFaderColumns))
        Else
            aNames = System.Enum.GetNames(GetType(clsTableConfigurationSummary.TableInterfererColumn))
        End If
        For iCol As Integer = 0 To asParams.Length - 1
            grdSummary.Columns.Add(aNames(iCol), aNames(iCol).Replace("Column_", "").Replace("Table", ""))
            grdSummary.Columns(iCol).ReadOnly = (asParams(iCol) = "")
            If bFader Then grdSummary.Columns(iCol).Visible = Not m_TableConfigSummary.ColumnHidden(CType(iCol, clsTableConfigurationSummary.TableFaderColumns))
        Next
        For iUnit As Integer = 0 To NumberOfUnits - 1
            Dim iLastChan As Integer = 1
            If m_APIInterface.Parameter("FaderChanConfig", iUnit) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then iLastChan = 0
            For iChan As Integer = 0 To iLastChan
                If bFader Then
                    For iPath As Integer = 0 To CInt(m_APIInterface.ChannelParameter("ChanNumPaths", iChan, iUnit)) - 1
                        AddRow(asParams, iUnit, iChan, iPath)
                    Next
                Else
                    AddRow(asParams, iUnit, iChan, -1)
                End If
            Next
        Next
        m_bFilling = False
    End Sub

    Private Sub AddRow(ByVal asParams() As String, ByVal iUnit As Integer, ByVal iChan As Integer, ByVal iPath As Integer)
        Dim iRow As Integer = grdSummary.Rows.Add()
        grdSummary.Rows(iRow).Tag = New Integer() {iUnit, iChan, iPath}
        grdSummary(0, iRow).Value = (iUnit + 1).ToString
        grdSummary(1, iRow).Value = (iChan + 1).ToString
        If iPath >= 0 Then grdSummary(2, iRow).Value = (iPath + 1).ToString
        For iCol As Integer = 0 To asParams.Length - 1
            If asParams(iCol) <> "" Then grdSummary(iCol, iRow).Value = ReadValue(asParams(iCol), iUnit, iChan, iPath)
        Next
    End Sub

    Private Function ReadValue(ByVal sParam As String, ByVal iUnit As Integer, ByVal iChan As Integer, ByVal iPath As Integer) As String
        If iPath >= 0 Then Return m_APIInterface.PathParameter(sParam, iPath, iChan, iUnit)
        If sParam.StartsWith("Interf") Then Return m_APIInterface.InterferenceParameter(sParam, iChan, iUnit)
        Return m_APIInterface.ChannelParameter(sParam, iChan, iUnit)
    End Function

    Private Sub grdSummary_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdSummary.CellEndEdit
        If m_bFilling Then Exit Sub
        Dim asParams() As String = CType(IIf(m_eView = eSummaryCurrentView.FaderView, FaderColumnParams, InterfererColumnParams), String())
        Dim sParam As String = asParams(e.ColumnIndex)
        Dim aiWhere() As Integer = CType(grdSummary.Rows(e.RowIndex).Tag, Integer())
        Dim sValue As String = CStr(grdSummary(e.ColumnIndex, e.RowIndex).Value)
        If aiWhere(2) >= 0 Then
            m_APIInterface.PathParameter(sParam, aiWhere(2), aiWhere(1), aiWhere(0)) = sValue
        ElseIf sParam.StartsWith("Interf") Then
            m_APIInterface.InterferenceParameter(sParam, aiWhere(1), aiWhere(0)) = sValue
        Else
            m_APIInterface.ChannelParameter(sParam, aiWhere(1), aiWhere(0)) = sValue
        End If
        grdSummary(e.ColumnIndex, e.RowIndex).Value = ReadValue(sParam, aiWhere(0), aiWhere(1), aiWhere(2))
    End Sub
End Class
