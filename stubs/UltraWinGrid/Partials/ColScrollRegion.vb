' Members that part 014's own class ColScrollRegion uses but its files do not hold (plain stand-ins).

Partial Class ColScrollRegion

    Public Function Accepts(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function ShouldScroll(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function SynchWithScrollbar() As Object
        Return Nothing
    End Function


End Class
