' Declares the fields of a partial Windows Forms dialog for power meter parameters, organised by
' unit (tab pages U1 to U4) and by channel (Ch1 and Ch2). Designer-placed controls are listed
' individually by name, and two-dimensional arrays group controls of the same kind by channel and
' unit so they can be reached by index. A single repeat timer and the m_CurrUpDownDisplay field
' together hold the state of whichever up/down adjustment is in progress. Importing
' SR5500.frmPowerMeter brings that type's shared members and nested types into scope without
' qualification.
Imports SR5500.frmPowerMeter
Imports System.Threading
Imports System.Windows.Forms

Partial Public Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Each of the four units has its own tab page, and these are declared in mixed order here (U1,
    ''' U3, U4, U2).
    ''' </summary>
    Friend WithEvents TabU1 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Disable labels exist only for units 2, 3 and 4, so unit-1 code cannot rely on a matching
    ''' label.
    ''' </summary>
    Friend WithEvents lblDisableUnit2 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit4 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit3 As System.Windows.Forms.Label
    Friend WithEvents cmdDebug As System.Windows.Forms.Button
    ''' <summary>
    ''' The measurement-type combos are the only controls declared here for both channels of every
    ''' unit, eight in all.
    ''' </summary>
    Friend WithEvents cmbCh1MeasTypeU1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh2MeasTypeU1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh1MeasTypeU2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh2MeasTypeU2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh1MeasTypeU3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh2MeasTypeU3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh1MeasTypeU4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbCh2MeasTypeU4 As TestKitCustomControlLib.TestKitComboBox
    ''' <summary>
    ''' Other named controls cover only some channel and unit combinations, such as Ch1 on U1 and U3
    ''' and Ch2 on U2. Code reaching other combinations by name has no matching field to use.
    ''' </summary>
    Friend WithEvents grpCh1U1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTypOutpCh1U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbNumAveOutpCh1U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents TabU3 As System.Windows.Forms.TabPage
    Friend WithEvents LblNumAveOutpCh1U1 As System.Windows.Forms.Label
    Friend WithEvents LblOutputCh1U1 As System.Windows.Forms.Label
    Friend WithEvents LblInputCh1U1 As System.Windows.Forms.Label
    Friend WithEvents LblTypOutpCh1U1 As System.Windows.Forms.Label
    Friend WithEvents grpCh1DebugU1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh1DebugClearU1 As System.Windows.Forms.Button
    Friend WithEvents lblCh1DebugInputU1 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1DebugRefreshU1 As System.Windows.Forms.Button
    Friend WithEvents lblCh1TrigThreshLblU1 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1TrigDownU1 As System.Windows.Forms.Button
    Friend WithEvents cmdCh1TrigUpU1 As System.Windows.Forms.Button
    ''' <summary>
    ''' The trigger threshold is held in a text box, with separate up and down buttons beside it for
    ''' stepping the value.
    ''' </summary>
    Friend WithEvents txtCh1TrigThreshU1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents TabU4 As System.Windows.Forms.TabPage
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmbCh1NumAvgsU2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblCh1TrigThreshU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh1NumAvgsU2 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblCh1MeasTypeU2 As System.Windows.Forms.Label
    Friend WithEvents cmbTypOutpCh2U2 As TestKitCustomControlLib.TestKitComboBox
    ''' <summary>
    ''' A single timer is shared by every up/down arrow button. The control it acts on is held in
    ''' m_CurrUpDownDisplay.
    ''' </summary>
    Friend WithEvents timerUpDownArrows As System.Windows.Forms.Timer
    Friend WithEvents cmbNumAveOutpCh2U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents LblTypOutpCh2U2 As System.Windows.Forms.Label
    Friend WithEvents TabU2 As System.Windows.Forms.TabPage
    Friend WithEvents LblNumAveOutpCh2U2 As System.Windows.Forms.Label
    Friend WithEvents LblOutputCh2U2 As System.Windows.Forms.Label
    Friend WithEvents LblInputCh2U2 As System.Windows.Forms.Label
    Friend WithEvents grpCh2DebugU2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh2DebugClearU2 As System.Windows.Forms.Button
    Friend WithEvents cmdCh2DebugRefreshU2 As System.Windows.Forms.Button
    Friend WithEvents lblCh2TrigThreshLblU2 As System.Windows.Forms.Label
    Friend WithEvents cmdCh2TrigDownU2 As System.Windows.Forms.Button
    Friend WithEvents cmdCh2TrigUpU2 As System.Windows.Forms.Button
    Friend WithEvents txtCh2TrigThreshU2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmbCh2NumAvgsU2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblCh2TrigThreshU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh2NumAvgsU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasTypeU2 As System.Windows.Forms.Label
    Friend WithEvents grpCh1U3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTypOutpCh1U3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbNumAveOutpCh1U3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents LblNumAveOutpCh1U3 As System.Windows.Forms.Label
    Friend WithEvents LblOutputCh1U3 As System.Windows.Forms.Label
    Friend WithEvents LblInputCh1U3 As System.Windows.Forms.Label
    Friend WithEvents LblTypOutpCh1U3 As System.Windows.Forms.Label
    Friend WithEvents grpCh1DebugU3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh1DebugClearU3 As System.Windows.Forms.Button
    Friend WithEvents lblCh1DebugInputU3 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1DebugRefreshU3 As System.Windows.Forms.Button
    Friend WithEvents lblCh1TrigThreshLblU3 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1TrigDownU3 As System.Windows.Forms.Button
    Friend WithEvents cmdCh1TrigUpU3 As System.Windows.Forms.Button
    Friend WithEvents txtCh1TrigThreshU3 As TestKitCustomControlLib.TestKitTextBox

#End Region

#Region "Cosntants"

    ' -------------------------------------------------------------------------------------------------------
    ' If you modify the user controls please be sure to change the PIXEL_POS to the 
    ' proper number
    ' -------------------------------------------------------------------------------------------------------
    Private Const PIXEL_POS As Integer = 64 ' Position for invisible combo box - relative to text box

#End Region

#Region "Global Variables"

    ''' <summary>
    ''' Typed as Control, so it can hold a text box, combo box or label. Only one control can be
    ''' adjusted at a time, because a new assignment replaces the old one.
    ''' </summary>
    Private m_CurrUpDownDisplay As Control ' Current control being manipulated

    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' Typed as the SR5500Suite from the Miroria.WirelessChEmulator namespace. No calls are made
    ''' through it in these declarations.
    ''' </summary>
    Private m_Fader As Miroria.WirelessChEmulator.SR5500Suite

#End Region

#Region "Constants used for Power Meter Manipulation"

    ' -------------------------------------------------------------------------------------------------------
    ' If the combo box in the power meter parameter form is modified we have to make sure that the 
    ' ItemData property matches the modified names.  The following constants are here to assure that no
    ' hard coding is done when comparing for specific SCPI commands.
    ' -------------------------------------------------------------------------------------------------------
    Private Const Ch1 As Integer = 0
    ''' <summary>
    ''' Ch1 = 0 and Ch2 = 1 match zero-based array indices, so they can be used directly as the
    ''' channel subscript in the two-dimensional arrays below.
    ''' </summary>
    Private Const Ch2 As Integer = 1
    ''' <summary>
    ''' Counts the units in use. There are four unit tab pages, so loops over units need this count
    ''' as an upper bound.
    ''' </summary>
    Private m_iNumOfAvailableUnits As Integer

    ''' <summary>
    ''' These per-kind arrays are declared without bounds, so each stays Nothing until it is sized
    ''' with ReDim or assigned. Indexing one before that raises a NullReferenceException.
    ''' </summary>
    Private m_cmbChxMeasTypeUy(,) As TestKitCustomControlLib.TestKitComboBox
    Private m_txtChxTrigThreshUy(,) As TestKitCustomControlLib.TestKitTextBox
    Private m_cmbChxNumAvgsUy(,) As TestKitCustomControlLib.TestKitComboBox
    Private m_cmbTypOutpChxUy(,) As TestKitCustomControlLib.TestKitComboBox
    Private m_cmbNumAveOutpChxUy(,) As TestKitCustomControlLib.TestKitComboBox
    Private m_grpChxUy(,) As System.Windows.Forms.GroupBox
    Private m_cmdChxDebugRefreshUy(,) As System.Windows.Forms.Button
    Private m_cmdChxDebugClearUy(,) As System.Windows.Forms.Button
    Private m_lblChxDebugInputUy(,) As System.Windows.Forms.Label
    ''' <summary>
    ''' Along with the overload and duty-cycle arrays, this one has no designer fields of matching
    ''' name in this list. Any controls it holds are not among the named fields declared here.
    ''' </summary>
    Private m_lblChxDebugOutputUy(,) As System.Windows.Forms.Label ' Output to Fader (e.g COM1xx;VBA/HP437X...)
    Private m_lblChxDebugOverloadUy(,) As System.Windows.Forms.Label ' Overload Response from Fader to PM
    Private m_lblChxTrigThreshUy(,) As System.Windows.Forms.Label
    Private m_cmdChxTrigUpUy(,) As System.Windows.Forms.Button
    Private m_cmdChxTrigDownUy(,) As System.Windows.Forms.Button
    Private m_lblChxTrigThreshLblUy(,) As System.Windows.Forms.Label
    Private m_lblOutputChxUy(,) As System.Windows.Forms.Label ' Power Output
    Private m_lblTypOutpChxUy(,) As System.Windows.Forms.Label
    Private m_lblNumAveOutpChxUy(,) As System.Windows.Forms.Label
    Private m_lblInputChxUy(,) As System.Windows.Forms.Label
    Private m_lblChxNumAvgsUy(,) As System.Windows.Forms.Label
    Private m_lblChxMeasTypeUy(,) As System.Windows.Forms.Label
    ''' <summary>
    ''' The duty-cycle label and text-box arrays share the Chx/Uy naming of the other arrays. They
    ''' should be sized to the same bounds so that one subscript pair addresses a matching label and
    ''' text box.
    ''' </summary>
    Private m_lblChxDutyCycleUy(,) As System.Windows.Forms.Label
    Private m_txtbChxDutyCycleUy(,) As TestKitCustomControlLib.TestKitTextBox
    ''' <summary>
    ''' A pair of Double bounds shared by the whole form. Every control that uses them reads the
    ''' same range, and they are not held separately for each channel or unit.
    ''' </summary>
    Private m_Min As Double
    Private m_Max As Double

#End Region

    ''' <summary>
    ''' This follows the standard Windows Forms designer pattern: components added to this container
    ''' are disposed together when the container itself is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
