' Stand-in for the control suite's grid type BandHeadersUIElement, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class BandHeadersUIElement
    Inherits Infragistics.Win.UIElement

    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

    Public Function po(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
