' Stand-in for the control suite's grid type CellsCollection, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class CellsCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function HasCell(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
