' Holds two independent on/off options in private fields, each exposed through a read/write
' property that stores and returns the value unchanged, with no validation or side effects.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class clsConfigOptions

#Region "Private Declaration"
    Private m_bDispCoupledParamMessage As Boolean
    Private m_bAutoPlayOn As Boolean
#End Region

#Region "Public Constructors"
    ''' <summary>
    ''' Both options start as False, so a new instance has auto-play and the coupled-parameter
    ''' message switched off until a caller sets them.
    ''' </summary>
    Public Sub New()
        m_bDispCoupledParamMessage = False
        m_bAutoPlayOn = False
    End Sub
#End Region

#Region "Public Properties"
    Public Property IsAutoPlayOn() As Boolean
        Get
            Return m_bAutoPlayOn
        End Get
        Set(ByVal Value As Boolean)
            m_bAutoPlayOn = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the last value set, or False if none was set.
    ''' </summary>
    Public Property DisplayCoupledParameterMessage() As Boolean
        Get
            Return m_bDispCoupledParamMessage
        End Get
        Set(ByVal Value As Boolean)
            m_bDispCoupledParamMessage = Value
        End Set
    End Property
#End Region

End Class
