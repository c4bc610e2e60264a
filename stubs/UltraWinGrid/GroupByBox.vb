' Stand-in for the control suite's grid type GroupByBox, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class GroupByBox
    Inherits SpecialBoxBase

    Public Class ButtonDefinition
    End Class

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)
    End Sub

    Friend Overrides ReadOnly Property DefaultPrompt() As String
        Get
            Return String.Empty
        End Get
    End Property

End Class
