Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Set level arrows"

    ''' <summary>
    ''' One press of an arrow beside a channel's set input or output level changes it by this
    ''' many dB; timerUpDownArrows_Tick repeats the step while the arrow is held.
    ''' </summary>
    Private Const UP_DOWN_STEP As Double = 0.1

    ''' <summary>
    ''' The arrow's name gives the channel (cmdCh1…/cmdCh2…), the level (…Input…/…Output…) and the
    ''' direction (…Up/…Down). One step is taken at once if it stays within the API's limits, and
    ''' the timer repeats it while the button is held.
    ''' </summary>
    Private Sub cmdLevelArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCh1InputDown.MouseDown, cmdCh1InputUp.MouseDown, cmdCh1OutputDown.MouseDown, cmdCh1OutputUp.MouseDown, cmdCh2InputDown.MouseDown, cmdCh2InputUp.MouseDown, cmdCh2OutputDown.MouseDown, cmdCh2OutputUp.MouseDown
        Dim strName As String = CType(sender, Control).Name
        Dim iChanIndex As Integer = CInt(strName.Substring(strName.IndexOf("cmdCh") + 5, 1)) - 1

        If iChanIndex = 0 Then
            m_CurrUpDownDisplay = If(strName.Contains("Input"), txtCh1SetInput, txtCh1SetOutput)
        Else
            m_CurrUpDownDisplay = If(strName.Contains("Input"), txtCh2SetInput, txtCh2SetOutput)
        End If
        m_UpDownValue = If(strName.EndsWith("Up"), UP_DOWN_STEP, -UP_DOWN_STEP)

        setupUpDownRangeLimits(m_CurrUpDownDisplay.ParmID, iChanIndex)

        If IsNumeric(m_CurrUpDownDisplay.Text) Then
            If CDbl(m_CurrUpDownDisplay.Text) + m_UpDownValue <= m_CurrUpLimit _
                   AndAlso CDbl(m_CurrUpDownDisplay.Text) + m_UpDownValue >= m_CurrDownLimit Then
                m_CurrUpDownDisplay.Text = Format(CDbl(m_CurrUpDownDisplay.Text) + m_UpDownValue, "0.00")
            End If

            timerUpDownArrows.Interval = 1000
            timerUpDownArrows.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Releasing the arrow stops the timer and sends the level shown to the API, as
    ''' txtSetInputOutput_ParamValueChanged does for a typed value; the box then shows what the
    ''' API holds.
    ''' </summary>
    Private Sub cmdLevelArrow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCh1InputDown.MouseUp, cmdCh1InputUp.MouseUp, cmdCh1OutputDown.MouseUp, cmdCh1OutputUp.MouseUp, cmdCh2InputDown.MouseUp, cmdCh2InputUp.MouseUp, cmdCh2OutputDown.MouseUp, cmdCh2OutputUp.MouseUp
        timerUpDownArrows.Enabled = False
        If m_CurrUpDownDisplay Is Nothing OrElse Not IsNumeric(m_CurrUpDownDisplay.Text) Then Exit Sub

        Dim iChanIndex As Integer = If(m_CurrUpDownDisplay Is txtCh1SetInput Or m_CurrUpDownDisplay Is txtCh1SetOutput, 0, 1)
        Try
            Me.UILock = True
            Me.m_APIInterface.ChannelParameter(m_CurrUpDownDisplay.ParmID, iChanIndex, -1) = m_CurrUpDownDisplay.Text
        Finally
            If m_CurrUpDownDisplay Is txtCh1SetOutput Or m_CurrUpDownDisplay Is txtCh2SetOutput Then
                MainForm.InformSetOutputLevelChanged()
            End If
            Me.UILock = False
        End Try
        m_CurrUpDownDisplay.RefreshValue()
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' As cmdDebugPDPSample_Click, for the unit in the button's name (cmdDebugPDPSampleU1 is unit 0).
    ''' </summary>
    Private Sub cmdDebugPDPSampleU_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDebugPDPSampleU1.Click, cmdDebugPDPSampleU2.Click, cmdDebugPDPSampleU3.Click, cmdDebugPDPSampleU4.Click
        Dim strName As String = CType(sender, Control).Name
        m_RealTimeManager(CInt(strName.Substring(strName.Length - 1)) - 1).PDPRefreshThread.DumpNextPDPSample()
    End Sub

    Private Sub cmdNRBCh1CableLoss_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNRBCh1CableLoss.Click
        Dim frmCableLossCh1 As New frmCableLoss(m_APIInterface, 0, m_CableLossValHolderCh1(m_APIInterface.UnitNum))
        frmCableLossCh1.ShowDialog()
        frmCableLossCh1.Dispose()
        refreshChsCableLossValueHolder()
        refreshCh1CableLoss()
        refreshCh1SetValues()
        RefreshView()
    End Sub

    Private Sub cmdNRBCh2CableLoss_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNRBCh2CableLoss.Click
        Dim frmCableLossCh2 As New frmCableLoss(m_APIInterface, 1, m_CableLossValHolderCh2(m_APIInterface.UnitNum))
        frmCableLossCh2.ShowDialog()
        frmCableLossCh2.Dispose()
        refreshChsCableLossValueHolder()
        refreshCh2CableLoss()
        refreshCh2SetValues()
        RefreshView()
    End Sub

    Private Sub cmdNRs3dbSysSummary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNRs3dbSysSummary.Click
        SwitchView(ViewTypes.SystemsSummaryView)
    End Sub

#End Region

#Region "Hardware manager and file events"

    ''' <summary>
    ''' The hardware manager raises its events from worker threads too; these run them again on
    ''' the window's thread. Nothing is shown once the window is closing.
    ''' </summary>
    Private Function RunOnUIThread(ByVal method As [Delegate], ByVal ParamArray args() As Object) As Boolean
        If Not IsMainFormOpen OrElse IsDisposed Then Return True
        If InvokeRequired Then
            BeginInvoke(method, args)
            Return True
        End If
        Return False
    End Function

    Private Sub m_HardwareManager_Connected() Handles m_HardwareManager.Connected
        If RunOnUIThread(New MethodInvoker(AddressOf m_HardwareManager_Connected)) Then Exit Sub
        updateStatusBarConnectionMessage()
        refreshSyncParam()
        refreshCh1Frame()
        refreshCh2Frame()
        Chan2FrameState()
        refreshPalybackControls()
        refreshStatusBar()
        RefreshView()
    End Sub

    Private Sub m_HardwareManager_Disconnected() Handles m_HardwareManager.Disconnected
        If RunOnUIThread(New MethodInvoker(AddressOf m_HardwareManager_Disconnected)) Then Exit Sub
        updateStatusBarConnectionMessage()
        SetPlayerMode(PlayerMode.None)
        SetMeasuredValuesToDashes()
        refreshCh1Frame()
        refreshCh2Frame()
        Chan2FrameState()
        RefreshView()
    End Sub

    Private Sub m_HardwareManager_EmulationStopped() Handles m_HardwareManager.EmulationStopped
        If RunOnUIThread(New MethodInvoker(AddressOf m_HardwareManager_EmulationStopped)) Then Exit Sub
        SetPlayerModeToStopped()
    End Sub

    Private Sub m_HardwareManager_LockUI() Handles m_HardwareManager.LockUI
        If RunOnUIThread(New MethodInvoker(AddressOf m_HardwareManager_LockUI)) Then Exit Sub
        UILock = True
    End Sub

    Private Sub m_HardwareManager_UnlockUI() Handles m_HardwareManager.UnlockUI
        If RunOnUIThread(New MethodInvoker(AddressOf m_HardwareManager_UnlockUI)) Then Exit Sub
        UILock = False
        refreshRelatedView()
    End Sub

    ''' <summary>
    ''' Shows the hardware manager's progress in the status bar's progress panel (8) and its message
    ''' in the connection panel (7), unless m_ProgressbarAPIInfo is off (while a file opens).
    ''' </summary>
    Private Sub m_HardwareManager_ProgressUpdate(ByVal sender As clsHardwareManager, ByVal percentage As Double, ByVal sMessage As String) Handles m_HardwareManager.ProgressUpdate
        If RunOnUIThread(New clsHardwareManager.ProgressUpdateEventHandler(AddressOf m_HardwareManager_ProgressUpdate), sender, percentage, sMessage) Then Exit Sub
        If Not m_ProgressbarAPIInfo Then Exit Sub

        Me.UltraStatusBar1.Panels(8).Visible = True
        Me.UltraStatusBar1.Panels(8).ProgressBarInfo.Value = CInt(Math.Max(0, Math.Min(100, percentage)))
        Me.UltraStatusBar1.Panels(7).Text = sMessage
        If percentage >= 100 Then hideProgressBar()
    End Sub

    ''' <summary>
    ''' Shows m_objFile's recent files on the tools menuRecentFile1..9, newest first, as
    ''' frmMain_Load does, and hides the unused ones.
    ''' </summary>
    Private Sub m_objFile_RefreshRecentFileList() Handles m_objFile.RefreshRecentFileList
        If RunOnUIThread(New MethodInvoker(AddressOf m_objFile_RefreshRecentFileList)) Then Exit Sub
        Dim RecentFileListLen As Integer = m_objFile.RecentFileList.Count
        Dim l_idx As Integer

        For l_idx = 1 To colRecentFiles.Count
            CType(colRecentFiles(l_idx), ToolBase).SharedProps.Visible = (l_idx <= RecentFileListLen)
        Next l_idx
        For l_idx = 0 To RecentFileListLen - 1
            CType(colRecentFiles(RecentFileListLen - l_idx), ToolBase).SharedProps.Caption = CStr(m_objFile.RecentFileList(l_idx))
        Next l_idx
    End Sub

#End Region

End Class
