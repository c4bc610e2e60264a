' Loads the system configuration dialog and keeps its controls consistent as the user edits them.
' The Load handler fills parameter-bound combo boxes for number of units, sync mode, frequency
' mode and per-unit channel config by setting ParmID and then calling RefreshList and
' RefreshValue, with the ParamListRequested and ParamValueRequested handlers below supplying each
' list from APIList and each value from m_APIInterface. It also fills the PC IP list, each unit's
' IP controls and crest factor fields, stepping tabcUnits through all four unit tabs.
' SelectedIndexChanged handlers enable or disable unit tabs, the PPS panel and the correlation
' group, and keep the frequency mode compatible with multi-unit setups.
Option Strict Off

Partial Public Class frmSystemConfig
    Inherits System.Windows.Forms.Form

#Region "CrestFactor"
#End Region

#Region "Form Events Functions"
    ''' <summary>
    ''' Order matters here: the number-of-units combo is filled before the frequency-mode combo, so
    ''' its SelectedIndexChanged handler sees an empty frequency list during load and skips the
    ''' upper-band prompt.
    ''' </summary>
    Private Sub frmSystemConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AllIPAdresses() As String
        Dim IndexOfThisMachine As Integer
        Dim i As Integer

        ' Sometime set the comboboxes doesn't find the string
        'resize fake label to the combobox size
        ResizeFakeTabLable()
        'make a local copy of the selected unitnumber. on cancel press it is reused and restored
        m_MemoSelectedUnit = m_APIInterface.UnitNum

        ' m_iNumOfUnits is zero-based. For example, NumberOfUnits 2 stores 1, and
        ' cmbNumOfUnits_ParamValueRequested adds 1 back so the combo shows "2".
        m_iNumOfUnits = (MainMod.NumberOfUnits - 1)

        ' Number of Units
        cmbNumOfUnits.ParmID = "Number of units in the system"
        ' The list is refreshed before the value so that the requested value can be matched
        ' against the loaded entries.
        cmbNumOfUnits.RefreshList()
        cmbNumOfUnits.RefreshValue()
        'DO NOT TOUCH THE Number of units in the system , otherwise it will screw the m_iNumOfUnits and freeze the system
        m_bInitializeComponentIsComplete = True

        ' Sync Mode
        cmbSyncMode.ParmID = "SuiteSync"
        cmbSyncMode.RefreshList()
        cmbSyncMode.RefreshValue()
        'ActivatePauseStop radio button and Pause All PPS momo setting
        rbtnPPSAll.Checked = PlayPauseStopAll
        rbtnPPSOne.Checked = Not PlayPauseStopAll
        If m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.SystemLevel) Then
            rbtnCorrCoefSysBase.Checked = True
        Else
            rbtnCorrCoefSysBase.Checked = False
        End If
        rbtnCorrCoefUnitBase.Checked = Not rbtnCorrCoefSysBase.Checked
        cmbcSysCorrMode.ParmID = "CorrCoefModeSystemLevel"
        cmbcSysCorrMode.ParmName = "Correlation Coeficient Mode"
        cmbcSysCorrMode.RefreshList()
        ' The correlation mode text is assigned directly from the suite parameter instead of going
        ' through a ParamValueRequested handler.
        cmbcSysCorrMode.Text = m_APIInterface.SuiteParamete("SuiteCorrMode")
        ' A zero value means a single unit, so sync settings cannot be changed.
        If m_iNumOfUnits < 1 Then
            grpSyncMode.Enabled = False
        End If

        Try
            ' Get List of IPs on this machine for the 
            ' Simulation Server
            cmbPCIP.Items.Clear()

            ' If no list is returned, cmbPCIP stays empty with no selection, and the rest of the
            ' load continues.
            AllIPAdresses = IPUtilities.getListOfIPs()

            If Not (AllIPAdresses Is Nothing) Then
                For i = 0 To AllIPAdresses.GetUpperBound(0)
                    cmbPCIP.Items.Add(AllIPAdresses(i))
                Next

                ' Try to find if there was already a selection
                ' Make the list as streamline as possible
                IndexOfThisMachine = cmbPCIP.Items.IndexOf(IPOfThisMachine)


                ' IndexOf gives -1 when the remembered IP is not among this PC's addresses. The
                ' selection then falls back to the closest match to the IP address stored under
                ' unit index -1.
                If (IndexOfThisMachine = -1) Then
                    ' If the IP of this machine couldn't be found
                    ' Find which of the IPs found on this machine best
                    ' matches the original one.
                    cmbPCIP.SelectedIndex = IPUtilities.getIndexOfBestIPMatch(AllIPAdresses, MainMod.APIInterface.CommParameter("IPAddress", -1))
                Else
                    cmbPCIP.SelectedIndex = IndexOfThisMachine
                End If
            End If
        Catch ex As System.Exception
            ' Any failure while listing IPs is only reported, so the dialog still opens with the
            ' remaining settings loaded.
            MessageBox.Show("Error in finding the IP adresses of the PC" + vbNewLine + ex.ToString())
        End Try
        'Center screen
        Utilities.CenterPopScreen(Me)

        ' Freq Mode
        m_sInitialFreqMode = m_APIInterface.Parameter("FaderRFFreqMode", -1)
        ' Same list-then-value sequence as the other parameter combos;
        ' cmbFreqMode_ParamValueRequested maps the stored band name to a list entry.
        cmbFreqMode.ParmID = "FaderRFFreqMode"
        cmbFreqMode.RefreshList()
        cmbFreqMode.RefreshValue()

        ' Chan Config
        For i = 0 To 3
            'Load infromation for the Unit i
            tabcUnits.SelectedIndex = i
            ' All four units are loaded whatever the configured count. Tab i is selected first
            ' because cmbChanConfig_SelectedIndexChanged updates the label of the currently
            ' selected tab, so a value change raised by RefreshValue lands on unit i.
            m_sInitialChanConfig(i) = m_APIInterface.Parameter("FaderChanConfig", i)
            'The chunk of code setups Chanconfog and displays switchable Channel
            m_cmbChanConfigU(i).ParmID = "FaderChanConfig"
            m_cmbChanConfigU(i).RefreshList()
            m_cmbChanConfigU(i).RefreshValue()
            updateNumChannelsLabel(i)

            'Set the CrestFactor
            setTxtbChxCrestFacUy(0, i)


            ' The second channel's crest factor row is shown and filled only for units in
            ' dual-channel mode; for every other mode its label, box and unit label are hidden.
            If m_APIInterface.Parameter("FaderChanConfig", i) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
                setTxtbChxCrestFacUy(1, i)
                ' The stored value is compared without rounding, so any value below 15, such as
                ' "14.6", is shown as 15.0.
                If CDbl(m_APIInterface.ChannelParameter("ChanCrestFactor", 1, i)) < 15 Then
                    m_txtbcChxCrestFacUy(1, i).Text = "15.0"
                Else
                    m_txtbcChxCrestFacUy(1, i).Text = m_APIInterface.ChannelParameter("ChanCrestFactor", 1, i)
                End If
                ' The value remembered is the displayed one after the lower limit is applied, so a
                ' stored "14.6" is remembered as 15.0.
                memoCh2CrestFactor(i) = CDbl(m_txtbcChxCrestFacUy(1, i).Text)

                m_lblChxCrestFacUy(1, i).Visible = True
                m_txtbcChxCrestFacUy(1, i).Visible = True
                m_lblChxCrestFacUnitUy(1, i).Visible = True
            Else
                m_lblChxCrestFacUy(1, i).Visible = False
                m_txtbcChxCrestFacUy(1, i).Visible = False
                m_lblChxCrestFacUnitUy(1, i).Visible = False
            End If

            ' Load info from APIInterface and present to the user
            m_cntIPAddressU(i).IPAddress = m_APIInterface.CommParameter("IPAddress", i)


            ' IP Address
            If m_APIInterface.HardwareManager.IsConnected() Then
                ' While hardware is connected, each unit's IP box and IP button are disabled.
                ' cmbPCIP stays enabled in both branches.
                m_btnIPConfigU(i).Enabled = False
                m_cntIPAddressU(i).Enabled = False
                ' A connected system can not change its IP address any more
                cmbPCIP.Enabled = True
            Else
                m_btnIPConfigU(i).Enabled = True
                m_cntIPAddressU(i).Enabled = True
                cmbPCIP.Enabled = True
            End If
        Next

        ' After the loop leaves the last tab selected, the view returns to the tab of the unit
        ' currently in use.
        tabcUnits.SelectedIndex = m_APIInterface.UnitNum
        ' Focus goes to Cancel, so pressing Enter does not apply any changes.
        cmdCancel.Select()
    End Sub
#End Region

#Region "Number of units"
    Private Sub cmbNumOfUnits_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbNumOfUnits.ParamListRequested
        e.List = APIList.NumOfUnitsList
    End Sub

    Private Sub cmbNumOfUnits_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbNumOfUnits.ParamValueRequested
        ' The combo shows a one-based count, rebuilt from the zero-based field.
        e.Value = (m_iNumOfUnits + 1).ToString
    End Sub

    ''' <summary>
    ''' Tabs beyond the chosen count are disabled with their cover labels in front. If the open tab
    ''' lies beyond the new count, it jumps to the first tab. For example, with tab index 2 (unit 3)
    ''' open and "2" chosen, 3 &gt; 2 selects tab 0.
    ''' </summary>
    Private Sub cmbNumOfUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNumOfUnits.SelectedIndexChanged
        Dim sSelectedNumOfUnits As String
        Dim myresult As DialogResult

        sSelectedNumOfUnits = cmbNumOfUnits.Text
        Select Case sSelectedNumOfUnits
            Case "1"
                If tabcUnits.SelectedIndex + 1 > CInt(cmbNumOfUnits.Text) Then
                    tabcUnits.SelectedIndex = 0
                End If
                TabU2.Enabled = False
                lblDisableUnit2.BringToFront()
                TabU3.Enabled = False
                lblDisableUnit3.BringToFront()
                TabU4.Enabled = False
                lblDisableUnit4.BringToFront()
                grpSyncMode.Enabled = False

            Case "2"
                If tabcUnits.SelectedIndex + 1 > CInt(cmbNumOfUnits.Text) Then
                    tabcUnits.SelectedIndex = 0
                End If
                TabU2.Enabled = True
                lblDisableUnit2.SendToBack()
                TabU3.Enabled = False
                lblDisableUnit3.BringToFront()
                TabU4.Enabled = False
                lblDisableUnit4.BringToFront()
                grpSyncMode.Enabled = True
            Case "3"
                If tabcUnits.SelectedIndex + 1 > CInt(cmbNumOfUnits.Text) Then
                    tabcUnits.SelectedIndex = 0
                End If
                TabU2.Enabled = True
                lblDisableUnit2.SendToBack()
                TabU3.Enabled = True
                lblDisableUnit3.SendToBack()
                TabU4.Enabled = False
                lblDisableUnit4.BringToFront()
                grpSyncMode.Enabled = True
            ' With four units every tab is valid, so the open tab is left unchanged.
            Case "4"
                TabU2.Enabled = True
                lblDisableUnit2.SendToBack()
                TabU3.Enabled = True
                lblDisableUnit3.SendToBack()
                TabU4.Enabled = True
                lblDisableUnit4.SendToBack()
                grpSyncMode.Enabled = True
        End Select

        ' For more than one unit, any frequency mode other than the first entry triggers a prompt.
        ' Yes switches to the first entry. No resets the unit count to the first list entry, which
        ' raises this handler again with that value.
        If Not cmbNumOfUnits.Text = "1" AndAlso cmbFreqMode.Items.Count > 0 Then
            If Not cmbFreqMode.SelectedIndex = 0 Then
                myresult = MessageBox.Show("Upper band is not supported for Multi-Unit setup." + vbNewLine + "Do you want to continue by switching to lower band?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If myresult = DialogResult.Yes Then
                    cmbFreqMode.SelectedIndex = 0
                Else
                    cmbNumOfUnits.SelectedIndex = 0
                End If
            End If
        End If

        ' The tab labels are adjusted after the enabled states change.
        adjustTabLable()
    End Sub


#End Region

#Region "Sync Mode"
    Private Sub cmbSyncMode_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbSyncMode.ParamListRequested
        e.List = APIList.SyncModeList
    End Sub

    Private Sub cmbSyncMode_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbSyncMode.ParamValueRequested
        ' A suite reported as in sync maps to the first list entry, shown as phase coherent in
        ' cmbSyncMode_SelectedIndexChanged, and anything else maps to the second entry.
        If m_APIInterface.SuiteParamete("SuiteIsInSync") = "True" Then
            e.Value = CStr(APIList.SyncModeList.GetValue(0))
        Else
            e.Value = CStr(APIList.SyncModeList.GetValue(1))
        End If
    End Sub

    Private Sub cmbSyncMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSyncMode.SelectedIndexChanged
        ' Phase coherent forces play/pause/stop to act on all units and locks that choice. Async
        ' restores the remembered choice, forces unit-based correlation and disables the
        ' correlation group.
        Select Case cmbSyncMode.SelectedIndex
            Case 0 'Phase Coherent
                pnlPPS.Enabled = False
                rbtnPPSAll.Checked = True
                grpCorrCoef.Enabled = True
            Case 1 'Async
                pnlPPS.Enabled = True
                rbtnPPSAll.Checked = PlayPauseStopAll
                rbtnPPSOne.Checked = Not rbtnPPSAll.Checked
                rbtnCorrCoefSysBase.Checked = False
                rbtnCorrCoefUnitBase.Checked = True
                grpCorrCoef.Enabled = False
            Case Else
                MessageBox.Show("You are in unknown state")
        End Select
    End Sub
#End Region

#Region "Chan Config"
    Private Sub cmbChanConfig_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbChanConfigU1.ParamListRequested, _
                                                                                                                                               cmbChanConfigU2.ParamListRequested, _
                                                                                                                                               cmbChanConfigU3.ParamListRequested, _
                                                                                                                                               cmbChanConfigU4.ParamListRequested
        ' All four unit combos share one channel-config list.
        e.List = APIList.ChanConfigList
    End Sub

    Private Sub cmbChanConfig_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbChanConfigU1.ParamValueRequested, _
                                                                                                                                               cmbChanConfigU2.ParamValueRequested, _
                                                                                                                                               cmbChanConfigU3.ParamValueRequested, _
                                                                                                                                               cmbChanConfigU4.ParamValueRequested
        ' The sender's control name selects the unit index 0 to 3. A name matching none of them
        ' leaves e.Value unset.
        Select Case CType(sender, System.Windows.Forms.ComboBox).Name
            Case cmbChanConfigU1.Name
                e.Value = m_APIInterface.Parameter(e.ParmID, 0)
            Case cmbChanConfigU2.Name
                e.Value = m_APIInterface.Parameter(e.ParmID, 1)
            Case cmbChanConfigU3.Name
                e.Value = m_APIInterface.Parameter(e.ParmID, 2)
            Case cmbChanConfigU4.Name
                e.Value = m_APIInterface.Parameter(e.ParmID, 3)
        End Select
    End Sub
#End Region

#Region "Freq Mode"
    Private Sub cmbFreqMode_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbFreqMode.ParamListRequested
        e.List = APIList.RFFreqModeList
    End Sub

    Private Sub cmbFreqMode_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbFreqMode.ParamValueRequested
        ' The list is ordered lower, middle, upper, so "Upper Band" maps to index 2 and "Middle
        ' Band" to index 1. An unrecognized stored value only shows a message and leaves e.Value
        ' unset.
        Select Case m_APIInterface.Parameter(e.ParmID, -1)
            Case "Lower Band"
                e.Value = APIList.RFFreqModeList()(0)
            Case "Upper Band"
                e.Value = APIList.RFFreqModeList()(2)
            Case "Middle Band"
                e.Value = APIList.RFFreqModeList()(1)
            Case Else
                MessageBox.Show(m_APIInterface.Parameter(e.ParmID, -1) + "does no exist in  cmbFreqMode_ParamValueRequested of system config")
        End Select
    End Sub
#End Region

#Region "Buttons"
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult before closing tells the caller the dialog was cancelled.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
#End Region

    Private Sub cmbChanConfig_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChanConfigU1.SelectedIndexChanged, _
                                                                                                               cmbChanConfigU2.SelectedIndexChanged, _
                                                                                                               cmbChanConfigU3.SelectedIndexChanged, _
                                                                                                               cmbChanConfigU4.SelectedIndexChanged
        ' The label is updated for the selected tab rather than for the sender, which is why the
        ' Load loop selects each unit's tab before refreshing its combo.
        updateNumChannelsLabel(tabcUnits.SelectedIndex)
    End Sub
End Class
