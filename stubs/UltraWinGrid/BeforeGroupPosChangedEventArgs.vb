' Stand-in for the control suite's grid event data BeforeGroupPosChangedEventArgs, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call.

Public Class BeforeGroupPosChangedEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Private ReadOnly _posChanged As PosChanged
    Private ReadOnly _items As UltraGridGroup()

    Public Sub New(ByVal posChanged As PosChanged, ByVal items As UltraGridGroup())
        Me._posChanged = posChanged
        Me._items = items
    End Sub

    Public ReadOnly Property PosChanged() As PosChanged
        Get
            Return Me._posChanged
        End Get
    End Property

    Public ReadOnly Property Groups() As UltraGridGroup()
        Get
            Return Me._items
        End Get
    End Property

End Class
