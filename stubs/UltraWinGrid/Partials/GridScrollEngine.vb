' Members that part 014's own class GridScrollEngine uses but its files do not hold (plain stand-ins).

Partial Class GridScrollEngine

    ''' <summary>Whether the row is shown by this view style without being one of its own visible rows; none is here.</summary>
    Friend Overridable Function IsVirtual(ByVal row As UltraGridRow) As Boolean
        Return False
    End Function

End Class
