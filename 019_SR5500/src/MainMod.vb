' Starts the application and holds its process-wide state. That covers command-line handling,
' admitting one or more running instances, building the API wrapper, forms and per-unit helpers,
' and loading settings from the registry before the message loop and saving them after it. Main
' builds APIInterface first, then the main form, and only then calls RegistrySettingsLoad, because
' several setters used by the load push values into the API or call into MainForm. When
' Application.Run returns, each active unit's real-time server is aborted and RegistrySettingsSave
' writes the settings back under the same per-instance key. Several properties guard their field
' with a dedicated ReaderWriterLock: readers may overlap, and a writer gets exclusive access.
Imports Microsoft.Win32
Imports System.IO
Imports Miroria.TASCommunications
Imports System.Threading
Imports System.Reflection
Imports Miroria.WirelessChEmulator
Imports Miroria.Gen2.WirelessChEmulator

Public Module MainMod


    'Global Variables, Constants, and Enumerations
    Public Const NUM_OF_UNIT_SUPPORTED As Integer = 4   'This constant holds the value as maximum number of units supported in the TestKit
    Public Const NUM_OF_CH_SUPPORTED As Integer = 2     ' This Constant holds the total numbers of channels to be supported for 1 Unit

    ''' <summary>
    ''' The -amix command-line switch assigns this value to PasswordMultiInsSync after the registry
    ''' load, so it replaces whatever password was stored.
    ''' </summary>
    Public Const PASS_MULTI_INS_SYNC As String = "MultiInstSyncAct"
    ''' <summary>
    ''' When APIFrontPanelPassword is set to this value, or the stored value read at startup equals
    ''' it, the main form is told to launch the API front panel; any other value tells it not to.
    ''' </summary>
    Public Const PASS_API_FRONT_PANEL As String = "APIFrontPanel"
    Public Const APPLICATION_NAME As String = "SR5500 TestKit"
    ''' <summary>
    ''' Written with each unit's test-assistant settings on save. On load, a stored revision that
    ''' sorts lower as a string deletes that unit's test-assistant key; a missing value reads as
    ''' "0.00".
    ''' </summary>
    Private Const TEST_ASSISTANT_REG_REV As String = "1.02"

    ''' <summary>
    ''' Base for every registry key used here. Per-instance keys append the suffix built from the
    ''' command-line name and instance number, while the multi-instance password key and the API key
    ''' hang off this root without that suffix.
    ''' </summary>
    Friend Const REG_KEY_ROOT As String = "SOFTWARE\Miroria Communications\SR5500"
    ''' <summary>
    ''' Appended directly to REG_KEY_ROOT, so it names one sibling key shared by all instances, not
    ''' a subkey of any one instance.
    ''' </summary>
    Private Const REG_KEY_MULTI_INS_SYNC_PASS As String = "_MultiInsSyncPass"
    Private Const REG_Key_WINDOW_SIZE As String = "Window Size"
    Private Const REG_KEY_COMMUNICATION As String = "Communication"
    Private Const REG_KEY_HARDWARE_CONFIG As String = "Hardware Configuration"
    Private Const REG_KEY_SOFTWARE_CONFIG As String = "Software Configuration"
    Private Const REG_KEY_RECENT_FILES As String = "Recent Files"
    Private Const REG_KEY_DEBUG_SETTINGS As String = "Debug Settings"
    Private Const REG_KEY_TEST_ASSISTANT As String = "Test Assistant"
    Private Const REG_KEY_MY_IP_ADDRESS As String = "My IP"
    Private Const REG_KEY_NUM_OF_UNITS As String = "Number of Units"
    ''' <summary>
    ''' The Unit 1 key is created on load and save, but unit 0's settings are kept on the instance
    ''' key itself; units 1 to 3 use the Unit 2 to Unit 4 keys.
    ''' </summary>
    Private Const REG_KEY_UNIT_1 As String = "Unit 1 Info"
    Private Const REG_KEY_UNIT_2 As String = "Unit 2 Info"
    Private Const REG_KEY_UNIT_3 As String = "Unit 3 Info"
    Private Const REG_KEY_UNIT_4 As String = "Unit 4 Info"
    Private Const REG_KEY_DRIVE_TRACE As String = "Driver Trace"
    Private Const REG_KEY_COMM_LOG As String = "Communication Log"
    Private Const REG_KEY_MULTI_INS_SYNC_INFO As String = "MultiInsSyncInfo"
    Private Const REG_KEY_SYNC_ALL As String = "Sync All Units"


    Private m_File As clsFile
    ''' <summary>
    ''' VB array bounds give the upper index, so this has five slots, 0 to 4. Main fills all five,
    ''' and the registry code reads and writes slots 0 to 3.
    ''' </summary>
    Private m_TestAssistant(NUM_OF_UNIT_SUPPORTED) As clsTestManager
    Private m_frmMainForm As frmMain
    Private m_APIInterface As APIInterface

    ''' <summary>
    ''' Four entries, one per unit, indexed 0 to 3 through UnitColorCode.
    ''' </summary>
    Private m_UnitColorCode(NUM_OF_UNIT_SUPPORTED - 1) As System.Drawing.Color

    Private m_TableConfig As clsTableConfiguration
    Private m_TableConfigsummary As clsTableConfigurationSummary
    ''' <summary>
    ''' Five slots like m_TestAssistant, but Main only creates objects for 0 to 3, so slot 4 stays
    ''' Nothing.
    ''' </summary>
    Private m_ConfigOptions(NUM_OF_UNIT_SUPPORTED) As clsConfigOptions
    Private m_bSummaryViewEditable As Boolean

    Private m_bSyncDebug As Boolean = False

    Private m_sDebugPassword As String
    Private m_sMultiInsSyncPass As String
    Private m_bMultiInsSyncEnable As Boolean
    Private m_bMultiInsSyncPrimary As Boolean
    Private m_bMultiInsSyncLastGroup As Boolean

    Private m_sAPIFrontPanelPassword As String

    Private m_sPathToDEETemplate As String

    ''' <summary>
    ''' DEE flags read and written through their properties; only IsDEEInPlayOnceMode is guarded by
    ''' a lock.
    ''' </summary>
    Private m_bIsDEEInPlayOnceMode As Boolean = True
    Private m_bIsDEEEnabled As Boolean = False

    'The variable to hold whether DEE Mode (Degraded Environment Emulator Mode) is enabled or not
    Private m_bAreWeInDEEMode As Boolean = False
    'The variable to hold the number of units which are active in DEE Mode
    Private m_iNumOfUnits As Integer = NUM_OF_UNIT_SUPPORTED

    ''' <summary>
    ''' These defaults hold until RegistrySettingsLoad assigns through the properties. That
    ''' assignment to SyncAfterConnection also sends a sync or unsync command to the API.
    ''' </summary>
    Private m_bSyncAfterConnection As Boolean = True
    Private m_bPlayPauseStopAll As Boolean = True

    ''' <summary>
    ''' Guarded by NumDEEStates_ReadWriteLock and reached through the NumDEEStates property.
    ''' </summary>
    Private m_iNumDEEStates As Integer

    ''' <summary>
    ''' Main window bounds, loaded from and saved to the Window Size key. They are Friend, so other
    ''' code in the assembly reads and updates them directly, without a property.
    ''' </summary>
    Friend m_windowLeft As Integer
    Friend m_windowTop As Integer
    Friend m_windowWidth As Integer
    Friend m_windowHeight As Integer

    ''' <summary>
    ''' Replaced at startup by the IP of this PC registry value, whose default is this same literal,
    ''' and saved back on exit.
    ''' </summary>
    Private m_sIPOfThisMachine As String = "192.168.0.45"
    ''' <summary>
    ''' 0 when this is the only running process; otherwise calcInstanceNum sets it. It feeds the
    ''' registry key suffix and offsets the default window position.
    ''' </summary>
    Private m_iInstanceNum As Integer = 0
    ''' <summary>
    ''' The "-1" string means no registry name came from the command line. Otherwise it holds "_"
    ''' plus the supplied name, which becomes part of the per-instance registry key.
    ''' </summary>
    Private m_iAssignedRegisterName As String = "-1"
    Private m_bDebugActive As Boolean = False

    Private m_bCoupledParmMessageEnabled As Boolean = False
    ''' <summary>
    ''' Main sets this True while it writes default API parameters and sets it back to False before
    ''' the main form is created.
    ''' </summary>
    Private m_IgnoreCoupledParamMessage As Boolean = False
    Private m_IgnoreCoupledParamSuiteMessage As Boolean = True

    ''' <summary>
    ''' Driver trace window bounds, reached as a group through DriveTraceLocation and persisted
    ''' under the Driver Trace key.
    ''' </summary>
    Private m_DriverTraceLeft As Integer
    Private m_DriverTraceTop As Integer
    Private m_DriverTraceWidth As Integer
    Private m_DriverTraceHeight As Integer

    ''' <summary>
    ''' Communication log window bounds, reached as a group through CommLogLocation and persisted
    ''' under the Communication Log key.
    ''' </summary>
    Private m_CommLogLeft As Integer
    Private m_CommLogTop As Integer
    Private m_CommLogWidth As Integer
    Private m_CommLogHeight As Integer
    Private m_bDebugRealTimeThreadElapsTime As Boolean = False

    Friend m_MainFormIsOpen As Boolean = True '" This variable is used to know wither the MainGUI window is closed or not"
    Friend m_ProgressbarVal As Integer
    Friend m_ProgressbarLable As String
    Friend m_PlayerState As Integer

    Private m_SummaryCurrentView As eSummaryCurrentView
    ''' <summary>
    ''' One value per unit, filled by Main from channel index 1 of each unit. The property hands out
    ''' the array reference itself, so callers that change an element change this array.
    ''' </summary>
    Private m_dblCh2CrestFactoe(NUM_OF_UNIT_SUPPORTED - 1) As Double
    Private m_bCorrCoefSysBase As Boolean = True
    Private m_bCorrCoefSysType As String = "Envelope"

    'Thread safety lock objects
    Private AreWeInDEEMode_ReadWriteLock As New System.Threading.ReaderWriterLock
    ''' <summary>
    ''' Each lock guards exactly one property. Acquisitions wait with Timeout.Infinite, so a held
    ''' writer lock blocks other readers and writers until its Finally block releases it.
    ''' </summary>
    Private NumberOfUnits_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private NumDEEStates_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private UILock_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private LockView_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private PlayerState_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private IsMainFormOpen_ReadWriteLock As New System.Threading.ReaderWriterLock
    Private IsDEEInPlayOnceMode_ReadWriteLock As New System.Threading.ReaderWriterLock

    ''' <summary>
    ''' Lets CommLogLocation and DriveTraceLocation move four bounds in one assignment; being a
    ''' structure, it is passed by value.
    ''' </summary>
    Friend Structure WindowLocation
        Public Top As Integer
        Public Left As Integer
        Public Width As Integer
        Public Height As Integer
    End Structure

    Public Enum eSummaryCurrentView As Integer
        FaderView = 0
        InterfererView = 1
    End Enum

