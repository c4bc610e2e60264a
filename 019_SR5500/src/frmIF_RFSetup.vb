' Declares the controls and shared state of a dialog that sets up IF and RF paths for four units,
' each with two channels, plus OK and Cancel buttons. The constructor builds the controls, keeps
' the API interface it is given and then calls InitArrays, so that other code can reach a given
' channel's and unit's controls by index instead of by name. The per-channel controls share a
' naming pattern of prefix, then ChX for the channel and UY for the unit, and the arrays below
' depend on it. Dispose releases the designer's component container before handing off to the base
' form.
Imports TestKitCustomControlLib

Partial Public Class frmIF_RFSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each channel of each unit has an RF-to-RF and an IF-to-IF radio button, an RF and an IF
    ''' combo box, RF and IF frequency text boxes, and channel, RF and IF group boxes, with X
    ''' running 1 to 2 and Y running 1 to 4. WithEvents lets Handles clauses in the class bind to
    ''' these controls' events.
    ''' </summary>
    Friend WithEvents rdbIFtoIFCh1U1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbcIFCh1U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents txtbIFFrqCh1U1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbRFFrqCh1U1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpbCh1U1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The number-of-paths combo boxes come one per unit, U1 to U4, not one per channel, which is
    ''' why they map to the one-dimensional m_cmbcNumPathUY rather than a two-dimensional array.
    ''' </summary>
    Friend WithEvents cmbcNumPathU1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents rdbRFtoRFCh1U1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cmbcIFCh2U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbcIFCh1U4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cmbcRFCh2U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents rdbRFtoRFCh2U1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbIFtoIFCh2U1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpbCh2U1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cmbcRFCh1U1 As TestKitCustomControlLib.TestKitComboBox
    ''' <summary>
    ''' One tab page per unit, TabU1 to TabU4, alongside the TabcUnits tab control.
    ''' </summary>
    Friend WithEvents TabU1 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Disable labels exist only for units 2, 3 and 4; unit 1 has none.
    ''' </summary>
    Friend WithEvents lblDisableUnit2 As System.Windows.Forms.Label
    Friend WithEvents cmbcRFCh1U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblDisableUnit4 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit3 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents grpbIFCh1U4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbRFCh1U4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbIFCh2U4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbRFCh2U4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbIFCh1U3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbRFCh1U3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbIFCh2U3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents grpbRFCh2U3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents grpbIFCh2U2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbRFCh2U2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbIFCh1U2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents grpbRFCh1U2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbIFCh1U1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbRFCh1U1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbIFCh2U1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpbRFCh2U1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabcUnits As System.Windows.Forms.TabControl
    Friend WithEvents txtbRFFrqCh1U3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbRFFrqCh1U2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmbcIFCh1U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents txtbIFFrqCh2U4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbRFFrqCh2U4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbIFFrqCh1U4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents grpbCh2U2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtbRFFrqCh1U4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtbIFFrqCh2U3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbRFFrqCh2U3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbIFFrqCh1U3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbIFFrqCh2U2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdbRFtoRFCh1U2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtbRFFrqCh2U2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbIFFrqCh1U2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents rdbRFtoRFCh2U2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents rdbIFtoIFCh2U2 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbcRFCh1U4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cmbcRFCh2U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents rdbIFtoIFCh1U4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbRFtoRFCh1U4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpbCh1U4 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbIFtoIFCh1U2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmbcIFCh2U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents grpbCh2U4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtbIFFrqCh2U1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbRFFrqCh2U1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmbcNumPathU4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents TabU2 As System.Windows.Forms.TabPage
    Friend WithEvents grpbCh1U2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents cmbcIFCh2U4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TabU3 As System.Windows.Forms.TabPage
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents cmbcNumPathU3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents grpbCh2U3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdbIFtoIFCh2U3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbRFtoRFCh2U3 As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmbcRFCh2U3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbcIFCh2U3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents grpbCh1U3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbIFtoIFCh1U3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbcRFCh2U4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rdbRFtoRFCh1U3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cmbcRFCh1U3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents cmbcIFCh1U3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents cmbcNumPathU2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TabU4 As System.Windows.Forms.TabPage
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents rdbRFtoRFCh2U4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbIFtoIFCh2U4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label70 As System.Windows.Forms.Label

    ''' <summary>
    ''' Set only in the constructor from its argument, so it is Nothing during InitializeComponent
    ''' and during field initialization.
    ''' </summary>
    Private m_APIInterface As APIInterface

    ''' <summary>
    ''' Declared without bounds, so each array is Nothing until assigned; the constructor's
    ''' InitArrays call is the only place here that can fill them, and any use before it raises a
    ''' null reference.
    ''' </summary>
    Private m_rdbRFtoRFChXUY(,) As RadioButton          'two dimensional arrays holding all instances of similar UI controls (names must be identical for arrays to work)
    Private m_rdbIFtoIFChXUY(,) As RadioButton
    Private m_txtbIFFrqChXUY(,) As TestKitTextBox
    Private m_txtbRFFrqChXUY(,) As TestKitTextBox
    Private m_cmbcRFChXUY(,) As TestKitComboBox
    Private m_cmbcIFChXUY(,) As TestKitComboBox
    ''' <summary>
    ''' Indexed by unit only, matching the one number-of-paths combo box per unit.
    ''' </summary>
    Private m_cmbcNumPathUY() As TestKitComboBox
    ''' <summary>
    ''' Channel-level group boxes, with separate RF and IF group boxes per channel and unit in the
    ''' next two arrays.
    ''' </summary>
    Private m_grpbChXUY(,) As GroupBox
    Private m_grpbRFChXUY(,) As GroupBox
    Private m_grpbIFChXUY(,) As GroupBox

    ''' <summary>
    ''' Field initializers run when the form is constructed, before the constructor body; with
    ''' NumberOfUnits at 5 this holds 4.
    ''' </summary>
    Private m_iNumOfAvailableUnits As Integer = NumberOfUnits - 1       'number of available dual-units (not counting Dummy units)
    ''' <summary>
    ''' Read once at construction from MainMod.APIInterface, before the constructor stores
    ''' ptrAPIInterface, so it reflects the module-level interface's UnitNum at that moment and does
    ''' not follow later changes to it.
    ''' </summary>
    Private m_iUnitView As Integer = MainMod.APIInterface.UnitNum
    ''' <summary>
    ''' VB array bounds are upper indices, so a bound of 1 covers indices 0 and 1 (two channels) and
    ''' the bound of 3 below covers 0 to 3 (four units), matching the Ch1 to Ch2 and U1 to U4
    ''' controls declared above.
    ''' </summary>
    Private m_ArrayDimX As Integer = 1
    Private m_ArrayDimY As Integer = 3

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Takes the API interface the form works through; the order of the steps below matters because
    ''' the arrays hold references to controls that only exist after InitializeComponent.
    ''' </summary>
    Public Sub New(ByVal ptrAPIInterface As APIInterface)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_APIInterface = ptrAPIInterface
        ' Must come after InitializeComponent: before it, every WithEvents control field is still
        ' Nothing, so gathering controls into the arrays earlier would store Nothing entries.
        InitArrays()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when called through Dispose, not from finalization, so managed
        ' components are released only on that path.
        If disposing Then
            ' components stays Nothing when the designer created nothing that needs a container,
            ' so it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always called, whatever disposing is, so the base form still releases its window handle
        ' and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
