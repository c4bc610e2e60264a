' Stand-in for the control suite's grid type ColumnCloneState, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class ColumnCloneState

    Public Property colGroup As Object

    Public Property colInit As Object

    Public Property colLevel As Integer

    Public Property colVisiblePos As Object

    Public Property colWidth As Integer

    Public Property posChanged As Object
End Class