#Region "Main Properties"
    Friend Property CoupledParamMessageIgnoreCopletely() As Boolean
        Get
            Return m_IgnoreCoupledParamMessage
        End Get
        Set(ByVal Value As Boolean)
            m_IgnoreCoupledParamMessage = Value
        End Set
    End Property

    Friend Property CoupledParamSuiteMessageIgnore() As Boolean
        Get
            Return m_IgnoreCoupledParamSuiteMessage
        End Get
        Set(ByVal Value As Boolean)
            m_IgnoreCoupledParamSuiteMessage = Value
        End Set
    End Property

    Public ReadOnly Property InstanceNum() As Integer
        Get
            Return m_iInstanceNum
        End Get
    End Property

    Public Property SummaryCurrentView() As eSummaryCurrentView
        Get
            Return m_SummaryCurrentView
        End Get
        Set(ByVal Value As eSummaryCurrentView)
            m_SummaryCurrentView = Value
        End Set
    End Property

    ''' <summary>
    ''' Valid indexes are 0 to 4, but only 0 to 3 hold objects after Main runs.
    ''' </summary>
    Public ReadOnly Property ConfigOptions(ByVal iUnitNum As Integer) As clsConfigOptions
        Get
            Return m_ConfigOptions(iUnitNum)
        End Get
    End Property

    Private ReadOnly Property AssignedRegistryName() As String
        Get
            Return m_iAssignedRegisterName
        End Get
    End Property

    ''' <summary>
    ''' Indexes 0 to 4 all hold a clsTestManager after Main; the registry code uses only 0 to 3.
    ''' </summary>
    Public ReadOnly Property TestAssistant(ByVal iUnitNum As Integer) As clsTestManager
        Get
            Return m_TestAssistant(iUnitNum)
        End Get
    End Property

    Public ReadOnly Property FileManager() As clsFile
        Get
            Return m_File
        End Get
    End Property


    ''' <summary>
    ''' Gets and Sets whether the Synchronize All setting is to be enable.
    ''' </summary>
    ''' <remarks>
    ''' If SyncAfterConnection is False, Channel will not be synched after a connection is established.
    ''' If it is set to True, the command is sent to the API to enable Channel Sync
    ''' </remarks>
    Public Property SyncAfterConnection() As Boolean
        Get
            Return m_bSyncAfterConnection
        End Get
        Set(ByVal Value As Boolean)
            ' Every assignment, including the one made during RegistrySettingsLoad, sends a
            ' command through m_APIInterface, so the API object must exist before this property is
            ' set.
            m_bSyncAfterConnection = Value
            If m_bSyncAfterConnection Then
                m_APIInterface.SuiteSync()
            Else
                m_APIInterface.SuiteUnsync()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets and Sets whether the Play/Pause All option is enabled.
    ''' </summary>
    ''' <remarks>
    ''' This option is used to determine if multiple units are to be played through the Test Player.  This capability is unique for Units but the API will only play one unit at a time.
    ''' If PlayPauseStopAll is set to False, Play/Pause/Stop commands will not be sent to any units except the selected unit.
    ''' If it is set to True, the command is sent to ALL units in the configuration.
    ''' </remarks>
    Public Property PlayPauseStopAll() As Boolean
        Get
            Return m_bPlayPauseStopAll
        End Get
        Set(ByVal Value As Boolean)
            ' Only stored here; nothing in this module sends commands to units based on it.
            m_bPlayPauseStopAll = Value
        End Set
    End Property
    ''' <summary>
    ''' The variable to hold whether DEE Mode (Degraded Environment Emulator Mode) is enabled or not
    ''' </summary>
    ''' <remarks></remarks>
    Public Property AreWeInDEEMode() As Boolean
        Get
            ' The reader lock lets concurrent reads overlap. The Finally block releases it even
            ' though the Return leaves the Try first.
            AreWeInDEEMode_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_bAreWeInDEEMode
            Finally
                AreWeInDEEMode_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal Value As Boolean)
            ' The writer lock waits for all current readers to release before the field changes.
            AreWeInDEEMode_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                m_bAreWeInDEEMode = Value
            Finally
                AreWeInDEEMode_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property


    Public Property IsMainFormOpen() As Boolean
        Get
            ' Guards the flag that UILock's setter checks before it touches the form.
            IsMainFormOpen_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_MainFormIsOpen
            Finally
                IsMainFormOpen_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal Value As Boolean)
            IsMainFormOpen_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                m_MainFormIsOpen = Value
            Finally
                IsMainFormOpen_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The Variable that holds the IPAddress of the machine on which this instance of the TestKit is running
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IPOfThisMachine() As String
        Get
            Return m_sIPOfThisMachine
        End Get
        Set(ByVal Value As String)
            m_sIPOfThisMachine = Value
        End Set
    End Property
    ''' <summary>
    ''' The Varible to hold the number of DEE states
    ''' </summary>
    ''' <remarks></remarks>
    Public Property NumDEEStates() As Integer
        Get
            ' Same reader/writer pattern as AreWeInDEEMode, with a lock of its own so it does not
            ' contend with other flags.
            NumDEEStates_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_iNumDEEStates
            Finally
                NumDEEStates_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal Value As Integer)
            NumDEEStates_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                m_iNumDEEStates = Value
            Finally
                NumDEEStates_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The variale to hold the Path to DEE template
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PathToDEETemplate() As String
        Get
            Return m_sPathToDEETemplate
        End Get
        Set(ByVal Value As String)
            m_sPathToDEETemplate = Value
        End Set
    End Property
    ''' <summary>
    ''' This will return whether the DEE states are going to be played using Real Time mode or Play once mode
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsDEEInPlayOnceMode() As Boolean
        Get
            ' Locked like the other DEE state, so a reader never overlaps a writer of this flag.
            IsDEEInPlayOnceMode_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_bIsDEEInPlayOnceMode
            Finally
                IsDEEInPlayOnceMode_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal Value As Boolean)
            IsDEEInPlayOnceMode_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                m_bIsDEEInPlayOnceMode = Value
            Finally
                IsDEEInPlayOnceMode_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    Public Property IsDEEEnabled() As Boolean
        Get
            Return m_bIsDEEEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_bIsDEEEnabled = Value
        End Set
    End Property

    Public ReadOnly Property TableConfig() As clsTableConfiguration
        Get
            Return m_TableConfig
        End Get
    End Property
    Public ReadOnly Property TableConfigsummary() As clsTableConfigurationSummary
        Get
            Return m_TableConfigsummary
        End Get
    End Property

    Public Property memoCh2CrestFactor() As Double()
        Get
            Return m_dblCh2CrestFactoe
        End Get
        Set(ByVal value As Double())
            m_dblCh2CrestFactoe = value
        End Set
    End Property

    ''' <summary>
    ''' Copies the four fields into a new structure. Because WindowLocation is a value type,
    ''' changing a field on the returned copy does not change the stored bounds; assign the whole
    ''' structure back instead.
    ''' </summary>
    Friend Property CommLogLocation() As WindowLocation
        Get
            Dim wl As WindowLocation

            wl.Left = m_CommLogLeft
            wl.Top = m_CommLogTop
            wl.Width = m_CommLogWidth
            wl.Height = m_CommLogHeight

            Return wl
        End Get
        Set(ByVal Value As WindowLocation)
            m_CommLogLeft = Value.Left
            m_CommLogTop = Value.Top
            m_CommLogWidth = Value.Width
            m_CommLogHeight = Value.Height
        End Set
    End Property

    ''' <summary>
    ''' Same copy-in and copy-out behaviour as CommLogLocation, over the driver trace fields.
    ''' </summary>
    Friend Property DriveTraceLocation() As WindowLocation
        Get
            Dim wl As WindowLocation

            wl.Left = m_DriverTraceLeft
            wl.Top = m_DriverTraceTop
            wl.Width = m_DriverTraceWidth
            wl.Height = m_DriverTraceHeight

            Return wl
        End Get
        Set(ByVal Value As WindowLocation)
            m_DriverTraceLeft = Value.Left
            m_DriverTraceTop = Value.Top
            m_DriverTraceWidth = Value.Width
            m_DriverTraceHeight = Value.Height
        End Set
    End Property

    Friend Property NumberOfUnits() As Integer
        Get
            NumberOfUnits_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_iNumOfUnits
            Finally
                NumberOfUnits_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal Value As Integer)
            ' The writer lock is held across the API calls below, so readers of NumberOfUnits wait
            ' until all four IsActiveInSuite flags have been written.
            NumberOfUnits_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                m_iNumOfUnits = Value

                ' The count turns into per-unit flags for units 0 to 3. For example, 2 sets units
                ' 0 and 1 to "True" and units 2 and 3 to "False".
                Select Case m_iNumOfUnits
                    Case 1
                        m_APIInterface.Parameter("IsActiveInSuite", 0) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 1) = "False"
                        m_APIInterface.Parameter("IsActiveInSuite", 2) = "False"
                        m_APIInterface.Parameter("IsActiveInSuite", 3) = "False"
                    Case 2
                        m_APIInterface.Parameter("IsActiveInSuite", 0) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 1) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 2) = "False"
                        m_APIInterface.Parameter("IsActiveInSuite", 3) = "False"
                    Case 3
                        m_APIInterface.Parameter("IsActiveInSuite", 0) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 1) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 2) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 3) = "False"
                    Case 4
                        m_APIInterface.Parameter("IsActiveInSuite", 0) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 1) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 2) = "True"
                        m_APIInterface.Parameter("IsActiveInSuite", 3) = "True"
                    ' A count of 0, a negative count, or more than 4 throws ApplicationException;
                    ' the Finally block still releases the writer lock.
                    Case Else
                        Throw New ApplicationException("Numer of the selected units is greater than the available units in the API")
                End Select
            Finally
                NumberOfUnits_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Indexes 0 to 3 only; the backing array has four elements.
    ''' </summary>
    Friend Property UnitColorCode(ByVal iUnitNum As Integer) As System.Drawing.Color
        Get
            Return m_UnitColorCode(iUnitNum)
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_UnitColorCode(iUnitNum) = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes go straight to MainForm, so the form must exist whenever this is used.
    ''' </summary>
    Friend Property UILock() As Boolean
        Get
            UILock_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return MainForm.UILock
            Finally
                UILock_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get

        Set(ByVal Value As Boolean)
            UILock_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                ' Only a real change is passed to the form, and only while IsMainFormOpen is True;
                ' otherwise the assignment is dropped.
                If MainForm.UILock <> Value Then
                    ' Takes the IsMainFormOpen reader lock while the UILock writer lock is held,
                    ' so the locks are always taken in that order.
                    If Mainmod.IsMainFormOpen Then
                        MainForm.UILock = Value
                    End If

                End If
            Finally
                UILock_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The optional argument goes to the form's LockView for both get and set; it defaults to True.
    ''' </summary>
    Friend Property LockView(Optional ByVal LockSwitchUnits As Boolean = True) As Boolean
        Get
            LockView_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return MainForm.LockView(LockSwitchUnits)
            Finally
                LockView_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get

        Set(ByVal Value As Boolean)
            LockView_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                MainForm.LockView(LockSwitchUnits) = Value
            Finally
                LockView_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

