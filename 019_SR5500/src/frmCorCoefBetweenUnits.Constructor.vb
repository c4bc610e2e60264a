Imports SR5500.MainMod

Partial Public Class frmCorCoefBetweenUnits

	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read once, when the form is constructed; later changes to NumberOfUnits do not reach this
    ''' instance.
    ''' </summary>
    Private m_NumOfUnits As Int32 = NumberOfUnits
    Private m_MaxNumOfUnitsSupprtedInFrm As Int32 = 8
    ''' <summary>
    ''' VB bounds are upper bounds, so this is 17 x 17 and channels 1 to 16 can index it directly.
    ''' </summary>
    Private m_txtbcChxChy(16, 16) As TestKitCustomControlLib.TestKitTextBox
    ''' <summary>
    ''' Holds 121 slots, 0 to 120; 16 channels give 16*15/2 = 120 distinct pairs.
    ''' </summary>
    Private m_txtbcCorrCoef(120) As TestKitCustomControlLib.TestKitTextBox
    Private m_pnlChx(16) As Panel
    Private m_lblUxChy(8, 2, 1) As Label
    Private m_lbl_ChX(16) As Label
    ''' <summary>
    ''' Stops at 15, one short of m_lbl_ChX, matching lblCh15 as the highest of these labels.
    ''' </summary>
    Private m_lblChX(15) As Label
    Private m_counter As Integer = 0
    Private m_bOKbntClicked As Boolean = False

#Region " Windows Form Designer generated code "

	''' <summary>
	''' InitializeComponent must run before InitArray, because the WithEvents control fields are
	''' Nothing until it creates them. m_APIInterface is set only after InitArray returns, so
	''' InitArray runs without it.
	''' </summary>
	Public Sub New(ByVal objAPiInterface As APIInterface)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Initialize array for holding arrays of Textbox control handles.
		' This also gives scalable support.
		InitArray()

		' Save a handle to the form's main API class.
		m_APIInterface = objAPiInterface
	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' When disposing is False, managed components must not be touched.
		If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base form is always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

End Class
