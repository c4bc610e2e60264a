Option Strict On

#Region "Imports"
Imports System.ComponentModel
Imports Infragistics.Shared

#End Region ' Imports

''' <summary>
''' Represents a strongly typed collection of UltraGridCell objects.
''' </summary>
''' <seealso cref="ColumnHeader"/>
''' <seealso cref="UltraGridCell"/>
''' <seealso cref="SelectedCellsCollection"/>
''' <seealso cref="SelectedColsCollection"/>
''' <seealso cref="UltraGridRow"/>
''' <seealso cref="SelectedRowsCollection"/>
Public Class SelectedCellsCollection
Inherits SubObjectsCollectionBase

Private owner As Selected = Nothing
Private listValue As ArrayList = Nothing

''' <summary>
''' The initial capacity of the underlying list.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overrides ReadOnly Property InitialCapacity() As Integer
Get
Return 100
End Get
End Property

Public Overrides ReadOnly Property IsReadOnly() As Boolean
Get
' Writable only when this is the very collection the grid exposes as
' Selected.Cells. A collection with no owner, or one held by a separate Selected
' instance such as the one built in AddRange, reports read-only, and All and Clear
' then throw.
Return Me.Grid Is Nothing OrElse Not Me.Selected Is Me.Grid.Selected OrElse Not Me Is Me.Grid.Selected.Cells
End Get
End Property

Friend Function AddCell(ByVal cell As UltraGridCell) As Integer
' A cell that is already present is not added again; its existing index is returned.
If Me.Contains(cell) = True Then
'ignore because internal use only
Return Me.IndexOf(cell)
Else
Return MyBase.InternalAdd(cell)
End If
End Function

''' <summary>
''' Adds the cells among the specified objects.
''' </summary>
Friend Function AddCells(ByVal objects() As Object) As Integer
Dim retunValue As Integer

Dim i As Integer = 0
While i < objects.Length
If TypeOf objects(i) Is UltraGridCell Then
	' Unlike AddCell, no Contains check is made here. Non-cell elements are
	' skipped. The return value is the index of the last cell added, or 0 when
	' none was added.
	retunValue = MyBase.InternalAdd(TryCast(objects(i), UltraGridCell))
End If

i += 1
End While

Return retunValue
End Function

Friend Sub RemoveCell(ByVal cell As UltraGridCell)
MyBase.InternalRemove(cell)
End Sub

