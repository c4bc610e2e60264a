' Members that part 014's own class VisibleHeadersCollection uses but its files do not hold (plain stand-ins).

Partial Class VisibleHeadersCollection

    Public Function CreateVisibleHeader() As Object
        Return Nothing
    End Function
End Class
