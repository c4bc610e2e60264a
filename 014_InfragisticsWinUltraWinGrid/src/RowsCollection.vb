' Keeps one band's rows under a parent row, or at the layout root, in step with the bound list,
' sorted by the band's sorted columns and, in outlook group-by view, nested under group-by rows.
' An unsorted ArrayList mirrors the data list by list index while the base List holds display
' order; RebuildRows and the ListChanged handler update them. Item, Count, GetEnumerator and
' CopyTo rebuild when rowsDirty is set, then regroup or re-sort when cached versions differ from
' the band's and layout's. Collections under group-by rows share the top-level collection's
' unsorted list, counters and list subscription. Card-area sizing and card lookup live here too.
#Region " Imports "

Imports System.ComponentModel
Imports System.Windows.Forms
Imports Infragistics.Shared

#End Region

Partial Public Class RowsCollection
    Inherits Infragistics.Shared.SubObjectsCollectionBase
    Implements System.Collections.IComparer


#Region "Private Vars"

    ''' <summary>
    ''' Band these rows belong to. Initialize throws when it is Nothing, and most members then
    ''' dereference it without checking.
    ''' </summary>
    Private m_band As UltraGridBand
    ''' <summary>
    ''' Parent row supplied at construction and exposed as ParentRow; Nothing for the layout's root
    ''' collection. Whether it is a group-by row decides IsTopLevel, and whether it is set decides
    ''' which ScrollableRowCountManager is used.
    ''' </summary>
    Private callingRow As UltraGridRow
    ''' <summary>
    ''' Records whether the group-by column's indicator was Ascending when the group rows were last
    ''' ordered. CheckAndSortRows compares it with the current indicator and calls ReSortGroupByRows
    ''' when they differ.
    ''' </summary>
    Private reverseGroupByRows As Boolean

    ' maintains the actual unsorted list of UltraGridRows
    '
    Private m_unsortedActualRows As ArrayList = Nothing

    ''' <summary>
    ''' Cache behind FirstVisibleCard. The getter drops it when the row has left this collection and
    ''' replaces it when the row has become hidden.
    ''' </summary>
    Private firstRowAccessed As UltraGridRow = Nothing
    ''' <summary>
    ''' Only the top-level collection's counter is bumped (BumpVersionAndInvalidate) or read
    ''' (VerifyVersion), so every collection in one group-by tree reports the same value.
    ''' </summary>
    Private m_verifyVersion As Integer = 0

    ' properties dealing with the Card View
    '
    Private m_cardAreaHeight As Integer = 0
    ''' <summary>
    ''' How many whole cards the stored card area height holds. The CardAreaHeight setter writes it
    ''' and keeps it at least 1; the getter clamps it to VisibleRowCount for fixed-height styles.
    ''' </summary>
    Private m_cardAreaHeightInCards As Integer = 0

    ''' <summary>
    ''' When True, the next Item, Count, GetEnumerator, CopyTo or similar accessor calls RebuildRows
    ''' first. MarkRowsDirty and Refresh with ReloadData set it; RebuildRows clears it before doing
    ''' any work, so accessors it calls do not recurse.
    ''' </summary>
    Private rowsDirty As Boolean = False
    ''' <summary>
    ''' True only while CheckSortedVersion writes the sorted array back through All; IsReadOnly
    ''' returns False for exactly that window.
    ''' </summary>
    Private reSort As Boolean = False
    ''' <summary>
    ''' SortedColumns.SortVersion last applied to List. CheckSortedVersion re-sorts when the band's
    ''' value differs, so decrementing this field, as RebuildRows does, forces the next check to
    ''' re-sort.
    ''' </summary>
    Private sortVersion As Integer = 0
    Private m_groupByColumn As UltraGridColumn = Nothing

    ' store dirty status for outlook grouping
    '
    Private lastGroupByColumnHierarchyVersion As Integer = -1
    ''' <summary>
    ''' Layout group-by style and band group-by hierarchy versions seen at the last regroup.
    ''' Starting at -1 makes the first CheckAndSortRows regroup unless the source version is itself
    ''' -1.
    ''' </summary>
    Private lastGroupByHierarchyVersion As Integer = -1
    Private lastGroupByStyleVersion As Integer = -1
    ''' <summary>
    ''' Re-entry guard for ReSortRows. It is reset before rethrowing and after a normal finish.
    ''' </summary>
    Private inReSortRows As Boolean = False
    ''' <summary>
    ''' Re-entry guard for the parameterless InsertGroupByRowsInSortOrder.
    ''' </summary>
    Private inSortRows As Boolean = False
    ''' <summary>
    ''' Set for the duration of RebuildRows. CheckAndSortRows, reached through Count and the indexer
    ''' while rows are being rebuilt, then returns at once instead of regrouping a half-built list.
    ''' </summary>
    Private dirtyGroupByRowsSuppressed As Boolean = False

    ''' <summary>
    ''' List whose ListChanged event is currently handled. Only top-level collections subscribe, and
    ''' HookBindingList swaps the subscription when the data list instance changes.
    ''' </summary>
    Private hookedList As IBindingList = Nothing
    ''' <summary>
    ''' Created once by ListChangedHandler so that AddHandler and RemoveHandler are given the same
    ''' delegate.
    ''' </summary>
    Private m_listChangedHandler As ListChangedEventHandler = Nothing

    ''' <summary>
    ''' Local filter counter, bumped when this collection's column filters change. RowFiltersVersion
    ''' adds the layout's counter to it.
    ''' </summary>
    Private m_rowFiltersVersion As Integer = 0

    ''' <summary>
    ''' Created lazily by ColumnFilters. HasColumnFilters tests it without creating it.
    ''' </summary>
    Private m_columnFilters As ColumnFiltersCollection = Nothing

    ''' <summary>
    ''' Created lazily by SummaryValues. HasSummaryValuesAllocated tests it without creating it.
    ''' </summary>
    Private m_summaryValues As SummaryValuesCollection = Nothing

    ' Cell's data error and data warning icons change when the data changes.
    '
    Private m_dataChangedVersion As Integer = 0

    ''' <summary>
    ''' Cache for Data_List in child bands: the parent data object last used and the child list read
    ''' from it. A parent object with a new identity replaces both.
    ''' </summary>
    Private m_lastDataObjectForList As Object = Nothing
    Private m_lastDataList As IList = Nothing

#End Region ' Private Vars

#Region "Constructor"
    ' constructor
    '
    Friend Sub New(ByVal band As UltraGridBand, ByVal parentRow As UltraGridRow)
        Me.Initialize(band, parentRow, Nothing)
    End Sub

    Friend Sub New(ByVal band As UltraGridBand, ByVal parentRow As UltraGridRow, ByVal groupByColumn As UltraGridColumn)
        Me.Initialize(band, parentRow, groupByColumn)
    End Sub

    ''' <summary>
    ''' Both constructors share this. Fields are assigned before HookBindingList runs because it
    ''' reads Band, ParentRow and IsTopLevel. The hook is skipped when the band does not ask for
    ''' list hooking, and HookBindingList also returns early for collections under group-by rows.
    ''' </summary>
    Friend Sub Initialize(ByVal band As UltraGridBand, ByVal parentRow As UltraGridRow, ByVal groupByColumn As UltraGridColumn)
        If band Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_238"))
        End If

        Me.m_band = band
        Me.callingRow = parentRow
        Me.m_groupByColumn = groupByColumn

        If Not band Is Nothing AndAlso band.HookIntoList Then
            Me.HookBindingList()
        End If
    End Sub

#End Region 'Constructor


#Region "RowsCollection.SummaryValues"

    ''' <summary>
    ''' Created on first read, so reading this property allocates. Members that only need to know
    ''' whether summaries exist test HasSummaryValuesAllocated first.
    ''' </summary>
    Public ReadOnly Property SummaryValues() As SummaryValuesCollection
        Get
            If Nothing Is Me.m_summaryValues Then
                Me.m_summaryValues = New SummaryValuesCollection(Me)
            End If
            Return Me.m_summaryValues
        End Get
    End Property

    ' Returns true if the band this row collection is associated with is
    ' displaying summaries and it has any.
    '
    Friend ReadOnly Property HasVisibleSummaryValues() As Boolean
        Get
            ' The checks run in order and stop at the first False. Band-level summary settings
            ' come first, so HasSummaryValues, which allocates the SummaryValues collection, is
            ' only reached for bands showing footer summaries; the footer height test comes last.
            Return _
                Me.Band.HasSummaries _
                AndAlso Me.Band.Summaries.HasSummaryVisibleInFooter _
                AndAlso Me.HasSummaryValues _
                AndAlso Me.SummaryValues.GetFooterHeight() > 0
        End Get
    End Property

    ''' <summary>
    ''' Reads SummaryValues, so it creates the collection if needed; InvalidateSummaries pairs it
    ''' with HasSummaryValuesAllocated to avoid that.
    ''' </summary>
    Friend ReadOnly Property HasSummaryValues() As Boolean
        Get
            Return Me.SummaryValues.Count > 0
        End Get
    End Property

    Friend ReadOnly Property HasSummaryValuesAllocated() As Boolean
        Get
            Return Not (Nothing Is Me.m_summaryValues)
        End Get
    End Property

#End Region ' RowsCollection.SummaryValues	

    ''' <summary>
    ''' Only a top-level collection does the work; others forward to TopLevelRowsCollection. It
    ''' bumps the data-changed version, then walks up through each ancestor rows collection (the
    ''' parent row's ParentCollection) until one has no parent row, asking those that already hold
    ''' summaries to invalidate the ones computed over this band. If anything was invalidated, or
    ''' this collection holds summaries, the data area element's children are dirtied so footers are
    ''' rebuilt.
    ''' </summary>
    Friend Sub InvalidateSummaries()
        If Me.IsTopLevel Then
            Me.m_dataChangedVersion += 1

            Dim applySummaries As Boolean = Me.HasSummaryValuesAllocated AndAlso Me.HasSummaryValues

            Dim r As RowsCollection = If(Not Me.ParentRow Is Nothing, Me.ParentRow.ParentCollection, Nothing)
            Do While Not r Is Nothing
                If r.HasSummaryValuesAllocated AndAlso r.HasSummaryValues Then
                    ' InvalidateForBand is evaluated before OrElse, so every ancestor holding
                    ' summaries is asked to invalidate even after applySummaries has become True.
                    applySummaries = r.SummaryValues.InvalidateForBand(Me.Band) OrElse applySummaries
                End If

                r = If(Not r.ParentRow Is Nothing, r.ParentRow.ParentCollection, Nothing)
            Loop

            If applySummaries Then
                ' Each step can yield Nothing (no layout element, or no DataAreaUIElement
                ' descendant), in which case nothing is dirtied.
                Dim dae As UIElement = Nothing
                If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then dae = Me.Band.Layout.UIElement
                If Not dae Is Nothing Then dae = dae.GetDescendant(GetType(DataAreaUIElement))
                If Not dae Is Nothing Then dae.DirtyChildElements()
            End If
        Else
            Me.TopLevelRowsCollection.InvalidateSummaries()
        End If
    End Sub

    ''' <summary>
    ''' Returns the top-level collection's counter, so a collection under a group-by row sees
    ''' changes that InvalidateSummaries recorded on its top-level collection.
    ''' </summary>
    Friend ReadOnly Property DataChangedVersion() As Integer
        Get
            If Me.IsTopLevel Then
                Return Me.m_dataChangedVersion
            Else
                Return Me.TopLevelRowsCollection.m_dataChangedVersion
            End If
        End Get
    End Property


#Region "ColumnFilters"

    ''' <summary>
    ''' Created on first read against the band. The SubObjectPropChanged subscription routes filter
    ''' edits to OnSubObjectPropChanged, which bumps RowFiltersVersion.
    ''' </summary>
    Public ReadOnly Property ColumnFilters() As ColumnFiltersCollection
        Get
            If Nothing Is Me.m_columnFilters Then
                Me.m_columnFilters = New ColumnFiltersCollection(Me.Band)
                AddHandler Me.m_columnFilters.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
            Return Me.m_columnFilters
        End Get
    End Property

    ''' <summary>
    ''' Tests the field directly, so no filter collection is created just to answer.
    ''' </summary>
    Friend ReadOnly Property HasColumnFilters() As Boolean
        Get
            Return Not Nothing Is Me.m_columnFilters AndAlso Me.m_columnFilters.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' In AllRowsInBand mode the filters live on the band, and this collection's own filters are
    ''' not consulted. Otherwise only this collection's filters count, and a collection with no
    ''' filter object reports False without creating one.
    ''' </summary>
    Friend ReadOnly Property AreAnyFiltersActive() As Boolean
        Get
            Dim rfm As RowFilterMode = Me.Band.RowFilterModeResolved

            If RowFilterMode.AllRowsInBand = rfm Then
                Return Me.Band.AreAnyBandFiltersActive
            End If

            Return Me.HasColumnFilters AndAlso Me.ColumnFilters.IsAnyColumnFilterActive
        End Get
    End Property

    Friend ReadOnly Property RowFiltersVersion() As Integer
        Get
            Dim ver As Integer = Me.m_rowFiltersVersion

            ' Also take the layout's row filters version into account so that the
            ' caches get invalidated when the layout's filters change.
            ' 
            If Not Nothing Is Me.m_band AndAlso Not Nothing Is Me.m_band.Layout Then
                ' Summing the two counters means a bump of either changes the result. For example,
                ' a local 3 and a layout 5 give 8, and a layout bump to 6 gives 9.
                ver += Me.m_band.Layout.RowFiltersVersion
            End If

            Return ver
        End Get
    End Property

    Friend Sub IncrementFilterVersion()
        Me.m_rowFiltersVersion += 1
    End Sub

    ''' <summary>
    ''' Only changes raised by this collection's own filter object are handled. In SiblingRowsOnly
    ''' mode those filters decide which of these rows show, so row counts and scroll regions are
    ''' invalidated; in other modes only the version is bumped.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        If Not Me.m_columnFilters Is Nothing AndAlso propChange.Source Is Me.m_columnFilters Then
            Me.IncrementFilterVersion()

            If RowFilterMode.SiblingRowsOnly = Me.Band.RowFilterModeResolved Then
                Me.InvalidateRowLayout()
            End If
        End If
    End Sub

