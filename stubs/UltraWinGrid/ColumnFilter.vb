' Stand-in for the control suite's grid type ColumnFilter, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class ColumnFilter
    Inherits Infragistics.Shared.SubObjectBase

    Public Function ClearConditions() As Object
        Return Nothing
    End Function

    Public Property Column As UltraGridColumn

    Public Function FilterConditions(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property HasFilterConditions As Boolean

    Public Property LogicalOperator As Object
End Class
