' Members that part 014's own class RowsCollection uses but its files do not hold (plain stand-ins).

Partial Class RowsCollection

    Public Function GetFirstRow() As Object
        Return Nothing
    End Function

    Public Function GetNumberOfCardsThatFit(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetRowForCardArea() As Object
        Return Nothing
    End Function
End Class
