' Stand-in for the control suite's grid type DataErrorInfo, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class DataErrorInfo

    Public Sub New(ByVal exception As Exception, ByVal invalidValue As Object, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, ByVal source As DataErrorSource, ByVal errorText As String)
        Me.Exception = exception
        Me.InvalidValue = invalidValue
        Me.Row = row
        Me.Cell = cell
        Me.Source = source
        Me.ErrorText = errorText
    End Sub

    Public ReadOnly Property Exception() As Exception
    Public ReadOnly Property InvalidValue() As Object
    Public ReadOnly Property Row() As UltraGridRow
    Public ReadOnly Property Cell() As UltraGridCell
    Public ReadOnly Property Source() As DataErrorSource
    Public ReadOnly Property ErrorText() As String

End Class
