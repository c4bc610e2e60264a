' Applies the system configuration dialog to the instrument API when OK is pressed, and lays out
' the per-unit crest factor controls and the labels that cover unit tabs. The OK handler first
' compares each dialog control with the current API and suite parameters to build change flags.
' Along the way it asks for confirmation, disconnects the hardware where a unit-count or
' synchronization change needs it, and returns early on any refusal or validation failure. It then
' writes changes in a fixed order: unit count, frequency mode with test-assistant resets, channel
' configuration, carrier frequencies, crest factors, IP addresses, then suite correlation and
' play/pause/stop grouping. The per-unit control arrays are shared by the handler and the layout
' helpers, and updateNumChannelsLabel calls setTxtbChxCrestFacUy when a unit becomes dual channel.
Option Strict On
Option Explicit On

Imports SR5500.clsHardwareManager
Imports SR5500CustomControlLib

Partial Public Class frmSystemConfig
    Inherits System.Windows.Forms.Form

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Every Exit Sub below still passes through Finally, so the progress bar is finished and
        ' the OK button is re-enabled on each early return as well as on success or error.
        Try
            cmdOK.Enabled = False
            Dim blnNumberOfUnitsChanged As Boolean, bSynchModeChanged As Boolean
            ' One flag per unit, sized from the channel configuration combo array, so per-unit
            ' flags can be indexed by unit number later.
            Dim i As Integer, blnChannelConfigChanged As Boolean, arblnChanConfigChanged(m_cmbChanConfigU.Length - 1) As Boolean
            Dim blnSyncModeNewMode As Boolean

            Dim blnCorrCoefTypeChanged As Boolean
            Dim blnInSysCorrMode As Boolean, blnInSysCorrModeChanged As Boolean

            Dim iNumOfUnits As Integer

            ' The combo holds a one-based unit count such as "3".
            iNumOfUnits = CInt(cmbNumOfUnits.Text)

            Dim bFreqModeChanged As Boolean

            ' m_iNumOfUnits holds the count minus one. For example, a stored 1 means two units, so
            ' choosing "2" in the combo counts as no change.
            If m_iNumOfUnits + 1 = iNumOfUnits Then
                'If there is no change in the number of units, don't do anything 
                blnNumberOfUnitsChanged = False
            Else
                'Reset the Simulator instrument if this screen was reached from
                '"Connect to instruments" button on main form and was not connected
                If m_APIInterface.HardwareManager.IsConnected Then
                    Dim dlgAns As DialogResult
                    ' Changing the unit count while connected is allowed only after a disconnect,
                    ' which the user must accept.
                    dlgAns = MessageBox.Show("In order to change the number of SR5500 units you have to disconnect" + vbCrLf + _
                        "All SR5500 units will be disconnected.  Do you want to continue?", "Warning", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                    If dlgAns = Windows.Forms.DialogResult.Yes Then
                        m_APIInterface.HardwareManager.Disconnect()
                        ' Re-enables the unit containers once the hardware is disconnected, so
                        ' every unit's settings can be edited again.
                        Me.cntIPU1.Enabled = True
                        Me.cntIPU2.Enabled = True
                        Me.cntIPU3.Enabled = True
                        Me.cntIPU4.Enabled = True
                        blnNumberOfUnitsChanged = True
                    Else
                        'Stay in this setup scrren
                        blnNumberOfUnitsChanged = False
                        Exit Sub
                    End If
                Else
                    blnNumberOfUnitsChanged = True
                End If
            End If

            ' Index 0 means synchronized and index 1 means unsynchronized. Any other index shows a
            ' message and leaves the new mode False, and the handler carries on.
            Select Case cmbSyncMode.SelectedIndex
                Case 0
                    blnSyncModeNewMode = True
                Case 1
                    blnSyncModeNewMode = False
                Case Else
                    MessageBox.Show("You are in unknown state")
            End Select

            ' The suite stores the sync state as text, so it is compared with Boolean.ToString,
            ' which gives "True" or "False".
            If m_APIInterface.SuiteParamete("SuiteIsInSync") <> blnSyncModeNewMode.ToString Then
                If m_APIInterface.HardwareManager.IsConnected Then
                    Dim dlgAns As DialogResult
                    dlgAns = MessageBox.Show("In order to change the synchronization mode of the SR5500 units you have to disconnect" + vbCrLf + _
                        "All SR5500 units will be disconnected.  Do you want to continue?", "Warning", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                    If dlgAns = Windows.Forms.DialogResult.Yes Then
                        ' A sync-mode change while connected also needs a disconnect. Declining
                        ' returns without writing any setting.
                        m_APIInterface.HardwareManager.Disconnect()
                        bSynchModeChanged = True
                    Else
                        'Stay in this setup scrren
                        blnNumberOfUnitsChanged = False
                        Exit Sub
                    End If
                Else
                    bSynchModeChanged = True
                End If
            Else
                bSynchModeChanged = False
            End If

            ' Warns only when switching into unsynchronized mode with two or more units. Cancel
            ' leaves the handler before any parameter is written.
            If bSynchModeChanged AndAlso Not blnSyncModeNewMode AndAlso iNumOfUnits > 1 Then
                If MessageBox.Show("In unsynchronized mode, correlation coefficient across SR5500 units will be invalid." + vbCrLf + _
                    " All SR5500 units will be 100% uncorrelated", "Correlation Coefficient Across Units", _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            'Figure out if PPSAll has changed
            Dim bPPSGroupAllHasChanged As Boolean
            ' Compares the radio button with the current PlayPauseStopAll setting. The flag is
            ' used only on the unsynchronized path further down.
            If rbtnPPSAll.Checked = PlayPauseStopAll Then
                bPPSGroupAllHasChanged = False
            Else
                bPPSGroupAllHasChanged = True
            End If

            ' The current suite is treated as being in system-based correlation when its
            ' correlation type string equals the BaseBand type string.
            If m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.BaseBand) Then
                blnInSysCorrMode = True
            Else
                blnInSysCorrMode = False
            End If

            If rbtnCorrCoefSysBase.Checked = blnInSysCorrMode Then
                blnInSysCorrModeChanged = False
            Else
                blnInSysCorrModeChanged = True
            End If

            'Figure out if the SR5500 was changed to in-system correlation mode and the type of inSystem Coef. Mode
            If cmbcSysCorrMode.Text = m_APIInterface.SuiteParamete("SuiteCorrMode") Then
                blnCorrCoefTypeChanged = False
            Else
                blnCorrCoefTypeChanged = True
            End If

            '*************************************************
            'Test if two units have the same IP Address
            '*************************************************
            If iNumOfUnits > 1 Then
                ' With three or more units every pair is checked once. For three units the pairs
                ' are (1,2), (1,3) and (2,3), and the first match stops the OK.
                If iNumOfUnits > 2 Then
                    For x As Integer = 0 To iNumOfUnits - 2
                        For y As Integer = x + 1 To iNumOfUnits - 1
                            If m_cntIPAddressU(x).IPAddress = m_cntIPAddressU(y).IPAddress Then
                                MessageBox.Show("Unit " + (x + 1).ToString() + " and Unit " + (y + 1).ToString() + " have the same IP address." + vbCrLf + _
                                        "Please select a different IP address for one of these units.", "IP Address Conflict", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        Next
                    Next
                Else
                    ' With exactly two units only the single pair needs comparing.
                    If m_cntIPAddressU(0).IPAddress = m_cntIPAddressU(1).IPAddress Then
                        MessageBox.Show("Unit 1 and Unit 2 have the same IP address." + vbCrLf + "Please select a different IP address for one of these units.", "IP Address Conflict", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Exit Sub

                    End If
                End If
            End If

            bFreqModeChanged = False

            For x As Integer = 0 To iNumOfUnits - 1
                ' The combo text is cut at the first "(" and trailing spaces are trimmed, so a
                ' label such as "Mode (range)" is compared as "Mode". One differing unit is enough
                ' to mark a change.
                If m_APIInterface.Parameter("FaderRFFreqMode", x) <> cmbFreqMode.Text.Split("("c)(0).TrimEnd Then
                    bFreqModeChanged = True
                    Exit For
                End If
            Next x

            If Not bFreqModeChanged Then
                ' Even when every unit already matches, the mode still counts as changed if the
                ' combo text no longer contains the mode the dialog opened with.
                If cmbFreqMode.Text.IndexOf(m_sInitialFreqMode) = -1 Then
                    bFreqModeChanged = True
                Else
                    bFreqModeChanged = False
                End If
            End If


            blnChannelConfigChanged = False
            ' Records which units changed channel configuration. The overall flag ends True as
            ' soon as any one unit differs from its initial value.
            For i = 0 To iNumOfUnits - 1
                If m_cmbChanConfigU(i).Text = m_sInitialChanConfig(i) Then
                    arblnChanConfigChanged(i) = False
                    If Not blnChannelConfigChanged Then
                        blnChannelConfigChanged = False
                    End If
                Else
                    arblnChanConfigChanged(i) = True
                    If Not blnChannelConfigChanged Then
                        blnChannelConfigChanged = True
                    End If
                End If
            Next

            '**************************************************************
            ' New code added for checking single channel mode and 
            ' cross device cal.
            '**************************************************************
            Dim blnChannelConfigSingle As Boolean
            blnChannelConfigSingle = False

            ' System-based correlation across several units needs a uniform choice: either every
            ' unit is single channel or none is.
            If rbtnCorrCoefSysBase.Checked Then
                'User has selected the correlation vs system base option
                For i = 0 To iNumOfUnits - 1
                    'check if the channel config of all units is single or dual channel
                    If m_cmbChanConfigU(i).Text = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
                        'use the flag to store prev state
                        blnChannelConfigSingle = True
                    End If
                Next

                ' For example, unit 1 set to single and unit 2 set to dual makes the second loop
                ' stop at unit 2 with the warning.
                If blnChannelConfigSingle And iNumOfUnits > 1 Then
                    For i = 0 To iNumOfUnits - 1
                        'check for same channel config set for all units
                        If m_cmbChanConfigU(i).Text <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
                            MessageBox.Show("In order to  have the ""System Based Correlation Coefficient"", all the Units should be in single channel mode or none should be in single channel mode." + vbCrLf + "Please select the appropriate correlation coefficient type.", "Warning", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                            rbtnCorrCoefSysBase.Focus()
                            Exit Sub
                        End If
                    Next
                End If
            End If
            '****************************************************************
            ' End of code added for cross calibation and single channel mode 
            '****************************************************************

            If blnChannelConfigChanged Then
                Dim dlgAns As DialogResult
                ' Units whose configuration changed are reset to defaults, so the user must
                ' confirm. Cancel returns before anything is written.
                dlgAns = MessageBox.Show("The Channel Configuration was changed.  The instrument(s) which their channel configuration have changed,  " + _
                    "will now be set to their default values.  Do you want to continue?", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If dlgAns = Windows.Forms.DialogResult.OK Then
                    blnChannelConfigChanged = True
                Else
                    blnChannelConfigChanged = False
                    Exit Sub
                End If
            End If

            ' Only these four changes run long hardware updates. For them the progress bar is
            ' started, its thread gets up to one second to come up, and the form is locked and
            ' disabled until the end of the handler.
            If blnNumberOfUnitsChanged Or blnChannelConfigChanged Or bFreqModeChanged Or bSynchModeChanged Then
                startProgressBar()
                m_ProgressBarThread.Join(1000)

                UILock = True

                Enabled = False
            End If

            'Update the NumberOfUnits
            If blnNumberOfUnitsChanged Then
                NumberOfUnits = iNumOfUnits
            End If

            ' The chosen sync mode is stored on every OK, whether or not it changed.
            SyncAfterConnection = blnSyncModeNewMode


            If bFreqModeChanged Then

                ' Progress 6 marks the start of the frequency mode update.
                setProgressbarParam(6, "Setting the Frequency")
                ' The suite-level stop and UI update runs only when none of the four channel
                ' configuration combos changed. It compares all four combos whatever the number of
                ' active units.
                If cmbChanConfigU1.Text = m_sInitialChanConfig(0) And cmbChanConfigU2.Text = m_sInitialChanConfig(1) And cmbChanConfigU3.Text = m_sInitialChanConfig(2) And cmbChanConfigU4.Text = m_sInitialChanConfig(3) Then
                    m_APIInterface.HardwareManager.StopPDPAndUpdateUI_Suite()
                End If


                For CurrentUnit As Integer = 0 To iNumOfUnits - 1
                    ' Writes the new mode only where it differs, then reads it back below to see
                    ' what the unit actually accepted.
                    If m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit) <> cmbFreqMode.Text.Split("("c)(0).TrimEnd Then
                        m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit) = cmbFreqMode.Text.Split("("c)(0).TrimEnd
                    End If

                    ' The test assistant is reset to the band that matches the mode read back:
                    ' lower band for LOSR2700Direct, upper band for IFSRIFMode and mid band for
                    ' IFSRRFMode. Other modes leave it untouched.
                    If m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit) = APIConv.RFFreqModeToString(Miroria.WirelessChEmulator.RFFrequencyModeType.LOSR2700Direct) Then
                        TestAssistant(CurrentUnit).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, False)
                    ElseIf m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit) = APIConv.RFFreqModeToString(Miroria.WirelessChEmulator.RFFrequencyModeType.IFSRIFMode) Then
                        TestAssistant(CurrentUnit).ResetParameters(clsTestAsstBase.RFFreqBand.UpperBand, False)
                    ElseIf m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit) = APIConv.RFFreqModeToString(Miroria.WirelessChEmulator.RFFrequencyModeType.IFSRRFMode) Then
                        TestAssistant(CurrentUnit).ResetParameters(clsTestAsstBase.RFFreqBand.MidBand, False)
                    End If

                    ' If the read-back still differs, the unit refused the mode. With several
                    ' units, every unit is given that unit's current mode and a lower-band reset,
                    ' and the loop ends. A single unit is left as it is.
                    If m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit) <> cmbFreqMode.Text.Split("("c)(0).TrimEnd Then
                        If iNumOfUnits > 1 Then
                            Utilities.MiroriaErrorMessage(100, "Since unit " + (CurrentUnit + 1).ToString + " can not switch to " + cmbFreqMode.Text + ", all units will switch back to Lower Band (400MHz-2700MHz).", True, "", "")
                            For x As Integer = 0 To iNumOfUnits - 1
                                m_APIInterface.Parameter("FaderRFFreqMode", x) = m_APIInterface.Parameter("FaderRFFreqMode", CurrentUnit)
                                TestAssistant(x).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, False)
                            Next
                            Exit For
                        End If
                    End If

                Next
            End If

            'In Setup of channel configuration
            If blnChannelConfigChanged Then

                ' Progress 12 marks the channel configuration step.
                setProgressbarParam(12, "setup the channel configuration")
                For CurrentUnit As Integer = 0 To iNumOfUnits - 1
                    If arblnChanConfigChanged(CurrentUnit) Then

                        ' Only units flagged earlier get the new channel configuration written.
                        m_APIInterface.Parameter("FaderChanConfig", CurrentUnit) = m_cmbChanConfigU(CurrentUnit).Text
                    End If
                    ' Sets the same value on each pass. For example, with 4 units it is 6 +
                    ' CInt(84 / 4) = 27.
                    setProgressbarParam(6 + CInt(84 / iNumOfUnits), "setup the channel configuration")

                Next
            End If

            Dim unitSelected As Integer = MainMod.APIInterface.UnitNum

            ' After a configuration or frequency mode change, carrier frequencies are copied from
            ' each affected unit's test assistant back into the API.
            If blnChannelConfigChanged Or bFreqModeChanged Then
                'What is the meaning  of the code below?
                setProgressbarParam(90, "Load the information from test assistant")
                Dim newFreq As Double
                For CurrentIndex As Integer = 0 To iNumOfUnits - 1

                    If arblnChanConfigChanged(CurrentIndex) Or bFreqModeChanged Then
                        'do not change the order.  Make the update at ch1 first
                        'since the ch1 has more effect (hidden paramete).
                        newFreq = TestAssistant(CurrentIndex).CarrierFreq(0)
                        m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, CurrentIndex) = newFreq.ToString
                        ' Channel 1 is written only when the unit's configuration text is not
                        ' "Single", because single-channel units have no second channel.
                        If MainMod.APIInterface.Parameter("FaderChanConfig", CurrentIndex) <> "Single" Then
                            newFreq = TestAssistant(CurrentIndex).CarrierFreq(1)
                            m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, CurrentIndex) = newFreq.ToString
                        End If
                    End If
                Next
            End If


            ' This bit of code for assign the single channel freq right after the selection 
            ' is made for the diversity modes.
            For CurrentUnit As Integer = 0 To iNumOfUnits - 1
                ' For Rx or Tx diversity, channel 2 must follow channel 1. The API carrier
                ' frequency, the test assistant's frequency, its default indexed value and its
                ' channel number are all copied from channel index 0 to index 1.
                If m_APIInterface.Parameter("FaderChanConfig", CurrentUnit) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Or m_APIInterface.Parameter("FaderChanConfig", CurrentUnit) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                    'do not change the order.  Make the update at ch1 first
                    'since the ch1 has more effect (hidden paramete).
                    m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, CurrentUnit) = m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, CurrentUnit)
                    TestAssistant(CurrentUnit).CarrierFreq(1) = TestAssistant(CurrentUnit).CarrierFreq(0)
                    TestAssistant(CurrentUnit)(1) = TestAssistant(CurrentUnit)(0)
                    TestAssistant(CurrentUnit).ChanNumber(1) = TestAssistant(CurrentUnit).ChanNumber(0)
                    ' Refreshes the main form's channel-2 carrier frame once for each diversity
                    ' unit.
                    MainForm.refreshCh2CarrierFrame()
                End If
            Next CurrentUnit

            setProgressbarParam(90, "Checking the channel frequency according to the channel configuration")
            'Checking the channel frequency according to the channel configuration
            For CurrentIndex As Integer = 0 To iNumOfUnits - 1
                ' The channel 1 crest factor is synchronized for every unit, but only when the
                ' text box differs from the API.
                If m_APIInterface.ChannelParameter("ChanCrestFactor", 0, CurrentIndex) <> m_txtbcChxCrestFacUy(0, CurrentIndex).Text Then

                    m_APIInterface.ChannelParameter("ChanCrestFactor", 0, CurrentIndex) = CStr(m_txtbcChxCrestFacUy(0, CurrentIndex).Text)
                End If
                ' The channel 2 crest factor applies only to dual-channel units. It is also cached
                ' in memoCh2CrestFactor, which setTxtbChxCrestFacUy reads to fill the channel 2
                ' box.
                If m_APIInterface.Parameter("FaderChanConfig", CurrentIndex) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
                    If m_APIInterface.ChannelParameter("ChanCrestFactor", 1, CurrentIndex) <> m_txtbcChxCrestFacUy(1, CurrentIndex).Text Then

                        m_APIInterface.ChannelParameter("ChanCrestFactor", 1, CurrentIndex) = CStr(m_txtbcChxCrestFacUy(1, CurrentIndex).Text)

                        MainMod.memoCh2CrestFactor(CurrentIndex) = CDbl(m_txtbcChxCrestFacUy(1, CurrentIndex).Text)
                    End If
                End If

            Next

            For i = 0 To iNumOfUnits - 1
                ' Writes each unit's IP address only when it differs from the stored communication
                ' parameter.
                If m_APIInterface.CommParameter("IPAddress", i) <> m_cntIPAddressU(i).IPAddress Then
                    m_APIInterface.CommParameter("IPAddress", i) = m_cntIPAddressU(i).IPAddress
                End If
            Next


            'In Sync Mode
            If blnSyncModeNewMode AndAlso iNumOfUnits > 1 Then
                ' In synchronized mode with several units, play/pause/stop always applies to all
                ' units, whatever the radio button says.
                PlayPauseStopAll = True

                'Figure out if the SR5500 was changed to in-system correlation mode
                'and if the type of inSystem Coef. Mode was changed
                If m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.BaseBand) Then
                    blnInSysCorrMode = True
                Else
                    blnInSysCorrMode = False
                End If

                If rbtnCorrCoefSysBase.Checked = blnInSysCorrMode Then
                    blnInSysCorrModeChanged = False
                Else
                    blnInSysCorrModeChanged = True
                End If

                ' A change of correlation type writes the type, plus the mode when system-based
                ' correlation is chosen. A change of mode alone writes only the mode, and only
                ' when system-based correlation is selected.
                If blnInSysCorrModeChanged Then
                    ' cross correlation type was changed on the system config scrren
                    If rbtnCorrCoefSysBase.Checked Then
                        'Update the new mode and new type
                        m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.BaseBand)
                        m_APIInterface.SuiteParamete("SuiteCorrMode") = cmbcSysCorrMode.Text
                    Else
                        m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.OTAPfo)
                    End If
                ElseIf blnCorrCoefTypeChanged Then
                    If rbtnCorrCoefSysBase.Checked Then
                        'Make sure that the type was changed on the system config scrren
                        m_APIInterface.SuiteParamete("SuiteCorrMode") = cmbcSysCorrMode.Text
                    End If
                End If
            Else


                ' On the unsynchronized or single-unit path, grouping follows the radio button,
                ' and the correlation type is always forced to OTAPfo.
                If bPPSGroupAllHasChanged Then
                    PlayPauseStopAll = rbtnPPSAll.Checked
                End If

                m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.OTAPfo)
            End If

            ' An empty PC IP selection leaves the stored address of this machine unchanged.
            If Not cmbPCIP.Text = "" Then
                IPOfThisMachine = cmbPCIP.Text
            End If

            ' The main form rebuilds its unit buttons from the new count, passed as text.
            MainForm.updateUnitsButtons(CStr(iNumOfUnits))

            ' If the selected unit index is past the new last index, the main form switches to the
            ' first unit. For example, with unit index 3 selected and two units now, 1 < 3 is
            ' true.
            If iNumOfUnits - 1 < m_APIInterface.UnitNum Then MainForm.UnitSelectedChanged_FromOutside(0)

            UILock = False


            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.OK

            MainForm.Activate()


        Catch ex As Exception
            ' Any exception from the API or the controls is reported with its full text, and the
            ' dialog stays open.
            Utilities.MiroriaErrorMessage(100, "Error in channel Config", True, ex.ToString, "")
        Finally
            finishProgressBar()
            cmdOK.Enabled = True
        End Try

    End Sub


    ''' <summary>
    ''' Adapts one unit's controls to its channel configuration text. Single channel shows 24 paths,
    ''' and dual and both diversity modes show 12. The channel 2 crest factor label, text box and
    ''' unit label are visible only for dual channel. Unknown text shows "???" and changes no
    ''' layout.
    ''' </summary>
    Private Sub updateNumChannelsLabel(ByVal iUnitNum As Integer)
        'To update the Num of Paths and change text in Crest Factor Y frame
        'according to channel configuration of unit

        Select Case m_cmbChanConfigU(iUnitNum).Text

            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                m_lblNumPathsU(iUnitNum).Text = "24"
                m_txtbcChxCrestFacUy(0, iUnitNum).Left = 88
                m_lblChxCrestFacUy(1, iUnitNum).Visible = False
                m_txtbcChxCrestFacUy(1, iUnitNum).Visible = False
                m_lblChxCrestFacUnitUy(1, iUnitNum).Visible = False
                m_lblChxCrestFacUy(0, iUnitNum).Text = "Channel 1:"

            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ' Dual channel first fills and configures the channel 2 crest factor box before
                ' making it visible.
                setTxtbChxCrestFacUy(1, iUnitNum)
                m_lblNumPathsU(iUnitNum).Text = "12"
                m_txtbcChxCrestFacUy(0, iUnitNum).Left = 88
                m_lblChxCrestFacUy(1, iUnitNum).Visible = True
                m_txtbcChxCrestFacUy(1, iUnitNum).Visible = True
                m_lblChxCrestFacUnitUy(1, iUnitNum).Visible = True
                m_lblChxCrestFacUy(0, iUnitNum).Text = "Channel 1:"

            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                m_lblNumPathsU(iUnitNum).Text = "12"
                m_txtbcChxCrestFacUy(0, iUnitNum).Left = 88
                m_lblChxCrestFacUy(1, iUnitNum).Visible = False
                m_txtbcChxCrestFacUy(1, iUnitNum).Visible = False
                m_lblChxCrestFacUnitUy(1, iUnitNum).Visible = False
                m_lblChxCrestFacUy(0, iUnitNum).Text = "Channel 1:"

            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                m_lblNumPathsU(iUnitNum).Text = "12"
                ' Tx diversity uses one crest factor for both channels. The text box is placed
                ' just right of its label, whose text is longer than "Channel 1:".
                m_txtbcChxCrestFacUy(0, iUnitNum).Left = m_lblChxCrestFacUy(0, iUnitNum).Left + _
                                                         m_lblChxCrestFacUy(0, iUnitNum).Width
                m_lblChxCrestFacUy(1, iUnitNum).Visible = False
                m_txtbcChxCrestFacUy(1, iUnitNum).Visible = False
                m_lblChxCrestFacUnitUy(1, iUnitNum).Visible = False
                m_lblChxCrestFacUy(0, iUnitNum).Text = "Channel 1 and 2:"

            Case Else
                m_lblNumPathsU(iUnitNum).Text = "???"

        End Select

        ' In every case the unit label is moved to sit directly after the channel 1 text box,
        ' whatever position that box was given.
        m_lblChxCrestFacUnitUy(0, iUnitNum).Left = m_txtbcChxCrestFacUy(0, iUnitNum).Left + _
                                                   m_txtbcChxCrestFacUy(0, iUnitNum).Width


    End Sub

    ''' <summary>
    ''' Configures a unit's crest factor text box for channel 0 or 1. It sets the parameter ID and
    ''' display name, turns off external validation, fills the text with a floor of 15.0, and sets
    ''' the bounds. The minimum is fixed at 15, and the maximum is always taken from the channel 0
    ''' parameter range.
    ''' </summary>
    Private Sub setTxtbChxCrestFacUy(ByRef iChannel As Integer, ByRef iUnitNum As Integer)
        'update the Crest Factor 
        Dim dblMin() As Double
        Dim dblMax() As Double

        If iChannel = 0 Then
            With m_txtbcChxCrestFacUy(0, iUnitNum)
                .ParmID = "ChanCrestFactor"
                .ParmName = "Channel 1 Crest Factor"
                .ValidateExternal = False
                ' Channel 1 takes its value from the API, and any value below 15 is shown as
                ' "15.0" instead.
                If CInt(m_APIInterface.ChannelParameter("ChanCrestFactor", 0, iUnitNum)) < 15 Then
                    m_txtbcChxCrestFacUy(0, iUnitNum).Text = "15.0"
                Else
                    m_txtbcChxCrestFacUy(0, iUnitNum).Text = _
                        m_APIInterface.ChannelParameter("ChanCrestFactor", 0, iUnitNum)
                End If

                m_APIInterface.GetChannelParameterRanges("ChanCrestFactor", 0, dblMin, dblMax, -1)
                .MinVals = New Double() {CDbl(15)}
                .MaxVals = dblMax

            End With
        ElseIf iChannel = 1 Then
            With m_txtbcChxCrestFacUy(1, iUnitNum)
                .ParmID = "ChanCrestFactor"
                .ParmName = "Channel 2 Crest Factor"
                .ValidateExternal = False

                ' Channel 2 uses the cached memoCh2CrestFactor value instead of the API, formatted
                ' with one decimal. For example, 20 is shown as "20.0".
                If memoCh2CrestFactor(iUnitNum) < 15 Then
                    m_txtbcChxCrestFacUy(1, iUnitNum).Text = "15.0"
                Else
                    m_txtbcChxCrestFacUy(1, iUnitNum).Text = CStr(Format(memoCh2CrestFactor(iUnitNum), "0.0"))
                End If
                m_APIInterface.GetChannelParameterRanges("ChanCrestFactor", 0, dblMin, dblMax, -1)
                .MinVals = New Double() {CDbl(15)}
                .MaxVals = dblMax

            End With
        Else
            ' Any channel other than 0 or 1 only shows a message.
            MessageBox.Show("This channel number does not exist, 'setTxtbChXCrestFac'")
        End If


    End Sub

    ''' <summary>
    ''' Sizes three labels to the tab item size and places each over one unit tab (units 2, 3 and
    ''' 4), so those tabs can be covered when the units are not in use.
    ''' </summary>
    Private Sub ResizeFakeTabLable()

        'Addepted from resizTabLable in class DisplayGrid

        Dim iTabWith As Integer
        Dim iTabHeight As Integer

        iTabWith = tabcUnits.ItemSize.Width
        iTabHeight = tabcUnits.ItemSize.Height
        lblDisableUnit2.Width = iTabWith
        lblDisableUnit3.Width = iTabWith
        lblDisableUnit4.Width = iTabWith
        lblDisableUnit2.Height = iTabHeight
        lblDisableUnit3.Height = iTabHeight
        lblDisableUnit4.Height = iTabHeight
        ' Each label is moved to the tab control's origin first, so the offsets that follow are
        ' relative to it. Unit k's label ends up (k-1) tab widths plus 2 pixels to the right and 2
        ' pixels down.
        lblDisableUnit2.Location = tabcUnits.Location
        lblDisableUnit2.Top = lblDisableUnit2.Top + 2
        lblDisableUnit2.Left = lblDisableUnit2.Left + iTabWith + 2
        lblDisableUnit3.Location = tabcUnits.Location
        lblDisableUnit3.Top = lblDisableUnit3.Top + 2
        ' For example, with 80-pixel tabs, the unit 3 label sits 2 × 80 + 2 = 162 pixels right of
        ' the tab control.
        lblDisableUnit3.Left = lblDisableUnit3.Left + 2 * iTabWith + 2

        lblDisableUnit4.Location = tabcUnits.Location
        lblDisableUnit4.Top = lblDisableUnit4.Top + 2
        lblDisableUnit4.Left = lblDisableUnit4.Left + 3 * iTabWith + 2

    End Sub

End Class
