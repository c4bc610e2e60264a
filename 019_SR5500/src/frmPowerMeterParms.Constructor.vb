' Builds the power meter parameters form from an API interface and a unit count, keeping the
' interface and its Fader, and frees designer components on disposal.
Imports Miroria.TASCommunications.Common
Imports Miroria.TASCommunications.APIInterface
Imports TestKitCustomControlLib
Imports TASHWCOMMONLib

Imports Miroria.TASCommunications.Inst.R2X7
Imports Miroria.TASCommunications.Inst.R2X8
Imports Miroria.TASCommunications.AM.PWM

Partial Public Class frmPowerMeterParms : Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New(ByVal objAPIInterface As APIInterface, ByVal NumOfAvailableUnits As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Stores one less than the unit count, so 4 units gives 3, and is set before InitArrays
        ' runs.
        m_iNumOfAvailableUnits = NumOfAvailableUnits - 1

        InitArrays()

        m_APIInterface = objAPIInterface
        m_Fader = objAPIInterface.Fader

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

#Region " Class Constants, Structures and Variables "

    Dim m_CurrUpLimit As Double = 0
    Dim m_CurrDownLimit As Double = 0
    Dim m_UpDownValue As Double = 0

    ''' <summary>
    ''' Upper bound 3 gives four strings, indices 0 to 3.
    ''' </summary>
    Dim m_ChConfig(3) As String

#End Region

End Class