''' <summary>
''' Returns an enumerator of UltraGridCell objects.
''' </summary>
''' <returns>Returns CellEnumerator</returns>
''' <remarks><b>Note</b> the order of enumeration is not guaranted to be in band/row/column order. Thus a grid with a band with columns 1 and 2 with rows 1, 2, and 3 which will have 6 cells (provided all columns and rows are visible), will not be enumerated in the following order:<br/>
''' <list type="bullet">
''' <item>1-1</item>
''' <item>1-2</item>
''' <item>2-1</item>
''' <item>2-2</item>
''' <item>3-1</item>
''' <item>3-2</item>
''' </list>
''' These cells <b>may</b> be enumerated as follows:<br/>
''' <list type="bullet">
''' <item>2-2</item>
''' <item>1-2</item>
''' <item>3-1</item>
''' <item>2-1</item>
''' <item>1-1</item>
''' <item>3-2</item>
''' </list><br/>
''' If you need to enumerate cells in band/row/column order, you can use <see cref="ColsCollection.GetEnumerator"/> followed by <see cref="RowsCollection.GetEnumerator"/> and then <see cref="CellsCollection.GetEnumerator"/>. For example: 
''' <code><br/>
''' For Each col As UltraGridChildColumn In grid.DisplayLayout.Bands(0).Columns<br/>
'''    For Each row As UltraGridRow In grid.DisplayLayout.Bands(0).Rows<br/>
'''        For Each cell As UltraGridCell In row.Cells<br/>
'''            MessageBox.Show(cell.Column.Key &amp; ": " &amp; row.ListIndex &amp; " " &amp; cell.Value.ToString)<br/>
'''        Next<br/>
'''    Next<br/>
''' Next<br/></code></remarks>
''' <example>The following code demonstrates the enumeration of the cells contained in this collection: 
''' <code><br/>
''' ' instantiate a new Enumerator for the UltraGridCellsCollection<br/>
''' Dim cellEnum As UltraGridCellsEnumerator = UltraGridCell_Collection.GetEnumerator()<br/>
''' <br/>
''' ' read through enumerator with a 'While' loop<br/>
''' While (cellEnum.MoveNext()) <br/>
''' <br/>
'''     'Your code here. The cell is accessed via the 'Current' property <br/>
'''     MessageBox.Show(cellEnum.Current) <br/>
''' <br/>
''' End While<br/>
''' <br/>
''' ' read through enumerator with a 'For Each' loop<br/>
''' Dim cell As UltraGridCell<br/>
''' For Each cell In UltraGridCell_Collection <br/>
'''     'Your statements here <br/>
'''     MessageBox.Show(cell.Value.ToString)<br/>
''' next<br/></code>
''' </example>
Public Shadows Function GetEnumerator() As CellEnumerator
Return New CellEnumerator(Me)
End Function


''' <summary>
'''     Accesses the <see cref="UltraGridCell"/>  at the specified index.
''' </summary>
''' <value>
'''   A <see cref="UltraGridCell"/> to be retreived.
''' </value>
''' <remarks>
'''   <para class="body">
'''     The only way to add or remove a <b>UltraGridCell</b>  to the <b>UltraGridCellsCollection</b>  is through the grids' <see cref="UltraGrid.PerformAction(UltraGridAction)"/>  or PerformAction when the <b>UltraGridAction</b>  is one of the Cell selection actions (i.e. ExtendSelectNextCell, ExtendSelectPrevCell). To have a specific cell active, use the UltraGrid's ActiveCell property. 
'''     Cell(s) may also be selected by setting the <b>Selected</b>  property of a <b>UltraGridCell</b>  or by calling the UltraGrid's <b>Selected.Cells.AddRange()</b>  method. You can also access a cell object to get information about the cell. All of these actions are done by the end user at run time. 
'''   </para>
''' </remarks>
''' <seealso cref="UltraGridCell">UltraGridCell</seealso>
''' <seealso cref="UltraGridCell.Activate">UltraGridCell.Activate Method</seealso>
''' <seealso cref="UltraGridCell.Selected">UltraGridCell.Selected Property</seealso>
''' <seealso cref="UltraGridCell.Active">UltraGridCell.Active Property</seealso>
''' <seealso cref="UltraGrid.PerformAction">UltraGrid.PerformAction Method</seealso>
Public Default ReadOnly Property Item(ByVal index As Integer) As UltraGridCell
Get
Return DirectCast(Me.GetItem(index), UltraGridCell)
End Get
End Property

''' <summary>
''' Returns a new list object that will be used as the base list object of this collection. This property should be overridden in a derived class if a singly linked list is required.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overrides ReadOnly Property List() As ArrayList
Get
If Me.listValue Is Nothing Then
	' Created on first use with InitialCapacity entries: 100 here, 20 for columns
	' and 50 for rows.
	Me.listValue = New ArrayList(Me.InitialCapacity)
End If

Return Me.listValue
End Get
End Property

Friend Sub ShareList(ByVal coll As SelectedCellsCollection)
' The list is shared, not copied: later adds or removes through either collection show
' in both. If coll has not created its list yet, this copies Nothing, and each
' collection then lazily creates its own separate list.
Me.listValue = coll.listValue
End Sub

Friend Function SharesListWith(ByVal coll As SelectedCellsCollection) As Boolean
' Two collections that have both never touched List also compare as sharing, since
' both fields are Nothing.
Return Me.listValue Is coll.listValue
End Function


' this property is not browsable (hidden) but it does need to be serialized (i.e. not use the ShouldSerialize method 
' because we need to be able to serialize to xml)
''' <summary>
''' This property is used by the grid when serializing a layout to an XML datastream. It is used to get/set the contents of this collection.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
Public Overloads Overrides Property All() As Object()
Get
Dim array As Object() = Me.CreateArray()

