' Turns measurement snapshots taken from a shared queue into display strings for two channels and
' posts them to the main form through BeginInvoke. UpdateMeasurements drives each pass: before any
' post exists it loads default settings and processes the queue; once the previous post has
' completed, EndInvoke returns the form's ResponseToMeasVal, which then steers trigger marking,
' C/N units, noise and DEE handling in UpdateMeasuredValues. setDelegateFunc must run before the
' first pass because the post uses the form and delegate it stores. The fader and interferer
' objects are locked while C/N is derived, and the display arrays keep their text between passes.
Imports SR5500.Utilities
Imports SR5500CustomControlLib.LEDControl
Imports Miroria.WirelessChEmulator

Public Class clsPeriodicUpdate
    Private m_UpdateQueue As Queue
    Private m_UpdateControls As RealTimeManager.UpdateControlsStructure
    ''' <summary>
    ''' Guards m_UpdateControls so a read never interleaves with an assignment from another thread.
    ''' </summary>
    Private ReadOnly m_UpdateControlsLock As New Object
    ''' <summary>
    ''' Set once a play-once stop has been requested for the current loop number, so
    ''' SetPlayerModeToStopped is not called again for the same increment.
    ''' </summary>
    Private m_bDEELoopOnceWentToStop As Boolean = False
    ''' <summary>
    ''' Last DEE loop number acted on; it starts at 1, so a snapshot reporting loop 2 is the first
    ''' to trigger a play-once stop.
    ''' </summary>
    Private m_iDEELastLoopNum As Integer = 1
    Private m_iUnitNum As Integer
    ''' <summary>
    ''' Indexes 0 and 1 hold the interferers for the two channels, each locked while its C/N is
    ''' formatted.
    ''' </summary>
    Private m_InterfererChX(1) As clsInterferer

    Private m_AreWeInDEEMode As Boolean
    Private AreWeInDEEMode_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private m_IsDEEInPlayOnceMode As Boolean
    Private IsDEEInPlayOnceMode_ReadWriteLock As New System.Threading.ReaderWriterLock

    Public Property UpdateControls() As RealTimeManager.UpdateControlsStructure
        Get
            SyncLock m_UpdateControlsLock
                Return m_UpdateControls
            End SyncLock
        End Get
        Set(ByVal NewVal As RealTimeManager.UpdateControlsStructure)
            SyncLock m_UpdateControlsLock
                m_UpdateControls = NewVal
            End SyncLock
        End Set
    End Property

    Public Sub New(ByVal ptrUpdateQueue As Queue, ByVal ptrUpdateSignal As Threading.AutoResetEvent, ByVal ptrFader As Instrument, ByVal ptrInterfererCh1 As clsInterferer, ByVal ptrInterfererCh2 As clsInterferer, ByVal iUnitNum As Integer)
        m_ReceiveSignal = ptrUpdateSignal
        m_UpdateQueue = ptrUpdateQueue
        m_Fader = ptrFader
        m_InterfererChX(0) = ptrInterfererCh1
        m_InterfererChX(1) = ptrInterfererCh2
        m_iUnitNum = iUnitNum
        ' One no-trigger counter per display channel; the fixed-size display arrays are already
        ' allocated by their field declarations when this body runs.
        ReDim NumNoTrigs(m_sMeasInputPower.Length - 1)
    End Sub
    Protected m_ReceiveSignal As Threading.AutoResetEvent
    Protected m_Fader As Instrument

    Private Const TRACE_LEVEL As Integer = 1
    Private Const MAX_NUM_OF_CH As Integer = 1

    ''' <summary>
    ''' Target of BeginInvoke, set by setDelegateFunc.
    ''' </summary>
    Private m_dlgtRefreshMeasuredValuse As refreshMeasuredValuse_Delegate
    ''' <summary>
    ''' Handle of the most recent BeginInvoke; UpdateMeasurements processes again only once it has
    ''' completed.
    ''' </summary>
    Private m_ar As IAsyncResult
    Private m_ThreadGotRestarted As Boolean = False

    ''' <summary>
    ''' Settings returned by the form through EndInvoke; before the first reply,
    ''' InitResponseToMeasVal fills in defaults.
    ''' </summary>
    Private m_ResponseToMeasVal As RealTimeManager.ResponseToMeasVal = Nothing
    ''' <summary>
    ''' Per-channel display texts persist between passes, so a no-trigger reading can re-mark the
    ''' previous value instead of replacing it.
    ''' </summary>
    Private m_sMeasInputPower(1) As String
    Private m_sMeasInputPowerForeColor(1) As System.Drawing.Color
    Private m_sMeasOutputPower(1) As String
    Private m_sMeasC_NRatio(1) As String
    Private m_lsOverload(1) As LEDStates

    Private m_sSequenceTimeDisplay As String
    Private m_sSetInputPower(1) As String
    Private m_sSetOutputPower(1) As String
    Private m_sDEEStateNum As String
    Private m_sDEELoopNum As String

    Private m_ptrMainForm As Form
    ''' <summary>
    ''' Consecutive no-trigger readings per channel, driving the input-power text colour.
    ''' </summary>
    Private NumNoTrigs() As Integer
    ''' <summary>
    ''' Held as a field: when the queue is empty, the snapshot from the previous pass stays here and
    ''' is formatted again.
    ''' </summary>
    Private objPeriodicUpdate As PeriodicUpdate
    ''' <summary>
    ''' Loop counter of UpdateMeasuredValues, kept at class level.
    ''' </summary>
    Private i As Integer

    ''' <summary>
    ''' Takes one snapshot off the queue and, for each channel it lists, rebuilds that channel's
    ''' texts from the snapshot and the form's last reply, then posts all texts to the form.
    ''' </summary>
    Private Sub UpdateMeasuredValues()
        Try
            Try
                Dim iIndex As Integer = 0
                If m_UpdateQueue.Count = 0 Then
                    Trace(m_iUnitNum, True, "GUI: PeriodicUpdateThread.ThreadBody:  (Warning) Receive Signal received " & _
                          "but the queue was empty", TraceLevels.Medium)
                End If
                If m_UpdateQueue.Count > 0 Then
                    objPeriodicUpdate = m_UpdateQueue.Dequeue
                Else
                    Trace(m_iUnitNum, True, "GUI: PeriodicUpdateThread.ThreadBody:  Queue is empty - Ignoring", TraceLevels.Medium)
                End If



                ' A snapshot missing input, output or overload values is skipped whole; otherwise
                ' the loop runs over as many channels as InputPower holds, and the other lists are
                ' indexed by the same i.
                If Not objPeriodicUpdate Is Nothing AndAlso _
                                objPeriodicUpdate.InputPower.Count > 0 _
                                AndAlso objPeriodicUpdate.OutputPower.Count > 0 _
                                AndAlso objPeriodicUpdate.IsOverloaded.Count > 0 Then


                    For i = 0 To objPeriodicUpdate.InputPower.Count - 1


                        ' In triggered mode a reading at or below -120 counts as no trigger, and
                        ' the last value stays on screen with its marker changed.
                        If m_ResponseToMeasVal.bIsMeasModeTriggered(i) = True Then
                            If CType(objPeriodicUpdate.InputPower(i), Double) <= -120 Then
                                ' Example: "T: -35.20" becomes "T? -35.20", while text not
                                ' starting with T, such as "---", gets "T? " in front.
                                If Not String.IsNullOrEmpty(m_sMeasInputPower(i)) AndAlso m_sMeasInputPower(i)(0) = CType("T", String) Then
                                    m_sMeasInputPower(i) = m_sMeasInputPower(i).Replace(":", "?")
                                Else
                                    m_sMeasInputPower(i) = "T? " & m_sMeasInputPower(i)
                                End If
                                ' Colour by run length: misses 1 to 3 stay light green, 4 to 19
                                ' turn yellow and 20 onward red; the fifth consecutive miss gives
                                ' 5, so yellow.
                                NumNoTrigs(i) += 1
                                If NumNoTrigs(i) >= 20 Then
                                    m_sMeasInputPowerForeColor(i) = System.Drawing.Color.Red
                                ElseIf NumNoTrigs(i) >= 4 Then
                                    m_sMeasInputPowerForeColor(i) = System.Drawing.Color.Yellow
                                Else
                                    m_sMeasInputPowerForeColor(i) = System.Drawing.Color.LightGreen
                                End If
                            Else
                                ' A triggered reading above -120 ends the run, so the next miss
                                ' counts from 1 again.
                                NumNoTrigs(i) = 0
                                m_sMeasInputPowerForeColor(i) = System.Drawing.Color.LightGreen
                                m_sMeasInputPower(i) = "T: " + Format(objPeriodicUpdate.InputPower(i), "0.00")
                            End If
                        Else
                            ' In untriggered mode the counter is left alone and a reading at the
                            ' -120 floor shows as "---".
                            m_sMeasInputPowerForeColor(i) = System.Drawing.Color.LightGreen
                            If CType(objPeriodicUpdate.InputPower(i), Double) <= -120 Then
                                m_sMeasInputPower(i) = "---"
                            Else
                                m_sMeasInputPower(i) = Format(objPeriodicUpdate.InputPower(i), "0.00")
                            End If
                        End If


                        'Print to Screen
                        If CType(objPeriodicUpdate.OutputPower(i), Double) <= -120 _
                            Or CType(objPeriodicUpdate.SetOutputPower(i), Double) - CType(objPeriodicUpdate.OutputPower(i), Double) > 70 Then
                            ' Output shows "---" at or below -120 or when more than 70 dB under
                            ' its set value; set -10 and measured -85 differ by 75. Or evaluates
                            ' both sides, so SetOutputPower(i) is read even when the floor alone
                            ' decides.
                            m_sMeasOutputPower(i) = "---"
                            m_sMeasC_NRatio(i) = "---"
                        Else
                            Dim dNoisePower As Double
                            Dim dCtoNValue As Double
                            Dim sCurrentIntfUnits As String
                            m_sMeasOutputPower(i) = Format(objPeriodicUpdate.OutputPower(i), "0.00")

                            Try
                                ' The fader is locked first, then the channel's interferer, and
                                ' both stay held while the reply values are read and formatted.
                                SyncLock (m_Fader)
                                    If m_ResponseToMeasVal.bIsNoiseOn(i) Then
                                        ' Noise power is set output minus the configured C/N, and
                                        ' measured C/N is measured output minus that noise: set
                                        ' -20 with C/N 10 gives noise -30, so measured -21 gives
                                        ' 9.00.
                                        dNoisePower = CType(objPeriodicUpdate.SetOutputPower(i), Double) - m_ResponseToMeasVal.dCToNRatioVal(i)
                                        dCtoNValue = CType(objPeriodicUpdate.OutputPower(i), Double) - dNoisePower
                                        Try
                                            SyncLock m_InterfererChX(i)

                                                sCurrentIntfUnits = m_ResponseToMeasVal.sInterfererPowerUnits(i)
                                                Select Case sCurrentIntfUnits
                                                    Case "C/N"
                                                        m_sMeasC_NRatio(i) = Format(dCtoNValue, "0.00")
                                                    Case "C/No" 'Convert from C/N to C/No.
                                                        ' C/No adds 10 log10 of the receiver bandwidth; 9 dB
                                                        ' with bandwidth 1000000 gives 9 + 60 = 69.00.
                                                        m_sMeasC_NRatio(i) = Format((dCtoNValue + (10 * Math.Log10(m_ResponseToMeasVal.dReceiverBandwidth(i)))), "0.00")
                                                    Case "Eb/No"    'Convert from C/N to Eb/No.
                                                        ' Eb/No adds 10 log10 of bandwidth over bit rate;
                                                        ' bandwidth 1000000 and bit rate 100000 turn 9 dB
                                                        ' into 19.00.
                                                        m_sMeasC_NRatio(i) = Format((dCtoNValue + (10 * Math.Log10((m_ResponseToMeasVal.dReceiverBandwidth(i) / m_ResponseToMeasVal.dBitRate(i))))), "0.00")
                                                    Case Else
                                                        ' Any other unit string leaves the previous C/N text
                                                        ' in place and raises a dialog on every pass that
                                                        ' reaches it.
                                                        MessageBox.Show("This mode of C/N is not defined in the periodicUpdate Thread -> ThreadBody", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End Select
                                            End SyncLock
                                        Catch Ex As Exception
                                            ' Exceptions here are shown and swallowed, so the
                                            ' overload, DEE and set-value steps below still run
                                            ' for this channel.
                                            MessageBox.Show("Error In real time Thread" & vbCrLf & _
                                                            "Error in reading the Units of Parameters" & vbCrLf & _
                                                            Ex.ToString())
                                        End Try
                                    Else
                                        ' With noise off there is no noise reference, so no C/N
                                        ' can be derived.
                                        m_sMeasC_NRatio(i) = "---"
                                    End If
                                End SyncLock
                            Catch ex As Exception
                                MessageBox.Show("Error In real time Thread" & vbCrLf & _
                                                "Error in Locking the API Interface" & _
                                                ex.ToString())
                            End Try
                        End If

                        If CType(objPeriodicUpdate.IsOverloaded(i), Boolean) = True Then
                            m_lsOverload(i) = LEDStates.Overload
                        Else
                            m_lsOverload(i) = LEDStates.NoOverload
                        End If

                        ' This block sits inside the channel loop, so with two channels it runs
                        ' twice per snapshot against the same loop number.
                        If m_ResponseToMeasVal.bIsDEEActive Then
                            Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: IsDEEInPlayOnceMode=" & _
                                  m_ResponseToMeasVal.bIsDEEInPlayOnceMode.ToString & ", objPeriodicUpdate.DEELoopNum=" & _
                                  objPeriodicUpdate.DEELoopNum.ToString() & ", m_iDEELastLoopNum=" & _
                                  m_iDEELastLoopNum.ToString(), TraceLevels.Medium)

                            ' Play-once only: the player is stopped when the snapshot's loop
                            ' number is exactly one past the last one acted on.
                            If m_ResponseToMeasVal.bIsDEEInPlayOnceMode Then

                                ' Example: last is 1 and the snapshot reports 2, so the player
                                ' stops and last becomes 2; a later check still at 2 takes the
                                ' Else branch and clears the flag.
                                If objPeriodicUpdate.DEELoopNum = m_iDEELastLoopNum + 1 Then
                                    Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: DEELoopNum just incremented.", TraceLevels.Medium)
                                    If Not m_bDEELoopOnceWentToStop Then
                                        Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: Setting DEELoopOnceWentToStop to True", TraceLevels.Medium)
                                        m_bDEELoopOnceWentToStop = True
                                        Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: Calling .ForcePlayerStop", TraceLevels.Medium)
                                        MainForm.SetPlayerModeToStopped()
                                        Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: Incrementing DEELastLoopNum", TraceLevels.Medium)
                                        m_iDEELastLoopNum += 1
                                    Else
                                        Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: We will not call .ForcePlayerStop because DEELoopOnceWentToStop flag was already set.", TraceLevels.Medium)
                                    End If
                                ElseIf objPeriodicUpdate.DEELoopNum < m_iDEELastLoopNum Then
                                    ' A loop number below the last one, as after a restart,
                                    ' resynchronises: last takes the reported value and the flag
                                    ' clears.
                                    Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: DEELoopNum was reset back to " + objPeriodicUpdate.DEELoopNum.ToString() + ", resetting DEELastLoopNum also.", TraceLevels.Medium)
                                    m_iDEELastLoopNum = objPeriodicUpdate.DEELoopNum
                                    m_bDEELoopOnceWentToStop = False
                                Else
                                    ' Equal numbers, and jumps of more than one such as 1 to 3,
                                    ' land here: no stop is issued and the last number stays
                                    ' unchanged.
                                    Trace(m_iUnitNum, False, "GUI: PeriodicUpdateThread.ThreadBody: DEELoopNum did not increment yet, so set LoopOnceWentToStop to False.", TraceLevels.Medium)
                                    m_bDEELoopOnceWentToStop = False
                                End If
                            End If
                            ' Loop and state texts update only while DEE is active; otherwise
                            ' their last values are posted unchanged.
                            m_sDEELoopNum = objPeriodicUpdate.DEELoopNum.ToString
                        End If
                        If m_ResponseToMeasVal.bIsDEEActive Then
                            m_sDEEStateNum = objPeriodicUpdate.DEEStateNum.ToString
                        End If

                        ' Set values are optional per channel; when absent, the previous text for
                        ' that channel is posted again.
                        If i < objPeriodicUpdate.SetInputPower.Count Then
                            m_sSetInputPower(i) = Format(objPeriodicUpdate.SetInputPower(i), "0.00")
                        End If

                        If i < objPeriodicUpdate.SetOutputPower.Count Then
                            ' A set output at or below -120 shows as "---", matching the
                            ' measured-output floor.
                            If CType(objPeriodicUpdate.SetOutputPower(i), Double) > -120 Then
                                m_sSetOutputPower(i) = Format(objPeriodicUpdate.SetOutputPower(i), "0.00")
                            Else
                                m_sSetOutputPower(i) = "---"
                            End If
                        End If

                        ' Posted once per channel iteration, each carrying both channels' current
                        ' texts; m_ar keeps only the last handle, whose EndInvoke result becomes
                        ' the next ResponseToMeasVal.
                        m_ar = m_ptrMainForm.BeginInvoke(m_dlgtRefreshMeasuredValuse, m_sMeasInputPower(0), _
                          m_sMeasInputPower(1), m_sMeasInputPowerForeColor(0), m_sMeasInputPowerForeColor(1), _
                          m_sMeasOutputPower(0), m_sMeasOutputPower(1), m_sMeasC_NRatio(0), m_sMeasC_NRatio(1), _
                          m_lsOverload(0), m_lsOverload(1), m_sSequenceTimeDisplay, m_sDEELoopNum, m_sDEEStateNum, _
                          m_sSetInputPower(0), m_sSetInputPower(1), m_sSetOutputPower(0), m_sSetOutputPower(1), m_iUnitNum)
                    Next
                End If
            Finally
            End Try
        Catch ex As Exception
            ' An abort is recognised by its exception type and kept out of the trace.
            If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                Trace(m_iUnitNum, True, "GUI: PeriodicUpdateThread.ThreadBody:  Fatal error occurred in " & _
                      "PeriodicUpdateThread: " & ex.ToString(), TraceLevels.Medium)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Called when the thread body starts: the measured values go to the main window's
    ''' refreshMeasuredvalues through BeginInvoke.
    ''' </summary>
    Friend Sub setDelegateFunc()
        ' UpdateMeasuredValues posts through both fields, so this has to run before the first
        ' pass.
        m_ptrMainForm = MainForm
        m_dlgtRefreshMeasuredValuse = AddressOf MainForm.refreshMeasuredvalues
    End Sub

    ''' <summary>
    ''' Defaults for the first pass, which runs before the form has returned any reply: two
    ''' channels, untriggered, noise off and DEE off.
    ''' </summary>
    Private Sub InitResponseToMeasVal()
        Dim i As Integer

        m_ptrMainForm = MainForm
        Const max_ch_index As Integer = 1
        ' Only these four arrays are sized; bandwidth and bit rate are read only with noise on,
        ' which these defaults turn off.
        ReDim m_ResponseToMeasVal.bIsMeasModeTriggered(max_ch_index)
        ReDim m_ResponseToMeasVal.bIsNoiseOn(max_ch_index)
        ReDim m_ResponseToMeasVal.dCToNRatioVal(max_ch_index)
        ReDim m_ResponseToMeasVal.sInterfererPowerUnits(max_ch_index)
        For i = 0 To max_ch_index
            m_ResponseToMeasVal.bIsMeasModeTriggered(i) = False
            m_ResponseToMeasVal.bIsNoiseOn(i) = False
            m_ResponseToMeasVal.dCToNRatioVal(i) = 0
            m_ResponseToMeasVal.sInterfererPowerUnits(i) = "CToN"
        Next
        m_ResponseToMeasVal.bIsDEEActive = False
        m_ResponseToMeasVal.bIsDEEInPlayOnceMode = False
    End Sub

    ''' <summary>
    ''' Entry point for each pass, choosing what to do from the state of the last post.
    ''' </summary>
    Friend Sub UpdateMeasurements()
        Try
            ' No post yet, so processing starts only when something is queued.
            If m_ar Is Nothing Then
                If m_UpdateQueue.Count > 0 Then
                    ' On this branch the existing ResponseToMeasVal is kept instead of being reset
                    ' to defaults.
                    If m_ThreadGotRestarted Then
                        Console.WriteLine("%%%%%%m_ThreadGotRestarted :" + System.AppDomain.GetCurrentThreadId().ToString + "--" + System.AppDomain.CurrentDomain.ToString)
                        UpdateMeasuredValues()
                        m_ThreadGotRestarted = False
                    Else
                        Console.WriteLine("#######Init" + System.AppDomain.GetCurrentThreadId().ToString + "--" + System.AppDomain.CurrentDomain.ToString)
                        InitResponseToMeasVal()
                        UpdateMeasuredValues()
                    End If
                End If
            ElseIf m_ar.IsCompleted Then
                ' The previous post has finished, so its return value, the form's current
                ' settings, is collected before the next snapshot is formatted; while a post is
                ' still pending neither branch runs and snapshots wait in the queue.
                m_ResponseToMeasVal = m_ptrMainForm.EndInvoke(m_ar)
                UpdateMeasuredValues()
            End If
        Catch ex As Exception
            ' Unit numbers are zero-based here and shown one-based.
            If IsMainFormOpen Then
                MessageBox.Show("Unit# : " & (m_iUnitNum + 1).ToString() + vbCrLf + "GUI is open" + vbCrLf + ex.ToString())
            Else
                MessageBox.Show("GUI is NOT open" & vbCrLf + ex.ToString())
            End If
        End Try
    End Sub

End Class
