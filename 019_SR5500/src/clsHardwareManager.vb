' Manages the link, real-time threads and channel layout of up to four instrument units. It sits
' between the GUI, the APIInterface parameter layer and one RealTimeManager per unit. Connect,
' ConnectSeries and the unit-based Connect bring units up in a fixed order: connect, start the
' instrument's real-time server, start local reception, apply band fallbacks, then sync and stop
' emulation. Disconnect and the two ApplicationIsEnding methods tear units down by stopping local
' reception before dropping the link. A unit's layout can only change while its real-time threads
' are stopped, because ClearChannels and AddChannel refuse to act while data is being received;
' ReinitializeFader stops and restarts them around the rebuild. Shared state is guarded by
' SyncLock on the suite object or on single units, and by a reader-writer lock around the channel
' layout, while the GUI follows progress through the LockUI/UnlockUI, Connected/Disconnected,
' EmulationStopped and progress events.
Imports SR5500.Utilities
Imports Miroria.WirelessChEmulator
Imports Miroria.WirelessChEmulator.DriverFunction
Imports Miroria.WirelessChEmulator.Errors

Imports System.Threading
Imports Microsoft.Win32
Public Class clsHardwareManager

    ''' <summary>
    ''' Channel layouts a unit can be built with; ReinitializeFader maps each one to a set of
    ''' channels and PostFileOpen maps a loaded set of channels back. Single uses one IF-to-IF
    ''' channel, and the other three keep an IF-to-IF channel 0 and add a channel 1 that is RF-to-RF
    ''' for Dual, IF-to-RF for RxDiversity and RF-to-IF for TxDiversity.
    ''' </summary>
    Public Enum ChannelConfigModes
        SingleChannel = 0
        DualChannel = 1
        RxDiversityChannel = 2
        TxDiversityChannel = 3
    End Enum

    ''' <summary>
    ''' Snapshot of one channel's settings, taken by StoreChannelSettings and written back by
    ''' RestoreChannelSettings. Which fields get filled depends on the unit's layout at snapshot
    ''' time; fields that are not captured keep whatever they held from an earlier snapshot, or
    ''' their zero defaults.
    ''' </summary>
    Private Structure ChannelSettings
        Dim InputPower As Double
        Dim OutputPower As Double
        Dim MeasMode As MeasurementModeType
        Dim TrigLevel As Double
        Dim NumAverages As Integer
        Dim InterfererState As InterfererModeType
        Dim InterfererRatio As Double
        Dim AWGNBandwidth As Double
        Dim RecvBandwidth As Double
        ''' <summary>
        ''' BitRate and Units are read from and written to the APIInterface channel object, not the
        ''' hardware channel, so they round-trip through the GUI-side parameter layer.
        ''' </summary>
        Dim BitRate As Double
        Dim Units As clsInterferer.InterfererPowerUnits
        Dim OutputMeasMode As OutputPowerMeasModeType
        Dim OutputNumAverages As Integer
        Dim OutputOffset As Double 'ChanOutputLevelOffset
        Dim CrestFactor As Double
        Dim DutyCycle As Double
        Dim RelPowerCombine As Double    'Tx Diversity: ChanRelPowerCombine
    End Structure

    ''' <summary>
    ''' Registry path under HKEY_LOCAL_MACHINE that holds the stored warning choices; ASAWarning
    ''' creates REG_KEY_SUB_ROOT below it, then one key per MAC address and one per ASA password
    ''' under that.
    ''' </summary>
    Private Const REG_KEY_ROOT As String = ("SOFTWARE\Miroria Communications\")
    Private Const REG_KEY_SUB_ROOT As String = ("ASA Warning")

    ''' <summary>
    ''' The suite driver object, whose Unit(i) entries are the individual instruments. SyncLock on
    ''' this object serialises suite-wide operations and SyncLock on Unit(i) serialises single-unit
    ''' commands. The ApplicationIsEnding methods set it to Nothing, after which any member that
    ''' reaches m_Fader fails.
    ''' </summary>
    Private m_Fader As SR5500Suite
    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' One real-time manager per unit slot, created in the constructor and indexed like
    ''' m_Fader.Unit. Its ReceivingData flag decides whether threads must be stopped before a layout
    ''' change and whether a restart is needed.
    ''' </summary>
    Private m_RealTimeManager() As RealTimeManager
    ''' <summary>
    ''' Used as the upper bound of every per-unit array, not as a count: ReDim with 3 gives indices
    ''' 0 to 3. Loops that run To this value therefore visit four slots, while loops bound by
    ''' MainMod.NumberOfUnits - 1 visit only the units in use.
    ''' </summary>
    Private m_iNumOfSupportedUnits As Integer = 3     '# of sr5500 supported by Testkit

    ''' <summary>
    ''' Working layout per unit. The ChannelConfig setter writes it before the hardware is rebuilt,
    ''' and PostFileOpen writes it directly from the channels found after a session load.
    ''' </summary>
    Private m_ChanConfig() As ChannelConfigModes

    Private m_ChanConfig_External() As ChannelConfigModes 'The ChanConfig that the rest of
    'the application is aware of (because it has been loaded 
    'from the APIInterface into all the screens.) The Actual m_ChanConfig could 
    'be in the process of being changed but not
    'completed yet.

    Private m_ChanConfig_ReadWriteLock As ReaderWriterLock = New ReaderWriterLock()

    ''' <summary>
    ''' Per-unit IO mode. ReinitializeFader accepts only RFToRF and throws for any other value;
    ''' setting this field alone does not rebuild anything.
    ''' </summary>
    Private m_IOConfig() As IOConfigModes
    Public Enum IOConfigModes
        RFToRF
        BBToIF
    End Enum

    ''' <summary>
    ''' Events for the GUI. LockUI and UnlockUI bracket long operations, Connected and Disconnected
    ''' follow link changes, and EmulationStopped follows a stop of the suite emulation.
    ''' </summary>
    Public Event Connected()
    Public Event Disconnected()
    Public Event UnlockUI()
    Public Event LockUI()
    Public Event EmulationStopped()
    ''' <summary>
    ''' Connect failures send a percentage of 100 together with a failure status text.
    ''' </summary>
    Public Event ProgressUpdate(ByVal sender As clsHardwareManager, ByVal percentage As Double, ByVal sMessage As String)
    ''' <summary>
    ''' Forwards the driver's autoset progress arguments unchanged; the sender is replaced, see
    ''' Handle_OnAutosetProgressChange.
    ''' </summary>
    Public Event AutoSetProgressUpdate(ByVal sender As Object, ByVal args As AutosetProgressEventArgs)

    ''' <summary>
    ''' Progress form created by PerformAutoset. Handle_OnAutosetProgressChange forwards progress
    ''' only once this is set, and nothing in this class sets it back to Nothing.
    ''' </summary>
    Private m_frmAutoSetProg As frmProgress
    ''' <summary>
    ''' Layout of each unit at the last StoreChannelSettings call. RestoreChannelSettings skips
    ''' channel 1 when this was SingleChannel, because no channel-1 values were captured then.
    ''' </summary>
    Dim m_PreviousSetting() As ChannelConfigModes
    ''' <summary>
    ''' Channel index of the most recent PerformAutoset request, stored before the connection check.
    ''' </summary>
    Private m_iCh As Integer
    ''' <summary>
    ''' Snapshot table indexed (channel, unit): channel 0 or 1, unit slot 0 to 3.
    ''' </summary>
    Private m_ChanSettings(1, 3) As ChannelSettings  '1st id chan, 2nd id unit

    ''' <summary>
    ''' Builds the runtime for all four slots, whether or not a unit will be used. Each slot gets a
    ''' DualChannel layout with RFToRF IO, the shared driver event handlers, a RealTimeManager bound
    ''' to that unit's two APIInterface channel objects, and tracing. Every unit starts with the
    ''' same IF-to-IF plus RF-to-RF pair that ReinitializeFader builds for DualChannel, but without
    ''' the path, level and interference defaults that ReinitializeFader also writes.
    ''' </summary>
    Public Sub New(ByVal objFader As SR5500Suite, ByVal objAPIInterface As APIInterface)

        m_Fader = objFader

        m_APIInterface = objAPIInterface

        ' Each ReDim sizes its array to indices 0 through m_iNumOfSupportedUnits inclusive, four
        ' slots.
        ReDim m_RealTimeManager(m_iNumOfSupportedUnits)
        ReDim m_ChanConfig(m_iNumOfSupportedUnits)
        ReDim m_ChanConfig_External(m_iNumOfSupportedUnits)
        ReDim m_PreviousSetting(m_iNumOfSupportedUnits)
        ReDim m_IOConfig(m_iNumOfSupportedUnits)

        Dim i As Integer
        For i = 0 To m_iNumOfSupportedUnits
            m_ChanConfig(i) = ChannelConfigModes.DualChannel
            ' External starts equal to internal, so both views of the layout agree before any
            ' ChannelConfig change.
            m_ChanConfig_External(i) = m_ChanConfig(i)
            m_IOConfig(i) = IOConfigModes.RFToRF
            ' Every unit's autoset progress, operation progress and disconnection events go to the
            ' same handlers below. Those handlers ignore the sender, so they act on the suite, on
            ' all units in use, or on the open form.
            AddHandler m_Fader.Unit(i).OnAutosetProgressChange, AddressOf Handle_OnAutosetProgressChange
            AddHandler m_Fader.Unit(i).Operation.OnProgressWrite, AddressOf Handle_OnProgressWrite
            AddHandler m_Fader.Unit(i).Comm.OnDisconnection, AddressOf Handle_OnDisconnection

            ' APIInterface's default indexer takes (channel, unit), so the manager receives the
            ' channel-0 and channel-1 parameter objects of unit i.
            m_RealTimeManager(i) = New RealTimeManager(Me, m_APIInterface(0, i), _
                m_APIInterface(1, i), i)
            ' A comm failure seen by the real-time threads becomes an error message and a
            ' Disconnected event in Handle_CommFailed.
            AddHandler m_RealTimeManager(i).CommFailed, AddressOf Handle_CommFailed

            ' The connect paths below set this flag again, before each Comm.Connect.
            m_Fader.Unit(i).ShouldConnectOnError = True

            ' Channels are cleared before the two AddChannel calls so the unit holds exactly that
            ' pair. Player displays are cleared first and added back only after the channels
            ' exist.
            ClearChannels(i)
            m_RealTimeManager(i).ClearPlayerDisplays()
            ' 12 paths per channel here; the single-channel layout in ReinitializeFader puts 24
            ' paths on its one channel.
            AddChannel(ChanInputSourceType.[IF], ChanOutputSinkType.[IF], 12, i)
            AddChannel(ChanInputSourceType.RF, ChanOutputSinkType.RF, 12, i)
            m_RealTimeManager(i).AddPlayerDisplays(m_Fader.Unit(i))

            ' Tracing starts per unit here and is ended per unit in ApplicationIsEnding and
            ' ApplicationIsEndingUnitBased.
            Utilities.StartTraces(CType(m_Fader.Unit(i), Miroria.WirelessChEmulator.SR5500), i)

        Next
    End Sub

    ''' <summary>
    ''' Default member, so callers can index the manager itself with a unit number to get that
    ''' unit's RealTimeManager. The only bounds check is the array's own range of 0 to 3.
    ''' </summary>
    Default Public ReadOnly Property RealTimeManager(ByVal iUnitNum As Integer) As _
        RealTimeManager
        Get
            Return m_RealTimeManager(iUnitNum)
        End Get
    End Property

    Public ReadOnly Property Fader() As SR5500Suite
        Get
            Return m_Fader
        End Get
    End Property

    Public ReadOnly Property APIInterface() As APIInterface
        Get
            Return m_APIInterface
        End Get
    End Property

    Private m_Debug_IgnorAbortRestartRT As Boolean = False
    ''' <summary>
    ''' When True, both StopRTThreads overloads and RestartRTThreads return at once, leaving both
    ''' the local threads and the instrument's real-time server alone.
    ''' </summary>
    Public Property Debug_IgnorAbortRestartRT() As Boolean
        Get
            'I use it for debug. It will ignor to Stop and Re-stop the RT 
            'thread when it is True. In other word, it is just a debug tool
            Return m_Debug_IgnorAbortRestartRT
        End Get
        Set(ByVal Value As Boolean)
            m_Debug_IgnorAbortRestartRT = Value
        End Set
    End Property

    Private m_Debug_AddSleepToAbortRT As Boolean = False
    ''' <summary>
    ''' Read in the Finally of both StopRTThreads overloads, so the 200 ms pause also follows an
    ''' error or a call where nothing needed stopping.
    ''' </summary>
    Public Property Debug_EnableSleepAfterAbortRT() As Boolean
        Get
            'I use it for debug. When the flag is on. It will add a 200ms sleep 
            'after aborting
            'the RTP thread. In other word, it is just a debug tool
            Return m_Debug_AddSleepToAbortRT
        End Get
        Set(ByVal Value As Boolean)
            m_Debug_AddSleepToAbortRT = Value
        End Set
    End Property


    Private m_Debug_AddSleepToRestartRT As Boolean = False
    ''' <summary>
    ''' Read in the Finally of RestartRTThreads, so the pause applies whether or not a restart
    ''' happened; it is skipped only when Debug_IgnorAbortRestartRT made the method return before
    ''' its Try.
    ''' </summary>
    Public Property Debug_EnableSleepAfterRestartRT() As Boolean
        Get
            'I use it for debug. When the flag is on. It will add a 200ms sleep 
            'after restrating
            'the RTP thread. In other word, it is just a debug tool
            Return m_Debug_AddSleepToRestartRT
        End Get
        Set(ByVal Value As Boolean)
            m_Debug_AddSleepToRestartRT = Value
        End Set
    End Property

    Private m_Debug_IgnorAbortRestartRT_API As Boolean = False
    ''' <summary>
    ''' Narrower than Debug_IgnorAbortRestartRT: the local RealTimeManager is still stopped or
    ''' started, but the AbortRTServer and StartRTServer calls to the instrument are skipped.
    ''' </summary>
    Public Property Debug_IgnorAbortRestartRT_API() As Boolean
        Get
            'I use it for debug. It will ignor to Stop and Re-stop the RT 
            'thread when it is True. In other word, it is just a debug tool
            Return m_Debug_IgnorAbortRestartRT_API
        End Get
        Set(ByVal Value As Boolean)
            m_Debug_IgnorAbortRestartRT_API = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the mode only. The unit is rebuilt with it at the next ChannelConfig assignment, when
    ''' ReinitializeFader rejects anything other than RFToRF.
    ''' </summary>
    Public Property IOConfig(ByVal iUnitnum As Integer) As IOConfigModes
        Get
            Return m_IOConfig(iUnitnum)
        End Get
        Set(ByVal Value As IOConfigModes)
            m_IOConfig(iUnitnum) = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads take the reader lock. The setter holds the writer lock through the whole
    ''' ReinitializeFader rebuild, so readers on other threads wait until the new layout and
    ''' m_ChanConfig_External agree. A timeout of -1 makes both waits indefinite.
    ''' </summary>
    Public Property ChannelConfig(ByVal iUnitNum As Integer) As ChannelConfigModes
        Get
            m_ChanConfig_ReadWriteLock.AcquireReaderLock(-1)
            Try
                Return m_ChanConfig(iUnitNum)
            Finally
                m_ChanConfig_ReadWriteLock.ReleaseReaderLock()
            End Try

        End Get
        Set(ByVal Value As ChannelConfigModes)
            m_ChanConfig_ReadWriteLock.AcquireWriterLock(-1)
            Try
                ' The field has to change first, because ReinitializeFader reads it to choose the
                ' layout to build. ReinitializeFader reports its own rebuild errors instead of
                ' throwing, so the published value below is normally updated even when the rebuild
                ' failed.
                m_ChanConfig(iUnitNum) = Value
                ReinitializeFader(iUnitNum)
                'Now that we're done changing the channel config, it is time to 
                'go ahead and update the APIInterface and the GUI
                m_ChanConfig_External(iUnitNum) = Value
            Finally
                m_ChanConfig_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns the layout last published to the rest of the application, for the unit that
    ''' APIInterface currently has selected. It takes no lock, and while a ChannelConfig change is
    ''' running it still returns the old layout.
    ''' </summary>
    Public ReadOnly Property ChannelConfig_External() As ChannelConfigModes
        Get
            Return m_ChanConfig_External(m_APIInterface.UnitNum)
        End Get
    End Property

    ''' <summary>
    ''' Suite-level link state, read as the string APIInterface returns; any text other than exactly
    ''' "True" counts as not connected.
    ''' </summary>
    Public ReadOnly Property IsConnected() As Boolean
        Get
            If m_APIInterface.SuiteParamete("SuiteIsConnected") = "True" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Per-unit link state, converted with CBool from the returned string, so text that is not a
    ''' Boolean string throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property IsConnected(ByVal iUnitnum As Integer) As Boolean
        Get
            Return CBool(m_APIInterface.CommParameter("IsConnected", iUnitnum))
        End Get
    End Property

    ''' <summary>
    ''' Returns the common RF frequency mode of the units in use. Modes for all four slots are read
    ''' under the suite lock, then units 1 to NumberOfUnits - 1 are compared with unit 0. A mismatch
    ''' throws inside the Try only to reach the Catch, which shows a message and still returns unit
    ''' 0's mode; driver errors while reading land in the same Catch. With NumberOfUnits below 1,
    ''' neither branch returns and the property yields the enum's default value.
    ''' </summary>
    Public ReadOnly Property RFFreqMode() As RFFrequencyModeType
        Get
            Dim i As Integer
            Dim tempFreqMode(m_iNumOfSupportedUnits) As RFFrequencyModeType
            SyncLock m_Fader
                Try
                    For i = 0 To m_iNumOfSupportedUnits
                        tempFreqMode(i) = m_Fader.Unit(i).RFFrequencyMode
                    Next
                    If NumberOfUnits = 1 Then
                        Return tempFreqMode(0)
                    ElseIf NumberOfUnits > 1 Then
                        ' Example: three units with modes A, A and B pass at i = 1 and throw at i
                        ' = 2, so the caller sees a message and gets A.
                        For i = 1 To NumberOfUnits - 1
                            If tempFreqMode(0) <> tempFreqMode(i) Then
                                Throw New ApplicationException
                            End If
                        Next
                        Return tempFreqMode(0)
                    End If
                Catch e As Exception
                    MessageBox.Show("The RF Frequency of the Channels Do Not match" + e.StackTrace + vbCrLf + e.Source)
                    Return tempFreqMode(0)
                End Try
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Reads one unit's mode under the suite lock. A driver error shows the same mismatch text as
    ''' the suite form and returns enum value 0.
    ''' </summary>
    Public ReadOnly Property RFFreqMode(ByVal iUnitNum As Integer) As RFFrequencyModeType
        Get
            SyncLock m_Fader
                Try
                    Return m_Fader.Unit(iUnitNum).RFFrequencyMode
                Catch e As Exception
                    MessageBox.Show("The RF Frequency of the Channels Do Not match" + e.StackTrace + vbCrLf + e.Source)
                    Return 0
                End Try

            End SyncLock
        End Get
    End Property

    'This function is for the Unit-based Emulation
    Friend WriteOnly Property CurrentUnitNumber() As Integer
        Set(ByVal Value As Integer)
            ' Only RealTimeManager 0 receives the current unit number; the other managers are not
            ' told. A manager that is still Nothing is skipped, and errors go to a message box
            ' instead of the caller.
            Try
                'The below IF eliminate the exception when the frmMain is not 
                'created yet.
                If Not (m_RealTimeManager(0) Is Nothing) Then
                    m_RealTimeManager(0).CurrentUnitNumber = Value
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Set
    End Property

    'This function is for the Unit-based Emulation
    Friend WriteOnly Property CurrentPlayerState() As Integer
        Set(ByVal Value As Integer)
            ' Unlike CurrentUnitNumber, the state goes to every created manager in all four slots.
            ' Slots that are still Nothing are skipped, and an exception stops the loop for the
            ' remaining slots.
            Try
                Dim iUnitNum As Integer
                For iUnitNum = 0 To m_iNumOfSupportedUnits
                    If Not (m_RealTimeManager(iUnitNum) Is Nothing) Then
                        m_RealTimeManager(iUnitNum).CurrentPlayerState = Value
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Set
    End Property
    'This is for the Unit-based autoset
    Public Sub PerformAutoset(ByVal iChannel As Integer, ByVal iUnitNum As Integer)

        ' The channel is recorded before the connection check, so m_iCh changes even when the call
        ' returns early.
        m_iCh = iChannel
        ' CommParameter returns text, and it is compared with CStr(False), the text "False". Any
        ' other text, including an unexpected one, lets the autoset go ahead.
        If m_APIInterface.CommParameter("IsConnected", iUnitNum) = CStr(False) Then
            Return
        End If

        Trace(iUnitNum, True, "GUI: clsHardwareManager.SetChannelParameter: Case AUTOSET: Calling .StopRTThreads", TraceLevels.Medium)
        ' Real-time reception for this unit is stopped before the autoset starts, and this method
        ' does not restart it.
        StopRTThreads(iUnitNum)

        'Shows the forms
        m_frmAutoSetProg = New frmProgress(iChannel, Me, iUnitNum)
        RaiseEvent LockUI()
        m_frmAutoSetProg.Show()

        'Processes the function call
        Trace(iUnitNum, True, "clsHardwareManager.PerformAutoset: calling new .BeginAutoSet()", TraceLevels.Medium)
        Try
            ' BeginAutoSet only starts the operation, under the unit lock; progress arrives later
            ' through the unit's OnAutosetProgressChange event. If starting fails, the error is
            ' reported, and this method neither closes the progress form nor raises UnlockUI on
            ' that path.
            SyncLock m_Fader.Unit(iUnitNum)
                m_Fader.Unit(iUnitNum).Channel(iChannel).BeginAutoSet()
            End SyncLock
        Catch ex2 As Exception
            MiroriaErrorMessage(iUnitNum, "An error occurred while attempting to initiate an Autoset.  Command=BeginAutoSet.", True, ex2.ToString(), "")
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the running asynchronous command on the unit that APIInterface currently has
    ''' selected; the overload below takes the unit explicitly.
    ''' </summary>
    Public Sub CancelAutoset()

        Dim iUnitNum As Integer
        iUnitNum = m_APIInterface.UnitNum
        Try
            SyncLock m_Fader.Unit(iUnitNum)
                ' Runs under the unit lock, so it waits for any other locked command on that unit
                ' to return first.
                m_Fader.Unit(iUnitNum).CancelAsyncCmd()
            End SyncLock
        Catch ex2 As Exception
            MiroriaErrorMessage(iUnitNum, "An error occurred while attempting to cancel the Autoset.  Command=CancelAsyncCmd.", True, ex2.ToString(), "")
        End Try


    End Sub

    ''' <summary>
    ''' Uses the same unit lock as BeginAutoSet in PerformAutoset.
    ''' </summary>
    Public Sub CancelAutoset(ByVal iUnitNum As Integer)
        Try
            SyncLock m_Fader.Unit(iUnitNum)
                m_Fader.Unit(iUnitNum).CancelAsyncCmd()
            End SyncLock
        Catch ex2 As Exception
            MiroriaErrorMessage(iUnitNum, "An error occurred while attempting to cancel the Autoset.  Command=CancelAsyncCmd.", True, ex2.ToString(), "")
        End Try

    End Sub

    'This is for the Unit-based Emulation
    Public Sub ApplicationIsEndingUnitBased()

        ' Shutdown for unit-based mode. For each unit in use, its real-time threads are cleaned
        ' up, its comm link is dropped, and DisConnect is called once more if IsConnected(i) still
        ' reports a link. Each step has its own Try, so one failure is reported and the next step
        ' still runs. m_Fader is released in the Finally, so nothing that uses it may run after
        ' this call.
        Try
            Dim i As Integer
            For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                Try

                    m_RealTimeManager(i).CleanupThreads()
                    Try
                        m_Fader.Unit(i).Comm.DisConnect()
                    Catch ex As Exception
                        MiroriaErrorMessage(i, ex.Message(), True, ex.ToString())
                    End Try

                    Try
                        If IsConnected(i) Then
                            m_Fader.Unit(i).Comm.DisConnect()
                        End If
                    Catch ex As Exception
                        MiroriaErrorMessage(i, ex.Message(), True, ex.ToString())
                    End Try

                Catch ex As Exception
                    MiroriaErrorMessage(i, ex.Message(), True, ex.ToString())
                    ' Only failures outside the two inner Try blocks, such as one from
                    ' CleanupThreads, also get this message box with the stack trace.
                    MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace + vbCrLf + ex.Source)
                End Try
                ' EndTraces is outside the per-unit Try, so a failure here goes to the outer Catch
                ' and ends the loop for the remaining units.
                Utilities.EndTraces(CType(m_Fader.Unit(i), Miroria.WirelessChEmulator.SR5500), i)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            m_Fader = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Suite-mode shutdown. Every manager's threads are cleaned up first, each in its own Try, so
    ''' local reception is stopped before the suite link goes down. SuiteDisconnect is issued once
    ''' unconditionally and again only if the suite still reports connected. Traces end last, and
    ''' m_Fader is released in the Finally.
    ''' </summary>
    Public Sub ApplicationIsEnding()
        Try
            Dim i As Integer
            For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                Try
                    m_RealTimeManager(i).CleanupThreads()
                Catch ex As Exception
                    MiroriaErrorMessage(i, ex.Message(), True, ex.ToString())
                End Try
            Next

            Try
                m_Fader.SuiteDisconnect()
            Catch ex As Exception
                MiroriaErrorMessage(100, ex.Message(), True, ex.ToString())
            End Try

            Try
                If IsConnected Then
                    m_Fader.SuiteDisconnect()
                End If
            Catch ex As Exception
                MiroriaErrorMessage(100, ex.Message(), True, ex.ToString())
            End Try

            For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                Utilities.EndTraces(CType(m_Fader.Unit(i), Miroria.WirelessChEmulator.SR5500), i)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            m_Fader = Nothing
        End Try


    End Sub

#Region "Emulation Controls Functions"

    ''' <summary>
    ''' Stops real-time reception on every unit in use, but only when the suite reports connected.
    ''' For each unit that is receiving, the local RealTimeManager stops first and then the
    ''' instrument's real-time server is aborted under that unit's lock; idle units are only traced.
    ''' This must run before ClearChannels or AddChannel, which refuse to act while ReceivingData is
    ''' True. Errors are reported against unit -1 and end the loop.
    ''' </summary>
    Public Sub StopRTThreads()

        If Debug_IgnorAbortRestartRT = True Then
            Trace(0, True, "Force to exit the StopRTTread by Debug command", TraceLevels.Medium)
            Exit Sub
        End If

        Try
            If IsConnected Then
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    If m_RealTimeManager(i).ReceivingData Then
                        Trace(i, True, "GUI: clsHardwareManager.StopRTThreads: " & _
                            "Calling RealTimeManager.StopReceivingData to kill RT threads.", _
                            TraceLevels.Medium)
                        m_RealTimeManager(i).StopReceivingData()
                        'sleep until we've aborted the server thread
                        Trace(i, True, "GUI: clsHardwareManager.StopRTThreads: " & _
                            "Calling AbortRTServer", _
                            TraceLevels.Medium)
                        If Debug_IgnorAbortRestartRT_API = False Then
                            SyncLock m_Fader.Unit(i)
                                m_Fader.Unit(i).AbortRTServer()
                            End SyncLock
                        End If
                    Else
                        Trace(i, True, "GUI: clsHardwareManager.StopRTThreads: " & _
                            "No need to kill the threads - m_RealTimeManager.ReceivingData = False", _
                            TraceLevels.Medium)
                    End If
                Next
            End If
        Catch ex As Exception
            MiroriaErrorMessage(-1, ex.ToString())
        Finally
            If Debug_EnableSleepAfterAbortRT = True Then
                System.Threading.Thread.Sleep(200)
            End If
        End Try

    End Sub

    'This is for the Unit-based Emulation
    Public Sub StopRTThreads(ByVal iUnitNum As Integer)

        ' Single-unit form of StopRTThreads. The gate is still the suite-level IsConnected, not
        ' IsConnected(iUnitNum), so nothing is stopped while the suite reports disconnected.
        If Debug_IgnorAbortRestartRT = True Then
            Trace(iUnitNum, True, "Force to exit the StopRTTread by Debug command", TraceLevels.Medium)
            Exit Sub
        End If

        Try
            If IsConnected Then
                If m_RealTimeManager(iUnitNum).ReceivingData Then
                    Trace(iUnitNum, True, "GUI: clsHardwareManager.StopRTThreads: " & _
                        "Calling RealTimeManager.StopReceivingData to kill RT threads.", _
                        TraceLevels.Medium)
                    m_RealTimeManager(iUnitNum).StopReceivingData()
                    'sleep until we've aborted the server thread
                    Trace(iUnitNum, True, "GUI: clsHardwareManager.StopRTThreads: " & _
                        "Calling AbortRTServer", _
                        TraceLevels.Medium)
                    If Debug_IgnorAbortRestartRT_API = False Then
                        SyncLock m_Fader.Unit(iUnitNum)
                            m_Fader.Unit(iUnitNum).AbortRTServer()
                        End SyncLock
                    End If
                Else
                    Trace(iUnitNum, True, "GUI: clsHardwareManager.StopRTThreads: " & _
                        "No need to kill the threads - m_RealTimeManager.ReceivingData = False", _
                        TraceLevels.Medium)
                End If
            End If
        Catch ex As Exception
            MiroriaErrorMessage(iUnitNum, ex.ToString())
        Finally
            If Debug_EnableSleepAfterAbortRT = True Then
                System.Threading.Thread.Sleep(200)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart of StopRTThreads for one unit. Only when the suite is connected and the unit is
    ''' not receiving, it starts the instrument's real-time server and then local reception, the
    ''' reverse of the stop order. With bStopEmulation True it also resets every unit's PDP time
    ''' sequence, stops the suite emulation if it is not already stopped, and raises
    ''' EmulationStopped at the end. ReinitializeFader calls it with False to resume after a layout
    ''' change.
    ''' </summary>
    Public Sub RestartRTThreads(ByVal bStopEmulation As Boolean, ByVal iUnitNum As Integer)

        If Debug_IgnorAbortRestartRT = True Then
            Trace(0, True, "Force to exit the RestartRTTread by Debug command", TraceLevels.Medium)
            Exit Sub
        End If

        Try
            If IsConnected Then
                ' The unit's own ReceivingData flag decides. If the unit is already receiving,
                ' nothing is started and EmulationStopped is not raised, even with bStopEmulation
                ' True.
                If Not m_RealTimeManager(iUnitNum).ReceivingData Then
                    Dim i As Integer
                    ' These loops only write lines to each unit's trace; they do not touch the
                    ' hardware.
                    For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                        Trace(i, True, "GUI: clsHardwareManager.RestartRTThreads: " & _
                            "Calling StartRTServer", _
                            TraceLevels.Medium)
                    Next
                    If Debug_IgnorAbortRestartRT_API = False Then
                        SyncLock m_Fader
                            ' StartRTServer is called on the unit cast to the driver's instrument
                            ' class, under the suite lock rather than the unit lock that
                            ' StopRTThreads uses for AbortRTServer.
                            CType(m_Fader.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).StartRTServer()
                        End SyncLock
                    End If

                    If bStopEmulation = True Then
                        Try
                            For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                ' The time sequences are reset before the emulation state is
                                ' checked, so the reset also happens when the suite is already
                                ' stopped.
                                m_RealTimeManager(i).ResetPDPTimeSequence()
                                Trace(i, True, "GUI: clsHardwareManager.StopPDP: " & _
                                    "Exiting StopPDP.", _
                                    TraceLevels.Medium)
                            Next
                            ' SuiteStop is sent only when the suite emulation is in any state
                            ' other than Stopped.
                            If m_Fader.SuiteEmulation.SuiteEmulationState <> SuiteEmulationStateType.SuiteEmulationState_Stopped Then
                                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                    Trace(i, True, "GUI: clsHardwareManager.RestartRTThreads: " & _
                                        "bStopEmulation was passed in as True, so calling StopPDP", _
                                        TraceLevels.Medium)
                                Next
                                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                    Trace(i, True, "GUI: clsHardwareManager.StopPDP: " & _
                                        "StopPDP was entered.", _
                                        TraceLevels.Medium)
                                Next
                                m_Fader.SuiteEmulation.SuiteStop()
                                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                    Trace(i, True, "GUI: clsHardwareManager.RestartRTThreads: " & _
                                        "Calling RealTimeManager.StartReceivingData to restart the RT threads.", _
                                        TraceLevels.Medium)
                                Next
                            End If

                        Catch ex As Exception
                            ' A SuiteStop failure disconnects the whole suite; execution then
                            ' still goes on to StartReceivingData and EmulationStopped below.
                            MiroriaErrorMessage(-1, "An Application Error Occured at SuiteStop. You will be disconnected from the instrument.", True, ex.ToString())
                            For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                Trace(i, True, "GUI: an error occurred while calling " & _
                                    "Emulation.Stop(): " & _
                                    ex.ToString() & _
                                    ", Source=" & _
                                    ex.Source, _
                                    TraceLevels.Medium)
                            Next
                            Me.Disconnect()
                        End Try
                    End If

                    m_RealTimeManager(iUnitNum).StartReceivingData()

                    If bStopEmulation = True Then
                        RaiseEvent EmulationStopped()
                    End If
                Else
                    Dim i As Integer
                    For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                        Trace(i, True, "GUI: clsHardwareManager.RestartRTThreads: " & _
                            "No need to restart the threads - m_RealTimeManager.ReceivingData = True", _
                            TraceLevels.Medium)
                    Next
                End If
            End If
        Catch ex As Exception
            ' Errors from the outer Try are reported against unit -1, and the debug pause in the
            ' Finally still runs.
            MiroriaErrorMessage(-1, ex.ToString())
        Finally
            If Debug_EnableSleepAfterRestartRT = True Then
                System.Threading.Thread.Sleep(200)
            End If
        End Try

    End Sub

