' Members that part 014's own class SortedColumnsCollection uses but its files do not hold.

Partial Class SortedColumnsCollection

    Friend Property IsSorting As Boolean

    Friend Function IndexOfColumn(ByVal column As UltraGridColumn) As Integer
        Return Me.IndexOf(column)
    End Function

    Friend Sub ResetSortedColumns()
        Me.InternalClear()
    End Sub

    Public Sub RefreshSort()
        Me.RefreshSort(False)
    End Sub

End Class