#End Region

#Region "Main.vb Methods"
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment. The Integer becomes the process exit code:
    ''' 1 when another instance blocks start-up or instance numbering fails, and 0 after a normal
    ''' shutdown.
    ''' </summary>
    <STAThread()> _
    Public Function Main(ByVal CmdArgs As String()) As Integer

        Dim bAutomationMultiInstanceOK As Boolean = False
        Dim bAutomationMultiInstanceXOK As Boolean = False

        ' With one argument, -ami or -amix (case ignored through LCase) allow extra instances, and
        ' -amix also sets the sync password; any other single argument becomes the registry name.
        ' With two arguments, the first must be -ami or -amix and the second is the name; other
        ' pairs are ignored. An empty array has upper bound -1 and matches neither branch.
        If Not CmdArgs Is Nothing Then
            If CmdArgs.GetUpperBound(0) = 0 Then
                If LCase(CmdArgs(0)) = "-ami" Then
                    bAutomationMultiInstanceOK = True
                ElseIf LCase(CmdArgs(0)) = "-amix" Then
                    bAutomationMultiInstanceOK = True
                    bAutomationMultiInstanceXOK = True
                Else
                    ' The name becomes a suffix on the registry root. For example, LabA selects
                    ' "SOFTWARE\Miroria Communications\SR5500_LabA".
                    m_iAssignedRegisterName = "_" + CmdArgs(0)
                    ' cmdArg not validate
                End If
            ElseIf CmdArgs.GetUpperBound(0) = 1 Then
                If LCase(CmdArgs(0)) = "-ami" Then
                    bAutomationMultiInstanceOK = True
                    m_iAssignedRegisterName = "_" + CmdArgs(1)
                ElseIf LCase(CmdArgs(0)) = "-amix" Then
                    bAutomationMultiInstanceOK = True
                    bAutomationMultiInstanceXOK = True
                    m_iAssignedRegisterName = "_" + CmdArgs(1)
                End If
            End If
        End If

        'Check for previous instance and shutdown and return if had some Exception
        Dim pList() As Process = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)

        ' The process list includes this process, so an upper bound of 0 means no other process
        ' with this name is running.
        If pList.GetUpperBound(0) = 0 Then
            ' no previous instance
            m_iInstanceNum = 0
        Else
            ' Without -ami or -amix, a second copy tries to bring the window titled with the
            ' application name to the front. It shows the refusal message only if that fails, and
            ' exits with 1 either way.
            If Not bAutomationMultiInstanceOK Then
                Try
                    AppActivate("SR5500 TestKit")
                Catch ex As Exception
                    MsgBox("Running multiple instances of SR5500 TestKit is not allowed.")
                End Try
                Return 1
            Else
                ' RegistrySettingsLoad later reads IsMultiInsSyncPrimary from the registry,
                ' default True, and assigns it to this same property, so the stored value replaces
                ' this one.
                isMultiInsSyncPrimary = False
                ' A False result means a window title held a non-numeric index; the message was
                ' already shown, so start-up stops with exit code 1.
                If Not calcInstanceNum(pList, m_iInstanceNum) Then
                    Return 1
                End If
            End If
        End If
        ' DoEvents pumps pending messages so the splash window paints before the slower set-up
        ' below.
        Dim frmSplashForm As New SR5500.frmSplash
        frmSplashForm.Show()
        Application.DoEvents()

        'Suppress the Coupled Parameter Message while the defaults are set
        m_IgnoreCoupledParamMessage = True

        ' Created before anything that sets or reads API parameters, including the property
        ' setters used during the registry load.
        m_APIInterface = New APIInterface

        Dim iChNum As Integer
        ' The loop runs over units 0 to 3, the last index in each call. For each unit it enables
        ' both path entries with CW modulation, sets both channels' output level to -60 and the
        ' interferer C/N ratio to 0, and creates that unit's options object.
        For iChNum = 0 To NUM_OF_UNIT_SUPPORTED - 1
            m_APIInterface.PathParameter("PathEnabled", 0, 0, iChNum) = "True"
            m_APIInterface.PathParameter("PathStatus", 0, 0, iChNum) = APIConv.ModTypeToString(Miroria.WirelessChEmulator.ModulationType.gmtCW)
            m_APIInterface.PathParameter("PathEnabled", 0, 1, iChNum) = "True"
            m_APIInterface.PathParameter("PathStatus", 0, 1, iChNum) = APIConv.ModTypeToString(Miroria.WirelessChEmulator.ModulationType.gmtCW)
            m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, iChNum) = "-60"
            m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, iChNum) = "-60"
            m_APIInterface.InterferenceParameter("InterfCNRatio", 0, iChNum) = "0"
            m_APIInterface.InterferenceParameter("InterfCNRatio", 1, iChNum) = "0"
            ' The channel parameter is converted implicitly to Double. The property getter returns
            ' the array itself, so this indexed assignment writes into m_dblCh2CrestFactoe.
            memoCh2CrestFactor(iChNum) = m_APIInterface.ChannelParameter("ChanCrestFactor", 1, iChNum)
            'The Main Configuration options
            m_ConfigOptions(iChNum) = New clsConfigOptions
        Next

        'Create Configuration Option Objects
        m_TableConfig = New clsTableConfiguration
        ' The summary object is built from the table configuration just created.
        m_TableConfigsummary = New clsTableConfigurationSummary(m_TableConfig)


        ' The file manager is handed the API's hardware manager.
        m_File = New clsFile(m_APIInterface.HardwareManager)

        ' Coupled-parameter messages are allowed again only after all defaults are in place.
        m_IgnoreCoupledParamMessage = False

        ' The form must exist before RegistrySettingsLoad, because that load calls the
        ' DebugPassword setter and launchAPIFrontPanel, both of which call MainForm.
        m_frmMainForm = New frmMain(m_File, m_APIInterface)
        m_TestAssistant(0) = New clsTestManager

        ' Together with slot 0 above, this fills all five slots, 0 to 4.
        For iChNum = 1 To NUM_OF_UNIT_SUPPORTED
            m_TestAssistant(iChNum) = New clsTestManager
        Next

        RegistrySettingsLoad()
        ' Runs after the load, so a -amix start overrides the password read from the shared
        ' registry key.
        If bAutomationMultiInstanceXOK Then
            PasswordMultiInsSync = PASS_MULTI_INS_SYNC
        End If
        ' Clears the dirty flag after the defaults and registry values have all been written
        ' through the API.
        m_APIInterface.IsDirty = False

        m_frmMainForm.Focus()
        frmSplashForm.Close()

        ' Application.Run blocks until the main form closes; the Catch blocks below handle only
        ' exceptions that escape the message loop.
        Try
            ' If check the exception is related to Out of Memory condition.
            System.Windows.Forms.Application.Run(m_frmMainForm)
        Catch ex As System.ExecutionEngineException
            ' Ignore
        Catch ex As System.OutOfMemoryException
            Try
                ' The form reference is dropped before the message dialog is shown, and the
                ' Finally block clears it again on every path.
                m_frmMainForm = Nothing
                Dim frmMessageForm As New frmMessage("Fatal Application Error", ex.ToString)
                frmMessageForm.ShowDialog()
                frmMessageForm = Nothing
            Catch ex1 As Exception
                Console.Write(ex1.ToString)
            End Try
        Catch ex As Exception
            Try
                Dim frmMessageForm As New frmMessage("Fatal Application Error", ex.ToString)
                frmMessageForm.ShowDialog()
                frmMessageForm = Nothing
            Catch ex2 As Exception
                Console.Write(ex2.ToString)
            End Try
        Finally
            m_frmMainForm = Nothing
        End Try
        ' Shutdown runs after the message loop ends. NumberOfUnits is read at this point, so only
        ' the units active now are aborted, and each abort has its own Try so one failure does not
        ' skip the rest.
        Try
            For iChNum = 0 To NumberOfUnits - 1
                Try
                    Console.WriteLine("******GUI(it's Closed at this point)******- > Enter Mainmod.AbortRTServet")
                    m_APIInterface.API.Unit(iChNum).AbortRTServer()
                Catch ex3 As Exception
                    Console.WriteLine("------GUI(it's Closed at this point)------- > Mainmod.AbortRTServet" & vbCrLf & ex3.ToString)
                End Try
            Next

            Console.WriteLine("******GUI(it's Closed at this point)******- > Enter RegistrySettingsSave()")
            ' RegistrySettingsSave has no Try of its own, so any registry or API error it raises
            ' lands in the Catch below.
            RegistrySettingsSave()

        Catch ex4 As Exception
            Console.WriteLine("------GUI(it's Closed at this point)------- > Exception " & vbCrLf & ex4.ToString)
            ' After the report, End stops the process at once, so Return 0 is never reached on
            ' this path.
            MessageBox.Show(ex4.Message, "Exception While closing the application", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End Try
        Console.WriteLine("******GUI(it's Closed at this point)******- > Enter Return 0")
        Return 0
    End Function
#End Region

    ''' <summary>
    ''' True when more than one process shares this process's name; this process itself is always
    ''' counted.
    ''' </summary>
    Private Function PrevInstance() As Boolean
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Property DebugPassword() As String
        Get
            Return m_sDebugPassword
        End Get
        Set(ByVal Value As String)
            m_sDebugPassword = Value
            ' Any value other than the fixed debug word turns debug mode off on the form and
            ' clears m_bDebugActive. MainForm must already exist when this is assigned.
            If m_sDebugPassword = "DEBUG" Then
                MainForm.setDebugMode(True)
                m_bDebugActive = True
            Else
                MainForm.setDebugMode(False)
                m_bDebugActive = False
            End If
        End Set
    End Property

    Public Property DebugRealTimeThreadElapsTime() As Boolean
        Get
            Return m_bDebugRealTimeThreadElapsTime
        End Get
        Set(ByVal Value As Boolean)
            m_bDebugRealTimeThreadElapsTime = Value
        End Set
    End Property


    ''' <summary>
    ''' Loaded from the shared password key with a default of "Disable", and overwritten under
    ''' -amix. RegistrySettingsSave does not write it back.
    ''' </summary>
    Friend Property PasswordMultiInsSync() As String
        Get
            Return m_sMultiInsSyncPass
        End Get
        Set(ByVal Value As String)
            m_sMultiInsSyncPass = Value
        End Set
    End Property
    Friend Property SummaryViewEditable() As Boolean
        Get
            Return m_bSummaryViewEditable
        End Get
        Set(ByVal Value As Boolean)
            m_bSummaryViewEditable = Value
        End Set
    End Property

    ''' <summary>
    ''' Persisted per instance under the MultiInsSyncInfo key, along with MultiInsSyncEnable and
    ''' isMultiInsSyncLastGroup.
    ''' </summary>
    Friend Property isMultiInsSyncPrimary() As Boolean
        Get
            Return m_bMultiInsSyncPrimary
        End Get
        Set(ByVal Value As Boolean)
            m_bMultiInsSyncPrimary = Value
        End Set
    End Property
    Friend Property isMultiInsSyncLastGroup() As Boolean
        Get
            Return m_bMultiInsSyncLastGroup
        End Get
        Set(ByVal Value As Boolean)
            m_bMultiInsSyncLastGroup = Value
        End Set
    End Property
    Friend Property MultiInsSyncEnable() As Boolean
        Get
            Return m_bMultiInsSyncEnable
        End Get
        Set(ByVal Value As Boolean)
            m_bMultiInsSyncEnable = Value
        End Set
    End Property

    Public Property SyncDebug() As Boolean
        Get
            Return m_bSyncDebug
        End Get
        Set(ByVal Value As Boolean)
            m_bSyncDebug = Value
        End Set
    End Property

    ''' <summary>
    ''' True only while DebugPassword holds the fixed debug word; it is refreshed on every
    ''' assignment to DebugPassword.
    ''' </summary>
    Friend ReadOnly Property DebugActive() As Boolean
        Get
            Return m_bDebugActive
        End Get
    End Property

    Public Property APIFrontPanelPassword() As String
        Get
            Return m_sAPIFrontPanelPassword
        End Get
        Set(ByVal Value As String)
            m_sAPIFrontPanelPassword = Value
            ' Every assignment tells the form whether to launch the front panel.
            ' RegistrySettingsLoad performs the same check itself after writing the field
            ' directly.
            If m_sAPIFrontPanelPassword = PASS_API_FRONT_PANEL Then
                MainForm.launchAPIFrontPanel(True)
            Else
                MainForm.launchAPIFrontPanel(False)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing before Main creates the form and again after Application.Run returns, so setters
    ''' that call into the form cannot be used at those times.
    ''' </summary>
    Public Property MainForm() As frmMain
        Get
            Return m_frmMainForm
        End Get
        Set(ByVal Value As frmMain)
            m_frmMainForm = Value
        End Set
    End Property

    Public Property APIInterface() As APIInterface
        Get
            Return m_APIInterface
        End Get
        Set(ByVal Value As APIInterface)
            m_APIInterface = Value
        End Set
    End Property

    Friend Property ProgressbarVal() As Integer
        Get
            Return m_ProgressbarVal
        End Get
        Set(ByVal Value As Integer)
            m_ProgressbarVal = Value
        End Set
    End Property

    Friend Property ProgressbarLabel() As String
        Get
            Return m_ProgressbarLable
        End Get
        Set(ByVal Value As String)
            m_ProgressbarLable = Value
        End Set
    End Property

    Friend Property PlayerState() As Integer
        Get
            PlayerState_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_PlayerState
            Finally
                PlayerState_ReadWriteLock.ReleaseReaderLock()
            End Try
        End Get
        Set(ByVal value As Integer)
            PlayerState_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)
            Try
                m_PlayerState = value
                ' The new state goes to the hardware manager while the writer lock is still held,
                ' so a reader never sees the field change before the hardware manager has been
                ' updated.
                m_APIInterface.HardwareManager.CurrentPlayerState = value
            Finally
                PlayerState_ReadWriteLock.ReleaseWriterLock()
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Reads settings from HKEY_LOCAL_MACHINE under a per-instance key. CreateSubKey opens the key
    ''' or creates it, so on a first run the defaults passed to GetValue are used. Everything runs
    ''' in one Try. The first failure therefore skips all later settings, which keep the values set
    ''' in Main, and the error is reported through MiroriaErrorMessage.
    ''' </summary>
    Private Sub RegistrySettingsLoad()
        Dim RegKeyTopLevel As Microsoft.Win32.RegistryKey
        Dim RegKeyDebugSettings As Microsoft.Win32.RegistryKey
        Dim RegKeyHardware As Microsoft.Win32.RegistryKey
        Dim RegKeyNumberOfUnits As Microsoft.Win32.RegistryKey
        Dim RegKeySyncAll As Microsoft.Win32.RegistryKey
        Dim RegKeyMyIPAddress As Microsoft.Win32.RegistryKey
        Dim RegKeyCommunication As Microsoft.Win32.RegistryKey
        Dim RegKeySyncDebug As Microsoft.Win32.RegistryKey
        Dim RegKeyTestAssistant As Microsoft.Win32.RegistryKey
        Dim RegKeyRecentFiles As Microsoft.Win32.RegistryKey
        Dim RegKeyMultiInsSync As Microsoft.Win32.RegistryKey
        Dim RegKeyMultiInsSyncPass As Microsoft.Win32.RegistryKey
        Dim RegKeyDriverTrace As Microsoft.Win32.RegistryKey
        Dim RegKeyConfigTable As Microsoft.Win32.RegistryKey
        Dim RegKeyCommLog As Microsoft.Win32.RegistryKey
        Dim regKeyUnit(NUM_OF_UNIT_SUPPORTED - 1) As Microsoft.Win32.RegistryKey

        Dim ValToUse As String = ""

        Try
            'The application is being run from the command line and a register name was passed.  Use this register name concatenated with an index.
            If m_iAssignedRegisterName = "-1" Then
                If m_iInstanceNum > 0 Then
                    ValToUse = "(" & m_iInstanceNum.ToString & ")"
                End If
            Else
                ValToUse = m_iAssignedRegisterName
                If m_iInstanceNum > 0 Then
                    ValToUse &= "(" & m_iInstanceNum.ToString & ")"
                End If
            End If

            ' The key sits beside the per-instance keys, so every instance reads the same stored
            ' password.
            RegKeyMultiInsSyncPass = Registry.LocalMachine.CreateSubKey(MainMod.REG_KEY_ROOT & REG_KEY_MULTI_INS_SYNC_PASS)

            PasswordMultiInsSync = RegKeyMultiInsSyncPass.GetValue("Password", "Disable")

            RegKeyTopLevel = Registry.LocalMachine.CreateSubKey(REG_KEY_ROOT & ValToUse)

            RegKeyMultiInsSync = RegKeyTopLevel.CreateSubKey(REG_KEY_MULTI_INS_SYNC_INFO)
            ' Stored values come back as Object and are converted implicitly to Boolean; on a
            ' first run the defaults given here are used.
            MultiInsSyncEnable = RegKeyMultiInsSync.GetValue("MultiInsSyncEnable", False)
            isMultiInsSyncPrimary = RegKeyMultiInsSync.GetValue("IsMultiInsSyncPrimary", True)
            isMultiInsSyncLastGroup = RegKeyMultiInsSync.GetValue("IsMultiInsSyncLastGroup", True)

            regKeyUnit(0) = RegKeyTopLevel.CreateSubKey(REG_KEY_UNIT_1)
            regKeyUnit(1) = RegKeyTopLevel.CreateSubKey(REG_KEY_UNIT_2)
            regKeyUnit(2) = RegKeyTopLevel.CreateSubKey(REG_KEY_UNIT_3)
            regKeyUnit(3) = RegKeyTopLevel.CreateSubKey(REG_KEY_UNIT_4)

            RegKeyNumberOfUnits = RegKeyTopLevel.CreateSubKey(REG_KEY_NUM_OF_UNITS)
            ' The string is converted implicitly to Integer. The setter pushes IsActiveInSuite
            ' flags to the API, so a stored value outside 1 to 4 throws and jumps to the outer
            ' Catch, skipping every later setting.
            NumberOfUnits = RegKeyNumberOfUnits.GetValue("Number Of Available Units", "1")

            ' Registry value names are not case-sensitive, so this writes back the same value that
            ' was just read.
            RegKeyNumberOfUnits.SetValue("Number of available units", NumberOfUnits)

            RegKeyMyIPAddress = RegKeyTopLevel.CreateSubKey(REG_KEY_MY_IP_ADDRESS)
            m_sIPOfThisMachine = RegKeyMyIPAddress.GetValue("IP of this PC", "192.168.0.45")

            ' Read from the shared API key, not the per-instance key. When no location is stored,
            ' the default is the executable's directory.
            Dim RegKeyAPI As RegistryKey = Registry.LocalMachine.CreateSubKey(REG_KEY_ROOT).CreateSubKey("API")
            m_sPathToDEETemplate = RegKeyAPI.GetValue("DEE Template Location", System.IO.Path.GetDirectoryName(Application.ExecutablePath))

            Dim RegKeyForm As Microsoft.Win32.RegistryKey
            RegKeyForm = RegKeyTopLevel.CreateSubKey(REG_Key_WINDOW_SIZE)

            Dim initialTop As String = "0"

            If m_iInstanceNum > 0 Then
                ' Offsets the default window position so that new instances do not stack exactly.
                ' For example, instance 2 gets Left and Top defaults of "60".
                initialTop = CStr(m_iInstanceNum * 30)
            End If
            m_windowLeft = RegKeyForm.GetValue("Left", initialTop)
            m_windowTop = RegKeyForm.GetValue("Top", initialTop)

            m_windowWidth = RegKeyForm.GetValue("Width", "1288")
            m_windowHeight = RegKeyForm.GetValue("Height", "778")


            RegKeyCommLog = RegKeyTopLevel.CreateSubKey(REG_KEY_COMM_LOG)
            m_CommLogLeft = RegKeyCommLog.GetValue("Left", "0")
            m_CommLogTop = RegKeyCommLog.GetValue("Top", "0")
            m_CommLogWidth = RegKeyCommLog.GetValue("Width", "1280")
            m_CommLogHeight = RegKeyCommLog.GetValue("Height", "112")

            RegKeyDriverTrace = RegKeyTopLevel.CreateSubKey(REG_KEY_DRIVE_TRACE)
            m_DriverTraceLeft = RegKeyDriverTrace.GetValue("Left", "0")
            m_DriverTraceTop = RegKeyDriverTrace.GetValue("Top", "112")
            m_DriverTraceWidth = RegKeyDriverTrace.GetValue("Width", "1280")
            m_DriverTraceHeight = RegKeyDriverTrace.GetValue("Height", "112")

            RegKeySyncAll = RegKeyTopLevel.CreateSubKey(REG_KEY_SYNC_ALL)
            ' "True" or "False" strings are converted to Boolean. The SyncAfterConnection setter
            ' immediately sends a sync or unsync command to the API.
            SyncAfterConnection = RegKeySyncAll.GetValue("Synchronize All", "True")
            PlayPauseStopAll = RegKeySyncAll.GetValue("Play All", "True")
            ' When nothing is stored, the suite correlation type defaults to the second entry in
            ' APIList.SuiteCorrTypeList.
            m_APIInterface.SuiteParamete("SuiteCorrType") = RegKeySyncAll.GetValue("Correlation Type", APIList.SuiteCorrTypeList()(1))

            RegKeySyncDebug = RegKeyTopLevel.CreateSubKey(REG_KEY_SOFTWARE_CONFIG)
            ' Goes through the DebugPassword setter, which needs MainForm, so this load must
            ' follow the form's creation.
            DebugPassword = RegKeySyncDebug.GetValue("Debug Password", "")
            ' The field is written directly, and the lines below repeat what the
            ' APIFrontPanelPassword setter would do.
            m_sAPIFrontPanelPassword = RegKeySyncDebug.GetValue("API Front Panel Password", "")
            If m_sAPIFrontPanelPassword = PASS_API_FRONT_PANEL Then
                MainForm.launchAPIFrontPanel(True)
            Else
                MainForm.launchAPIFrontPanel(False)

            End If

            ' Cleared first, so the list holds only what is read here.
            m_File.RecentFileList.Clear()
            RegKeyRecentFiles = RegKeyTopLevel.CreateSubKey(REG_KEY_RECENT_FILES)
            For i As Integer = 0 To m_File.MaxRecentFiles - 1
                ' GetValue with no default returns Nothing for a missing name, which VB treats as
                ' equal to "". Reading therefore stops at the first gap. For example, with five
                ' slots and files stored in 1 and 2, the list ends with two entries.
                Dim sCurRecentFile As String = RegKeyRecentFiles.GetValue("Recent File " & CStr(i + 1).ToString)
                If sCurRecentFile = "" Then
                    'There is nothing stored at this registry key 
                    Exit For
                Else
                    m_File.RecentFileList.Add(sCurRecentFile)
                End If
            Next

            RegKeyDebugSettings = RegKeyTopLevel.CreateSubKey(REG_KEY_DEBUG_SETTINGS)

            RegKeyConfigTable = RegKeyTopLevel.CreateSubKey("TableConfig")
            ' A stored "False" becomes CBool False and then True after Not. A missing value takes
            ' the default True and so yields False.
            For Each tGrouping As clsTableConfiguration.TableGroupings In System.Enum.GetValues(GetType(clsTableConfiguration.TableGroupings))
                'We are storing a negative value, so negate the second parameter
                m_TableConfig(tGrouping) = Not CBool(RegKeyConfigTable.GetValue(System.Enum.GetName(GetType(clsTableConfiguration.TableGroupings), tGrouping), True))
            Next

            For Each tGrouping As clsTableConfigurationSummary.TableGroupings In System.Enum.GetValues(GetType(clsTableConfigurationSummary.TableGroupings))
                'We are storing a negative value, so negate the second parameter
                m_TableConfigsummary(tGrouping) = Not CBool(RegKeyConfigTable.GetValue(System.Enum.GetName(GetType(clsTableConfiguration.TableGroupings), tGrouping), True))
            Next

            RegKeySyncDebug = RegKeyTopLevel.CreateSubKey(REG_KEY_SOFTWARE_CONFIG)
            ' Unit 0's options are read from the instance key itself, not from a Unit key.
            m_ConfigOptions(0).DisplayCoupledParameterMessage = RegKeySyncDebug.GetValue("Show Warning", True)
            m_ConfigOptions(0).IsAutoPlayOn = RegKeySyncDebug.GetValue("Player Autoplay", False)

            RegKeyCommunication = RegKeyTopLevel.CreateSubKey(REG_KEY_COMMUNICATION)
            ' The API's current address is the default, so a missing registry value leaves that
            ' address unchanged.
            Dim sIPAddress As String = RegKeyCommunication.GetValue("IP Address", m_APIInterface.CommParameter("IPAddress", 0))
            ' A separate Try lets a bad stored address be reported while loading carries on with
            ' the remaining settings.
            Try
                m_APIInterface.CommParameter("IPAddress", 0) = sIPAddress
            Catch ex As Exception
                Utilities.MiroriaErrorMessage(0, "An error occurred while recalling the IP Address from the registry and setting it in the API.  IP Address was '" & sIPAddress & "'", True, ex.ToString(), "")
            End Try


            RegKeyHardware = RegKeyTopLevel.CreateSubKey(REG_KEY_HARDWARE_CONFIG)

            RegKeyTestAssistant = RegKeyTopLevel.CreateSubKey(REG_KEY_TEST_ASSISTANT)
            ' A string comparison, which works for revisions of the same width. For example,
            ' "1.01" < "1.02" deletes the key, and a missing value, "0.00", also deletes it.
            If CStr(RegKeyTestAssistant.GetValue("TestAssistantRegRev", "0.00")) < TEST_ASSISTANT_REG_REV Then
                RegKeyTopLevel.DeleteSubKey(REG_KEY_TEST_ASSISTANT)
            End If
            ' Technology defaults to 0 and User_Equipment to -1. The carrier frequencies the test
            ' manager then reports are pushed to channels 0 and 1 of unit 0.
            m_TestAssistant(0).Technology = RegKeyTestAssistant.GetValue("Technology", 0)
            m_TestAssistant(0).UserEquip = RegKeyTestAssistant.GetValue("User_Equipment", -1)
            m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, 0) = m_TestAssistant(0).CarrierFreq(0).ToString
            m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, 0) = m_TestAssistant(0).CarrierFreq(1).ToString

            Dim ChNum As Integer
            ' Units 1 to 3 read the same settings from their Unit subkeys; RegKeyTopLevel is
            ' reused to point at each unit key in turn.
            For ChNum = 1 To NUM_OF_UNIT_SUPPORTED - 1
                RegKeyTopLevel = regKeyUnit(ChNum)

                RegKeySyncDebug = RegKeyTopLevel.CreateSubKey(REG_KEY_SOFTWARE_CONFIG)
                m_ConfigOptions(ChNum).DisplayCoupledParameterMessage = RegKeySyncDebug.GetValue("Show Warning", True)
                m_ConfigOptions(ChNum).IsAutoPlayOn = RegKeySyncDebug.GetValue("Player Autoplay", False)

                RegKeyCommunication = RegKeyTopLevel.CreateSubKey(REG_KEY_COMMUNICATION)
                sIPAddress = RegKeyCommunication.GetValue("IP Address", m_APIInterface.CommParameter("IPAddress", ChNum))
                Try
                    m_APIInterface.CommParameter("IPAddress", ChNum) = sIPAddress
                Catch ex As Exception
                    Utilities.MiroriaErrorMessage(ChNum, "An error occurred while recalling the IP Address from the registry and setting it in the API.  IP Address was '" & sIPAddress & "'", True, ex.ToString(), "")
                End Try

                RegKeyHardware = RegKeyTopLevel.CreateSubKey(REG_KEY_HARDWARE_CONFIG)

                RegKeyTestAssistant = RegKeyTopLevel.CreateSubKey(REG_KEY_TEST_ASSISTANT)

                'Updated the TEST_ASSISTANT_REG_REV so the user only gets a warning on the first run.
                'Now the user gets the warning message again when the registry is deleted.
                If CStr(RegKeyTestAssistant.GetValue("TestAssistantRegRev", "0.00")) < TEST_ASSISTANT_REG_REV Then
                    RegKeyTopLevel.DeleteSubKey(REG_KEY_TEST_ASSISTANT)
                End If
                m_TestAssistant(ChNum).Technology = RegKeyTestAssistant.GetValue("Technology", 0)
                m_TestAssistant(ChNum).UserEquip = RegKeyTestAssistant.GetValue("User_Equipment", -1)
                m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, ChNum) = m_TestAssistant(ChNum).CarrierFreq(0).ToString
                m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, ChNum) = m_TestAssistant(ChNum).CarrierFreq(1).ToString
            Next ChNum

        Catch ex As Exception
            ' -1 is passed as the unit index for this whole-load error; the per-address errors
            ' above pass the unit number instead.
            Utilities.MiroriaErrorMessage(-1, "modMainMod.RegistrySettingsLoad:  An error occurred while loading registiry information.", True, ex.ToString, "")
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors RegistrySettingsLoad key for key under the same per-instance key. It has no Try, so
    ''' the first failure stops all later writes and propagates to Main's shutdown handler.
    ''' </summary>
    Private Sub RegistrySettingsSave()
        Dim iChNum As Integer

        Dim RegKeyUnitTopLevel As Microsoft.Win32.RegistryKey
        Dim RegKeySyncDebug As Microsoft.Win32.RegistryKey
        Dim RegKeyCommunication As Microsoft.Win32.RegistryKey
        Dim RegKeyHardware As Microsoft.Win32.RegistryKey
        Dim RegKeyMultiInsSync As Microsoft.Win32.RegistryKey
        Dim RegKeyMultiInsSyncPass As Microsoft.Win32.RegistryKey

        Dim RegKeyTestAssistant As Microsoft.Win32.RegistryKey
        Dim RegKeyNumberOfUnits As Microsoft.Win32.RegistryKey
        Dim RegKeyWindowSize As Microsoft.Win32.RegistryKey
        Dim RegKeySyncAll As Microsoft.Win32.RegistryKey
        Dim RegKeyRecentFiles As Microsoft.Win32.RegistryKey
        Dim RegKeyMyIPAddress As Microsoft.Win32.RegistryKey
        Dim RegKeyDriverTrace As Microsoft.Win32.RegistryKey
        Dim RegKeyCommLog As Microsoft.Win32.RegistryKey
        Dim RegKeyConfigTable As Microsoft.Win32.RegistryKey
        Dim regKeyUnit(NUM_OF_UNIT_SUPPORTED - 1) As Microsoft.Win32.RegistryKey

        Dim ValToUse As String = ""

        ' Must match the suffix rule in RegistrySettingsLoad, or the next start would read a
        ' different key.
        If m_iAssignedRegisterName = "-1" Then
            If m_iInstanceNum > 0 Then
                ValToUse = "(" + m_iInstanceNum.ToString + ")"
            End If
        Else
            ValToUse = m_iAssignedRegisterName.ToString
            If m_iInstanceNum > 0 Then
                ValToUse = ValToUse + "(" + m_iInstanceNum.ToString + ")"
            End If
        End If


        'Save a default class name for TestKit Instances
        RegKeyMultiInsSyncPass = Registry.LocalMachine.CreateSubKey(MainMod.REG_KEY_ROOT & REG_KEY_MULTI_INS_SYNC_PASS)
        RegKeyUnitTopLevel = Registry.LocalMachine.CreateSubKey(MainMod.REG_KEY_ROOT + ValToUse)

        RegKeyMultiInsSync = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_MULTI_INS_SYNC_INFO)
        RegKeyMultiInsSync.SetValue("MultiInsSyncEnable", MultiInsSyncEnable)
        RegKeyMultiInsSync.SetValue("IsMultiInsSyncPrimary", isMultiInsSyncPrimary)
        RegKeyMultiInsSync.SetValue("IsMultiInsSyncLastGroup", isMultiInsSyncLastGroup)


        regKeyUnit(0) = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_UNIT_1)

        regKeyUnit(1) = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_UNIT_2)
        regKeyUnit(2) = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_UNIT_3)
        regKeyUnit(3) = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_UNIT_4)
        RegKeyNumberOfUnits = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_NUM_OF_UNITS)
        ' Saved as a number; on load, GetValue returns it and it is converted back through the
        ' NumberOfUnits setter.
        RegKeyNumberOfUnits.SetValue("Number Of Available Units", NumberOfUnits)

        RegKeyWindowSize = RegKeyUnitTopLevel.CreateSubKey(REG_Key_WINDOW_SIZE)
        RegKeyWindowSize.SetValue("Left", m_windowLeft)
        RegKeyWindowSize.SetValue("Top", m_windowTop)
        RegKeyWindowSize.SetValue("Width", m_windowWidth)
        RegKeyWindowSize.SetValue("Height", m_windowHeight)

        RegKeySyncAll = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_SYNC_ALL)
        ' Booleans are saved as "True" or "False" strings, which the load converts back
        ' implicitly.
        RegKeySyncAll.SetValue("Synchronize All", SyncAfterConnection.ToString)
        RegKeySyncAll.SetValue("Play All", PlayPauseStopAll.ToString)
        RegKeySyncAll.SetValue("Correlation Type", m_APIInterface.SuiteParamete("SuiteCorrType"))

        'Save wheter or not we have My IpAddress
        RegKeyMyIPAddress = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_MY_IP_ADDRESS)
        RegKeyMyIPAddress.SetValue("IP of this PC", m_sIPOfThisMachine)

        RegKeyCommLog = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_COMM_LOG)
        RegKeyCommLog.SetValue("Left", m_CommLogLeft)
        RegKeyCommLog.SetValue("Top", m_CommLogTop)
        RegKeyCommLog.SetValue("Width", m_CommLogWidth)
        RegKeyCommLog.SetValue("Height", m_CommLogHeight)

        RegKeyDriverTrace = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_DRIVE_TRACE)
        RegKeyDriverTrace.SetValue("Left", m_DriverTraceLeft)
        RegKeyDriverTrace.SetValue("Top", m_DriverTraceTop)
        RegKeyDriverTrace.SetValue("Width", m_DriverTraceWidth)
        RegKeyDriverTrace.SetValue("Height", m_DriverTraceHeight)

        RegKeySyncDebug = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_SOFTWARE_CONFIG)
        ' Both passwords are written exactly as held, so the next start re-applies debug mode and
        ' the front-panel choice.
        RegKeySyncDebug.SetValue("Debug Password", m_sDebugPassword)
        RegKeySyncDebug.SetValue("API Front Panel Password", m_sAPIFrontPanelPassword)

        RegKeyRecentFiles = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_RECENT_FILES)
        ' Every slot up to MaxRecentFiles is written, and unused slots get an empty string, so the
        ' next load stops at the first empty slot.
        For i As Integer = 0 To m_File.MaxRecentFiles - 1
            If i < m_File.RecentFileList.Count Then
                RegKeyRecentFiles.SetValue("Recent File " & CStr(i + 1).ToString, m_File.RecentFileList.Item(i))
            Else
                RegKeyRecentFiles.SetValue("Recent File " & CStr(i + 1).ToString, "")
            End If
        Next i

        RegKeyConfigTable = RegKeyUnitTopLevel.CreateSubKey("TableConfig")
        ' Each grouping is stored negated to match the load. For example, a visible grouping
        ' (True) is saved as "False".
        For Each tGrouping As clsTableConfiguration.TableGroupings In System.Enum.GetValues(GetType(clsTableConfiguration.TableGroupings))
            'We are storing a negative value, so negate the value
            RegKeyConfigTable.SetValue(System.Enum.GetName(GetType(clsTableConfiguration.TableGroupings), tGrouping), (Not m_TableConfig(tGrouping)).ToString)
        Next

        RegKeySyncDebug = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_SOFTWARE_CONFIG)
        RegKeySyncDebug.SetValue("Show Warning", m_ConfigOptions(0).DisplayCoupledParameterMessage.ToString) 'Added message to remind that System Parameters are Coupled
        RegKeySyncDebug.SetValue("Player Autoplay", m_ConfigOptions(0).IsAutoPlayOn.ToString)

        RegKeyCommunication = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_COMMUNICATION)
        ' Unit 0's address goes on the instance key; units 1 to 3 are written in the loop below.
        RegKeyCommunication.SetValue("IP Address", m_APIInterface.CommParameter("IPAddress", 0))

        RegKeyHardware = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_HARDWARE_CONFIG)

        RegKeyTestAssistant = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_TEST_ASSISTANT)
        RegKeyTestAssistant.SetValue("TestAssistantRegRev", TEST_ASSISTANT_REG_REV)
        ' ResetParameters runs before Technology and UserEquip are read, so the saved values are
        ' the ones present after that call.
        m_TestAssistant(0).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, False)
        RegKeyTestAssistant.SetValue("Technology", CStr(m_TestAssistant(0).Technology))
        RegKeyTestAssistant.SetValue("User_Equipment", CStr(m_TestAssistant(0).UserEquip))

        ' Same per-unit writes as for unit 0, into the Unit 2 to Unit 4 subkeys.
        For iChNum = 1 To NUM_OF_UNIT_SUPPORTED - 1
            RegKeyUnitTopLevel = regKeyUnit(iChNum)

            RegKeySyncDebug = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_SOFTWARE_CONFIG)
            RegKeySyncDebug.SetValue("Show Warning", m_ConfigOptions(iChNum).DisplayCoupledParameterMessage.ToString) 'Added message to remind that System Parameters are Coupled
            RegKeySyncDebug.SetValue("Player Autoplay", m_ConfigOptions(iChNum).IsAutoPlayOn.ToString)

            RegKeyCommunication = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_COMMUNICATION)
            RegKeyCommunication.SetValue("IP Address", m_APIInterface.CommParameter("IPAddress", iChNum))

            RegKeyHardware = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_HARDWARE_CONFIG)

            RegKeyTestAssistant = RegKeyUnitTopLevel.CreateSubKey(REG_KEY_TEST_ASSISTANT)
            RegKeyTestAssistant.SetValue("TestAssistantRegRev", TEST_ASSISTANT_REG_REV)
            m_TestAssistant(iChNum).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, False)
            RegKeyTestAssistant.SetValue("Technology", CStr(m_TestAssistant(iChNum).Technology))
            RegKeyTestAssistant.SetValue("User_Equipment", CStr(m_TestAssistant(iChNum).UserEquip))

        Next iChNum
    End Sub
#Region "PrevInstanceCheck - Inspect for Multiple Instancess and Calculate Instance number based running & Exited Instances"

    ''' <summary>
    ''' Picks the lowest free instance number of 1 or higher from the numbers in parentheses in
    ''' running instances' window titles. Returns False only when a title's parenthesised text is
    ''' not numeric. For example, titles "(1)" and "(3)" give 2.
    ''' </summary>
    Private Function calcInstanceNum(ByVal pList() As Process, ByRef iInstNum As Integer) As Boolean
        Dim i As Integer
        Dim ai() As Boolean
        Dim m, n, o As Integer
        Dim s As String
        Dim p As Integer

        ' Build Array of used and not used instances
        For i = 0 To pList.GetUpperBound(0)
            ' Processes with an empty window title are skipped and mark no slot as used.
            If pList(i).MainWindowTitle <> "" Then
                ' Found A TestKit Instance
                m = pList(i).MainWindowTitle.IndexOf("(")
                n = pList(i).MainWindowTitle.IndexOf(")")

                ' The index is the text between the first "(" and the first ")" of the title.
                If Not m = -1 And Not n = -1 Then
                    s = pList(i).MainWindowTitle.Substring(m + 1, n - m - 1)
                    ' A non-numeric index, for example "(abc)", shows a message and returns False,
                    ' and Main then exits with 1.
                    If Not (IsNumeric(s)) Then
                        MsgBox("Error parsing process index from the process array.  Process.MainWindowTitle=""" & pList(i).MainWindowTitle & """" & _
                               ".  Item enclosed in () is not a valid index.  This instance will be aborted.")
                        Return False
                    End If
                    o = CType(s, Integer)
                    If ai Is Nothing Then
                        ' The used-slot array grows to the highest index seen, and ReDim Preserve
                        ' keeps the marks already made.
                        ReDim ai(o)
                        ai(o) = True '  found this instance in use
                    Else
                        If (ai.GetUpperBound(0) < o) Then
                            ReDim Preserve ai(o)
                            ai(o) = True '  found this instance in use
                        Else
                            ai(o) = True '  found this instance in use
                        End If
                    End If
                Else    ' could not get the process Instance number 
                    ' A titled window without an index in parentheses marks slot 0.
                    If ai Is Nothing Then
                        ReDim ai(0)
                        ai(0) = True '  found this instance in use 
                    Else
                        If ai.GetUpperBound(0) < 0 Then
                            ReDim ai(0)
                            ai(0) = True '  found this instance in use 
                        Else
                            ai(0) = True ' found this instance in use
                        End If
                    End If
                End If
            End If
        Next
        ' No running instance has a window title yet, so the first free number is 1
        If ai Is Nothing Then
            iInstNum = 1
            Return True
        End If
        ' Step1 Find next Number not used
        For i = 1 To ai.GetUpperBound(0)
            If Not ai(i) Then
                Exit For
            End If
        Next i
        ' If slots 1 to the upper bound are all marked, the loop ends with i one past the upper
        ' bound. For example, marks at 1 and 2 give 3, and only slot 0 marked gives 1.
        iInstNum = i
        Return True
    End Function
#End Region

End Module
