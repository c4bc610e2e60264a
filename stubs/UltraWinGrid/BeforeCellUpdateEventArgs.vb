' Stand-in for the control suite's grid event data BeforeCellUpdateEventArgs, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call.

Public Class BeforeCellUpdateEventArgs
    Inherits System.ComponentModel.CancelEventArgs

End Class