If Me.Count > 0 Then
	' With no items, the array from CreateArray is returned untouched.
	Me.List.CopyTo(array, 0)
End If

Return array
End Get
Set(ByVal Value As Object())
' The read-only check comes first, so a read-only collection throws before
' anything is cleared.
If Me.IsReadOnly Then
	Throw New System.NotSupportedException()
End If

' The clear runs before the elements are cast. An element that is not an
' UltraGridCell throws InvalidCastException after the old selection has already
' been cleared.
Me.Clear()

If value.Length > 0 Then
	Dim cells(value.Length - 1) As UltraGridCell

	For i As Integer = 0 To value.Length - 1
		cells(i) = CType(value(i), UltraGridCell)
	Next i

	' Goes through AddRange, so a restored layout passes the same band and layout
	' checks, and fires the same selection events, as a call made from code.
	Me.AddRange(cells)
End If
End Set
End Property

Friend Sub SetOwner(ByVal value As Selected)
Me.owner = value
End Sub


Friend ReadOnly Property Selected() As Selected
Get
Return Me.owner
End Get
End Property

Friend ReadOnly Property Grid() As UltraGrid
Get
' A collection with no owner has no grid, and that makes IsReadOnly True.
If Me.owner Is Nothing Then
	Return Nothing
End If
Return Me.owner.Grid
End Get
End Property

''' <summary>
''' Clears the contents of the collection. Generates the BeforeSelectChange and AfterSelectChange events. It can cancel the BeforeSelectChange event.  
''' </summary>
''' <seealso cref="UltraGrid.BeforeSelectChange">UltraGrid.BeforeSelectChange Event</seealso>
''' <seealso cref="UltraGrid.AfterSelectChange">UltraGrid.AfterSelectChange Event</seealso>
''' <seealso cref="SelectedColsCollection.Clear">SelectedColsCollection.Clear</seealso>
Public Shadows Sub Clear()
Dim grid As UltraGrid = Me.Grid ' we need to cache this off because when you clear the selection it may 
'                                 become detached.

If Me.IsReadOnly Then
Throw New NotSupportedException("Clear operation is not supported.")
End If

' IsReadOnly is True whenever Grid is Nothing, so grid is set by the time this line
' runs.
grid.ClearSelectedCellsInternal()
End Sub

''' <summary>
''' Adds an array of UltraGridCell objects to the collection and synchronizes the selection state of the cell elements accordingly.
''' </summary>
''' <param name="cells">The new UltraGridCell objects to be added to the collection.</param>
''' <seealso cref="SelectedCellsCollection.AddRange">SelectedCellsCollection.AddRange Method</seealso>
''' <seealso cref="UltraGridCell.Selected">UltraGridCell.Selected Property</seealso>
Public Sub AddRange(ByVal cells() As UltraGridCell)
' If the cell array isn't empty
'
If cells.Length <= 0 Then
' An empty array returns before the grid is read, so no selection events fire.
Return
End If

Dim grid As UltraGrid = Me.Grid

' we need to cache off ref to band because it may be come 'detached'
' as a result of a call to cancel an event
'
Dim band As UltraGridBand = cells(0).Band

Dim i As Integer = 1
While i < cells.Length

' all the cells should from the same band
'
If cells(i).Band IsNot band Then
	Throw New ArgumentException("Cells must be from the same band.", "cells")
End If
i += 1

End While

' Cells from a print or export layout, or from another grid, are rejected even when
' the band matches.
If band Is Nothing OrElse band.Layout IsNot grid.DisplayLayout Then
Throw New ArgumentException("Cells must be from display layout of the same grid.", "cells")
End If


Dim resolvedSelectType As SelectType = band.SelectTypeCellResolved

If SelectType.None = resolvedSelectType Then
Throw New InvalidOperationException("Can't select cells. SelectType is None.")
End If