#End Region

#Region "Connecting and Disconnecting"


    ''' <summary>
    ''' Connects the units in use one after another with per-unit Comm.Connect, as opposed to the
    ''' single SuiteConnect call in Connect. For each unit that comes up: the ASA expiry check when
    ''' the unit reports a valid ASA, then the instrument's real-time server, then local reception,
    ''' then an emulation stop unless auto-play is on, then the band fallback. The exception type
    ''' decides whether the loop goes on to the next unit. The Finally then runs the cable and 10
    ''' MHz sync check when more than one unit is in use.
    ''' </summary>
    Public Sub ConnectSeries()
        ' When the suite already reports connected, nothing at all happens, not even LockUI.
        If Not IsConnected Then 'Just a debug check
            Try
                ' LockUI is raised before any unit is touched; the matching UnlockUI is in the
                ' Finally and fires only while the main form is open.
                RaiseEvent LockUI()
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Try
                        ' The unit lock is held for that unit's whole connect sequence, including
                        ' the modal ASA dialog.
                        SyncLock m_Fader.Unit(i)
                            m_Fader.Unit(i).RealTime.IsCPReportingEnabled = True
                            m_Fader.Unit(i).RealTime.IsPDPReportingEnabled = True
                            m_Fader.Unit(i).ShouldConnectOnError = True
                            m_Fader.Unit(i).Comm.Connect()
                            ' If the link is down after Connect returns, the post-connect steps
                            ' are skipped for this unit and the loop moves on.
                            If m_Fader.Unit(i).Comm.IsConnected Then
                                If m_Fader.Unit(i).Identity.IsASAValid Then
                                    ' The expiration date, MAC address and ASA password are read
                                    ' as strings from APIInterface after connecting. ASAChecking
                                    ' turns the date into a year*100+month number and shows the
                                    ' dialog for the matching window.
                                    ASAChecking(m_APIInterface.Parameter("FaderASAExpiration", i), _
                                        m_APIInterface.Parameter("MACAddress", i), _
                                        m_APIInterface.Parameter("FaderASAPassword", i), _
                                        i)
                                End If

                                CType(m_Fader.Unit(i), Miroria.WirelessChEmulator.SR5500).StartRTServer()
                                m_RealTimeManager(i).StartReceivingData()
                                ' With auto-play off, the unit's emulation is stopped right after
                                ' connecting.
                                If MainMod.ConfigOptions(i).IsAutoPlayOn = False Then
                                    m_Fader.Unit(i).Emulation.Stop()
                                End If

                                'check if the frequency is below 4 Ghz for the Freq range 
                                'if so then do not set that unit to Upper Band 
                                If m_Fader.Unit(i).IsExtFreqRangeAvailable = False And MainMod.TestAssistant(i).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then
                                    Dim j As Integer
                                    For j = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                        MainMod.TestAssistant(j).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                                        MainMod.TestAssistant(j).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, True)
                                        m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, j) = MainMod.TestAssistant(j).CarrierFreq(0).ToString()
                                        If (m_APIInterface.Parameter("FaderChanConfig", j) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                                            m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, j) = MainMod.TestAssistant(j).CarrierFreq(1).ToString()
                                        End If
                                    Next

                                ElseIf m_Fader.Unit(i).IsMidFreqRangeAvailable = False And MainMod.TestAssistant(i).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand Then
                                    Dim k As Integer
                                    For k = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                        MainMod.TestAssistant(k).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                                        MainMod.TestAssistant(k).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, True)
                                        m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, k) = MainMod.TestAssistant(k).CarrierFreq(0).ToString()
                                        If (m_APIInterface.Parameter("FaderChanConfig", k) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                                            m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, k) = MainMod.TestAssistant(k).CarrierFreq(1).ToString()
                                        End If
                                    Next
                                End If
                            End If
                        End SyncLock
                    Catch excpt1 As CommFailedException
                        If MainMod.IsMainFormOpen() Then
                            MiroriaErrorMessage(i, _
                                "Could not establish connection to SR5500.", _
                                False)
                            Trace(i, True, "clsHardwareManager.Connect: " & _
                                excpt1.ToString(), _
                                TraceLevels.Medium)
                            RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                        Else
                            MiroriaErrorMessage(i, "Application is closed." & vbCrLf & _
                                "Could not establish connection to SR5500.", _
                                False)
                            Trace(i, True, "clsHardwareManager.Connect: " & _
                                excpt1.ToString(), _
                                TraceLevels.Medium)
                        End If
                        Me.Disconnect()
                        Exit For
                    Catch excpt2 As ConnectionException
                        Dim sErrMsg As String
                        Dim j As Integer
                        If excpt2.ToString.IndexOf("ASA Expiration") <> -1 Then
                            sErrMsg = "Annual Service Agreement(ASA) is expired." & vbCrLf & _
                            "The performance of the instrument may be out of the specifications." & vbCrLf & _
                            "Please contact Contoso Technical Support at (555) 555-0100 for more information"
                        Else
                            sErrMsg = "A hardware problem was detected during the connection." & vbCrLf & _
                            "The performance of the instrument may be out of the specifications." & vbCrLf & _
                            "Please contact Contoso Technical Support at (555) 555-0100."
                        End If
                        For j = 0 To CType(excpt2.Exceptions.Count - 1, Integer)
                            ' InStr returns a 1-based position and 0 when the text is absent,
                            ' hence the > 0 test; any single inner exception carrying this text
                            ' selects the firmware message.
                            If InStr(CType(excpt2.Exceptions(j), Exception).Message, "Firmware version incompatible with this version of API") > 0 Then
                                sErrMsg = "An older firmware version that is incompatible with this version of Testkit has been detected." _
                                & vbCrLf & "For proper performance of the instrument the firmware upgrade is required" _
                                & vbCrLf & "Choose Help -> Firmware Upgrade... to upgrade the SR5500 firmware."
                            End If
                        Next
                        If m_Fader.Unit(i).Identity.IsASAValid = False Then
                            sErrMsg = """Annual Service Agreement(ASA) Password was not found.""" & vbCrLf & _
                            "The performance of the instrument may be out of the specifications, and major functions of unit will not work" & vbCrLf & _
                            "Please contact Contoso Technical Support at (555) 555-0100."
                        End If
                        MiroriaErrorMessage(i, sErrMsg, True, excpt2.ToString(), "")

                    Catch excpt3 As InstrCmdException

                        ' Each received byte array is decoded as ASCII and added as its own line,
                        ' and every line carries the same "1. " prefix. When this is the last unit
                        ' and the suite reports connected, Connected is raised here; otherwise the
                        ' loop continues.
                        Dim j As Integer
                        Dim ReceivedString As String
                        ReceivedString = "Received Values:" + vbCrLf
                        For j = 0 To CType(excpt3.ReceivedValues.Length - 1, Integer)
                            ReceivedString = ReceivedString + "1. " + System.Text.Encoding.ASCII.GetString(excpt3.ReceivedValues(j)) + vbCrLf
                        Next
                        MiroriaErrorMessage(i, "The hardware problem was detected during the connection." & vbCrLf & _
                            "The peformance of the instrument may be out of the specifications." & vbCrLf & _
                            "Please contact Contoso Technical Support at (555) 555-0100.", _
                            True, _
                            excpt3.ToString(), _
                                    ReceivedString)

                        If i = CType(MainMod.NumberOfUnits - 1, Integer) Then
                            If IsConnected Then
                                RaiseEvent Connected()
                            End If
                        End If
                    Catch excpt As Exception
                        ' Any other exception shows a detail dialog, or a closed-application
                        ' message, then disconnects the whole suite and stops the loop.
                        If MainMod.IsMainFormOpen() Then
                            Dim asf As New frmMessage("Could not establish connection to SR5500 TestKit", excpt.ToString())
                            asf.ShowDialog()
                            asf.Dispose()
                            asf = Nothing
                        Else
                            MiroriaErrorMessage(i, "Application is closed" & vbCrLf & _
                                "Could not establish connection to SR5500.", _
                                False)
                            Trace(i, True, "clsHardwareManager.Connect: " & _
                                excpt.ToString(), _
                                TraceLevels.Medium)
                        End If
                        Trace(i, True, excpt.ToString(), TraceLevels.Medium)
                        ' Disconnect is called while this thread holds the suite lock. SyncLock is
                        ' re-entrant for the same thread, so the SyncLock on m_Fader inside
                        ' Disconnect does not block. When the main form is gone, Disconnect errors
                        ' are only traced.
                        SyncLock m_Fader
                            If MainMod.IsMainFormOpen Then
                                Me.Disconnect()
                            Else
                                Try
                                    Me.Disconnect()
                                Catch ex2 As Exception
                                    Trace(i, True, "clsHardwareManager.DisConnect: " & _
                                        ex2.ToString(), _
                                        TraceLevels.Medium)
                                End Try
                            End If

                        End SyncLock
                        If MainMod.IsMainFormOpen Then
                            'need this in case the program crashed
                            'while the progress bar was on the screen
                            RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                        End If
                        Exit For
                    End Try
                Next i
            Finally
                ' The dirty flag is captured here and restored at the end, so the refreshes, the
                ' sync and the FaderIsSynchronized write below leave it as it was.
                ' Carrier-frequency writes from the band fallback ran earlier, before this
                ' snapshot, so their effect on IsDirty is kept.
                Dim bWasDirty As Boolean
                bWasDirty = m_APIInterface.IsDirty

                ' All post-connect UI work, including the sync check and UnlockUI, runs only while
                ' the main form is open.
                If MainMod.IsMainFormOpen() Then
                    MainMod.MainForm.refreshCh1CarrierFrame()
                    ' Channel 2's carrier frame is refreshed only when the currently selected unit
                    ' is not single-channel, judged by comparing APIInterface's text form of the
                    ' layout.
                    If (m_APIInterface.Parameter("FaderChanConfig", m_APIInterface.UnitNum) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                        MainMod.MainForm.refreshCh2CarrierFrame()
                    End If
                    If IsConnected Then
                        ' With several units, SuiteSync, or its debug variant when
                        ' MainMod.SyncDebug is set, returns the text "True" on success and an
                        ' error description otherwise. A description with the 10 MHz phrase gets
                        ' the reference message; any other text gets the cable message. Either
                        ' failure disconnects every unit.
                        If NumberOfUnits > 1 Then
                            Dim asf As frmSimpleMessage

                            Try
                                asf = New frmSimpleMessage("Checking the Digital Cables.", "This may take a few seconds.")
                                asf.TopMost = True
                                asf.Text = "Digital Cable Check"
                                asf.Show()

                                Dim SyncFlag As String
                                If MainMod.SyncDebug = True Then
                                    SyncFlag = m_APIInterface.SuiteSyncDebug()
                                Else
                                    SyncFlag = m_APIInterface.SuiteSync()
                                End If

                                If SyncFlag <> CStr(True) Then
                                    asf.Close()
                                    'Disconnect bye force

                                    If SyncFlag.IndexOf("internal 10MHz reference signals were detected") = -1 Then
                                        MiroriaErrorMessage(-1, "Digital cable Check failed." & vbCrLf & _
                                            " Please check the Connection between the units." & vbCrLf & _
                                            "You will get disconnected from all the units.", _
                                            True, _
                                            SyncFlag)

                                    Else
                                        MiroriaErrorMessage(-1, "10MHz reference check failed." & vbCrLf & _
                                            "More than one internal 10MHz reference signals were detected." & vbCrLf & _
                                            "Please check the 10 MHz reference cables and make sure that only one instrument is generating the 10 MHz reference signal." & vbCrLf & _
                                            "You will get disconnected from all the units.", _
                                            True, _
                                            SyncFlag)
                                    End If
                                    Disconnect()
                                Else
                                    ' On success, Connected is raised before StopPDP_Suite, and
                                    ' the wait window is closed last.
                                    RaiseEvent Connected()
                                    StopPDP_Suite()
                                    asf.Close()
                                End If

                            Finally
                                ' asf is Nothing only when the form constructor failed; otherwise
                                ' it is disposed after Close on both the success and failure
                                ' branches.
                                If Not (asf Is Nothing) Then
                                    asf.Dispose()
                                End If
                            End Try

                        Else 'Only one unit.
                            ' A lone unit is marked as not synchronized and skips the cable check
                            ' entirely.
                            m_APIInterface.Parameter("FaderIsSynchronized", 0) = CStr(False)
                            RaiseEvent Connected()
                            StopPDP_Suite()
                        End If
                    End If
                    RaiseEvent UnlockUI()
                End If
                m_APIInterface.IsDirty = bWasDirty
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Suite-mode connect. All units in use are marked active and connected together by
    ''' SuiteConnect. Per-unit failures arrive as a MiroriaGroupException. Emulation is always
    ''' stopped at the end, regardless of auto-play.
    ''' </summary>
    Public Sub Connect()

        ' When the suite already reports connected, nothing happens. Everything up to SuiteStop
        ' runs under the suite lock, so no other suite-locked call can interleave with the
        ' connect.
        If Not IsConnected Then 'Just a debug check
            Try
                RaiseEvent LockUI()
                Dim i As Integer
                SyncLock m_Fader

                    ' Example: with NumberOfUnits = 2, this loop marks units 0 and 1 active and
                    ' the block below marks units 2 and 3 inactive, so SuiteConnect only attempts
                    ' the two units in use.
                    For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                        'The Unit will be Marked as "Active"
                        'IsActiveInSuite Value Must remain "true"
                        'in order to be able to connect to the unit.
                        m_Fader.Unit(i).RealTime.IsCPReportingEnabled = True
                        m_Fader.Unit(i).RealTime.IsPDPReportingEnabled = True
                        m_Fader.Unit(i).ShouldConnectOnError = True
                        m_Fader.Unit(i).IsActiveInSuite = True
                    Next

                    'In 2.15 we won't use SuiteConnect, But in
                    'order to get a quick project done we are using the following concept
                    'Below assumes that Units are ALWAYS ADDED Sequentially, i.e.
                    'Unit 1, then Unit 2 then Unit 3 and then Unit 4
                    If MainMod.NumberOfUnits < 4 Then
                        ' 3 is the last array slot, so with all four units in use this loop does
                        ' not run.
                        For i = MainMod.NumberOfUnits To 3
                            m_Fader.Unit(i).IsActiveInSuite = False
                        Next

                    End If
                    ' If SuiteConnect throws, none of the per-unit steps below run for any unit,
                    ' and neither does SuiteStop.
                    m_Fader.SuiteConnect()
                    For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                        ' Only units whose link is up get the ASA check, the real-time server and
                        ' local reception. There is no per-unit auto-play check here, because
                        ' SuiteStop below stops the whole suite.
                        If m_Fader.Unit(i).Comm.IsConnected = True Then
                            If m_Fader.Unit(i).Identity.IsASAValid Then
                                ASAChecking(m_APIInterface.Parameter("FaderASAExpiration", i), _
                                    m_APIInterface.Parameter("MACAddress", i), _
                                    m_APIInterface.Parameter("FaderASAPassword", i), _
                                    i)
                            End If
                            CType(m_Fader.Unit(i), Miroria.WirelessChEmulator.SR5500).StartRTServer()
                            m_RealTimeManager(i).StartReceivingData()

                            'check if the frequency is below 4 Ghz for the Freq range 
                            'if so then do not set that unit to Upper Band 
                            If m_Fader.Unit(i).IsExtFreqRangeAvailable = False And MainMod.TestAssistant(i).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then
                                Dim j As Integer
                                For j = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                    MainMod.TestAssistant(j).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                                    MainMod.TestAssistant(j).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, True)
                                    m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, j) = MainMod.TestAssistant(j).CarrierFreq(0).ToString()
                                    If (m_APIInterface.Parameter("FaderChanConfig", j) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                                        m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, j) = MainMod.TestAssistant(j).CarrierFreq(1).ToString()
                                    End If
                                Next

                            ElseIf m_Fader.Unit(i).IsMidFreqRangeAvailable = False And MainMod.TestAssistant(i).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand Then
                                Dim k As Integer
                                For k = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                    MainMod.TestAssistant(k).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                                    MainMod.TestAssistant(k).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, True)
                                    m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, k) = MainMod.TestAssistant(k).CarrierFreq(0).ToString()
                                    If (m_APIInterface.Parameter("FaderChanConfig", k) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                                        m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, k) = MainMod.TestAssistant(k).CarrierFreq(1).ToString()
                                    End If
                                Next
                            End If
                        End If
                    Next
                    m_Fader.SuiteEmulation.SuiteStop()
                End SyncLock
            Catch excpt As MiroriaGroupException

                ' Each unit's entry in the group exception is handled by type, in unit order, and
                ' units with no entry are skipped.
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    If Not (excpt.GroupException(i) Is Nothing) Then
                        If TypeOf excpt.GroupException(i) Is CommFailedException Then

                            If MainMod.IsMainFormOpen Then
                                MiroriaErrorMessage(i, _
                                    "Could not establish connection to SR5500.", _
                                    False)
                                Trace(i, True, "clsHardwareManager.Connect: " & _
                                    excpt.ToString(), _
                                    TraceLevels.Medium)
                                RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                            Else
                                MiroriaErrorMessage(i, "Application is closed." & vbCrLf & _
                                    "Could not establish connection to SR5500.", _
                                    False)
                                Trace(i, True, "clsHardwareManager.Connect: " & _
                                    excpt.ToString(), _
                                    TraceLevels.Medium)
                            End If
                            ' No Exit For on this branch, so later units' entries are still
                            ' reported; on later iterations Disconnect finds no linked unit and
                            ' does nothing.
                            Me.Disconnect()
                        ElseIf TypeOf excpt.GroupException(i) Is ConnectionException Then

                            Dim sErrMsg As String
                            Dim j As Integer
                            ' Same precedence as in ConnectSeries: expiry or hardware text first,
                            ' then firmware incompatibility, then a missing ASA password, each
                            ' overwriting the one before.
                            If excpt.ToString.IndexOf("ASA Expiration") <> -1 Then
                                sErrMsg = "Annual Service Agreement(ASA) is expired." & vbCrLf & _
                                "The performance of the instrument may be out of the specifications." & vbCrLf & _
                                "Please contact Contoso Technical Support at (555) 555-0100 for more information"
                            Else
                                sErrMsg = "A hardware problem was detected during the connection." & vbCrLf & _
                                "The performance of the instrument may be out of the specifications." & vbCrLf & _
                                "Please contact Contoso Technical Support at (555) 555-0100."
                            End If

                            For j = 0 To CType(CType(excpt.GroupException(i), ConnectionException).Exceptions.Count - 1, Integer)
                                If InStr(CType(CType(excpt.GroupException(i), ConnectionException).Exceptions(j), Exception).Message, "Firmware version incompatible with this version of API") > 0 Then
                                    sErrMsg = "An older firmware version that is incompatible with this version of Testkit has been detected." _
                                    & vbCrLf & "For proper performance of the instrument the firmware upgrade is required" _
                                    & vbCrLf & "Choose Help -> Firmware Upgrade... to upgrade the SR5500 firmware."
                                End If
                            Next
                            If m_Fader.Unit(i).Identity.IsASAValid = False Then
                                sErrMsg = """Annual Service Agreement(ASA) Password was not found.""" & vbCrLf & _
                                "The performance of the instrument may be out of the specifications, and major functions of unit will not work" & vbCrLf & _
                                "Please contact Contoso Technical Support at (555) 555-0100."
                            End If
                            MiroriaErrorMessage(i, sErrMsg, True, excpt.ToString(), "")

                        ElseIf TypeOf excpt.GroupException(i) Is InstrCmdException Then

                            Dim j As Integer
                            Dim ReceivedString As String
                            ReceivedString = "Received Values:" + vbCrLf
                            ' Received values come from this unit's own InstrCmdException inside
                            ' the group. The last unit raises Connected if the suite still reports
                            ' connected.
                            For j = 0 To CType(CType(excpt.GroupException(i), InstrCmdException).ReceivedValues.Length - 1, Integer)
                                ReceivedString = ReceivedString + "1. " + System.Text.Encoding.ASCII.GetString(CType(excpt.GroupException(i), InstrCmdException).ReceivedValues(j)) + vbCrLf
                            Next
                            MiroriaErrorMessage(i, "The hardware problem was detected during the connection." & vbCrLf & _
                                "The peformance of the instrument may be out of the specifications." & vbCrLf & _
                                "Please contact Contoso Technical Support at (555) 555-0100.", _
                                True, _
                                excpt.ToString(), _
                                        ReceivedString)

                            If i = CType(MainMod.NumberOfUnits - 1, Integer) Then
                                If IsConnected Then
                                    RaiseEvent Connected()
                                End If
                            End If
                        Else

                            ' An entry of any other type shows a dialog, disconnects the suite and
                            ' ends processing of the group.
                            If MainMod.IsMainFormOpen() Then
                                Dim asf As New frmMessage("Could not establish connection to SR5500 TestKit", excpt.ToString())
                                asf.ShowDialog()
                                asf.Dispose()
                                asf = Nothing
                            Else
                                MiroriaErrorMessage(i, "Application is closed" & vbCrLf & _
                                    "Could not establish connection to SR5500.", _
                                    False)
                                Trace(i, True, "clsHardwareManager.Connect: " & _
                                    excpt.ToString(), _
                                    TraceLevels.Medium)
                            End If
                            Trace(i, True, excpt.ToString(), TraceLevels.Medium)
                            SyncLock m_Fader
                                If MainMod.IsMainFormOpen Then
                                    Me.Disconnect()
                                Else
                                    Try
                                        Me.Disconnect()
                                    Catch ex2 As Exception
                                        Trace(i, True, "clsHardwareManager.DisConnect: " & _
                                            ex2.ToString(), _
                                            TraceLevels.Medium)
                                    End Try
                                End If

                            End SyncLock
                            If MainMod.IsMainFormOpen Then
                                'need this in case the program crashed
                                'while the progress bar was on the screen
                                RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                            End If
                            Exit For
                        End If
                    End If
                Next i
            Catch excpt As Exception
                ' Exceptions other than MiroriaGroupException, including any thrown before
                ' SuiteConnect, are reported for the suite and disconnect it.
                If MainMod.IsMainFormOpen() Then
                    Dim asf As New frmMessage("Could not establish connection to SR5500 TestKit", excpt.ToString())
                    asf.ShowDialog()
                    asf.Dispose()
                    asf = Nothing
                Else
                    MiroriaErrorMessage(100, "Application is closed" & vbCrLf & _
                        "Could not establish connection to SR5500.", _
                        False)
                    Trace(100, True, "clsHardwareManager.Connect: " & _
                        excpt.ToString(), _
                        TraceLevels.Medium)
                End If
                ' When the main form is closed, Disconnect errors are only traced. With the form
                ' open they propagate out of this Catch after the Finally runs.
                SyncLock m_Fader
                    If MainMod.IsMainFormOpen Then
                        Me.Disconnect()
                    Else
                        Try
                            Me.Disconnect()
                        Catch ex2 As Exception
                            Trace(0, True, "clsHardwareManager.DisConnect: " & _
                                ex2.ToString(), _
                                TraceLevels.Medium)
                        End Try
                    End If

                End SyncLock
                If MainMod.IsMainFormOpen Then
                    'need this in case the program crashed
                    'while the progress bar was on the screen
                    RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                End If
            Finally
                ' Same dirty-flag guard as in ConnectSeries around the post-connect UI work.
                Dim bWasDirty As Boolean
                bWasDirty = m_APIInterface.IsDirty

                If MainMod.IsMainFormOpen() Then
                    MainMod.MainForm.refreshCh1CarrierFrame()
                    If (m_APIInterface.Parameter("FaderChanConfig", m_APIInterface.UnitNum) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                        MainMod.MainForm.refreshCh2CarrierFrame()
                    End If
                    If IsConnected Then
                        ' With several units and MainMod.SyncAfterConnection set, Connected is
                        ' raised only if PerformSync succeeds; PerformSync stops the suite
                        ' emulation on success and disconnects on failure. With the option off,
                        ' Connected is raised without any cable check.
                        If NumberOfUnits > 1 Then
                            If MainMod.SyncAfterConnection Then
                                If PerformSync() Then
                                    RaiseEvent Connected()
                                End If
                            Else
                                RaiseEvent Connected()
                            End If
                        Else 'Only one unit.
                            ' A lone unit is marked unsynchronized, and StopPDP_Suite runs again
                            ' even though the Try already issued SuiteStop.
                            m_APIInterface.Parameter("FaderIsSynchronized", 0) = CStr(False)
                            RaiseEvent Connected()
                            StopPDP_Suite()
                        End If
                    End If
                    RaiseEvent UnlockUI()
                End If
                m_APIInterface.IsDirty = bWasDirty
            End Try
        End If
    End Sub

    'This is for the Unit-based connect
    Public Sub Connect(ByVal iUnitNum As Integer)
        ' Unit-based connect. The guard is the suite-level IsConnected, so the call does nothing
        ' once the suite reports connected. The unit lock is held for the connect sequence, and
        ' unlike the other connect paths there is no ASA check here.
        If Not IsConnected Then 'Just a debug check
            Try
                RaiseEvent LockUI()
                Try
                    SyncLock m_Fader.Unit(iUnitNum)
                        m_Fader.Unit(iUnitNum).RealTime.IsCPReportingEnabled = True
                        m_Fader.Unit(iUnitNum).RealTime.IsPDPReportingEnabled = True
                        m_Fader.Unit(iUnitNum).ShouldConnectOnError = True
                        m_Fader.Unit(iUnitNum).Comm.Connect()
                        If m_Fader.Unit(iUnitNum).Comm.IsConnected Then
                            CType(m_Fader.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).StartRTServer()
                            m_RealTimeManager(iUnitNum).StartReceivingData()
                            ' Auto-play is honoured per unit, as in ConnectSeries.
                            If MainMod.ConfigOptions(iUnitNum).IsAutoPlayOn = False Then
                                m_Fader.Unit(iUnitNum).Emulation.Stop()
                            End If
                            'check if the frequency is below 4 Ghz for the Freq range 
                            'if so then do not set that unit to Upper Band 
                            If m_Fader.Unit(iUnitNum).IsExtFreqRangeAvailable = False And MainMod.TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then
                                MainMod.TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                                MainMod.TestAssistant(iUnitNum).CarrierFreq(0) = CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, iUnitNum))
                                If (m_APIInterface.Parameter("FaderChanConfig", iUnitNum) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                                    MainMod.TestAssistant(iUnitNum).CarrierFreq(1) = _
                                        CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, iUnitNum))
                                End If

                            ElseIf m_Fader.Unit(iUnitNum).IsMidFreqRangeAvailable = False And MainMod.TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand Then
                                MainMod.TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                                MainMod.TestAssistant(iUnitNum).CarrierFreq(0) = CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, iUnitNum))
                                If (m_APIInterface.Parameter("FaderChanConfig", iUnitNum) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                                    MainMod.TestAssistant(iUnitNum).CarrierFreq(1) = _
                                        CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, iUnitNum))
                                End If
                            End If
                            ' With the main form open and more than one unit in use, every unit is
                            ' flagged synchronized without a cable check, while a lone unit is
                            ' flagged not synchronized. StopPDP then stops this unit before
                            ' Connected is raised; the Finally below raises Connected and calls
                            ' StopPDP again while the suite reports connected.
                            If MainMod.IsMainFormOpen Then
                                If MainMod.NumberOfUnits > 1 Then
                                    Dim i As Integer
                                    For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                                        m_APIInterface.Parameter("FaderIsSynchronized", i) = CStr(True)
                                    Next
                                Else
                                    m_APIInterface.Parameter("FaderIsSynchronized", 0) = CStr(False)
                                End If
                                StopPDP(iUnitNum)
                                RaiseEvent Connected()
                            End If
                        End If
                    End SyncLock
                Catch excpt1 As CommFailedException
                    ' A comm failure here only produces an error, a trace and a progress update;
                    ' no disconnect is attempted on this path.
                    If MainMod.IsMainFormOpen() Then
                        MiroriaErrorMessage(iUnitNum, _
                            "Could not establish connection to SR5500.", _
                            False)
                        Trace(iUnitNum, True, "clsHardwareManager.Connect: " & _
                            excpt1.ToString(), _
                            TraceLevels.Medium)
                        RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                    Else
                        MiroriaErrorMessage(iUnitNum, "Application is closed." & vbCrLf & _
                            "Could not establish connection to SR5500.", _
                            False)
                        Trace(iUnitNum, True, "clsHardwareManager.Connect: " & _
                            excpt1.ToString(), _
                            TraceLevels.Medium)
                    End If
                Catch excpt2 As ConnectionException
                    ' Same message precedence as the other connect paths. Afterwards, Connected is
                    ' raised if the suite still reports connected.
                    Dim sErrMsg As String
                    Dim j As Integer
                    If excpt2.ToString.IndexOf("ASA Expiration") <> -1 Then
                        sErrMsg = "Annual Service Agreement(ASA) is expired." & vbCrLf & _
                        "The performance of the instrument may be out of the specifications." & vbCrLf & _
                        "Please contact Contoso Technical Support at (555) 555-0100 for more information"
                    Else
                        sErrMsg = "A hardware problem was detected during the connection." & vbCrLf & _
                        "The performance of the instrument may be out of the specifications." & vbCrLf & _
                        "Please contact Contoso Technical Support at (555) 555-0100."
                    End If
                    For j = 0 To CType(excpt2.Exceptions.Count - 1, Integer)
                        If InStr(CType(excpt2.Exceptions(j), Exception).Message, "Firmware version incompatible with this version of API") > 0 Then
                            sErrMsg = "An older firmware version that is incompatible with this version of Testkit has been detected." _
                            & vbCrLf & "For proper performance of the instrument the firmware upgrade is required" _
                            & vbCrLf & "Choose Help -> Firmware Upgrade... to upgrade the SR5500 firmware."
                        End If
                    Next
                    If m_Fader.Unit(iUnitNum).Identity.IsASAValid = False Then
                        sErrMsg = """Annual Service Agreement(ASA) Password was not found.""" & vbCrLf & _
                        "The performance of the instrument may be out of the specifications, and major functions of unit will not work" & vbCrLf & _
                        "Please contact Contoso Technical Support at (555) 555-0100."
                    End If
                    MiroriaErrorMessage(iUnitNum, sErrMsg, True, excpt2.ToString())
                    If IsConnected Then
                        RaiseEvent Connected()
                    End If
                Catch excpt3 As InstrCmdException
                    Dim j As Integer
                    Dim ReceivedString As String
                    ReceivedString = "Received Values:" + vbCrLf
                    For j = 0 To CType(excpt3.ReceivedValues.Length - 1, Integer)
                        ReceivedString = ReceivedString + "1. " + System.Text.Encoding.ASCII.GetString(excpt3.ReceivedValues(j)) + vbCrLf
                    Next
                    MiroriaErrorMessage(iUnitNum, "The hardware problem was detected during the connection." & vbCrLf & _
                        "The peformance of the instrument may be out of the specifications." & vbCrLf & _
                        "Please contact Contoso Technical Support at (555) 555-0100.", _
                        True, _
                        excpt3.ToString(), _
                                ReceivedString)
                    If IsConnected Then
                        RaiseEvent Connected()
                    End If
                Catch excpt As Exception
                    ' Unknown errors drop only this unit's comm link, under the suite lock. When
                    ' the main form is closed, errors from that disconnect are only traced.
                    If MainMod.IsMainFormOpen() Then
                        Dim asf As New frmMessage("Could not establish connection to SR5500 TestKit", excpt.ToString())
                        asf.ShowDialog()
                        asf.Dispose()
                        asf = Nothing
                    Else
                        MiroriaErrorMessage(iUnitNum, "Application is closed" & vbCrLf & _
                            "Could not establish connection to SR5500.", _
                            False)
                        Trace(iUnitNum, True, "clsHardwareManager.Connect: " & _
                            excpt.ToString(), _
                            TraceLevels.Medium)
                    End If
                    Trace(iUnitNum, True, excpt.ToString(), TraceLevels.Medium)
                    SyncLock m_Fader
                        If MainMod.IsMainFormOpen Then
                            m_Fader.Unit(iUnitNum).Comm.DisConnect()
                        Else
                            Try
                                m_Fader.Unit(iUnitNum).Comm.DisConnect()
                            Catch ex2 As Exception
                                Trace(iUnitNum, True, "clsHardwareManager.DisConnect: " & _
                                    ex2.ToString(), _
                                    TraceLevels.Medium)
                            End Try
                        End If

                    End SyncLock
                    If MainMod.IsMainFormOpen Then
                        'need this in case the program crashed
                        'while the progress bar was on the screen
                        RaiseEvent ProgressUpdate(Me, 100, "Status: Connection Failed")
                    End If
                End Try
            Finally
                ' With the main form open, the carrier frames are refreshed, and if the suite
                ' reports connected, Connected and StopPDP run again after whatever the Try
                ' already did.
                If MainMod.IsMainFormOpen() Then
                    MainMod.MainForm.refreshCh1CarrierFrame()
                    If (m_APIInterface.Parameter("FaderChanConfig", m_APIInterface.UnitNum) <> APIConv.ChanConfigToString(ChannelConfigModes.SingleChannel)) Then
                        MainMod.MainForm.refreshCh2CarrierFrame()
                    End If
                    If IsConnected Then
                        RaiseEvent Connected()
                        StopPDP(iUnitNum)
                    End If
                    RaiseEvent UnlockUI()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Suite disconnect. The first loop only decides whether any of the four slots is linked; if
    ''' none is, no events are raised at all. Otherwise each linked unit's local reception is
    ''' stopped before SuiteDisconnect, and Disconnected is raised only if the suite then reports
    ''' not connected. UnlockUI follows LockUI in every case through the Finally.
    ''' </summary>
    Public Sub Disconnect()
        Dim bNeedsToBeDisconnected As Boolean = False
        Dim i As Integer

        For i = 0 To m_iNumOfSupportedUnits
            If IsConnected(i) Then
                bNeedsToBeDisconnected = True
                Exit For
            End If
        Next

        If bNeedsToBeDisconnected Then
            RaiseEvent LockUI()
            Try
                For i = 0 To m_iNumOfSupportedUnits
                    If IsConnected(i) Then
                        ' Local receiving threads are stopped before the suite link goes down.
                        ' Unlike StopRTThreads, no AbortRTServer is sent to the instruments here.
                        m_RealTimeManager(i).StopReceivingData()
                    End If
                Next
                Try
                    SyncLock m_Fader
                        m_Fader.SuiteDisconnect()
                    End SyncLock
                Catch excpt As Exception
                    MiroriaErrorMessage(-1, "An error occurred while disconnecting from the instruments: " & excpt.Message, True, excpt.ToString())
                End Try

            Catch excpt As Exception
                MiroriaErrorMessage(-1, "An error occurred while disconnecting from the instrument: " & excpt.Message, True, excpt.ToString())
            Finally
                If Not IsConnected Then
                    RaiseEvent Disconnected()
                End If
                RaiseEvent UnlockUI()
            End Try
        End If

    End Sub

    'This is for the Unit-based connect.
    Public Sub Disconnect(ByVal iUnitNum As Integer)
        ' Unit-based disconnect: stops the unit's local reception, then drops its comm link under
        ' the unit lock. Disconnected is raised from the inner Finally, so it fires even when
        ' DisConnect threw. If StopReceivingData throws, both are skipped, only UnlockUI runs, and
        ' the exception propagates.
        If IsConnected(iUnitNum) Then
            RaiseEvent LockUI()
            Try
                m_RealTimeManager(iUnitNum).StopReceivingData()
                SyncLock m_Fader.Unit(iUnitNum)
                    Try
                        m_Fader.Unit(iUnitNum).Comm.DisConnect()
                    Catch excpt As Exception
                        MiroriaErrorMessage(iUnitNum, "An error occurred while disconnecting from the instrument: " & excpt.Message, True, excpt.ToString())
                    Finally
                        RaiseEvent Disconnected()
                    End Try
                End SyncLock

            Finally
                RaiseEvent UnlockUI()
            End Try
        End If
    End Sub

#End Region

#Region "General Functions"

    ''' <summary>
    ''' After a session file is loaded, rebuilds each unit's player displays and infers m_ChanConfig
    ''' from the channels the unit now holds. One channel gives SingleChannel; with two channels,
    ''' channel 0 must be IF-to-IF and channel 1's input and output pick the mode. Example: channel
    ''' 1 with RF input and IF output gives TxDiversityChannel. The field is written directly, so no
    ''' rebuild runs, no lock is taken and m_ChanConfig_External keeps its previous value.
    ''' </summary>
    Public Sub PostFileOpen()
        'Called when user loads a session file.
        Dim iUnitNum As Integer
        Try

            For iUnitNum = 0 To CType(m_iNumOfSupportedUnits, Integer)
                ' Displays are rebuilt from the unit as loaded, before its layout is inferred.
                m_RealTimeManager(iUnitNum).ClearPlayerDisplays()
                m_RealTimeManager(iUnitNum).AddPlayerDisplays(m_Fader.Unit(iUnitNum))
                Select Case m_Fader.Unit(iUnitNum).NumChannels
                    Case 1
                        m_ChanConfig(iUnitNum) = ChannelConfigModes.SingleChannel
                    Case 2
                        ' If channel 0 is not IF in and IF out, the pair matches none of the
                        ' layouts ReinitializeFader builds, so only a message is shown and the
                        ' field is left unchanged.
                        If m_Fader.Unit(iUnitNum).Channel(0).InputSource = ChanInputSourceType.[IF] And _
                            m_Fader.Unit(iUnitNum).Channel(0).OutputSink = ChanOutputSinkType.[IF] Then
                            If m_Fader.Unit(iUnitNum).Channel(1).InputSource = ChanInputSourceType.[IF] And _
                                m_Fader.Unit(iUnitNum).Channel(1).OutputSink = ChanOutputSinkType.RF Then
                                m_ChanConfig(iUnitNum) = ChannelConfigModes.RxDiversityChannel
                            ElseIf m_Fader.Unit(iUnitNum).Channel(1).InputSource = ChanInputSourceType.RF And _
                                m_Fader.Unit(iUnitNum).Channel(1).OutputSink = ChanOutputSinkType.[IF] Then
                                m_ChanConfig(iUnitNum) = ChannelConfigModes.TxDiversityChannel
                            ElseIf m_Fader.Unit(iUnitNum).Channel(1).InputSource = ChanInputSourceType.RF And _
                                m_Fader.Unit(iUnitNum).Channel(1).OutputSink = ChanOutputSinkType.RF Then
                                m_ChanConfig(iUnitNum) = ChannelConfigModes.DualChannel
                            Else
                                MessageBox.Show("Channel cofig is not valid, Check: clsHardwareMannager.vb , PostFileOpen()")
                            End If
                        Else
                            MessageBox.Show("Channel cofig is not valid, Check: clsHardwareMannager.vb , PostFileOpen()")
                        End If
                    ' Three or more channels land here; a message is shown and m_ChanConfig stays
                    ' as it was.
                    Case Else 'In 2.10 we don't support Load Session Files for Configs higher than 2 Channels
                        MessageBox.Show("Channel cofig is not valid, Check: clsHardwareMannager.vb line 498")

                End Select
            Next

        Catch ex As Exception
            ' An exception ends the loop, so later units keep their old layout and displays.
            MessageBox.Show("Error in Post File Open" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace & vbCrLf & ex.Source)
        End Try


    End Sub

#End Region

#Region "PDP"

    'This is for the Unit-based emulation
    Public Function PlayPDP(ByVal iUnitNum As Integer) As Boolean
        ' Starts playback on one unit through its RealTimeManager, between LockUI and UnlockUI,
        ' and returns True on success. Any failure shows a message, disconnects the whole suite
        ' rather than just this unit, and returns False; UnlockUI is still raised from the outer
        ' Finally after that disconnect.
        Try


            RaiseEvent LockUI()


            Try
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PlayPDP: " & _
                        "PlayPDP was entered.", _
                        TraceLevels.Medium)
                Next
                m_RealTimeManager(iUnitNum).PlayPDP()
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PlayPDP: " & _
                        "Exiting PlayPDP.", _
                        TraceLevels.Medium)
                Next
                Return True
            Catch excpt As CommFailedException
                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Play(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            Catch excpt As Exception
                ' The exception text is searched for ASA markers to choose between the expired,
                ' missing-password and generic messages; all three end in the same full
                ' disconnect.
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If

                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Play(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            End Try
        Finally
            RaiseEvent UnlockUI()
        End Try

    End Function

    ''' <summary>
    ''' Suite-wide form of PlayPDP: SuitePlay starts every unit at once instead of going through a
    ''' RealTimeManager. Error handling is the same, including the full disconnect and the False
    ''' result.
    ''' </summary>
    Public Function PlayPDP_Suite() As Boolean
        Try
            RaiseEvent LockUI()


            Try
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PlayPDP: " & _
                        "PlayPDP was entered.", _
                        TraceLevels.Medium)
                Next
                m_Fader.SuiteEmulation.SuitePlay()
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PlayPDP: " & _
                        "Exiting PlayPDP.", _
                        TraceLevels.Medium)
                Next
                Return True
            Catch excpt As CommFailedException
                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Play(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            Catch excpt As Exception
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If

                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Play(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            End Try
        Finally
            RaiseEvent UnlockUI()
        End Try

    End Function

    'This is for the Unit-based emulation
    Public Function PausePDP(ByVal iUnitnum As Integer) As Boolean
        ' Pauses one unit through its RealTimeManager. Otherwise it mirrors PlayPDP, including the
        ' suite-wide disconnect on any failure.
        Try
            RaiseEvent LockUI()
            Try

                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PausePDP: " & _
                        "PausePDP was entered.", _
                        TraceLevels.Medium)
                Next

                m_RealTimeManager(iUnitnum).PausePDP()
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PausePDP: " & _
                        "Exiting PausePDP.", _
                        TraceLevels.Medium)
                Next
                Return True
            Catch excpt As CommFailedException
                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Pause(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            Catch excpt As Exception
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If


                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Pause(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            End Try
        Finally
            RaiseEvent UnlockUI()
        End Try
    End Function

    ''' <summary>
    ''' Pauses every unit through SuitePause, with the same flow as PlayPDP_Suite.
    ''' </summary>
    Public Function PausePDP_Suite() As Boolean
        Try
            RaiseEvent LockUI()
            Try

                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PausePDP: " & _
                        "PausePDP was entered.", _
                        TraceLevels.Medium)
                Next

                m_Fader.SuiteEmulation.SuitePause()
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.PausePDP: " & _
                        "Exiting PausePDP.", _
                        TraceLevels.Medium)
                Next
                Return True
            Catch excpt As CommFailedException
                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Pause(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            Catch excpt As Exception
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If


                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Pause(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            End Try
        Finally
            RaiseEvent UnlockUI()
        End Try
    End Function

    'This is for the Unit-based emulation
    Public Function StopPDP(ByVal iUnitNum As Integer, Optional ByVal bIgnorLockUnLocu As Boolean = False) As Boolean

        ' Stops one unit through its RealTimeManager. bIgnorLockUnLocu suppresses both LockUI and
        ' UnlockUI for callers that manage the UI lock themselves; the flag is checked again in
        ' the Finally, so the two events either both fire or neither does. Failures disconnect the
        ' suite and return False.
        Try
            If Not bIgnorLockUnLocu Then
                RaiseEvent LockUI()
            End If
            Try

                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.StopPDP: " & _
                        "StopPDP was entered.", _
                        TraceLevels.Medium)
                Next

                m_RealTimeManager(iUnitNum).StopPDP()
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.StopPDP: " & _
                        "Exiting StopPDP.", _
                        TraceLevels.Medium)
                Next
                Return True
            Catch excpt As CommFailedException
                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Stop(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            Catch excpt As Exception
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If

                Dim i As Integer
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Stop(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next
                Me.Disconnect()
                Return False
            End Try
        Finally
            If Not bIgnorLockUnLocu Then
                RaiseEvent UnlockUI()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Stops the whole suite's emulation, then resets each unit's PDP time sequence; the resets
    ''' happen only when SuiteStop succeeded. The unit count is read once before the Try and used
    ''' for both loops. Lock pairing and failure handling match StopPDP.
    ''' </summary>
    Public Function StopPDP_Suite(Optional ByVal bIgnorLockUnLocu As Boolean = False) As Boolean
        Dim i As Integer
        Dim NumUnits As Integer
        NumUnits = MainMod.NumberOfUnits() - 1
        Try
            If Not bIgnorLockUnLocu Then
                RaiseEvent LockUI()
            End If
            Try
                For i = 0 To CType(NumUnits, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.StopPDP: " & _
                        "StopPDP was entered.", _
                        TraceLevels.Medium)
                Next

                m_Fader.SuiteEmulation.SuiteStop()
                For i = 0 To CType(NumUnits, Integer)
                    m_RealTimeManager(i).ResetPDPTimeSequence()
                    Trace(i, True, "GUI: clsHardwareManager.StopPDP: " & _
                        "Exiting StopPDP.", _
                        TraceLevels.Medium)
                Next
                Return True
            Catch excpt As CommFailedException

                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Stop(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            Catch excpt As Exception
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If

                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: an error occurred while calling " & _
                        "Emulation.Stop(): " & _
                        excpt.ToString() & _
                        ", Source=" & _
                        excpt.Source, _
                        TraceLevels.Medium)
                Next

                Me.Disconnect()
                Return False
            End Try
        Finally
            If Not bIgnorLockUnLocu Then
                RaiseEvent UnlockUI()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Like StopPDP_Suite but only while the suite reports connected, and it raises
    ''' EmulationStopped on success instead of returning a result. It raises no LockUI on entry, yet
    ''' both error paths raise UnlockUI before Disconnect, which raises its own LockUI and UnlockUI
    ''' pair when a unit is still linked.
    ''' </summary>
    Public Sub StopPDPAndUpdateUI_Suite()
        If IsConnected Then
            Dim i As Integer
            Try
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, "GUI: clsHardwareManager.StopPDPAndUpdateUI: " & _
                        "StopPDPAndUpdateUI was entered.", _
                        TraceLevels.Medium)
                Next
                m_Fader.SuiteEmulation.SuiteStop()

                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    m_RealTimeManager(i).ResetPDPTimeSequence()
                Next


                ' EmulationStopped is raised only after every unit's time sequence has been reset.
                RaiseEvent EmulationStopped()
            Catch excpt As CommFailedException
                MiroriaErrorMessage(-1, "Communicaton Error Occured. You will be disconnected from the instrument.", True, excpt.ToString())
                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, excpt.ToString() & vbCrLf & excpt.Source, TraceLevels.Medium)
                Next
                RaiseEvent UnlockUI()
                Me.Disconnect()
            Catch excpt As Exception
                If excpt.ToString().IndexOf("ASA Expiration") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) is expired. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                ElseIf excpt.ToString().IndexOf("Invalid ASA") <> -1 Then
                    MiroriaErrorMessage(-1, "Annual Service Agreement(ASA) password was not found. This feature is not available." & vbCrLf & _
                    "You will be disconnected from the instrument." & vbCrLf & _
                    "For more information, Please contact Contoso contact Contoso Technical Support at (555) 555-0100 ", _
                        True, _
                        excpt.ToString())
                Else
                    MiroriaErrorMessage(-1, "An Application Error Occured. You will be disconnected from the instrument.", _
                        True, _
                        excpt.ToString())
                End If


                For i = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
                    Trace(i, True, excpt.ToString() & vbCrLf & excpt.Source, TraceLevels.Medium)
                Next
                RaiseEvent UnlockUI()
                Me.Disconnect()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Snapshots, for all four slots, channel 0's settings and the part of channel 1 that belongs
    ''' to the current layout, and records that layout in m_PreviousSetting; RestoreChannelSettings
    ''' writes them back. For channel 1, DualChannel captures every field except RelPowerCombine,
    ''' and RxDiversity captures the output-side fields without input level, measurement mode,
    ''' averages or trigger. TxDiversity captures crest factor, duty cycle, the input-side
    ''' measurement fields and RelPowerCombine for both channels, and SingleChannel captures nothing
    ''' for channel 1.
    ''' </summary>
    Public Sub StoreChannelSettings()

        Dim i As Integer
        For i = 0 To m_iNumOfSupportedUnits
            Try
                ' Each ChannelConfig read takes the reader lock. A failure for one unit is shown
                ' and the loop moves on; fields read before the failure are updated and the rest
                ' keep the previous snapshot.
                m_PreviousSetting(i) = ChannelConfig(i)

                m_ChanSettings(0, i).OutputOffset = _
                    m_Fader.Unit(i).Channel(0).OutputLevelOffset
                m_ChanSettings(0, i).CrestFactor = _
                    m_Fader.Unit(i).Channel(0).ChanCrestFactor
                m_ChanSettings(0, i).DutyCycle = _
                    m_Fader.Unit(i).Channel(0).ChanDutyCycle
                m_ChanSettings(0, i).InputPower = _
                    m_Fader.Unit(i).Channel(0).ChanInputLevel
                m_ChanSettings(0, i).OutputPower = _
                    m_Fader.Unit(i).Channel(0).ChanOutputLevel
                m_ChanSettings(0, i).MeasMode = _
                    m_Fader.Unit(i).Channel(0).MeasMode
                m_ChanSettings(0, i).NumAverages = _
                    m_Fader.Unit(i).Channel(0).MeasNumAveragesExponent
                m_ChanSettings(0, i).TrigLevel = _
                    m_Fader.Unit(i).Channel(0).MeasTrigThreshold
                m_ChanSettings(0, i).OutputMeasMode = _
                    m_Fader.Unit(i).Channel(0).OutputPowerMeasMode
                m_ChanSettings(0, i).OutputNumAverages = _
                    m_Fader.Unit(i).Channel(0).MeasOutputNumAvgsExponent
                m_ChanSettings(0, i).InterfererState = _
                    m_Fader.Unit(i).Channel(0).Interferer.Mode
                m_ChanSettings(0, i).InterfererRatio = _
                    m_Fader.Unit(i).Channel(0).Interferer.CToIRatio
                m_ChanSettings(0, i).AWGNBandwidth = _
                    m_Fader.Unit(i).Channel(0).Interferer.Bandwidth
                m_ChanSettings(0, i).RecvBandwidth = _
                    m_Fader.Unit(i).Channel(0).ReceiverBandwidth
                m_ChanSettings(0, i).BitRate = _
                    m_APIInterface(0, i).BitRate
                m_ChanSettings(0, i).Units = _
                    m_APIInterface(0, i).PowerUnits
                If Me.ChannelConfig(i) = ChannelConfigModes.DualChannel Then
                    m_ChanSettings(1, i).OutputOffset = _
                        m_Fader.Unit(i).Channel(1).OutputLevelOffset
                    m_ChanSettings(1, i).CrestFactor = _
                        m_Fader.Unit(i).Channel(1).ChanCrestFactor
                    m_ChanSettings(1, i).DutyCycle = _
                        m_Fader.Unit(i).Channel(1).ChanDutyCycle
                    m_ChanSettings(1, i).InputPower = _
                        m_Fader.Unit(i).Channel(1).ChanInputLevel
                    m_ChanSettings(1, i).OutputPower = _
                        m_Fader.Unit(i).Channel(1).ChanOutputLevel
                    m_ChanSettings(1, i).MeasMode = _
                        m_Fader.Unit(i).Channel(1).MeasMode
                    m_ChanSettings(1, i).NumAverages = _
                        m_Fader.Unit(i).Channel(1).MeasNumAveragesExponent
                    m_ChanSettings(1, i).TrigLevel = _
                        m_Fader.Unit(i).Channel(1).MeasTrigThreshold
                    m_ChanSettings(1, i).OutputMeasMode = _
                        m_Fader.Unit(i).Channel(1).OutputPowerMeasMode
                    m_ChanSettings(1, i).OutputNumAverages = _
                        m_Fader.Unit(i).Channel(1).MeasOutputNumAvgsExponent
                    m_ChanSettings(1, i).InterfererState = _
                        m_Fader.Unit(i).Channel(1).Interferer.Mode
                    m_ChanSettings(1, i).InterfererRatio = _
                        m_Fader.Unit(i).Channel(1).Interferer.CToIRatio
                    m_ChanSettings(1, i).AWGNBandwidth = _
                        m_Fader.Unit(i).Channel(1).Interferer.Bandwidth
                    m_ChanSettings(1, i).RecvBandwidth = _
                        m_Fader.Unit(i).Channel(1).ReceiverBandwidth
                    m_ChanSettings(1, i).BitRate = _
                        m_APIInterface(1, i).BitRate
                    m_ChanSettings(1, i).Units = _
                        m_APIInterface(1, i).PowerUnits

                ElseIf Me.ChannelConfig(i) = ChannelConfigModes.RxDiversityChannel Then
                    m_ChanSettings(1, i).OutputOffset = _
                        m_Fader.Unit(i).Channel(1).OutputLevelOffset
                    m_ChanSettings(1, i).CrestFactor = _
                        m_Fader.Unit(i).Channel(1).ChanCrestFactor
                    m_ChanSettings(1, i).DutyCycle = _
                        m_Fader.Unit(i).Channel(1).ChanDutyCycle
                    m_ChanSettings(1, i).OutputPower = _
                        m_Fader.Unit(i).Channel(1).ChanOutputLevel
                    m_ChanSettings(1, i).OutputMeasMode = _
                        m_Fader.Unit(i).Channel(1).OutputPowerMeasMode
                    m_ChanSettings(1, i).OutputNumAverages = _
                        m_Fader.Unit(i).Channel(1).MeasOutputNumAvgsExponent
                    m_ChanSettings(1, i).InterfererState = _
                        m_Fader.Unit(i).Channel(1).Interferer.Mode
                    m_ChanSettings(1, i).InterfererRatio = _
                        m_Fader.Unit(i).Channel(1).Interferer.CToIRatio
                    m_ChanSettings(1, i).AWGNBandwidth = _
                        m_Fader.Unit(i).Channel(1).Interferer.Bandwidth
                    m_ChanSettings(1, i).RecvBandwidth = _
                        m_Fader.Unit(i).Channel(1).ReceiverBandwidth
                    m_ChanSettings(1, i).BitRate = _
                        m_APIInterface(1, i).BitRate
                    m_ChanSettings(1, i).Units = _
                        m_APIInterface(1, i).PowerUnits
                ElseIf Me.ChannelConfig(i) = ChannelConfigModes.TxDiversityChannel Then
                    m_ChanSettings(1, i).CrestFactor = _
                        m_Fader.Unit(i).Channel(1).ChanCrestFactor
                    m_ChanSettings(1, i).DutyCycle = _
                        m_Fader.Unit(i).Channel(1).ChanDutyCycle
                    ' Under TxDiversity, channel 0's RelPowerCombine is also captured; it is the
                    ' only channel-0 field whose capture depends on the layout.
                    m_ChanSettings(0, i).RelPowerCombine = _
                        m_Fader.Unit(i).Channel(0).ChanRelPowerCombine
                    m_ChanSettings(1, i).RelPowerCombine = _
                        m_Fader.Unit(i).Channel(1).ChanRelPowerCombine
                    m_ChanSettings(1, i).InputPower = _
                        m_Fader.Unit(i).Channel(1).ChanInputLevel
                    m_ChanSettings(1, i).MeasMode = _
                        m_Fader.Unit(i).Channel(1).MeasMode
                    m_ChanSettings(1, i).NumAverages = _
                        m_Fader.Unit(i).Channel(1).MeasNumAveragesExponent
                    m_ChanSettings(1, i).TrigLevel = _
                        m_Fader.Unit(i).Channel(1).MeasTrigThreshold

                End If
            Catch excpt As Exception

                MessageBox.Show("Exception in : clsHaardwareManager.StoreChannelSettings()" & vbCrLf & excpt.ToString())
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Single-unit form of StoreChannelSettings with the same field selection per layout. An
    ''' exception shows a message and leaves the snapshot partly updated.
    ''' </summary>
    Public Sub StoreChannelSettings(ByVal iUntNum As Integer)

        Try
            m_PreviousSetting(iUntNum) = ChannelConfig(iUntNum)

            m_ChanSettings(0, iUntNum).OutputOffset = _
                m_Fader.Unit(iUntNum).Channel(0).OutputLevelOffset
            m_ChanSettings(0, iUntNum).CrestFactor = _
                m_Fader.Unit(iUntNum).Channel(0).ChanCrestFactor
            m_ChanSettings(0, iUntNum).DutyCycle = _
                m_Fader.Unit(iUntNum).Channel(0).ChanDutyCycle
            m_ChanSettings(0, iUntNum).InputPower = _
                m_Fader.Unit(iUntNum).Channel(0).ChanInputLevel
            m_ChanSettings(0, iUntNum).OutputPower = _
                m_Fader.Unit(iUntNum).Channel(0).ChanOutputLevel
            m_ChanSettings(0, iUntNum).MeasMode = _
                m_Fader.Unit(iUntNum).Channel(0).MeasMode
            m_ChanSettings(0, iUntNum).NumAverages = _
                m_Fader.Unit(iUntNum).Channel(0).MeasNumAveragesExponent
            m_ChanSettings(0, iUntNum).TrigLevel = _
                m_Fader.Unit(iUntNum).Channel(0).MeasTrigThreshold
            m_ChanSettings(0, iUntNum).OutputMeasMode = _
                m_Fader.Unit(iUntNum).Channel(0).OutputPowerMeasMode
            m_ChanSettings(0, iUntNum).OutputNumAverages = _
                m_Fader.Unit(iUntNum).Channel(0).MeasOutputNumAvgsExponent
            m_ChanSettings(0, iUntNum).InterfererState = _
                m_Fader.Unit(iUntNum).Channel(0).Interferer.Mode
            m_ChanSettings(0, iUntNum).InterfererRatio = _
                m_Fader.Unit(iUntNum).Channel(0).Interferer.CToIRatio
            m_ChanSettings(0, iUntNum).AWGNBandwidth = _
                m_Fader.Unit(iUntNum).Channel(0).Interferer.Bandwidth
            m_ChanSettings(0, iUntNum).RecvBandwidth = _
                m_Fader.Unit(iUntNum).Channel(0).ReceiverBandwidth
            m_ChanSettings(0, iUntNum).BitRate = _
                m_APIInterface(0, iUntNum).BitRate
            m_ChanSettings(0, iUntNum).Units = _
                m_APIInterface(0, iUntNum).PowerUnits
            If Me.ChannelConfig(iUntNum) = ChannelConfigModes.DualChannel Then
                m_ChanSettings(1, iUntNum).OutputOffset = _
                    m_Fader.Unit(iUntNum).Channel(1).OutputLevelOffset
                m_ChanSettings(1, iUntNum).CrestFactor = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanCrestFactor
                m_ChanSettings(1, iUntNum).DutyCycle = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanDutyCycle
                m_ChanSettings(1, iUntNum).InputPower = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanInputLevel
                m_ChanSettings(1, iUntNum).OutputPower = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanOutputLevel
                m_ChanSettings(1, iUntNum).MeasMode = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasMode
                m_ChanSettings(1, iUntNum).NumAverages = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasNumAveragesExponent
                m_ChanSettings(1, iUntNum).TrigLevel = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasTrigThreshold
                m_ChanSettings(1, iUntNum).OutputMeasMode = _
                    m_Fader.Unit(iUntNum).Channel(1).OutputPowerMeasMode
                m_ChanSettings(1, iUntNum).OutputNumAverages = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasOutputNumAvgsExponent
                m_ChanSettings(1, iUntNum).InterfererState = _
                    m_Fader.Unit(iUntNum).Channel(1).Interferer.Mode
                m_ChanSettings(1, iUntNum).InterfererRatio = _
                    m_Fader.Unit(iUntNum).Channel(1).Interferer.CToIRatio
                m_ChanSettings(1, iUntNum).AWGNBandwidth = _
                    m_Fader.Unit(iUntNum).Channel(1).Interferer.Bandwidth
                m_ChanSettings(1, iUntNum).RecvBandwidth = _
                    m_Fader.Unit(iUntNum).Channel(1).ReceiverBandwidth
                m_ChanSettings(1, iUntNum).BitRate = _
                    m_APIInterface(1, iUntNum).BitRate
                m_ChanSettings(1, iUntNum).Units = _
                    m_APIInterface(1, iUntNum).PowerUnits

            ElseIf Me.ChannelConfig(iUntNum) = ChannelConfigModes.RxDiversityChannel Then
                m_ChanSettings(1, iUntNum).OutputOffset = _
                    m_Fader.Unit(iUntNum).Channel(1).OutputLevelOffset
                m_ChanSettings(1, iUntNum).CrestFactor = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanCrestFactor
                m_ChanSettings(1, iUntNum).DutyCycle = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanDutyCycle
                m_ChanSettings(1, iUntNum).OutputPower = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanOutputLevel
                m_ChanSettings(1, iUntNum).OutputMeasMode = _
                    m_Fader.Unit(iUntNum).Channel(1).OutputPowerMeasMode
                m_ChanSettings(1, iUntNum).OutputNumAverages = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasOutputNumAvgsExponent
                m_ChanSettings(1, iUntNum).InterfererState = _
                    m_Fader.Unit(iUntNum).Channel(1).Interferer.Mode
                m_ChanSettings(1, iUntNum).InterfererRatio = _
                    m_Fader.Unit(iUntNum).Channel(1).Interferer.CToIRatio
                m_ChanSettings(1, iUntNum).AWGNBandwidth = _
                    m_Fader.Unit(iUntNum).Channel(1).Interferer.Bandwidth
                m_ChanSettings(1, iUntNum).RecvBandwidth = _
                    m_Fader.Unit(iUntNum).Channel(1).ReceiverBandwidth
                m_ChanSettings(1, iUntNum).BitRate = _
                    m_APIInterface(1, iUntNum).BitRate
                m_ChanSettings(1, iUntNum).Units = _
                    m_APIInterface(1, iUntNum).PowerUnits
            ElseIf Me.ChannelConfig(iUntNum) = ChannelConfigModes.TxDiversityChannel Then
                m_ChanSettings(1, iUntNum).CrestFactor = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanCrestFactor
                m_ChanSettings(1, iUntNum).DutyCycle = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanDutyCycle
                m_ChanSettings(0, iUntNum).RelPowerCombine = _
                    m_Fader.Unit(iUntNum).Channel(0).ChanRelPowerCombine
                m_ChanSettings(1, iUntNum).RelPowerCombine = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanRelPowerCombine
                m_ChanSettings(1, iUntNum).InputPower = _
                    m_Fader.Unit(iUntNum).Channel(1).ChanInputLevel
                m_ChanSettings(1, iUntNum).MeasMode = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasMode
                m_ChanSettings(1, iUntNum).NumAverages = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasNumAveragesExponent
                m_ChanSettings(1, iUntNum).TrigLevel = _
                    m_Fader.Unit(iUntNum).Channel(1).MeasTrigThreshold

            End If
        Catch excpt As Exception

            MessageBox.Show("Exception in : clsHaardwareManager.StoreChannelSettings()" & vbCrLf & excpt.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Writes the snapshot back to all four slots. Channel 0 is always restored; channel 1 is
    ''' restored only if the layout at snapshot time was not SingleChannel, and its field set is
    ''' chosen by the current layout rather than the stored one. Example: a snapshot taken under
    ''' DualChannel and restored after switching to RxDiversityChannel writes channel 1's
    ''' output-side fields from the Dual values and skips its input-side ones. There is no Try, so
    ''' an exception stops the loop and leaves that unit's DisplayCoupledParameterMessage at False.
    ''' </summary>
    Public Sub RestoreChannelSettings()

        Dim bRestoreCoupled() As Boolean
        Dim i As Integer


        'We don't want the user to see a message that he's 
        'changed the bitrate, so
        ReDim bRestoreCoupled(m_iNumOfSupportedUnits)

        ' Each unit's coupled-parameter notice flag is saved and turned off for its own writes,
        ' then put back to the saved value at the end of that unit's iteration; ReinitializeFader
        ' instead forces it back to True.
        For i = 0 To m_iNumOfSupportedUnits
            bRestoreCoupled(i) = MainMod.ConfigOptions(i).DisplayCoupledParameterMessage
            MainMod.ConfigOptions(i).DisplayCoupledParameterMessage = False
            m_Fader.Unit(i).Channel(0).OutputLevelOffset _
                = m_ChanSettings(0, i).OutputOffset
            m_Fader.Unit(i).Channel(0).ChanCrestFactor _
                = m_ChanSettings(0, i).CrestFactor
            m_Fader.Unit(i).Channel(0).ChanDutyCycle _
                = m_ChanSettings(0, i).DutyCycle
            m_Fader.Unit(i).Channel(0).ChanInputLevel _
                = m_ChanSettings(0, i).InputPower
            m_Fader.Unit(i).Channel(0).ChanOutputLevel _
                = m_ChanSettings(0, i).OutputPower
            m_Fader.Unit(i).Channel(0).MeasMode _
                = m_ChanSettings(0, i).MeasMode
            m_Fader.Unit(i).Channel(0).MeasNumAveragesExponent = _
                 m_ChanSettings(0, i).NumAverages
            m_Fader.Unit(i).Channel(0).MeasTrigThreshold _
                = m_ChanSettings(0, i).TrigLevel
            m_Fader.Unit(i).Channel(0).OutputPowerMeasMode _
                = m_ChanSettings(0, i).OutputMeasMode
            m_Fader.Unit(i).Channel(0).MeasOutputNumAvgsExponent _
                = m_ChanSettings(0, i).OutputNumAverages
            m_Fader.Unit(i).Channel(0).Interferer.Mode _
                = m_ChanSettings(0, i).InterfererState
            m_Fader.Unit(i).Channel(0).ReceiverBandwidth _
                = m_ChanSettings(0, i).RecvBandwidth
            m_Fader.Unit(i).Channel(0).Interferer.Bandwidth _
                = m_ChanSettings(0, i).AWGNBandwidth
            ' Channel 0's bit rate and power units go through m_APIInterface, while channel 1's go
            ' through MainMod.APIInterface below.
            m_APIInterface(0, i).BitRate = m_ChanSettings(0, i).BitRate
            m_APIInterface(0, i).PowerUnits = m_ChanSettings(0, i).Units
            m_Fader.Unit(i).Channel(0).Interferer.CToIRatio _
                = m_ChanSettings(0, i).InterfererRatio

            ' Channel-1 values exist only if the snapshot was taken under a two-channel layout;
            ' see StoreChannelSettings.
            If m_PreviousSetting(i) <> ChannelConfigModes.SingleChannel Then
                If Me.ChannelConfig(i) = ChannelConfigModes.DualChannel Then
                    m_Fader.Unit(i).Channel(1).OutputLevelOffset _
                        = m_ChanSettings(1, i).OutputOffset

                    m_Fader.Unit(i).Channel(1).ChanCrestFactor _
                        = m_ChanSettings(1, i).CrestFactor
                    m_Fader.Unit(i).Channel(1).ChanDutyCycle _
                        = m_ChanSettings(1, i).DutyCycle

                    m_Fader.Unit(i).Channel(1).ChanInputLevel _
                        = m_ChanSettings(1, i).InputPower
                    m_Fader.Unit(i).Channel(1).ChanOutputLevel _
                        = m_ChanSettings(1, i).OutputPower
                    m_Fader.Unit(i).Channel(1).MeasMode _
                        = m_ChanSettings(1, i).MeasMode
                    m_Fader.Unit(i).Channel(1).MeasNumAveragesExponent = _
                         m_ChanSettings(1, i).NumAverages
                    m_Fader.Unit(i).Channel(1).MeasTrigThreshold _
                        = m_ChanSettings(1, i).TrigLevel
                    m_Fader.Unit(i).Channel(1).OutputPowerMeasMode _
                        = m_ChanSettings(1, i).OutputMeasMode
                    m_Fader.Unit(i).Channel(1).MeasOutputNumAvgsExponent _
                        = m_ChanSettings(1, i).OutputNumAverages
                    m_Fader.Unit(i).Channel(1).Interferer.Mode _
                        = m_ChanSettings(1, i).InterfererState
                    m_Fader.Unit(i).Channel(1).ReceiverBandwidth _
                        = m_ChanSettings(1, i).RecvBandwidth
                    m_Fader.Unit(i).Channel(1).Interferer.Bandwidth _
                        = m_ChanSettings(1, i).AWGNBandwidth
                    MainMod.APIInterface(1, i).BitRate = m_ChanSettings(1, i).BitRate
                    MainMod.APIInterface(1, i).PowerUnits = m_ChanSettings(1, i).Units
                    m_Fader.Unit(i).Channel(1).Interferer.CToIRatio _
                        = m_ChanSettings(1, i).InterfererRatio

                ElseIf Me.ChannelConfig(i) = ChannelConfigModes.RxDiversityChannel Then
                    m_Fader.Unit(i).Channel(1).OutputLevelOffset _
                        = m_ChanSettings(1, i).OutputOffset
                    m_Fader.Unit(i).Channel(1).ChanCrestFactor _
                        = m_ChanSettings(1, i).CrestFactor
                    m_Fader.Unit(i).Channel(1).ChanDutyCycle _
                        = m_ChanSettings(1, i).DutyCycle
                    m_Fader.Unit(i).Channel(1).ChanOutputLevel _
                        = m_ChanSettings(1, i).OutputPower
                    m_Fader.Unit(i).Channel(1).OutputPowerMeasMode _
                        = m_ChanSettings(1, i).OutputMeasMode
                    m_Fader.Unit(i).Channel(1).MeasOutputNumAvgsExponent _
                        = m_ChanSettings(1, i).OutputNumAverages
                    m_Fader.Unit(i).Channel(1).Interferer.Mode _
                        = m_ChanSettings(1, i).InterfererState
                    m_Fader.Unit(i).Channel(1).ReceiverBandwidth _
                        = m_ChanSettings(1, i).RecvBandwidth
                    m_Fader.Unit(i).Channel(1).Interferer.Bandwidth _
                        = m_ChanSettings(1, i).AWGNBandwidth
                    MainMod.APIInterface(1, i).BitRate = m_ChanSettings(1, i).BitRate
                    MainMod.APIInterface(1, i).PowerUnits = m_ChanSettings(1, i).Units
                    m_Fader.Unit(i).Channel(1).Interferer.CToIRatio _
                        = m_ChanSettings(1, i).InterfererRatio
                ElseIf Me.ChannelConfig(i) = ChannelConfigModes.TxDiversityChannel Then
                    m_Fader.Unit(i).Channel(1).ChanCrestFactor _
                        = m_ChanSettings(1, i).CrestFactor
                    m_Fader.Unit(i).Channel(1).ChanDutyCycle _
                        = m_ChanSettings(1, i).DutyCycle
                    ' Channel 0's RelPowerCombine is restored only in this TxDiversity branch,
                    ' matching what StoreChannelSettings captured.
                    m_Fader.Unit(i).Channel(0).ChanRelPowerCombine _
                        = m_ChanSettings(0, i).RelPowerCombine
                    m_Fader.Unit(i).Channel(1).ChanRelPowerCombine _
                        = m_ChanSettings(1, i).RelPowerCombine
                    m_Fader.Unit(i).Channel(1).ChanInputLevel _
                        = m_ChanSettings(1, i).InputPower
                    m_Fader.Unit(i).Channel(1).MeasMode _
                        = m_ChanSettings(1, i).MeasMode
                    m_Fader.Unit(i).Channel(1).MeasNumAveragesExponent = _
                         m_ChanSettings(1, i).NumAverages
                    m_Fader.Unit(i).Channel(1).MeasTrigThreshold _
                        = m_ChanSettings(1, i).TrigLevel

                End If
            End If

            MainMod.ConfigOptions(i).DisplayCoupledParameterMessage _
                = bRestoreCoupled(i)
        Next i
    End Sub

    ''' <summary>
    ''' Single-unit form of RestoreChannelSettings with the same rules. The flag array is sized for
    ''' every slot, but only this unit's entry is used.
    ''' </summary>
    Public Sub RestoreChannelSettings(ByVal iUntNum As Integer)

        Dim bRestoreCoupled() As Boolean

        ReDim bRestoreCoupled(m_iNumOfSupportedUnits)

        bRestoreCoupled(iUntNum) = MainMod.ConfigOptions(iUntNum).DisplayCoupledParameterMessage
        MainMod.ConfigOptions(iUntNum).DisplayCoupledParameterMessage = False
        m_Fader.Unit(iUntNum).Channel(0).OutputLevelOffset _
            = m_ChanSettings(0, iUntNum).OutputOffset
        m_Fader.Unit(iUntNum).Channel(0).ChanCrestFactor _
            = m_ChanSettings(0, iUntNum).CrestFactor
        m_Fader.Unit(iUntNum).Channel(0).ChanDutyCycle _
            = m_ChanSettings(0, iUntNum).DutyCycle
        m_Fader.Unit(iUntNum).Channel(0).ChanInputLevel _
            = m_ChanSettings(0, iUntNum).InputPower
        m_Fader.Unit(iUntNum).Channel(0).ChanOutputLevel _
            = m_ChanSettings(0, iUntNum).OutputPower
        m_Fader.Unit(iUntNum).Channel(0).MeasMode _
            = m_ChanSettings(0, iUntNum).MeasMode
        m_Fader.Unit(iUntNum).Channel(0).MeasNumAveragesExponent = _
             m_ChanSettings(0, iUntNum).NumAverages
        m_Fader.Unit(iUntNum).Channel(0).MeasTrigThreshold _
            = m_ChanSettings(0, iUntNum).TrigLevel
        m_Fader.Unit(iUntNum).Channel(0).OutputPowerMeasMode _
            = m_ChanSettings(0, iUntNum).OutputMeasMode
        m_Fader.Unit(iUntNum).Channel(0).MeasOutputNumAvgsExponent _
            = m_ChanSettings(0, iUntNum).OutputNumAverages
        m_Fader.Unit(iUntNum).Channel(0).Interferer.Mode _
            = m_ChanSettings(0, iUntNum).InterfererState
        m_Fader.Unit(iUntNum).Channel(0).ReceiverBandwidth _
            = m_ChanSettings(0, iUntNum).RecvBandwidth
        m_Fader.Unit(iUntNum).Channel(0).Interferer.Bandwidth _
            = m_ChanSettings(0, iUntNum).AWGNBandwidth
        m_APIInterface(0, iUntNum).BitRate = m_ChanSettings(0, iUntNum).BitRate
        m_APIInterface(0, iUntNum).PowerUnits = m_ChanSettings(0, iUntNum).Units
        m_Fader.Unit(iUntNum).Channel(0).Interferer.CToIRatio _
            = m_ChanSettings(0, iUntNum).InterfererRatio

        If m_PreviousSetting(iUntNum) <> ChannelConfigModes.SingleChannel Then
            If Me.ChannelConfig(iUntNum) = ChannelConfigModes.DualChannel Then
                m_Fader.Unit(iUntNum).Channel(1).OutputLevelOffset _
                    = m_ChanSettings(1, iUntNum).OutputOffset

                m_Fader.Unit(iUntNum).Channel(1).ChanCrestFactor _
                    = m_ChanSettings(1, iUntNum).CrestFactor
                m_Fader.Unit(iUntNum).Channel(1).ChanDutyCycle _
                    = m_ChanSettings(1, iUntNum).DutyCycle

                m_Fader.Unit(iUntNum).Channel(1).ChanInputLevel _
                    = m_ChanSettings(1, iUntNum).InputPower
                m_Fader.Unit(iUntNum).Channel(1).ChanOutputLevel _
                    = m_ChanSettings(1, iUntNum).OutputPower
                m_Fader.Unit(iUntNum).Channel(1).MeasMode _
                    = m_ChanSettings(1, iUntNum).MeasMode
                m_Fader.Unit(iUntNum).Channel(1).MeasNumAveragesExponent = _
                     m_ChanSettings(1, iUntNum).NumAverages
                m_Fader.Unit(iUntNum).Channel(1).MeasTrigThreshold _
                    = m_ChanSettings(1, iUntNum).TrigLevel
                m_Fader.Unit(iUntNum).Channel(1).OutputPowerMeasMode _
                    = m_ChanSettings(1, iUntNum).OutputMeasMode
                m_Fader.Unit(iUntNum).Channel(1).MeasOutputNumAvgsExponent _
                    = m_ChanSettings(1, iUntNum).OutputNumAverages
                m_Fader.Unit(iUntNum).Channel(1).Interferer.Mode _
                    = m_ChanSettings(1, iUntNum).InterfererState
                m_Fader.Unit(iUntNum).Channel(1).ReceiverBandwidth _
                    = m_ChanSettings(1, iUntNum).RecvBandwidth
                m_Fader.Unit(iUntNum).Channel(1).Interferer.Bandwidth _
                    = m_ChanSettings(1, iUntNum).AWGNBandwidth
                MainMod.APIInterface(1, iUntNum).BitRate = m_ChanSettings(1, iUntNum).BitRate
                MainMod.APIInterface(1, iUntNum).PowerUnits = m_ChanSettings(1, iUntNum).Units
                m_Fader.Unit(iUntNum).Channel(1).Interferer.CToIRatio _
                    = m_ChanSettings(1, iUntNum).InterfererRatio

            ElseIf Me.ChannelConfig(iUntNum) = ChannelConfigModes.RxDiversityChannel Then
                m_Fader.Unit(iUntNum).Channel(1).OutputLevelOffset _
                    = m_ChanSettings(1, iUntNum).OutputOffset
                m_Fader.Unit(iUntNum).Channel(1).ChanCrestFactor _
                    = m_ChanSettings(1, iUntNum).CrestFactor
                m_Fader.Unit(iUntNum).Channel(1).ChanDutyCycle _
                    = m_ChanSettings(1, iUntNum).DutyCycle
                m_Fader.Unit(iUntNum).Channel(1).ChanOutputLevel _
                    = m_ChanSettings(1, iUntNum).OutputPower
                m_Fader.Unit(iUntNum).Channel(1).OutputPowerMeasMode _
                    = m_ChanSettings(1, iUntNum).OutputMeasMode
                m_Fader.Unit(iUntNum).Channel(1).MeasOutputNumAvgsExponent _
                    = m_ChanSettings(1, iUntNum).OutputNumAverages
                m_Fader.Unit(iUntNum).Channel(1).Interferer.Mode _
                    = m_ChanSettings(1, iUntNum).InterfererState
                m_Fader.Unit(iUntNum).Channel(1).ReceiverBandwidth _
                    = m_ChanSettings(1, iUntNum).RecvBandwidth
                m_Fader.Unit(iUntNum).Channel(1).Interferer.Bandwidth _
                    = m_ChanSettings(1, iUntNum).AWGNBandwidth
                MainMod.APIInterface(1, iUntNum).BitRate = m_ChanSettings(1, iUntNum).BitRate
                MainMod.APIInterface(1, iUntNum).PowerUnits = m_ChanSettings(1, iUntNum).Units
                m_Fader.Unit(iUntNum).Channel(1).Interferer.CToIRatio _
                    = m_ChanSettings(1, iUntNum).InterfererRatio
            ElseIf Me.ChannelConfig(iUntNum) = ChannelConfigModes.TxDiversityChannel Then
                m_Fader.Unit(iUntNum).Channel(1).ChanCrestFactor _
                    = m_ChanSettings(1, iUntNum).CrestFactor
                m_Fader.Unit(iUntNum).Channel(1).ChanDutyCycle _
                    = m_ChanSettings(1, iUntNum).DutyCycle
                m_Fader.Unit(iUntNum).Channel(0).ChanRelPowerCombine _
                    = m_ChanSettings(0, iUntNum).RelPowerCombine
                m_Fader.Unit(iUntNum).Channel(1).ChanRelPowerCombine _
                    = m_ChanSettings(1, iUntNum).RelPowerCombine
                m_Fader.Unit(iUntNum).Channel(1).ChanInputLevel _
                    = m_ChanSettings(1, iUntNum).InputPower
                m_Fader.Unit(iUntNum).Channel(1).MeasMode _
                    = m_ChanSettings(1, iUntNum).MeasMode
                m_Fader.Unit(iUntNum).Channel(1).MeasNumAveragesExponent = _
                     m_ChanSettings(1, iUntNum).NumAverages
                m_Fader.Unit(iUntNum).Channel(1).MeasTrigThreshold _
                    = m_ChanSettings(1, iUntNum).TrigLevel

            End If
        End If

        MainMod.ConfigOptions(iUntNum).DisplayCoupledParameterMessage _
            = bRestoreCoupled(iUntNum)
    End Sub

    ''' <summary>
    ''' With the suite connected, runs the multi-unit sync check: shows a topmost wait window, calls
    ''' SuiteSync or SuiteSyncDebug, and on success stops the suite emulation and returns True. On
    ''' failure it shows the 10 MHz reference or cable message, disconnects every unit and returns
    ''' False. Without a connection it calls SuiteSync, ignores the result and returns False, the
    ''' Boolean default, because that branch has no Return.
    ''' </summary>
    Public Function PerformSync() As Boolean

        Dim blnResult As Boolean
        If IsConnected Then
            blnResult = False
            ' Declared outside the Try so the Finally can dispose it; it stays Nothing if the form
            ' constructor throws.
            Dim asf As frmSimpleMessage

            Try
                asf = New frmSimpleMessage("Checking the Digital Cables.", "This may take a few seconds.")
                asf.TopMost = True
                asf.Text = "Digital Cable Check"
                asf.Show()

                Dim SyncFlag As String
                If MainMod.SyncDebug = True Then
                    SyncFlag = m_APIInterface.SuiteSyncDebug()
                Else
                    SyncFlag = m_APIInterface.SuiteSync()
                End If

                ' SuiteSync reports success as the text "True". Any other text is an error
                ' description, which is also passed on as the message detail.
                If SyncFlag <> CStr(True) Then
                    asf.Close()
                    If SyncFlag.IndexOf("internal 10MHz reference signals were detected") = -1 Then
                        'Disconnect bye force
                        MiroriaErrorMessage(-1, "Digital cable Check failed." & vbCrLf & _
                            " Please check the Connection between the units." & vbCrLf & _
                            "You will get disconnected from all the units.", _
                            True, _
                            SyncFlag)

                    Else
                        MiroriaErrorMessage(-1, "10MHz reference check failed." & vbCrLf & _
                            "More than one internal 10MHz reference signals were detected." & vbCrLf & _
                            "Please check the 10 MHz reference cables and make sure that only one instrument is generating the 10 MHz reference signal." & vbCrLf & _
                            "You will get disconnected from all the units.", _
                            True, _
                            SyncFlag)
                    End If
                    Disconnect()
                    blnResult = False
                Else
                    ' StopPDP_Suite runs while the wait window is still open; the window closes
                    ' after it returns.
                    StopPDP_Suite()
                    asf.Close()
                    blnResult = True
                End If
                Return blnResult

            Finally
                If Not (asf Is Nothing) Then
                    asf.Dispose()
                End If
            End Try
        Else
            m_APIInterface.SuiteSync()
        End If

    End Function

    ''' <summary>
    ''' Calls SuiteUnsync, and since no return value is ever set, the result is always False.
    ''' </summary>
    Public Function PerformUnsync() As Boolean

        m_APIInterface.SuiteUnsync()

    End Function

#End Region

#Region "Configuration"

    ''' <summary>
    ''' Rebuilds one unit's channels to match m_ChanConfig and m_IOConfig; in this class only the
    ''' ChannelConfig setter calls it, while holding the writer lock. If the unit is receiving, its
    ''' real-time threads are stopped first, because ClearChannels and AddChannel refuse to act
    ''' otherwise, and are restarted in the Finally without stopping emulation. Each layout clears
    ''' the channels, adds them, and rebuilds player displays. It then writes defaults through
    ''' APIInterface: paths enabled with memory modulation, output level -60 and carrier-to-noise
    ''' ratio 0 for each channel.
    ''' </summary>
    Private Sub ReinitializeFader(ByVal iUnitNum As Integer)
        Dim bRestartRT() As Boolean
        ' Sized for every slot, but only this unit's entry is used.
        ReDim bRestartRT(m_iNumOfSupportedUnits)

        Try
            bRestartRT(iUnitNum) = False
            If m_RealTimeManager(iUnitNum).ReceivingData Then
                bRestartRT(iUnitNum) = True
                StopRTThreads(iUnitNum)
            End If

            ' Coupled-parameter notices are off during the rebuild and forced back to True in the
            ' Finally, whatever their value before the call.
            MainMod.ConfigOptions(iUnitNum).DisplayCoupledParameterMessage = False
            ClearChannels(iUnitNum)
            m_RealTimeManager(iUnitNum).ClearPlayerDisplays()

            If m_ChanConfig(iUnitNum) = ChannelConfigModes.SingleChannel Then
                If m_IOConfig(iUnitNum) = IOConfigModes.RFToRF Then
                    ' The single-channel layout puts 24 paths on its one channel, where
                    ' two-channel layouts give 12 to each; only path index pair (0,0) is
                    ' configured.
                    AddChannel(ChanInputSourceType.[IF], ChanOutputSinkType.[IF], 24, _
                               iUnitNum)
                    m_RealTimeManager(iUnitNum).AddPlayerDisplays(m_Fader.Unit(iUnitNum))
                    ' Defaults are written through APIInterface rather than directly to the unit.
                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 0, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 0, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 0, iUnitNum) = CStr(-60)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 0, iUnitNum) = CStr(0)
                Else
                    ' Any IO mode other than RFToRF throws here. The Catch reports it, and the
                    ' Finally still restores the notice flag and restarts reception if it was
                    ' running, which leaves the unit with its channels cleared.
                    Throw New System.ApplicationException _
                        ("clsHardwareManager.ReinitializeFader: invalid IO Config: " & _
                        m_IOConfig.ToString)
                End If
            ElseIf m_ChanConfig(iUnitNum) = ChannelConfigModes.DualChannel Then
                If m_IOConfig(iUnitNum) = IOConfigModes.RFToRF Then
                    ' DualChannel: IF-to-IF channel 0 and RF-to-RF channel 1; path index pairs
                    ' (0,0) and (0,1) are enabled, and both channels get the default output level
                    ' and ratio.
                    AddChannel(ChanInputSourceType.[IF], ChanOutputSinkType.[IF], 12, _
                               iUnitNum)
                    AddChannel(ChanInputSourceType.RF, ChanOutputSinkType.RF, 12, _
                               iUnitNum)
                    m_RealTimeManager(iUnitNum).AddPlayerDisplays(m_Fader.Unit(iUnitNum))
                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 0, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 0, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 1, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 1, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 0, iUnitNum) = CStr(-60)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 1, iUnitNum) = CStr(-60)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 0, iUnitNum) = CStr(0)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 1, iUnitNum) = CStr(0)
                Else
                    Throw New System.ApplicationException( _
                        "clsHardwareManager.ReinitializeFader: invalid IO Config: " & _
                        m_IOConfig.ToString)
                End If

            ElseIf m_ChanConfig(iUnitNum) = ChannelConfigModes.RxDiversityChannel Then
                If m_IOConfig(iUnitNum) = IOConfigModes.RFToRF Then
                    ' RxDiversity differs from Dual only in channel 1, which is IF-to-RF;
                    ' PostFileOpen recognises exactly this pair.
                    AddChannel(ChanInputSourceType.[IF], ChanOutputSinkType.[IF], 12, _
                               iUnitNum)
                    AddChannel(ChanInputSourceType.[IF], ChanOutputSinkType.RF, 12, _
                               iUnitNum)
                    m_RealTimeManager(iUnitNum).AddPlayerDisplays(m_Fader.Unit(iUnitNum))

                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 0, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 0, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 1, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 1, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 0, iUnitNum) = CStr(-60)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 1, iUnitNum) = CStr(-60)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 0, iUnitNum) = CStr(0)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 1, iUnitNum) = CStr(0)
                Else
                    Throw New System.ApplicationException( _
                        "clsHardwareManager.ReinitializeFader: invalid IO Config: " & _
                        m_IOConfig.ToString)
                End If


            ElseIf m_ChanConfig(iUnitNum) = ChannelConfigModes.TxDiversityChannel Then
                If m_IOConfig(iUnitNum) = IOConfigModes.RFToRF Then
                    ' TxDiversity: channel 1 is RF-to-IF, the pair PostFileOpen maps back to
                    ' TxDiversityChannel.
                    AddChannel(ChanInputSourceType.[IF], ChanOutputSinkType.[IF], 12, _
                               iUnitNum)
                    AddChannel(ChanInputSourceType.RF, ChanOutputSinkType.[IF], 12, _
                               iUnitNum)
                    m_RealTimeManager(iUnitNum).AddPlayerDisplays(m_Fader.Unit(iUnitNum))

                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 0, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 0, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.PathParameter( _
                        "PathEnabled", 0, 1, iUnitNum) = CStr(True)
                    m_APIInterface.PathParameter( _
                        "PathStatus", 0, 1, iUnitNum) = APIConv.ModTypeToString(ModulationType.ModType_Memory)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 0, iUnitNum) = CStr(-60)
                    m_APIInterface.ChannelParameter( _
                        "ChanSetOutputLevel", 1, iUnitNum) = CStr(-60)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 0, iUnitNum) = CStr(0)
                    m_APIInterface.InterferenceParameter( _
                        "InterfCNRatio", 1, iUnitNum) = CStr(0)
                Else
                    Throw New System.ApplicationException( _
                        "clsHardwareManager.ReinitializeFader: invalid IO Config: " & _
                        m_IOConfig.ToString)
                End If


            Else
                ' An enum field can hold any Integer, so a value outside the four modes is
                ' possible; it is reported the same way as a bad IO mode.
                Throw New System.ApplicationException( _
                    "clsHardwareManager.ReinitializeFader: invalid Channel Config: " & _
                    m_ChanConfig.ToString)
            End If

        Catch excpt As Exception
            ' Errors are reported against the unit and not rethrown, so the ChannelConfig setter
            ' still publishes the new layout.
            MiroriaErrorMessage(iUnitNum, excpt.Message(), True, excpt.ToString())
        Finally
            MainMod.ConfigOptions(iUnitNum).DisplayCoupledParameterMessage = True
            ' RestartRTThreads restarts only while the suite reports connected and the unit is not
            ' already receiving.
            If bRestartRT(iUnitNum) Then
                RestartRTThreads(False, iUnitNum)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes all of the unit's channels, but refuses while its real-time manager is receiving; in
    ''' that case an error is reported and the unit is left untouched. Callers must stop the threads
    ''' first, as ReinitializeFader does.
    ''' </summary>
    Private Sub ClearChannels(ByVal iUnitNum As Integer)
        'We clear all channels
        If m_RealTimeManager(iUnitNum).ReceivingData Then
            MiroriaErrorMessage(iUnitNum, "clsHardwareManager.ClearChannels: " & _
                "Internal error: ClearChannels was called without shutting down " & _
                "the real-time threads.  The channels could not be cleared.")
            Exit Sub
        End If

        m_Fader.Unit(iUnitNum).ClearChannels()

    End Sub

    ''' <summary>
    ''' Adds one channel with the given input, output and path count, under the same rule as
    ''' ClearChannels: while the unit is receiving, nothing is added and an error is reported.
    ''' Driver errors are also reported rather than thrown, so the caller cannot tell from the call
    ''' whether the channel was added.
    ''' </summary>
    Friend Sub AddChannel(ByVal InputSourceType As ChanInputSourceType, _
                ByVal OutputSinkType As ChanOutputSinkType, _
                    ByVal NumPaths As Integer, ByVal iUnitNum As Integer)


        If m_RealTimeManager(iUnitNum).ReceivingData Then
            MiroriaErrorMessage(iUnitNum, "clsHardwareManager.AddChannel: " & _
                "Internal error: AddChannel was called without shutting down " & _
                "the real-time threads.  The channel could not be added.")
            Exit Sub
        End If
        Try
            m_Fader.Unit(iUnitNum).AddChannel(InputSourceType, OutputSinkType, NumPaths)
            Dim i As Integer = CInt(m_Fader.Unit(iUnitNum).NumChannels)

        Catch excpt As Exception
            MiroriaErrorMessage(iUnitNum, "Error in HardwareManager when adding channels", True, excpt.ToString())
        End Try
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Handles a comm failure from any RealTimeManager. It reports the closed link and raises
    ''' Disconnected between LockUI and UnlockUI, but it neither calls Disconnect nor stops any
    ''' thread itself.
    ''' </summary>
    Private Sub Handle_CommFailed()

        RaiseEvent LockUI()

        MiroriaErrorMessage(100, "The Remote Connection was closed by SR5500.", True, "clsHardwareManager.m_RealTimeManager_CommFailed()")

        RaiseEvent Disconnected()

        RaiseEvent UnlockUI()

    End Sub

    ''' <summary>
    ''' Runs when any unit's comm link reports a disconnection. Open dialogs are closed first, then
    ''' the suite is disconnected, then each unit in use gets an AbortRTServer and an error message.
    ''' The message is shown whether or not the abort failed, with the exception text appended when
    ''' it did.
    ''' </summary>
    Private Sub Handle_OnDisconnection()

        Dim iErr As Integer
        ' ActiveForm is re-read after each Close, so stacked dialogs close one after another until
        ' only the main form is active, none is, or the same form is still active after Close.
        Dim frmPrevActive As Form = Nothing
        While Form.ActiveForm IsNot Nothing AndAlso Form.ActiveForm IsNot MainMod.MainForm _
            AndAlso Form.ActiveForm IsNot frmPrevActive
            frmPrevActive = Form.ActiveForm
            frmPrevActive.Close()
        End While

        ' Disconnect checks each slot's link itself and does nothing if none is still connected.
        Me.Disconnect()

        For iErr = 0 To CType(MainMod.NumberOfUnits - 1, Integer)
            Dim strErrCode As String
            Try
                m_Fader.Unit(iErr).AbortRTServer()
            Catch ex As Exception
                strErrCode = ex.ToString()
            Finally
                MiroriaErrorMessage(iErr, "The Remote Connection was closed by the instrument. SR5500 TestKit will return to local mode.", _
                    True, _
                    "Remote Connection is CLOSED" & vbCrLf & "In m_objComm_OnDisconnection" & vbCrLf & strErrCode)

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Progress from any unit's autoset is forwarded only once PerformAutoset has created its form.
    ''' The sender is replaced with a new Object, so handlers cannot use it to find the unit.
    ''' </summary>
    Private Sub Handle_OnAutosetProgressChange(ByVal sender As Object, ByVal args As AutosetProgressEventArgs)

        If Not (m_frmAutoSetProg Is Nothing) Then
            RaiseEvent AutoSetProgressUpdate(New Object, args)
        End If

    End Sub

    ''' <summary>
    ''' Driver progress is forwarded as ProgressUpdate only while the main form exists and is open;
    ''' progress at any other time is dropped.
    ''' </summary>
    Private Sub Handle_OnProgressWrite(ByVal sender As Object, ByVal args As ProgressEventArgs)
        If Not (MainMod.MainForm Is Nothing) Then
            If MainMod.IsMainFormOpen Then
                RaiseEvent ProgressUpdate(Me, args.PercentComplete, args.Message)
            End If
        End If
    End Sub


#End Region

#Region "ASA Expiration warning message"
    ''' <summary>
    ''' Turns an expiry string into year*100 + month. The year is the text from the first "2" to the
    ''' end of the string, which must convert to an Integer, and the month comes from the first
    ''' three letters, compared in lower case. Example: a string starting with "mar" whose year part
    ''' converts to Y yields Y*100 + 3.
    ''' </summary>
    Private Function ASA_DateToNumeric(ByVal sDate As String) As Integer

        Dim sASADate As String
        Try
            ' IndexOf returns -1 when there is no "2", which makes Substring throw; the Catch
            ' shows a message and Exit Function returns 0, the Integer default. A year part that
            ' does not convert throws outside this Try, to the caller of ASAChecking.
            sASADate = sDate.Substring(sDate.IndexOf("2"), sDate.Length - sDate.IndexOf("2"))
        Catch excp As Exception
            MessageBox.Show("Date format is different from what it was expected")
            Exit Function
        End Try
        Dim iMonth As Integer
        Dim iYear As Integer
        Dim iDate As Integer

        ' Multiplying by 100 leaves the two low digits free for the month, so values within the
        ' same year differ by the month count.
        iYear = CType(sASADate, Integer) * 100
        Dim sMonth As String
        ' The month always comes from the first three characters of the whole string, whatever
        ' lies before the year.
        sMonth = sDate.Substring(0, 3).ToLower

        Select Case sMonth
            Case "jan"
                iMonth = 1
                iDate = iYear + iMonth
            Case "feb"
                iMonth = 2
                iDate = iYear + iMonth
            Case "mar"
                iMonth = 3
                iDate = iYear + iMonth
            Case "apr"
                iMonth = 4
                iDate = iYear + iMonth
            Case "may"
                iMonth = 5
                iDate = iYear + iMonth
            Case "jun"
                iMonth = 6
                iDate = iYear + iMonth
            Case "jul"
                iMonth = 7
                iDate = iYear + iMonth
            Case "aug"
                iMonth = 8
                iDate = iYear + iMonth
            Case "sep"
                iMonth = 9
                iDate = iYear + iMonth
            Case "oct"
                iMonth = 10
                iDate = iYear + iMonth
            Case "nov"
                iMonth = 11
                iDate = iYear + iMonth
            Case "dec"
                iMonth = 12
                iDate = iYear + iMonth
            Case Else
                MessageBox.Show("An exception occurred: " & vbCrLf & _
                    "This Month does not exist")
                ' Unknown month names give this fixed value instead of a year*100+month number.
                iDate = 200000
        End Select

        Return iDate

    End Function

    ''' <summary>
    ''' Builds today's year*100+month value the same way as ASA_DateToNumeric and passes the
    ''' difference with the expiry value to ASAWarning, along with the original date text for
    ''' display.
    ''' </summary>
    Private Sub ASAChecking(ByVal sDate As String, ByVal UniqueMAC As String, ByVal UniqueASAPass As String, ByVal UnitNum As Integer)
        Dim iDateToday As Integer
        Dim iYear As Integer
        Dim iMonth As Integer
        ' Example within one year: expiry month 5 and current month 4 give a difference of 1,
        ' which ASAWarning treats as the two-month window; the same month gives 0.
        iYear = System.DateTime.Today.Year() * 100
        iMonth = System.DateTime.Today.Month()
        iDateToday = iYear + iMonth

        Dim iDateExp As Integer
        iDateExp = ASA_DateToNumeric(sDate)
        ASAWarning(sDate, iDateExp - iDateToday, UniqueMAC, UniqueASAPass, UnitNum)

    End Sub

    ''' <summary>
    ''' Shows at most one ASA dialog per call, chosen by remainTime: exactly 1 uses the "Two Month
    ''' Warning" value, 0 uses "One Month Warning", any negative value uses "Expiration Warning",
    ''' and anything above 1 shows nothing. Each value lives in a registry key per MAC address and
    ''' ASA password, created on first use. Every error, including registry access failures, ends in
    ''' a message box.
    ''' </summary>
    Private Sub ASAWarning(ByVal ExpDate As String, ByVal remainTime As Integer, ByVal UniqueMAC As String, ByVal UniqueASAPass As String, ByVal UnitNum As Integer)
        Try
            Dim frmAsaWarning As frmASAExpirationWarning


            Dim MACAddr As String
            Dim ASAPass As String

            ' Holds text, not a Boolean: "New", "True" or "False".
            Dim bShowWarning As String

            Dim RegMiroria As RegistryKey
            Dim RegWarning As RegistryKey
            Dim RegMAC As RegistryKey
            Dim RegASAPass As RegistryKey
            MACAddr = UniqueMAC
            ASAPass = UniqueASAPass
            ' CreateSubKey opens a key or creates it, so once these four calls succeed the chain
            ' root, sub-root, MAC, password exists. Writing under HKEY_LOCAL_MACHINE requires
            ' write access to that hive.
            RegMiroria = Registry.LocalMachine.CreateSubKey _
                (REG_KEY_ROOT)
            RegWarning = RegMiroria.CreateSubKey _
                (REG_KEY_SUB_ROOT)
            RegMAC = RegWarning.CreateSubKey _
                (MACAddr)
            RegASAPass = RegMAC.CreateSubKey _
                (ASAPass)

            ' Integer comparison, so only a difference of exactly 1 takes this branch.
            If remainTime > 0 And remainTime <= 1 Then
                ' A missing value reads as "New". For a new entry, the dialog shows only when the
                ' ASA expiration parameter differs, ignoring case, from the firmware release
                ' parameter. Equal strings suppress it without storing anything, so the same test
                ' runs again on the next connect.
                bShowWarning = CType(RegASAPass.GetValue("Two Month Warning", "New"), String)

                If bShowWarning = "New" Then
                    If APIInterface.Parameter("FaderASAExpiration", UnitNum).ToLower = APIInterface.Parameter("FaderFramewareRelease", UnitNum).ToLower Then
                        ' CType(False, String) is the text "False", the same text SetValue stores
                        ' below.
                        bShowWarning = CType(CType(False, String), String)
                    Else
                        bShowWarning = CType(CType(True, String), String)
                    End If
                End If

                If bShowWarning = CType(CType(True, String), String) Then


                    ' With several units, the message names the unit counted from 1.
                    If MainMod.NumberOfUnits > 1 Then
                        frmAsaWarning = New frmASAExpirationWarning( _
                            "Annual Service Agreement(ASA) of Unit " & CStr(UnitNum + 1) & " will be expired in less than 2 months.", _
                            "After expiration date, the SR5500 will no longer be covered by a maintenance agreement." & vbCrLf & _
                            "This will not effect the performance of the instrument.", _
                            "Expiration Date:   " & ExpDate)

                    Else
                        frmAsaWarning = New frmASAExpirationWarning( _
                            "Annual Service Agreement(ASA) will be expired in less than 2 months.", _
                            "After expiration date, the SR5500 will no longer be covered by a maintenance agreement." & vbCrLf & _
                            "This will not effect the performance of the instrument.", _
                            "Expiration Date:   " & ExpDate)

                    End If

                    ' After the modal dialog, the stored value is the negation of the do-not-show
                    ' box: "True" keeps this warning on, and "False" silences it for this MAC and
                    ' password until ClearASAWarning removes the key.
                    frmAsaWarning.ShowDialog()
                    'Store Register
                    RegASAPass.SetValue("Two Month Warning", CStr(CType(Not CType(frmAsaWarning.chkbDoNotShow.Checked, Boolean), String)))
                    frmAsaWarning.Dispose()

                End If

            ElseIf remainTime = 0 Then
                ' Same logic as the two-month branch, with its own registry value, so dismissing
                ' one window does not silence the others.
                bShowWarning = CType(RegASAPass.GetValue("One Month Warning", "New"), String)
                If bShowWarning = "New" Then
                    If APIInterface.Parameter("FaderASAExpiration", UnitNum).ToLower = APIInterface.Parameter("FaderFramewareRelease", UnitNum).ToLower Then
                        bShowWarning = CType(CType(False, String), String)
                    Else
                        bShowWarning = CType(CType(True, String), String)
                    End If
                End If

                If bShowWarning = CType(CType(True, String), String) Then
                    If MainMod.NumberOfUnits > 1 Then
                        frmAsaWarning = New frmASAExpirationWarning( _
                            "Annual Service Agreement(ASA) of Unit " & CStr(UnitNum + 1) & " will be expired at the end of the month.", _
                            "After expiration date, the SR5500 will no longer be covered by a maintenance agreement." & vbCrLf & _
                            "This will not effect the performance of the instrument.", _
                            "Expiration Date:   " & ExpDate)
                    Else
                        frmAsaWarning = New frmASAExpirationWarning( _
                            "Annual Service Agreement(ASA) will be expired at the end of the month.", _
                            "After expiration date, the SR5500 will no longer be covered by a maintenance agreement." & vbCrLf & _
                            "This will not effect the performance of the instrument.", _
                            "Expiration Date:   " & ExpDate)

                    End If

                    frmAsaWarning.ShowDialog()
                    'Store Register
                    RegASAPass.SetValue("One Month Warning", CStr(CType(Not CType(frmAsaWarning.chkbDoNotShow.Checked, Boolean), String)))

                    frmAsaWarning.Dispose()

                End If

            ElseIf remainTime < 0 Then
                ' Any negative difference, however large, uses the expiration value.
                bShowWarning = CType(RegASAPass.GetValue("Expiration Warning", "New"), String)
                If bShowWarning = "New" Then
                    If APIInterface.Parameter("FaderASAExpiration", UnitNum).ToLower = APIInterface.Parameter("FaderFramewareRelease", UnitNum).ToLower Then
                        bShowWarning = CType(CType(False, String), String)
                    Else
                        bShowWarning = CType(CType(True, String), String)
                    End If
                End If

                If bShowWarning = CType(CType(True, String), String) Then

                    If MainMod.NumberOfUnits > 1 Then
                        frmAsaWarning = New frmASAExpirationWarning( _
                            "Annual Service Agreement(ASA) of Unit " & CStr(UnitNum + 1) & " is expired.", _
                            "The SR5500 will no longer be covered by a maintenance agreement." & vbCrLf & _
                            "This will not effect the performance of the instrument.", _
                            "Expiration Date:   " & ExpDate)
                    Else
                        frmAsaWarning = New frmASAExpirationWarning( _
                            "Annual Service Agreement(ASA) is expired.", _
                            "The SR5500 will no longer be covered by a maintenance agreement." & vbCrLf & _
                            "This will not effect the performance of the instrument.", _
                            "Expiration Date:   " & ExpDate)

                    End If

                    frmAsaWarning.ShowDialog()
                    'Store Register
                    RegASAPass.SetValue("Expiration Warning", CStr(CType(Not CType(frmAsaWarning.chkbDoNotShow.Checked, Boolean), String)))
                    frmAsaWarning.Dispose()

                End If

            End If

        Catch excp1 As Exception
            MessageBox.Show(excp1.Message() + ControlChars.NewLine + excp1.StackTrace + ControlChars.NewLine + excp1.Source)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the whole warning subtree, which re-enables every stored dialog. DeleteSubKeyTree
    ''' throws ArgumentException if the subtree does not exist, and that is not caught here.
    ''' </summary>
    Friend Sub ClearASAWarning()
        Dim RegMiroria As RegistryKey
        RegMiroria = Registry.LocalMachine.CreateSubKey _
            (REG_KEY_ROOT)
        RegMiroria.DeleteSubKeyTree _
            (REG_KEY_SUB_ROOT)

    End Sub
    ''' <summary>
    ''' Clears the stored choices for one MAC address, including every password under it.
    ''' CreateSubKey recreates the parent keys if needed, but a missing MAC key still makes
    ''' DeleteSubKeyTree throw.
    ''' </summary>
    Friend Sub ClearASAWarning(ByVal UniqueMAC As String)
        Dim RegMiroria As RegistryKey
        Dim RegWarning As RegistryKey
        RegMiroria = Registry.LocalMachine.CreateSubKey _
        (REG_KEY_ROOT)
        RegWarning = RegMiroria.CreateSubKey _
            (REG_KEY_SUB_ROOT)
        RegWarning.DeleteSubKeyTree _
            (UniqueMAC)

    End Sub
    ''' <summary>
    ''' Clears the stored choices for one MAC and password pair only, with the same missing-key
    ''' behaviour as the other overloads.
    ''' </summary>
    Friend Sub ClearASAWarning(ByVal UniqueMAC As String, ByVal UniqueASAPass As String)
        Dim RegMiroria As RegistryKey
        Dim RegWarning As RegistryKey
        Dim RegMAC As RegistryKey

        RegMiroria = Registry.LocalMachine.CreateSubKey _
        (REG_KEY_ROOT)
        RegWarning = RegMiroria.CreateSubKey _
            (REG_KEY_SUB_ROOT)

        RegMAC = RegWarning.CreateSubKey _
            (UniqueMAC)
        RegMAC.DeleteSubKeyTree _
            (UniqueASAPass)

    End Sub

#End Region

End Class