#End Region 'ColumnFilters

    ''' <summary>
    ''' Returns False at the first row of the given band that the matcher rejects. With
    ''' includeChildren it recurses into related child bands. Me.Count and Me(i) rebuild and re-sort
    ''' first when needed, so the walk sees current rows.
    ''' </summary>
    Friend Function AllRowsMatch( _
        ByVal band As UltraGridBand, _
        ByVal matcher As IRowMatcher, _
        ByVal includeChildren As Boolean) As Boolean

        Dim i As Integer = 0
        While i < Me.Count
            Dim r As UltraGridRow = Me(i)

            ' If the row is of the band specified, and doesn't pass the row test...
            '
            If r.Band Is band AndAlso Not matcher.IsRowContained(r) Then
                Return False
            End If

            ' If we are supposed to check children...
            '
            If includeChildren AndAlso Not r.ChildBands Is Nothing Then

                ' If the passed-in band is a child of this band, or is this band...
                '
                If band.IsChildBandEx(r.Band) OrElse band Is r.Band Then

                    ' Runs only when the target band is this row's band or passes IsChildBandEx
                    ' against it. The first child band that is the target, or passes
                    ' IsChildBandEx, decides for this row: if all its rows match, Exit While skips
                    ' the row's remaining child bands; otherwise the whole check fails.
                    Dim j As Integer = 0
                    While j < r.ChildBands.Count
                        Dim childBand As UltraGridChildBand = r.ChildBands(j)
                        If band Is childBand.Band OrElse band.IsChildBandEx(childBand.Band) Then

                            If childBand.Rows.AllRowsMatch(band, matcher, includeChildren) Then
                                Exit While
                            End If
                            Return False
                        End If
                        j += 1
                    End While
                End If
            End If
            i += 1
        End While

        Return True
    End Function

    ''' <summary>
    ''' Lazily creates the single delegate used for both subscribing and unsubscribing.
    ''' </summary>
    Private ReadOnly Property ListChangedHandler() As ListChangedEventHandler
        Get
            If Nothing Is Me.m_listChangedHandler Then
                Me.m_listChangedHandler = New ListChangedEventHandler(AddressOf OnBindingListChanged)
            End If

            Return Me.m_listChangedHandler
        End Get
    End Property


    ''' <summary>
    ''' Read from the top-level collection, which is where BumpVersionAndInvalidate writes, so
    ''' caches keyed on it are invalidated by changes anywhere in a group-by tree.
    ''' </summary>
    Friend ReadOnly Property VerifyVersion() As Integer
        Get
            ' use top level's verify version
            Return Me.TopLevelRowsCollection.m_verifyVersion
        End Get
    End Property

    ''' <summary>
    ''' Looks the row's data object up in Data_List by its ListIndex. Returns Nothing when the row
    ''' belongs to another collection, when there is no list, or when the index falls outside the
    ''' list, for example a ListIndex of 5 after the list shrank to 5 items before a rebuild.
    ''' </summary>
    Friend Function GetRowDataItem(ByVal row As UltraGridRow) As Object
        If Me IsNot row.ParentCollection Then
            Return Nothing
        End If

        Dim index As Integer = row.ListIndex

        Dim dataList As System.Collections.IList = Me.Data_List

        If Nothing Is dataList Then
            Return Nothing
        End If

        If index < 0 OrElse index >= dataList.Count Then
            Return Nothing
        End If

        Return dataList(index)
    End Function

    ''' <summary>
    ''' Resolves the data list behind these rows. Root bands use the band's list. Other bands find
    ''' the nearest data-row ancestor, fetch its data object from that row's own collection, and
    ''' read the child list from the object through the parent column's property descriptor; the
    ''' result is Nothing if that value is not an IList.
    ''' </summary>
    Friend ReadOnly Property Data_List() As System.Collections.IList
        Get

            ' If this row collection is for the top level band, return the bands list.
            '
            If Me.Band.ParentBand Is Nothing Then
                Return Me.Band.List
            End If

            Dim parentRow As UltraGridRow = Me.ParentRow

            ' Group-by rows have no data object, so the lookup starts from the data row they stand
            ' for.
            If Not parentRow Is Nothing AndAlso TypeOf parentRow Is UltraGridGroupByRow Then
                parentRow = parentRow.FindActualAncestorRow
            End If

            If parentRow Is Nothing Then
                Return Nothing
            End If

            Dim obj As Object = parentRow.ParentCollection.GetRowDataItem(parentRow)

            If obj Is Nothing Then
                Return Nothing
            End If

            ' The cache is keyed on object identity and is used only when a list was found; a
            ' Nothing result is recomputed on the next call.
            If Me.m_lastDataObjectForList Is obj AndAlso Not Me.m_lastDataList Is Nothing Then
                Return Me.m_lastDataList
            End If

            Me.m_lastDataObjectForList = obj
            Me.m_lastDataList = TryCast(Me.m_band.ParentColumn.PropertyDescriptor.GetValue(obj), IList)

            Return Me.m_lastDataList

        End Get
    End Property

    Friend ReadOnly Property IsBoundToBindingList() As Boolean
        Get
            ' Tests the band's BindingList, whereas BindingList below casts this collection's own
            ' Data_List. Refresh compares row counts only when this is False.
            Return Not (Nothing Is Me.Band.BindingList)
        End Get
    End Property

    Friend ReadOnly Property BindingList() As IBindingList
        Get
            ' Nothing when the data list does not implement IBindingList; OnListChanged and
            ' HookBindingList treat that as nothing to handle.
            Return TryCast(Me.Data_List, IBindingList)
        End Get
    End Property

#Region "PrivateInitializeList"

    ''' <summary>
    ''' Removes the subscription, if any, and forgets the list. OnListChanged calls it when this
    ''' collection has been orphaned.
    ''' </summary>
    Friend Sub UnhookBindingList()
        If Not Nothing Is Me.hookedList Then
            RemoveHandler Me.hookedList.ListChanged, Me.ListChangedHandler
            Me.hookedList = Nothing
        End If
    End Sub

    Friend Sub HookBindingList()
        ' Returns unless the band asks for hooking and this collection is top-level; collections
        ' under group-by rows are notified through their top-level collection.
        If Not Me.Band.HookIntoList Then Return
        If Not Me.IsTopLevel Then Return

        Dim newList As IBindingList = Me.BindingList

        If Nothing Is newList Then
            ' Without a binding list, the band's HookIntoList flag is turned off, so later calls
            ' return at the first check. Execution continues so that an old subscription is still
            ' removed.
            Me.m_band.HookIntoList = False
        End If

        ' If we have already hooked into the list then don't need to do anything.
        '
        If newList Is Me.hookedList Then Return

        ' A different list instance replaces the old subscription, and the old handler is removed
        ' before the new list is hooked.
        If Not Nothing Is Me.hookedList Then
            RemoveHandler Me.hookedList.ListChanged, Me.ListChangedHandler
        End If

        Me.hookedList = Nothing

        If Not Nothing Is newList Then
            AddHandler newList.ListChanged, Me.ListChangedHandler
            Me.hookedList = newList
        End If
    End Sub

#End Region

#Region "List Changed Notifications"

    Private Function CreateUltraGridRowAtPosition(ByVal listIndex As Integer) As UltraGridRow
        ' The new row takes listIndex as its ListIndex and this collection as its parent
        ' collection.
        Return New UltraGridRow(Me.Band, listIndex, Me)
    End Function

    ''' <summary>
    ''' Fast path when the caller's index already points at the row in the unsorted list. Otherwise
    ''' a linear IndexOf search sets index, to -1 when the row is absent.
    ''' </summary>
    Friend Sub FindRowIndex(ByVal row As UltraGridRow, ByRef index As Integer)

        If index >= 0 AndAlso index < Me.UnSortedActualRows.Count AndAlso row Is Me.UnSortedActualRows(index) Then
            Return
        End If

        index = Me.UnSortedActualRows.IndexOf(row)

    End Sub

    Private Sub InvalidateRowLayout()

        ' Row counts are invalidated even for a collapsed parent. The scroll regions and grid
        ' element are refreshed only when these rows can show, that is at the root or under an
        ' expanded parent row.
        Me.NotifyRowCountChanged()

        If Nothing Is Me.ParentRow OrElse Me.ParentRow.Expanded Then
            If Not Nothing Is Me.m_band AndAlso Not Nothing Is Me.m_band.Layout Then
                Me.m_band.Layout.RowScrollRegions.ResetAllRegions()
                Me.m_band.Layout.DirtyGridElement()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles one ListChanged event from the hooked list. Positions in the event refer to the
    ''' binding list, which lines up with the unsorted row list by ListIndex, so each case edits
    ''' that list by index and then mirrors the change into the display List.
    ''' </summary>
    Friend Sub OnListChanged(ByVal listChanged As ListChangedEventArgs)
        ' An orphaned collection ignores the event and unsubscribes. That is one whose parent row
        ' is no longer valid, or a root collection the layout has replaced.
        If (Not Me.ParentRow Is Nothing AndAlso Not Me.ParentRow.IsStillValid) OrElse _
         (Nothing Is Me.ParentRow AndAlso Me IsNot Me.Band.Layout.Rows) Then

            ' Unhook from the list changed events
            Me.UnhookBindingList()
            Return
        End If

        ' Re-hooks first when the data list instance has changed, for instance after the parent's
        ' data object was replaced.
        If Me.BindingList IsNot Me.hookedList Then
            Me.HookBindingList()
        End If

        ' Versions are bumped before any case runs, so caches keyed on VerifyVersion, and
        ' summaries, are invalidated even when a case below returns early.
        Me.BumpVersionAndInvalidate()

        Dim returnValue As ArrayList = Me.UnSortedActualRows
        Dim bindingList As IBindingList = Me.BindingList
        If Nothing Is bindingList Then
            Return
        End If

        Select Case listChanged.ListChangedType
            ' A changed item is repainted only when its row can show. A negative index, which
            ' carries no position, triggers a full resync instead.
            Case ListChangedType.ItemChanged

                Dim index As Integer = listChanged.NewIndex

                If index >= 0 AndAlso index < returnValue.Count Then
                    Dim srow As UltraGridRow = DirectCast(returnValue(index), UltraGridRow)

                    If Not srow Is Nothing AndAlso (Nothing Is srow.ParentRow OrElse srow.ParentRow.Expanded) Then
                        srow.InvalidateAll()
                    End If
                ElseIf index < 0 Then
                    Me.ResyncRows()
                End If

            Case ListChangedType.Reset

                Me.ResyncRows()

            Case ListChangedType.ItemDeleted

                ' If the row was already removed then there is nothing to do.
                '
                If returnValue.Count <= bindingList.Count Then Return

                ' The count check just above detects a deletion that was already handled. After a
                ' delete the binding list is one shorter than the unsorted list, say 4 against 5.
                ' If the counts are already equal, a rebuild has absorbed the deletion and there
                ' is nothing to do.
                Dim deletedIndex As Integer = listChanged.NewIndex

                If deletedIndex >= 0 AndAlso deletedIndex < returnValue.Count Then
                    ' The row is taken from the unsorted list by list position and removed there.
                    ' RemoveRow then takes it out of the display List and drops any group-by rows
                    ' left empty, and only after that is the row marked deleted.
                    Dim deletedRow As UltraGridRow = DirectCast(returnValue(deletedIndex), UltraGridRow)
                    returnValue.RemoveAt(deletedIndex)
                    Me.RemoveRow(deletedRow)
                    deletedRow.MarkAsDeleted()

                    If Not Nothing Is Me.m_band AndAlso Not Nothing Is Me.m_band.Layout Then
                        Me.m_band.Layout.RowScrollRegions.ResetAllRegions()
                    End If

                    Me.InvalidateRowLayout()
                End If

            Case ListChangedType.ItemAdded

                ' If we have already added the row then don't add it again.
                '
                If returnValue.Count >= bindingList.Count Then Return

                ' The count check above mirrors the delete case: a rebuild that already created
                ' the row leaves the counts equal. newIndex may equal the current count, which
                ' appends.
                Dim newIndex As Integer = listChanged.NewIndex
                ' bounds check
                '
                If newIndex >= 0 AndAlso newIndex <= returnValue.Count Then
                    ' With hooking on, this incremental insert brings the rows up to date, so a
                    ' pending dirty flag is cleared rather than causing a rebuild on the next
                    ' access.
                    If Me.Band.HookIntoList Then
                        Me.rowsDirty = False
                    End If

                    Dim row As UltraGridRow = Me.CreateUltraGridRowAtPosition(newIndex)
                    returnValue.Insert(newIndex, row)

                    ' Without sorted columns, the row goes to the same position it has in the
                    ' list, and InsertRowAt places it in a group when grouped. With sorted
                    ' columns, AddRowToList appends it or places it into its group.
                    If Not Me.Band Is Nothing AndAlso Not Me.Band.HasSortedColumns Then
                        Me.InsertRowAt(row, newIndex)
                    Else
                        Me.AddRowToList(row)
                    End If
                    ' The row is flagged in the add-row state and, during an add operation,
                    ' recorded as the band's AddedRow before InitializeRow fires.
                    row.SetAddRowState(True)

                    If Me.Band.IsAddingNewRow Then
                        Me.Band.AddedRow = row
                    End If

                    Me.InvalidateRowLayout()

                    row.FireInitializeRowEvent()
                End If

            Case ListChangedType.ItemMoved

                ' If the row is moved then we need to remove it from one location and
                ' reinsert it into another location.
                '
                Dim oldIndex As Integer = listChanged.OldIndex
                Dim movedToIndex As Integer = listChanged.NewIndex

                ' bounds checks
                '
                If oldIndex >= 0 AndAlso oldIndex < returnValue.Count AndAlso movedToIndex >= 0 AndAlso movedToIndex < returnValue.Count Then

                    ' Both indexes must lie within the unsorted list. The move is applied only
                    ' when the row still has oldIndex as its ListIndex, so a row whose index has
                    ' already changed is left alone. Only the unsorted list is reordered and the
                    ' row's ListIndex updated.
                    Dim movedRow As UltraGridRow = DirectCast(returnValue(oldIndex), UltraGridRow)

                    If movedRow.ListIndex = oldIndex Then
                        returnValue.RemoveAt(oldIndex)
                        movedRow.SetListIndex(movedToIndex)
                        returnValue.Insert(movedToIndex, movedRow)

                        Me.InvalidateRowLayout()
                    End If
                End If

            ' Schema changes need no row edits here; they still reach the dropdown notification
            ' below.
            Case ListChangedType.PropertyDescriptorAdded

            Case ListChangedType.PropertyDescriptorDeleted

            Case ListChangedType.PropertyDescriptorChanged

        End Select

        ' Let the dropdown know about the change as rows may have been added or removed.
        '
        If Not Nothing Is Me.Band AndAlso Not Nothing Is Me.Band.Layout AndAlso TypeOf Me.Band.Layout.Grid Is UltraDropDownBase Then
            ' Dropdowns are told of every change handled this far; the cases above that return
            ' early skip this.
            Dim ddw As UltraDropDownBase = DirectCast(Me.Band.Layout.Grid, UltraDropDownBase)
            ddw.RaiseListChanged()
        End If
    End Sub

    ''' <summary>
    ''' Event handler for the hooked list. It forwards to OnListChanged and rethrows any exception
    ''' unchanged.
    ''' </summary>
    Private Sub OnBindingListChanged(ByVal sender As Object, ByVal changed As ListChangedEventArgs)
        Try
            OnListChanged(changed)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "RowsCollection Interior Mechanisms"

    Friend ReadOnly Property ScrollableRowCountManager() As ScrollableRowCountManager
        Get
            ' Rows under a parent row count against that parent's child band; the root collection
            ' counts against the layout.
            If Not Me.callingRow Is Nothing Then
                Return DirectCast(Me.ParentChildBand, IScrollableLayout).ScrollableRowCountManager
            End If

            Return DirectCast(Me.m_band.Layout, IScrollableLayout).ScrollableRowCountManager
        End Get
    End Property

    ''' <summary>
    ''' Removes the row from the base collection and from the unsorted list. Exceptions from either
    ''' removal are discarded, so callers get no signal when the row was absent.
    ''' </summary>
    Private Overloads Sub InternalRemove(ByVal row As UltraGridRow)

        Try
            MyBase.InternalRemove(row)
            If Not m_unsortedActualRows Is Nothing Then
                m_unsortedActualRows.Remove(row)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Appends the row to both the base collection and, if it exists, the unsorted list, keeping
    ''' the two in step.
    ''' </summary>
    Private Overloads Sub InternalAdd(ByVal row As UltraGridRow)
        MyBase.InternalAdd(row)
        If Not m_unsortedActualRows Is Nothing Then
            m_unsortedActualRows.Add(row)
        End If
    End Sub

    ''' <summary>
    ''' Empties the display list and discards the unsorted list; the next UnSortedActualRows read
    ''' creates an empty one.
    ''' </summary>
    Friend Sub ClearRows()
        MyBase.InternalClear()
        If Not m_unsortedActualRows Is Nothing Then
            m_unsortedActualRows.Clear()
            m_unsortedActualRows = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Forces the next accessor to rebuild from the data list. Versions are bumped now, so caches
    ''' do not wait for that rebuild.
    ''' </summary>
    Friend Sub MarkRowsDirty()
        rowsDirty = True
        Me.BumpVersionAndInvalidate()
    End Sub

    ''' <summary>
    ''' Bumps the top-level counter that VerifyVersion reads, then invalidates summaries up the
    ''' hierarchy.
    ''' </summary>
    Friend Sub BumpVersionAndInvalidate()
        Me.TopLevelRowsCollection.m_verifyVersion += 1

        Me.InvalidateSummaries()
    End Sub

    Friend ReadOnly Property IsRowsDirty() As Boolean
        Get
            Return rowsDirty
        End Get
    End Property

    ''' <summary>
    ''' Collections under group-by rows climb through their group row's collection until a top-level
    ''' collection answers, so one list in data list order serves a whole group-by tree. With two
    ''' grouping levels, a second-level collection asks the first level, which asks the top.
    ''' </summary>
    Friend ReadOnly Property UnSortedActualRows() As ArrayList
        Get
            ' Group by rows return the unsorted rows of their parent collection.
            '
            If Not Nothing Is Me.ParentRow AndAlso TypeOf Me.ParentRow Is UltraGridGroupByRow Then
                Dim groupByRow As UltraGridGroupByRow = DirectCast(Me.ParentRow, UltraGridGroupByRow)
                Return groupByRow.ParentCollection.UnSortedActualRows
            End If

            If Nothing Is Me.m_unsortedActualRows Then
                Me.m_unsortedActualRows = New ArrayList()
            End If

            Return Me.m_unsortedActualRows
        End Get
    End Property

    ''' <summary>
    ''' Reverses the group rows in place rather than sorting them, so it relies on List already
    ''' being ordered one way. With the indicator Ascending and no reversal recorded, List is
    ''' reversed and the flag set. With any other indicator and a recorded reversal, List is
    ''' reversed back and the flag cleared. An empty List changes nothing, the flag included.
    ''' </summary>
    Private Sub ReSortGroupByRows()
        If Me.List.Count > 0 Then
            If SortIndicator.Ascending = Me.GroupByColumn.SortIndicator Then
                If Not Me.reverseGroupByRows Then
                    Me.List.Reverse()
                    Me.reverseGroupByRows = True
                    Return
                End If
            ElseIf Me.reverseGroupByRows Then
                Me.List.Reverse()
                Me.reverseGroupByRows = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called by the accessors before rows are read. It first checks whether a top-level collection
    ''' needs regrouping by comparing its stored group-by versions with the layout's and band's.
    ''' Then, in outlook group-by view with sorted columns, it regroups when the group-by column's
    ''' own version moved, and reverses the group rows when that column's sort direction flipped.
    ''' </summary>
    Private Sub CheckAndSortRows()
        ' Skipped during RebuildRows and while the band's sorted columns are sorting.
        If Me.dirtyGroupByRowsSuppressed Then
            Return
        End If

        ' SortedColumns is read only when the band reports sorted columns or the collection
        ' already exists.
        Dim createdSortedColumnsCollection As Boolean = Me.Band.HasSortedColumns

        If createdSortedColumnsCollection OrElse Me.Band.IsSortedColumnsCollectionCreated Then
            If Me.Band.SortedColumns.IsSorting Then
                Return
            End If
        End If

        ' apply the sort order or change in hierarchy - do groupby column check first
        '
        If Me.lastGroupByStyleVersion <> Me.m_band.Layout.GroupByStyleVersion OrElse Me.lastGroupByHierarchyVersion <> Me.m_band.GroupByHierarchyVersion Then

            ' if this is the top level collection
            '
            If Nothing Is Me.ParentRow OrElse Not (TypeOf Me.ParentRow Is UltraGridGroupByRow) Then

                ' Runs for top-level collections when either stored version differs. Outlook view
                ' with group-by sort columns regroups through ReSortRows; otherwise List is
                ' refilled flat in sort order. The versions are then stored so the next call skips
                ' this step.
                If ViewStyleBand.OutlookGroupBy = Me.m_band.Layout.ViewStyleBand AndAlso Me.m_band.HasGroupBySortColumns Then
                    Me.ReSortRows()
                Else
                    Me.InsertGroupByRowsInSortOrder()
                End If

                Me.lastGroupByStyleVersion = Me.m_band.Layout.GroupByStyleVersion
                Me.lastGroupByHierarchyVersion = Me.m_band.GroupByHierarchyVersion

                If Not Nothing Is Me.GroupByColumn Then
                    Me.lastGroupByColumnHierarchyVersion = Me.GroupByColumn.GroupByHierarchyVersion
                    Me.reverseGroupByRows = (SortIndicator.Ascending = Me.GroupByColumn.SortIndicator)
                End If

                Me.NotifyRowCountChanged()

            End If

        End If

        ' The remaining checks apply only in outlook group-by view, when the band has sorted
        ' columns and this collection groups its rows.
        If ViewStyleBand.OutlookGroupBy <> Me.m_band.Layout.ViewStyleBand OrElse Not createdSortedColumnsCollection Then
            Return
        End If

        If Me.GroupByColumn Is Nothing Then
            Return
        End If

        ' The group-by column's hierarchy changed. The rows are regrouped, the new direction and
        ' versions recorded, and the column scroll regions dirtied because the row set changed.
        If Me.lastGroupByColumnHierarchyVersion <> Me.GroupByColumn.GroupByHierarchyVersion Then

            Me.ReSortRows()
            ' apply the sort order of the first groupby column to all the groupby rows
            Me.reverseGroupByRows = (SortIndicator.Ascending = Me.GroupByColumn.SortIndicator)
            Me.lastGroupByColumnHierarchyVersion = Me.GroupByColumn.GroupByHierarchyVersion
            Me.lastGroupByHierarchyVersion = Me.m_band.GroupByHierarchyVersion

            Me.Band.Layout.ColScrollRegions.DirtyRowColScrollRegions(False)
            Me.NotifyRowCountChanged()
        End If

        ' see if the sort indicator has changed
        '
        If Me.reverseGroupByRows <> (SortIndicator.Ascending = Me.GroupByColumn.SortIndicator) Then
            ' The direction flipped since the last ordering, so the group rows are reversed and
            ' the new direction stored. Example: a column switched from Descending to Ascending
            ' while reverseGroupByRows is False makes the two sides differ, so List is reversed
            ' and the flag becomes True.
            Me.ReSortGroupByRows()
            Me.NotifyRowCountChanged()
            Me.reverseGroupByRows = (SortIndicator.Ascending = Me.GroupByColumn.SortIndicator)
        End If

    End Sub

    ''' <summary>
    ''' Re-sorts a flat collection when the band's sort version moved. It does nothing while sorting
    ''' is in progress, for grouped collections, and without sorted columns. For an empty collection
    ''' it returns before recording the version, so rows that appear later get sorted. The version
    ''' is stored before sorting, and with exactly one row it is stored without any reordering.
    ''' </summary>
    Private Sub CheckSortedVersion()

        If Me.Band.HasSortedColumns AndAlso Me.Band.SortedColumns.IsSorting Then
            Return
        End If

        If Me.Count < 1 Then Return

        ' return if there is a group by column
        '
        If Not (Nothing Is Me.GroupByColumn) Then Return

        If Not Me.m_band.HasSortedColumns OrElse Me.m_band.SortedColumns.Count < 1 Then Return

        ' if the sort version has not changed then just exit
        '
        If Me.m_band.SortedColumns.SortVersion = Me.sortVersion Then Return

        ' store the new value as we will be resorting shortly
        '
        Me.sortVersion = Me.m_band.SortedColumns.SortVersion

        If Me.List.Count > 1 Then

            ' A copy is sorted and written back through All with reSort set, which is the only
            ' time IsReadOnly reports False.
            Dim allRowsCopy As Object() = Me.All

            ' Array.Sort is not stable, but Compare falls back to ListIndex for rows that tie on
            ' every column, so such rows keep their data list order.
            System.Array.Sort(DirectCast(allRowsCopy, System.Array), DirectCast(Me, IComparer))

            Me.reSort = True

            Me.All = allRowsCopy

            Me.reSort = False

        End If

        ' The layout's dynamic sort version is bumped even when a single row meant nothing moved.
        Me.Band.Layout.DynamicSortVersionIncrement()
    End Sub

    ''' <summary>
    ''' Orders two rows by the band's sorted columns in priority order. The first column giving a
    ''' non-zero result decides, negated for a Descending column, and rows tying on all columns are
    ''' ordered by ListIndex. Example: with A ascending and B descending, rows x (A=1, B=5) and y
    ''' (A=1, B=7) tie on A; CompareValues gives -1 on B, and negation yields 1, so y sorts before
    ''' x.
    ''' </summary>
    Private Function Compare(ByVal first As Object, ByVal second As Object) As Integer Implements IComparer.Compare
        Dim result As Integer = 0

        ' deal with nulls sensibly and handle sort orders
        '
        If first Is Nothing Then
            If second Is Nothing Then Return 0
            If Me.m_band.SortedColumns(0).SortIndicator = SortIndicator.Descending Then Return 1
            Return -1
        End If

        If second Is Nothing Then
            If Me.m_band.SortedColumns(0).SortIndicator = SortIndicator.Descending Then Return -1
            Return 1
        End If

        Dim vx As Object
        Dim vy As Object

        Dim x As UltraGridRow = TryCast(first, UltraGridRow)
        Dim y As UltraGridRow = TryCast(second, UltraGridRow)

        Dim column As UltraGridColumn

        Dim comparer As System.Collections.IComparer = Nothing

        Dim i As Integer = 0
        While i < Me.m_band.SortedColumns.Count

            column = Me.m_band.SortedColumns(i)

            ' skip columns that have been removed
            '
            If column.Index >= 0 Then

                ' Use the column's sort comparer if there is one.
                '
                comparer = column.SortComparer

                ' A column's SortComparer receives the two cells. Without one, bound columns read
                ' values through GetCellValue and unbound ones from the cell. If the column's
                ' editor does not compare by value, the cell text is compared instead.
                Dim cell0 As UltraGridCell = Nothing
                Dim cell1 As UltraGridCell = Nothing
                vx = Nothing
                vy = Nothing
                If Not comparer Is Nothing Then
                    cell0 = x.Cells(column)
                    cell1 = y.Cells(column)
                    result = comparer.Compare(cell0, cell1)
                Else
                    If column.IsBound Then
                        vx = x.GetCellValue(column)
                        vy = y.GetCellValue(column)
                    Else
                        vx = x.Cells(column).Value
                        vy = y.Cells(column).Value
                    End If
                    Dim editor As EmbeddableEditorBase = column.Editor
                    If Not editor Is Nothing AndAlso Not editor.ComparesByValue(column.EditorOwnerInfo, Nothing) Then
                        vx = x.GetCellText(column)
                        vy = y.GetCellText(column)
                    End If
                    result = CompareValues(vx, vy)
                End If

                ' A non-zero result returns immediately, so later sorted columns only break ties.
                If result <> 0 Then
                    If Me.m_band.SortedColumns(i).SortIndicator = SortIndicator.Descending Then
                        result *= -1
                    End If
                    Return result
                End If

            End If ' removed columns are ignored

            i += 1
        End While

        ' Reached when every remaining column tied. For two distinct rows the lower ListIndex goes
        ' first, and rows sharing a ListIndex give 1, so distinct rows do not compare equal.
        If result = 0 AndAlso Not x Is Nothing AndAlso Not y Is Nothing AndAlso x IsNot y Then

            ' Make the decision based on the original index.
            '
            result = If(x.ListIndex < y.ListIndex, -1, 1)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Compares raw cell values. Nothing and DBNull are equal to each other and less than any other
    ''' value. Values of different runtime types throw, for example Integer 5 against Long 5.
    ''' IComparable values use CompareTo; the rest go through the type checks below, ending in a
    ''' culture-aware, case-sensitive string comparison.
    ''' </summary>
    Friend Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
        If a Is Nothing OrElse _
            Object.ReferenceEquals(a.GetType(), GetType(System.DBNull)) Then
            If b Is Nothing OrElse _
                Object.ReferenceEquals(b.GetType(), GetType(System.DBNull)) Then
                Return 0
            End If
            Return -1
        End If

        If b Is Nothing OrElse _
            Object.ReferenceEquals(b.GetType(), GetType(System.DBNull)) Then
            Return 1
        End If

        If Not Object.ReferenceEquals(a.GetType(), b.GetType()) Then
            Throw New Exception(StringResources.GetString("LE_Exception_240"))
        End If

        Dim aic As IComparable = TryCast(a, IComparable)

        If Not aic Is Nothing Then
            Return aic.CompareTo(b)
        End If

        Dim result As Integer = 0

        Dim type As Type = a.GetType()

        If Object.ReferenceEquals(type, GetType(String)) Then
            result = String.Compare(DirectCast(a, String), DirectCast(b, String), False, System.Globalization.CultureInfo.CurrentCulture)
        ElseIf Object.ReferenceEquals(type, GetType(Char)) Then
            If DirectCast(a, Char) < DirectCast(b, Char) Then
                result = -1
            ElseIf DirectCast(a, Char) > DirectCast(b, Char) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(Integer)) Then
            If DirectCast(a, Integer) < DirectCast(b, Integer) Then
                result = -1
            ElseIf DirectCast(a, Integer) > DirectCast(b, Integer) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.UInt32)) Then
            If DirectCast(a, System.UInt32) < DirectCast(b, System.UInt32) Then
                result = -1
            ElseIf DirectCast(a, System.UInt32) > DirectCast(b, System.UInt32) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.Int64)) Then
            If DirectCast(a, System.Int64) < DirectCast(b, System.Int64) Then
                result = -1
            ElseIf DirectCast(a, System.Int64) > DirectCast(b, System.Int64) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.UInt64)) Then
            If DirectCast(a, System.UInt64) < DirectCast(b, System.UInt64) Then
                result = -1
            ElseIf DirectCast(a, System.UInt64) > DirectCast(b, System.UInt64) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.Int16)) Then
            If DirectCast(a, System.Int16) < DirectCast(b, System.Int16) Then
                result = -1
            ElseIf DirectCast(a, System.Int16) > DirectCast(b, System.Int16) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.UInt16)) Then
            If DirectCast(a, System.UInt16) < DirectCast(b, System.UInt16) Then
                result = -1
            ElseIf DirectCast(a, System.UInt16) > DirectCast(b, System.UInt16) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(Double)) Then
            If DirectCast(a, Double) < DirectCast(b, Double) Then
                result = -1
            ElseIf DirectCast(a, Double) > DirectCast(b, Double) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(Single)) Then
            If DirectCast(a, Single) < DirectCast(b, Single) Then
                result = -1
            ElseIf DirectCast(a, Single) > DirectCast(b, Single) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(Decimal)) Then
            If DirectCast(a, Decimal) < DirectCast(b, Decimal) Then
                result = -1
            ElseIf DirectCast(a, Decimal) > DirectCast(b, Decimal) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(DateTime)) Then
            If DirectCast(a, DateTime) < DirectCast(b, DateTime) Then
                result = -1
            ElseIf DirectCast(a, DateTime) > DirectCast(b, DateTime) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.DayOfWeek)) Then
            If CInt(DirectCast(a, System.DayOfWeek)) < CInt(DirectCast(b, System.DayOfWeek)) Then
                result = -1
            ElseIf CInt(DirectCast(a, System.DayOfWeek)) > CInt(DirectCast(b, System.DayOfWeek)) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.Byte)) Then
            If DirectCast(a, System.Byte) < DirectCast(b, System.Byte) Then
                result = -1
            ElseIf DirectCast(a, System.Byte) > DirectCast(b, System.Byte) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.SByte)) Then
            If DirectCast(a, System.SByte) < DirectCast(b, System.SByte) Then
                result = -1
            ElseIf DirectCast(a, System.SByte) > DirectCast(b, System.SByte) Then
                result = 1
            End If
        ElseIf Object.ReferenceEquals(type, GetType(System.Drawing.Color)) Then
            ' Color has no IComparable, so it reaches this branch. ToArgb packs alpha into the top
            ' byte of a signed Integer, so colors with alpha 128 or more are negative and sort
            ' below more transparent ones.
            Dim colorToInt0 As Integer = DirectCast(a, System.Drawing.Color).ToArgb()
            Dim colorToInt1 As Integer = DirectCast(b, System.Drawing.Color).ToArgb()

            If colorToInt0 < colorToInt1 Then
                result = -1
            ElseIf colorToInt0 > colorToInt1 Then
                result = 1
            End If
        Else
            ' convert to strings
            Dim string0 As String = a.ToString()
            ' Any other type is compared through ToString with the current culture, case-sensitive
            ' because ignoreCase is False.
            Dim string1 As String = b.ToString()

            result = String.Compare(string0, string1, False, System.Globalization.CultureInfo.CurrentCulture)

        End If

        Return result
    End Function

