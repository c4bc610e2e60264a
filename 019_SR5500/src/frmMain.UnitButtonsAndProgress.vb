#Region "Imports"

Imports SR5500CustomControlLib.LEDControl
Imports System.Threading
Imports System.Runtime.InteropServices

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methods"
    ''' <summary>
    ''' Updates the unit buttons depending on the number of units specified.
    ''' </summary>
    ''' <param name="NumOfUnits">Number of Units Installed:  1, 2, 3, 4.</param>
    Friend Sub updateUnitsButtons(ByVal NumOfUnits As String)
        Try
            Me.pnlbtnMaster.Visible = False
            Me.rfrmUnitBG.Visible = False
            ' Any value other than "1" to "4" leaves all tool and button visibility unchanged, but
            ' still resizes the sync area and shows the panels.
            Select Case NumOfUnits
                Case "1"
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = False
                    btnU1.Visible = False
                    btnU2.Visible = False
                    btnU3.Visible = False
                    btnU4.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit1").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit2").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit3").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit4").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("lblSelectedUnit").SharedProps.Visible = False
                Case "2"
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = True
                    btnU1.Visible = True
                    btnU2.Visible = True
                    btnU3.Visible = False
                    btnU4.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit1").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit2").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit3").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit4").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("lblSelectedUnit").SharedProps.Visible = True
                Case "3"
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = True
                    btnU1.Visible = True
                    btnU2.Visible = True
                    btnU3.Visible = True
                    btnU4.Visible = False
                    Me.UltraToolbarsManager1.Tools("sbtnUnit1").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit2").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit3").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit4").SharedProps.Visible = False
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("lblSelectedUnit").SharedProps.Visible = True
                Case "4"
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = True
                    btnU1.Visible = True
                    btnU2.Visible = True
                    btnU3.Visible = True
                    btnU4.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit1").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit2").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit3").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("sbtnUnit4").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("Units").SharedProps.Visible = True
                    Me.UltraToolbarsManager1.Tools("lblSelectedUnit").SharedProps.Visible = True
            End Select
            refreshUnitSyncSize(NumOfUnits)
        Catch ex As Exception
            ' UnitNum is zero-based here, so 1 is added for the message.
            Utilities.MiroriaErrorMessage(m_APIInterface.UnitNum + 1, "Error in unit visibity", True, ex.ToString, "")
        Finally
            ' The panels are shown again even when the Try block failed or NumOfUnits matched no
            ' case. They stay hidden only for a single unit.
            If NumOfUnits <> "1" Then
                Me.pnlbtnMaster.Visible = True
                Me.rfrmUnitBG.Visible = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles the "viewing of the buttons", making sure only one button is highlighted at a time
    ''' (while still performing appropriate changes)
    ''' </summary>
    ''' <param name="Me_Clicked">Which Button
    ''' <list>
    ''' <item><term>MenuViewTable</term><description>Table View Selected</description></item>
    ''' <item><term>MenuViewInterference</term><description>Spectrum View Selected</description></item>
    ''' <item><term>MenuViewPlayer</term><description>Player View Selected</description></item>
    ''' <item><term>MenuViewDEE</term><description>Dynamic Environment Emulator View Selected</description></item>
    ''' <item><term>MenuViewInstrumentMode</term><description>Instrument Mode View Selected</description></item>
    ''' <item><term>MenuViewSummaryMode</term><description>Summary Mode View Selected</description></item>
    ''' <item><term>None</term><description>No View Selected </description>
    ''' </item>
    ''' </list>
    ''' </param>
    Friend Sub ViewButtonsStatus(ByVal Me_Clicked As String)
        ' Every view button is checked first, and each case then clears the others. For "None",
        ' "SecretView" or an unknown value, all six stay checked.
        cmdTableView.Checked = True
        cmdInterferenceEditor.Checked = True
        cmdDEE.Checked = True
        cmdNRs3dbSysMod.Checked = True
        cmdPlayerView.Checked = True
        cmdNRs3dbSysSummary.Checked = True

        ' These strings must match the ones returned by sCurrenView. An unknown view there returns
        ' "", which lands in Case Else here.
        Select Case Me_Clicked
            Case "MenuViewTable"
                cmdPlayerView.Checked = False
                cmdInterferenceEditor.Checked = False
                cmdDEE.Checked = False
                cmdNRs3dbSysMod.Checked = False
                cmdTableView.Checked = True
                cmdNRs3dbSysSummary.Checked = False
            Case "MenuViewPlayer"
                cmdTableView.Checked = False
                cmdInterferenceEditor.Checked = False
                cmdDEE.Checked = False
                cmdNRs3dbSysMod.Checked = False
                cmdPlayerView.Checked = True
                cmdNRs3dbSysSummary.Checked = False
            Case "MenuViewInterference"
                cmdTableView.Checked = False
                cmdPlayerView.Checked = False
                cmdDEE.Checked = False
                cmdNRs3dbSysMod.Checked = False
                cmdInterferenceEditor.Checked = True
                cmdNRs3dbSysSummary.Checked = False
            Case "MenuViewDEE"
                cmdTableView.Checked = False
                cmdPlayerView.Checked = False
                cmdInterferenceEditor.Checked = False
                cmdNRs3dbSysMod.Checked = False
                cmdDEE.Checked = True
                cmdNRs3dbSysSummary.Checked = False
            ' Instrument mode corresponds to cmdNRs3dbSysMod, and summary mode to
            ' cmdNRs3dbSysSummary.
            Case "MenuViewInstrumentMode"
                cmdTableView.Checked = False
                cmdPlayerView.Checked = False
                cmdInterferenceEditor.Checked = False
                cmdDEE.Checked = False
                cmdNRs3dbSysMod.Checked = True
                cmdNRs3dbSysSummary.Checked = False
            Case "MenuViewSummaryMode"
                cmdTableView.Checked = False
                cmdPlayerView.Checked = False
                cmdInterferenceEditor.Checked = False
                cmdDEE.Checked = False
                cmdNRs3dbSysMod.Checked = False
                cmdNRs3dbSysSummary.Checked = True
            Case "None", "SecretView" 'Secret view is when you click the logo
                'for now do nothing
            Case Else
                MessageBox.Show("Error in ViewButtonsStatus()", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub


    ''' <summary>
    ''' Converts <see cref="m_CurrView">CurrentView</see> into a string
    ''' </summary>
    ''' <returns>String version of the current View</returns>
    Friend Function sCurrenView() As String
        Select Case m_CurrView
            Case frmMain.ViewTypes.TableView
                Return "MenuViewTable"
            Case frmMain.ViewTypes.PlayerView
                Return "MenuViewPlayer"
            Case frmMain.ViewTypes.InterferenceEditor
                Return "MenuViewInterference"
            Case frmMain.ViewTypes.DEEView
                Return "MenuViewDEE"
            Case frmMain.ViewTypes.SystemModeView
                Return "MenuViewInstrumentMode"
            Case frmMain.ViewTypes.SystemsSummaryView
                Return "MenuViewSummaryMode"
            Case frmMain.ViewTypes.None
                Return "None"
            Case frmMain.ViewTypes.SecretView
                Return "SecretView"
            Case Else
                MessageBox.Show("Error in sCurrenView()", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
        End Select
    End Function

    Private Sub frmShow(ByVal iFormType As LogForm_Type, Optional ByVal RelatedUnitNum As Integer = -1)
        ' m_frmShow slots are laid out as follows: 0-3 hold the per-unit trace logs, 4-7 the
        ' per-unit comm logs, 8 the all-units trace log and 9 the all-units comm log.
        ' RelatedUnitNum is 1-based for the per-unit types, so the unit 2 comm log goes to slot 2
        ' - 1 + 4 = 5.
        Select Case iFormType
            Case frmMain.LogForm_Type.TraceLog
                ' A per-unit trace log and the all-units trace log are never open together, so the
                ' all-units one is closed first.
                If m_frmShow(8) IsNot Nothing Then m_frmShow(8).Close() 'close all unit form
                If m_frmShow(RelatedUnitNum - 1) IsNot Nothing Then m_frmShow(RelatedUnitNum - 1).Close()
                m_frmTraceCommLog = New frmTrace(m_APIInterface, RelatedUnitNum - 1)
                m_frmShow(RelatedUnitNum - 1) = m_frmTraceCommLog
                m_ifrmShowCounter = RelatedUnitNum - 1
            Case frmMain.LogForm_Type.CommLog
                If m_frmShow(9) IsNot Nothing Then m_frmShow(9).Close() 'close all unit - commLog form
                If m_frmShow(RelatedUnitNum - 1 + 4) IsNot Nothing Then m_frmShow(RelatedUnitNum - 1 + 4).Close()
                m_frmTraceCommLog = New frmCommMonitor(m_APIInterface.Fader.Unit(RelatedUnitNum - 1), RelatedUnitNum - 1)
                m_frmShow(RelatedUnitNum - 1 + 4) = m_frmTraceCommLog
                m_ifrmShowCounter = RelatedUnitNum - 1 + 4
            Case frmMain.LogForm_Type.TraceLogAllUnits, frmMain.LogForm_Type.TraceLogAllUnitsDefaultLocation
                Dim i As Integer
                ' Opening the all-units trace log closes every per-unit trace log (slots 0-3).
                For i = 0 To 3
                    If m_frmShow(i) IsNot Nothing Then m_frmShow(i).Close() 'close all unit form
                Next
                If m_frmShow(8) IsNot Nothing Then m_frmShow(8).Close() 'close all unit form
                m_frmTraceCommLog = New frmTraceAllUnits(m_Fader)
                m_frmShow(8) = m_frmTraceCommLog
                m_ifrmShowCounter = 8
            Case frmMain.LogForm_Type.CommLogAllUnits, frmMain.LogForm_Type.CommLogAllUnitsDefaultLocation
                Dim i As Integer
                For i = 0 To 3
                    If m_frmShow(i + 4) IsNot Nothing Then m_frmShow(i + 4).Close() 'close all unit form
                Next
                If m_frmShow(9) IsNot Nothing Then m_frmShow(9).Close() 'close all unit - commLog form
                m_frmTraceCommLog = New frmCommMonitorAllUnits(m_Fader)
                m_frmShow(9) = m_frmTraceCommLog
                m_ifrmShowCounter = 9
            Case Else
                MessageBox.Show("This Log Form Does Not exist")
        End Select
        ' The title suffix is added after Show, and it goes onto the form in the slot just filled,
        ' as indexed by m_ifrmShowCounter.
        m_frmTraceCommLog.Show() 'what ever button on the forms code we display
        If RelatedUnitNum = -1 Then
            m_frmShow(m_ifrmShowCounter).Text = m_frmShow(m_ifrmShowCounter).Text & " (All Units)"
            ' Only the plain all-units types restore a saved location. The DefaultLocation
            ' variants keep the form's own position and size.
            If iFormType = LogForm_Type.CommLogAllUnits Then
                m_frmShow(m_ifrmShowCounter).Left = MainMod.CommLogLocation.Left
                m_frmShow(m_ifrmShowCounter).Top = MainMod.CommLogLocation.Top
                m_frmShow(m_ifrmShowCounter).Width = MainMod.CommLogLocation.Width
                m_frmShow(m_ifrmShowCounter).Height = MainMod.CommLogLocation.Height
            ElseIf iFormType = LogForm_Type.TraceLogAllUnits Then
                m_frmShow(m_ifrmShowCounter).Left = MainMod.DriveTraceLocation.Left
                m_frmShow(m_ifrmShowCounter).Top = MainMod.DriveTraceLocation.Top
                m_frmShow(m_ifrmShowCounter).Width = MainMod.DriveTraceLocation.Width
                m_frmShow(m_ifrmShowCounter).Height = MainMod.DriveTraceLocation.Height
            End If
        Else
            m_frmShow(m_ifrmShowCounter).Text = m_frmShow(m_ifrmShowCounter).Text & " (Unit " & RelatedUnitNum.ToString & ")"
        End If

    End Sub

    ''' <summary>
    ''' Informs <see cref="m_ChildView">child form</see> that the Output Level has been Changed
    ''' </summary>
    ''' <remarks>The view is the <see cref="frmViewInterferer">Spectrum View</see></remarks>
    Public Sub InformSetOutputLevelChanged()
        ' m_ChildView is cast to frmViewInterferer only while the interference editor view is
        ' current.
        If m_CurrView = ViewTypes.InterferenceEditor Then
            DirectCast(m_ChildView, frmViewInterferer).OutputLevelChanged()
        End If
    End Sub

    Private Sub setUnitColorCode()
        ' Colours are indexed by zero-based unit number, 0 to 3.
        UnitColorCode(0) = Color.FromArgb(176, 196, 222)
        UnitColorCode(1) = Color.FromArgb(185, 185, 185)
        UnitColorCode(2) = Color.FromArgb(136, 156, 182)
        UnitColorCode(3) = Color.FromArgb(140, 140, 140)
    End Sub
    Private Sub InitArray()
        ' The array is indexed by zero-based unit number, so m_btnUx(0) is the unit 1 button.
        m_btnUx(0) = btnU1
        m_btnUx(1) = btnU2
        m_btnUx(2) = btnU3
        m_btnUx(3) = btnU4
    End Sub
    Private Sub ProgressBar()
        Dim iDuration As Integer = 1500
        ' The second argument is 5 minus the unit count, so 4 units pass 1 and 1 unit passes 4.
        m_ProgressBar = New frmProgressBar_Friend(iDuration, 5 - NumberOfUnits)
        ' ShowDialog blocks the calling thread until the dialog closes.
        Try
            m_ProgressBar.ShowDialog() ' supports a thread "Start()" - that will get  "Suspend()" and resume ... works good (and has an informer)
        Catch ex As Exception When Type.GetType("Mono.Runtime") IsNot Nothing
            ' Under Mono this window thread shares the X connection with the main window's thread,
            ' and its message loop can fail in the driver (a changed or missing invalid-area list)
            ' while the main window repaints, leaving the main window disabled. The dialog then
            ' ends as on completion, which enables the main window again.
            m_ProgressBar.DialogResult = DialogResult.OK
        End Try
        m_ProgressBar.Dispose()
        ' The value is reset after every close, so the next run's increasing-only check
        ' in setProgressbarParam starts from zero again.
        ProgressbarVal = 0
        ProgressbarLabel = ""
    End Sub

    Private Sub startProgressBar()
        ' IsAlive is also false once the thread has finished, and a Thread can be started only
        ' once. This field therefore has to hold a fresh, unstarted thread each time a run begins.
        If Not m_ProgressBarThread.IsAlive Then
            m_ProgressBarThread.Start()
            setProgressbarParam(5, "Setup ...")
        End If
    End Sub
    Private ReadOnly m_ProgressParamLock As New Object()
    Private Sub setProgressbarParam(ByVal val As Integer, ByVal lbl As String)
        If (m_ProgressBarThread.ThreadState And System.Threading.ThreadState.Unstarted) <> 0 Then
            m_ProgressBarThread.Start()
            ' This nested call finds the thread already started, so the recursion ends after one
            ' level and just records the first step.
            setProgressbarParam(5, "Setup ...")
        End If

        ' Value and label are written together under a lock.
        SyncLock m_ProgressParamLock
            ' Values only ever go up. A call with 40 after 60 is dropped along with its label, so a
            ' later step cannot be overwritten by an earlier one.
            If ProgressbarVal < val Then ' not to override the next thread setting
                ProgressbarVal = val
                ProgressbarLabel = lbl
            End If
        End SyncLock
    End Sub

    Private Sub finishProgressBar()
        ' The null check lets this be called when no progress run was ever set up.
        If m_ProgressBarThread IsNot Nothing AndAlso m_ProgressBarThread.IsAlive Then
            ' The step is raised to 100 before Join, and Join waits for the progress thread to
            ' end.
            setProgressbarParam(100, "Progress Complete")
            m_ProgressBarThread.Join()
            m_ProgressBarThread.Abort()
        End If
    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' This is a one-shot timer: it restores the control box on the first tick and then stops
    ''' itself.
    ''' </summary>
    Private Sub TimerUILock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUILock.Tick
        Me.ControlBox = True
        TimerUILock.Stop()
    End Sub

    ''' <summary>
    ''' This empty override turns off the base Form's default-button updating for this window.
    ''' </summary>
    Protected Overrides Sub UpdateDefaultButton()

    End Sub

    ''' <summary>
    ''' Updates The Real Time Information Fields (Text Fields) for all the Views
    ''' </summary>
    ''' <param name="Ch1MeasInput">Channel 1 Measured Input</param>
    ''' <param name="Ch2MeasInput">Channel 2 Measured Input</param>
    ''' <param name="Ch1MeasInputForeColor">Channel 1 Measured Input Color</param>
    ''' <param name="Ch2MeasInputForeColor">Channel 2 Measured Input Color</param>
    ''' <param name="Ch1MeasOutput">Channel 1 Measured Output</param>
    ''' <param name="Ch2MeasOutput">Channel 2 Measured Output</param>
    ''' <param name="Ch1MeasC_N">Channel 1 Measured C/N</param>
    ''' <param name="Ch2MeasC_N">Channel 2 Measured C/N</param>
    ''' <param name="BypassCh1">LED State for Channel 1 Bypass</param>
    ''' <param name="BypassCh2">LED State for Channel 2 Bypass</param>
    ''' <param name="SequenceTimeDisplay">Current Time for Play Sequences - Indicating How long has the Sequence been playing</param>
    ''' <param name="DEELoopNum">DEE Loop Number</param>
    ''' <param name="DEEStateNum">DEE State Number</param>
    ''' <param name="Ch1SetInput">Channel 1 Set Input</param>
    ''' <param name="Ch2SetInput">Channel 2 Set Input</param>
    ''' <param name="Ch1SetOutput">Channel 1 Set Output</param>
    ''' <param name="Ch2SetOutput">Channel 2 Set Output</param>
    ''' <returns>See <see cref="ResponseToMeasVal">ResponseToMeasVal</see></returns>
    ''' <remarks> when Real Time Trace is "Off" stop querying the hardware; deal with OFF by 
    ''' stopping\calling Suite Query
    ''' The return object is used to set the state of the views as they take various variables 
    ''' from this object to initilaize their states in the View.</remarks>
    Friend Function refreshMeasuredvalues(ByVal Ch1MeasInput As String, ByVal Ch2MeasInput As String, _
                                          ByVal Ch1MeasInputForeColor As Color, ByVal Ch2MeasInputForeColor As Color, _
                                          ByVal Ch1MeasOutput As String, ByVal Ch2MeasOutput As String, _
                                          ByVal Ch1MeasC_N As String, ByVal Ch2MeasC_N As String, _
                                          ByVal BypassCh1 As SR5500CustomControlLib.LEDControl.LEDStates, ByVal BypassCh2 As SR5500CustomControlLib.LEDControl.LEDStates, _
                                          ByVal SequenceTimeDisplay As String, ByVal DEELoopNum As String, ByVal DEEStateNum As String, _
                                          ByVal Ch1SetInput As String, ByVal Ch2SetInput As String, ByVal Ch1SetOutput As String, ByVal Ch2SetOutput As String, ByVal iUnitNum As Integer) As RealTimeManager.ResponseToMeasVal
        Dim ResponseToReal As RealTimeManager.ResponseToMeasVal
        ' A call queued before the window began to close still runs under Mono (.NET drops it);
        ' by then the hardware manager has let the units go.
        If Not IsMainFormOpen Then Return m_ResponseToMeasVal
        If m_HardwareManager.Debug_IgnorAbortRestartRT Then
            ' With this debug flag set, the last cached response is returned and no label or field
            ' is touched.
            Return m_ResponseToMeasVal
        End If
        Try
            Dim TempObj As clsHardwareManager.ChannelConfigModes = m_HardwareManager.ChannelConfig_External

            'puts the values in the correspondent text box
            Me.LedChan1.LEDState = BypassCh1
            Me.LedChan2.LEDState = BypassCh2
            Me.lblCh1MeasInput.Text = Ch1MeasInput
            Me.lblCh1MeasInput.ForeColor = Ch1MeasInputForeColor
            Me.lblCh1MeasOutput.Text = Ch1MeasOutput
            Me.lblCh1MeasC_N.Text = Ch1MeasC_N
            ' An empty string leaves the previous text in place. The set-output and measured
            ' labels below are always overwritten, even with "".
            If SequenceTimeDisplay <> "" Then Me.txtElapsedTime.Text = SequenceTimeDisplay
            ' The child is cast to frmViewDEE only in DEE view; in any other view the cast would
            ' fail.
            If CurrentView = frmMain.ViewTypes.DEEView Then
                If DEELoopNum <> "" Then DirectCast(CurrentChild, frmViewDEE).lblLoopNum.Text = DEELoopNum
                If DEEStateNum <> "" Then DirectCast(CurrentChild, frmViewDEE).lblStateDisp.Text = DEEStateNum
            End If
            If Ch1SetInput <> "" Then Me.lblCh1SetInput.Text = Ch1SetInput

            Me.lblCh1SetOutput.Text = Ch1SetOutput
            m_ResponseToMeasVal.bIsDEEActive = AreWeInDEEMode
            m_ResponseToMeasVal.bIsDEEInPlayOnceMode = IsDEEInPlayOnceMode
            ' Channel 2 is handled inside this block, so a reported channel count of 0 also leaves
            ' every channel 2 label unchanged.
            If CType(m_APIInterface.RealTimeNeededeParamers("NumberOfChannels", 0, -1), Integer) >= 1 Then
                If m_APIInterface.RealTimeNeededeParamers("ChanMeasType", 0, -1) = APIConv.MeasTypeToString(Miroria.WirelessChEmulator.MeasurementModeType.Continuous) Then
                    m_ResponseToMeasVal.bIsMeasModeTriggered(0) = False
                Else
                    m_ResponseToMeasVal.bIsMeasModeTriggered(0) = True
                End If
                If m_APIInterface.RealTimeNeededeParamers("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Noise) Then
                    m_ResponseToMeasVal.bIsNoiseOn(0) = True
                    m_ResponseToMeasVal.sInterfererPowerUnits(0) = m_APIInterface.RealTimeNeededeParamers("InterfPowerUnits", 0, -1)
                    m_ResponseToMeasVal.dCToNRatioVal(0) = CType(m_APIInterface.RealTimeNeededeParamers("InterfCNRatio", 0, -1), Double)
                    ' The parameter is scaled by 1,000,000, so 3.84 is stored as 3,840,000.
                    m_ResponseToMeasVal.dReceiverBandwidth(0) = CType(m_APIInterface.RealTimeNeededeParamers("InterfReceiverBandWidth", 0, -1), Double) * 1000000.0
                    ' The parameter is scaled by 1000, so 12.2 is stored as 12,200.
                    m_ResponseToMeasVal.dBitRate(0) = CType(m_APIInterface.RealTimeNeededeParamers("InterfBitRate", 0, -1), Double) * 1000
                Else
                    ' With noise off, only the power units are refreshed. C/N, bandwidth and bit
                    ' rate keep their values from the last noise-on reading, because
                    ' m_ResponseToMeasVal is reused across calls.
                    m_ResponseToMeasVal.bIsNoiseOn(0) = False
                    m_ResponseToMeasVal.sInterfererPowerUnits(0) = m_APIInterface.RealTimeNeededeParamers("InterfPowerUnits", 0, -1)
                End If
                ' In single-channel configuration the channel 2 labels keep whatever text they
                ' last had.
                If TempObj <> clsHardwareManager.ChannelConfigModes.SingleChannel Then
                    Me.lblCh2MeasInput.Text = Ch2MeasInput
                    Me.lblCh2MeasInput.ForeColor = Ch2MeasInputForeColor
                    Me.lblCh2MeasOutput.Text = Ch2MeasOutput
                    Me.lblCh2MeasC_N.Text = Ch2MeasC_N
                    If Ch2SetInput <> "" Then Me.lblCh2SetInput.Text = Ch2SetInput
                    Me.lblCh2SetOutput.Text = Ch2SetOutput

                    If CType(m_APIInterface.RealTimeNeededeParamers("NumberOfChannels", 0, -1), Integer) >= 2 Then
                        If m_APIInterface.RealTimeNeededeParamers("ChanMeasType", 1, -1) = APIConv.MeasTypeToString(Miroria.WirelessChEmulator.MeasurementModeType.Continuous) Then
                            m_ResponseToMeasVal.bIsMeasModeTriggered(1) = False
                        Else
                            m_ResponseToMeasVal.bIsMeasModeTriggered(1) = True
                        End If

                        ' In Tx diversity configuration the channel 2 interferer fields are not
                        ' refreshed and keep their previous values.
                        If TempObj <> clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
                            If m_APIInterface.RealTimeNeededeParamers("InterfMode", 1, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Noise) Then
                                m_ResponseToMeasVal.bIsNoiseOn(1) = True
                                m_ResponseToMeasVal.sInterfererPowerUnits(1) = m_APIInterface.RealTimeNeededeParamers("InterfPowerUnits", 1, -1)
                                m_ResponseToMeasVal.dCToNRatioVal(1) = CType(m_APIInterface.RealTimeNeededeParamers("InterfCNRatio", 1, -1), Double)
                                m_ResponseToMeasVal.dReceiverBandwidth(1) = CType(m_APIInterface.RealTimeNeededeParamers("InterfReceiverBandWidth", 1, -1), Double) * 1000000.0
                                m_ResponseToMeasVal.dBitRate(1) = CType(m_APIInterface.RealTimeNeededeParamers("InterfBitRate", 1, -1), Double) * 1000
                            Else
                                m_ResponseToMeasVal.bIsNoiseOn(1) = False
                                m_ResponseToMeasVal.sInterfererPowerUnits(1) = m_APIInterface.RealTimeNeededeParamers("InterfPowerUnits", 1, -1)
                            End If
                        End If
                    End If
                End If
            End If
            ResponseToReal = m_ResponseToMeasVal
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' This runs even after an exception. When the suite reports disconnected, it replaces
            ' every reading written above with dashes and resets the elapsed time.
            If CType(m_APIInterface.RealTimeNeededeParamers("SuiteIsConnected", 0, -1), String) = "False" Then 'when Real Time Trace is "Off" stop querying the hardware; deal with OFF by stopping\calling Suite Query
                SetMeasuredValuesToDashes()
                Me.txtElapsedTime.Text = "00:00:00.0"
            End If
        End Try
        ' If the Try block threw, ResponseToReal was never assigned, so the type's default value
        ' is returned instead of m_ResponseToMeasVal.
        Return ResponseToReal
    End Function

    ''' <summary>
    ''' The Dock Buttons
    ''' </summary>
    ''' <param name="sender">The Dock Button that was pressed</param>
    ''' <param name="e">Dock Button Event</param>
    Private Sub btnU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnU4.Click, btnU3.Click, btnU2.Click, btnU1.Click
        Try

            Dim strTemp As String
            Dim iUnitNumTemp As Integer
            strTemp = CType(sender, Control).Name
            ' The unit index comes from the single character after the first "U" in the button's
            ' name, so "btnU3" gives 3 - 1 = 2. Renaming a button, or putting another "U" earlier
            ' in its name, breaks this parse.
            iUnitNumTemp = CInt(strTemp.Substring(strTemp.IndexOf("U") + 1, 1)) - 1
            sbtnUnitClicked(iUnitNumTemp)
            m_bActive = True
            ' The one-shot refresh uses whichever unit m_APIInterface.UnitNum holds after
            ' sbtnUnitClicked has run.
            m_RealTimeManager(m_APIInterface.UnitNum).PDPRefreshThread.OneShotRefresh()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
