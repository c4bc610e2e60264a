' Stand-in for the control suite's grid type CellsCollection, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class CellsCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase

    Private ReadOnly _row As UltraGridRow

    Public Sub New(ByVal row As UltraGridRow)
        Me._row = row
    End Sub

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function HasCell(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    ''' <summary>The row's cell for the column, created when it is first asked for.</summary>
    Default Public ReadOnly Property Item(ByVal column As UltraGridColumn) As UltraGridCell
        Get
            For Each cell As UltraGridCell In Me
                If cell.Column Is column Then
                    Return cell
                End If
            Next
            Dim newCell As New UltraGridCell(Me._row, column)
            Me.InternalAdd(newCell)
            Return newCell
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridCell
        Get
            Return Me(Me._row.Band.Columns(index))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal key As String) As UltraGridCell
        Get
            Return Me(Me._row.Band.Columns(key))
        End Get
    End Property

End Class