#End Region


#Region "RowsCollection Properties, Indexer and Methods"

    Public ReadOnly Property ParentRow() As UltraGridRow
        Get
            Return Me.callingRow
        End Get
    End Property

    Public ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.m_band
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Row collections are read-only except while they are being re-sorted.
    ''' </summary>
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            ' Select Case True takes the first Case whose expression is True, so this returns the
            ' negation of reSort.
            Select Case True
                Case Me.reSort
                    Return False
                Case Else
                    Return True
            End Select

        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property InitialCapacity() As Integer
        Get
            Return 10
        End Get
    End Property

    Friend ReadOnly Property GroupByColumn() As UltraGridColumn
        Get
            ' Picks the column that groups this collection's rows, or Nothing when no further
            ' grouping applies. Example with sorted columns Region and City (both group-by) then
            ' Name: the root collection gets Region, the collection under a Region group row gets
            ' City, and the one under a City group row gets Nothing because Name is not a group-by
            ' column.
            If Nothing Is Me.ParentRow Then

                ' Return the primary sorted column for the top level rows collection
                ' if the primary column is a group by column.
                ' 
                If Me.m_band.HasGroupBySortColumns Then
                    Return Me.m_band.SortedColumns(0)
                End If

            ElseIf TypeOf Me.ParentRow Is UltraGridGroupByRow Then

                ' Return the next sorted column if that is a group by column.
                '
                Dim gbr As UltraGridGroupByRow = DirectCast(Me.ParentRow, UltraGridGroupByRow)

                ' If the group row's column is no longer among the sorted columns, IndexOf gives
                ' -1 and the result is Nothing.
                Dim index As Integer = gbr.Band.SortedColumns.IndexOf(gbr.Column)

                If index >= 0 Then
                    Dim nextCol As UltraGridColumn = Nothing
                    If 1 + index < gbr.Band.SortedColumns.Count Then
                        nextCol = gbr.Band.SortedColumns(1 + index)
                    End If

                    If Not nextCol Is Nothing AndAlso nextCol.IsGroupByColumn Then
                        Return nextCol
                    End If
                End If

            ElseIf Me.IsTopLevel AndAlso Me.m_band.HasGroupBySortColumns Then
                ' Collections under a data row are top-level but not the root, and they group by
                ' the primary sorted column, like the root.
                Return Me.m_band.SortedColumns(0)
            End If

            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ParentChildBand() As UltraGridChildBand
        Get
            ' The parent row's child-band entry for this band. It is Nothing at the root, which
            ' makes NotifyRowCountChanged fall back to the layout's manager.
            If Nothing Is Me.ParentRow Then
                Return Nothing
            End If

            Return Me.ParentRow.ChildBands(Me.m_band)
        End Get
    End Property

#Region "Old Non Outlook-Grouping related Code"

    ''' <summary>
    ''' Refills List with data rows from the sorted list, starting at index and advancing it by
    ''' reference so the caller resumes after the consumed rows. Under a group-by row it stops at
    ''' the first row outside that group, so the rows must be sorted with each group's members
    ''' contiguous.
    ''' </summary>
    Private Sub AddNormalRows(ByVal rows As ArrayList, ByRef index As Integer)
        Me.List.Clear()

        Dim sourceRows As ArrayList = rows

        Dim paggr As UltraGridGroupByRow = TryCast(Me.ParentRow, UltraGridGroupByRow)

        ' loop through while there are data rows left and the rows belong to the
        ' group by row this collection is for, if any
        '
        While index < sourceRows.Count

            Dim rowToAdd As UltraGridRow = DirectCast(sourceRows(index), UltraGridRow)

            ' If this collection is for expanded group by rows, only add rows belonging to that group
            '
            If Not paggr Is Nothing AndAlso Me.List.Count > 0 AndAlso Not paggr.IsInThisGroupByRow(rowToAdd, True) Then
                ' The List.Count check means the first row is added unconditionally, so each call
                ' consumes at least one row when any remain.
                Exit While
            End If

            Me.List.Add(rowToAdd)

            rowToAdd.SetParentCollection(Me)

            index = index + 1
        End While

        ' do the following after all rows have been added
        '
        Me.rowsDirty = False

        ' Reset the sort version variable so that we don't attempt to resort the rows.
        '
        Me.sortVersion = Me.m_band.SortedColumns.SortVersion
    End Sub

    ''' <summary>
    ''' Builds one grouping level from the sorted rows, starting at index and advancing it by
    ''' reference. A new group-by row is created whenever the current row falls outside the current
    ''' group, and its first child band's rows then fill themselves recursively, consuming that
    ''' group's rows. Example with sorted values A, A, B: group A consumes indexes 0 and 1, leaving
    ''' index 2; B starts group B, which consumes index 2, and the loop ends at 3.
    ''' </summary>
    Private Sub AddGroupByRows(ByVal rows As ArrayList, ByRef index As Integer)
        ' use groupby column
        '
        Dim groupByColumn As UltraGridColumn = Me.GroupByColumn

        ' remove all rows from the main collection
        '
        Me.List.Clear()

        Dim sourceRows As ArrayList = rows

        Dim paggr As UltraGridGroupByRow = TryCast(Me.ParentRow, UltraGridGroupByRow)
        Dim groupByRow As UltraGridGroupByRow = Nothing

        While index < sourceRows.Count

            Dim rowToAdd As UltraGridRow = DirectCast(sourceRows(index), UltraGridRow)

            ' If this collection is for expanded group by rows, only add rows belonging to that group
            '
            If Not paggr Is Nothing AndAlso Me.List.Count > 0 AndAlso Not paggr.IsInThisGroupByRow(rowToAdd, True) Then
                Exit While
            End If

            ' Add a new group by row if the row doesn't belong to the current group
            '
            If groupByRow Is Nothing OrElse Not groupByRow.IsInThisGroupByRow(rowToAdd, False) Then

                ' The group value starts as the row's cell value for the grouping column; an
                ' evaluator, when present, replaces it.
                groupByRow = New UltraGridGroupByRow(Me.m_band, Me, groupByColumn, rowToAdd.GetCellValue(groupByColumn))
                Me.List.Add(groupByRow)

                ' Inherit the value from the group by evaluator if any.
                '
                Dim evaluator As IGroupByEvaluator = groupByColumn.GroupByEvaluator
                If Not evaluator Is Nothing Then
                    groupByRow.SetGroupByValue(evaluator.GetGroupByValue(groupByRow, rowToAdd))
                End If

                Dim prevIndex As Integer = index

                ' The first child band holds either the next grouping level or the data rows.
                If groupByRow.ChildBands(0).IsGroupByChildBand Then
                    groupByRow.ChildBands(0).Rows.AddGroupByRows(rows, index)
                Else
                    ' Add the data rows
                    groupByRow.ChildBands(0).Rows.AddNormalRows(rows, index)
                End If

                ' Guarantees progress: if the nested call consumed nothing, index moves one past
                ' where it was, say from 4 to 5, so the loop cannot spin.
                If index <= prevIndex Then
                    index = 1 + prevIndex
                End If

                ' Exceptions from InitializeRow handlers are discarded so grouping continues.
                Try
                    groupByRow.FireInitializeRowEvent()
                Catch ex As Exception
                End Try
            End If
        End While

        ' do the following after all rows have been added
        '
        Me.rowsDirty = False

        ' Stores the direction and versions that CheckAndSortRows compares, so a freshly grouped
        ' list is not regrouped or reversed again at once.
        Me.reverseGroupByRows = (SortIndicator.Ascending = Me.GroupByColumn.SortIndicator)
        Me.lastGroupByColumnHierarchyVersion = Me.GroupByColumn.GroupByHierarchyVersion
        Me.lastGroupByHierarchyVersion = Me.m_band.GroupByHierarchyVersion
    End Sub

