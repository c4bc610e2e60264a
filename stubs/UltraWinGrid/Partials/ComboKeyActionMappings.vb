' Members that part 014's own class ComboKeyActionMappings uses but its files do not hold (plain stand-ins).

Partial Class ComboKeyActionMappings

    Public Function VerifyMappingsAreLoaded() As Object
        Return Nothing
    End Function

End Class
