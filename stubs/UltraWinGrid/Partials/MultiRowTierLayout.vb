' Members that part 014's own class MultiRowTierLayout uses but its files do not hold (plain stand-ins).

Partial Class MultiRowTierLayout

    Public Property CurrentVisibleRow As Object

    Public Function GetRowAreaTop() As Object
        Return Nothing
    End Function
End Class
