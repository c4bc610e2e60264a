' Stand-in for the control suite's grid type GridEventManager, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class GridEventManager

    Public Function InProgress(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property [Grid] As UltraGrid
End Class
