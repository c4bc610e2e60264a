' Stand-in for the control suite's grid type RowScrollRegion, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class RowScrollRegion
    Inherits ScrollRegionBase

    Protected Overrides ReadOnly Property IsVerticalScrollbar() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides Function ProcessScroll(ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo, ByVal type As ScrollEventType, ByVal canScroll As Boolean, ByVal resetIncludeOrigin As Boolean) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property Rect() As Rectangle
        Get
            Return Rectangle.Empty
        End Get
    End Property

    Protected Overrides Sub ResetScrollInfo()
    End Sub

    Friend Overrides Sub ApplyScrollState()
    End Sub

    Friend Overrides Function FixOriginEx(ByVal canScroll As Boolean) As Boolean
        Return False
    End Function

    Friend Overrides Sub MarkScrollbarDirty(ByVal resetScrollInfo As Boolean)
    End Sub

End Class
