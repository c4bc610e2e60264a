' Stand-in for the control suite's grid event data BeforeColRegionRemovedEventArgs, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call.

Public Class BeforeColRegionRemovedEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Public Sub New(ByVal a0 As Object)
    End Sub

End Class
