' Members that part 014's own class HeaderBase uses but its files do not hold (plain stand-ins).

Partial Class HeaderBase

    Public Function GetExtentLimits(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function UpdateOrigin() As Object
        Return Nothing
    End Function

End Class
