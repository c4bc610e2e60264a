''' <summary>
''' Asks handlers for a parameter's value over the rows Row to EndRow, with one string slot per row.
''' The handler fills slots through the default write-only Value indexer, and the grid reads them
''' with GetValue. Slots left unset read back as Nothing.
''' </summary>
Public Class ParamValueRequestedEventArgs
    Inherits EventArgs

    Private m_parmID As String
    Private m_iRow As Integer
    Private m_iEndRow As Integer
    Private m_Value() As String

    Friend Sub New(ByVal sParmID As String, _
                    ByVal iRow As Integer, _
                    ByVal iEndRow As Integer)
        Me.m_parmID = sParmID
        Me.m_iRow = iRow
        Me.m_iEndRow = iEndRow
        ' Sized the same way as ParamValueChangedEventArgs: Row 4 and EndRow 4 give upper bound 0,
        ' which is one slot.
        ReDim Me.m_Value(iEndRow - iRow)
    End Sub

    Public ReadOnly Property ParmID() As String
        Get
            Return Me.m_parmID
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

    Default Public WriteOnly Property Value(ByVal Index As Integer) As String
        Set(ByVal Value As String)
            If Index < 0 Or Index > m_Value.GetUpperBound(0) Then
                Throw New Exception("Index is out of bounds.  Index = " & Index.ToString & ", valid range is 0 to " & m_Value.GetUpperBound(0).ToString)
            End If
            m_Value(Index) = Value
        End Set
    End Property

    Friend ReadOnly Property GetValue(ByVal Index As Integer) As String
        Get
            ' Reading checks the same bounds as writing, so an index the handler could not have
            ' set also throws here.
            If Index < 0 Or Index > Me.m_Value.GetUpperBound(0) Then
                Throw New Exception("Index is out of bounds.  Index = " & Index.ToString & ", valid range is 0 to " & Me.m_Value.GetUpperBound(0).ToString)
            End If
            Return Me.m_Value(Index)
        End Get
    End Property
End Class
