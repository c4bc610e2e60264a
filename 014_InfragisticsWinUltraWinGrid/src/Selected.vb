Imports Infragistics.Shared

''' <summary>
''' Selected cells, rows and columns.
''' </summary>
Public Class Selected

#Region "Member Variables"

    ' These will be created when requested through the properties.
    '
    Private m_cells As SelectedCellsCollection = Nothing
    Private m_rows As SelectedRowsCollection = Nothing
    Private m_columns As SelectedColsCollection = Nothing

    ' The grid the selected collection belongs to.
    Private m_grid As UltraGrid = Nothing

#End Region ' Member Variables

    ''' <summary>
    ''' Constructor for the Selected class
    ''' </summary>
    Public Sub New()
    End Sub

    Friend Sub SetGrid(ByVal grid As UltraGrid)
        Me.m_grid = grid
    End Sub

    Friend ReadOnly Property Grid() As UltraGrid
        Get
            Return Me.m_grid
        End Get
    End Property

    ''' <summary>
    ''' The selected cells.
    ''' </summary>
    Public ReadOnly Property Cells() As SelectedCellsCollection
        Get
            If Me.m_cells Is Nothing Then
                Me.m_cells = New SelectedCellsCollection()
                Me.m_cells.SetOwner(Me)
            End If

            Return Me.m_cells
        End Get
    End Property

    ''' <summary>
    ''' The selected rows.
    ''' </summary>
    Public ReadOnly Property Rows() As SelectedRowsCollection
        Get
            If Me.m_rows Is Nothing Then
                Me.m_rows = New SelectedRowsCollection()
                Me.m_rows.SetOwner(Me)
            End If

            Return Me.m_rows
        End Get
    End Property

    ''' <summary>
    ''' The selected columns.
    ''' </summary>
    Public ReadOnly Property Columns() As SelectedColsCollection
        Get
            If Me.m_columns Is Nothing Then
                Me.m_columns = New SelectedColsCollection()
                Me.m_columns.SetOwner(Me)
            End If

            Return Me.m_columns
        End Get
    End Property

    ''' <summary>
    ''' These read the fields directly so that checking for a selection never creates an empty
    ''' collection.
    ''' </summary>
    Friend ReadOnly Property HasCells() As Boolean
        Get
            Return Me.m_cells IsNot Nothing AndAlso Me.m_cells.Count > 0
        End Get
    End Property

    Friend ReadOnly Property HasRows() As Boolean
        Get
            Return Me.m_rows IsNot Nothing AndAlso Me.m_rows.Count > 0
        End Get
    End Property

    Friend ReadOnly Property HasColumns() As Boolean
        Get
            Return Me.m_columns IsNot Nothing AndAlso Me.m_columns.Count > 0
        End Get
    End Property

#Region "Set collections"
    ''' <summary>
    ''' The owner is set only when the collection has none. A collection that already has an
    ''' owner keeps it. Nothing clears the field.
    ''' </summary>
    Friend Sub SetSelectedColumns(ByVal columnCollection As SelectedColsCollection)
        Me.m_columns = columnCollection

        If Not Me.m_columns Is Nothing AndAlso Me.m_columns.Selected Is Nothing Then
            Me.m_columns.SetOwner(Me)
        End If
    End Sub

    Friend Sub SetSelectedCells(ByVal cellCollection As SelectedCellsCollection)
        Me.m_cells = cellCollection

        If Not Me.m_cells Is Nothing AndAlso Me.m_cells.Selected Is Nothing Then
            Me.m_cells.SetOwner(Me)
        End If
    End Sub

    Friend Sub SetSelectedRows(ByVal rowCollection As SelectedRowsCollection)
        Me.m_rows = rowCollection

        If Not Me.m_rows Is Nothing AndAlso Me.m_rows.Selected Is Nothing Then
            Me.m_rows.SetOwner(Me)
        End If
    End Sub
#End Region ' Set collections

#Region "IsSelected"
    ''' <summary>
    ''' The fields are tested before the properties are used, so no empty collection is created
    ''' just to answer the question. Rows are checked first, then columns, then cells.
    ''' </summary>
    Friend Function IsSelected(ByVal item As ISelectableItem) As Boolean
        If item Is Nothing Then
            Return False
        End If

        Dim result As Boolean = False

        If Not Me.m_rows Is Nothing AndAlso DirectCast(Me.Rows, DisposableObjectCollectionBase).Contains(item) Then
            result = True
        ElseIf Not Me.m_columns Is Nothing AndAlso DirectCast(Me.Columns, DisposableObjectCollectionBase).Contains(item) Then
            result = True
        ElseIf Not Me.m_cells Is Nothing AndAlso DirectCast(Me.Cells, DisposableObjectCollectionBase).Contains(item) Then
            result = True
        End If

        Return result
    End Function
#End Region ' IsSelected

#Region "Shuffle"
    ''' <summary>
    ''' Reorders the list in place, walking from the last index down and swapping each item with
    ''' one at the same or a lower index chosen by a new Random.
    ''' </summary>
    Friend Shared Sub Shuffle(ByVal a As ArrayList)
        Dim random As New Random()

        For i As Integer = a.Count - 1 To 0 Step -1
            Dim j As Integer = random.Next(0, i + 1)

            Dim temp As Object = a(i)

            a(i) = a(j)
            a(j) = temp
        Next i
    End Sub
#End Region ' Shuffle

#Region "RemoveConsecutiveDuplicates"
    ' Removes all the items that are the same as the item following them.
    Friend Shared Sub RemoveConsecutiveDuplicates(ByVal a As ArrayList)
        Dim nextInsertIndex As Integer = 0
        Dim i As Integer = 0, count As Integer = a.Count
        Do While i < count
            If i + 1 < count AndAlso Object.ReferenceEquals(a(i), a(i + 1)) Then
                i += 1
                Continue Do
            End If

            ' a(i) is not redundant
            '
            If i < count Then
                a(nextInsertIndex) = a(i)
                nextInsertIndex += 1
            End If

            i += 1
        Loop

        ' Trims the tail left behind by the compaction. When there are no duplicates, nothing
        ' is removed.
        If nextInsertIndex < count Then
            a.RemoveRange(nextInsertIndex, count - nextInsertIndex)
        End If
    End Sub
#End Region ' RemoveConsecutiveDuplicates

#Region "SelectionComparer Class"

    ''' <summary>
    ''' Orders selected items for display order: rows by position, cells by row and then column,
    ''' headers by visible position.
    ''' </summary>
    Friend Class SelectionComparer
        Implements IComparer

        Friend Sub New()
        End Sub

        ' recursively compare the parents' indexes
        ' until the parents are the same
        ' 
        Private Shared Function GetRowPosition(ByVal a As UltraGridRow, ByVal b As UltraGridRow) As Integer
            Dim rowParent1 As UltraGridRow = a.ParentRow
            Dim rowParent2 As UltraGridRow = b.ParentRow

            ' If the parents are not null
            ' 
            If Not rowParent1 Is Nothing Then
                Dim result As Integer = GetRowPosition(rowParent1, rowParent2)
                If result <> 0 Then
                    Return result
                End If
            End If

            Return a.Index.CompareTo(b.Index)
        End Function

#Region "IComparer Members"
        Private Function IComparerCompare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            If Object.ReferenceEquals(x, y) Then
                Return 0
            End If

            ' Nothing sorts after any item.
            If x Is Nothing Then
                Return 1
            End If

            If y Is Nothing Then
                Return -1
            End If

            ' If both objects are rows
            If TypeOf x Is UltraGridRow AndAlso TypeOf y Is UltraGridRow Then
                Dim row0 As UltraGridRow = DirectCast(x, UltraGridRow)
                Dim row1 As UltraGridRow = DirectCast(y, UltraGridRow)

                ' If the rows are from the same band, do a row position compare.
                ' Otherwise do an overall selection position check.
                If row0.Band Is row1.Band Then
                    Return GetRowPosition(row0, row1)
                End If

                Return row0.OverallSelectionPosition.CompareTo(row1.OverallSelectionPosition)
            End If

            ' If both objects are cells
            If TypeOf x Is UltraGridCell AndAlso TypeOf y Is UltraGridCell Then
                Dim cell0 As UltraGridCell = DirectCast(x, UltraGridCell)
                Dim cell1 As UltraGridCell = DirectCast(y, UltraGridCell)

                ' First determine the row position
                Dim result As Integer = DirectCast(Me, IComparer).Compare(cell0.Row, cell1.Row)

                ' Then if the row position is equal, compare the cells based on their column position
                If result = 0 Then
                    Return cell0.Column.Header.VisiblePosition.CompareTo(cell1.Column.Header.VisiblePosition)
                End If

                Return result
            End If

            ' If both objects are headers (columns)
            If TypeOf x Is HeaderBase AndAlso TypeOf y Is HeaderBase Then
                Dim col0 As HeaderBase = DirectCast(x, HeaderBase)
                Dim col1 As HeaderBase = DirectCast(y, HeaderBase)

                Return col0.VisiblePosition.CompareTo(col1.VisiblePosition)
            End If

            ' Reached when the items are of different kinds, or of any type other than rows,
            ' cells or headers.
            Throw New System.ArgumentException("Passed in objects must be cells or rows.")
        End Function

#End Region ' IComparer Members

    End Class

#End Region ' SelectionComparer Class

End Class
