' Members that part 014's own class UltraGridColumn uses but its files do not hold (plain stand-ins).

Partial Class UltraGridColumn

    Public Function ConvertCellValue(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ConvertValueToDataType(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetMinMaxValues(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ShouldSerializeHidden() As Object
        Return Nothing
    End Function

    Public Function ShouldSerializeLockedWidth() As Object
        Return Nothing
    End Function

    Public Function ShouldSerializeProportionalResize() As Object
        Return Nothing
    End Function

    Public Function ShouldSerializeVertScrollBar() As Object
        Return Nothing
    End Function

End Class
