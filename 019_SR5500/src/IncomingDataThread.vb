' Waits for periodic reporting packets from the instrument's real-time engine, keeps only the
' newest one and turns it into a PeriodicUpdate for the display queue plus one PDPSample per
' reported sample for the sample queue. The constructor takes the packet queue, receive signal and
' acknowledge signal from the Instrument's RealTime object. ThreadBody then loops: wait for the
' signal, drop stale packets, acknowledge every packet it removes, and call ProcessPacket only
' when this unit is the current one. A wait that times out after the engine has reported restarts
' the engine. An exception ends the loop and raises ThreadIsDead.
Imports System.Threading
Imports Miroria.WirelessChEmulator
Imports Miroria.WirelessChEmulator.RealTime
Imports Miroria.WirelessChEmulator.Errors
Imports System.IO

Friend Class IncomingDataThread
    Inherits ReceiveThread

    ''' <summary>
    ''' Raised from both catch blocks in ThreadBody, but not when the loop ends because ThreadAlive
    ''' became false.
    ''' </summary>
    Event ThreadIsDead()
    ''' <summary>
    ''' Raised just before ThreadIsDead when a CommFailedException ends the thread.
    ''' </summary>
    Event CommFailed()

    ''' <summary>
    ''' Receives one PDPSample for every sample in each packet this unit processes.
    ''' </summary>
    Private m_SampleQueue As System.Collections.Queue
    ''' <summary>
    ''' The engine's reporting queue, shared with the producer; every item taken from it is followed
    ''' by m_AckSignal.Set.
    ''' </summary>
    Private m_PacketQueue As System.Collections.Queue
    ''' <summary>
    ''' Shared with clsPeriodicUpdate; ProcessPacket empties it before adding, so normally it holds
    ''' at most the newest update.
    ''' </summary>
    Private m_UpdateQueue As System.Collections.Queue
    Private m_UpdateSignal As AutoResetEvent

    'Added 18 June 2007
    Private m_ReceiveTimeout As Double

    'Added 19/11/07
    Private m_apiPresent As Boolean = False
    Private bImActive As Boolean = False
    ''' <summary>
    ''' Player state value that makes ProcessPacket copy every path of a channel, not only the
    ''' enabled ones.
    ''' </summary>
    Private m_PlayerStoped As Integer = 3
    Private m_iMaxNumUnitSupported As Integer = 3

    Private m_iUnitNum As Integer
    Private m_CurrPlayerState As Integer
    Private m_PeiodicUpdated As clsPeriodicUpdate

    ''' <summary>
    ''' Guarded by a reader/writer lock with an infinite timeout (-1), so callers block until the
    ''' lock is free. ProcessPacket reads it once per path.
    ''' </summary>
    Friend Property CurrentPlayerState() As Integer
        Get
            CurrPlayerState_ReadWriteLock.AcquireReaderLock(-1)
            Try
                Return Me.m_CurrPlayerState
            Finally
                CurrPlayerState_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal value As Integer)
            CurrPlayerState_ReadWriteLock.AcquireWriterLock(-1)
            Try
                m_CurrPlayerState = value
            Finally
                CurrPlayerState_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' m_ReceiveTimeout is one packet's worth of sampling time plus 500: a period of 0.01 with 100
    ''' samples per packet gives 0.01*1000*100+500 = 1500.
    ''' </summary>
    Public Sub New(ByVal ptrSampleQueue As System.Collections.Queue, _
                   ByVal ptrUpdateQueue As System.Collections.Queue, _
                   ByVal ptrUpdateSignal As AutoResetEvent, _
                   ByVal ptrFader As Instrument, _
                   ByVal iUnitNum As Integer, _
                   ByVal ptrInterfererCh1 As clsInterferer, ByVal ptrInterfererCh2 As clsInterferer)

        Me.m_iUnitNum = iUnitNum
        m_SampleQueue = ptrSampleQueue
        m_UpdateQueue = ptrUpdateQueue
        m_UpdateSignal = ptrUpdateSignal
        m_Fader = ptrFader
        ' The periodic updater gets the same update queue and signal, so its output and
        ' ProcessPacket's reach the same consumer.
        m_PeiodicUpdated = New clsPeriodicUpdate(m_UpdateQueue, m_UpdateSignal, m_Fader, ptrInterfererCh1, ptrInterfererCh2, Me.m_iUnitNum)
        ' Takes the same lock on m_Fader as ProcessPacket, so the RealTime settings and queue
        ' references are read together.
        SyncLock m_Fader
            m_ReceiveTimeout = (m_Fader.RealTime.BaseSamplingPeriod * 1000 _
                           * m_Fader.RealTime.NumSamplesPerPacket) + 500
            m_PacketQueue = m_Fader.RealTime.ReportingQueue
            m_ReceiveSignal = m_Fader.RealTime.ReportingSignal
            m_AckSignal = m_Fader.RealTime.GUISignal
        End SyncLock
    End Sub

    Private Const TRACE_LEVEL As Integer = 1
    ''' <summary>
    ''' Used only once the engine has reported at least once; the first wait has no timeout.
    ''' </summary>
    Private Const RECEIVE_SIGNAL_TIMEOUT As Integer = 10000 ' milliseconds.

    Protected Overrides Sub ThreadBody()
        Dim WasNotified As Boolean = False

        'Added 20 Feb 2008
        Me.m_PeiodicUpdated.setDelegateFunc()

        Try
            While ThreadAlive
                ' m_apiPresent is False at start and after a restart, so the thread waits without
                ' limit until the engine signals once.
                If Not Me.m_apiPresent Then
                    WasNotified = Me.m_ReceiveSignal.WaitOne
                    Me.m_apiPresent = True
                Else
                    ' Returns False if no signal arrives within 10 seconds, which leads to the
                    ' restart branch below.
                    WasNotified = Me.m_ReceiveSignal.WaitOne(IncomingDataThread.RECEIVE_SIGNAL_TIMEOUT, True)
                End If

                ' Cleared while an iteration runs and set again at its end, so anyone waiting on
                ' it is released only between iterations.
                m_LoopCompleteSignal.Reset()

                If WasNotified = True Then
                    ' Keeps only the newest packet. With 4 packets queued, 3 are dequeued and
                    ' acknowledged one by one, and the trace reports size 4 and 3 dropped.
                    If m_PacketQueue.Count > 1 Then
                        Dim NumPacketsDropped As Integer = 0
                        Dim PacketQueueSize As Integer = 0
                        PacketQueueSize = m_PacketQueue.Count
                        While (m_PacketQueue.Count > 1)
                            m_PacketQueue.Dequeue()
                            m_AckSignal.Set()
                            NumPacketsDropped += 1
                        End While

                        Utilities.Trace(Me.m_iUnitNum, True, "GUI: IncomingDataThread.ThreadBody:  " _
                                 & "(Warning) IncomingDataThread.ThreadBody: Packet Queue Size = " & PacketQueueSize.ToString & ". " _
                                 & " Dropped " & NumPacketsDropped.ToString & " packets.", Utilities.TraceLevels.Medium)
                    End If

                    If m_PacketQueue.Count > 0 Then
                        Dim PeriodicReportingPacket As PeriodicReportingArgs

                        ' Only the currently selected unit converts the packet. Other units still
                        ' dequeue and acknowledge it, so the queue keeps draining.
                        If ReceiveThread.CurrentUnitNum = m_iUnitNum Then
                            ' Runs before the packet is taken from the queue.
                            Me.m_PeiodicUpdated.UpdateMeasurements()

                            PeriodicReportingPacket = _
                                CType(m_PacketQueue.Dequeue(), PeriodicReportingArgs)
                            ' Acknowledged before processing, so the producer is signalled while
                            ' the packet is still being converted.
                            m_AckSignal.Set()
                            Call ProcessPacket(PeriodicReportingPacket)
                        Else
                            m_PacketQueue.Dequeue()
                            m_AckSignal.Set()
                        End If

                    Else
                        ' A signal with an empty queue is only logged; the loop waits again.
                        Utilities.Trace(Me.m_iUnitNum, True, "GUI: IncomingDataThread.ThreadBody:  " _
                            & "(Warning) PacketQueue was empty", Utilities.TraceLevels.Medium)
                    End If
                Else
                    Utilities.Trace(Me.m_iUnitNum, True, "GUI:  IncomingDataThread.ThreadBody:  Restarting the API RT Engine because it is not responding", _
                        Utilities.TraceLevels.Medium)
                    ' Clearing the flag makes the next wait unbounded until the restarted engine
                    ' reports.
                    Me.m_apiPresent = False
                    Call m_Fader.RestartRTServer()
                End If

                m_LoopCompleteSignal.Set()
            End While

            Utilities.Trace(Me.m_iUnitNum, True, "GUI: IncomingDataThread.ThreadBody: Fell out of ThreadAlive loop.  ThreadAlive=" _
                            & ThreadAlive.ToString, Utilities.TraceLevels.Medium)

        Catch errCommFailed As CommFailedException
            ' The loop is abandoned; CommFailed is raised before ThreadIsDead.
            Utilities.Trace(Me.m_iUnitNum, True, "GUI:  IncomingDataThread.ThreadBody:  The Remote Connection was closed by the instrument. SR5500 TestKit will return to local mode." _
                       & vbCrLf & "Source=" + errCommFailed.Source + vbCrLf + "Trace=" + errCommFailed.ToString() _
                       , Utilities.TraceLevels.Medium)
            RaiseEvent CommFailed()
            RaiseEvent ThreadIsDead()


        Catch ex As Exception
            ' An abort is only traced; any other exception, including the ApplicationException
            ' thrown by ProcessPacket, is reported as fatal. ThreadIsDead is raised in both cases.
            If TypeOf ex Is ThreadAbortException Then
                Utilities.Trace(Me.m_iUnitNum, True, "!!! - > IncomingDataThread Thread was being aborted. " _
                    & vbNewLine & ex.ToString, Utilities.TraceLevels.Medium)
            Else
                Utilities.MiroriaErrorMessage( _
        Me.m_iUnitNum, _
        "!!! - > Fatal error occurred in IncomingDataThread: " _
                & vbNewLine & ex.ToString, True, _
                "!!! - > Fatal error occurred in IncomingDataThread: " _
                        & vbNewLine & ex.ToString, "")

            End If
            RaiseEvent ThreadIsDead()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the update under the m_Fader lock and replaces any pending update with it. It then
    ''' builds the samples, taking the lock again for each sample. A missing channel ends it with an
    ''' ApplicationException, which ends the thread.
    ''' </summary>
    Private Sub ProcessPacket(ByVal Packet As PeriodicReportingArgs)

        Dim Update As New PeriodicUpdate

        Try
            SyncLock m_Fader
                ' With no channels, neither an update nor any samples are sent for this packet.
                If m_Fader.NumChannels = 0 Then
                    Exit Sub
                End If

                With Update
                    .DEELoopNum = Packet.DeeLoopNum
                    .DEEStateNum = Packet.DeeStateNum

                    ' Bit 6 of the header controls whether SetOutputPower is filled. A header of
                    ' 65 gives 65 And 64 = 64, so True; a header of 63 gives 0, so False.
                    Dim bFlagSetOutputPower As Boolean = _
                        (Convert.ToInt32(Packet.PacketHeader) And 64) _
                        = 64

                    Dim iChan As Integer
                    ' Channel numbers in the error message are 1-based: index 0 is reported as
                    ' Channel 1.
                    For iChan = 0 To m_Fader.NumChannels - 1
                        Try
                            .InputPower.Add(Packet.ChanInputPower(iChan))
                            .OutputPower.Add(Packet.ChanOutputPower(iChan))
                            .IsOverloaded.Add(Packet.IsOverLoaded(iChan))
                            If bFlagSetOutputPower Then
                                .SetOutputPower.Add(Packet.SetOutputPower(iChan))
                            End If
                        Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                            Throw New ApplicationException(MyBase.GetType().ToString() _
                                                        & ".ProcessPacket: Data for Channel " & CStr(iChan + 1) & " is missing in the current packet.")
                        End Try
                    Next

                End With
            End SyncLock

            ' Send the update.
            '
            If m_UpdateQueue.Count > 0 Then
                ' Updates not yet taken by the display are discarded so the consumer sees only the
                ' newest. If the display empties the queue first, Dequeue throws and the loop
                ' stops.
                Dim NumUpdatesDropped As Integer = 0
                Dim UpdateQueueSize As Integer = 0
                UpdateQueueSize = m_UpdateQueue.Count
                While (m_UpdateQueue.Count > 0)
                    Try
                        m_UpdateQueue.Dequeue()
                    Catch ex As InvalidOperationException
                        ' The display thread took the last update after the count was read.
                        Exit While
                    End Try
                    NumUpdatesDropped += 1
                End While

                Utilities.Trace(Me.m_iUnitNum, True, "GUI:  IncomingDataThread.ProcessPacket:  " _
                             & "(Warning) Update Queue Size = " & UpdateQueueSize.ToString & ". " _
                             & " Dropped " & NumUpdatesDropped.ToString & " updates.", Utilities.TraceLevels.Medium)
            End If

            ' Enqueue comes before Set, so a woken consumer finds the update.
            m_UpdateQueue.Enqueue(Update)
            m_UpdateSignal.Set()

            ' Send the samples to the DPP.
            '
            If Packet.NumSamples > 0 Then
                Dim Sample As PDPSample
                Dim SampleNum As Integer
                Dim iChan As Integer
                Dim iPath As Integer

                'Added 09 Jul 2007
                Dim PDPPath As PDPPathObj
                Dim PDPPathObsolete As PDPPathObj

                ' Each sample gets one ChannelSample per channel, added in channel order, so
                ' Item(iChan) refers to the one just added.
                For SampleNum = 0 To Packet.NumSamples - 1
                    Sample = New PDPSample                  ' allocation
                    Sample.TimeDelta = Packet.Sample(SampleNum).TimeDelta
                    Sample.StateNum = Packet.Sample(SampleNum).StateNum

                    SyncLock m_Fader
                        For iChan = 0 To m_Fader.NumChannels - 1
                            Try
                                Sample.Channel.Add(New ChannelSample) ' allocation

                                'Modified 09 Jul 2007
                                For iPath = 0 To m_Fader.Channel(iChan).NumPaths - 1
                                    ' In the stopped state every path is copied. Otherwise
                                    ' disabled paths are skipped, so the Power, Delay and
                                    ' RelPathLoss lists hold only enabled paths, and list
                                    ' positions may not match path numbers.
                                    If Me.CurrentPlayerState = Me.m_PlayerStoped Then
                                        PDPPathObsolete = Packet.Sample(SampleNum).Channel(iChan).Path(iPath)
                                        CType(Sample.Channel.Item(iChan), ChannelSample).Power.Add(PDPPathObsolete.Power)
                                        ' Delay is scaled by 1000; a packet delay of 0.5 is stored
                                        ' as 500.
                                        CType(Sample.Channel.Item(iChan), ChannelSample).Delay.Add(PDPPathObsolete.Delay * 1000)
                                        PDPPathObsolete = Nothing

                                        ' RelPathLoss comes from the instrument's path settings,
                                        ' not from the packet.
                                        CType(Sample.Channel.Item(iChan), ChannelSample).RelPathLoss.Add(m_Fader.Channel(iChan).Path(iPath).RelPathLoss)
                                    Else
                                        If m_Fader.Channel(iChan).Path(iPath).IsEnabled Then
                                            PDPPath = Packet.Sample(SampleNum).Channel(iChan).Path(iPath)
                                            CType(Sample.Channel.Item(iChan), ChannelSample).Power.Add(PDPPath.Power)
                                            CType(Sample.Channel.Item(iChan), ChannelSample).Delay.Add(PDPPath.Delay * 1000)
                                            PDPPath = Nothing

                                            CType(Sample.Channel.Item(iChan), ChannelSample).RelPathLoss.Add(m_Fader.Channel(iChan).Path(iPath).RelPathLoss)
                                        End If
                                    End If
                                Next

                            Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                                ' Wraps any failure while reading this channel's paths, including
                                ' an index past what the packet holds.
                                Throw New ApplicationException(MyBase.GetType().ToString() _
                                                            & ".ProcessPacket: Unable to extract PDP data for Channel " & CStr(iChan + 1) _
                                                            & " from current packet.")
                            End Try
                        Next
                    End SyncLock

                    ' Each sample is queued on its own, outside the lock, as soon as all its
                    ' channels are filled.
                    m_SampleQueue.Enqueue(Sample)
                Next

            End If

        Finally
        End Try

    End Sub

End Class
