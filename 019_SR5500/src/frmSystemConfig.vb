Option Explicit On
Option Strict On

Imports TestKitCustomControlLib.ValueConversions
Imports TestKitCustomControlLib.ConfigDataModule
Imports TestKitCustomControlLib
Imports SR5500CustomControlLib
Imports SR5500.modSystemConfig
Imports SR5500.modCommonDialog
Imports System.Threading

Partial Public Class frmSystemConfig
    Inherits System.Windows.Forms.Form

#Region "Global variables and objects declarations"

    ' The m_bInitializeComponentIsComplete variable is used to guard
    ' against executing code when InitializeComponent is called
    ' in the Windows Form Designer code.
    Private m_bInitializeComponentIsComplete As Boolean = False

    ''' <summary>
    ''' The caller supplies this in the constructor. This form never creates it, and Dispose leaves
    ''' it untouched.
    ''' </summary>
    Private m_APIInterface As APIInterface

    ' The m_MemoSelectedUnit member variable stores the number of the selected unit before the TabUnits_SelectedIndexChanged occurs.
    Private m_MemoSelectedUnit As Integer

    ' Member variable to store string parameter values returned by the UpdateDev* subs in ReadRun.bas
    Private m_sInitialChanConfig() As String
    Private m_sInitialFreqMode As String

    ''' <summary>
    ''' The Thread object is built when the form is, but it is not started here. A .NET Thread can
    ''' be started only once, so a second Start on this instance throws ThreadStateException.
    ''' </summary>
    Private m_ProgressBarThread As New Thread(AddressOf ProgressBar)
    Private m_ProgressBar As frmProgressBar_Friend

    Dim m_iNumOfUnits As Integer

    ''' <summary>
    ''' Per-unit control arrays let code address unit n through one index instead of the U1 to U4
    ''' named fields declared below.
    ''' </summary>
    Dim m_cmbChanConfigU() As TestKitComboBox

    Dim m_lblNumPathsU() As Label

    ''' <summary>
    ''' These are two-dimensional per-channel, per-unit arrays. The designer declares Ch1 and Ch2
    ''' crest factor boxes, labels and unit labels for units U1 through U4.
    ''' </summary>
    Dim m_txtbcChxCrestFacUy(,) As TestKitCustomControlLib.TestKitTextBox
    Dim m_lblChxCrestFacUy(,) As Label
    Dim m_lblChxCrestFacUnitUy(,) As Label
    ''' <summary>
    ''' Each unit has one IP address control and one IP configuration button, matching cntIPU1 to
    ''' cntIPU4 and btnIPConfigU1 to btnIPConfigU4.
    ''' </summary>
    Dim m_cntIPAddressU() As NetIPAddress.NetIPAddress
    Dim m_btnIPConfigU() As Button

    Dim m_ArrayX As Integer = 1
    Dim m_ArrayY As Integer = 3

    Dim m_Debug As Boolean = False

    ' Unique ID for each frmSystemConfig instance. Used to protect reentrancy on pass changes.
    Private m_passNum As Integer = 0

#End Region

#Region "New and Dispose"
    ''' <summary>
    ''' InitializeComponent must run before InitArrays, because the designer controls do not exist
    ''' until it returns. m_APIInterface is assigned last, so it is still Nothing while InitArrays
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal objAPIInterface As APIInterface)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        InitArrays()
        ' Add any initialization after the InitializeComponent() call.
        m_APIInterface = objAPIInterface

    End Sub
    ' Dispose
    ' clean up all resources
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on the explicit Dispose path. On the finalizer path
        ' (disposing False) they may already be collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, after components, so its own handle cleanup
        ' always runs.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' WithEvents fields are assigned in InitializeComponent. Assigning a new control to one of
    ''' them detaches any Handles-clause handler from the old control and attaches it to the new
    ''' one.
    ''' </summary>
    Friend WithEvents lblFreqMode As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmbFreqMode As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents grpSysConfig As System.Windows.Forms.GroupBox
    Friend WithEvents cmbNumOfUnits As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblNumOfUnits As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox

    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents grpIPSettingU1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnIPConfigU1 As System.Windows.Forms.Button
    Friend WithEvents lblIPConfigU1 As System.Windows.Forms.Label
    Friend WithEvents lblIPU1 As System.Windows.Forms.Label
    Friend WithEvents cntIPU1 As NetIPAddress.NetIPAddress
    Friend WithEvents lblCh1CrestFacUnitU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2CrestFacUnitU1 As System.Windows.Forms.Label
    Friend WithEvents cmbChanConfigU1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblNumPathsU1 As System.Windows.Forms.Label
    Friend WithEvents lblChanConfigU1 As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


#End Region

End Class
