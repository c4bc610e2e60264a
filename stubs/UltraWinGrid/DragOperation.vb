' Stand-in for the control suite's grid type DragOperation, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DragOperation

    Public Function DoDragDrop() As Object
        Return Nothing
    End Function

    Public Property DragStrategy As Object

    Public Function Initialize(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetDragStrategy(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function StartDrag() As Object
        Return Nothing
    End Function

    Public Function UpdateDragImage(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