#End Region

    ''' <summary>
    ''' Regroups the whole sorted list starting from its first row.
    ''' </summary>
    Private Sub InsertGroupByRowsInSortOrder(ByVal rows As ArrayList)
        Dim groupByColumn As UltraGridColumn = Me.GroupByColumn
        Dim index As Integer = 0

        Me.AddGroupByRows(rows, index)
    End Sub

#Region "New Outlook GroupBy Functionality - Walk through A Rows list"

    ''' <summary>
    ''' Refills List flat from the unsorted rows, sorted with Compare when the band has sorted
    ''' columns, and makes this collection the parent of each row. Collections under group-by rows
    ''' return at once, and a re-entrant call returns immediately.
    ''' </summary>
    Private Sub InsertGroupByRowsInSortOrder()
        If Me.inSortRows Then
            Return
        End If

        Me.inSortRows = True
        Try
            If Not Me.ParentRow Is Nothing AndAlso TypeOf Me.ParentRow Is UltraGridGroupByRow Then
                Return
            End If

            Dim unsortedRows As ArrayList = Me.UnSortedActualRows
            ' Sorting a typed copy leaves the unsorted list in data list order.
            Dim sortedRows As UltraGridRow() = DirectCast(unsortedRows.ToArray(GetType(UltraGridRow)), UltraGridRow())

            If Me.m_band.HasSortedColumns Then
                System.Array.Sort(DirectCast(sortedRows, System.Array), DirectCast(Me, IComparer))
            End If

            ' clear the main rows list
            '
            Me.List.Clear()

            For i As Integer = 0 To sortedRows.Length - 1
                Me.List.Add(sortedRows(i))
                sortedRows(i).SetParentCollection(Me)
            Next

            If Me.m_band.HasSortedColumns Then
                ' Recording the sort version stops CheckSortedVersion from sorting the freshly
                ' filled list again.
                Me.sortVersion = Me.m_band.SortedColumns.SortVersion
            End If
        Catch ex As Exception
            Me.inSortRows = False
            Throw
        End Try

        Me.inSortRows = False
    End Sub

    ''' <summary>
    ''' Regroups from scratch on the top-level collection; other collections forward there. It sorts
    ''' a copy of the unsorted rows, rebuilds the group-by tree from it and refreshes scroll regions
    ''' for visible rows. It then settles the active row so it is visible, selecting it on the
    ''' display layout when group-by rows are selectable.
    ''' </summary>
    Private Sub ReSortRows()
        If Me.inReSortRows Then
            Return
        End If

        If Not Me.IsTopLevel Then
            Me.TopLevelRowsCollection.ReSortRows()
            Return
        End If

        Me.inReSortRows = True
        Try
            Me.BumpVersionAndInvalidate()
            Me.rowsDirty = False

            Dim sortedRows As ArrayList = Nothing
            sortedRows = Me.UnSortedActualRows
            ' The clone is sorted so the shared unsorted list keeps data list order.
            sortedRows = DirectCast(sortedRows.Clone(), ArrayList)
            sortedRows.Sort(DirectCast(Me, IComparer))

            Dim activeRow As UltraGridRow = Me.Band.Layout.ActiveRow

            Me.InsertGroupByRowsInSortOrder(sortedRows)

            Dim activeGroupByRow As UltraGridGroupByRow
            Dim ancestorRow As UltraGridRow

            ' If a group by row was active, activate the data row it stands for.
            '
            If Not activeRow Is Nothing AndAlso activeRow.Band Is Me.Band AndAlso TypeOf activeRow Is UltraGridGroupByRow Then
                ' Regrouping replaces the old group-by rows, so an active group row of this band
                ' is swapped for the data row it stands for.
                activeGroupByRow = DirectCast(activeRow, UltraGridGroupByRow)
                ancestorRow = activeGroupByRow.FindActualAncestorRow
                Me.Band.Layout.Grid.ActiveRow = ancestorRow
            End If

            If Nothing Is Me.ParentRow OrElse Me.ParentRow.Expanded Then
                Me.Band.Layout.RowScrollRegions.UpdateRegionsForRows(Me)
                Me.Band.Layout.RowScrollRegions.ResetRegions(False)
            End If

            Dim newActiveRow As UltraGridRow = Me.Band.Layout.ActiveRow

            If newActiveRow Is Nothing Then
                newActiveRow = If(Me.Band.Layout.Rows.Count > 0, Me.Band.Layout.Rows(0), Nothing)
            Else
                newActiveRow = newActiveRow.FindNextVisibleRow(True, False, True)

                ' Walk up the ancestors and use the top most collapsed one.
                '
                Dim visibleRow As UltraGridRow = newActiveRow
                ' Climbs to the root, remembering the highest collapsed ancestor. Example: a row
                ' under collapsed group G2 inside expanded G1 ends as G2; if G1 is collapsed too,
                ' it ends as G1.
                While Not newActiveRow Is Nothing AndAlso Not newActiveRow.ParentRow Is Nothing
                    If Not newActiveRow.ParentRow.Expanded Then
                        visibleRow = newActiveRow.ParentRow
                    End If
                    newActiveRow = newActiveRow.ParentRow
                End While

                newActiveRow = visibleRow

                ' With no visible row found, the first row of the layout's root collection is
                ' used, or Nothing when it is empty.
                If newActiveRow Is Nothing Then
                    newActiveRow = If(Me.Band.Layout.Rows.Count > 0, Me.Band.Layout.Rows(0), Nothing)
                End If
            End If

            If Me.Band.Layout.IsDisplayLayout Then
                Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
                Me.Band.Layout.Grid.ActiveRow = newActiveRow

                ' On UltraGrid, a new active row is also selected and made the pivot when group-by
                ' rows are selectable and it is not already selected.
                If Not grid Is Nothing AndAlso Not Me.Band.Layout.Grid.ActiveRow Is Nothing AndAlso SelectType.None <> Me.Band.SelectTypeGroupByRowResolved AndAlso Not grid.Selected.Rows.Contains(Me.Band.Layout.Grid.ActiveRow) Then
                    grid.InternalSelectItem(Me.Band.Layout.Grid.ActiveRow, True, True)
                    grid.SetPivotItem(Me.m_band.Layout.ActiveRow, False)
                End If
            End If
        Catch ex As Exception
            ' The re-entry flag is cleared before rethrowing; the normal path clears it after
            ' notifying row-count changes.
            Me.inReSortRows = False
            Throw
        End Try

        Me.NotifyRowCountChanged()
        Me.inReSortRows = False
    End Sub

