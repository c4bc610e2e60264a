' Members that part 014's own class UltraGridDisplayLayout uses but its files do not hold (plain stand-ins).

Partial Class UltraGridDisplayLayout

    Public Property UIElement As Object
End Class
