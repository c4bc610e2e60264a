''' <summary>
''' Asks a handler for the list of choices for one parameter at one row. The handler can only write
''' the array through ListArray, and the grid reads it back through the Friend GetListArray, which
''' returns Nothing if no handler set a list.
''' </summary>
Public Class ParamListRequestedEventArgs
    Inherits EventArgs

    Private m_parmID As String
    Private m_Row As Integer
    Private m_List As String()

    Friend Sub New(ByVal sParmID As String, _
                    ByVal iRow As Integer)
        Me.m_parmID = sParmID
        Me.m_Row = iRow
    End Sub

    Public ReadOnly Property ParmID() As String
        Get
            Return Me.m_parmID
        End Get
    End Property

    Public ReadOnly Property Row() As Integer
        Get
            Return m_Row
        End Get
    End Property

    Public WriteOnly Property ListArray() As String()
        Set(ByVal Value As String())
            m_List = Value
        End Set
    End Property
    Friend ReadOnly Property GetListArray() As String()
        Get
            Return m_List
        End Get
    End Property

End Class