#End Region

    ''' <summary>
    ''' Tells the scroll-row counter that owns these rows to recount: the parent child band's
    ''' counter, or the layout's at the root. It also bumps the layout's dynamic sort version.
    ''' </summary>
    Friend Sub NotifyRowCountChanged()
        If Not Me.ParentChildBand Is Nothing Then
            DirectCast(Me.ParentChildBand, IScrollableLayout).ScrollableRowCountManager.InvalidateRowCount()
        Else
            DirectCast(Me.m_band.Layout, IScrollableLayout).ScrollableRowCountManager.InvalidateRowCount()
        End If

        Me.Band.Layout.DynamicSortVersionIncrement()
    End Sub

    Friend Sub ResyncRows()
        Me.RebuildRows()
    End Sub

    ' Returns the rows collection that contains the outlook group by rows.
    ' 
    Friend ReadOnly Property TopLevelRowsCollection() As RowsCollection
        Get
            ' Climbs through group-by parent rows. For example, a collection two grouping levels
            ' down asks its group row's collection, which asks its own, until it reaches the
            ' collection whose parent is a data row or Nothing.
            If Me.IsTopLevel Then
                Return Me
            End If

            Return Me.ParentRow.ParentCollection.TopLevelRowsCollection
        End Get
    End Property

    Friend ReadOnly Property IsTopLevel() As Boolean
        Get
            ' True at the root and under data rows; False only under group-by rows.
            Return Nothing Is Me.ParentRow OrElse Not TypeOf Me.ParentRow Is UltraGridGroupByRow
        End Get
    End Property

    Friend ReadOnly Property IsGroupByRows() As Boolean
        Get
            ' True when GroupByColumn resolves to a column, which makes InsertRowAt treat List as
            ' holding group-by rows.
            Return Not (Nothing Is Me.GroupByColumn)
        End Get
    End Property

    ''' <summary>
    ''' Index -1 appends, or lets InsertRowAt choose the group.
    ''' </summary>
    Friend Sub AddRowToList(ByVal row As UltraGridRow)
        Me.InsertRowAt(row, -1)
    End Sub

    ''' <summary>
    ''' Ungrouped collections insert at index, appending when it is outside List, and take the row
    ''' as its parent collection. Grouped collections ignore index: they search the group-by rows in
    ''' order for one accepting the row and recurse into its Rows, which may group again. With no
    ''' match, a new group-by row is appended at the end of List, adopted, given the row and
    ''' initialized.
    ''' </summary>
    Friend Sub InsertRowAt(ByVal row As UltraGridRow, ByVal index As Integer)
        ' If rows are not grouped then simply add the row to the collection and exit.
        '
        If Not Me.IsGroupByRows Then

            If index >= 0 AndAlso index < Me.List.Count Then
                Me.List.Insert(index, row)
            Else
                Me.List.Add(row)
            End If

            If row.ParentCollection IsNot Me Then
                row.SetParentCollection(Me)
            End If

            Return
        End If

        Dim al As ArrayList = Me.List

        Dim rowGroupBy As UltraGridGroupByRow = Nothing

        ' go through the group by rows seeing if the new data row should be added to
        ' an existing group
        '
        Dim currentIndex As Integer
        For currentIndex = 0 To al.Count - 1

            ' In a grouped collection List holds group-by rows, so the cast expects one.
            rowGroupBy = DirectCast(al(currentIndex), UltraGridGroupByRow)

            If rowGroupBy.IsRowInGroup(row) Then
                Exit For
            End If

            rowGroupBy = Nothing
        Next

        If Not rowGroupBy Is Nothing Then
            rowGroupBy.Rows.AddRowToList(row)
            Return
        End If

        ' no group for the data row was found so create a new group by row
        '
        Dim groupByColumn As UltraGridColumn = Me.GroupByColumn

        Dim newGroupByRow As UltraGridGroupByRow = New UltraGridGroupByRow(Me.m_band, Me, groupByColumn, row.GetCellValue(groupByColumn))

        ' Inherit the value from the group by evaluator if any.
        '
        Dim evaluator As IGroupByEvaluator = groupByColumn.GroupByEvaluator
        If Not evaluator Is Nothing Then
            newGroupByRow.SetGroupByValue(evaluator.GetGroupByValue(newGroupByRow, row))
        End If

        Me.List.Add(newGroupByRow)
        newGroupByRow.SetParentCollection(Me)

        newGroupByRow.Rows.AddRowToList(row)

        Try
            newGroupByRow.FireInitializeRowEvent()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CleanUpGroupByRows()
        Dim groupByRow As UltraGridGroupByRow = TryCast(Me.ParentRow, UltraGridGroupByRow)

        ' remove the group by row from its collection when its last row is removed
        '
        If Not groupByRow Is Nothing AndAlso groupByRow.Rows.Count = 0 Then
            ' When the group-by row owning this collection has no rows left, it is removed from
            ' its own collection, marked deleted, and the check repeats one level up. A chain of
            ' groups that each held only the removed row disappears together.
            groupByRow.ParentCollection.List.Remove(groupByRow)
            groupByRow._deleted = True
            groupByRow.ParentCollection.CleanUpGroupByRows()
        End If
    End Sub

    Friend Sub RemoveRow(ByVal row As UltraGridRow)
        ' Removes the row and marks it deleted.
        RemoveRowCore(row, True)
    End Sub

    ' Notify the row scroll regions that the row is being removed so they can clear their caches.
    ' 
    Friend Sub NotifyScrollRegionsRowRemoved(ByVal row As UltraGridRow)
        ' Each row scroll region is told before the row leaves the list.
        Dim rowScrollRegions As RowScrollRegionsCollection = If(Me.Band IsNot Nothing AndAlso Me.Band.Layout IsNot Nothing, Me.Band.Layout.RowScrollRegions, Nothing)
        If rowScrollRegions IsNot Nothing Then

            For i As Integer = 0 To rowScrollRegions.Count - 1
                Dim rsr As RowScrollRegion = rowScrollRegions(i)
                rsr.OnBeforeRowRemoved(row)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Works on the row's own collection, which for grouped rows is the nested group collection
    ''' rather than Me. With bDelete False the row is not marked deleted. The unsorted list is not
    ''' touched here.
    ''' </summary>
    Friend Sub RemoveRowCore(ByVal row As UltraGridRow, ByVal bDelete As Boolean)

        NotifyScrollRegionsRowRemoved(row)

        ' Remove the row object from the collection's internal list
        row.ParentCollection.List.Remove(row)

        If bDelete Then row._deleted = True
        row.ParentCollection.CleanUpGroupByRows()
    End Sub

    ' Moves the row to its sorted position.
    ' 
    Friend Sub RepositionRow(ByVal row As UltraGridRow)
        ' Moves one data row to its sorted place in this List. It returns for Nothing, for
        ' group-by rows and for rows not directly in this collection, brings the rows up to date,
        ' and returns when the band has no sorted columns.
        If row Is Nothing Then
            Return
        End If

        If TypeOf row Is UltraGridGroupByRow Then
            Return
        End If

        If Not MyBase.Contains(row) Then
            Return
        End If

        If Me.rowsDirty Then
            Me.RebuildRows()
        End If

        Me.CheckAndSortRows()
        Me.CheckSortedVersion()

        If Not Me.Band.HasSortedColumns Then
            Return
        End If

        Dim insertIndex As Integer = -1
        Dim rowCount As Integer = Me.Count
        Dim rows As ArrayList = Me.List
        rowCount = rows.Count

        Dim currentIndex As Integer = rows.IndexOf(row)
        If currentIndex < 0 Then
            Return
        End If

        ' The target is the position of the first other row ordering after this row, or the end.
        ' Example: List r, a, b, c with values 4, 1, 3, 5: c is the first row greater than r, so
        ' the target is 3; r is removed from 0, the target drops to 2, and List becomes a, b, r,
        ' c.
        For i As Integer = 0 To rowCount - 1
            Dim otherRow As UltraGridRow = DirectCast(rows(i), UltraGridRow)
            If otherRow IsNot row Then
                Dim compareResult As Integer = Me.Compare(otherRow, row)
                If compareResult > 0 Then
                    insertIndex = i
                    Exit For
                End If
            End If
        Next

        If insertIndex < 0 Then
            insertIndex = rowCount
        End If

        ' If the row is already among the rows that compare equal, leave it where it is.
        '
        For i As Integer = insertIndex - 1 To 0 Step -1
            ' Walks back over the rows comparing equal to this one just before the target; if the
            ' row is among them, it already sits in a valid place.
            Dim previousRow As UltraGridRow = Me(i)
            Dim compareResult As Integer = Me.Compare(previousRow, row)
            If compareResult <> 0 Then
                Exit For
            End If

            If previousRow Is row Then
                Return
            End If
        Next

        If insertIndex >= 0 AndAlso insertIndex <= rowCount Then
            If currentIndex = insertIndex Then
                Return
            End If

            rows.RemoveAt(currentIndex)

            ' Removing the row first shifts later positions down by one, hence the adjustment.
            If insertIndex > currentIndex Then
                insertIndex -= 1
            End If

            rows.Insert(insertIndex, row)

            If Not Me.m_band Is Nothing AndAlso Not Me.m_band.Layout Is Nothing Then
                Me.m_band.Layout.DirtyGridElement()
            End If
        End If
    End Sub

    ' Removes rows that are no longer valid from the grid's selection.
    ' 
    Private Sub RemoveInvalidSelections()
        ' Only an UltraGrid with an allocated selection has anything to prune. Walking backwards
        ' keeps indexes valid while removing selected rows, and cells whose rows, that are no
        ' longer valid.
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
        If grid Is Nothing OrElse Not grid.HasSelectedBeenAllocated Then
            Return
        End If

        For i As Integer = grid.Selected.Rows.Count - 1 To 0 Step -1
            Dim selectedRow As UltraGridRow = grid.Selected.Rows(i)
            If Not selectedRow Is Nothing AndAlso Not selectedRow.IsStillValid Then
                grid.Selected.Rows.RemoveInternal(selectedRow)
            End If
        Next

        For i As Integer = grid.Selected.Cells.Count - 1 To 0 Step -1
            Dim selectedCell As UltraGridCell = grid.Selected.Cells(i)
            Dim cellRow As UltraGridRow = If(Not selectedCell Is Nothing, selectedCell.Row, Nothing)
            If Not cellRow Is Nothing AndAlso Not cellRow.IsStillValid Then
                grid.Selected.Cells.RemoveInternal(selectedCell)
            End If
        Next
    End Sub

    ' Synchronizes the rows with the bound list.
    ' 
    Friend Sub RebuildRows()
        ' Matches rows to the data list by position: rows already in the unsorted list are reused
        ' and re-indexed, new rows are created for extra positions, and rows past the end are
        ' removed. The display list is then regrouped or reset, a temporary active row is picked,
        ' counts and scroll regions are refreshed, and stale selections are dropped. The work runs
        ' under the unsorted list's SyncRoot with group-by checks suppressed.
        Me.HookBindingList()

        Dim dataList As System.Collections.IList
        Dim cm As CurrencyManager
        Dim rows As ArrayList
        Dim listCount As Integer
        Dim countChanged As Boolean
        Dim activeRow As UltraGridRow
        Dim activeParentRow As UltraGridRow
        Dim activeParentIndex As Integer
        Dim activeParentCollection As RowsCollection
        Dim regroup As Boolean
        Dim k As Integer
        Dim newRow As UltraGridRow
        Dim existingRow As UltraGridRow
        Dim n As Integer
        Dim removedRow As UltraGridRow
        Dim position As Integer
        Dim grid As UltraGrid
        Dim activeRowRestored As Boolean
        Dim ddw As UltraDropDownBase

        SyncLock Me.UnSortedActualRows.SyncRoot
            ' Versions bump and the dirty flag clears before any work, so Count and indexer calls
            ' made during the rebuild do not start another rebuild.
            Me.BumpVersionAndInvalidate()
            Me.rowsDirty = False
            Me.dirtyGroupByRowsSuppressed = True
            Try
                Try
                    ' Nothing is rebuilt for an orphaned root collection, a collection under a
                    ' group-by row (rebuilt through its top-level collection), or a band without a
                    ' binding manager.
                    If Me.m_band Is Nothing OrElse (Me.callingRow Is Nothing AndAlso Me.m_band.Layout.Rows IsNot Me) Then
                        Return
                    End If

                    If Not Me.IsTopLevel Then
                        Return
                    End If

                    If Me.m_band.BindingManager Is Nothing Then
                        Return
                    End If

                    dataList = Nothing
                    Try
                        ' Design mode uses two placeholder entries so two rows show. Root bands
                        ' read the currency manager's list. Child bands use the band's list when
                        ' AreAllAncestorsCurrentRows holds, otherwise they read the child list
                        ' from the parent row's data object. Any exception leaves dataList
                        ' Nothing, which clears the rows below.
                        If Me.Band.Layout.Grid.DesignMode Then
                            dataList = New ArrayList(2)
                            dataList.Add(Nothing)
                            dataList.Add(Nothing)
                        ElseIf Me.m_band.ParentBand Is Nothing Then
                            If TypeOf Me.m_band.BindingManager Is CurrencyManager Then
                                cm = DirectCast(Me.m_band.BindingManager, CurrencyManager)
                                dataList = cm.List
                            End If
                        Else
                            Me.callingRow.ClearCachedListObject()

                            If Not Me.callingRow Is Nothing AndAlso Me.callingRow.AreAllAncestorsCurrentRows Then
                                dataList = Me.m_band.List
                            End If

                            If dataList Is Nothing Then
                                dataList = TryCast(Me.m_band.ParentColumn.PropertyDescriptor.GetValue(Me.callingRow.ListObject), IList)
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                    If dataList Is Nothing Then
                        Me.ClearRows()
                        Me.NotifyRowCountChanged()
                        Return
                    End If

                    rows = Me.UnSortedActualRows
                    listCount = dataList.Count
                    countChanged = Not (rows.Count = listCount)

                    ' Starting from no rows, the sort version is moved so the next
                    ' CheckSortedVersion sorts the new rows.
                    If rows.Count = 0 Then
                        Me.sortVersion -= 1
                    End If

                    ' The active row's parent and its index are saved. After regrouping replaces
                    ' the group-by rows, the group row at the same position can then become the
                    ' temporary active row.
                    activeRow = Me.m_band.Layout.ActiveRow
                    activeParentRow = If(Not activeRow Is Nothing, activeRow.ParentRow, Nothing)
                    activeParentIndex = If(Not activeParentRow Is Nothing, activeParentRow.Index, -1)
                    activeParentCollection = If(Not activeParentRow Is Nothing, activeParentRow.ParentCollection, Nothing)

                    ' Regrouping rebuilds the whole group-by tree; the single-row cases below can
                    ' avoid it.
                    regroup = Me.Band.HasGroupBySortColumns

                    ' A single row being deleted or added into a known group doesn't require regrouping.
                    '
                    If 1 = rows.Count - listCount AndAlso Me.Band.IsDeletingRow AndAlso Not Me.Band.DeletingRow Is Nothing Then
                        ' Exactly one row fewer during a band delete of a known row: the loop
                        ' below removes the deleting row from its group instead.
                        regroup = False
                    End If

                    ' Exactly one row more during an add that has a target group-by row: the new
                    ' row is placed straight into that group.
                    If 1 = listCount - rows.Count AndAlso Me.Band.IsAddingNewRow AndAlso Not Me.Band.AddRowGroupByRow Is Nothing Then
                        regroup = False
                    End If

                    ' Reuses row objects by position; positions beyond the current rows get new
                    ' rows.
                    For k = 0 To listCount - 1
                        If k >= rows.Count Then
                            newRow = New UltraGridRow(Me.m_band, k, Me)
                            newRow._deleted = False
                            rows.Add(newRow)

                            If Not regroup Then
                                ' Without regrouping, a new row joins the add-row group after its
                                ' group-by values are applied, with errors ignored, or else
                                ' AddRowToList places it.
                                If Not Me.Band.AddRowGroupByRow Is Nothing Then
                                    Try
                                        Me.Band.ApplyGroupByValues(Me.Band.AddRowGroupByRow, newRow)
                                    Catch ex As Exception
                                    End Try

                                    Me.Band.AddRowGroupByRow.Rows.List.Add(newRow)
                                    newRow.SetParentCollection(Me.Band.AddRowGroupByRow.Rows)
                                Else
                                    Me.AddRowToList(newRow)
                                End If
                            End If

                            If Me.m_band.IsAddingNewRow Then
                                newRow.SetAddRowState(True)
                                Me.m_band.AddedRow = newRow
                            End If

                            newRow.FireInitializeRowEvent()
                        Else
                            existingRow = DirectCast(rows(k), UltraGridRow)

                            ' The deleting row is removed in place, so later rows shift down and
                            ' the row now at k is processed. If it was the last row, k steps back
                            ' and Continue For advances it again, so the next pass sees k past the
                            ' rows and creates a new row for that position.
                            If Me.Band.IsDeletingRow AndAlso Not Me.Band.DeletingRow Is Nothing AndAlso existingRow Is Me.Band.DeletingRow Then
                                rows.Remove(existingRow)
                                Me.RemoveRow(Me.Band.DeletingRow)

                                If k >= rows.Count Then
                                    k -= 1
                                    Continue For
                                End If

                                existingRow = DirectCast(rows(k), UltraGridRow)
                            End If

                            ' During an add, each existing row whose list index moves is recorded
                            ' as AddedRow in turn, so the last such row wins.
                            If Me.m_band.IsAddingNewRow AndAlso existingRow.ListIndex <> k Then
                                Me.m_band.AddedRow = existingRow
                            End If

                            ' Realigns the reused row with its data list position and clears any
                            ' deleted mark.
                            existingRow.SetListIndex(k)
                            existingRow._deleted = False
                        End If
                    Next

                    ' remove the rows that are no longer in the list
                    '
                    For n = rows.Count - 1 To k Step -1
                        ' After the For loop, k equals listCount, so this removes trailing rows
                        ' from the end down to that position. Example: 7 rows and 5 list items
                        ' remove indexes 6 and 5, and an empty list removes them all. When
                        ' regrouping they are only marked deleted, because List is rebuilt anyway.
                        removedRow = DirectCast(rows(n), UltraGridRow)
                        rows.RemoveAt(n)

                        If Not regroup Then
                            Me.RemoveRow(removedRow)
                        End If

                        removedRow._deleted = True
                    Next

                    ' If group-by sort columns exist, ReSortRows rebuilds the tree. Otherwise List
                    ' is reset to data list order and the sort version moved, so the next
                    ' CheckSortedVersion sorts it.
                    If regroup Then
                        If Me.Band.HasGroupBySortColumns Then
                            Me.ReSortRows()
                        Else
                            Me.List.Clear()
                            Me.List.AddRange(rows)
                            Me.sortVersion -= 1
                        End If
                    End If

                    ' For a root band shown in an UltraGrid, and not a print layout, the temporary
                    ' active row is restored. It is the saved group-by parent at its old index if
                    ' still in range, else the row at the binding manager's position, with
                    ' negative positions counting as 0.
                    If TypeOf Me.Band.Layout.Grid Is UltraGrid AndAlso Me.Band.ParentBand Is Nothing AndAlso Not Me.Band.Layout.IsPrintLayout Then
                        position = Me.Band.BindingManager.Position

                        If position < 0 Then
                            position = 0
                        End If

                        Me.Band.Layout.Grid.TempActiveRow = Nothing

                        grid = TryCast(Me.Band.Layout.Grid, UltraGrid)
                        activeRowRestored = False

                        If Not grid Is Nothing AndAlso Not activeParentRow Is Nothing AndAlso Not activeParentCollection Is Nothing AndAlso TypeOf activeParentRow Is UltraGridGroupByRow AndAlso activeParentIndex >= 0 AndAlso activeParentIndex < activeParentCollection.Count Then
                            grid.TempActiveRow = activeParentCollection(activeParentIndex)
                            activeRowRestored = True
                        End If

                        If Not activeRowRestored AndAlso position < rows.Count Then
                            Me.Band.Layout.Grid.TempActiveRow = DirectCast(rows(position), UltraGridRow)
                        End If
                    End If

                    ' Row counts are invalidated only when the number of data rows changed; scroll
                    ' regions are reset regardless.
                    If countChanged Then
                        Me.NotifyRowCountChanged()
                    End If

                    If Not Me.m_band Is Nothing AndAlso Not Me.m_band.Layout Is Nothing Then
                        Me.m_band.Layout.RowScrollRegions.ResetAllRegions()
                    End If

                    Me.OnRowsChanged()
                    Me.RemoveInvalidSelections()
                Catch ex As Exception
                    ' The suppression flag is cleared on failure before rethrowing, and again in
                    ' Finally on every exit.
                    Me.dirtyGroupByRowsSuppressed = False
                    Throw
                End Try
            Finally
                Me.dirtyGroupByRowsSuppressed = False
            End Try
        End SyncLock

        ' Dropdowns are notified after the lock is released.
        If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing AndAlso TypeOf Me.Band.Layout.Grid Is UltraDropDownBase Then
            ddw = DirectCast(Me.Band.Layout.Grid, UltraDropDownBase)
            ddw.RaiseListChanged()
        End If
    End Sub

    ''' <summary>
    ''' Removes the row from both lists when it is directly in this collection, and clears
    ''' active-row edit state when it was active. The row is then handed to the scroll regions'
    ''' ScrollToRow.
    ''' </summary>
    Friend Sub RemoveRowAndRefresh(ByVal row As UltraGridRow)
        If MyBase.Contains(row) Then
            Me.InternalRemove(row)
            Me.OnRowsChanged()
        End If

        If row Is Me.m_band.Layout.ActiveRow Then
            Dim lv As UltraGrid = TryCast(Me.m_band.Layout.Grid, UltraGrid)
            If Not lv Is Nothing Then lv.ClearActiveRowEditCellAndNullifyLastActions()
        End If

        Me.m_band.Layout.RowScrollRegions.ScrollToRow(row)
    End Sub

    ''' <summary>
    ''' Only UltraGrid hosts take part. The row is read through the indexer first, which may rebuild
    ''' and re-sort, so index refers to the current display order. The row is then removed from the
    ''' unsorted list by identity and from List by position.
    ''' </summary>
    Friend Sub RemoveRowAt(ByVal index As Integer)
        Dim lv As UltraGrid = TryCast(Me.m_band.Layout.Grid, UltraGrid)
        If lv Is Nothing Then
            Return
        End If

        Dim row As UltraGridRow = Me(index)

        If Not Nothing Is Me.m_unsortedActualRows Then
            Me.m_unsortedActualRows.Remove(Me.List(index))
        End If

        Me.List.RemoveAt(index)
        Me.OnRowsChanged()

        If row Is Me.m_band.Layout.ActiveRow Then
            lv.ClearActiveRowEditCellAndNullifyLastActions()
        End If

        Me.m_band.Layout.RowScrollRegions.ScrollToRow(row)
    End Sub

    Friend Sub RefreshRowAt(ByVal firstRowIndex As Integer, ByVal lastRowIndex As Integer)
        ' Refreshes rows firstRowIndex through lastRowIndex inclusive, firing InitializeRow. A
        ' lastRowIndex outside the rows returns at once, a negative first index counts as 0, and a
        ' first index above the last refreshes nothing.
        If lastRowIndex < 0 OrElse lastRowIndex >= Me.Count Then
            Return
        End If

        For i As Integer = Math.Max(0, firstRowIndex) To lastRowIndex
            Dim row As UltraGridRow = Me(i)
            row.Refresh(RefreshRow.FireInitializeRow)
        Next
    End Sub

    Friend Sub OnRowsChanged()
        Me.NotifyRowCountChanged()
        Me.m_band.Layout.DirtyGridElement()
    End Sub

    ''' <summary>
    ''' newIndex applies after the removal. With a, b, c, MoveRow(2, 0) removes a and inserts it at
    ''' 2, giving b, c, a.
    ''' </summary>
    Friend Sub MoveRow(ByVal newIndex As Integer, ByVal currIndex As Integer)
        Dim row As Object = Me.List(currIndex)
        Me.List.RemoveAt(currIndex)
        Me.List.Insert(newIndex, row)
        Me.OnRowsChanged()
    End Sub

#Region "Refresh and Clear Methods"

    ''' <summary>
    ''' Bumps versions, and rebuilds when a list without change notifications has a different count
    ''' than the rows; further work needs the grid's control to exist. FireInitializeRow refreshes
    ''' each row. ReloadData, on top-level collections, refreshes the currency manager and marks
    ''' rows dirty. RefreshDisplay just repaints. The control is then invalidated and updated,
    ''' forcing an immediate repaint.
    ''' </summary>
    Public Sub Refresh(ByVal action As RefreshRow, ByVal recursive As Boolean)

        ' Bump the version numbers so that any cache will be re-initialized.
        '
        Me.BumpVersionAndInvalidate()

        Dim dataList As System.Collections.IList
        If Not Me.IsBoundToBindingList Then
            dataList = Me.Data_List

            ' An external object has modified the underlying data source so
            ' refresh the whole rows collection
            '
            If Not dataList Is Nothing AndAlso dataList.Count <> Me.Count Then
                Me.RebuildRows()
            End If
        End If

        ' The TryCast to UltraGrid means other grid kinds, such as dropdowns, return here after
        ' the version bump.
        Dim grid As UltraGridBase = If(Me.m_band Is Nothing, Nothing, TryCast(Me.m_band.Layout.Grid, UltraGrid))
        If Nothing Is grid Then Return

        ' Until the control is created there is nothing to refresh.
        '
        Dim ctl As Control = grid.ControlForGridDisplay
        If Nothing Is ctl OrElse Not ctl.Created Then Return

        Select Case action

            Case RefreshRow.FireInitializeRow
                If Me.List.Count > 0 Then
                    Dim i As Integer = 0
                    While i < Me.Count
                        Me(i).Refresh(action, recursive)
                        i += 1
                    End While
                End If

            Case RefreshRow.ReloadData
                If Me.IsTopLevel Then
                    If TypeOf Me.Band.BindingManager Is CurrencyManager Then
                        Dim cm As CurrencyManager = DirectCast(Me.Band.BindingManager, CurrencyManager)
                        cm.Refresh()
                    End If
                    Me.rowsDirty = True

                    ' Because rowsDirty was just set, the first Me.Count here rebuilds the rows
                    ' before each is refreshed.
                    If recursive Then
                        Dim i As Integer = 0
                        While i < Me.Count
                            Me(i).Refresh(action, recursive)
                            i += 1
                        End While
                    End If
                End If

            Case RefreshRow.RefreshDisplay
                ' do nothing - will just invalidate the control

        End Select

        ctl.Invalidate()

        ctl.Update()
    End Sub

    Public Sub ExpandAll(ByVal recursive As Boolean)
        Dim i As Integer = 0
        While i < Me.Count
            ' expand this row
            '
            Me(i).Expanded = True

            ' Each row is expanded before its children are visited, so parents open before their
            ' descendants.
            If recursive Then

                ' check to see if the row has children
                '
                If Me(i).HasChildRows Then

                    Dim childBand As UltraGridChildBand
                    For Each childBand In Me(i).ChildBands
                        childBand.Rows.ExpandAll(recursive)
                    Next
                End If
            End If
            i += 1
        End While
    End Sub

    Public Sub CollapseAll(ByVal recursive As Boolean)
        Dim i As Integer = 0
        While i < Me.Count
            ' Children are collapsed before their parent, the reverse order of ExpandAll.
            If recursive Then

                ' check to see if the row has children
                '
                If Me(i).HasChildRows Then

                    Dim childBand As UltraGridChildBand
                    For Each childBand In Me(i).ChildBands
                        childBand.Rows.CollapseAll(recursive)
                    Next
                End If
            End If

            ' collapse this row
            '
            Me(i).Expanded = False
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Finds the card reached from row in the given direction within this collection's card area.
    ''' It first asks the current card area without scrolling; when that yields nothing, it rebuilds
    ''' the area with row scrolled into view and asks again.
    ''' </summary>
    Friend Function HitTestCard(ByVal row As UltraGridRow, ByVal direction As SlotKind, ByVal scroll As Boolean) As UltraGridRow
        If row Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        If Not row.IsCard Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_242"), StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        If row.ParentCollection IsNot Me Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentNullException_245"), StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        Dim cardAreaElem As CardAreaUIElement = Me.GetCardAreaElement(Nothing, Nothing, False, False)

        Dim result As UltraGridRow = Nothing

        If Not cardAreaElem Is Nothing Then
            result = cardAreaElem.GetNavigatedRow(row, direction, scroll)
        End If

        If result Is Nothing Then
            cardAreaElem = Me.GetCardAreaElement(Nothing, Nothing, True, row, False)

            If Not cardAreaElem Is Nothing Then
                result = cardAreaElem.GetNavigatedRow(row, direction, scroll)
            End If
        End If

        Return result
    End Function


    Private Function GetCardAreaElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, _
                                          ByVal verifyRowIsVisible As Boolean, ByVal exitEditMode As Boolean) As CardAreaUIElement

        Return Me.GetCardAreaElement(rsr, csr, verifyRowIsVisible, Nothing, exitEditMode)
    End Function

    ''' <summary>
    ''' Locates this collection's card area element in the given scroll regions, or the active ones.
    ''' The grid element is verified first so its descendants exist. With verifyRowIsVisible,
    ''' scrollIntoView (or FirstVisibleCard) is scrolled into view and the intersection re-verified;
    ''' if the card area is still missing, the data area is dirtied and verified once more before a
    ''' final lookup. Non-UltraGrid hosts or missing elements give Nothing.
    ''' </summary>
    Private Function GetCardAreaElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, _
                                            ByVal verifyRowIsVisible As Boolean, ByVal scrollIntoView As UltraGridRow, ByVal exitEditMode As Boolean) As CardAreaUIElement

        Dim grid As UltraGrid = TryCast(Me.m_band.Layout.Grid, UltraGrid)
        If grid Is Nothing Then
            Return Nothing
        End If

        If rsr Is Nothing Then
            rsr = grid.ActiveRowScrollRegion
        End If

        If csr Is Nothing Then
            csr = grid.ActiveColScrollRegion
        End If

        Dim gridElement As UIElement = Me.m_band.Layout.UIElement
        If gridElement Is Nothing Then
            Return Nothing
        End If

        gridElement.VerifyChildElements(True)

        Dim intersectionElement As RowColRegionIntersectionUIElement = TryCast(gridElement.GetDescendant(GetType(RowColRegionIntersectionUIElement), New Object() {rsr, csr}), RowColRegionIntersectionUIElement)

        If intersectionElement Is Nothing Then
            Return Nothing
        End If

        If verifyRowIsVisible Then
            If scrollIntoView IsNot Nothing Then
                rsr.ScrollCardIntoView(scrollIntoView, exitEditMode, False)
            Else
                rsr.ScrollCardIntoView(Me.FirstVisibleCard, exitEditMode)
            End If

            intersectionElement.VerifyChildElements(True)
        End If

        Dim cardAreaElem As CardAreaUIElement = TryCast(intersectionElement.GetDescendant(GetType(CardAreaUIElement), New Object() {Me}), CardAreaUIElement)

        ' If the card area element wasn't found because it's still dirty, dirty the
        ' data area element and verify it again.
        ' 
        If cardAreaElem Is Nothing Then
            If verifyRowIsVisible Then
                intersectionElement.GetAncestor(GetType(DataAreaUIElement)).DirtyChildElements()

                intersectionElement.VerifyChildElements(True)

                cardAreaElem = TryCast(intersectionElement.GetDescendant(GetType(CardAreaUIElement), New Object() {Me}), CardAreaUIElement)
            End If
        End If

        Return cardAreaElem
    End Function

    Public Sub ScrollCardIntoView(ByVal row As UltraGridRow)
        ' The overloads default a missing scroll region to the active one and leave edit mode.
        Me.ScrollCardIntoView(row, CType(Nothing, RowScrollRegion), CType(Nothing, ColScrollRegion), True)
    End Sub

    Public Sub ScrollCardIntoView(ByVal row As UltraGridRow, ByVal csr As ColScrollRegion)
        Me.ScrollCardIntoView(row, CType(Nothing, RowScrollRegion), csr, True)
    End Sub

    Public Sub ScrollCardIntoView(ByVal row As UltraGridRow, ByVal rsr As RowScrollRegion)
        Me.ScrollCardIntoView(row, rsr, CType(Nothing, ColScrollRegion), True)
    End Sub

    Public Sub ScrollCardIntoView(ByVal row As UltraGridRow, ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, ByVal exitEditMode As Boolean)
        If row Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        If Not row.IsCard Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_242"), StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        If row.ParentCollection IsNot Me Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentNullException_245"), StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        ' Getting the card area element will make the row visible
        Dim cardAreaElem As CardAreaUIElement = Me.GetCardAreaElement(rsr, csr, True, row, exitEditMode)

        If cardAreaElem IsNot Nothing Then
            ' Make sure that the card is entirely visible
            cardAreaElem.EnsureCardVisible(row, exitEditMode)
            ' The parent is verified again so element positions reflect the card's new place.
            cardAreaElem.Parent.VerifyChildElements(True)
        End If
    End Sub

    Public Function IsCardVisible(ByVal row As UltraGridRow) As Boolean
        Return Me.IsCardVisible(row, CType(Nothing, RowScrollRegion), CType(Nothing, ColScrollRegion))
    End Function

    Public Function IsCardVisible(ByVal row As UltraGridRow, ByVal csr As ColScrollRegion) As Boolean
        Return Me.IsCardVisible(row, CType(Nothing, RowScrollRegion), csr)
    End Function

    Public Function IsCardVisible(ByVal row As UltraGridRow, ByVal rsr As RowScrollRegion) As Boolean
        Return Me.IsCardVisible(row, rsr, CType(Nothing, ColScrollRegion))
    End Function

    ''' <summary>
    ''' Looks for an existing RowUIElement for the row in the given, or active, regions. Nothing is
    ''' scrolled or re-verified, so the answer reflects the last laid-out element tree.
    ''' </summary>
    Public Function IsCardVisible(ByVal row As UltraGridRow, ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion) As Boolean
        If Not row.IsCard Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_242"), StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        If row.ParentCollection IsNot Me Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentNullException_245"), StringResources.GetString("LE_ArgumentNullException_241"))
        End If

        Dim grid As UltraGrid = TryCast(Me.m_band.Layout.Grid, UltraGrid)
        If grid Is Nothing Then
            Return False
        End If

        If rsr Is Nothing Then
            rsr = grid.ActiveRowScrollRegion
        End If

        If csr Is Nothing Then
            csr = grid.ActiveColScrollRegion
        End If

        Dim gridElement As UltraGridUIElement = Me.m_band.Layout.UIElement
        Dim element As UIElement = gridElement.GetDescendant(GetType(RowUIElement), New Object() {rsr, csr, row})

        Return Not element Is Nothing
    End Function


    ''' <summary>
    ''' First row that is not compressed in card view, hidden rows included, or Nothing.
    ''' </summary>
    Friend Function GetFirstUncompressedRow() As UltraGridRow
        Dim i As Integer = 0
        While i < Me.Count
            If Not Me(i).IsCardCompressed Then
                Return Me(i)
            End If
            i += 1
        End While

        Return Nothing
    End Function

    ''' <summary>
    ''' Stacks visible cards into runs that fit availableHeight, each card using its height plus
    ''' vertical spacing; a card that does not fit starts a new run. cardIndex is set from the run
    ''' of a visible row at or after rowIndex, and the return is the last run's 0-based index.
    ''' Example: height 100, spacing 10, three cards of 40 and rowIndex 2: the first two fit and the
    ''' third starts a second run, so cardIndex and the result are both 1.
    ''' </summary>
    Friend Function GetCardIndexAt(ByVal availableHeight As Integer, ByVal rowIndex As Integer, ByRef cardIndex As Integer) As Integer
        cardIndex = 0

        Dim cardSpacing As Integer = Me.Band.CardSpacingVertical
        Dim currentHeight As Integer = availableHeight
        Dim cardNumber As Integer = 0

        Dim i As Integer = 0
        While i < Me.Count

            Dim row As UltraGridRow = Me(i)

            If Not row.Hidden Then

                Dim h As Integer = row.CardHeight

                If currentHeight < h Then
                    currentHeight = availableHeight - h - cardSpacing
                    cardNumber += 1
                Else
                    currentHeight -= h + cardSpacing

                    If cardNumber = 0 Then
                        cardNumber = 1
                    End If
                End If

                If cardIndex = 0 AndAlso rowIndex <= i Then
                    cardIndex = cardNumber - 1
                End If
            End If
            i += 1
        End While

        If cardIndex = 0 Then
            cardIndex = cardNumber
        End If

        Return cardNumber - 1
    End Function


    ''' <summary>
    ''' Applies only to Compressed style when no row is uncompressed. It adds the scroll bar height
    ''' and the margins and borders on both sides, then card heights with spacing between them,
    ''' stopping once the one-row height is reached. Example: scroll bar 17, margin 2, border 1 and
    ''' two cards of 20 with spacing 5 give 17 + 6 + 20 + 20 + 5 = 68; below a one-row height of
    ''' 100, that returns 68 and True.
    ''' </summary>
    Friend Function TryGetCompressedAreaHeight(ByRef cardAreaHeight As Integer) As Boolean
        cardAreaHeight = 0

        Dim cardAreaHeightInCards As Integer = Me.Band.GetCardAreaHeightForRowCount(1)

        If CardStyle.Compressed = Me.Band.CardSettings.Style AndAlso Nothing Is Me.GetFirstUncompressedRow() Then
            Dim acw As Integer = Me.Band.CardSpacingVertical
            Dim bch As Integer = 0

            Dim borderThickness As Integer = Me.Band.Layout.GetBorderThickness(Me.Band.BorderStyleCardAreaResolved)

            bch += SystemInformation.HorizontalScrollBarHeight + 2 * (Me.Band.CardAreaMarginsResolved + borderThickness)

            Dim i As Integer = 0
            While i < Me.Count
                Dim row As UltraGridRow = Me(i)

                bch += row.CardHeight

                If i > 0 Then
                    bch += acw
                End If

                If bch >= cardAreaHeightInCards Then
                    Exit While
                End If
                i += 1
            End While

            If bch < cardAreaHeightInCards Then
                cardAreaHeight = bch
                Return True
            End If
        End If

        Return False
    End Function

    Friend Property CardAreaHeight() As Integer
        Get

            ' A stored height below 1 means none was stored. The one-row height is returned, or a
            ' smaller compressed height, without caching.
            Dim cardAreaHt As Integer = Me.Band.GetCardAreaHeightForRowCount(1)

            Dim compressedHeight As Integer
            If Me.m_cardAreaHeight < 1 Then
                compressedHeight = 0
                If Me.TryGetCompressedAreaHeight(compressedHeight) AndAlso compressedHeight > 0 Then
                    cardAreaHt = compressedHeight
                End If
                Return cardAreaHt
            End If

            Dim desiredHeight As Integer
            ' Variable and compressed cards keep the stored height but at least one row. Fixed
            ' cards recompute the height from the stored card count, clamped to the visible rows.
            If Me.m_band.CardSettings.Style = CardStyle.VariableHeight OrElse CardStyle.Compressed = Me.m_band.CardSettings.Style Then
                desiredHeight = Math.Max(Me.m_cardAreaHeight, cardAreaHt)
            Else
                If Me.m_cardAreaHeightInCards > Me.VisibleRowCount Then
                    Me.m_cardAreaHeightInCards = Me.VisibleRowCount
                End If

                If Me.m_cardAreaHeightInCards > 1 Then
                    desiredHeight = Me.Band.GetCardAreaHeightForRowCount(Me.m_cardAreaHeightInCards)
                Else
                    desiredHeight = cardAreaHt
                End If
            End If

            ' Heights above one row are capped by MaxCardAreaRows, and fixed styles also cap at
            ' the stored card count. Example for a fixed style: MaxCardAreaRows 3 with 5 cards
            ' stored caps at 3 rows; MaxCardAreaRows 0 with 5 stored caps at 5.
            If desiredHeight > cardAreaHt Then
                Dim maximumRows As Integer = Me.m_band.CardSettings.MaxCardAreaRows
                Dim maxHeight As Integer = desiredHeight

                If Me.m_band.CardSettings.Style <> CardStyle.VariableHeight AndAlso CardStyle.Compressed <> Me.m_band.CardSettings.Style Then
                    ' if we don't have variable sized cards, then limit the height
                    ' to whole cards and don't allow it to be less than one card
                    '
                    If maximumRows > 0 Then
                        maximumRows = Math.Min(maximumRows, Math.Max(1, Me.m_cardAreaHeightInCards))
                    Else
                        maximumRows = Math.Max(1, Me.m_cardAreaHeightInCards)
                    End If

                End If

                If maximumRows > 0 Then
                    maxHeight = Me.Band.GetCardAreaHeightForRowCount(maximumRows)
                End If

                desiredHeight = Math.Min(desiredHeight, maxHeight)
            End If

            ' The adjusted height is stored back so later reads start from it.
            Me.m_cardAreaHeight = desiredHeight
            Return desiredHeight

        End Get
        Set(ByVal value As Integer)
            ' Stores the height and how many cards it holds, at least 1 and no more than the
            ' visible rows.
            Me.m_cardAreaHeight = value
            Me.m_cardAreaHeightInCards = Math.Max(1, Me.ClampVisibleCards(value))
        End Set
    End Property

    Friend ReadOnly Property CardAreaHeightInCards() As Integer
        Get
            Return Me.m_cardAreaHeightInCards
        End Get
    End Property

    ''' <summary>
    ''' Smaller of the cards fitting the height and the visible row count, with the count taken as
    ''' at least 1. Example: a height fitting 4 cards with 2 visible rows gives 2; with no visible
    ''' rows, 1.
    ''' </summary>
    Friend Function ClampVisibleCards(ByVal cardAreaHeight As Integer) As Integer
        Return Math.Min(Me.Band.GetRowCountForCardAreaHeight(cardAreaHeight), Math.Max(1, Me.VisibleRowCount))
    End Function

    Friend Property FirstVisibleCard() As UltraGridRow
        Get
            ' The cached row is dropped when it has left this collection or has no index. A hidden
            ' one is replaced by the next visible row, or failing that the previous one. With no
            ' cache, the first visible row is used.
            If Not Me.firstRowAccessed Is Nothing Then

                ' Also check if the row still belongs to this collection.
                '
                If Me.firstRowAccessed.ParentCollection IsNot Me OrElse Me.firstRowAccessed.Index < 0 Then
                    Me.firstRowAccessed = Nothing
                End If
            End If

            If Not Me.firstRowAccessed Is Nothing Then

                If Me.firstRowAccessed.HiddenResolved Then

                    Dim row As UltraGridRow = Me.firstRowAccessed.FindNextVisibleRow(False, True, False)

                    If row Is Nothing Then
                        row = Me.firstRowAccessed.FindPreviousVisibleRow(False, True, False)
                    End If

                    Me.firstRowAccessed = row
                End If
            Else

                ' if not, find the first not hidden row
                '
                Me.firstRowAccessed = Me.GetFirstVisibleRow()
            End If

            Return Me.firstRowAccessed
        End Get
        Set(ByVal Value As UltraGridRow)
            Dim first As UltraGridRow = Value

            ' Trying to set it to a row that's not ours
            If Not first Is Nothing Then
                ' Only rows of this collection with a valid index are accepted; Nothing clears the
                ' cache so the getter recomputes.
                If first.ParentCollection IsNot Me OrElse first.Index < 0 Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_245"))
                End If
            End If

            Me.firstRowAccessed = first
        End Set
    End Property

    ''' <summary>
    ''' Adds the row to both lists and refreshes row counts and the grid element.
    ''' </summary>
    Friend Sub AddRow(ByVal row As UltraGridRow)
        Me.InternalAdd(row)
        Me.OnRowsChanged()
    End Sub

    ''' <summary>
    ''' Inserts into the display list only; the unsorted list is unchanged.
    ''' </summary>
    Friend Sub InsertRow(ByVal index As Integer, ByVal card As UltraGridRow)
        MyBase.InternalInsert(index, card)
        Me.OnRowsChanged()
    End Sub

    ''' <summary>
    ''' Returns the row at index in List, or creates a row whose ListIndex is index, appends it to
    ''' both lists and fires InitializeRow. Row counts and the grid element are refreshed either
    ''' way.
    ''' </summary>
    Friend Function GetOrCreateRow(ByVal index As Integer) As UltraGridRow
        Dim row As UltraGridRow
        Dim dataList As System.Collections.IList = Nothing

        If TypeOf Me.m_band.BindingManager Is CurrencyManager Then
            Dim cm As CurrencyManager = DirectCast(Me.m_band.BindingManager, CurrencyManager)
            dataList = cm.List
        End If

        If index >= 0 AndAlso index <= Me.List.Count - 1 Then
            row = DirectCast(Me.List(index), UltraGridRow)
        Else
            If dataList Is Nothing Then
                row = New UltraGridRow(Me.m_band, index, Me)
            Else
                row = New UltraGridRow(Me.m_band, index, Me)
            End If

            Me.InternalAdd(row)
            row.FireInitializeRowEvent()
        End If

        Me.OnRowsChanged()
        Return row
    End Function

    ''' <summary>
    ''' Brings rows up to date like the accessors do, without the flat re-sort step.
    ''' </summary>
    Friend Sub EnsureCurrent()
        If Me.rowsDirty Then
            Me.RebuildRows()
        End If

        Me.CheckAndSortRows()
    End Sub

