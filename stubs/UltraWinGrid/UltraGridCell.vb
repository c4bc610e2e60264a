' Stand-in for the control suite's grid type UltraGridCell, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraGridCell
    Inherits ActivateableGridItemBase

    Private _band As UltraGridBand
    Private _selected As Boolean

    Public Overrides ReadOnly Property Band() As UltraGridBand
        Get
            Return Me._band
        End Get
    End Property

    Friend Overrides ReadOnly Property PivotOnRowScrollRegion() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property PivotOnColScrollRegion() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property ActivationResolved() As Activation
        Get
            Return Activation.AllowEdit
        End Get
    End Property

    Friend Overrides ReadOnly Property SelectionStrategyDefault() As ISelectionStrategy
        Get
            Return Nothing
        End Get
    End Property

    Friend Overrides Sub ApplySelectionChange(ByRef selection As Selected, ByVal ctlDown As Boolean, ByVal shiftDown As Boolean, ByVal newSelection As Selected)
    End Sub

    Friend Overrides ReadOnly Property SelectChangeType() As PhaseKind
        Get
            Return CType(1, PhaseKind)
        End Get
    End Property

    Public Overrides Function GetUIElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, ByVal verifyElements As Boolean) As UIElement
        Return Nothing
    End Function

    Public Overrides Property Selected() As Boolean
        Get
            Return Me._selected
        End Get
        Set(ByVal value As Boolean)
            Me._selected = value
        End Set
    End Property

End Class