If SelectType.Single = resolvedSelectType OrElse SelectType.SingleAutoDrag = resolvedSelectType Then
If cells.Length + Me.Count > 1 Then
	Throw New InvalidOperationException("Can't select more than 1 cell when SelectType is Single or SingleAutoDrag")
End If
ElseIf SelectType.Extended <> resolvedSelectType AndAlso SelectType.ExtendedAutoDrag <> resolvedSelectType Then
Throw New InvalidOperationException("Cell selection not allowed. Invalid SelectType settings.")
End If

        ' Selected rows are cleared before any cells are added. When that call returns True
        ' the add stops here and the cell selection is left unchanged.
        If grid.ClearSelectedRowsInternal() Then
            Return
        End If

' The new selection is built apart from the live collection and handed to the grid
' whole. The live list is only changed through SetSelectedObjects.
Dim newSelection As New Selected()

i = 0

' Existing selections go in first and new ones after, so the sort sees the union of
' both.
While i < Me.Count
newSelection.Cells.List.Add(Me(i))

i += 1
End While

' respect keep specified element on top boolean
'
i = 0

While i < cells.Length
newSelection.Cells.List.Add(cells(i))
i += 1
End While

If Me.Count > 0 Then
' The shuffle happens only when the collection already held cells. The sort that
' follows fixes the final order either way.
Infragistics.Win.UltraWinGrid.Selected.Shuffle(newSelection.Cells.List)
End If

newSelection.Cells.List.Sort(New Infragistics.Win.UltraWinGrid.Selected.SelectionComparer())
' Duplicates are dropped only when they sit next to each other, so this must come
' after the sort. A cell passed in that is already selected ends up once in the new
' selection.
Infragistics.Win.UltraWinGrid.Selected.RemoveConsecutiveDuplicates(newSelection.Cells.List)

' We need to copy the columns current selection state.
'
newSelection.Columns.ShareList(grid.Selected.Columns)

' The type argument tells the grid which kind of selection is changing.
grid.SetSelectedObjects(GetType(UltraGridCell), newSelection)

End Sub

''' <summary>
''' Copies the contents of the collection of cells to the specified destination array.
''' </summary>
''' <param name="array">The array to which the cells are to be copied to.
''' </param>
''' <param name="index">The zero-based index in the destination to which the copy is to begin.
''' </param>
''' <seealso cref="SelectedCellsCollection.All"/>
Public Overloads Sub CopyTo(ByVal array() As UltraGridCell, ByVal index As Integer)
MyBase.CopyTo(array, index)
End Sub


End Class ' SelectedCellsCollection


''' <summary>
''' Represents  a strongly typed collection of ColumnHeader objects.
''' </summary>
''' <seealso cref="ColumnHeader"/>
''' <seealso cref="UltraGridCell"/>
''' <seealso cref="SelectedCellsCollection"/>
''' <seealso cref="SelectedColsCollection"/>
''' <seealso cref="UltraGridRow"/>
''' <seealso cref="SelectedRowsCollection"/>
Public Class SelectedColsCollection
Inherits SubObjectsCollectionBase


Private owner As Selected = Nothing
Private listValue As ArrayList = Nothing

''' <summary>
''' The initial capacity of the underlying list.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overrides ReadOnly Property InitialCapacity() As Integer
Get
Return 20
End Get
End Property

Public Overrides ReadOnly Property IsReadOnly() As Boolean
Get
' Only the grid's live Selected.Columns collection is writable.
Return Me.Grid Is Nothing OrElse Not Me.Selected Is Me.Grid.Selected OrElse Not Me Is Me.Grid.Selected.Columns
End Get
End Property

Friend Function AddColumn(ByVal columnHeader As ColumnHeader) As Integer
If Me.Contains(columnHeader) Then
'ignore because internal use only
Return Me.IndexOf(columnHeader)
Else
Return MyBase.InternalAdd(columnHeader)
End If
End Function

Friend Sub RemoveColumn(ByVal columnHeader As ColumnHeader)
MyBase.InternalRemove(columnHeader)
End Sub

''' <summary>
''' Returns an enumerator for ColumnHeader objects.
''' <seealso cref="ColumnHeaderEnumerator"/>
''' </summary>
    Public Overloads Function GetEnumerator() As ColumnHeaderEnumerator
        Return New ColumnHeaderEnumerator(Me)
    End Function

''' <summary>
''' Acesses the ColumnHeader at the specified index.
''' </summary>
Public Default ReadOnly Property Item(ByVal index As Integer) As ColumnHeader
Get
Return DirectCast(Me.GetItem(index), ColumnHeader)
End Get
End Property

