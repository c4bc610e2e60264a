' Stand-in for the control suite's grid event data BeforeSelectChangeEventArgs, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call.

Public Class BeforeSelectChangeEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Public Property NewSelections As Object
End Class
