' Members that part 014's own class ColScrollRegionsCollection uses but its files do not hold (plain stand-ins).

Partial Class ColScrollRegionsCollection

    Public Function ApplyScrollState() As Object
        Return Nothing
    End Function

    Public Function CalculateExtent() As Object
        Return Nothing
    End Function

    Public Function CalculatePositionAndSize() As Object
        Return Nothing
    End Function

    Public Function DirtyAllColScrollRegionExtents(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function DirtyMetrics() As Object
        Return Nothing
    End Function

    Public Function DirtyRowColScrollRegions(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InvalidateColScrollRegions() As Object
        Return Nothing
    End Function

    Public Function InvalidateItemAllRegions() As Object
        Return Nothing
    End Function

    Friend Sub DirtyVisibleRegion()
        Me.Invalidate()
    End Sub
End Class
