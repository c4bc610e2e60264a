' Runs a one-shot, restartable countdown on its own background thread and reports expiry through
' ReadySignal. StartTimer and StopTimer hand the thread a wait time and a new generation number.
' The thread body waits out the time and sets ReadySignal only if no later call changed the
' generation meanwhile. Both sides lock on m_ReadySignal, so a reset and a set cannot interleave.
Imports System.Threading

Friend Class TimerThread
    Private m_ReadySignal As AutoResetEvent
    Private m_TimerEnableSignal As AutoResetEvent
    Private m_Thread As Thread
    Private m_iWaitTime As Integer
    Private m_bThreadAlive As Boolean = False
    ''' <summary>
    ''' Generation counter, raised by each StartTimer or StopTimer, so an expiry carrying an older
    ''' value is discarded.
    ''' </summary>
    Private m_iTimerId As Integer = 0

    Public ReadOnly Property ReadySignal() As AutoResetEvent
        Get
            Return m_ReadySignal
        End Get
    End Property

    Public Sub New()
        m_ReadySignal = New AutoResetEvent(False)
        m_TimerEnableSignal = New AutoResetEvent(False)
    End Sub

    Public Sub StartThread()
        If Not (m_bThreadAlive) Then
            If Not (m_Thread Is Nothing) Then
                If (m_Thread.IsAlive) Then
                    m_Thread.Abort()
                End If
            End If
            m_Thread = New Thread(AddressOf ThreadBody)
            m_Thread.Priority = ThreadPriority.Highest
            m_Thread.Name = "TimerThread"
            m_Thread.IsBackground = True
            m_bThreadAlive = True
            m_Thread.Start()
        End If
    End Sub
    Public Sub StopThread()
        m_bThreadAlive = False
        Thread.Sleep(1)
        If Not (m_Thread Is Nothing) Then
            If (m_Thread.IsAlive) Then
                m_Thread.Abort()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calling again before expiry restarts the countdown: StartTimer(500) followed by
    ''' StartTimer(300) 200 ms later sets ReadySignal about 300 ms after the second call.
    ''' </summary>
    Public Sub StartTimer(ByVal iTime As Integer)
        SyncLock m_ReadySignal
            m_ReadySignal.Reset()
            m_iWaitTime = iTime
            m_iTimerId += 1
            m_TimerEnableSignal.Set()
        End SyncLock
    End Sub

    Public Sub StopTimer()
        SyncLock m_ReadySignal
            m_iTimerId += 1
            m_TimerEnableSignal.Reset()
            m_ReadySignal.Reset()
        End SyncLock
    End Sub

    Private Sub ThreadBody()
        Dim iTimerId As Integer
        Try
            While (m_bThreadAlive)
                m_TimerEnableSignal.WaitOne()
                ' Each new enable signal during the wait restarts it with the latest id and time;
                ' the loop ends only when a full wait passes with no signal.
                Do
                    iTimerId = m_iTimerId
                Loop While m_TimerEnableSignal.WaitOne(m_iWaitTime)
                SyncLock m_ReadySignal
                    If (iTimerId = m_iTimerId) Then
                        m_ReadySignal.Set()
                    End If
                End SyncLock
            End While
        Catch ex As Exception
            ' An abort is recognised by its exception type, so it is traced rather than reported as
            ' fatal.
            If (TypeOf ex Is ThreadAbortException) Then
                Utilities.Trace(0, True, "!!! - > TimerThread Thread was being aborted. " + vbCr + vbLf + ex.ToString)
            Else
                Utilities.MiroriaErrorMessage(-1, "!!! - > Fatal error occurred in TimerThread: " + vbCr + vbLf + ex.ToString, True, "!!! - > Fatal error occurred in TimerThread: " + vbCr + vbLf + ex.ToString)
            End If
        End Try
    End Sub
End Class
