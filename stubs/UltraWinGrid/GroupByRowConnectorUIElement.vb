' Stand-in for the control suite's grid type GroupByRowConnectorUIElement, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class GroupByRowConnectorUIElement
    Inherits Infragistics.Win.UIElement

    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

    Public Function bem(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