#End Region

    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
        Get
            ' Order matters: rebuild from the data list first, then regroup, then re-sort flat
            ' rows, so the item read reflects current data and sort settings.
            If Me.rowsDirty Then
                Me.RebuildRows()
            End If

            Me.CheckAndSortRows()
            Me.CheckSortedVersion()

            Return DirectCast(MyBase.GetItem(index), UltraGridRow)
        End Get
    End Property

    Friend Function GetFirstVisibleRow() As UltraGridRow
        Dim row As UltraGridRow
        ' Uses GetEnumerator, which brings the rows up to date before iterating.
        Dim enumerator As RowEnumerator = Me.GetEnumerator()

        While enumerator.MoveNext()
            row = enumerator.Current
            If Not row.Hidden Then
                Return row
            End If
        End While

        Return Nothing
    End Function

    Friend Function GetLastVisibleRow() As UltraGridRow
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Not Me(i).Hidden Then
                Return Me(i)
            End If
        Next

        Return Nothing
    End Function

    Public Overrides Function GetItem(ByVal index As Integer) As Object
        ' Same sequence as the indexer, reached through the base collection's item access.
        If Me.rowsDirty Then
            Me.ResyncRows()
        End If

        Me.CheckAndSortRows()
        Me.CheckSortedVersion()

        Return MyBase.GetItem(index)
    End Function

    Friend ReadOnly Property ActualRowsCount_NoSync() As Integer
        Get
            ' Reads the unsorted list without rebuilding, so it may lag the data list while rows
            ' are dirty.
            Return Me.UnSortedActualRows.Count
        End Get
    End Property

    Friend ReadOnly Property ActualRowsCount() As Integer
        Get
            If Me.rowsDirty Then
                Me.RebuildRows()
            End If

            Return Me.UnSortedActualRows.Count
        End Get
    End Property

    Public Function GetRowWithListIndex(ByVal listIndex As Integer) As UltraGridRow
        ' Looks rows up by data list position rather than display position.
        Return Me.GetRowAtActualIndex(listIndex, False)
    End Function

    Friend Function GetRowAtActualIndex(ByVal listIndex As Integer, ByVal noSort As Boolean) As UltraGridRow
        ' Indexes the unsorted list, so listIndex is the data list position. noSort skips the
        ' rebuild and regroup, and out-of-range indexes give Nothing.
        If Not noSort Then
            If Me.rowsDirty Then
                Me.RebuildRows()
            End If

            Me.CheckAndSortRows()
        End If

        If listIndex < 0 OrElse listIndex >= Me.UnSortedActualRows.Count Then
            Return Nothing
        End If

        Return DirectCast(Me.UnSortedActualRows(listIndex), UltraGridRow)
    End Function

    Public Overrides ReadOnly Property Count() As Integer
        Get
            ' Rebuilds and re-sorts only when dirty, while the regrouping checks run on each read.
            ' Unlike the indexer, a clean collection does not run CheckSortedVersion here.
            If Me.rowsDirty Then
                Me.RebuildRows()
                Me.CheckSortedVersion()
            End If

            Me.CheckAndSortRows()

            Return MyBase.Count
        End Get
    End Property

    Friend Function HasVisibleRows() As Boolean
        Dim i As Integer = 0
        While i < Me.Count
            If Not Me(i).Hidden Then
                Return True
            End If
            i += 1
        End While

        Return False
    End Function

    Public ReadOnly Property VisibleRowCount() As Integer
        Get
            ' Counts by walking all rows, so each read takes linear time.
            Dim retVal As Integer = 0
            Dim i As Integer = 0

            While i < Me.Count
                If Not Me(i).Hidden Then
                    retVal += 1
                End If
                i += 1
            End While

            Return retVal
        End Get
    End Property

    Public Function GetRowAtVisibleIndex(ByVal visibleIndex As Integer) As UltraGridRow
        Return Me.GetRowAtVisibleIndexOffset(Nothing, visibleIndex)
    End Function 'GetRowAtVisibleIndex

    Public Function GetRowAtVisibleIndexOffset(ByVal startAtRow As UltraGridRow, ByVal visibleIndexOffset As Integer) As UltraGridRow
        Dim returnRow As UltraGridRow = Nothing
        ' startAtRow.Index locates the start, and a negative Index throws.
        Dim startAtIndex As Integer = If(startAtRow Is Nothing, 0, startAtRow.Index)
        If startAtIndex < 0 Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_246"))
        End If
        Dim visibleIndex As Integer = 0

        ' Shortcircuit if we aren't scrolling anywhere.
        '
        If visibleIndexOffset = 0 Then
            ' Offset 0 returns the start row, or the first visible row when none is given.
            If Not startAtRow Is Nothing Then
                Return startAtRow
            End If

            Return Me.GetFirstVisibleRow()
        End If

        ' Delta is either 1 or -1, depending on the sign of visibleIndexOffset
        Dim delta As Integer

        ' Walks one step at a time in the offset's direction, counting visible rows with a visible
        ' start row as 0; a hidden start row is not counted. Example: rows v0, h1, v2, v3 (h
        ' hidden), start v0, offset 2: v0 counts 0, v2 counts 1, v3 counts 2 and is returned;
        ' offset -1 from v3 returns v2. Running off either end returns Nothing.
        If visibleIndexOffset < 0 Then
            delta = -1
        Else
            delta = 1
        End If

        Dim i As Integer = startAtIndex
        Do While i >= 0 AndAlso i < Me.Count
            If Not Me(i).Hidden Then
                If visibleIndexOffset = visibleIndex Then
                    returnRow = Me(i)
                    Exit Do
                End If
                visibleIndex += delta
            End If

            i += delta
        Loop

        Return returnRow

    End Function 'GetRowAtVisibleIndexOffset

    Friend ReadOnly Property IsListEmpty() As Boolean
        Get
            ' Reads the raw List without syncing.
            Return 0 = Me.List.Count
        End Get
    End Property


    Public Shadows Function GetEnumerator() As RowEnumerator
        ' Shadows the base enumerator so iteration starts from up-to-date, sorted rows and yields
        ' UltraGridRow.
        If Me.rowsDirty Then
            Me.RebuildRows()
        End If

        Me.CheckAndSortRows()
        Me.CheckSortedVersion()

        Return New RowEnumerator(Me)
    End Function

    Public Overloads Sub CopyTo(ByVal array() As UltraGridRow, ByVal index As Integer)
        ' Syncs the rows like the indexer does before copying them in display order.
        If Me.rowsDirty Then
            Me.RebuildRows()
        End If

        Me.CheckAndSortRows()
        Me.CheckSortedVersion()

        MyBase.CopyTo(array, index)
    End Sub

