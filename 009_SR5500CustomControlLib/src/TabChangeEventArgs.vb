''' <summary>
''' Holds an old and a new tab number in shared fields, common to every instance.
''' </summary>
Public Class TabChangeEventArgs : Inherits EventArgs

    Public Shared OldTab As Integer
    Public Shared NewTab As Integer

End Class
