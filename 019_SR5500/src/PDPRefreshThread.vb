Imports System.Threading

''' <summary>
''' Worker that drains the queued PDPSample objects for one unit, paces their display with a
''' TimerThread, trims any backlog and refreshes the PDP displays. Only the unit whose number equals
''' ReceiveThread.CurrentUnitNum consumes samples; the others clear their queue and block.
''' </summary>
Public Class PDPRefreshThread
    Inherits SR5500.ReceiveThread

    Private m_SampleQueue As Queue

    Private m_bPDPActive As Boolean = False
    Private m_iActivePDPDisplayIndex As Integer = 0
    Private m_DisplayList As ArrayList
    Private m_dSequenceTime As Double = 0
    Private m_TimerThread As TimerThread
    Private m_UpdateControls As RealTimeManager.UpdateControlsStructure
    ' A Structure is boxed anew on each Monitor call, so the lock is held on this object.
    Private ReadOnly m_UpdateControlsLock As New Object
    Private m_PurgeSamplesQueue As Boolean = False
    Private m_iActiveChanNumber As Integer = 0
    Private m_iLastStateNum As Integer = -1
    Private m_bOneShotRefresh As Boolean = False
    Private m_bDebugRawPDPInfo As Boolean = False
    Private m_iUnitNum As Integer

    ''' <summary>
    ''' Same -1 value that callers assign through ActivePDPDisplayIndex to make ProcessSample
    ''' refresh every display.
    ''' </summary>
    Private Const ALL_DISPLAYS_ACTIVE As Integer = -1
    Private Const SEQ_TIME_FORMAT As String = "0.0"
    Private Const TRACE_LEVEL As Integer = 1

    Public Event ThreadIsDead()

    'Property definitions
    Public Property UpdateControls() As RealTimeManager.UpdateControlsStructure
        Get
            Monitor.Enter(m_UpdateControlsLock)
            Try
                Return m_UpdateControls
            Finally
                Monitor.Exit(m_UpdateControlsLock)
            End Try
        End Get
        Set(ByVal Value As RealTimeManager.UpdateControlsStructure)
            Monitor.Enter(m_UpdateControlsLock)
            m_UpdateControls = Value
            Monitor.Exit(m_UpdateControlsLock)
        End Set
    End Property

    ' This property allows this object to know if the PDP display is active
    ' or not.  If the PDP display is NOT active, then the value of this 
    ' variable should be "FALSE"
    Public Property PDPActive() As Boolean
        Get
            Return m_bPDPActive
        End Get
        Set(ByVal Value As Boolean)
            m_bPDPActive = Value
        End Set
    End Property

    ' This property allows this object to know which PDP display is active.
    ' By setting this value to -1, the object is aware that ALL of the PDP
    ' displays are active.
    Public Property ActivePDPDisplayIndex() As Integer
        Get
            ActivePDPDisplayIndex = m_iActivePDPDisplayIndex
        End Get
        Set(ByVal Value As Integer)
            m_iActivePDPDisplayIndex = Value
        End Set
    End Property

    ' This property exposes the private member variable m_DisplayList, which is
    ' an ArrayList that contains PDPDisplayBase objects.  The user of this class
    ' can use this list to configure each of the displays and to provide 
    ' a method to access a specific display.
    Public ReadOnly Property DisplayList() As ArrayList
        Get
            DisplayList = m_DisplayList
        End Get
    End Property

    Public Property ActiveChanNumber() As Integer
        Get
            ActiveChanNumber = m_iActiveChanNumber
        End Get
        Set(ByVal Value As Integer)
            m_iActiveChanNumber = Value
        End Set
    End Property

    Public Sub New(ByVal ptrSampleQueue As Queue, ByVal ptrFader As Miroria.WirelessChEmulator.Instrument, ByVal iUnitNum As Integer)
        m_iUnitNum = iUnitNum

        ' Allocate the ArrayList
        m_DisplayList = New ArrayList

        ' Read queue parameter and store to local variable.
        m_SampleQueue = ptrSampleQueue

        ' Allocate and initialize a TimerThread object
        m_TimerThread = New TimerThread

        ' Store the ptrFader property
        m_Fader = ptrFader
    End Sub

    Public Sub ResetSequenceTime()
        ' Reset the sequence time
        m_dSequenceTime = 0

        ' Reset the value on the Update Control
        Monitor.Enter(m_UpdateControlsLock)
        Try
            ' With the time at zero this shows "00:00:00.0".
            m_UpdateControls.SequenceTimeDisplay.Text = convDoubleToElapsedTime(m_dSequenceTime)
        Finally
            Monitor.Exit(m_UpdateControlsLock)
        End Try

    End Sub

    Public Sub PurgeSamplesQueue()
        ' Only raises a flag. The queue is emptied by ThreadBody on its next pass through the
        ' paced branch, not by this call.
        m_PurgeSamplesQueue = True
    End Sub

    Public Sub DumpNextPDPSample()
        ' Only the next processed sample is traced, after which ProcessSample clears the flag
        ' again.
        m_bDebugRawPDPInfo = True
    End Sub

    Public Sub OneShotRefresh()
        m_bOneShotRefresh = False
    End Sub


    Protected Overrides Sub ThreadBody()
        Dim SampleA As PDPSample ' Sample being processed
        Dim SampleB As PDPSample ' Next sample acquired from the SampleQueue
        Dim DroppedSample As PDPSample ' Samples discarded from the SampleQueue
        Dim iDrop As Integer
        Dim iPurge As Integer
        ' Passed to TimerThread.StartTimer for every sample. The 200 ms wait below assumes this
        ' period ends well inside it.
        Dim iDelayPeriod As Integer = 100
        Dim bFirstHalf As Boolean

        ' Starting False makes the first pass use the pair preloaded below. It is only set True
        ' after a unit switch, so that a fresh pair is loaded instead of stale samples.
        bFirstHalf = False
        ' Startup the timer thread
        m_TimerThread.StartThread()

        Try
            Try
                ' To prevent circular wait conditions between RealTimeChartObject.RefreshDisplay and 
                ' SampleQueue.Enqueue, the following loop will monitor the state of ThreadAlive and
                ' to appropriately respond to termination submissions.
                Do While ((m_SampleQueue.Count <= 1) And ThreadAlive = True)
                    ' Wait for the SampleQueue to have more data ready for processing
                    System.Threading.Thread.Sleep(50)
                Loop

                ' Pre-load two PDPSamples into the local variables
                If m_SampleQueue.Count > 1 Then
                    ' Reached with fewer than two samples only when ThreadAlive went False.
                    ' SampleA and SampleB then stay Nothing, and the main loop does not run.
                    SampleA = CType(m_SampleQueue.Dequeue, PDPSample)
                    SampleB = CType(m_SampleQueue.Dequeue, PDPSample)
                End If

                ' Do this until the base parameter is set to false
                Do While ThreadAlive = True

                    ' CurrentUnitNum is shared by all units, so only the selected unit displays.
                    ' Others fall through to the Else branch and drop their samples.
                    If ReceiveThread.CurrentUnitNum = m_iUnitNum Then
                        If bFirstHalf Then
                            ' Before we decide on what this section of code should do,
                            ' we must make sure that the SampleQueue contains at least
                            ' two samples
                            If ((m_SampleQueue.Count <= 1) AndAlso ThreadAlive = True) Then
                                ' Sleeps once and rechecks. If two samples are still not queued,
                                ' bFirstHalf stays True and the outer loop retries, so ThreadAlive
                                ' is checked between waits.
                                System.Threading.Thread.Sleep(100)
                            End If

                            If m_SampleQueue.Count > 1 Then
                                ' Take two samples from the SampleQueue.
                                SampleA = CType(m_SampleQueue.Dequeue, PDPSample)
                                SampleB = CType(m_SampleQueue.Dequeue, PDPSample)
                                bFirstHalf = False
                            End If
                        Else
                            ' SampleA is drawn while SampleB is held. This check guarantees the
                            ' Dequeue into SampleB at the end of this branch has an item.
                            If m_SampleQueue.Count > 0 Then
                                ' Start the timer that paces the refresh of the samples
                                m_TimerThread.StartTimer(iDelayPeriod)

                                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ThreadBody:  Sample queue size is " & m_SampleQueue.Count.ToString, Utilities.TraceLevels.Medium)
                                ' The timer is started before drawing, so the period covers the
                                ' drawing time rather than adding to it. When PDPActive is False,
                                ' samples are still consumed at the paced rate.
                                If m_bPDPActive = True Then ProcessSample(SampleA)

                                ' Now we will wait here for the TimerThread to indicate that it has
                                ' counted to zero and is therefore expired.  If it takes longer
                                ' than 200ms (arbitrary), then something is wrong.  
                                If Not (m_TimerThread.ReadySignal.WaitOne(200, True)) Then
                                    Utilities.Trace(m_iUnitNum, True, "GUI: PDPRefreshThread.ThreadBody:  (Warning) timed-out waiting form TimerThread.  This could spell trouble.", Utilities.TraceLevels.Medium)
                                    ' Stopped so a late expiry cannot signal ReadySignal early
                                    ' during the next sample's wait.
                                    m_TimerThread.StopTimer()
                                End If

                                ' Then, after A is processed, B becomes A and another
                                ' sample is dequeued into B.
                                SampleA = SampleB
                                SampleB = CType(m_SampleQueue.Dequeue, PDPSample)
                            Else
                                System.Threading.Thread.Sleep(50)
                            End If

                            '*************************************************************************
                            ' This section of code was added to provide the user with a means to control
                            ' buffer overrun of the PDP samples.  While the card is running through
                            ' a long sequence (long being arbitrary), then there is a possibility that
                            ' the buffer queue could overrun.  If that occurs, then it is better to
                            ' delete the data and pickup at the newest section.  This will prevent
                            ' the impression that the samples are lagging behind.
                            If m_SampleQueue.Count > 9 Then
                                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ThreadBody:  (Warning) Samples Queue length > 9,drop queue packets.", Utilities.TraceLevels.Medium)
                                Monitor.Enter(m_SampleQueue)
                                Try
                                    ' Remove all but the last 5 samples in the sample queue
                                    For iDrop = m_SampleQueue.Count To 6 Step -1
                                        DroppedSample = CType(m_SampleQueue.Dequeue, PDPSample)
                                    Next
                                Catch ex As Exception
                                    ' If a Dequeue fails while trimming, the whole queue is
                                    ' emptied instead.
                                    Utilities.Trace(m_iUnitNum, True, "GUI: PDPRefreshThread.ThreadBody:  Heavy load, drop PDP samples queue", Utilities.TraceLevels.Medium)
                                    m_SampleQueue.Clear()
                                Finally
                                    Monitor.Exit(m_SampleQueue)
                                End Try
                            End If
                            '*************************************************************************

                            ' Check to determine if the PurgeSamplesQueue method was called and therefore
                            ' the user wants to empty the sample queue.  
                            If m_PurgeSamplesQueue = True Then
                                ' Yes it was called, do the appropriate thing.
                                Monitor.Enter(m_SampleQueue)
                                ' SampleA and SampleB are local and survive the purge, so up to
                                ' two already-taken samples are still drawn afterwards.
                                Try
                                    If m_SampleQueue.Count > 0 Then
                                        For iPurge = m_SampleQueue.Count To 1 Step -1
                                            DroppedSample = CType(m_SampleQueue.Dequeue, PDPSample)
                                        Next
                                    End If
                                Catch ex As Exception
                                    Utilities.Trace(m_iUnitNum, True, "GUI: PDPRefreshThread.ThreadBody:  Error occurred while purging PDP samples queue", Utilities.TraceLevels.Low)
                                    m_SampleQueue.Clear()
                                Finally
                                    Monitor.Exit(m_SampleQueue)
                                End Try
                                ' Cleared only after the purge has run. The flag is checked only
                                ' in this branch, so a request made while bFirstHalf is True waits
                                ' for the next paced pass.
                                m_PurgeSamplesQueue = False
                            End If
                        End If
                    Else
                        ' Clear the sample queue as this is a sample from the previous unit.
                        ' This code is to reset the interpolation algorithm and avoid potential
                        ' issues during refresh.
                        m_SampleQueue.Clear()
                        ' The queue is cleared before blocking, so samples from another unit never
                        ' reach the interpolation pair.
                        bFirstHalf = False
                        ' This wait has no timeout, and ThreadAlive is not checked while blocked
                        ' here.
                        m_PDPStartLoopingSignal.WaitOne()
                        ' Forces a new pair to be dequeued when this unit becomes current again,
                        ' instead of reusing SampleA and SampleB.
                        bFirstHalf = True
                    End If
                Loop
                Utilities.Trace(m_iUnitNum, True, "GUI: PDPRefreshThread.ThreadBody: Fell out of ThreadAlive loop.  ThreadAlive=" & ThreadAlive.ToString, Utilities.TraceLevels.Medium)
            Finally
                ' Flush everything left in the SampleQueue Queue
                m_SampleQueue.Clear()
                ' Runs on every exit, normal or exceptional, so the queue is left empty and the
                ' timer thread is stopped.
                Utilities.Trace(m_iUnitNum, True, "GUI: PDPRefreshThread.ThreadBody: In Finally block: Stopping m_TimerThread.", Utilities.TraceLevels.Medium)
                ' Stop the TimerThread object
                m_TimerThread.StopThread()
            End Try
        Catch ex As Exception
            Utilities.Trace(m_iUnitNum, True, "GUI: PDPRefreshThread.ThreadBody:  Fatal error occurred in PDPRefreshThread: " & ex.Message, Utilities.TraceLevels.Medium)
            ' Abort is recognised by the exception type and takes the quiet path. Any other error
            ' shows a message box and breaks into the debugger.
            If TypeOf ex Is ThreadAbortException Then
                Utilities.Trace(m_iUnitNum, True, "!!! - > PDP Refresh Thread was being aborted." & vbNewLine & ex.ToString, Utilities.TraceLevels.Medium)
            Else
                ' Display the error stack trace for the error
                System.Windows.Forms.MessageBox.Show(ex.ToString)
                System.Diagnostics.Debugger.Break()
            End If
            ' Raised only after an exception. A normal exit through ThreadAlive = False does not
            ' raise it.
            RaiseEvent ThreadIsDead()
        End Try


    End Sub

    ''' <summary>
    ''' Draws one sample and updates the sequence time. Duplicate state numbers are filtered first,
    ''' and m_iLastStateNum is always updated at the end, even when the sample is skipped.
    ''' </summary>
    Private Sub ProcessSample(ByVal Sample As PDPSample)
        Dim Channel As ChannelSample    ' A channel item from the samples ArrayList
        Dim iChannel As Integer         ' Iterates through the samples ArrayList
        Dim i As Integer                ' Iterates between the displays for any given channel.
        Dim iDisplayIndex As Integer    ' An integer that points to the index in the display array
        Dim iDumpChannel As Integer     ' Iterates through the samples ArrayList for the debug dump
        Dim iPath As Integer            ' Iterates between the paths of the sample channel

        ' Dump Sample info if it was requested from the control.
        If m_bDebugRawPDPInfo = True Then
            Utilities.Trace(m_iUnitNum, True, _
                "GUI: PDPRefreshThread.ProcessSample: " & _
                "StateNum=" & Sample.StateNum.ToString() & ", " & _
                "TimeDelta=" & Sample.TimeDelta.ToString(), Utilities.TraceLevels.Medium)
            Utilities.Trace(m_iUnitNum, True, _
                vbTab & "Sample.Channel.Count=" & Sample.Channel.Count.ToString(), Utilities.TraceLevels.Medium)

            For iDumpChannel = 0 To (Sample.Channel.Count - 1)
                Utilities.Trace(m_iUnitNum, True, _
                    vbTab & vbTab & "Channel Index:" & iDumpChannel.ToString(), Utilities.TraceLevels.Medium)
                ' StateNum counts tenths of a second, e.g. StateNum 25 shows "00:00:02.5".
                Utilities.Trace(m_iUnitNum, True, vbTab & vbTab & "Time :" & convDoubleToElapsedTime(Sample.StateNum * 0.1), Utilities.TraceLevels.Medium)
                Channel = CType(Sample.Channel(iDumpChannel), ChannelSample)

                Utilities.Trace(m_iUnitNum, True, _
                    vbTab & vbTab & vbTab & _
                    "Sample.Channel(" & iDumpChannel.ToString() & ").Power.Count=" & _
                    Channel.Power.Count.ToString(), Utilities.TraceLevels.Medium)
                Utilities.Trace(m_iUnitNum, True, _
                    vbTab & vbTab & vbTab & vbTab & "Path" & vbTab & "Power" & vbTab & _
                    "Delay" & vbTab & "RelPathLoss", Utilities.TraceLevels.Medium)
                Utilities.Trace(m_iUnitNum, True, _
                    vbTab & vbTab & vbTab & vbTab & "----" & vbTab & "-----" & vbTab & _
                    "-----" & vbTab & "-----------", Utilities.TraceLevels.Medium)

                For iPath = 0 To (Channel.Power.Count - 1)
                    Utilities.Trace(m_iUnitNum, True, vbTab & vbTab & vbTab & vbTab & iPath.ToString() & _
                        vbTab & CDbl(Channel.Power(iPath)).ToString("0.0#") & _
                        vbTab & CDbl(Channel.Delay(iPath)).ToString() & _
                        vbTab & CDbl(Channel.RelPathLoss(iPath)).ToString(), Utilities.TraceLevels.Medium)
                Next iPath
                Channel = Nothing
            Next iDumpChannel
            ' Disable the debug command
            m_bDebugRawPDPInfo = False
        End If

        Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
            "Starting to process Sample " & Sample.StateNum.ToString, Utilities.TraceLevels.Medium)

        ' The following logic is used to deal with the "double state problem".  The double state problem
        ' is that if you define the same channel state in multiple sequence states, then separate PDP
        ' samples for each of the sequence states will be generated; thus, duplicative.
        If (Sample.StateNum = m_iLastStateNum) And (Sample.StateNum <> 0) And (m_bOneShotRefresh = True) Then
            Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                "Sample.StateNum=" & Sample.StateNum.ToString() & _
                " was a duplicate of the last sample: m_iLastStateNum=" & m_iLastStateNum.ToString & _
                ",", Utilities.TraceLevels.Medium)
            Utilities.Trace(m_iUnitNum, False, "                                     " & _
                "but m_bOneShotRefresh=" & m_bOneShotRefresh & ", therefore, doing nothing with this sample.", Utilities.TraceLevels.Medium)
        Else
            If (Sample.StateNum = m_iLastStateNum) And (Sample.StateNum <> 0) Then
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                    "Sample.StateNum=" & Sample.StateNum.ToString & _
                    " was a duplicate of the last sample: m_iLastStateNum=" & m_iLastStateNum.ToString & _
                    ",", Utilities.TraceLevels.Medium)
                Utilities.Trace(m_iUnitNum, False, "                                     " & _
                    "and  m_bOneShotRefresh=" & m_bOneShotRefresh & ",therefore, setting m_bOneShotRefresh to True!!!", Utilities.TraceLevels.Medium)
                m_bOneShotRefresh = True
            Else
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                    "Sample.StateNum=" & Sample.StateNum.ToString & _
                    " was different from the last sample: m_iLastStateNum=" & m_iLastStateNum.ToString & ".", Utilities.TraceLevels.Medium)
                Utilities.Trace(m_iUnitNum, False, "                                     " & _
                     "m_bOneShotRefresh=" & m_bOneShotRefresh & ".  Setting m_bOneShotRefresh to False.", Utilities.TraceLevels.Medium)
                m_bOneShotRefresh = False
            End If
            ' End of fix for double state problem.
            If (m_iActivePDPDisplayIndex = ALL_DISPLAYS_ACTIVE) Or (m_bOneShotRefresh = True) Then
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                    "m_bOneShotRefresh=" & m_bOneShotRefresh & ", therefore, we are going to refresh ALL displays!!!", Utilities.TraceLevels.Medium)
                Utilities.Trace(m_iUnitNum, False, "                                     " & _
                    "We will loop through " & Sample.Channel.Count.ToString & " channels.", Utilities.TraceLevels.Medium)
                ' DisplayList must hold two displays per channel, at least 2 *
                ' Sample.Channel.Count entries. Unlike the single-display path below, this loop
                ' does not lock m_DisplayList.
                For iChannel = 0 To (Sample.Channel.Count - 1)
                    Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                        "Channel " & iChannel.ToString & " has " & _
                        CType(Sample.Channel(iChannel), ChannelSample).Power.Count.ToString & _
                        " power-delay values,", Utilities.TraceLevels.Medium)

                    Utilities.Trace(m_iUnitNum, False, "                                     " & _
                        "We will proceed to refresh " & (2).ToString & _
                        " display objects.", Utilities.TraceLevels.Medium)

                    ' Loop through each of the channels and refresh the associated displays
                    For i = 0 To 1
                        ' iChan * # of displays per channel(2) + iDisplayIndex follows that order
                        iDisplayIndex = (iChannel * 2) + i
                        Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                            "Refreshing display object " & iDisplayIndex.ToString, Utilities.TraceLevels.Medium)
                        ' Index is channel * 2 + i, so channel 1 refreshes displays 2 and 3.
                        CType(m_DisplayList(iDisplayIndex), PDPDisplayBase).Refresh(CType(Sample.Channel(iChannel), ChannelSample))
                    Next i
                Next iChannel
            Else
                ' Only refresh the active PDP display
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                    "m_bOneShotRefresh=" & m_bOneShotRefresh & _
                    ", therefore, we are going to refresh a single display.", Utilities.TraceLevels.Medium)

                ' Lock the display list.  The display list is the real-time list of active displays.
                ' If another part of the application were to request the display list at the same time
                ' as this routine, then problems could occur with the routine used by the calling
                ' process.  In addition, since we are going to use DisplayList's state to refresh the
                ' current display item in the list, it is important that no other member of this class
                ' attempt to touch the Lists state.
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample:  " & _
                    "Attempting to lock DisplayList.", Utilities.TraceLevels.Medium)
                ' Both m_iActivePDPDisplayIndex and m_iActiveChanNumber must be valid indexes into
                ' DisplayList and Sample.Channel here.
                Monitor.Enter(m_DisplayList)
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample:  " & _
                    "DisplayList was locked.", Utilities.TraceLevels.Medium)
                Try
                    Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
                        "Refreshing display object " & m_iActivePDPDisplayIndex.ToString, Utilities.TraceLevels.Medium)

                    ' Refresh the active display item in the ARRAY
                    CType(m_DisplayList(m_iActivePDPDisplayIndex), PDPDisplayBase).Refresh(CType(Sample.Channel(m_iActiveChanNumber), ChannelSample))

                Finally
                    ' Release the lock on the displayList array
                    Monitor.Exit(m_DisplayList)
                    Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample:  " & _
                        "DisplayList was unlocked.", Utilities.TraceLevels.Medium)
                End Try

            End If

            ' Update the sequence time
            m_dSequenceTime = Sample.StateNum * 0.1
            ' Skipped for ignored duplicate samples, so the displayed time holds at the first
            ' occurrence of that state.
            Monitor.Enter(m_UpdateControlsLock)
            Try
                m_UpdateControls.SequenceTimeDisplay.Text = convDoubleToElapsedTime(m_dSequenceTime)
            Finally
                Monitor.Exit(m_UpdateControlsLock)
            End Try
        End If

        Utilities.Trace(m_iUnitNum, False, "GUI: PDPRefreshThread.ProcessSample: " & _
            "Done processing Sample " & Sample.StateNum.ToString, Utilities.TraceLevels.Medium)

        ' Store the current state number into the m_iLastStateNum variable
        m_iLastStateNum = Sample.StateNum
    End Sub

    ''' <summary>
    ''' Formats seconds as HH:MM:SS.T, truncating the tenths rather than rounding. Example: 3725.37
    ''' gives 1 h, 2 min, 5 s and 3 tenths, shown as "01:02:05.3". Hours above 99 print with more
    ''' digits.
    ''' </summary>
    Private Function convDoubleToElapsedTime(ByVal telapsed As Double) As String
        Dim iTimeDecimal As Double
        Dim iHours As Double
        Dim iMinutes As Double
        Dim iSeconds As Double
        Dim tString As String

        iHours = Int(telapsed / 3600)   ' Find Hours
        iMinutes = Int((telapsed - (iHours * 3600)) / 60)   ' Find Minutes
        iSeconds = Int(telapsed - (iHours * 3600) - (iMinutes * 60))    ' Find Seconds
        iTimeDecimal = Int(((telapsed - (iHours * 3600) - (iMinutes * 60)) - iSeconds) * 10)    ' Find tenths of a second

        ' Build time string, format to HH:MM:SS.T
        tString = Format(iHours, "00") & ":" & _
                    Format(iMinutes, "00") & ":" & _
                    Format(iSeconds, "00") & "." & _
                    Format(iTimeDecimal, "0")
        Return tString

    End Function
End Class
