' Holds the ordered VisibleRow objects of one RowScrollRegion. Callers get instances from
' VisibleRowFromCache and place them with AddRow, InsertRow or InsertRowBefore. RemoveRow and
' ClearRows detach change handlers before taking rows out. The collection reports itself
' read-only, except while CopyRowsFrom replaces its contents with another collection's items.
' Dirty starts True and is only stored here.
Imports System.ComponentModel

'' <summary>
'' Collection containing visible <see cref="VisibleRow">visible rows.</see>
'' </summary>
'' <remarks>
'' <p class="body">An instance of this collections is accessible through the <see cref="RowScrollRegion.VisibleRows"/> property of the <see cref="RowScrollRegion"/> object.</p>
'' <seealso cref="RowScrollRegion.VisibleRows"/>
'' <seealso cref="VisibleRow"/>
'' </remarks>
Public Class VisibleRowsCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase


#Region "RowScrollRegion"
    ''' <summary>
    ''' This is the owning region. It is also handed to each VisibleRow that VisibleRowFromCache
    ''' creates.
    ''' </summary>
    Private m_row_region As RowScrollRegion

    Public Sub New(ByVal scrollRegion As RowScrollRegion)
        Me.m_row_region = scrollRegion
    End Sub
#End Region 'RowScrollRegion

