' Stand-in for the control suite's grid event data BeforeRowsDeletedEventArgs, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call.

Public Class BeforeRowsDeletedEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Public Sub New(ByVal a0 As Object, ByVal a1 As Object)
    End Sub

    Public Property DisplayPromptMsg As Object
End Class
