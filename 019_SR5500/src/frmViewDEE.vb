' Declares part of a form class: its constructor, its disposal, and the fields that hold its
' controls and working state. The constructor builds the designer controls first. It then stores a
' zero-based upper unit index and calls InitArrays, and only after that keeps the hardware
' manager, so InitArrays runs while m_HardwareManager is still Nothing. Control fields are
' declared WithEvents so that handlers elsewhere in the class can attach to them through Handles
' clauses.
Imports System.Threading


Partial Public Class frmViewDEE
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Callers pass the total count of units, but the field keeps the count minus one as an upper
    ''' index: 4 units gives 3, 1 unit gives 0, and 0 units gives -1.
    ''' </summary>
    Public Sub New(ByVal objHardwareManager As clsHardwareManager, _
                   ByVal NumOfAvailableUnits As Integer)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        m_iNumOfAvailableUnits = NumOfAvailableUnits - 1
        ' InitArrays runs after the unit index is stored, so it can read m_iNumOfAvailableUnits.
        ' It runs before the hardware manager is assigned, so that field is still Nothing during
        ' this call.
        InitArrays()
        ' The manager object is kept by reference for the life of the form and is not disposed in
        ' Dispose.
        m_HardwareManager = objHardwareManager
    End Sub


    'Form overrides dispose to clean up the component list.
    Overloads Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call and False on the finalizer
        ' path, so the managed components are released only in the first case.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed whether or not disposing is True, so the form's own handle
        ' cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each of these controls is created and laid out in InitializeComponent, which must run before
    ''' any of them is touched.
    ''' </summary>
    Friend WithEvents fraDEE As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraControlStatus As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblControlStatus As System.Windows.Forms.Label
    Friend WithEvents lblStatusDisp As System.Windows.Forms.Label
    Friend WithEvents fraStatus As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblStateDisp As System.Windows.Forms.Label
    Friend WithEvents lblOf As System.Windows.Forms.Label
    Friend WithEvents lblTotStates As System.Windows.Forms.Label
    Friend WithEvents lblLoop As System.Windows.Forms.Label
    Friend WithEvents lblLoopNum As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents picAnimation As System.Windows.Forms.PictureBox
    Friend WithEvents fraState As SR5500CustomControlLib.RoundFrame
    Friend WithEvents pnlArmDisarm As System.Windows.Forms.Panel
    Friend WithEvents fraPlayBack As SR5500CustomControlLib.RoundFrame
    Friend WithEvents cmdArm As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdDisarm As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents pnlPlayback As System.Windows.Forms.Panel
    Friend WithEvents cmdPlayLoop As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdPlayOnce As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdDebugForceCompile As System.Windows.Forms.Button
    Friend WithEvents cmbDebugTraceLevel As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlAnimation As System.Windows.Forms.Panel
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents cmdNew As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdDebugRunAnimation As System.Windows.Forms.Button
    Friend WithEvents cmdDebugUnlockViews As System.Windows.Forms.Button
    Friend WithEvents cmdDebugInfo As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseU1 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdOpenU1 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdOpenU2 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdOpenU3 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdOpenU4 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblFileU1 As System.Windows.Forms.Label
    Friend WithEvents lblFileU2 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseU2 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblFileU3 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseU3 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblFileU4 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseU4 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblU4 As System.Windows.Forms.Label
    Friend WithEvents lblU1 As System.Windows.Forms.Label
    Friend WithEvents lblU2 As System.Windows.Forms.Label
    Friend WithEvents lblU3 As System.Windows.Forms.Label
    Friend WithEvents fraFile As SR5500CustomControlLib.RoundFrame
    Friend WithEvents txtbPritatroPass As System.Windows.Forms.TextBox
    Friend WithEvents cmbcDebugUnitNum As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents rbtPrimeMultiInsSync As System.Windows.Forms.RadioButton
    Friend WithEvents chbLastGroup As System.Windows.Forms.CheckBox
#End Region


    ''' <summary>
    ''' No delegate is assigned here, so the field stays Nothing until code elsewhere in the class
    ''' sets it.
    ''' </summary>
    Private m_UpdateOpenBtnDelegate As UpdateOpenBtn_Delegate
    Private m_HardwareManager As clsHardwareManager
    Private m_CompileForm As frmDEECompile
    Private m_DEEAnimFrame As Integer = 0
    Private m_DEEAnimState As DEEAnimationStates = DEEAnimationStates.None
    Private m_bDEEIsEnabled As Boolean = False
    Private m_bLaunchExcelWithSSXFile As Boolean
    Private m_MemlblElapsedTimeVal As String
    Private m_TickCounter As Integer = 0
    ''' <summary>
    ''' These arrays are declared without bounds, so each one is Nothing until it is allocated.
    ''' Indexing any of them before then raises an exception.
    ''' </summary>
    Private m_bFileValid() As Boolean
    Private m_iOpenFileOfUnit As Integer
    ''' <summary>
    ''' As a Visual Basic array upper bound, 3 gives four elements with indexes 0 to 3.
    ''' </summary>
    Private m_ArrayDim As Integer = 3
    ''' <summary>
    ''' Holds the upper index, not the count, because the constructor subtracts one.
    ''' </summary>
    Private m_iNumOfAvailableUnits As Integer
    Private m_cmdBrowseU() As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Private m_lblU() As Label
    Private m_lblFileU() As Label
    Private m_cmdOpenU() As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Private iTempUnitNum As Integer
    ''' <summary>
    ''' Starts True, while iTempUnitNum starts at the Integer default of 0.
    ''' </summary>
    Private bTempArm As Boolean = True
    ''' <summary>
    ''' These controls are declared outside the designer region, but they follow the same WithEvents
    ''' pattern so their events can be handled in the same way.
    ''' </summary>
    Friend WithEvents rfraBGMultiInstance As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfraMultiInstance As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rbtSecMultiInsSync As System.Windows.Forms.RadioButton
    Friend WithEvents pnlMultiInsSync As System.Windows.Forms.Panel
    Friend WithEvents rfraFileFrame As SR5500CustomControlLib.RoundFrame
    Friend WithEvents chkbMultiInsSync As System.Windows.Forms.CheckBox


End Class
