' Stand-in for the control suite's grid type HeaderUIElementBase, which the repo's part 014 uses but does not hold.
Imports Infragistics.Win
' Only the members that 014's files call, override or implement.

Public MustInherit Class HeaderUIElementBase
    Inherits Infragistics.Win.AdjustableUIElement

    Protected Sub New(ByVal parent As UIElement)
        MyBase.New(parent, True, False)
    End Sub

    Protected Sub New(ByVal parent As UIElement, ByVal supportsLeftRightAdjustments As Boolean, ByVal supportsUpDownAdjustments As Boolean)
        MyBase.New(parent, supportsLeftRightAdjustments, supportsUpDownAdjustments)
    End Sub

    Protected Overridable ReadOnly Property RequiresSeparator() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overridable ReadOnly Property ActiveThemeMouseTracking() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overridable ReadOnly Property HeaderState() As UIElementButtonState
        Get
            Return UIElementButtonState.None
        End Get
    End Property

    Public Property HasCapture As Boolean
End Class
