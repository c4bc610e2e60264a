' Stand-in for the control suite's grid type ColumnFiltersCollection, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class ColumnFiltersCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase

    Private ReadOnly _band As UltraGridBand

    Public Sub New(ByVal band As UltraGridBand)
        Me._band = band
    End Sub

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

    Default Public ReadOnly Property Item(ByVal column As UltraGridColumn) As ColumnFilter
        Get
            For Each filter As ColumnFilter In Me
                If filter.Column Is column Then
                    Return filter
                End If
            Next
            Dim newFilter As New ColumnFilter()
            newFilter.Column = column
            Me.InternalAdd(newFilter)
            Return newFilter
        End Get
    End Property

End Class
