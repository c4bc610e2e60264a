' Stand-ins for the control suite's grid event delegates that the repo's part 014 uses but does not hold.

Public Delegate Sub RowEventHandler(ByVal sender As Object, ByVal e As RowEventArgs)
Public Delegate Sub RowSelectedEventHandler(ByVal sender As Object, ByVal e As RowSelectedEventArgs)
Public Delegate Sub InitializeLayoutEventHandler(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
Public Delegate Sub InitializeRowEventHandler(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
