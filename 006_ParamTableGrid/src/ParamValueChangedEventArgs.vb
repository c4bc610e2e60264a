''' <summary>
''' Reports a new value for one parameter over a range of rows and gives the handler one slot per
''' row for a returned value and a validity flag. The handler writes through the Value and WasValid
''' indexers. The grid reads them back through the Friend GetValue and GetWasValid. All four are
''' bounds-checked against the same range.
''' </summary>
Public Class ParamValueChangedEventArgs
    Inherits EventArgs

    Private m_parmID As String
    Private m_iRow As Integer
    Private m_iEndRow As Integer
    Private m_sNewValue As String
    Private m_Value() As String
    Private m_WasValid() As Boolean
    Friend Sub New(ByVal sParmID As String, _
                   ByVal iRow As Integer, _
                   ByVal iEndRow As Integer, _
                   ByVal sNewValue As String)

        Me.m_parmID = sParmID
        Me.m_iRow = iRow
        Me.m_iEndRow = iEndRow
        Me.m_sNewValue = sNewValue
        ' ReDim takes the upper bound, so Row 3 and EndRow 5 give slots 0 to 2, which is three
        ' rows. Row equal to EndRow gives one slot. EndRow one less than Row gives an empty array,
        ' where every index throws.
        ReDim Me.m_Value(iEndRow - iRow)
        ' Flags the handler never sets stay False, the Boolean default, so such a row reads back
        ' as not valid. Values the handler never sets stay Nothing.
        ReDim Me.m_WasValid(iEndRow - iRow)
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

    Public ReadOnly Property NewValue() As String
        Get
            Return m_sNewValue
        End Get
    End Property

    Default Public WriteOnly Property Value(ByVal Index As Integer) As String
        Set(ByVal Value As String)
            ' An index outside 0 to the upper bound raises a plain Exception, not
            ' ArgumentOutOfRangeException, with the allowed range in its message.
            If Index < 0 Or Index > m_Value.GetUpperBound(0) Then
                Throw New Exception("Index is out of bounds.  Index = " & Index.ToString & ", valid range is 0 to " & m_Value.GetUpperBound(0).ToString)
            End If
            m_Value(Index) = Value
        End Set
    End Property

    Friend ReadOnly Property GetValue(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index > m_Value.GetUpperBound(0) Then
                Throw New Exception("Index is out of bounds.  Index = " & Index.ToString & ", valid range is 0 to " & m_Value.GetUpperBound(0).ToString)
            End If
            Return m_Value(Index)
        End Get
    End Property

    Public WriteOnly Property WasValid(ByVal Index As Integer) As Boolean
        Set(ByVal Value As Boolean)
            If Index < 0 Or Index > m_WasValid.GetUpperBound(0) Then
                Throw New Exception("Index is out of bounds.  Index = " & Index.ToString & ", valid range is 0 to " & m_WasValid.GetUpperBound(0).ToString)
            End If
            m_WasValid(Index) = Value
        End Set
    End Property

    Friend ReadOnly Property GetWasValid(ByVal Index As Integer) As Boolean
        Get
            If Index < 0 Or Index > m_WasValid.GetUpperBound(0) Then
                Throw New Exception("Index is out of bounds.  Index = " & Index.ToString & ", valid range is 0 to " & m_WasValid.GetUpperBound(0).ToString)
            End If
            Return m_WasValid(Index)
        End Get
    End Property
End Class
