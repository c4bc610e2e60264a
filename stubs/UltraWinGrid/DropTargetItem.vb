' Stand-in for the control suite's grid type DropTargetItem, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DropTargetItem

    Public Property ColumnHeader As Object

    Public Property DropLocation As Object

    Public Property GridItem As Object

    Public Property GroupHeader As Object

    Public Property IsDropTargetColumn As Boolean

    Public Property IsDropTargetEmptyLevel As Boolean

    Public Property IsDropTargetGroup As Boolean

    Public Property Level As Integer
End Class
