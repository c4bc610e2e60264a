' Members that part 014's own class RowScrollRegionsCollection uses but its files do not hold (plain stand-ins).

Partial Class RowScrollRegionsCollection

    Public Function ApplyScrollState() As Object
        Return Nothing
    End Function

    Public Function ClearLastSave() As Object
        Return Nothing
    End Function

    Public Function DirtyItems(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function DirtyVisibleRowsPerScrollRegion() As Object
        Return Nothing
    End Function

    Public Function InitializeAllVisibleIndexes(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InvalidateRowScrollRegions() As Object
        Return Nothing
    End Function

    Public Function Remove(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

End Class
