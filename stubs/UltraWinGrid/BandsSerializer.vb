' Stand-in for the control suite's grid type BandsSerializer, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class BandsSerializer

    Public Function Add(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property Count As Integer
    Public Function InitLayout(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function py() As Object
        Return Nothing
    End Function
End Class
