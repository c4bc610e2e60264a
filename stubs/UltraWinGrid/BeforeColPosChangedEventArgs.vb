' Stand-in for the control suite's grid event data BeforeColPosChangedEventArgs, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call.

Public Class BeforeColPosChangedEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Private ReadOnly _posChanged As PosChanged
    Private ReadOnly _items As ColumnHeader()

    Public Sub New(ByVal posChanged As PosChanged, ByVal items As ColumnHeader())
        Me._posChanged = posChanged
        Me._items = items
    End Sub

    Public ReadOnly Property PosChanged() As PosChanged
        Get
            Return Me._posChanged
        End Get
    End Property

    Public ReadOnly Property ColumnHeaders() As ColumnHeader()
        Get
            Return Me._items
        End Get
    End Property

End Class
