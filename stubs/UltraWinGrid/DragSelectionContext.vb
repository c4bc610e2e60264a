' Stand-in for the control suite's grid type DragSelectionContext, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DragSelectionContext

    Public Function InitializeFrom(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property IsDraggingGroupByButton As Boolean
End Class
