''' <summary>
''' Carries a parameter ID and a row range from the grid to a handler that opens a dialog for those
''' rows. The constructor values cannot change once the object is built.
''' </summary>
Public Class DialogBoxEventArgs
    Inherits EventArgs
    Private m_parmID As String
    Private m_iRow As Integer
    Private m_iEndRow As Integer
    Private m_Form As Windows.Forms.Form

    Friend Sub New(ByVal sParmID As String, _
                   ByVal iRow As Integer, _
                   ByVal iEndRow As Integer)
        Me.m_parmID = sParmID
        Me.m_iRow = iRow
        Me.m_iEndRow = iEndRow
    End Sub

    Public ReadOnly Property ParmID() As String
        Get
            Return m_parmID
        End Get
    End Property

    Public ReadOnly Property Row() As Integer
        Get
            Return m_iRow
        End Get
    End Property

    Public ReadOnly Property EndRow() As Integer
        Get
            Return m_iEndRow
        End Get
    End Property

    ''' <summary>
    ''' The one writable slot: it stays Nothing until a handler assigns a form, and any code holding
    ''' this same object can then read it back.
    ''' </summary>
    Public Property DialogForm() As Windows.Forms.Form
        Get
            Return m_Form
        End Get
        Set(ByVal value As Windows.Forms.Form)
            m_Form = value
        End Set
    End Property

End Class
