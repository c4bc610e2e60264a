' Stand-in for the control suite's grid type ColumnFiltersCollection, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class ColumnFiltersCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function Exists(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property IsAnyColumnFilterActive As Boolean
    Public Function MeetsCriteria(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
