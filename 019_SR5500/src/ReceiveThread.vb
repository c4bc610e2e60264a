Imports System.Threading
''' <summary>
''' Base for the per-unit receive threads. The current unit number, its locks and the PDP loop
''' signals are shared by all instances and subclasses.
''' </summary>
Public MustInherit Class ReceiveThread
    Protected m_ReceiveSignal As AutoResetEvent
    Protected m_AckSignal As AutoResetEvent
    Protected Shared m_CurrUnitNum As Integer
    Protected Shared m_LoopCompleteSignal As ManualResetEvent = New ManualResetEvent(False)
    Protected Shared m_PDPStartLoopingSignal As ManualResetEvent = New ManualResetEvent(False)
    Protected Shared CurrUnitNum_ReadWriteLock As New ReaderWriterLock
    Protected Shared CurrPlayerState_ReadWriteLock As New ReaderWriterLock
    Protected m_Fader As Miroria.WirelessChEmulator.Instrument
    Private m_Thread As Thread
    Private m_bThreadAlive As Boolean = False
    Const TRACE_LEVEL As Integer = 1

    Protected MustOverride Sub ThreadBody()

    Protected ReadOnly Property ThreadAlive() As Boolean
        Get
            Return m_bThreadAlive
        End Get
    End Property

    Public Shared Property CurrentUnitNum() As Integer
        Get
            ' A timeout of -1 waits indefinitely. Readers block while the setter holds the writer
            ' lock.
            CurrUnitNum_ReadWriteLock.AcquireReaderLock(-1)
            Try
                Return m_CurrUnitNum
            Finally
                CurrUnitNum_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal Value As Integer)
            ' The caller can be held for up to about 500 ms: 250 ms of sleep plus up to 250 ms
            ' waiting for the loop to finish. Readers of CurrentUnitNum stay blocked all that
            ' time.
            Try
                CurrUnitNum_ReadWriteLock.AcquireWriterLock(-1)
                ' Trigger PDP data collection for new unit.  (See comments on PDPLoop() routine.)
                m_PDPStartLoopingSignal.Set()

                ' Wait for PDP data collection for current unit to complete in order to
                ' assure that it finishes performing all its read operations for the
                ' current unit, and it does not efectively "mix" read operations for the
                ' new unit with the old unit, which would tend to happen, at the
                ' transition time between units, since the new unit number gets written
                ' to properly before the next PDP packet is parsed.
                '
                System.Threading.Thread.Sleep(250) ' We're just about to set it, so this 1/4 second is more-or-less completely just to give it a chance to finish a pass through the parsing loop.
                ' If the loop does not report completion in time, the signal is set here so the
                ' unit switch still goes ahead.
                If (Not m_LoopCompleteSignal.WaitOne(250, False)) Then
                    m_LoopCompleteSignal.Set()
                End If

                ' Set new unit
                m_CurrUnitNum = Value
            Finally
                ' Runs even on an exception, so the start signal is never left set.
                m_PDPStartLoopingSignal.Reset()
                CurrUnitNum_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Does nothing while the flag is set. The thread name is sName followed by the unit number, so
    ''' "Rx" and 2 give "Rx2".
    ''' </summary>
    Public Sub StartThread(ByVal sName As String, ByVal priority As ThreadPriority, ByVal iUnitNum As Integer)
        If Not (m_bThreadAlive) Then
            If Not (m_Thread Is Nothing) Then
                If (m_Thread.IsAlive) Then
                    m_Thread.Abort()
                End If
            End If
            m_Thread = New Thread(AddressOf ThreadBody)
            m_Thread.Priority = priority
            m_Thread.IsBackground = True
            m_bThreadAlive = True
            m_Thread.Name = sName & iUnitNum
            Utilities.Trace(iUnitNum, True, "Starting " + sName + "...")
            m_Thread.Start()
            Utilities.Trace(iUnitNum, True, sName + " started successfully")
        End If
    End Sub
    ''' <summary>
    ''' The flag that ThreadAlive exposes is cleared first. After 100 ms a thread still running is
    ''' aborted, and StartThread can then create a new one.
    ''' </summary>
    Public Sub StopThread(ByVal iUnitNum As Integer)
        If (m_Thread Is Nothing) Then Utilities.Trace(iUnitNum, True, "GUI: ReceiveThread.StopThread: StopThread was entered.  m_Thread = Nothing!")
        If (Not (m_Thread Is Nothing)) Then Utilities.Trace(iUnitNum, True, "GUI: ReceiveThread.StopThread: StopThread was entered for " + m_Thread.Name + "...")
        m_bThreadAlive = False
        Thread.Sleep(100)
        If Not (m_Thread Is Nothing) Then
            If (m_Thread.IsAlive) Then
                Utilities.Trace(iUnitNum, True, "GUI: ReceiveThread.StopThread: Stopping " + m_Thread.Name + "...")
                Try
                    m_Thread.Abort()
                Catch ex As Exception
                    Utilities.Trace(iUnitNum, True, "ReceiveThread.StopThread: " + vbCr + vbLf + ex.ToString)
                End Try
            End If
        End If
    End Sub

End Class