''' <summary>
''' Returns a new list object that will be used as the base list object of this collection. This property should be overridden in a derived class if a singly linked list is required.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overrides ReadOnly Property List() As ArrayList
Get
If Me.listValue Is Nothing Then
	Me.listValue = New ArrayList(Me.InitialCapacity)
End If
Return Me.listValue
End Get
End Property

Friend Sub ShareList(ByVal coll As SelectedColsCollection)
Me.listValue = coll.listValue
End Sub

Friend Function SharesListWith(ByVal coll As SelectedColsCollection) As Boolean
Return Me.listValue Is coll.listValue
End Function

' this property is not browsable (hidden) but it does need to be serialized (i.e. not use the ShouldSerialize method 
' because we need to be able to serialize to xml)
''' <summary>
''' This property is used by the grid when serializing a layout to an XML datastream. It is used to get/set the contents of this collection.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
Public Overrides Property All() As Object()
Get
Dim array() As Object = Me.CreateArray()

If Me.Count > 0 Then
	Me.List.CopyTo(array, 0)
End If

Return array
End Get
Set(ByVal Value As Object())
If Me.IsReadOnly Then
	Throw New NotSupportedException()
End If

' Clearing happens before the cast, so a bad element throws after the old column
' selection is gone.
Me.Clear()

If value.Length > 0 Then
	Dim columns(value.Length - 1) As ColumnHeader

	For i As Integer = 0 To value.Length - 1
		columns(i) = CType(value(i), ColumnHeader)
	Next i

	Me.AddRange(columns)
End If
End Set
End Property


Friend Sub SetOwner(ByVal value As Selected)
Me.owner = value
End Sub


Friend ReadOnly Property Selected() As Selected
Get
Return Me.owner
End Get
End Property

Friend ReadOnly Property Grid() As UltraGrid
Get
If Me.owner Is Nothing Then
	Return Nothing
End If
Return Me.owner.Grid
End Get
End Property

''' <summary>
''' Clears the contents of the collection. Generates the BeforeSelectChange and AfterSelectChange events. It can cancel the BeforeSelectChange event.
''' <seealso cref="UltraGrid.BeforeSelectChange">UltraGrid.BeforeSelectChange Event</seealso>
''' <seealso cref="UltraGrid.AfterSelectChange">UltraGrid.AfterSelectChange Event</seealso>
''' <seealso cref="SelectedCellsCollection.Clear"/>
''' </summary>
Public Shadows Sub Clear()
Dim grid As UltraGrid = Me.Grid ' we need to cache this off because when you clear the selection it may 
'                                 become detached.

If Me.IsReadOnly Then
Throw New NotSupportedException("Clear operation is not supported.")
End If

grid.ClearSelectedColumnsInternal()

End Sub

''' <summary>
''' Adds an array of ColumnHeader objects to the collection and synchronizes the selection state of the column elements accordingly.
''' <seealso cref="SelectedColsCollection.AddRange"/>
''' <seealso cref="ColumnHeader.Selected"/>
''' </summary>
''' <param name="columnHeaders">The new ColumnHeader objects to be added to the collection.</param>
Public Sub AddRange(ByVal columnHeaders() As ColumnHeader)
' If the column header array isn't empty
'
If columnHeaders.Length <= 0 Then
Return
End If

Dim grid As UltraGrid = Me.Grid

' we need to cache off ref to band because it may be 
' come 'detached' as a result of a call to cancel an event
'
Dim band As UltraGridBand = columnHeaders(0).Band

