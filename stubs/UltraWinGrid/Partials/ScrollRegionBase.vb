' Members that part 014's own class ScrollRegionBase uses but its files do not hold (plain stand-ins).

Partial Class ScrollRegionBase

    Public Function IsScrollbarShown(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
