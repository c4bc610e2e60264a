' Keeps the main form's channel, player and cable-loss controls in step with the instrument.
' Channel parameters are read through the API interface object, and playback is driven through the
' hardware manager. The bypass and frame-state routines read the unit's channel configuration
' (single, Tx diversity, Rx diversity or dual) to decide which channel 2 controls can be edited.
' Bypassing a channel parks its cable-loss LED state in a form field so that un-bypassing can
' restore it. PlayerPlay, PlayerPause and PlayerStop send their command either to the whole suite
' or to the selected unit, then mirror the outcome on the three toggle buttons, the status text,
' PlayerState and the DEE animation. The refresh routines re-read set values and cable-loss
' figures, showing "---" wherever a value does not apply, and the holder routines cache cable-loss
' strings per unit number.
#Region "Imports"
Imports SR5500.Constants
Imports SR5500.frmMain
Imports SR5500.Utilities
Imports SR5500CustomControlLib
Imports System.Windows.Forms
Imports System.Threading
#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Mirrors channel 1's bypass flag onto its controls. When not bypassed, editing is enabled and
    ''' the cable-loss LED state saved at the last bypass is restored. When bypassed, editing is
    ''' disabled, the LED state is saved and the LED is turned off.
    ''' </summary>
    Friend Sub setCh1BypassState()
        Dim sChanBypassed As String

        ' Channel index 0 is channel 1. Only the exact string "False" counts as not bypassed, so
        ' any other reply, including an empty one, takes the bypassed branch.
        sChanBypassed = APIInterface.ChannelParameter("ChanBypassed", 0, -1)

        If sChanBypassed = "False" Then  'Channel is not bypassed
            cmdCh1Bypass.Checked = False
            LedCh1Bypass.LEDState = LEDControl.LEDStates.Off
            txtCh1SetInput.Enabled = True
            txtCh1SetOutput.Enabled = True
            cmdCh1InputDown.Enabled = True
            cmdCh1InputUp.Enabled = True
            cmdCh1OutputDown.Enabled = True
            cmdCh1OutputUp.Enabled = True
            cmdCh1Autoset.Enabled = True
            cmdNRBCh1CableLoss.Enabled = True
            ' Restores the LED state saved by the bypassed branch below. Before any bypass has
            ' happened, this is the field's initial value.
            led5500Ch1CableLoss.LEDState = m_iPrevCh1CableEqualizerLed

        Else  'Channel is bypassed
            cmdCh1Bypass.Checked = True
            LedCh1Bypass.LEDState = LEDControl.LEDStates.OnGreen
            txtCh1SetInput.Enabled = False
            txtCh1SetOutput.Enabled = False
            cmdCh1InputDown.Enabled = False
            cmdCh1InputUp.Enabled = False
            cmdCh1OutputDown.Enabled = False
            cmdCh1OutputUp.Enabled = False
            cmdCh1Autoset.Enabled = False
            cmdNRBCh1CableLoss.Enabled = False

            ' The save must come before the LED is switched off, or Off would be stored and later
            ' restored. A second call while still bypassed stores Off over the earlier saved
            ' state.
            m_iPrevCh1CableEqualizerLed = led5500Ch1CableLoss.LEDState
            led5500Ch1CableLoss.LEDState = LEDControl.LEDStates.Off
        End If
    End Sub

    ''' <summary>
    ''' Works like setCh1BypassState for channel index 1. When the channel is not bypassed, which
    ''' controls are enabled depends on the selected unit's channel configuration.
    ''' </summary>
    Friend Sub setCh2BypassState()
        Dim sChanBypassed As String

        ' In single-channel mode nothing is changed here; Chan2FrameState disables the channel 2
        ' frame and shows it as bypassed instead.
        If m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.SingleChannel Then
            Exit Sub
        End If

        sChanBypassed = m_APIInterface.ChannelParameter("ChanBypassed", 1, -1)
        If sChanBypassed = "False" Then
            cmdCh2Bypass.Checked = False
            LedCh2Bypass.LEDState = LEDControl.LEDStates.Off
            led5500Ch2CableLoss.LEDState = m_iPrevCh2CableEqualizerLed

            ' In Tx diversity only the input side and autoset are editable, while output and cable
            ' loss stay disabled. The Rx diversity branch below is the mirror image: output and
            ' cable loss are editable, input and autoset are disabled.
            If m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
                txtCh2SetInput.Enabled = True
                txtCh2SetOutput.Enabled = False
                cmdCh2InputDown.Enabled = True
                cmdCh2InputUp.Enabled = True
                cmdCh2OutputUp.Enabled = False
                cmdCh2OutputDown.Enabled = False
                cmdNRBCh2CableLoss.Enabled = False
                cmdCh2Autoset.Enabled = True
            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.RxDiversityChannel Then
                txtCh2SetInput.Enabled = False
                txtCh2SetOutput.Enabled = True
                cmdCh2InputDown.Enabled = False
                cmdCh2InputUp.Enabled = False
                cmdCh2OutputDown.Enabled = True
                cmdCh2OutputUp.Enabled = True
                cmdNRBCh2CableLoss.Enabled = True
                cmdCh2Autoset.Enabled = False
            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.DualChannel Then
                txtCh2SetInput.Enabled = True
                txtCh2SetOutput.Enabled = True
                cmdCh2InputDown.Enabled = True
                cmdCh2InputUp.Enabled = True
                cmdCh2OutputDown.Enabled = True
                cmdCh2OutputUp.Enabled = True
                cmdNRBCh2CableLoss.Enabled = True
                cmdCh2Autoset.Enabled = True
            Else
                ' Reached only when the configuration is none of the three modes tested. The field
                ' controls then keep their previous enabled state, and only the bypass button and
                ' LEDs above have changed.
                MessageBox.Show("Channel configurration is not vali (frmMain.vb,setCh2BypassState())", "Error in codes", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            cmdCh2Bypass.Checked = True
            LedCh2Bypass.LEDState = LEDControl.LEDStates.OnGreen
            txtCh2SetInput.Enabled = False
            txtCh2SetOutput.Enabled = False
            cmdCh2InputDown.Enabled = False
            cmdCh2InputUp.Enabled = False
            cmdCh2OutputDown.Enabled = False
            cmdCh2OutputUp.Enabled = False
            cmdCh2Autoset.Enabled = False
            cmdNRBCh2CableLoss.Enabled = False

            ' Uses the same save-then-off order as channel 1, so the LED can be restored on
            ' un-bypass.
            m_iPrevCh2CableEqualizerLed = led5500Ch2CableLoss.LEDState
            led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off

        End If

    End Sub

    ''' <summary>
    ''' Reads the allowed range for one parameter of one channel and stores only the first element
    ''' of each returned array. For example, down {-20, ...} and up {10, ...} give m_CurrDownLimit =
    ''' -20 and m_CurrUpLimit = 10.
    ''' </summary>
    Private Sub setupUpDownRangeLimits(ByVal sParmID As String, ByVal iChanIndex As Integer)
        'Gets the up and down range limits from the API and stores them

        Dim dUpLimit() As Double
        Dim dDownLimit() As Double

        ' Both arrays start as Nothing and are expected to be filled by this call; the down array
        ' is passed before the up array.
        APIInterface.GetChannelParameterRanges(sParmID, iChanIndex, dDownLimit, dUpLimit, -1)
        'Check for valid down/up ranges
        If ((dDownLimit Is Nothing) Or (dUpLimit Is Nothing)) Then
            MsgBox("frmMain.setUpDownRangeLimits: Internal error occurred: API returned empty ranges.")
            ' On an empty reply, the previously stored limits stay as they were.
            Exit Sub
        End If

        m_CurrDownLimit = dDownLimit(0)
        m_CurrUpLimit = dUpLimit(0)

    End Sub

