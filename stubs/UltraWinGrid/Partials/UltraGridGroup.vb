' Members that part 014's own class UltraGridGroup uses but its files do not hold (plain stand-ins).

Partial Class UltraGridGroup

    Public Function ShouldSerializeHidden() As Object
        Return Nothing
    End Function

End Class