#Region "Non-Public Member Variables Regions"

    Private m_dirty As Boolean = True

    ''' <summary>
    ''' Lets IsReadOnly report False only for the duration of CopyRowsFrom.
    ''' </summary>
    Private m_allowCopyCollection As Boolean = False

    Private m_visibleRowCache As System.Collections.Queue = Nothing

#End Region ' Non-Public Member Variables Regions


#Region "RowScrollRegion [read-only]"
    Public ReadOnly Property RowScrollRegion() As RowScrollRegion
        Get
            Return Me.m_row_region
        End Get
    End Property
#End Region 'RowScrollRegion

#Region "IsReadOnly"
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            ' allow clients to make copies of the collection,
            ' but not to manipulate the collections internals
            If Me.m_allowCopyCollection Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lowers the read-only guard just long enough for the base All setter to take the source's
    ''' items, then raises it again.
    ''' </summary>
    Friend Sub CopyRowsFrom(ByVal sourceCollection As VisibleRowsCollection)
        Me.m_allowCopyCollection = True
        MyBase.All = sourceCollection.All
        Me.m_allowCopyCollection = False
    End Sub

#End Region 'IsReadOnly

#Region "Item(int)"

    Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As VisibleRow
        Get
            Return CType(MyBase.GetItem(index), VisibleRow)
        End Get
    End Property

#End Region 'Item(int)

#Region "InitialCapacity Property"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property InitialCapacity() As Integer
        Get
            Return 30
        End Get
    End Property

#End Region ' InitialCapacity Property

#Region "Dirty"
    Public Property Dirty() As Boolean
        Get
            Return Me.m_dirty
        End Get
        Set(ByVal Value As Boolean)
            Me.m_dirty = Value
        End Set
    End Property
#End Region 'Dirty

#Region "LastRow"

    Friend ReadOnly Property LastRow() As VisibleRow
        Get
            ' Returns Nothing for an empty collection instead of raising an index error.
            Dim lastIndex As Integer = Me.Count - 1

            If lastIndex >= 0 Then
                Return Me(lastIndex)
            End If

            Return Nothing
        End Get
    End Property

#End Region 'LastRow


    ''' <summary>
    ''' Queue created lazily with room for 30 entries.
    ''' </summary>
    Protected ReadOnly Property CachedVisibleRows() As System.Collections.Queue
        Get
            If Me.m_visibleRowCache Is Nothing Then
                Me.m_visibleRowCache = New Queue(30)
            End If

            Return Me.m_visibleRowCache
        End Get
    End Property

    ''' <summary>
    ''' Hands out a queued row only while more than two are waiting, so the two most recently queued
    ''' rows stay in the queue. Otherwise, including when no queue exists yet, it creates a new row
    ''' bound to this region. It reads the field directly, so checking does not create the queue.
    ''' </summary>
    Friend ReadOnly Property VisibleRowFromCache() As VisibleRow
        Get
            ' Only dequeue a row if the queue has more than two entries in it.
            ' Otherwise create a new visible row object.
            '
            If Not Me.m_visibleRowCache Is Nothing AndAlso Me.m_visibleRowCache.Count > 2 Then
                Return CType(Me.m_visibleRowCache.Dequeue(), VisibleRow)
            End If

            Return New VisibleRow(Me.m_row_region)
        End Get
    End Property

#Region "Private"

    Friend Function AddRow(ByVal value As VisibleRow) As Integer
        Return MyBase.List.Add(value)
    End Function

	Friend Sub InsertRow(ByVal index As Integer, ByVal value As VisibleRow)
        MyBase.InternalInsert(index, value)
    End Sub


    ''' <summary>
    ''' Inserts at beforeRow's position. When beforeRow is Nothing or not in the list, the row is
    ''' appended at the end.
    ''' </summary>
    Friend Sub InsertRowBefore(ByVal newRow As VisibleRow, ByVal beforeRow As VisibleRow)

        Dim index As Integer = -1

        If Not beforeRow Is Nothing Then
            index = Me.IndexOf(beforeRow)
        End If

        If index >= 0 Then
            Me.InsertRow(index, newRow)
        Else
            Me.AddRow(newRow)
        End If
    End Sub

    ''' <summary>
    ''' Unhooks the row and every ancestor visible row that is not itself in this collection.
    ''' Ancestors still in the list keep their handlers.
    ''' </summary>
    Protected Sub CacheVisibleRowForRecycling(ByVal visibleRow As VisibleRow)
        visibleRow.DetachRowChangeHandler()
        Dim parent As VisibleRow = visibleRow.ParentVisibleRow
        While Not parent Is Nothing
            If Not Me.Contains(parent) Then
                parent.DetachRowChangeHandler()
            End If
            parent = parent.ParentVisibleRow
        End While

    End Sub

    ''' <summary>
    ''' Handlers are detached before removal; value should belong to this collection.
    ''' </summary>
    Friend Sub RemoveRow(ByVal value As VisibleRow)
        Me.CacheVisibleRowForRecycling(value)

        MyBase.List.Remove(value)

    End Sub

    ''' <summary>
    ''' Detaches rows while the list is still full, so parents found in the list keep their
    ''' handlers, and then empties the list. An ancestor outside the list may be reached once per
    ''' child, which DetachRowChangeHandler tolerates because it checks m_fixed.
    ''' </summary>
    Friend Sub ClearRows()
        Dim visibleRow As VisibleRow
        Dim enumerator As VisibleRowsCollection.VisibleRowEnumerator
        enumerator = Me.GetEnumerator
        While enumerator.MoveNext
            visibleRow = enumerator.Current
            Me.CacheVisibleRowForRecycling(visibleRow)
        End While

        MyBase.List.Clear()

    End Sub


    Public Overloads Function GetEnumerator() As VisibleRowEnumerator
        Return New VisibleRowEnumerator(Me)
    End Function
#End Region 'Private


    Public Overloads Sub CopyTo(ByVal array() As VisibleRow, ByVal index As Integer)
        MyBase.CopyTo(array, index)
    End Sub

	''' <summary>
	''' Current casts the base enumerator's item to VisibleRow.
	''' </summary>
	Public Class VisibleRowEnumerator
		Inherits Infragistics.Shared.DisposableObjectEnumeratorBase

		Public Sub New(ByVal visibleRows As VisibleRowsCollection)
			MyBase.New(visibleRows)
		End Sub

		Public Shadows ReadOnly Property Current() As VisibleRow
			Get
				Return CType(DirectCast(Me, IEnumerator).Current, VisibleRow)
			End Get
		End Property
	End Class

End Class
