' Stand-in for the control suite's grid type DropDownEventManager, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DropDownEventManager

    Private ReadOnly _owner As UltraDropDownBase

    Public Sub New(ByVal owner As UltraDropDownBase)
        Me._owner = owner
    End Sub

    Public Function DecrementInProgress(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InProgress(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function IncrementInProgress(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function IsEnabled(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