Dim i As Integer = 1
While i < columnHeaders.Length

' all the column headers should from the same band
'
If columnHeaders(i).Band IsNot band Then
	Throw New ArgumentException("Column headers must be from the same band.", "columnHeaders")
End If

i += 1
End While

If band Is Nothing OrElse band.Layout IsNot grid.DisplayLayout Then
Throw New ArgumentException("Column headers must be from display layout of the same grid.", "columnHeaders")
End If

Dim resolvedSelectType As SelectType = band.SelectTypeColResolved

If SelectType.None = resolvedSelectType Then
Throw New InvalidOperationException("Can't select columns. SelectType is None.")
End If

If SelectType.Single = resolvedSelectType OrElse SelectType.SingleAutoDrag = resolvedSelectType Then
If columnHeaders.Length + Me.Count > 1 Then
	Throw New InvalidOperationException("Can't select more than 1 column when SelectType is Single or SingleAutoDrag")
End If
ElseIf SelectType.Extended <> resolvedSelectType AndAlso SelectType.ExtendedAutoDrag <> resolvedSelectType Then
Throw New InvalidOperationException("Column selection not allowed. Invalid SelectType settings.")
End If

Dim newSelection As New Selected()

i = 0

While i < Me.Count
newSelection.Columns.List.Add(Me(i))
i += 1
End While

' respect keep specified element on top boolean
'
i = 0

While i < columnHeaders.Length
newSelection.Columns.List.Add(columnHeaders(i))
i += 1
End While

newSelection.Columns.List.Sort(New Infragistics.Win.UltraWinGrid.Selected.SelectionComparer())
' Must follow the sort, since only duplicates that end up next to each other are
' removed.
Infragistics.Win.UltraWinGrid.Selected.RemoveConsecutiveDuplicates(newSelection.Columns.List)

' Rows and cells are carried over by reference, so changing the column selection keeps
' both. Nothing is cleared first, unlike the cell and row AddRange methods.
newSelection.Rows.ShareList(grid.Selected.Rows)
newSelection.Cells.ShareList(grid.Selected.Cells)

grid.SetSelectedObjects(GetType(ColumnHeader), newSelection)

End Sub

''' <summary>
''' Copies the contents of the collection of columns to the specified destination array.
''' </summary>
''' <param name="array">The array to which the columns are to be copied to.
''' </param>
''' <param name="index">The zero-based index in the destination to which the copy is to begin.
''' </param>
''' <seealso cref="SelectedColsCollection.All"/>
Public Overloads Sub CopyTo(ByVal array() As ColumnHeader, ByVal index As Integer)
MyBase.CopyTo(array, index)
End Sub


End Class ' SelectedColsCollection


''' <summary>
''' Represents a strongly typed enumerator of ColumnHeader objects in a ColumnHeaders collection.
''' </summary>
Public Class ColumnHeaderEnumerator
Inherits DisposableObjectEnumeratorBase

''' <summary>
''' Creates a new enumerator for the collection specified.
''' <seealso cref="System.Collections.IEnumerable"/>
''' </summary>
Public Sub New(ByVal columnHeaders As SelectedColsCollection)
MyBase.New(columnHeaders)
End Sub

''' <summary>
''' The current ColumnHeader in the collection.
''' </summary>
    Public Overloads ReadOnly Property Current() As ColumnHeader
        Get
            ' Goes through the IEnumerator implementation of the base class and casts the
            ' result to ColumnHeader.
            Return CType(DirectCast(Me, IEnumerator).Current, ColumnHeader)
        End Get
End Property
End Class ' ColumnHeaderEnumerator


