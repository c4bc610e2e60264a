' Runs real-time power delay profile collection and display for one fader unit. The constructor
' sets the unit's sampling parameters and builds two worker objects that share one synchronized
' sample queue: IncomingDataThread also gets the update queue and signal, and PDPRefreshThread
' draws onto a display list that AddPlayerDisplays fills from the player form's charts, two per
' channel. StartReceivingData starts both workers and a watchdog thread that waits for a
' ThreadIsDead report, restarts the failed worker and then starts a fresh watchdog.
' StopReceivingData aborts the watchdog, stops both workers and empties the queues. Communication
' losses reach callers as the CommFailed event.
Option Strict On
Option Explicit On 

Imports Miroria.TASCommunications
Imports System.Threading
Imports Miroria.WirelessChEmulator

Public Class RealTimeManager

    ''' <summary>
    ''' Watchdog thread running ThreadManager; each instance handles at most one signal, so a new
    ''' Thread object replaces it after every restart.
    ''' </summary>
    Private m_ThreadManager As Thread
    ''' <summary>
    ''' Set by the ThreadIsDead handlers and waited on by ThreadManager; StartReceivingData resets
    ''' it so a signal left from an earlier run does not wake the new watchdog at once.
    ''' </summary>
    Private m_ThreadIsDead As AutoResetEvent
    ''' <summary>
    ''' Each handler writes this before setting the event, so the watchdog reads whichever value was
    ''' written last before it wakes.
    ''' </summary>
    Private m_DeadThread As RealTimeThreads 'Holds the name of the first thread that realizes something has gone wrong

    ''' <summary>
    ''' Instrument unit chosen by the unit number; also serves as the lock object in the constructor
    ''' and CleanupThreads.
    ''' </summary>
    Private m_Fader As Instrument
    Private m_HardwareManager As clsHardwareManager

    ''' <summary>
    ''' Declared WithEvents so this class can handle the workers' ThreadIsDead and CommFailed
    ''' events.
    ''' </summary>
    Private WithEvents m_IncomingDataThread As IncomingDataThread
    Private WithEvents m_PDPRefreshThread As PDPRefreshThread


    'WithEvents to aid in coordinating multiple PDPDisplay objects.
    Private WithEvents m_PlayerView As frmViewPlayer
    Public ReadOnly Property PlayerView() As frmViewPlayer
        Get
            Return m_PlayerView
        End Get
    End Property
    ''' <summary>
    ''' Count of displays added to DisplayList, and also the index of the next chart taken from
    ''' PlayerView.ChartControls.
    ''' </summary>
    Private m_iNumPlayerDisplays As Integer = 0
    Public ReadOnly Property NumPlayerDisplays() As Integer
        Get 'Added for Test Script support
            Return m_iNumPlayerDisplays
        End Get
    End Property

    Friend WriteOnly Property CurrentUnitNumber() As Integer
        Set(ByVal Value As Integer)
            ' The value is forwarded only once the incoming-data thread object exists; any
            ' exception is shown in a message box instead of reaching the caller.
            Try
                If Not (m_IncomingDataThread Is Nothing) Then
                    ReceiveThread.CurrentUnitNum = Value
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Set
    End Property

    Friend WriteOnly Property CurrentPlayerState() As Integer
        Set(ByVal Value As Integer)
            ' Same pattern as CurrentUnitNumber: forwarded to the incoming-data thread, with
            ' errors shown rather than thrown.
            Try
                If Not (m_IncomingDataThread Is Nothing) Then
                    m_IncomingDataThread.CurrentPlayerState = Value
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' When ThreadManager raises this it runs on the watchdog thread, not the UI thread, so
    ''' handlers that touch controls must marshal to the form.
    ''' </summary>
    Public Event CommFailed() 'Event that is raised if ReceiveThread encounters an exception in the call to Response.WaitResponse().

    '-----------------------------------------------------------------------------------
    '                         Threads and Thread-Safe Collections    
    '-----------------------------------------------------------------------------------
    Private m_SampleQueue As Queue 'Stores SimPDP samples from the emulation.

    ''' <summary>
    ''' Values stored in m_DeadThread; no handler in this class records PeriodicUpdateThread, and
    ''' the watchdog only traces it.
    ''' </summary>
    Private Enum RealTimeThreads
        IncomingDataThread = 0      'Receive thread
        PDPRefreshThread = 1        'UpdateDisplayThread
        PeriodicUpdateThread = 2
    End Enum

    Private m_UpdateSignal As AutoResetEvent 'Used by PeriodicUpdateThread to notify GUI that the controls should be refreshed.

    Private m_UpdateQueue As Queue 'Holds a list of updated values to be displayed by the GUI.
    ''' <summary>
    ''' True from StartReceivingData until StopReceivingData; ThreadManager restarts a worker only
    ''' while it is true.
    ''' </summary>
    Private m_bReceivingData As Boolean = False

    'Structure that is used to transfer values between the PeriodicUpdateThread and the GUI.
    Public Structure UpdateControlsStructure
        Public InputPower As ArrayList             'Used to hold the most recent values returned by the API.
        Public OutputPower As ArrayList             'Same as above.
        Public C_NRatio As ArrayList             'Same as above.
        Public Overload As ArrayList             'Same as above.
        Public SequenceTimeDisplay As Label            'Displays the point in the power delay profile sequence at which the latest SimPDP was collected.

        'Fields for MeasPower and MeasPowerNoise test scripts
        Public SetInputPower As ArrayList    'Used to hold the most recent preset input power values returned by the API
        Public SetOutputPower As ArrayList   'Same as above

        'Fields for DEE Player Strategy
        Public DEEStateNum As Label         'Displays form the current DEE state
        Public DEELoopNum As Label          'Displays the current DEE Loop Number
        ''' <summary>
        ''' Fields of a Structure start as Nothing, so Init must run before MissingControls, or the
        ''' Count calls there fail; the Label fields are not created here.
        ''' </summary>
        Friend Sub Init()
            InputPower = New ArrayList
            OutputPower = New ArrayList
            C_NRatio = New ArrayList
            Overload = New ArrayList
            SetInputPower = New ArrayList
            SetOutputPower = New ArrayList
        End Sub
        'Checks to see if all fields are properly populated.  True means there is a problem.
        Friend Function MissingControls() As Boolean
            ' Uses Or, so every operand is evaluated; for example, two InputPower entries with an
            ' empty C_NRatio give True. The Set and DEE fields are not checked.
            If (InputPower.Count = 0) Or (OutputPower.Count = 0) Or (Overload.Count = 0) Or (SequenceTimeDisplay Is Nothing) Or (C_NRatio.Count = 0) Then
                Return True
            Else
                Return False
            End If
        End Function
    End Structure
    ''' <summary>
    ''' The structure is held by value, while its ArrayList and Label fields are references shared
    ''' with every copy handed out.
    ''' </summary>
    Private m_UpdateControls As UpdateControlsStructure
    Private m_UpdateControlsLock As New Object

    ''' <summary>
    ''' The getter returns a copy taken under the lock. The setter stores under the lock and then
    ''' passes the same value to the refresh thread outside it.
    ''' </summary>
    Public Property UpdateControls() As UpdateControlsStructure
        Get
            SyncLock m_UpdateControlsLock
                Return m_UpdateControls
            End SyncLock
        End Get
        Set(ByVal Value As UpdateControlsStructure)
            SyncLock m_UpdateControlsLock
                m_UpdateControls = CType(Value, UpdateControlsStructure)
            End SyncLock
            'Perform propogation to other thread objects here:
            m_PDPRefreshThread.UpdateControls = Value
        End Set
    End Property

    Public ReadOnly Property PDPRefreshThread() As PDPRefreshThread
        Get
            Return m_PDPRefreshThread
        End Get
    End Property

    'Enum/Constant that is need to coordinate the DisplayType among all components that use it.
    Public Enum PDPDisplayType
        Display2D = 0
        DisplayHistory3D = 1
    End Enum
    ''' <summary>
    ''' PlayerIndex multiplies by this, so it must equal the number of displays AddPlayerDisplays
    ''' adds per channel, which is two.
    ''' </summary>
    Public Const NUM_DISPLAY_TYPES As Integer = 2

    ''' <summary>
    ''' Holds a PDPDisplayType value, 0 for 2D and 1 for history 3D; together with m_iChanNumber it
    ''' selects the active display.
    ''' </summary>
    Private m_iDisplayTypeIndex As Integer = 0

    Private m_iChanNumber As Integer = 0
    ''' <summary>
    ''' Stored so that 2D displays created later by AddPlayerDisplays start with the current
    ''' setting.
    ''' </summary>
    Private m_bDispRelPathLoss As Boolean = False

    Private m_iUnitNum As Integer 'add for channel simulator

    ''' <summary>
    ''' Two slots, indices 0 and 1, holding the interferers for channel 1 and channel 2.
    ''' </summary>
    Private m_InterfererChX(1) As clsInterferer

    Private Const TRACE_LEVEL As Integer = 1

    ''' <summary>
    ''' The array fields are declared without a size, so users must allocate them before indexing.
    ''' </summary>
    Public Structure ResponseToMeasVal
        Public bIsMeasModeTriggered() As Boolean
        Public bIsNoiseOn() As Boolean
        Public bIsDEEActive As Boolean
        Public bIsDEEInPlayOnceMode As Boolean
        Public sInterfererPowerUnits() As String
        Public dCToNRatioVal() As Double
        Public dReceiverBandwidth() As Double
        Public dBitRate() As Double
    End Structure

    ''' <summary>
    ''' Every failure during construction is rethrown as an ApplicationException carrying the
    ''' original exception text.
    ''' </summary>
    Public Sub New(ByVal ptrHardwareManager As clsHardwareManager, ByVal ptrInterfererCh1 As clsInterferer, ByVal ptrInterfererCh2 As clsInterferer, ByVal iUnitNum As Integer)
        m_iUnitNum = iUnitNum
        Try
            m_PlayerView = New frmViewPlayer(ptrHardwareManager)
            m_SampleQueue = New Queue
            ' Only the Synchronized wrapper is kept, so the producer and consumer threads always
            ' go through the thread-safe view.
            m_SampleQueue = Queue.Synchronized(m_SampleQueue)
            m_UpdateQueue = New Queue
            m_UpdateQueue = Queue.Synchronized(m_UpdateQueue)
            m_HardwareManager = ptrHardwareManager
            m_Fader = m_HardwareManager.Fader.Unit(iUnitNum)
            m_InterfererChX(0) = ptrInterfererCh1
            m_InterfererChX(1) = ptrInterfererCh2
            SyncLock m_Fader
                ' Period 0.1 and 5 samples per packet mean each packet spans 0.5 in the period's
                ' own unit.
                m_Fader.RealTime.BaseSamplingPeriod = 0.1
                m_Fader.RealTime.NumSamplesPerPacket = 5
            End SyncLock
            'Use to signal that UpdateControls should be refreshed in real-time.
            m_UpdateSignal = New AutoResetEvent(False)
            ' Both workers receive the same m_SampleQueue: the incoming thread adds samples and
            ' the refresh thread consumes them. Only the incoming thread gets the update queue and
            ' signal.
            m_IncomingDataThread = New IncomingDataThread(m_SampleQueue, m_UpdateQueue, m_UpdateSignal, m_Fader, m_iUnitNum, m_InterfererChX(0), m_InterfererChX(1))
            m_PDPRefreshThread = New PDPRefreshThread(m_SampleQueue, m_Fader, m_iUnitNum)
            m_ThreadIsDead = New AutoResetEvent(False)
        Catch ex As Exception
            Throw New ApplicationException("Could not create a instance of " & Me.GetType.ToString & ": " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Empties each of the first m_iNumPlayerDisplays slots, then clears the list. Resetting the
    ''' counter and channel makes PlayerIndex point at 0 and lets the next AddPlayerDisplays start
    ''' at chart 0.
    ''' </summary>
    Public Sub ClearPlayerDisplays()
        Try
            Dim I As Integer
            For I = 0 To m_iNumPlayerDisplays - 1
                Me.m_PDPRefreshThread.DisplayList.Item(I) = Nothing 'Remove nulled elements from the array.
            Next
            Me.m_PDPRefreshThread.DisplayList.Clear() 'Erase DisplayList.
            m_iNumPlayerDisplays = 0
            m_iChanNumber = 0
        Catch ex As Exception
            Throw New ApplicationException("An error occurred while clearing all PDP player displays: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a 2D display and then a history display for each channel. With 3 channels, channel 1
    ''' gets index 2 for 2D and 3 for history, matching PlayerIndex. Calling again without
    ''' ClearPlayerDisplays continues from the counter, so ChartControls must have enough charts.
    ''' </summary>
    Public Sub AddPlayerDisplays(ByVal ptrFader As Miroria.WirelessChEmulator.Instrument)
        Try
            Dim iChanNum As Integer
            For iChanNum = 0 To ptrFader.NumChannels - 1
                'Create a variable to refer to the current PDP viewing element on the main form.
                Me.m_PDPRefreshThread.DisplayList.Add(New PDPDisplay2D(CType(m_PlayerView.ChartControls(m_iNumPlayerDisplays), Global.SysaVo.ChartFX.Chart), ptrFader, iChanNum, Me.m_bDispRelPathLoss, m_iUnitNum))
                m_iNumPlayerDisplays = m_iNumPlayerDisplays + 1
                Me.m_PDPRefreshThread.DisplayList.Add(New PDPDisplayHistory3D(CType(m_PlayerView.ChartControls(m_iNumPlayerDisplays), Global.SysaVo.ChartFX.Chart), ptrFader, iChanNum))
                m_iNumPlayerDisplays = m_iNumPlayerDisplays + 1
            Next
        Catch ex As Exception
            Throw New ApplicationException("Error occurred while adding a new PDP player display: " & ex.ToString)
        End Try
    End Sub

    Public Sub RescaleAllPlayerDisplayAxes()
        Dim I As Integer
        Dim DisplayType As Boolean
        For I = 0 To Me.m_PDPRefreshThread.DisplayList.Count - 1
            ' Select Case True runs the first Case whose expression is True. GetType Is matches
            ' exact types only, so subclasses and other display types are skipped.
            DisplayType = True
            Select Case DisplayType
                Case Me.m_PDPRefreshThread.DisplayList(I).GetType Is GetType(PDPDisplay2D)
                    CType(Me.m_PDPRefreshThread.DisplayList(I), PDPDisplay2D).RescaleAxes()
                Case Me.m_PDPRefreshThread.DisplayList(I).GetType Is GetType(PDPDisplayHistory3D)
                    CType(Me.m_PDPRefreshThread.DisplayList(I), PDPDisplayHistory3D).RescaleAxes()
            End Select
        Next

    End Sub

    Public Function ReceivingData() As Boolean
        Return (m_bReceivingData)
    End Function

    ''' <summary>
    ''' The steps run in this order: reset the event, start the refresh thread, start the incoming
    ''' thread, start the watchdog, rescale, and finally set the flags.
    ''' </summary>
    Public Sub StartReceivingData()
        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StartReceivingData:  StartReceivingData was called.", Utilities.TraceLevels.Medium)

        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StartReceivingData:  calling m_ThreadIsDead.Reset()", Utilities.TraceLevels.Medium)

        m_ThreadIsDead.Reset()

        'Restart the GUI's threads
        'Note that the IncomingDataThread sends SimPDP samples to the SampleQueue.
        m_PDPRefreshThread.StartThread("PDPRefreshThread", System.Threading.ThreadPriority.BelowNormal, m_iUnitNum)
        'Note that IncomingDataThread is defined WithEvents in order to catch its 'CommFailed' event.
        m_IncomingDataThread.StartThread("IncomingDataThread", ThreadPriority.Normal, m_iUnitNum)

        'Restart the ThreadManager thread.
        m_ThreadManager = New Thread(AddressOf ThreadManager)
        m_ThreadManager.Name = "Thread Manager Thread"
        m_ThreadManager.Priority = ThreadPriority.Normal
        ' Background, so a watchdog still blocked in WaitOne does not keep the process alive.
        m_ThreadManager.IsBackground = True
        m_ThreadManager.Start()

        Me.RescaleAllPlayerDisplayAxes()
        m_bReceivingData = True
        m_PDPRefreshThread.PDPActive = True

    End Sub

    ''' <summary>
    ''' Flags are cleared first so the watchdog restarts nothing. The abort is skipped when the
    ''' watchdog itself calls this, as it does on a lost connection, so it does not abort its own
    ''' stop. Queues are emptied last so old samples do not appear on the next start.
    ''' </summary>
    Public Sub StopReceivingData()
        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StopReceivingData:  StopReceivingData was called.", Utilities.TraceLevels.Medium)
        m_PDPRefreshThread.PDPActive = False
        m_bReceivingData = False

        If Not (m_ThreadManager Is Nothing) AndAlso Not (m_ThreadManager Is Thread.CurrentThread) Then
            Try
                Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StopReceivingData: calling m_ThreadManager.Abort()", Utilities.TraceLevels.Medium)
                m_ThreadManager.Abort()
            Catch ex As ThreadAbortException
                Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StopReceivingData: Exception resulted from m_ThreadManager.Abort():  Message=" & ex.Message, Utilities.TraceLevels.Medium)
            End Try
        End If

        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StopReceivingData: calling m_IncomingDataThread.StopThread()", Utilities.TraceLevels.Medium)
        m_IncomingDataThread.StopThread(m_iUnitNum)
        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StopReceivingData: calling m_PDPRefreshThread.StopThread()", Utilities.TraceLevels.Medium)
        m_PDPRefreshThread.StopThread(m_iUnitNum)
        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.StopReceivingData: calling m_PeriodicUpdateThread.StopThread()", Utilities.TraceLevels.Medium)
        m_UpdateQueue.Clear()
        m_SampleQueue.Clear()
    End Sub

    Public Sub CleanupThreads()
        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.CleanupThreads: CleanupThreads was entered.", Utilities.TraceLevels.Medium)

        ' Monitor.Exit in Finally releases the fader lock even when AbortRTServer throws. Such
        ' errors are shown or traced depending on DebugActive and not rethrown, so
        ' StopReceivingData always runs afterwards.
        Try
            Monitor.Enter(m_Fader)
            m_Fader.AbortRTServer()
        Catch ex As Exception
            If DebugActive = True Then
                Utilities.MiroriaErrorMessage(m_iUnitNum, ex.Message, True, ex.ToString, "")
            Else
                Utilities.Trace(m_iUnitNum, True, ex.Message & vbNewLine & ex.ToString, Utilities.TraceLevels.Medium)
            End If
        Finally
            Monitor.Exit(m_Fader)
        End Try

        Me.StopReceivingData()

    End Sub

    Public Sub PlayPDP()
        Utilities.Trace(m_iUnitNum, False, "GUI: RealTimeManager.PlayPDP:  Invoking API's Emulation.Play method", Utilities.TraceLevels.Medium)
        m_Fader.Emulation.Play()
    End Sub

    Public Sub PausePDP()
        Utilities.Trace(m_iUnitNum, False, "GUI: RealTimeManager.PausePDP:  Invoking API's Emulation.Pause method", Utilities.TraceLevels.Medium)
        m_Fader.Emulation.Pause()
    End Sub

    ''' <summary>
    ''' Unlike PlayPDP and PausePDP, this also resets the refresh thread's sequence time so the
    ''' label restarts with playback.
    ''' </summary>
    Public Sub StopPDP()
        Utilities.Trace(m_iUnitNum, False, "GUI: RealTimeManager.StopPDP:  Invoking API's Emulation.Stop method", Utilities.TraceLevels.Medium)
        m_Fader.Emulation.Stop()
        m_PDPRefreshThread.ResetSequenceTime()
    End Sub

    ''' <summary>
    ''' Touches only the display side; the instrument's emulation keeps its state.
    ''' </summary>
    Public Sub ResetPDPTimeSequence()
        'Reset only the labels of active displays
        m_PDPRefreshThread.ResetSequenceTime()
    End Sub

    'Handle change in the PlayerView.rDoNotDisplayNoiseByEtsi.Enabled property.
    Private Sub m_PlayerDisplay_DisplayRelativePathLoss(ByVal bStatus As Boolean) Handles m_PlayerView.DisplayRelativePathLoss
        'Find each 2D PDP display and toggle the DisplayRelativePathLoss flag.
        Me.m_bDispRelPathLoss = bStatus
        ' The flag is stored first so later displays inherit it; only PDPDisplay2D entries are
        ' changed, and other display types ignore it.
        If m_PDPRefreshThread.DisplayList.Count > 0 Then
            Dim I As Integer
            For I = 0 To m_PDPRefreshThread.DisplayList.Count - 1
                If TypeOf (m_PDPRefreshThread.DisplayList.Item(I)) Is PDPDisplay2D Then
                    CType(m_PDPRefreshThread.DisplayList.Item(I), PDPDisplay2D).DisplayRelativePathLoss = bStatus
                End If
            Next
        End If
    End Sub

    Private Sub m_PlayerView_UpdatePath(ByVal iPathIndex As Integer) Handles m_PlayerView.UpdatePath
        ' Acts only when the active display is a PDPDisplayPathVsTime; AddPlayerDisplays adds only
        ' 2D and history displays, so for lists it builds this returns early.
        If TypeOf Me.m_PDPRefreshThread.DisplayList.Item(Me.PlayerIndex) Is PDPDisplayPathVsTime = False Then
            Exit Sub
        End If
        CType(Me.m_PDPRefreshThread.DisplayList.Item(Me.PlayerIndex), PDPDisplayPathVsTime).PathToDisplay = iPathIndex

    End Sub

    Private Sub m_PlayerDisplay_UpdateActivePDPDisplay(ByVal iIndex As Integer, ByVal iDisplayTypeIndex As Integer) Handles m_PlayerView.UpdateActivePDPDisplay
        Dim I As Integer = PlayerIndex()
        Dim J As Integer

        Utilities.Trace(m_iUnitNum, False, "GUI: RealTimeManager.m_PlayerDisplay_UpdateActivePDPDisplay:  Attempting to lock the DisplayList.", Utilities.TraceLevels.Medium)
        ' The whole switch runs while holding the DisplayList monitor, which Finally releases even
        ' if a cast or index fails.
        Monitor.Enter(m_PDPRefreshThread.DisplayList)
        Utilities.Trace(m_iUnitNum, False, "GUI: RealTimeManager.m_PlayerDisplay_UpdateActivePDPDisplay:  DisplayList was locked.", Utilities.TraceLevels.Medium)
        Try
            DirectCast(m_PDPRefreshThread.DisplayList.Item(I), PDPDisplayBase).IAmActive = False 'Make the current display inactive.

            m_iChanNumber = iIndex
            m_iDisplayTypeIndex = iDisplayTypeIndex
            ' Recomputed after the update; for example, channel 1 with type 1 gives J = 1 * 2 + 1
            ' = 3.
            J = PlayerIndex()

            DirectCast(m_PDPRefreshThread.DisplayList.Item(J), PDPDisplayBase).IAmActive = True 'Make the selected display active.
            ' Tells the refresh thread which display and channel to keep drawing.
            m_PDPRefreshThread.ActivePDPDisplayIndex = J 'Denotes the PDPDisplay to keep active.
            m_PDPRefreshThread.ActiveChanNumber = m_iChanNumber 'Denotes the channel to keep active.
            DirectCast(m_PDPRefreshThread.DisplayList.Item(J), PDPDisplayBase).RescaleAxes()

        Finally
            Monitor.Exit(m_PDPRefreshThread.DisplayList)
            Utilities.Trace(m_iUnitNum, False, "GUI: RealTimeManager.m_PlayerDisplay_UpdateActivePDPDisplay:  DisplayList was released.", Utilities.TraceLevels.Medium)
        End Try

    End Sub

    'Returns the index of the active PDPDisplay in the DisplayList
    Private Function PlayerIndex() As Integer
        Dim iIndex As Integer
        ' Displays are stored channel by channel in pairs, so channel 2 with type 0 is at index 4.
        iIndex = m_iChanNumber * NUM_DISPLAY_TYPES + m_iDisplayTypeIndex
        Return iIndex
    End Function

    Private Sub m_PlayerView_PurgePDPSamplesQueue() Handles m_PlayerView.PurgePDPSamplesQueue
        ' Purges only while receiving; otherwise the queue is left as it is.
        If m_PDPRefreshThread.PDPActive Then
            m_PDPRefreshThread.PurgeSamplesQueue()
        End If
    End Sub


    'This is used for reporting an unanticipated problem in a thread to the ThreadManager thread.
    Private Sub m_IncomingDataThread_ThreadIsDead() Handles m_IncomingDataThread.ThreadIsDead
        ' Records the dead thread and wakes the watchdog only while the main form is open;
        ' otherwise the event is only traced and nothing is restarted.
        If IsMainFormOpen Then
            Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.m_IncomingDataThread_ThreadIsDead:  IncomingDataThread stopped running.  Sending ThreadIsDead signal to ThreadManager.", Utilities.TraceLevels.Medium)
            ' Written before Set so the watchdog reads the correct value once it wakes.
            Me.m_DeadThread = RealTimeThreads.IncomingDataThread
            m_ThreadIsDead.Set()
        Else
            Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.m_PDPRefreshThread_ThreadIsDead:  PDPRefreshThread stopped running.  Sending ThreadIsDead signal to ThreadManager.", Utilities.TraceLevels.High)
            Console.WriteLine("GUI: RealTimeManager.m_PDPRefreshThread_ThreadIsDead:  PDPRefreshThread stopped running.  Sending ThreadIsDead signal to ThreadManager.")
        End If
    End Sub
    'This is used for reporting an unanticipated problem in a thread to the ThreadManager thread.
    Private Sub m_PDPRefreshThread_ThreadIsDead() Handles m_PDPRefreshThread.ThreadIsDead
        ' Same pattern as the incoming-data handler, recording PDPRefreshThread instead.
        If IsMainFormOpen = True Then
            Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.m_PDPRefreshThread_ThreadIsDead:  PDPRefreshThread stopped running.  Sending ThreadIsDead signal to ThreadManager.", Utilities.TraceLevels.Medium)
            Me.m_DeadThread = RealTimeThreads.PDPRefreshThread
            m_ThreadIsDead.Set()
        Else
            Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.m_PDPRefreshThread_ThreadIsDead:  PDPRefreshThread stopped running.  Sending ThreadIsDead signal to ThreadManager.", Utilities.TraceLevels.Medium)
        End If
    End Sub
    ''' <summary>
    ''' Handles one signal, then starts a replacement of itself and ends. On the failure paths below
    ''' it exits early without a replacement, so monitoring resumes only after the next
    ''' StartReceivingData.
    ''' </summary>
    Private Sub ThreadManager()
        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  ThreadManager has started.", Utilities.TraceLevels.Medium)
        ' WaitOne with no timeout blocks until the event is set and then returns True, so the body
        ' runs once per wake.
        If m_ThreadIsDead.WaitOne Then
            Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  Received a ThreadIsDead signal.", Utilities.TraceLevels.Medium)
            ' Also discards a second signal that arrives before this point, so it cannot wake the
            ' replacement watchdog.
            m_ThreadIsDead.Reset()
            Select Case m_DeadThread
                Case RealTimeThreads.IncomingDataThread
                    Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  ThreadIsDead signal was from IncomingDataThread.", Utilities.TraceLevels.Medium)
                    'If the IncomingDataThread has died, then update the display for the latest samples gathered.
                    'Restart both threads, passing control to ReceiveThread.
                    If (m_bReceivingData = True) Then
                        'Pause both receive threads
                        m_PDPRefreshThread.StopThread(m_iUnitNum)

                        Application.DoEvents()

                        Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  Restarting real time server in API...", Utilities.TraceLevels.Medium)

                        Try
                            ' If both connections are up, the real-time server is restarted. If
                            ' the fader is connected but the hardware manager is not, the restart
                            ' is skipped and the threads are still restarted. If the fader
                            ' connection is closed, receiving stops and CommFailed is raised.
                            If m_Fader.Comm.IsConnected Then
                                If Not m_HardwareManager.IsConnected Then
                                    ' Exit Try leaves only the Try block, so execution continues
                                    ' with the thread restarts below.
                                    Exit Try
                                End If
                                m_Fader.RestartRTServer()
                            Else
                                Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  The Remote Connection was closed by the instrument. SR5500 TestKit will return to local mode", Utilities.TraceLevels.Medium)
                                ' Called on the watchdog thread itself; the CurrentThread check in
                                ' StopReceivingData keeps it from aborting this thread.
                                Me.StopReceivingData()

                                RaiseEvent CommFailed()
                                Exit Sub
                            End If


                        Catch ex As Miroria.WirelessChEmulator.Errors.CommFailedException
                            ' Both catches stop receiving, report the error and return without
                            ' starting a new watchdog.
                            StopReceivingData()
                            Utilities.MiroriaErrorMessage(m_iUnitNum, ex.Message, True, ex.ToString, "")


                            Exit Sub
                        Catch ex As Exception
                            StopReceivingData()
                            Utilities.MiroriaErrorMessage(m_iUnitNum, ex.Message, True, ex.ToString, "")

                            Exit Sub
                        End Try

                        'Restart PDPRefreshThread
                        m_PDPRefreshThread.StartThread("PDPRefreshThread", ThreadPriority.AboveNormal, m_iUnitNum)
                        'Restart IncomingDataThread
                        m_IncomingDataThread.StopThread(m_iUnitNum)
                        m_IncomingDataThread.StartThread("IncomingDataThread", ThreadPriority.Normal, m_iUnitNum)
                    End If
                Case RealTimeThreads.PDPRefreshThread
                    Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  ThreadIsDead signal was from PDPRefreshThread.", Utilities.TraceLevels.Medium)
                    'If the PDPRefreshThread has died, then clear the samples and restart the PDPRefreshThread.
                    If (m_bReceivingData = True) Then
                        'Clear out samples
                        m_SampleQueue.Clear()
                        'Restart thread
                        m_PDPRefreshThread.StopThread(m_iUnitNum)
                        m_PDPRefreshThread.StartThread("PDPRefreshThread", ThreadPriority.AboveNormal, m_iUnitNum)
                    End If
                ' Reached for PeriodicUpdateThread or any other value; only a trace is written and
                ' the watchdog is still restarted.
                Case Else
                    Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  ThreadIsDead signal was from an unknown thread.", Utilities.TraceLevels.Medium)

            End Select
            Utilities.Trace(m_iUnitNum, True, "GUI: RealTimeManager.ThreadManager:  ThreadManager is about to be restarted.", Utilities.TraceLevels.Medium)
            'Restart the ThreadManager thread
            m_ThreadManager = New Thread(AddressOf ThreadManager)
            m_ThreadManager.Name = "Thread Manager Thread"
            m_ThreadManager.Priority = ThreadPriority.Normal
            m_ThreadManager.IsBackground = True
            m_ThreadManager.Start()
        End If  'WaitOne
    End Sub


    '---------------------------------------------------------------------------
    'Handle incoming 'CommFailed' events on IncomingDataThread.
    Private Sub m_IncomingDataThread_CommFailed() Handles m_IncomingDataThread.CommFailed
        ' Forwards the worker's event to this class's subscribers on the thread that raised it.
        RaiseEvent CommFailed()
    End Sub
    '---------------------------------------------------------------------------

End Class
