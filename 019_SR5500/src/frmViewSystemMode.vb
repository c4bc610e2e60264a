' Holds a Windows Forms view that shows the system's channel mode and a three-by-four grid of
' channel parameter readouts. The constructor keeps the supplied APIInterface and indexes the
' designer's controls into arrays. Four picture boxes and their display names share indexes 0 to
' 3. The labels, text boxes and unit labels of the grid sit at [row, column], with rows 1 to 3 and
' columns 1 to 4. It then fills caption, unit and number-format tables for single, dual, Rx
' diversity and Tx diversity layouts, so any code that has a mode, row and column can look up the
' text and format for that cell. ValidateChildren is overridden so that closing the form does not
' fail on validation.
Imports System.ComponentModel
Imports SR5500.UserMessageOutputs
Imports System.windows.forms
Imports SR5500.Constants

Partial Public Class frmViewSystemMode

#Region "Declarations"
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rounded frames that group the picture, mode and parameter areas. The numbered ChPra1 to
    ''' ChPra3 frames line up with the three rows of the parameter grid.
    ''' </summary>
    Friend WithEvents rfra5500RltSysPic As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfra5500SysMod As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfra5500ChPra3 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfra5500ChPra2 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfra5500ChPra1 As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfra5500ChPram As SR5500CustomControlLib.RoundFrame
    ''' <summary>
    ''' One radio button per parameter row, numbered to match rows 1 to 3 of the grid arrays.
    ''' </summary>
    Friend WithEvents rbnChPra1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbnChPra2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbnChPra3 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Caption labels of the grid, named lblChPra{row}_{column}. The constructor places each one at
    ''' m_lblChParam(row, column).
    ''' </summary>
    Friend WithEvents lblChPra1_1 As System.Windows.Forms.Label
    Friend WithEvents lblChPra1_2 As System.Windows.Forms.Label
    Friend WithEvents lblChPra1_3 As System.Windows.Forms.Label
    Friend WithEvents lblChPra1_4 As System.Windows.Forms.Label
    Friend WithEvents lblChPra3_1 As System.Windows.Forms.Label
    Friend WithEvents lblChPra3_2 As System.Windows.Forms.Label
    Friend WithEvents lblChPra3_3 As System.Windows.Forms.Label
    Friend WithEvents lblChPra3_4 As System.Windows.Forms.Label
    Friend WithEvents lblChPra2_1 As System.Windows.Forms.Label
    Friend WithEvents lblChPra2_2 As System.Windows.Forms.Label
    Friend WithEvents lblChPra2_3 As System.Windows.Forms.Label
    Friend WithEvents lblChPra2_4 As System.Windows.Forms.Label
#End Region
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Takes the APIInterface after InitializeComponent has created the controls. Every array slot
    ''' below must be filled only after that call, or it would hold Nothing.
    ''' </summary>
    Public Sub New(ByVal objAPIInterface As APIInterface)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_APIInterface = objAPIInterface

        ' Slots 0 to 3 of m_PicBox and m_picName pair each layout picture with its display name by
        ' index. Slot 2, for example, pairs picbRxDiversity with "Rx Diversity Channel".
        m_PicBox(0) = picbSingleCh
        m_PicBox(1) = picbDualCh
        m_PicBox(2) = picbRxDiversity
        m_PicBox(3) = picbTxDiversity

        m_picName(0) = "Single Channel"
        m_picName(1) = "Dual Channel"
        m_picName(2) = "Rx Diversity Channel"
        m_picName(3) = "Tx Diversity Channel"

        ' Rows and columns start at 1, so row 0 and column 0 of these arrays are never assigned
        ' here. Code that loops over the arrays from 0 must expect Nothing in those slots.
        m_lblChParam(1, 1) = lblChPra1_1
        m_lblChParam(1, 2) = lblChPra1_2
        m_lblChParam(1, 3) = lblChPra1_3
        m_lblChParam(1, 4) = lblChPra1_4

        m_lblChParam(2, 1) = lblChPra2_1
        m_lblChParam(2, 2) = lblChPra2_2
        m_lblChParam(2, 3) = lblChPra2_3
        m_lblChParam(2, 4) = lblChPra2_4

        m_lblChParam(3, 1) = lblChPra3_1
        m_lblChParam(3, 2) = lblChPra3_2
        m_lblChParam(3, 3) = lblChPra3_3
        m_lblChParam(3, 4) = lblChPra3_4

        ' The grid text boxes are stored as TextBox, so code that reads them through m_txtbChParam
        ' sees only TextBox members.
        m_txtbChParam(1, 1) = txtbChPra1_1
        m_txtbChParam(1, 2) = txtbChPra1_2
        m_txtbChParam(1, 3) = txtbChPra1_3
        m_txtbChParam(1, 4) = txtbChPra1_4

        m_txtbChParam(2, 1) = txtbChPra2_1
        m_txtbChParam(2, 2) = txtbChPra2_2
        m_txtbChParam(2, 3) = txtbChPra2_3
        m_txtbChParam(2, 4) = txtbChPra2_4

        m_txtbChParam(3, 1) = txtbChPra3_1
        m_txtbChParam(3, 2) = txtbChPra3_2
        m_txtbChParam(3, 3) = txtbChPra3_3
        m_txtbChParam(3, 4) = txtbChPra3_4

        ' Each unit label sits at the same (row, column) as its caption label and text box, so one
        ' index pair addresses a whole cell.
        m_lblUnit(1, 1) = lblUnit1_1
        m_lblUnit(1, 2) = lblUnit1_2
        m_lblUnit(1, 3) = lblUnit1_3
        m_lblUnit(1, 4) = lblUnit1_4

        m_lblUnit(2, 1) = lblUnit2_1
        m_lblUnit(2, 2) = lblUnit2_2
        m_lblUnit(2, 3) = lblUnit2_3
        m_lblUnit(2, 4) = lblUnit2_4

        m_lblUnit(3, 1) = lblUnit3_1
        m_lblUnit(3, 2) = lblUnit3_2
        m_lblUnit(3, 3) = lblUnit3_3
        m_lblUnit(3, 4) = lblUnit3_4

        ' In these tables, the third index 1 holds the caption text and index 2 holds the unit
        ' text. The single channel layout fills only columns 1 and 2 in each row, which matches
        ' the 0 To 2 bound of m_singleChLabels. For example, cell (3, 2) reads "N1=" with unit
        ' "dBm" and format "0.0".
        m_txtbSingleChParamFormat(1, 1) = "0.0"
        m_singleChLabels(1, 1, 1) = "C1="
        m_singleChLabels(1, 1, 2) = "dBm"

        m_txtbSingleChParamFormat(1, 2) = "0.0"
        m_singleChLabels(1, 2, 1) = "C1/N1="
        m_singleChLabels(1, 2, 2) = "dB"

        m_txtbSingleChParamFormat(2, 1) = "0.0"
        m_singleChLabels(2, 1, 1) = "N1="
        m_singleChLabels(2, 1, 2) = "dBm"

        m_txtbSingleChParamFormat(2, 2) = "0.0"
        m_singleChLabels(2, 2, 1) = "C1/N1="
        m_singleChLabels(2, 2, 2) = "dB"

        m_txtbSingleChParamFormat(3, 1) = "0.0"
        m_singleChLabels(3, 1, 1) = "C1="
        m_singleChLabels(3, 1, 2) = "dBm"

        m_txtbSingleChParamFormat(3, 2) = "0.0"
        m_singleChLabels(3, 2, 1) = "N1="
        m_singleChLabels(3, 2, 2) = "dBm"

        ' The dual channel layout uses all four columns of every row. Columns 1 and 2 describe
        ' channel 1 and columns 3 and 4 describe channel 2, so row 1 shows C1, C1/N1, C2 and
        ' C2/N2.
        m_txtbDualChParamFormat(1, 1) = "0.0"
        m_dualChLabels(1, 1, 1) = "C1="
        m_dualChLabels(1, 1, 2) = "dBm"

        m_txtbDualChParamFormat(1, 2) = "0.0"
        m_dualChLabels(1, 2, 1) = "C1/N1="
        m_dualChLabels(1, 2, 2) = "dB"

        m_txtbDualChParamFormat(1, 3) = "0.0"
        m_dualChLabels(1, 3, 1) = "C2="
        m_dualChLabels(1, 3, 2) = "dBm"

        m_txtbDualChParamFormat(1, 4) = "0.0"
        m_dualChLabels(1, 4, 1) = "C2/N2="
        m_dualChLabels(1, 4, 2) = "dB"

        m_txtbDualChParamFormat(2, 1) = "0.0"
        m_dualChLabels(2, 1, 1) = "N1="
        m_dualChLabels(2, 1, 2) = "dBm"

        m_txtbDualChParamFormat(2, 2) = "0.0"
        m_dualChLabels(2, 2, 1) = "C1/N1="
        m_dualChLabels(2, 2, 2) = "dB"

        m_txtbDualChParamFormat(2, 3) = "0.0"
        m_dualChLabels(2, 3, 1) = "N2="
        m_dualChLabels(2, 3, 2) = "dBm"

        m_txtbDualChParamFormat(2, 4) = "0.0"
        m_dualChLabels(2, 4, 1) = "C2/N2="
        m_dualChLabels(2, 4, 2) = "dB"

        m_txtbDualChParamFormat(3, 1) = "0.0"
        m_dualChLabels(3, 1, 1) = "C1="
        m_dualChLabels(3, 1, 2) = "dBm"

        m_txtbDualChParamFormat(3, 2) = "0.0"
        m_dualChLabels(3, 2, 1) = "N1="
        m_dualChLabels(3, 2, 2) = "dBm"

        m_txtbDualChParamFormat(3, 3) = "0.0"
        m_dualChLabels(3, 3, 1) = "C2="
        m_dualChLabels(3, 3, 2) = "dBm"

        m_txtbDualChParamFormat(3, 4) = "0.0"
        m_dualChLabels(3, 4, 1) = "N2="
        m_dualChLabels(3, 4, 2) = "dBm"
        ' Arrays are reference types, so these two assignments make the Rx tables the same objects
        ' as the dual tables. The arrays declared for the Rx fields are dropped. Any later change
        ' to a dual entry also appears in the Rx layout, and the reverse is also true.
        m_rxChLabels = m_dualChLabels
        m_txtbRxChParamFormat = m_txtbDualChParamFormat

        ' The Tx diversity layout fills columns 1 to 3, which matches the 0 To 3 bound of
        ' m_txChLabels. Row 1, for example, shows "C=" in dBm, "C/N=" in dB and "C1/C2=" in dB.
        m_txtbTxChParamFormat(1, 1) = "0.0"
        m_txChLabels(1, 1, 1) = "C="
        m_txChLabels(1, 1, 2) = "dBm"

        m_txtbTxChParamFormat(1, 2) = "0.0"
        m_txChLabels(1, 2, 1) = "C/N="
        m_txChLabels(1, 2, 2) = "dB"

        m_txtbTxChParamFormat(1, 3) = "0.0"
        m_txChLabels(1, 3, 1) = "C1/C2="
        m_txChLabels(1, 3, 2) = "dB"

        m_txtbTxChParamFormat(2, 1) = "0.0"
        m_txChLabels(2, 1, 1) = "N="
        m_txChLabels(2, 1, 2) = "dBm"

        m_txtbTxChParamFormat(2, 2) = "0.0"
        m_txChLabels(2, 2, 1) = "C1/N="
        m_txChLabels(2, 2, 2) = "dB"

        m_txtbTxChParamFormat(2, 3) = "0.0"
        m_txChLabels(2, 3, 1) = "C2/N="
        m_txChLabels(2, 3, 2) = "dB"

        m_txtbTxChParamFormat(3, 1) = "0.0"
        m_txChLabels(3, 1, 1) = "C1="
        m_txChLabels(3, 1, 2) = "dBm"

        m_txtbTxChParamFormat(3, 2) = "0.0"
        m_txChLabels(3, 2, 1) = "C2="
        m_txChLabels(3, 2, 2) = "dBm"

        m_txtbTxChParamFormat(3, 3) = "0.0"
        m_txChLabels(3, 3, 1) = "N="
        m_txChLabels(3, 3, 2) = "dBm"

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the component container only on an explicit Dispose call, and only if it
        ' exists. The base call still runs in every case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Frame and label controls for the correlation settings. The coefficient and mode are chosen
    ''' through the TestKit combo box and text box declared below.
    ''' </summary>
    Friend WithEvents rfra5500RltSysAWGNCorr As SR5500CustomControlLib.RoundFrame

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblNo1 As System.Windows.Forms.Label
    Friend WithEvents lblNo1Val As System.Windows.Forms.Label
    Friend WithEvents lblNo2Val As System.Windows.Forms.Label
    Friend WithEvents lblNo2 As System.Windows.Forms.Label
    Friend WithEvents lblNoVal As System.Windows.Forms.Label
    Friend WithEvents lblNo As System.Windows.Forms.Label
    ''' <summary>
    ''' Combo box that selects the channel correlation mode. Its paired label is
    ''' lblRltSysChCorrType.
    ''' </summary>
    Friend WithEvents cmbSR5500RltSysChCorrMode As TestKitCustomControlLib.TestKitComboBox
    Private components As System.ComponentModel.IContainer

    'Windows Form Designer generated code
    Friend WithEvents picbRltSysMod As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Text boxes of the parameter grid, named txtbChPra{row}_{column}. They are indexed into
    ''' m_txtbChParam in the constructor.
    ''' </summary>
    Friend WithEvents txtbChPra1_3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra1_4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra2_1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra2_2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra2_3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra2_4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra3_1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra3_2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra3_3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbChPra3_4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents picbSingleCh As System.Windows.Forms.PictureBox
    Friend WithEvents txtbChPra1_1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents picbDualCh As System.Windows.Forms.PictureBox
    Friend WithEvents picbRxDiversity As System.Windows.Forms.PictureBox
    Friend WithEvents picbTxDiversity As System.Windows.Forms.PictureBox
    Friend WithEvents txtbChPra1_2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblUnit1_1 As System.Windows.Forms.Label
    Friend WithEvents lblUnit3_2 As System.Windows.Forms.Label
    Friend WithEvents lblUnit2_3 As System.Windows.Forms.Label
    Friend WithEvents lblUnit2_1 As System.Windows.Forms.Label
    Friend WithEvents lblUnit1_4 As System.Windows.Forms.Label
    Friend WithEvents lblUnit1_3 As System.Windows.Forms.Label
    Friend WithEvents lblUnit1_2 As System.Windows.Forms.Label
    Friend WithEvents lblUnit3_4 As System.Windows.Forms.Label
    Friend WithEvents lblUnit3_3 As System.Windows.Forms.Label
    Friend WithEvents lblUnit2_4 As System.Windows.Forms.Label
    Friend WithEvents lblUnit2_2 As System.Windows.Forms.Label
    Friend WithEvents lblUnit3_1 As System.Windows.Forms.Label
    Friend WithEvents lblRltSysChCorrType As System.Windows.Forms.Label
    Friend WithEvents lblRltSysChCorCof As System.Windows.Forms.Label
    Friend WithEvents txtb5500RltSysChCorCoe As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents rfra5500RltSysChCorr As SR5500CustomControlLib.RoundFrame
    Friend WithEvents rfra5500RltSysChCorrLbl As SR5500CustomControlLib.RoundFrame
    Friend WithEvents cmbSR5500AWGNCorCof As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblAWGNCorcof As System.Windows.Forms.Label
    Friend WithEvents rfra5500RltSysAWGNCorrLbl As SR5500CustomControlLib.RoundFrame
#End Region

#Region "Global Declarations"

    ''' <summary>
    ''' Form-wide state. m_APIInterface is set once in the constructor. The other mode fields start
    ''' empty and are left for the other members of the class to fill.
    ''' </summary>
    Private m_ChannelConfiguration As clsHardwareManager.ChannelConfigModes
    Private m_APIInterface As APIInterface
    Private m_ChConfig As String
    Private m_CalcChParam As New clsCalcChParam
    ''' <summary>
    ''' Parallel arrays indexed 0 to 3. The same index gives a layout's picture box and its display
    ''' name.
    ''' </summary>
    Private m_PicBox(0 To 3) As PictureBox
    Private m_picName(0 To 3) As String
    Private m_txtbChParam(0 To 3, 0 To 4) As TextBox
    Private m_lblChParam(0 To 3, 0 To 4) As Label
    Private m_lblUnit(0 To 3, 0 To 4) As Label
    ''' <summary>
    ''' Format strings per layout, indexed [row, column] like the control grid. The value "0.0" is a
    ''' .NET custom numeric format: if passed to ToString, it shows -87.46 as "-87.5".
    ''' </summary>
    Private m_txtbSingleChParamFormat(0 To 3, 0 To 4) As String
    Private m_txtbDualChParamFormat(0 To 3, 0 To 4) As String
    Private m_txtbRxChParamFormat(0 To 3, 0 To 4) As String
    Private m_txtbTxChParamFormat(0 To 3, 0 To 4) As String
    ''' <summary>
    ''' Caption and unit tables per layout, indexed [row, column, part]. Part 1 is the caption and
    ''' part 2 is the unit. Index 0 in each dimension is left unset.
    ''' </summary>
    Private m_singleChLabels(0 To 3, 0 To 2, 0 To 2) As String
    Private m_dualChLabels(0 To 3, 0 To 4, 0 To 2) As String
    Private m_rxChLabels(0 To 3, 0 To 4, 0 To 2) As String
    Private m_txChLabels(0 To 3, 0 To 3, 0 To 2) As String

    ''' <summary>
    ''' These constants equal the upper row bound (3) and column bound (4) of the grid arrays above.
    ''' They must change together with those array bounds.
    ''' </summary>
    Private Const m_iBOXEND As Integer = 3
    Private Const m_jCOMPEND As Integer = 4
    Private m_dotFlag As Boolean
    Private m_dotAssignTextBox As TextBox
    Private m_Bugflag As Boolean
#End Region

    ''' <summary>
    ''' Mono's Close validates every control of the closing form; Windows validates only the one
    ''' with the focus, which Mono validates as the view leaves the main window. A box the user
    ''' never touched (a channel 2 box after a change to single channel mode) is not validated.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        ' Reports success without calling the base method. As a result, no child's Validating
        ' event is raised through this call, whatever the state of the child.
        Return True
    End Function

End Class