#Region "rowsComparer"
    Partial Private Class GroupByRowComparer
        Implements System.Collections.IComparer

        ''' <summary>
        ''' Orders group-by rows by their Value through Comparer.Default, reversed when the grouping
        ''' column sorts Descending. The rows collection held here supplies that column through
        ''' GroupByColumn.
        ''' </summary>
        Private m_rows As RowsCollection = Nothing
        Private m_column As UltraGridColumn = Nothing
        ''' <summary>
        ''' Ensures GroupByColumn is read once. A Nothing result is kept, and the comparison then
        ''' stays ascending.
        ''' </summary>
        Private needToGetColumn As Boolean = True

        Friend Sub New(ByVal rowsCollection As RowsCollection)
            Me.m_rows = rowsCollection
        End Sub

        Private ReadOnly Property Column() As UltraGridColumn
            Get
                If Me.needToGetColumn AndAlso Nothing Is Me.m_column Then
                    Me.m_column = Me.m_rows.GroupByColumn
                    Me.needToGetColumn = False
                End If

                Return Me.m_column
            End Get
        End Property

        Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Comparer.Default treats Nothing as less than any value; the result is negated for a
            ' Descending column.
            Dim result As Integer = System.Collections.Comparer.Default.Compare(DirectCast(x, UltraGridGroupByRow).Value, DirectCast(y, UltraGridGroupByRow).Value)
            Return If(Me.Column IsNot Nothing AndAlso SortIndicator.Descending = Me.Column.SortIndicator, -result, result)
        End Function

    End Class ' rowsComparer
#End Region

    ''' <summary>
    ''' Predicate that AllRowsMatch applies to each row of the target band.
    ''' </summary>
    Friend Interface IRowMatcher
        Function IsRowContained(ByVal row As UltraGridRow) As Boolean
    End Interface
End Class
