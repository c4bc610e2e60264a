' Members that part 014's own class SelectedRowsCollection uses but its files do not hold (plain stand-ins).

Partial Class SelectedRowsCollection

    Friend Sub RemoveInternal(ByVal item As Object)
        Me.InternalRemove(item)
    End Sub
End Class
