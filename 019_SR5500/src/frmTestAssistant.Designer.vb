Partial Class frmTestAssistant
    Inherits System.Windows.Forms.Form

    Private DecimalChar As Char = Format(0.0R, "0.0").Chars(1)
    Public m_objTestManager() As clsTestManager
    Private m_bSetEnable As Boolean = True
    Private m_iCurrFaderCnfg As Integer
    Private m_iCurrFaderChanNumber As Integer
    Private m_bMore As Boolean = False
    Private m_ConfigUsingThisProfile() As Boolean
    Private m_SelectedProfile As Integer
    Private m_CurrTextbox As System.Windows.Forms.TextBox
    Private tmpTxt As String
    Private tmpTxtInitMouseDown As Boolean = False
    Private m_HardwareManager As clsHardwareManager
    Private Shared m_countEnter As Integer
    Private m_dropDownFlag As Boolean = True
    Private m_ProgressBarThread As New System.Threading.Thread(AddressOf ProgressBar)
    Private m_ProgressBar As frmProgressBar_Friend
    Private m_ArrayDim As Integer = 3
    Private m_iNumOfAvailableUnits As Integer
    Private m_bLoadIsComplete As Boolean = False
    Private m_iUnitView As Integer = MainMod.APIInterface.UnitNum
    Private m_bLoadIsDone As Boolean = False
    Private m_cmbUUTU() As System.Windows.Forms.ComboBox
    Private m_cmbTechnologyU() As System.Windows.Forms.ComboBox
    Private m_PanelU() As System.Windows.Forms.Panel
    Private m_optBandU() As System.Windows.Forms.RadioButton
    Private m_grpBandChanU() As System.Windows.Forms.GroupBox
    Private m_grpFadingProfU() As System.Windows.Forms.GroupBox
    Private m_optFreqU() As System.Windows.Forms.RadioButton
    Private m_grpFreqU() As System.Windows.Forms.GroupBox
    Private m_txtCarrierFreqU() As System.Windows.Forms.TextBox
    Private m_cmbBCU() As System.Windows.Forms.ComboBox
    Private m_txtChanNumU() As System.Windows.Forms.TextBox
    Private m_cmbChanNumU() As System.Windows.Forms.ComboBox
    Private m_optUseU() As System.Windows.Forms.RadioButton
    Private m_optDontUseU() As System.Windows.Forms.RadioButton
    Private m_txtInfoU() As System.Windows.Forms.TextBox
    Private m_TreeViewU() As System.Windows.Forms.TreeView
    Private m_lblSelProfileU() As System.Windows.Forms.Label
    Private m_lblUUTU() As System.Windows.Forms.Label
    Private m_lblBCU() As System.Windows.Forms.Label
    Private m_lblChanU() As System.Windows.Forms.Label
    Private m_lblFreqU() As System.Windows.Forms.Label
    Private m_lblFreqUnitsU() As System.Windows.Forms.Label
    Private m_lblSelProfileLabelU() As System.Windows.Forms.Label

    Public Sub New(ByVal objHardwareManager As clsHardwareManager, ByVal NumOfAvailableUnits As Integer)
        MyBase.New()
        InitializeComponent()
        InitArrays()
        m_HardwareManager = objHardwareManager
        m_iNumOfAvailableUnits = NumOfAvailableUnits - 1
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblDisableUnit2 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit4 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit3 As System.Windows.Forms.Label
    Friend WithEvents TabcUnits As System.Windows.Forms.TabControl
    Friend WithEvents TabU1 As System.Windows.Forms.TabPage
    Friend WithEvents TabU2 As System.Windows.Forms.TabPage
    Friend WithEvents TabU3 As System.Windows.Forms.TabPage
    Friend WithEvents TabU4 As System.Windows.Forms.TabPage
    Friend WithEvents cmbUUTU1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTechnologyU1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblUUTU1 As System.Windows.Forms.Label
    Friend WithEvents lblTechLabelU1 As System.Windows.Forms.Label
    Friend WithEvents PanelU1 As System.Windows.Forms.Panel
    Friend WithEvents lblSelProfileU4 As System.Windows.Forms.Label
    Friend WithEvents txtInfoU4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSelProfileLabelU1 As System.Windows.Forms.Label
    Friend WithEvents TreeViewU3 As System.Windows.Forms.TreeView
    Friend WithEvents lblSelProfileLabelU2 As System.Windows.Forms.Label
    Friend WithEvents lblSelProfileU3 As System.Windows.Forms.Label
    Friend WithEvents lblSelProfileLabelU3 As System.Windows.Forms.Label
    Friend WithEvents lblSelProfileLabelU4 As System.Windows.Forms.Label
    Friend WithEvents txtInfoU3 As System.Windows.Forms.TextBox
    Friend WithEvents TreeViewU2 As System.Windows.Forms.TreeView
    Friend WithEvents lblSelProfileU2 As System.Windows.Forms.Label
    Friend WithEvents txtInfoU2 As System.Windows.Forms.TextBox
    Friend WithEvents TreeViewU1 As System.Windows.Forms.TreeView
    Friend WithEvents cmbTechnologyU2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelProfileU1 As System.Windows.Forms.Label
    Friend WithEvents txtInfoU1 As System.Windows.Forms.TextBox
    Friend WithEvents lblUUTU2 As System.Windows.Forms.Label
    Friend WithEvents optDontUseU4 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbChanNumU4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTechLabelU2 As System.Windows.Forms.Label
    Friend WithEvents txtChanNumU4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbUUTU2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBCU4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTechnologyU3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblUUTU3 As System.Windows.Forms.Label
    Friend WithEvents lblBCU4 As System.Windows.Forms.Label
    Friend WithEvents lblChanU4 As System.Windows.Forms.Label
    Friend WithEvents lblTechLabelU3 As System.Windows.Forms.Label
    Friend WithEvents cmbUUTU3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtCarrierFreqU4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTechnologyU4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblUUTU4 As System.Windows.Forms.Label
    Friend WithEvents lblFreqU4 As System.Windows.Forms.Label
    Friend WithEvents lblTechLabelU4 As System.Windows.Forms.Label
    Friend WithEvents cmbUUTU4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblFreqUnitsU4 As System.Windows.Forms.Label
    Friend WithEvents optBandU1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFreqU4 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelU2 As System.Windows.Forms.Panel
    Friend WithEvents optFreqU4 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFadingProfU4 As System.Windows.Forms.GroupBox
    Friend WithEvents optBandU2 As System.Windows.Forms.RadioButton
    Friend WithEvents optUseU4 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelU3 As System.Windows.Forms.Panel
    Friend WithEvents PanelU4 As System.Windows.Forms.Panel
    Friend WithEvents grpBandChanU1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblBCU1 As System.Windows.Forms.Label
    Friend WithEvents optDontUseU3 As System.Windows.Forms.RadioButton
    Friend WithEvents grpBandChanU2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbChanNumU3 As System.Windows.Forms.ComboBox
    Friend WithEvents optBandU3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtChanNumU3 As System.Windows.Forms.TextBox
    Friend WithEvents grpBandChanU3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbBCU3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblBCU3 As System.Windows.Forms.Label
    Friend WithEvents optBandU4 As System.Windows.Forms.RadioButton
    Friend WithEvents lblChanU3 As System.Windows.Forms.Label
    Friend WithEvents grpBandChanU4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFadingProfU1 As System.Windows.Forms.GroupBox
    Friend WithEvents optFreqU1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFreqU1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCarrierFreqU3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFreqUnitsU1 As System.Windows.Forms.Label
    Friend WithEvents lblFreqU1 As System.Windows.Forms.Label
    Friend WithEvents txtCarrierFreqU1 As System.Windows.Forms.TextBox
    Friend WithEvents TreeViewU4 As System.Windows.Forms.TreeView
    Friend WithEvents lblFreqU3 As System.Windows.Forms.Label
    Friend WithEvents lblChanU1 As System.Windows.Forms.Label
    Friend WithEvents cmbBCU1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblFreqUnitsU3 As System.Windows.Forms.Label
    Friend WithEvents txtChanNumU1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbChanNumU1 As System.Windows.Forms.ComboBox
    Friend WithEvents optUseU1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFreqU3 As System.Windows.Forms.GroupBox
    Friend WithEvents optDontUseU1 As System.Windows.Forms.RadioButton
    Friend WithEvents optUseU2 As System.Windows.Forms.RadioButton
    Friend WithEvents optFreqU3 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFadingProfU2 As System.Windows.Forms.GroupBox
    Friend WithEvents optFreqU2 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFreqU2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFadingProfU3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFreqUnitsU2 As System.Windows.Forms.Label
    Friend WithEvents lblFreqU2 As System.Windows.Forms.Label
    Friend WithEvents optUseU3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtCarrierFreqU2 As System.Windows.Forms.TextBox
    Friend WithEvents lblChanU2 As System.Windows.Forms.Label
    Friend WithEvents lblBCU2 As System.Windows.Forms.Label
    Friend WithEvents optDontUseU2 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbBCU2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtChanNumU2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbChanNumU2 As System.Windows.Forms.ComboBox
End Class