''' <summary>
''' Represents a strongly typed collection of UltraGridRow objects.
''' </summary>
''' <seealso cref="ColumnHeader"/>
''' <seealso cref="UltraGridCell"/>
''' <seealso cref="SelectedCellsCollection"/>
''' <seealso cref="SelectedColsCollection"/>
''' <seealso cref="UltraGridRow"/>
''' <seealso cref="SelectedRowsCollection"/>
Public Class SelectedRowsCollection
Inherits SubObjectsCollectionBase

Private owner As Selected = Nothing
Private listValue As ArrayList = Nothing

''' <summary>
''' The initial capacity of the underlying list.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overrides ReadOnly Property InitialCapacity() As Integer
Get
Return 50
End Get
End Property

Public Overrides ReadOnly Property IsReadOnly() As Boolean
Get
Return Me.Grid Is Nothing OrElse Not Me.Selected Is Me.Grid.Selected OrElse Not Me Is Me.Grid.Selected.Rows
End Get
End Property

Friend Function AddRow(ByVal row As UltraGridRow) As Integer
If Me.Contains(row) = True Then
'ignore because internal use only
Return Me.IndexOf(row)
Else
' Adds straight to the list, while AddCell and AddColumn go through InternalAdd. A
' row already present returns its existing index.
Return Me.List.Add(row)
End If
End Function

Friend Sub RemoveRow(ByVal row As UltraGridRow)
MyBase.InternalRemove(row)
End Sub

Friend Sub InsertRow(ByVal index As Integer, ByVal row As UltraGridRow)
' A row that is already present is ignored, and index is not used.
If Contains(row) Then
'ignore because internal use only
Return
Else
MyBase.InternalInsert(index, row)
End If
End Sub

''' <summary>
''' Returns an enumerator of UltraGridRow objects.
''' </summary>
''' <returns>Returns RowEnumerator</returns>
Public Shadows Function GetEnumerator() As RowEnumerator
Return New RowEnumerator(Me)
End Function

''' <summary>
''' Accesses the <see cref="UltraGridRow"/> at the specified index.
''' </summary>
Public Default ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
Get
Return DirectCast(Me.GetItem(index), UltraGridRow)
End Get
End Property

''' <summary>
''' Returns a new list object that will be used as the base list object of this collection. This property should be overridden in a derived class if a singly linked list is required.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overrides ReadOnly Property List() As ArrayList
Get
If Me.listValue Is Nothing Then
	Me.listValue = New ArrayList(Me.InitialCapacity)
End If

Return Me.listValue
End Get
End Property

Friend Sub ShareList(ByVal coll As SelectedRowsCollection)
Me.listValue = coll.listValue
End Sub

Friend Function SharesListWith(ByVal coll As SelectedRowsCollection) As Boolean
Return Me.listValue Is coll.listValue
End Function


