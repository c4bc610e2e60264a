' Stand-in for the control suite's grid type GroupByRowExpansionIndicatorUIElement, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class GroupByRowExpansionIndicatorUIElement
    Inherits Infragistics.Win.UIElement

    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

End Class
