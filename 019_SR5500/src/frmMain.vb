' Declares the controls of the main form and the form-level state that the other parts of this
' partial class work with. The controls include two channel frames with set and measured input and
' output levels, carrier band, channel and frequency labels, and bypass, autoset, overload and
' cable-loss indicators. They also include a playback frame, view selection buttons, per-unit
' buttons, and toolbar and status bar hosts. Beside the controls, the form holds file and hardware
' manager objects whose events reach it through WithEvents, an emulator suite object,
' RealTimeManager storage, the current view and child form, and a separate thread with its
' progress form. Option Strict Off allows late binding and implicit narrowing conversions in this
' class, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports JalveVex.Windows.Forms
Imports Miroria.WirelessChEmulator
Imports System.Threading
Imports NetIPAddress
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports Miroria.Gen2.WirelessChEmulator

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' In the standard WinForms designer pattern, this container collects non-visual components
    ''' such as the timers, image lists and tooltip declared below, so that they can be disposed
    ''' together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls directly. WithEvents lets
    ''' methods with Handles clauses receive the controls' events without explicit AddHandler calls.
    ''' </summary>
    Friend WithEvents Shape3DButton6 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Shape3DButton5 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents rfraPlaybackW As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblSync As System.Windows.Forms.Label
    Friend WithEvents Shape3DButton4 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Shape3DButton3 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Shape3DButton2 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Shape3DButton1 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdNRs3dbSysSummary As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, so Tick
    ''' handlers can update controls directly. A Tick can only run once the UI thread is free, so a
    ''' long-running handler delays the next Tick.
    ''' </summary>
    Friend WithEvents TimerProgress As System.Windows.Forms.Timer
    Friend WithEvents rfrmUnitBG As SR5500CustomControlLib.RoundFrame
    Friend WithEvents pnlbtnMaster As System.Windows.Forms.Panel
    Friend WithEvents rfrmUnit As SR5500CustomControlLib.RoundFrame
    Friend WithEvents pnlbtnMasterSlv As System.Windows.Forms.Panel
    Friend WithEvents fdlgSaveSettings As System.Windows.Forms.SaveFileDialog
    Friend WithEvents UltraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Four unit buttons are declared here, one for each of U1 to U4. The number of units actually
    ''' handled at run time is given by NUM_OF_UNIT_SUPPORTED in the constants further down.
    ''' </summary>
    Friend WithEvents btnU1 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnU2 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnU3 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnU4 As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ''' <summary>
    ''' UltraToolbarsManager1 places its toolbars in the four dock areas, one on each edge of the
    ''' form, declared here and at the right, top and bottom areas. Toolbars can only dock on an
    ''' edge that has a dock area.
    ''' </summary>
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents fdlgOpenSettings As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents pnlbtnSlv As System.Windows.Forms.Panel
    Friend WithEvents lblU As System.Windows.Forms.Label
    Friend WithEvents TimerUILock As System.Windows.Forms.Timer
    Friend WithEvents cmdDebugPDPSampleU4 As System.Windows.Forms.Button
    Friend WithEvents cmdDebugPDPSampleU1 As System.Windows.Forms.Button
    Friend WithEvents cmdDebugPDPSampleU3 As System.Windows.Forms.Button
    Friend WithEvents cmdDebugPDPSampleU2 As System.Windows.Forms.Button
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblCh2MeasC_NLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasC_N As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasC_N As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasC_NLbl As System.Windows.Forms.Label
    Friend WithEvents cmdNRs3dbSysMod As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents fraCh2Bypass As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh2Autoset As SR5500CustomControlLib.RoundFrame
    Friend WithEvents LedCh2Bypass As SR5500CustomControlLib.LEDControl
    Friend WithEvents fraCh2Overload As SR5500CustomControlLib.RoundFrame
    Friend WithEvents LedChan2 As SR5500CustomControlLib.LEDControl
    Friend WithEvents cmdCh2Bypass As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdCh2Autoset As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents fra5500Ch2CableLoss As SR5500CustomControlLib.RoundFrame
    Friend WithEvents led5500Ch2CableLoss As SR5500CustomControlLib.LEDControl
    Friend WithEvents cmdNRBCh2CableLoss As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents fraCh1Bypass As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh1Autoset As SR5500CustomControlLib.RoundFrame
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1Autoset As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents LedCh1Bypass As SR5500CustomControlLib.LEDControl
    Friend WithEvents fraCh1Overload As SR5500CustomControlLib.RoundFrame
    Friend WithEvents LedChan1 As SR5500CustomControlLib.LEDControl
    Friend WithEvents cmdCh1Bypass As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents fra5500Ch1CableLoss As SR5500CustomControlLib.RoundFrame
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents led5500Ch1CableLoss As SR5500CustomControlLib.LEDControl
    Friend WithEvents cmdNRBCh1CableLoss As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    ''' <summary>
    ''' These four text boxes share their type with m_CurrUpDownDisplay. That field can therefore
    ''' refer to any one of the channel set-input and set-output boxes.
    ''' </summary>
    Friend WithEvents txtCh2SetOutput As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtCh2SetInput As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtCh1SetOutput As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtCh1SetInput As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents pnlPlayer As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents timerUpDownArrows As System.Windows.Forms.Timer
    Friend WithEvents fraViews As SR5500CustomControlLib.RoundFrame
    Friend WithEvents cmdPlayerView As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdTableView As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdInterferenceEditor As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdDEE As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdDebugTable As System.Windows.Forms.Button
    Friend WithEvents cmdDebugFormSize As System.Windows.Forms.Button
    Friend WithEvents cmdDebugPDPSample As System.Windows.Forms.Button
    Friend WithEvents fraPlayback As SR5500CustomControlLib.RoundFrame
    Friend WithEvents btnPlay As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnPause As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnStop As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblElapsedTime As System.Windows.Forms.Label
    Friend WithEvents txtElapsedTime As System.Windows.Forms.Label
    Friend WithEvents lblSeqDuration As System.Windows.Forms.Label
    Friend WithEvents pnlHide As System.Windows.Forms.Panel
    Friend WithEvents txtSeqDuration As System.Windows.Forms.Label
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents txtPlayerStatus As System.Windows.Forms.Label
    Friend WithEvents lblPlayerStatus As System.Windows.Forms.Label
    Friend WithEvents fraCh1 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh1Carrier As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh1Power As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh1MeasGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents pnlChannel As System.Windows.Forms.Panel
    Friend WithEvents lblCh1MeasInputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2SetOutput As System.Windows.Forms.Label
    Friend WithEvents lblCh2SetInput As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutput As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasOutputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh1Meas As System.Windows.Forms.Label
    Friend WithEvents lblCh1SetOutput As System.Windows.Forms.Label
    Friend WithEvents fraCh1SetGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh1SetInputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh1SetOutputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh1Set As System.Windows.Forms.Label
    Friend WithEvents lblCh1SetInput As System.Windows.Forms.Label
    Friend WithEvents cmdCh1OutputUp As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdCh1OutputDown As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblCh1MeasInput As System.Windows.Forms.Label
    Friend WithEvents cmdCh2Adjust As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdCh1InputUp As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblCh2Chan As System.Windows.Forms.Label
    Friend WithEvents lblCh2ChanLbl As System.Windows.Forms.Label
    Friend WithEvents cmdCh1InputDown As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents fraCh1CarrierGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh2Band As System.Windows.Forms.Label
    Friend WithEvents lblCh1FreqLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2BandLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh1Freq As System.Windows.Forms.Label
    Friend WithEvents lblCh1BandLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2Freq As System.Windows.Forms.Label
    Friend WithEvents lblCh2FreqLbl As System.Windows.Forms.Label
    Friend WithEvents fraCh2CarrierGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh1Band As System.Windows.Forms.Label
    Friend WithEvents cmdCh2InputDown As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblCh2MeasOutputLbl As System.Windows.Forms.Label
    Friend WithEvents cmdCh2InputUp As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblCh1ChanLbl As System.Windows.Forms.Label
    Friend WithEvents fraCh2SetGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh1Chan As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasInput As System.Windows.Forms.Label
    Friend WithEvents cmdCh2OutputDown As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdCh1Adjust As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents cmdCh2OutputUp As JalveVex.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents fraCh2 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh2Set As System.Windows.Forms.Label
    Friend WithEvents fraCh2Carrier As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh2Power As SR5500CustomControlLib.RoundFrame
    Friend WithEvents fraCh2MeasGray As SR5500CustomControlLib.RoundFrame
    Friend WithEvents lblCh2SetOutputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasInputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2SetInputLbl As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasOutput As System.Windows.Forms.Label
    Friend WithEvents lblCh2Meas As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Dim at class level declares a Private field. Assigning a new object to a WithEvents field
    ''' detaches the Handles-bound methods from the old object and attaches them to the new one.
    ''' Assigning Nothing detaches them, so no events arrive until an object is stored again.
    ''' </summary>
    Dim WithEvents m_objFile As clsFile
    Dim WithEvents m_HardwareManager As clsHardwareManager

    ''' <summary>
    ''' Fixed layout sizes in pixels. Because they are Const values, they are set at compile time
    ''' and stay the same at run time whatever the form's size.
    ''' </summary>
    Private Const CHANNEL_PANEL_HEIGHT As Integer = 200
    Private Const VIEW_PANEL_WIDTH As Integer = 144
    Private Const PLAYER_PANEL_HEIGHT As Integer = 56
    Private Const MENUBAR_PLUS_TOOLBAR_HEIGHT As Integer = 48
    Private Const STATUSBAR_HEIGHT As Integer = 24
    ' The MDI client's sunken border takes these pixels from the child view's size.
    Private Const MDI_CLIENT_RIGHT_OFFSET As Integer = 4
    Private Const MDI_CLIENT_BOTTOM_OFFSET As Integer = 4
    ' One cable-loss holder per unit, one RealTimeManager per unit.
    Private Const MAX_ATTENUATORS As Integer = NUM_OF_UNIT_SUPPORTED
    Private Const MAX_NODES_NUM As Integer = NUM_OF_UNIT_SUPPORTED
    ' The wait per unit for a tilt command, in ms (TimerUILock: 500 ms with 2 units gives 1500 ms).
    Private Const NUM_MSEC_TO_WAIT_FOR_TILT_CMD As Integer = 500
    ''' <summary>
    ''' This field is not declared WithEvents, so any events from the API interface reach this form
    ''' only through handlers attached with AddHandler.
    ''' </summary>
    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' The full namespace is written here because both Miroria.WirelessChEmulator and
    ''' Miroria.Gen2.WirelessChEmulator are imported. An unqualified name would bind to whichever
    ''' namespace declares it, or fail as ambiguous if both do.
    ''' </summary>
    Private m_Fader As Miroria.WirelessChEmulator.SR5500Suite
    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until an array is created or assigned
    ''' to it. Indexing it before that throws a NullReferenceException.
    ''' </summary>
    Private m_RealTimeManager() As RealTimeManager
    ''' <summary>
    ''' Friend rather than Private, so other types in the assembly can read and change which view
    ''' the form treats as current.
    ''' </summary>
    Friend m_CurrView As ViewTypes
    ''' <summary>
    ''' The field is typed as Form, so it can hold any form class. Members that belong only to a
    ''' specific view form can be reached through late binding, which Option Strict Off permits, or
    ''' through a cast.
    ''' </summary>
    Private m_ChildView As Form
    Private m_CurrUpDownDisplay As TestKitCustomControlLib.TestKitTextBox
    ''' <summary>
    ''' Declared as frmRTTread rather than Form, so members of that form class can be called through
    ''' this field with compile-time checking.
    ''' </summary>
    Private m_frmRTTread As frmRTTread
    ''' <summary>
    ''' Typed as a plain Form, so any form can be stored here. Only the members of Form can be
    ''' called on it without a cast or late binding.
    ''' </summary>
    Private m_frmTraceCommLog As System.Windows.Forms.Form
    ''' <summary>
    ''' WinForms controls belong to the thread that creates them. If m_ProgressBar is created on
    ''' this thread, calls into it from the UI thread must be marshalled, for example with
    ''' Control.Invoke. That thread also needs its own message loop for the form to repaint.
    ''' </summary>
    Private m_ProgressBarThread As Thread
    ''' <summary>
    ''' Stored separately from the thread object, so the form can reach the progress form itself and
    ''' not only the thread that runs it.
    ''' </summary>
    Private m_ProgressBar As frmProgressBar_Friend

    'debug
    ''' <summary>
    ''' Integer field, so it is 0 until a width is stored in it.
    ''' </summary>
    Private m_pnlbtnMasterOrgWidth As Integer
    'debug

    Private m_ResponseToMeasVal As RealTimeManager.ResponseToMeasVal

End Class
