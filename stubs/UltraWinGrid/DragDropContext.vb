' Stand-in for the control suite's grid type DragDropContext, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DragDropContext

    Private ReadOnly _band As UltraGridBand
    Private ReadOnly _grid As UltraGridBase
    Private ReadOnly _selection As Selected

    Public Sub New(ByVal band As UltraGridBand, ByVal grid As UltraGridBase, ByVal selection As Selected)
        Me._band = band
        Me._grid = grid
        Me._selection = selection
    End Sub

    Public Function InitializeDragItem(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
