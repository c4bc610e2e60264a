' Stand-in for the control suite's grid type CellEnumerator, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class CellEnumerator
    Inherits Infragistics.Shared.DisposableObjectEnumeratorBase

    Public Sub New(ByVal cells As IEnumerable)
        MyBase.New(cells)
    End Sub

End Class
