' Stand-in for the control suite's grid type BandHeader, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class BandHeader
    Inherits HeaderBase

    Private ReadOnly _band As UltraGridBand

    Friend Sub New(ByVal band As UltraGridBand)
        Me._band = band
    End Sub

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
            Return False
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
            Return PhaseKind.Group
        End Get
    End Property

    Friend Overrides ReadOnly Property Hidden() As Boolean
        Get
            Return False
        End Get
    End Property

    Friend Overrides Function HitTestHeader(ByVal target As DropTargetItem, ByVal point As Point) As Boolean
        Return False
    End Function

    Friend Overrides ReadOnly Property DefaultHeaderCaption() As String
        Get
            Return String.Empty
        End Get
    End Property

    Friend Overrides ReadOnly Property Extent() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property Height() As Integer
        Get
            Return 0
        End Get
    End Property

    Friend Overrides Function ComputeHeight(ByVal asTallAsWide As Boolean) As Integer
        Return 0
    End Function

End Class
