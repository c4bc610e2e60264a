' Stand-in for the control suite's grid helper GroupEventArgsFactory, which part 014 uses but does not hold:
' it builds the typed arrays that the column and group position events carry.

Friend NotInheritable Class GroupEventArgsFactory

    Private Sub New()
    End Sub

    Friend Shared Function ToColumnHeaders(ByVal columns As Object()) As ColumnHeader()
        Dim headers(columns.Length - 1) As ColumnHeader
        For i As Integer = 0 To columns.Length - 1
            headers(i) = DirectCast(columns(i), UltraGridColumn).Header
        Next
        Return headers
    End Function

    Friend Shared Function ToGroupArray(ByVal groups As Object()) As UltraGridGroup()
        Dim result(groups.Length - 1) As UltraGridGroup
        Array.Copy(groups, result, groups.Length)
        Return result
    End Function

    Friend Shared Function CopyGroupArray(ByVal groups As UltraGridGroup()) As UltraGridGroup()
        Return DirectCast(groups.Clone(), UltraGridGroup())
    End Function

End Class
