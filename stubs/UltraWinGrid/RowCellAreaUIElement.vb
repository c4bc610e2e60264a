' Stand-in for the control suite's grid type RowCellAreaUIElement, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class RowCellAreaUIElement
    Inherits Infragistics.Win.UIElement

    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

    Public Property InFirstCardAreaRow As Object

    Public Property InLastCardAreaCol As Object
End Class
