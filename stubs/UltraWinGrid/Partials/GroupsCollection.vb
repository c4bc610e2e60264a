' Members that part 014's own class GroupsCollection uses but its files do not hold (plain stand-ins).

Partial Class GroupsCollection

    Public Function [GetGroupByInternalID](Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
