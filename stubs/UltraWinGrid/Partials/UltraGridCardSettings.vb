' Members that part 014's own class UltraGridCardSettings uses but its files do not hold (plain stand-ins).

Partial Class UltraGridCardSettings

    Public Function ShouldSerializeAutoFit() As Object
        Return Nothing
    End Function

End Class
