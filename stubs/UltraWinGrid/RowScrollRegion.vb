' Stand-in for the control suite's grid type RowScrollRegion, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class RowScrollRegion
    Inherits ScrollRegionBase

    Private ReadOnly _regions As RowScrollRegionsCollection

    Friend Sub New(ByVal regions As RowScrollRegionsCollection)
        Me._regions = regions
    End Sub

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

    Public Function Accepts(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ClearVisibleRows() As Object
        Return Nothing
    End Function

    Public Property ClippedExtent As Integer

    Public Function Copy(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property FirstRow As Object

    Public Function FirstVisibleRowInBand(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetFirstViewableRow(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetFirstVisibleRow() As Object
        Return Nothing
    End Function

    Public Function GetLastViewableRow(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetPivotItem() As Object
        Return Nothing
    End Function

    Public Function GetRowNearestPoint(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetVisibleRow(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function HasScrollableRows() As Object
        Return Nothing
    End Function

    Public Property Height As Integer

    Public Property Index As Integer

    Public Function InitLayout(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InitMetricsIfNeeded() As Object
        Return Nothing
    End Function

    Public Function InitRowScrollRegion(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InvalidateRowScrollRegionRows(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function IsScrolledToTop() As Object
        Return Nothing
    End Function

    Public Function LastFullyVisibleRowInBand(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property LastScrollType As Object

    Public Function OnBeforeRowRemoved(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property PendingScrollType As Object

    Public Property PixelOffset As Integer

    Public Property PixelStep As Object

    Public Function PropChangeNotification(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function RecreateAllRows() As Object
        Return Nothing
    End Function

    Public Function RefreshFirstVisibleRow(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function RefreshRegions() As Object
        Return Nothing
    End Function

    Public Function RegenerateRows(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function RegenerateVisibleRows() As Object
        Return Nothing
    End Function

    Public Function RemoveFirstVisibleRow() As Object
        Return Nothing
    End Function

    Public Function RemoveLastVisibleRow() As Object
        Return Nothing
    End Function

    Public Function RemoveVisibleRow(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function Scroll(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ScrollCardIntoView(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property ScrollOffset As Integer

    Public Function ScrollRowIntoView(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetFirstRow(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetMetricsDirty(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetPivotItem(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ShouldScroll(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function Split(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SynchWithScrollbar() As Object
        Return Nothing
    End Function

    Public Property Top As Object

    Public Function VerifyRowVisibilityFlags() As Object
        Return Nothing
    End Function

    Public Function VisibleRows(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function _CardsInViewHelper(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function bzc() As Object
        Return Nothing
    End Function
End Class