#Region "Player methods"
    ''' <summary>
    ''' Sets only the on-screen player state and PlayerState; nothing is sent to the instrument.
    ''' Image indices come in unpressed/pressed pairs (play 0/1, pause 2/3, stop 4/5), so one button
    ''' shows its pressed image in every mode except None.
    ''' </summary>
    Friend Sub SetPlayerMode(ByVal Mode As PlayerMode)
        Select Case Mode
            Case PlayerMode.None
                btnPlay.Checked = False
                btnPause.Checked = False
                btnStop.Checked = False
                btnPlay.ImageIndex = 0
                btnPause.ImageIndex = 2
                btnStop.ImageIndex = 4
                ' None clears the status text but leaves its colour unchanged.
                txtPlayerStatus.Text = ""
                m_CurrButtonDown = PlayerButtons.None


            Case PlayerMode.Playing
                btnPlay.Checked = True
                btnPause.Checked = False
                btnStop.Checked = False
                btnPlay.ImageIndex = 1
                btnPause.ImageIndex = 2
                btnStop.ImageIndex = 4
                txtPlayerStatus.Text = "Playing"
                txtPlayerStatus.ForeColor = System.Drawing.Color.LightGreen
                m_CurrButtonDown = PlayerButtons.PlayButton

            Case PlayerMode.Paused
                btnPlay.Checked = False
                btnPause.Checked = True
                btnStop.Checked = False
                btnPlay.ImageIndex = 0
                btnPause.ImageIndex = 3
                btnStop.ImageIndex = 4
                txtPlayerStatus.ForeColor = System.Drawing.Color.Yellow
                txtPlayerStatus.Text = "Paused"
                m_CurrButtonDown = PlayerButtons.PauseButton

            Case PlayerMode.Stopped
                ' Blocks the calling thread for half a second before the buttons show Stopped.
                Thread.Sleep(500)
                btnPlay.Checked = False
                btnPause.Checked = False
                btnStop.Checked = True
                btnPlay.ImageIndex = 0
                btnPause.ImageIndex = 2
                btnStop.ImageIndex = 5
                txtPlayerStatus.Text = "Stopped"
                txtPlayerStatus.ForeColor = System.Drawing.Color.Red
                m_CurrButtonDown = PlayerButtons.StopButton

        End Select
        ' PlayerState is assigned for every Mode value, including any value outside the four
        ' cases, which leaves the buttons untouched.
        PlayerState = Mode
    End Sub

#End Region

    ''' <summary>
    ''' Sets up the channel 2 frame from the selected unit's channel configuration. Single channel
    ''' disables the whole frame and shows it as bypassed, and the diversity modes dash out the
    ''' unused side. Dual mode enables only the frame-level buttons and leaves per-field enabling to
    ''' setCh2BypassState.
    ''' </summary>
    Friend Sub Chan2FrameState()
        If m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.SingleChannel Then
            ' Channel 2 cannot be viewed in single-channel mode, so the current channel view is
            ' forced back to index 0.
            m_CurrChView = 0
            fraCh2.Enabled = (False)
            cmdCh2Bypass.Enabled = (False)
            cmdCh2Autoset.Enabled = (False)
            cmdCh2Adjust.Enabled = (False)
            txtCh2SetInput.Enabled = False
            cmdCh2InputDown.Enabled = False
            cmdCh2InputUp.Enabled = False
            txtCh2SetInput.Text = ("---")
            lblCh2MeasInput.Text = ("---")
            txtCh2SetOutput.Enabled = False
            cmdCh2OutputDown.Enabled = False
            cmdCh2OutputUp.Enabled = False
            txtCh2SetOutput.Text = ("---")
            lblCh2MeasOutput.Text = ("---")
            lblCh2MeasC_N.Text = ("---")
            cmdNRBCh2CableLoss.Enabled = (False)
            led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off

            cmdCh2Bypass.Checked = True
            LedCh2Bypass.LEDState = LEDControl.LEDStates.OnGreen
        ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
            ' Only the output side is touched here; the input fields keep whatever enabled state
            ' and text they already had.
            fraCh2.Enabled = (True)
            cmdCh2Bypass.Enabled = (True)
            cmdCh2Autoset.Enabled = (True)
            cmdCh2Adjust.Enabled = (False)
            txtCh2SetOutput.Enabled = False
            cmdCh2OutputDown.Enabled = False
            cmdCh2OutputUp.Enabled = False
            txtCh2SetOutput.Text = ("---")
            lblCh2MeasOutput.Text = ("---")
            lblCh2MeasC_N.Text = ("---")
            cmdNRBCh2CableLoss.Enabled = (False)
            led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off
        ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.RxDiversityChannel Then
            ' Mirror of Tx diversity: the input side is disabled and dashed, the cable-loss button
            ' is enabled, and the LED is left as it is.
            fraCh2.Enabled = True
            cmdCh2Bypass.Enabled = True
            cmdCh2Autoset.Enabled = False
            cmdCh2Adjust.Enabled = False
            txtCh2SetInput.Enabled = False
            cmdCh2InputDown.Enabled = False
            cmdCh2InputUp.Enabled = False
            txtCh2SetInput.Text = ("---")
            lblCh2MeasInput.Text = ("---")
            cmdNRBCh2CableLoss.Enabled = (True)
        ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.DualChannel Then
            fraCh2.Enabled = (True)
            cmdCh2Bypass.Enabled = (True)
            cmdCh2Autoset.Enabled = (True)
            cmdCh2Adjust.Enabled = (True)
            cmdNRBCh2CableLoss.Enabled = (True)
        Else
            MessageBox.Show("Channel configurration is not vali (frmMain.vb,Chan2FrameState)", "Error in codes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Resets all six measured-value labels of both channels to the "---" placeholder.
    ''' </summary>
    Private Sub SetMeasuredValuesToDashes()
        lblCh1MeasInput.Text = ("---")
        lblCh1MeasOutput.Text = ("---")
        lblCh1MeasC_N.Text = ("---")
        lblCh2MeasInput.Text = ("---")
        lblCh2MeasOutput.Text = ("---")
        lblCh2MeasC_N.Text = ("---")
    End Sub

    ''' <summary>
    ''' Starts playback and reflects the result on the buttons. When not connected, it shows a
    ''' message, resets only the play button and returns True without contacting the instrument.
    ''' </summary>
    Private Function PlayerPlay() As Boolean
        Dim iChan As Integer
        Dim bResult As Boolean

        If m_HardwareManager.IsConnected = False Then
            MsgBox("Status: Not Connected.  This action can only be perfromed while " & _
                    "connected to the remote instrument." & vbCrLf & vbCrLf & _
                    "Choose Configuration -> System/Communication Setup... to set the " & _
                    "IP address of the instrument, then choose Execute -> Connect to SR5500 " & _
                    "to establish the connection.")
            btnPlay.Checked = False
            btnPlay.ImageIndex = 0
            txtPlayerStatus.Text = ""
            m_CurrButtonDown = PlayerButtons.None
            Return True
        End If

        ' Writes the same trace line once per unit index from 0 to NumberOfUnits - 1, so with
        ' three units it is logged three times.
        For iChan = 0 To (NumberOfUnits - 1)
            Trace(iChan, True, "GUI: frmMain.PlayerPlay  was called.", Utilities.TraceLevels.Medium)
        Next

        ' PlayPauseStopAll chooses between commanding the whole suite and commanding only the
        ' selected unit.
        If PlayPauseStopAll = True Then
            bResult = m_HardwareManager.PlayPDP_Suite()
        Else
            bResult = m_HardwareManager.PlayPDP(m_APIInterface.UnitNum) 'only change this channel.
        End If

        ' The green colour is applied before the result is known. On failure, SetPlayerMode(None)
        ' clears the text, so the colour does not show.
        txtPlayerStatus.ForeColor = System.Drawing.Color.LightGreen
        If bResult = True Then
            txtPlayerStatus.Text = "Playing"
            btnPlay.ImageIndex = 1
            btnPause.ImageIndex = 2
            btnStop.ImageIndex = 4
            m_CurrButtonDown = PlayerButtons.PlayButton
            btnPlay.Checked = True
            btnPause.Checked = False
            btnStop.Checked = False
        Else
            ' SetPlayerMode(None) also resets m_CurrButtonDown and sets PlayerState to None.
            SetPlayerMode(PlayerMode.None)
        End If
        ' These two lines run only on success, so a failed play leaves PlayerState as None.
        If bResult = True Then
            SetDEEAnimation(frmViewDEE.DEEAnimationStates.Playing)
            PlayerState = PlayerMode.Playing
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' Pause counterpart of PlayerPlay, with the same not-connected handling, including the return
    ''' of True.
    ''' </summary>
    Private Function PlayerPause() As Boolean
        Dim iChan As Integer
        Dim bResult As Boolean

        If m_HardwareManager.IsConnected = False Then
            MsgBox("Status: Not Connected.  This action can only be perfromed while " & _
                    "connected to the remote instrument." & vbCrLf & vbCrLf & _
                    "Choose Configuration -> System/Communication Setup... to set the " & _
                    "IP address of the instrument, then choose Execute -> Connect to SR5500 " & _
                    "to establish the connection.")
            btnPause.Checked = False
            btnPause.ImageIndex = 2
            txtPlayerStatus.Text = ""
            m_CurrButtonDown = PlayerButtons.None
            Return True
        End If


        For iChan = 0 To (NumberOfUnits - 1)
            Trace(iChan, True, "GUI: frmMain.PlayerPause  was called.", Utilities.TraceLevels.Medium)
        Next

        ' Chooses between a suite-wide and a single-unit pause in the same way as play does.
        If PlayPauseStopAll = True Then
            bResult = m_HardwareManager.PausePDP_Suite()
        Else
            bResult = m_HardwareManager.PausePDP(m_APIInterface.UnitNum) ' only change this channel.
        End If


        ' Unlike PlayerPlay, the yellow colour is applied only on success.
        If bResult = True Then
            txtPlayerStatus.ForeColor = System.Drawing.Color.Yellow
            txtPlayerStatus.Text = "Paused"
            btnPlay.ImageIndex = 0
            btnPause.ImageIndex = 3
            btnStop.ImageIndex = 4
            m_CurrButtonDown = PlayerButtons.PauseButton

            btnPlay.Checked = False
            btnPause.Checked = True
            btnStop.Checked = False
        Else
            ' As in PlayerPlay, the animation and PlayerState below are set to Paused only on
            ' success.
            SetPlayerMode(PlayerMode.None)
        End If
        If bResult = True Then
            MainMod.MainForm.SetDEEAnimation(frmViewDEE.DEEAnimationStates.Paused)
            PlayerState = PlayerMode.Paused
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Stop counterpart of PlayerPlay. The optional flag is passed unchanged to the hardware
    ''' manager's stop call in both the suite and single-unit branches.
    ''' </summary>
    Private Function PlayerStop(Optional ByVal bIgnorLockUnLocu As Boolean = False) As Boolean
        Dim bResult As Boolean
        Dim iChan As Integer

        If m_HardwareManager.IsConnected = False Then
            MsgBox("Status: Not Connected.  This action can only be perfromed while " & _
                    "connected to the remote instrument." & vbCrLf & vbCrLf & _
                    "Choose Configuration -> System/Communication Setup... to set the " & _
                    "IP address of the instrument, then choose Execute -> Connect to SR5500 " & _
                    "to establish the connection.")
            btnStop.Checked = False
            btnStop.ImageIndex = 4
            txtPlayerStatus.Text = ""
            m_CurrButtonDown = PlayerButtons.None
            Return True
        End If

        For iChan = 0 To (MainMod.NumberOfUnits - 1)
            Trace(iChan, True, "GUI: frmMain.PlayerStop  was called.", Utilities.TraceLevels.Medium)
        Next

        If PlayPauseStopAll = True Then
            bResult = m_HardwareManager.StopPDP_Suite(bIgnorLockUnLocu)
        Else
            bResult = m_HardwareManager.StopPDP(m_APIInterface.UnitNum, bIgnorLockUnLocu)
        End If

        If bResult = True Then
            txtPlayerStatus.ForeColor = System.Drawing.Color.Red
            txtPlayerStatus.Text = "Stopped"
            btnPlay.ImageIndex = 0
            btnPause.ImageIndex = 2
            btnStop.ImageIndex = 5
            m_CurrButtonDown = PlayerButtons.StopButton

            btnPlay.Checked = False
            btnPause.Checked = False
            btnStop.Checked = True
        Else
            SetPlayerMode(PlayerMode.None)
        End If
        ' Unlike play and pause, PlayerState ends as Stopped and the animation is stopped whether
        ' or not the stop succeeded. On failure, this overrides the None just set by
        ' SetPlayerMode.
        PlayerState = PlayerMode.Stopped

        Call MainMod.MainForm.SetDEEAnimation(frmViewDEE.DEEAnimationStates.Stopped)
        Return bResult
    End Function
    ''' <summary>
    ''' Puts the display into the stopped state without sending a stop to the instrument. The DEE
    ''' child view's animation is stopped directly only when that view is current, because
    ''' m_ChildView is cast to frmViewDEE.
    ''' </summary>
    Public Sub SetPlayerModeToStopped()

        If m_CurrView = ViewTypes.DEEView Then
            CType(m_ChildView, frmViewDEE).SetDEEAnimationState = frmViewDEE.DEEAnimationStates.Stopped
        End If
        SetPlayerMode(PlayerMode.Stopped)

    End Sub

    ''' <summary>
    ''' Stops the DEE child animation first when that view is shown, then runs a full PlayerStop,
    ''' which also stops the animation through SetDEEAnimation. Returns PlayerStop's result.
    ''' </summary>
    Public Function ForcePlayerStop(Optional ByVal bIgnorLockUnLocu As Boolean = False) As Boolean
        Dim bStopStatus As Boolean

        If m_CurrView = ViewTypes.DEEView Then
            CType(m_ChildView, frmViewDEE).SetDEEAnimationState = frmViewDEE.DEEAnimationStates.Stopped
        End If
        bStopStatus = PlayerStop(bIgnorLockUnLocu)

        Return bStopStatus
    End Function


#Region "Set up values functions"


    ''' <summary>
    ''' Rebuilds the current view by switching to it again.
    ''' </summary>
    Public Sub RefreshView()

        SwitchView(m_CurrView)

    End Sub

    ''' <summary>
    ''' Index 0 selects channel 1; any other value, such as 1 or -1, refreshes channel 2.
    ''' </summary>
    Public Sub RefreshSetValues(ByVal ChanIndex As Integer)
        If ChanIndex = 0 Then
            refreshCh1SetValues()
        Else
            refreshCh2SetValues()
        End If
    End Sub

    ''' <summary>
    ''' When channel 1 is not bypassed, each set-value box re-reads its own value; when bypassed,
    ''' both show "---". The cable-loss LED is only switched off here when the loss is zero and is
    ''' never switched on; refreshCh1CableLoss handles both cases.
    ''' </summary>
    Friend Sub refreshCh1SetValues()

        'Refresh set-values for ch 1
        If m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "False" Then
            txtCh1SetInput.RefreshValue()
            txtCh1SetOutput.RefreshValue()
        Else
            txtCh1SetInput.Text = "---"
            txtCh1SetOutput.Text = "---"
        End If

        ' CDbl converts the API string, so "0" or "0.0" turns the LED off. A non-numeric reply
        ' makes CDbl throw InvalidCastException.
        If CDbl(m_APIInterface.ChannelParameter("ChanCableLoss", 0, -1)) = 0 Then
            led5500Ch1CableLoss.LEDState = LEDControl.LEDStates.Off
        End If

    End Sub

    ''' <summary>
    ''' Channel 2 version of refreshCh1SetValues. The single-channel check compares the
    ''' FaderChanConfig parameter string with the converted mode, while the per-mode branches below
    ''' read m_HardwareManager.ChannelConfig.
    ''' </summary>
    Friend Sub refreshCh2SetValues()
        If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            'If ch 2 is off, there's no need to update ch2 set values
            Exit Sub
        End If

        'Refresh set-values for ch 2
        If APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "False" Then

            ' In each diversity mode only the used side is refreshed and the other shows "---". If
            ' the configuration matches none of the three modes, neither box changes.
            If m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
                txtCh2SetInput.RefreshValue()
                txtCh2SetOutput.Text = "---"
            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.RxDiversityChannel Then
                txtCh2SetInput.Text = "---"
                txtCh2SetOutput.RefreshValue()

            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.DualChannel Then
                txtCh2SetInput.RefreshValue()
                txtCh2SetOutput.RefreshValue()
            End If


        Else
            txtCh2SetInput.Text = "---"
            txtCh2SetOutput.Text = "---"

        End If

        ' As for channel 1, a zero loss turns the LED off and a non-zero loss leaves it as it is.
        If CDbl(m_APIInterface.ChannelParameter("ChanCableLoss", 1, -1)) = 0 Then
            led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off
        End If

    End Sub


    ''' <summary>
    ''' Sets the LED from the current cable loss: zero gives Off, and any other value, such as 1.5
    ''' or -2, gives OnGreenLaser.
    ''' </summary>
    Friend Sub refreshCh1CableLoss()
        If CDbl(m_APIInterface.ChannelParameter("ChanCableLoss", 0, -1)) = 0 Then
            led5500Ch1CableLoss.LEDState = LEDControl.LEDStates.Off
        Else
            led5500Ch1CableLoss.LEDState = LEDControl.LEDStates.OnGreenLaser
        End If

    End Sub

    Friend Sub refreshCh2CableLoss()
        ' Applies the same rule to channel 2 but skips it entirely in single-channel mode, leaving
        ' the LED as it is.
        If m_APIInterface.Parameter("FaderChanConfig", -1) <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then    'If ch 2 is off, there's no need to update ch2 set values
            If CDbl(m_APIInterface.ChannelParameter("ChanCableLoss", 1, -1)) = 0 Then
                led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off
            Else
                led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.OnGreenLaser
            End If
        End If

    End Sub

    ''' <summary>
    ''' Holders are indexed by unit number and keep the raw API string, unconverted.
    ''' </summary>
    ''' <summary>
    ''' frmCableLoss's OK keeps the channel's new cable loss for the selected unit.
    ''' </summary>
    Friend Sub CableLossValHolderCh1(ByVal sCableLoss As String)
        ' The slot is chosen by m_APIInterface.UnitNum at call time, so the intended unit must
        ' already be selected.
        m_CableLossValHolderCh1(m_APIInterface.UnitNum) = sCableLoss
    End Sub

    Friend Sub CableLossValHolderCh2(ByVal sCableLoss As String)
        ' Same as channel 1, using the channel 2 holder slot for the selected unit.
        m_CableLossValHolderCh2(m_APIInterface.UnitNum) = sCableLoss
    End Sub

    ''' <summary>
    ''' Copies the instrument's current cable loss into the holder slots of the selected unit only;
    ''' other units' slots are untouched.
    ''' </summary>
    Friend Sub refreshChsCableLossValueHolder()

        ' Update the m_CableLossValHolder variables.  This only affects the 
        'internal-use (holder) variables and does not effect what is displayed on the screen

        ' ch1
        m_CableLossValHolderCh1(m_APIInterface.UnitNum) = m_APIInterface.ChannelParameter("ChanCableLoss", 0, -1)

        ' ch2
        If m_APIInterface.Parameter("FaderChanConfig", -1) <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then    'If ch 2 is off, there's no need to update ch2 set values
            ' In single-channel mode the channel 2 slot is not overwritten and keeps its previous
            ' value.
            m_CableLossValHolderCh2(m_APIInterface.UnitNum) = m_APIInterface.ChannelParameter("ChanCableLoss", 1, -1)
        End If

    End Sub

#End Region

End Class