' this property is not browsable (hidden) but it does need to be serialized (i.e. not use the ShouldSerialize method 
' because we need to be able to serialize to xml)
''' <summary>
''' This property is used by the grid when serializing a layout to an XML datastream. It is used to get/set the contents of this collection.
''' </summary>
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
Public Overloads Overrides Property All() As Object()
Get
Dim array As Object() = Me.CreateArray()

If Me.Count > 0 Then
	Me.List.CopyTo(array, 0)
End If

Return array
End Get
Set(ByVal Value As Object())
If Me.IsReadOnly Then
	Throw New System.NotSupportedException()
End If

' Clear runs before the cast, so a non-row element throws after the old rows are
' gone.
Me.Clear()

If value.Length > 0 Then
	Dim rows(value.Length - 1) As UltraGridRow

	For i As Integer = 0 To value.Length - 1
		rows(i) = CType(value(i), UltraGridRow)
	Next i

	Me.AddRange(rows)
End If
End Set
End Property

Friend Sub SetOwner(ByVal value As Selected)
Me.owner = value
End Sub

Friend ReadOnly Property Selected() As Selected
Get
Return Me.owner
End Get
End Property

Friend ReadOnly Property Grid() As UltraGrid
Get
If Me.owner Is Nothing Then
	Return Nothing
End If
Return Me.owner.Grid
End Get
End Property

''' <summary>
''' Clears the contents of the collection. Generates the BeforeSelectChange and AfterSelectChange events. It can cancel the BeforeSelectChange event.
''' <seealso cref="UltraGrid.BeforeSelectChange">UltraGrid.BeforeSelectChange Event</seealso>
''' <seealso cref="UltraGrid.AfterSelectChange">UltraGrid.AfterSelectChange Event</seealso>
''' <seealso cref="SelectedColsCollection.Clear"/>
''' </summary>
Public Overloads Sub Clear()
Dim grid As UltraGrid = Me.Grid ' we need to cache this off because when you clear the 
'                                 selection it may become detached.

If Me.IsReadOnly Then
Throw New NotSupportedException("Clear operation is not supported.")
End If

        grid.ClearSelectedRowsInternal()

End Sub

''' <summary>
''' Adds an array of UltraGridRow objects to the collection and synchronizes the selection state of the row elements accordingly.
''' <seealso cref="SelectedRowsCollection.AddRange"/>
''' <seealso cref="UltraGridRow.Selected"/>
''' </summary>
''' <param name="rows">The new UltraGridRow objects to be added to the collection.</param>
Public Sub AddRange(ByVal rows() As UltraGridRow)
' If the row array isn't empty
'
If rows.Length <= 0 Then
Return
End If

Dim grid As UltraGrid = Me.Grid

' we need to cache off ref to band because it 
' may become 'detached' as a result of a call to cancel an event
'
Dim band As UltraGridBand = rows(0).Band

Dim i As Integer = 1
While i < rows.Length

' all the rows should from the same band
'
If rows(i).Band IsNot band Then
	Throw New ArgumentException("Rows must be from the same band.", "rows")
End If

i += 1
End While

If band Is Nothing OrElse band.Layout IsNot grid.DisplayLayout Then
Throw New ArgumentException("Rows must be valid rows from display layout of the same grid.", "rows")
End If


Dim resolvedSelectType As SelectType = band.SelectTypeRowResolved

If SelectType.None = resolvedSelectType Then
Throw New InvalidOperationException("Can't select rows. SelectType is None.")
End If

If SelectType.Single = resolvedSelectType OrElse SelectType.SingleAutoDrag = resolvedSelectType Then
If rows.Length + Me.Count > 1 Then
	Throw New InvalidOperationException("Can't select more than 1 row when SelectType is Single or SingleAutoDrag")
End If
ElseIf SelectType.Extended <> resolvedSelectType AndAlso SelectType.ExtendedAutoDrag <> resolvedSelectType Then
Throw New InvalidOperationException("Row selection not allowed. Invalid SelectType settings.")
End If

        ' Selected cells are cleared before rows are added. A True result stops the add and
        ' leaves the row selection unchanged.
        If grid.ClearSelectedCellsInternal() Then
            Return
        End If

Dim newSelection As New Selected()

i = 0

While i < Me.Count
newSelection.Rows.List.Add(Me(i))
i += 1
End While

' respect keep specified element on top boolean
'
i = 0

While i < rows.Length
newSelection.Rows.List.Add(rows(i))
i += 1
End While

If Me.Count > 0 Then
Infragistics.Win.UltraWinGrid.Selected.Shuffle(newSelection.Rows.List)
End If

newSelection.Rows.List.Sort(New Infragistics.Win.UltraWinGrid.Selected.SelectionComparer())
' Must follow the sort, since only duplicates that sit next to each other are removed.
Infragistics.Win.UltraWinGrid.Selected.RemoveConsecutiveDuplicates(newSelection.Rows.List)

' Columns are shared by reference. The cell list of the new selection stays empty.
newSelection.Columns.ShareList(grid.Selected.Columns)

grid.SetSelectedObjects(GetType(UltraGridRow), newSelection)

End Sub

''' <summary>
''' Copies the contents of the collection of rows to the specified destination array.
''' </summary>
''' <param name="array">The array to which the rows are to be copied to.
''' </param>
''' <param name="index">The zero-based index in the destination to which the copy is to begin.
''' </param>
''' <seealso cref="SelectedRowsCollection.All"/>
Public Overloads Sub CopyTo(ByVal array() As UltraGridRow, ByVal index As Integer)
MyBase.CopyTo(array, index)
End Sub

End Class ' SelectedRowsCollection
