' Members that part 014's own class UltraGridUIElement uses but its files do not hold (plain stand-ins).

Partial Class UltraGridUIElement

    Public Function [Print](Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
