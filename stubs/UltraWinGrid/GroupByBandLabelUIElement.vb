' Stand-in for the control suite's grid type GroupByBandLabelUIElement, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class GroupByBandLabelUIElement
    Inherits Infragistics.Win.UIElement

    Private ReadOnly _buttonDefinition As GroupByBox.ButtonDefinition

    Public Sub New(ByVal parent As UIElement, ByVal buttonDefinition As GroupByBox.ButtonDefinition)
        MyBase.New(parent)
        Me._buttonDefinition = buttonDefinition
    End Sub

    Public Function InitBoxDef(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
