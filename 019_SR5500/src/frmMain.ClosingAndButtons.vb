Imports TestKitCustomControlLib
Imports System.ComponentModel
Imports JalveVex.Windows.Forms.Magnetic
Imports TestKit
Imports NetIPAddress.NetIPAddress
Imports TASCommands


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Members Variables"

#End Region


#Region "Close Form"

    ''' <summary>
    ''' Mono's Close validates every control of the closing window, the views' included; Windows
    ''' validates only the one with the focus.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' When there are unsaved changes, the form is made topmost so the prompt is not hidden. It
        ' is only reset when the close is cancelled, because on Yes the form goes away.
        If m_APIInterface.IsDirty = True Then
            TopMost = True
            If MsgBox("Changes have not been saved. Do you wish to proceed?" & vbNewLine, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                TopMost = False
                e.Cancel = True
                Return
            Else
                e.Cancel = False
            End If
        Else
            e.Cancel = False
        End If

        ' Disallow the user from interacting with the main window as we close

        UILock = True

        ' Each teardown step has its own Try so a failure in one does not skip the ones after it.
        Try
            Dim UnitIndex As Integer
            Dim i As Integer

            ' Trace the call

            For UnitIndex = 0 To NumberOfUnits - 1

                ' One trace entry per unit, indices 0 to NumberOfUnits - 1.
                Utilities.Trace(UnitIndex, True, "***   Close the TestKit   ***", Utilities.TraceLevels.Medium)

            Next UnitIndex

            ' Indicate that the main form is no longer open and that a new main
            ' form may be opened if necessary.

            IsMainFormOpen = False

            'Dispose shows 
            Try
                ' Null entries are skipped, as is an array that is Nothing or empty.
                If Not m_frmShow Is Nothing Then
                    If m_frmShow.Length <> 0 Then
                        For i = 0 To m_frmShow.Length - 1
                            If Not m_frmShow(i) Is Nothing Then
                                m_frmShow(i).Close()
                            End If
                        Next i
                    End If

                End If
            Catch ex As Exception
                MessageBox.Show("Error in disposing the Log window" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace + vbCrLf + ex.Source)
            End Try

            'Dispose the RealTimeManager

            Try
                'RealTimeManager, ConnectionManager, ExecutionManager
                Console.WriteLine("******GUI(it's Closed at this point)******- >  Enter m_APIInterface.HardwareManager.ApplicationIsEnding()")
                ' A failure here is only written to the console so closing still goes ahead.
                m_APIInterface.HardwareManager.ApplicationIsEnding()

            Catch ex As Exception
                Console.WriteLine("------GUI(it's Closed at this point)------- >  m_APIInterface.HardwareManager.ApplicationIsEnding()" & vbCrLf & ex.ToString)
            End Try

            'Dispose the ProgressBar

            Me.finishProgressBar()

            'Dispose the CoupledParamMessage

            If Not Utilities.m_frmCoupledParamMessage Is Nothing Then
                Utilities.m_frmCoupledParamMessage.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("error in closing the main form" + vbCrLf + ex.ToString)
        End Try

    End Sub

    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        For UnitIndex As Integer = 0 To NumberOfUnits - 1

            Console.WriteLine("Unit " & UnitIndex.ToString & "  :+++++ GUI Closed ++++++")

        Next UnitIndex

        Me.Dispose()

    End Sub

#End Region

#Region "Player, ST, NumInput Views Switching Methods"

    'Table View
    Private Sub cmdTableView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTableView.Click
        SwitchView(ViewTypes.TableView)
    End Sub

    Private Sub cmdPlayerView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPlayerView.Click
        SwitchView(ViewTypes.PlayerView)
    End Sub

  
    Private Sub cmdInterferenceEditor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdInterferenceEditor.Click
        SwitchView(ViewTypes.InterferenceEditor)
    End Sub


#Region "DEE_System_ModelView"

    Private Sub cmdDEE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDEE.Click
        SwitchView(ViewTypes.DEEView)
    End Sub


    Private Sub cmdNRs3dbSysMod_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNRs3dbSysMod.Click
        SwitchView(ViewTypes.SystemModeView)
    End Sub


#End Region

    Private Sub cmdDebugTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDebugTable.Click

        SwitchView(ViewTypes.SecretView)

    End Sub

    Private Sub cmdDebugFormSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDebugFormSize.Click
        If MsgBox("MainForm.Top=" + Me.Top.ToString + ", MainForm.Left=" + Me.Left.ToString + ", MainForm.Width=" + Me.Width.ToString + ", MainForm.Height=" + Me.Height.ToString + vbCrLf + vbCrLf + "Do you want to go to shipping laptop size?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Restored from maximized first so the new width and height take effect on screen.
            Me.WindowState = FormWindowState.Normal
            MainForm.Width = 1288
            MainForm.Height = 778
        End If

    End Sub

    Private Sub cmdDebugPDPSample_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDebugPDPSample.Click
        ' Real time managers are indexed by unit number.
        m_RealTimeManager(m_APIInterface.UnitNum).PDPRefreshThread.DumpNextPDPSample()
    End Sub

#End Region

#Region "Alc"

    'a handler for both left autoset and right autoset  buttons. 
    Private Sub cmdAutoset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCh1Autoset.Click, cmdCh2Autoset.Click
        ' Autoset needs a live connection. Channel 1 is passed as index 0 and channel 2 as index
        ' 1.
        If (m_HardwareManager.IsConnected) Then
            UILock = True
            If sender Is cmdCh1Autoset Then
                Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: frmMain.cmdAutoset.Click  was called on Channel 1", Utilities.TraceLevels.Medium)
                m_HardwareManager.PerformAutoset(0, m_APIInterface.UnitNum)

            Else
                Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: frmMain.cmdAutoset.Click  was called on Channel 2", Utilities.TraceLevels.Medium)
                m_HardwareManager.PerformAutoset(1, m_APIInterface.UnitNum)
            End If
        Else
            MsgBox("Status: Not Connected.  This action can only be perfromed while connected to the remote instrument." & vbCrLf & vbCrLf & "Choose Configuration -> System/Communication Setup... to set the IP address of the instrument, then choose Execute -> Connect to SR5500 to establish the connection.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

    End Sub

#End Region

#Region "Adjust Carrier Frequency"

    Private Sub cmdCh1Adjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCh1Adjust.Click

        Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: frmMain.cmdCh1Adjust.Click: event fired.", Utilities.TraceLevels.Medium)
        Dim frmShowCh1 As New SR5500.frmAdjustCarrier(0, m_HardwareManager, m_APIInterface.UnitNum)
        ' Modal, so the carrier frame and the view are refreshed only after the dialog closes and
        ' pick up whatever it changed.
        frmShowCh1.ShowDialog()
        frmShowCh1.Dispose()
        refreshCh1CarrierFrame()
        MainForm.RefreshView()
    End Sub

    Private Sub cmdCh2Adjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCh2Adjust.Click

        Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: frmMain.cmdCh2Adjust.Click: event fired.", Utilities.TraceLevels.Medium)
        ' Channel 2 uses index 1; otherwise the same as channel 1.
        Dim frmShowCh2 As New SR5500.frmAdjustCarrier(1, m_HardwareManager, m_APIInterface.UnitNum)
        frmShowCh2.ShowDialog()
        frmShowCh2.Dispose()
        refreshCh2CarrierFrame()
        MainForm.RefreshView()
    End Sub

#End Region

#Region "Bypass"

    Private Sub cmdCh1Bypass_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCh1Bypass.Click
        Try

            ' The button and the UI stay locked while the toggle runs; Finally restores both even
            ' if a parameter write throws.
            cmdCh1Bypass.Enabled = False
            UILock = True

            ' Bypass is stored as the strings "True" and "False". Any value other than "True"
            ' counts as not bypassed and is toggled to "True".
            If m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "True" Then
                m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "False"

            Else
                m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "True"

            End If

            BypassCh1Clicked()


        Finally
            cmdCh1Bypass.Enabled = True
            UILock = False

        End Try

    End Sub

    'sub routine for bypassing the other channel
    Friend Sub BypassCh1Clicked()

        If m_HardwareManager.IsConnected Then
            UILock = True
        End If


        ' In Rx or Tx diversity mode both channels share one bypass state, so channel 2 is forced
        ' to match channel 1 and redrawn. In any other mode only channel 1 changes.
        If m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "False" Then
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
            OrElse m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then

                m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "False"


                setCh2BypassState()
                refreshCh2SetValues()
            End If

        Else
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
            OrElse m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then

                m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "True"

                setCh2BypassState()
                refreshCh2SetValues()

            End If
        End If

        'Well, first Update Audiotext "BYPASS" with underline on the GUI
        setCh1BypassState()

        'Now also update all the setvalues on the GUI to match the current bypassed state
        refreshCh1SetValues()

        ' Also reset by the click handler's Finally, but this sub can be called on its own and
        ' must release the lock itself.
        UILock = False

    End Sub

    Private Sub cmdCh2Bypass_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCh2Bypass.Click

        Try

            cmdCh2Bypass.Enabled = False
            UILock = True

            If m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "True" Then
                m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "False"

            Else
                m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "True"

            End If

            BypassCh2Clicked()

        Finally
            cmdCh2Bypass.Enabled = True
            UILock = False

        End Try

    End Sub


    'sub routine for bypassing the other channel
    Friend Sub BypassCh2Clicked()

        If m_HardwareManager.IsConnected Then
            UILock = True
        End If

        ' Mirror of BypassCh1Clicked: in a diversity mode channel 1 follows channel 2.
        If m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "False" Then
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
                OrElse m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then

                m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "False"

                setCh1BypassState()
                refreshCh1SetValues()

            End If

        Else
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
            OrElse m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then

                m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "True"

                setCh1BypassState()
                refreshCh1SetValues()

            End If
        End If
        'now Update Audiotext "BYPASS" with underline on the GUI
        setCh2BypassState()

        'Now also update all the setvalues on the GUI to match the current bypassed state
        refreshCh2SetValues()

        UILock = False

    End Sub

#End Region

#Region "Input/Output Level"

#Region "Get_Handler"
    Private Sub txtSetInputOutput_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles txtCh1SetInput.ParamValueRequested, txtCh1SetOutput.ParamValueRequested, txtCh2SetInput.ParamValueRequested, txtCh2SetOutput.ParamValueRequested
        'Interface control method get values for the LEVEL
        Select Case True
            Case sender Is txtCh1SetInput Or sender Is txtCh1SetOutput
                e.Value = m_APIInterface.ChannelParameter(e.ParmID, 0, -1)
            ' In single channel mode channel 2 requests are left unanswered, and e.Value keeps
            ' whatever the control passed in.
            Case (sender Is txtCh2SetInput Or sender Is txtCh2SetOutput) AndAlso m_APIInterface.Parameter("FaderChanConfig", -1) <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                e.Value = Me.m_APIInterface.ChannelParameter(e.ParmID, 1, -1)
        End Select

    End Sub
#End Region

#Region "Set_Handler"
    Private Sub txtSetInputOutput_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtCh1SetInput.ParamValueChanged, txtCh1SetOutput.ParamValueChanged, txtCh2SetInput.ParamValueChanged, txtCh2SetOutput.ParamValueChanged
        ' Stays 0 (channel 1) if the sender matches neither pair.
        Dim intPath As Integer
        Try
            Me.UILock = True

            'Interface control method set values for the LEVEL
            Select Case True
                Case sender Is txtCh1SetInput Or sender Is txtCh1SetOutput
                    intPath = 0
                Case sender Is txtCh2SetInput Or sender Is txtCh2SetOutput
                    intPath = 1
            End Select

            'This communicates with the APIInterface
            Me.m_APIInterface.ChannelParameter(e.ParmID, intPath, -1) = e.NewValue

            ' WasValid reflects the set just made, so it must be read before any other parameter
            ' call.
            e.WasValid = Me.m_APIInterface.WasValid
            If e.WasValid = True Then
                'update the value in case it got adjusted (e.g. rounded)
                e.NewValue = Me.m_APIInterface.ChannelParameter(e.ParmID, intPath, -1)
            End If

        Finally
            '2009: CS asked that the levels on in the main GUI reflect what the
            ' unit is actually doing rather than reacting to keystrokes.  This
            ' means it is not possible to setup a target level before an 
            ' autoset has been performed.  Fine tuning becomes a multistep 
            ' process of autoset/adjust, setup level, get levels to adjust/other
            ' channel which the customer needs to do anyway.

            If (sender Is txtCh1SetOutput Or sender Is txtCh2SetOutput) Then

                ' In Finally, so the output level change is reported even when the value was
                ' rejected or the set threw.
                MainForm.InformSetOutputLevelChanged()

            End If

            Me.UILock = False
        End Try
    End Sub

#End Region
#End Region

#Region "Player"

#Region "Start"
    'play/pause/stop Button on Clicks
    '
    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        ' A click on the button that is already active is ignored so the player is not restarted.
        If Not (m_CurrButtonDown = PlayerButtons.PlayButton) Then
            PlayerPlay()
        End If
    End Sub

    Private Sub btnPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPause.Click
        If Not (m_CurrButtonDown = PlayerButtons.PauseButton) Then
            PlayerPause()
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        If Not (m_CurrButtonDown = PlayerButtons.StopButton) Then
            PlayerStop(False)

        End If
    End Sub

#End Region

#Region "Handler for keeping the up/down timer going"
    ''' <summary>
    ''' Runs every interval while an arrow is held. The first tick comes after 1000 ms and drops to
    ''' 500 ms. After 4 ticks at 500 ms (2 seconds) it drops to 100 ms, about 10 steps a second,
    ''' until the timer is stopped. The Static counter keeps its value between ticks and is reset
    ''' whenever the interval changes.
    ''' </summary>
    Private Sub timerUpDownArrows_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerUpDownArrows.Tick
        Static timerCounter As Integer
        Select Case timerUpDownArrows.Interval
            Case 1000   ' 1 second interval, standard change back to the 1/2 second interval
                timerUpDownArrows.Interval = 500
                timerCounter = 0
            Case 500    ' 1/2 second interval speed up only after 2 seconds 
                timerCounter = timerCounter + 1
                If timerCounter = 4 Then
                    timerUpDownArrows.Interval = 100
                    timerCounter = 0
                End If
            Case Else   ' Already the speed required, no change
                ' Do Nothing
        End Select

        'Check if we are at the up arrow limit
       
        'Somehow higher limit of +2 KHz is allowed to go with cudisabled. Changed it as case when it crosses its limit should not change texts.
        'So if passing either high or low set the timer enabled to false which stops at +2k(in fine its upto 2k).
        If ((CDbl(m_CurrUpDownDisplay.Text) + m_UpDownValue) > (m_CurrUpLimit)) Or ((CDbl(m_CurrUpDownDisplay.Text) + m_UpDownValue) < (m_CurrDownLimit)) Then
            timerUpDownArrows.Enabled = False
        Else
            ' Rounded to two decimals on every step, so the next tick starts from the rounded
            ' value.
            m_CurrUpDownDisplay.Text = Format(CDbl(m_CurrUpDownDisplay.Text) + m_UpDownValue, "0.00")
        End If

    End Sub
#End Region

#End Region


End Class
