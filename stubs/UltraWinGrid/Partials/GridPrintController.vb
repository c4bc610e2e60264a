' Members that part 014's own class GridPrintController uses but its files do not hold (plain stand-ins).

Partial Class GridPrintController

    Public Property PhysicalPageMarginBoundsSize As Object
End Class
