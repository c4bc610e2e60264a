' Stand-in for the control suite's grid type DragSelectionContext, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DragSelectionContext

    Private ReadOnly _band As UltraGridBand
    Private ReadOnly _grid As UltraGridBase
    Private ReadOnly _selection As Selected
    Private ReadOnly _alwaysBeginDrag As Boolean

    Public Sub New(ByVal band As UltraGridBand, ByVal grid As UltraGridBase, ByVal selection As Selected, Optional ByVal alwaysBeginDrag As Boolean = False)
        Me._band = band
        Me._grid = grid
        Me._selection = selection
        Me._alwaysBeginDrag = alwaysBeginDrag
    End Sub

    Public Function InitializeFrom(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property IsDraggingGroupByButton As Boolean
End Class
