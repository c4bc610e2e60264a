Option Strict Off
Option Explicit On

Imports Miroria.WirelessChEmulator.APIConv
Imports Miroria.WirelessChEmulator

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh *-- so both Ch1 and Ch2 bypass states can be handled 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub refreshDashes()
        '******************************************
        'remove invalidation when dashing is edited 
        '******************************************
        Dim WasValid As Boolean   ' shut off validate command over writes
        ' Save the current validity flag so the text and checkbox writes below do not leave
        ' APIInterface.WasValid changed; it is restored at the end of this method.
        WasValid = APIInterface.WasValid

        ' Channel parameters come back as strings, so bypass is detected by an exact match with
        ' "True"; any other text leaves the channel 1 fields and bypass button as they were.
        If APIInterface.ChannelParameter("ChanBypassed", 0) = "True" Then
            txtCh1SetInput.Text = "---"
            txtCh1SetOutput.Text = "---"
            cmdCh1Bypass.Checked = True
        End If
        ' CDbl throws if the cable loss text is not numeric. A loss of exactly zero marks the
        ' channel 1 cable loss LED invalid; a non-zero loss does not reset the LED here.
        If CDbl(APIInterface.ChannelParameter("ChanCableLoss", 0)) = 0 Then
            led5500Ch1CableLoss.LEDState = LEDControl.LEDStates.LED_INVALID
        End If
        '****************************************************************
        ' Only refresh channel 2 if in dual channel / diversity mode
        '****************************************************************
        If APIInterface.Parameter("FaderChanConfig") <> APIConv.ChanConfigToString(SR5500.clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            'SingleChannel
            'Change for 988 Dash issue
            If APIInterface.ChannelParameter("ChanBypassed", 1) = "False" Then
                ' if none of the channels were bypassed then don't need to do anything 
                ' in refresh ch2setinput since its done in refresh dash
                ' in dual channel mode
                If m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
                    ' set only ch1 dash while rtaining the ch2setinput value 
                    txtCh2SetOutput.Text = "---"
                ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.RxDiversityChannel Then
                    ' set only ch2 while retaining the ch2actoutput value 
                    txtCh2SetInput.Text = "---"
                ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.DualChannel Then
                    ' refresh channel 2 showing both set / act inputs as done in refresh dashes
                End If
            Else
                ' Channel 2 is bypassed, so both of its set fields show dashes and the bypass
                ' button is forced on, whatever the channel mode.
                txtCh2SetInput.Text = "---"
                txtCh2SetOutput.Text = "---"
                cmdCh2Bypass.Checked = True
            End If

            ' Checked only outside single channel mode, so the channel 2 LED is never touched
            ' while channel 2 is unused.
            If CDbl(APIInterface.ChannelParameter("ChanCableLoss", 1)) = 0 Then
                led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.LED_INVALID
            End If
        End If
        ' Restore the flag saved at the start, whatever the dash updates did to it.
        APIInterface.WasValid = WasValid
    End Sub
    Friend Sub refreshStatusBar()
        ''Status Bar Update

        Dim corrStatus As Boolean
        Dim unitNum As Integer = m_APIInterface.UnitNum

        ' Panel 0 shows the raw configuration string as the API reports it.
        UltraStatusBar1.Panels.Item(0).Text = "Channel Mode: " & APIInterface.Parameter("FaderChanConfig")


        ' If the RF mode matches none of the three bands, panel 1 keeps whatever text it had
        ' before.
        If APIInterface.Parameter("FaderRFFreqMode") = APIConv.RFFreqModeToString(RFFrequencyModeType.RF_Low) Then
            Me.UltraStatusBar1.Panels(1).Text = "RF Band: Lower" ' Lower RF Mode 
        ElseIf APIInterface.Parameter("FaderRFFreqMode") = APIConv.RFFreqModeToString(RFFrequencyModeType.RF_Medium) Then
            Me.UltraStatusBar1.Panels(1).Text = "RF Band: Middle" ' Middle RF Mode 
        ElseIf APIInterface.Parameter("FaderRFFreqMode") = APIConv.RFFreqModeToString(RFFrequencyModeType.RF_High) Then
            Me.UltraStatusBar1.Panels(1).Text = "RF Band: Upper" ' Upper RF Mode 
        End If


        Dim TechnologyList As ArrayList = TestAssistant(unitNum).TechnologyList
        ' The technology index is used without a -1 check, unlike the user equipment index below,
        ' so it must be a valid list position.
        Me.UltraStatusBar1.Panels(2).Text = "Technology: " & TechnologyList.Item(TestAssistant(unitNum).Technology)

        ' A UserEquip value of -1 means no unit under test is selected.
        If TestAssistant(unitNum).UserEquip <> -1 Then
            Dim UserEquipList As ArrayList = TestAssistant(unitNum).UserEquipList
            Me.UltraStatusBar1.Panels(3).Text = "Unit Under Test: " & UserEquipList.Item(TestAssistant(unitNum).UserEquip)
        Else
            Me.UltraStatusBar1.Panels(3).Text = "Unit Under Test: Unknown"
        End If

        ' Indicate if System Fading Data is in Use 
        ' 5 Item ==> I think a bug in VB2K5
        Me.UltraStatusBar1.Panels(4).Text = ""
        ' Panel 5 shows fading correlation. In single channel mode it is shown only with more than
        ' one unit in sync, because only then are correlation values known.
        If m_APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            ' channel 1 and 2 unit fading correlation value is not known at this state, so dont show it     
            ' corr vals are known only in sync mode
            If NumberOfUnits = 1 Then
                Me.UltraStatusBar1.Panels(5).Enabled = False
                Me.UltraStatusBar1.Panels(5).Visible = False
            ElseIf m_APIInterface.SuiteParamete("SuiteIsInSync") = "False" Then
                Me.UltraStatusBar1.Panels(5).Enabled = False
                Me.UltraStatusBar1.Panels(5).Visible = False
            Else
                ' multi units in sync & single channel mode , we can show either unit or system fading status
                ' typically in multi-unit mode check the suite corr type
                ' if suite corr type is uncorrelated ,check if its correlated
                ' if suite corr type is correlated means only sys corr is on 
                ' so no need to check ch1 and ch2 values 
                Me.UltraStatusBar1.Panels(5).Enabled = True
                Me.UltraStatusBar1.Panels(5).Visible = True
                ' A correlated suite status takes precedence over the suite correlation type, so
                ' the type is checked only when the status is not "True".
                If m_APIInterface.CorrParameter("SuiteCorrStatus") = "True" Then
                    UltraStatusBar1.Panels(5).Text = "System Fading: " & "Correlated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                ElseIf m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(SuiteCorrelType.Relative) Then
                    UltraStatusBar1.Panels(5).Text = "System Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Red
                ElseIf m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(SuiteCorrelType.UnitSpecific) Then
                    ' otherwise check if unit fading is correlated and dependent 
                    If m_APIInterface.CorrParameter("ChansCorrStatus", 0) = "True" Then
                        ' only if unit fading is on check for correlation factor 
                        If m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                            UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                            UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                        Else
                            UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Correlated"
                            UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                        End If
                    ElseIf m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    Else
                        ' Unit fading off with a non-zero coefficient is the only unit case shown
                        ' in red.
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Red
                    End If
                Else
                    ' Any other suite correlation type leaves panel 5 text unchanged and raises a
                    ' dialog on every status bar refresh.
                    MessageBox.Show("This is a new Corr mode for GUI")

                End If
                'EndOfCorrvaluerefresh

            End If

        ElseIf (APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)) Or _
        (APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)) Or _
        (APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)) Then
            ' In dual and both diversity modes panel 5 is always shown. Which correlation is
            ' reported depends on sync state and unit count.
            Me.UltraStatusBar1.Panels(5).Enabled = True
            Me.UltraStatusBar1.Panels(5).Visible = True
            ' Dual Channel Mode and sysfading is not in use 
            ' now check the specific fading type 
            ' in dual channel ,diversity modes sync type is not known so only unit fading values can be shown 
            ' since sys fading is not in use ,only unit fading can be checked 
            If m_APIInterface.SuiteParamete("SuiteIsInSync") = "False" Then
                ' in dual channel mode , show only unit fading 
                ' if unit fading od dep is turned on -> show Unit Fading Correlated - > Black
                If m_APIInterface.CorrParameter("ChansCorrStatus", 0) = "True" Then
                    ' Outside sync only unit fading is reported, using the same 0.00 rule as
                    ' single channel mode.
                    If m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    Else
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Correlated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    End If
                    'if unit fading ind ie prev condition is not true ,only then check if unit uncorr is on 
                ElseIf m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                    UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    'default unit cor val is 1.00 means uncorr is off
                Else
                    UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Red
                End If
            ElseIf NumberOfUnits = 1 Then
                ' if one unit is present then sys and unit are same 
                ' in sync mode but with one unit show only unit status 
                ' dual modes show unit fading
                If m_APIInterface.CorrParameter("ChansCorrStatus", 0) = "True" Then
                    ' With one unit, system and unit fading are the same, so the unit view is
                    ' shown even when in sync.
                    If m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    Else
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Correlated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    End If
                ElseIf m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                    ' in single unit unit fading is not on but unit uncorr value is 0 
                    ' show Unit Fading: Uncorrelated -> Black
                    UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                Else
                    ' others show Uncorrelated -> Red
                    UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Red
                End If
            Else
                ' if one unit is present then sys and unit are same 
                ' in sync mode but with one unit show only unit status 
                ' dual modes show unit fading                     
                ' if number of units are not 1 then do the following
                corrStatus = False
                ' Only the Relative suite type selects the system fading display. Every other type
                ' falls through to the unit fading checks.
                If m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(SuiteCorrelType.Relative) Then
                    ' if corr is set to System 
                    corrStatus = True
                Else
                    ' if corr is set to Custom
                    corrStatus = False
                End If
                If corrStatus Then
                    ' show sys fading -> System Fading: Uncorrelated -> Red
                    If m_APIInterface.CorrParameter("SuiteCorrStatus") = "True" Then
                        UltraStatusBar1.Panels(5).Text = "System Fading: " & "Correlated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    Else
                        UltraStatusBar1.Panels(5).Text = "System Fading: " & "Uncorrelated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Red
                    End If
                ElseIf m_APIInterface.CorrParameter("ChansCorrStatus", 0) = "True" Then
                    ' if corr is set to unit means show the dual chs 
                    ' if unit fading is on check for correlation factor 
                    If m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    Else
                        UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Correlated"
                        UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                    End If
                ElseIf m_APIInterface.CorrParameter("ChansCorCofVal", 0) = "0.00" Then
                    ' in single unit unit fading is not on but unit uncorr value is 0 
                    ' show Unit Fading: Uncorrelated -> Black
                    UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Black
                Else
                    ' others show Uncorrelated -> Red
                    UltraStatusBar1.Panels(5).Text = "Unit Fading: " & "Uncorrelated"
                    UltraStatusBar1.Panels(5).Appearance.ForeColor = Color.Red
                End If
            End If
        End If
        ' only two cases where awgn is not valid 1. single channel 2. tx diversity 
        If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Or _
        APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
            ' if awgn is not valid , disable the status bar of awgn
            Me.UltraStatusBar1.Panels(6).Enabled = False
            Me.UltraStatusBar1.Panels(6).Visible = False
        ElseIf APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or _
        APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
            Me.UltraStatusBar1.Panels(6).Enabled = True
            Me.UltraStatusBar1.Panels(6).Visible = True
            ' show awgn status for dual and rx modes 
            If m_APIInterface.CorrParameter("AWGNsCorrStatusInstrument", 0) = "True" Then
                If m_APIInterface.CorrParameter("AWGNsCorCofValInstrument", 0) = "0.00" Then
                    UltraStatusBar1.Panels(6).Text = "Unit AWGN: " & "Uncorrelated"
                    UltraStatusBar1.Panels(6).Appearance.ForeColor = Color.Black
                Else
                    UltraStatusBar1.Panels(6).Text = "Unit AWGN: " & "Correlated"
                    UltraStatusBar1.Panels(6).Appearance.ForeColor = Color.Black
                End If
            ElseIf m_APIInterface.CorrParameter("AWGNsCorCofValInstrument", 0) = "0.00" Then
                UltraStatusBar1.Panels(6).Text = "Unit AWGN: " & "Uncorrelated"
                UltraStatusBar1.Panels(6).Appearance.ForeColor = Color.Black
            Else
                UltraStatusBar1.Panels(6).Text = "Unit AWGN: " & "Uncorrelated"
                UltraStatusBar1.Panels(6).Appearance.ForeColor = Color.Red
            End If   'endOfawgnfading
        End If
    End Sub
    ''' <summary>
    ''' refresh display of Channel Carrier & Set Value data
    ''' </summary>
    Private Sub refreshCh1Frame()
        refreshCh1CarrierFrame()
        ' Refresh order is carrier, bypass state, set values, cable loss. The bypass state is set
        ' from the unit's reported state rather than from the last command sent.
        setCh1BypassState() ' functionality moved to after passing cmd to UUT
        ' instead of optimistically assuming it worked
        refreshCh1SetValues()
        refreshCh1CableLoss()
    End Sub
    ''' <summary>
    ''' refresh display of Channel Carrier & Set Value data
    ''' </summary>
    Private Sub refreshCh2Frame()
        refreshCh2CarrierFrame()
        setCh2BypassState() ' functionality moved to after passing cmd to UUT
        ' instead of optimistically assuming it worked
        refreshCh2SetValues()
        refreshCh2CableLoss()
    End Sub
    ''' <summary>
    ''' Refresh Ch1 COntrols on Carrier Frame 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub refreshCh1CarrierFrame()
        Dim unitNum As Integer = m_APIInterface.UnitNum

        lblCh1Freq.Text = m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, unitNum)
        If TestAssistant(unitNum).BandClass(0) = -1 Then
            lblCh1Band.Text = "Unknown"
        Else
            lblCh1Band.Text = TestAssistant(unitNum).AbbreviatedBandClass(0)
        End If

        If TestAssistant(unitNum).ChanNumber(0) = -1 Then
            lblCh1Chan.Text = "Unknown"
        Else
            lblCh1Chan.Text = TestAssistant(unitNum).ChanNumber(0).ToString
        End If

    End Sub
    ''' <summary>
    ''' Refresh Ch2 COntrols on Carrier Frame 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub refreshCh2CarrierFrame()
        Dim unitNum As Integer = m_APIInterface.UnitNum

        ' The channel 2 frequency label is updated only outside single channel mode, but its band
        ' and channel labels are always refreshed.
        If m_APIInterface.Parameter("FaderChanConfig") <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            lblCh2Freq.Text = m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, unitNum)
        End If


        ' A band or channel number of -1 means unknown and is shown as text instead of a value.
        If TestAssistant(unitNum).BandClass(1) = -1 Then
            lblCh2Band.Text = "Unknown"
        Else
            lblCh2Band.Text = TestAssistant(unitNum).AbbreviatedBandClass(1)
        End If

        If TestAssistant(unitNum).ChanNumber(1) = -1 Then
            lblCh2Chan.Text = "Unknown"
        Else
            lblCh2Chan.Text = TestAssistant(unitNum).ChanNumber(1).ToString
        End If

    End Sub
    ''' <summary>
    ''' Refresh the measurement values (-T-)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub refreshMeasInput()
        '*********************************************************************************************************
        '* The measured input power is the most dynamic and also fastest changing value (1Hz ). no need to show  *
        '* It may be viewed/debugged using the frontpanel debug command 
        '*********************************************************************************************************

        ' if remote connection is present ,this will fason out RTrip
        If Not m_HardwareManager.IsConnected Then
            ' Measured input labels are cleared only while disconnected. Manual dwell keeps its
            ' "T:" prefix so the label format matches the mode.
            If APIInterface.ChannelParameter("ChanMeasType", 0) = APIConv.MeasTypeToString(MeasurementModeType.ManualDwell) Then
                lblCh1MeasInput.Text = "T: " & "---"
            Else
                lblCh1MeasInput.Text = "---" 'clear the measured input field
            End If

            ' in dual channel ,diversity modes 
            If (m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.DualChannel) Or (m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                If APIInterface.ChannelParameter("ChanMeasType", 1) = APIConv.MeasTypeToString(MeasurementModeType.ManualDwell) Then
                    lblCh2MeasInput.Text = "T: " & "---"
                Else
                    lblCh2MeasInput.Text = "---" 'clear the measured input field
                End If
            End If
        End If    ' m_HardwareManager.IsConnected

    End Sub

    ''' <summary>
    ''' Refresh the debug menu -- based on # of units
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub refreshDebugMenu()
        ' Each menu array holds exactly four names, one per unit, so NumberOfUnits must be between
        ' 1 and 4 or the loops index past the arrays.
        Dim idx As Integer

        ' Trace Log Menu Commands 
        Dim DriverLogCmds() As String = {"MenuDebugDriverTraceUnit1", _
                                       "MenuDebugDriverTraceUnit2", _
                                       "MenuDebugDriverTraceUnit3", _
                                       "MenuDebugDriverTraceUnit4"}

        ' Debug Com Log Menu Commands
        Dim ComLogCmds() As String = {"MenuDebugCommLogUnit1", _
                                       "MenuDebugCommLogUnit2", _
                                       "MenuDebugCommLogUnit3", _
                                       "MenuDebugCommLogUnit4"}

        'Debug API Front Panel
        Dim FrontPanelCmds() As String = {"MenuDebugAPIFrontPanelUnit1", _
                                       "MenuDebugAPIFrontPanelUnit2", _
                                       "MenuDebugAPIFrontPanelUnit3", _
                                       "MenuDebugAPIFrontPanelUnit4"}

        'Debug API ASA
        Dim AsaCmds() As String = {"MenuDebugASAUnit1", _
                                       "MenuDebugASAUnit2", _
                                       "MenuDebugASAUnit3", _
                                       "MenuDebugASAUnit4"}


        'Debug API MAC
        Dim macCmds() As String = {"MenuDebugMACUnit1", _
                                       "MenuDebugMACUnit2", _
                                       "MenuDebugMACUnit3", _
                                       "MenuDebugMACUnit4"}


        ' Make Sr*-1 items visible
        For idx = 0 To NumberOfUnits - 1
            ' Items for units 1 to NumberOfUnits are shown. With three units, indexes 0 to 2 are
            ' shown here and index 3 is hidden below.
            UltraToolbarsManager1.Tools(DriverLogCmds(idx)).SharedProps.Visible = True
            UltraToolbarsManager1.Tools(ComLogCmds(idx)).SharedProps.Visible = True
            UltraToolbarsManager1.Tools(FrontPanelCmds(idx)).SharedProps.Visible = True
            UltraToolbarsManager1.Tools(AsaCmds(idx)).SharedProps.Visible = True
            UltraToolbarsManager1.Tools(macCmds(idx)).SharedProps.Visible = True

        Next idx

        ' make Sr*-n items invisible
        For idx = NumberOfUnits To 3
            ' With four units this loop runs zero times (4 To 3).
            UltraToolbarsManager1.Tools(DriverLogCmds(idx)).SharedProps.Visible = False
            UltraToolbarsManager1.Tools(ComLogCmds(idx)).SharedProps.Visible = False
            UltraToolbarsManager1.Tools(FrontPanelCmds(idx)).SharedProps.Visible = False
            UltraToolbarsManager1.Tools(AsaCmds(idx)).SharedProps.Visible = False
            UltraToolbarsManager1.Tools(macCmds(idx)).SharedProps.Visible = False
        Next idx


    End Sub

    Private Sub refreshScreenAfterFileOperation()

        ' Set Screen Title
        Me.Text = System.Windows.Forms.Application.ProductName + " TestKit[ " + m_objFile.FileName + " ] "
        ' Both channel frames are refreshed before the cable loss holders and channel 2 frame
        ' state, and the active view is refreshed last.
        refreshCh1Frame()
        refreshCh2Frame()
        refreshChsCableLossValueHolder()
        Chan2FrameState()

        Me.RefreshView()
    End Sub

    Private Sub hideProgressBar()
        ' Panel 8 holds the progress bar.
        Me.UltraStatusBar1.Panels.Item(8).Visible = False
    End Sub

    Private Sub refreshRelatedView()
        ' Only the summary and system mode views have a UI lock to release; other views are left
        ' alone. The CType cast throws if the child view is not the matching form.
        If (m_CurrView = ViewTypes.SystemsSummaryView) Then
            CType(m_ChildView, frmViewTableSummary).SetUILock(False)
        ElseIf (m_CurrView = ViewTypes.SystemModeView) Then
            CType(m_ChildView, frmViewSystemMode).SetUILock(False)
        End If
    End Sub

    Public Sub updateStatusBarConnectionMessage()

        If (Not m_HardwareManager.IsConnected) Then
            ' Panel 7 shows connection state: bold red when disconnected, normal green when
            ' connected.
            Me.UltraStatusBar1.Panels.Item(7).Text = "Status: Not Connected"
            Me.UltraStatusBar1.Panels.Item(7).Appearance.ForeColor = Color.Red
            Me.UltraStatusBar1.Panels.Item(7).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        Else
            Me.UltraStatusBar1.Panels.Item(7).Text = "Status: Connected"
            Me.UltraStatusBar1.Panels.Item(7).Appearance.ForeColor = Color.Green
            Me.UltraStatusBar1.Panels.Item(7).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        End If
        ' Any connection status update also hides the progress bar.
        hideProgressBar()
    End Sub

    Private Sub refreshSyncParam()
        ' The sync state drives the label width and layout, so the unit sync size is recomputed
        ' after the label changes.
        If m_APIInterface.SuiteParamete("SuiteIsInSync") = "True" Then
            lblSync.Text = "Synchronized"
            lblSync.ForeColor = Color.Lime
        Else
            lblSync.Text = "Unsynchronized"
            lblSync.ForeColor = Color.Red
        End If

        refreshUnitSyncSize()
    End Sub

    ''' <summary>
    ''' Update Playback Controls Based on Current Playstate and SR*-1 mode
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub refreshPalybackControls()
        ' if PlayPauseStopAll flag is set, cmd originated from PIXITView and tab handling will take care state update
        '  as part of MngPIXITView reset sequence
        If PlayPauseStopAll Then Exit Sub

        Select Case m_APIInterface.Parameter("FaderPlayerState")
            ' Player states are compared as the API's strings, converted through APIConv, not as
            ' enum values.
            Case APIConv.PlayerStatusToString(EmulationStateType.Playing) ' playing
                SetPlayerMode(PlayerMode.Playing)
            Case APIConv.PlayerStatusToString(EmulationStateType.Paused) ' paused
                SetPlayerMode(PlayerMode.Paused)
            Case APIConv.PlayerStatusToString(EmulationStateType.Stopped) ' stopped
                SetPlayerMode(PlayerMode.Stopped)
            Case APIConv.PlayerStatusToString(EmulationStateType.NotReady) ' Not Ready 
                SetPlayerMode(PlayerMode.None)
            Case Else
                ' An unrecognised state only shows a dialog; the player mode is left unchanged.
                MessageBox.Show("unknown player state : " & m_APIInterface.Parameter("FaderPlayerState"))

        End Select

    End Sub

    ''' <summary>
    ''' update the playback controls labels in sync with 
    ''' both single unit systems and multi unit systems 
    ''' labels represent that state of the selected unit in multi unit sys (non sync operation)
    ''' and state of the only unit in single unit system
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub refreshPlaybackLabel()
        ' A single unit needs no scope in the label. With several units the label says whether the
        ' buttons act on all units or only the selected one.
        If NumberOfUnits = 1 Then
            fraPlayback.Text = "&Playback Controls"
        Else
            If PlayPauseStopAll Then
                fraPlayback.Text = "&Playback Controls (All Units)"

            Else
                fraPlayback.Text = "&Playback Controls (Selected Unit)"

            End If
        End If

    End Sub

    ''' <summary>
    ''' The unit count is passed as a string. The default "-1" means use the current NumberOfUnits.
    ''' </summary>
    Private Sub refreshUnitSyncSize(Optional ByVal NumOfUnits As String = "-1")
        If NumOfUnits = "-1" Then NumOfUnits = NumberOfUnits.ToString
        Dim Space As Integer

        If m_APIInterface.SuiteParamete("SuiteIsInSync") = "True" Then ' Sync mode
            ' The sync label gets 78 pixels in sync mode and 88 in PIXIT mode. This width also
            ' feeds the panel width below.
            Space = 78
            Dim SystemCorr As Boolean = False
            If m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(SuiteCorrelType.Relative) Then SystemCorr = True
            ' The unit correlation coefficient menu appears only in sync mode with more than one
            ' unit and a suite type other than UnitSpecific.
            If NumOfUnits = "1" OrElse m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(SuiteCorrelType.UnitSpecific) Then
                ' No system correlation, single unit
                UltraToolbarsManager1.Tools.Item("MenuConfigCorrCoefUnits").SharedProps.Visible = False
            Else
                ' System correlation involves all units
                UltraToolbarsManager1.Tools.Item("MenuConfigCorrCoefUnits").SharedProps.Visible = True
            End If

        Else ' PIXIT mode
            Space = 88
            UltraToolbarsManager1.Tools.Item("MenuConfigCorrCoefUnits").SharedProps.Visible = False
        End If

        ' determine where to start menu
        ' end of menu pos = start pos of Unit 1 btn +size of U1 btn (called once)
        ' start pos of menu = end of menu pos - size of btn x numofunits +2(space increase between unit btns) x numofunits

        If Not m_btnUx(0) Is Nothing Then
            lblSync.Width = Space
            ' Place the sync label 4 pixels after the last unit button, counted from
            ' NumberOfUnits, but only once the unit button array exists.
            lblSync.Left = m_btnUx(NumberOfUnits - 1).Left + btnU1.Width + 4
        End If
        ' The panel is sized for four unit buttons and shrinks by one button width plus a 2 pixel
        ' gap for each absent unit. For example, with a 40 pixel button, two units in sync give
        ' 256 + 78 - 2 * 42 = 250. CInt throws if NumOfUnits is not numeric.
        pnlbtnMaster.Width = 256 + Space - (4 - CInt(NumOfUnits)) * (btnU1.Width + 2)
        ' The background stays 28 pixels wider than the button panel.
        rfrmUnitBG.Width = pnlbtnMaster.Width + 28
        ' The label width is set again here so it applies even when the unit buttons do not exist
        ' yet.
        lblSync.Width = Space

    End Sub
End Class
