' Stand-in for the control suite's grid type UltraGridGroupByRow, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraGridGroupByRow
    Inherits UltraGridRow

    Private ReadOnly _groupByColumn As UltraGridColumn
    Private _groupByValue As Object

    Friend Sub New(ByVal band As UltraGridBand, ByVal parentCollection As RowsCollection, ByVal groupByColumn As UltraGridColumn, ByVal value As Object)
        MyBase.New(band, -1, parentCollection)
        Me._groupByColumn = groupByColumn
        Me._groupByValue = value
    End Sub

    Public Property Column As UltraGridColumn

    Public Function IsInThisGroupByRow(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function IsRowInGroup(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property Rows As RowsCollection

    Public Function SetGroupByValue(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property Value As Object

    Public Function VerifyGroupByRowLocation(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
