Imports Miroria.Gen2
Imports Miroria.TAS.Communications
Imports Miroria.Gen2.CLSPortConfig.Gen2Constants
Imports Miroria.Gen2.SR5500Constants
Imports Miroria.Gen2.Utility.Utility

Imports SR5500CustomControlLib
Imports System.Threading

Imports SR5500.frmMain.MenuCommands

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Private ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

#Region " frmMain Data for wireless "

#Region " Data for wireless and associated accessor "

    Friend m_CurrChView As Int32 = 0   'used to store current channel view

    Private m_bInDEEMode As Boolean = False

#End Region

    Private colRecentFiles As New Collection
    ''' <summary>
    ''' Both limits and the step start at 0 until set, so any range built from them before then is
    ''' empty.
    ''' </summary>
    Private m_CurrUpLimit As Double = 0
    Private m_CurrDownLimit As Double = 0
    Private m_UpDownValue As Double = 0

    Private m_CurrButtonDown As PlayerButtons = PlayerButtons.None    'used to store which channel button is down at a time
    Private m_frmShow(9) As Form                           'Note that the size of this array is not dynamically defined. It has a fixed size of ten. Otherwise,
    Private m_ifrmShowCounter As Int32 = 0                  're-dimensioning this array may cause loss of data. To use this array dynamically,
    '                                                        instead of using Array.resize method during initialization, 
    '                                                        you could use a collection. Make sure you read up on collections, specially for
    '                                                        situations like this 
    Private m_btnUx(4) As JalveVex.Windows.Forms.Magnetic.Shape3DButton

    ''' <summary>
    ''' Bound 3 gives four strings per channel, indices 0 to 3. Each starts as Nothing until it is
    ''' assigned.
    ''' </summary>
    Private m_CableLossValHolderCh1(3) As String
    Private m_CableLossValHolderCh2(3) As String
    Private m_iPrevCh1CableEqualizerLed As SR5500CustomControlLib.LEDControl.LEDStates
    Private m_iPrevCh2CableEqualizerLed As SR5500CustomControlLib.LEDControl.LEDStates

#End Region

#Region " Private Variables and Fields "

#Region " Form Level Com Objects "
    Private eventsEnabled As Boolean = False
    Private m_ProgressbarAPIInfo As Boolean = True
#End Region

#End Region

#Region " Other variables "
    Private UILock_ReadWriteLock As New ReaderWriterLock
    Private m_bUILock As Boolean = False                 'False - Unlock
    'True - Lock

    'Debug
    Private m_bLockView As Boolean = False
    'True - Lock
    'False - Unlock
    Private m_DebugBtnU As Boolean = False

    Private m_bActive As Boolean = False
#End Region

#Region " Form Constructor "
    ''' <summary>
    ''' objAPIInterface must not be Nothing, since its members are read at once below. objFile is
    ''' only stored here.
    ''' </summary>
    Public Sub New(ByVal objFile As clsFile, ByVal objAPIInterface As APIInterface)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_objFile = objFile

        'Cache Common Com Objects
        m_APIInterface = objAPIInterface
        ' Fader and HardwareManager are read once and kept for the life of the form, so objects
        ' later put on objAPIInterface are not seen here.
        m_Fader = objAPIInterface.Fader
        m_HardwareManager = objAPIInterface.HardwareManager

        ' One slot per supported unit, as the hardware manager holds one RealTimeManager per unit.
        ReDim m_RealTimeManager(NUM_OF_UNIT_SUPPORTED - 1)
        For index As Int32 = 0 To m_RealTimeManager.Length - 1
            ' Each slot takes the hardware manager's item at the same index, so slot order follows
            ' the hardware manager's order.
            m_RealTimeManager(index) = objAPIInterface.HardwareManager(index)
        Next index

        ' Runs last, after the designer controls and the cached objects are set, so whatever it
        ' reads from them already exists.
        InitArray()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components list is disposed only on an explicit Dispose call, when disposing is
        ' True. MyBase.Dispose always runs, in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
