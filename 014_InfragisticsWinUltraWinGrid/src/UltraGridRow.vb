' Models one row of a hierarchical, data-bound grid band and everything the grid needs to know
' about it. The row finds its backing list object by index, either in its band's list or in a
' child list read from the nearest data ancestor through a property descriptor, and caches it
' against the parent collection's version. Cell reads and writes go through column property
' descriptors and are bracketed by IEditableObject calls. Visibility combines a hidden flag,
' deletion and lazily applied, version-stamped row filters, and heights are derived lazily from
' band metrics, auto-sizing and auto-preview and kept in step across multi-row tiers. Navigation
' walks siblings, child bands and parents. Appearance is layered from row, cell, column, band and
' layout sources until the request is satisfied.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

Public Class UltraGridRow
    Inherits ActivateableGridItemBase
    Implements IScrollableLayout, IUIElementTextProvider, IUIElementProvider

#Region "Core Data Member Variables"

    ''' <summary>
    ''' Owning band; the constructor refuses Nothing, and nearly every member dereferences it,
    ''' including the row height setup done during construction.
    ''' </summary>
    Private _band As UltraGridBand
    ''' <summary>
    ''' Cached data item for this row; ListObject refills it and compares _listObjectVersion with
    ''' the parent collection's VerifyVersion to decide whether the cache is stale.
    ''' </summary>
    Private _listObject As Object = Nothing
    ''' <summary>
    ''' Position of the row's item in the bound list, starting as the constructor argument and
    ''' handed to the parent collection's FindRowIndex whenever ListIndex is read.
    ''' </summary>
    Private _listIndex As Integer = -1
    ''' <summary>
    ''' Parent collection VerifyVersion recorded when _listObject was last fetched on the bound
    ''' paths; a mismatch makes ListObject fetch again.
    ''' </summary>
    Private _listObjectVersion As Integer = 0
    ''' <summary>
    ''' Collection holding this row; Index, VisibleIndex, sibling lookup, ParentRow and the list
    ''' object cache all go through it.
    ''' </summary>
    Private _parentCollection As RowsCollection = Nothing
    Private _cells As CellsCollection = Nothing
    ''' <summary>
    ''' Built on demand by ChildBands; Friend and read directly where the caller must not force
    ''' creation, for example HasInitializedRowsForBand and IsExpandable.
    ''' </summary>
    Friend _childBandsCollection As ChildBandsCollection = Nothing
    ''' <summary>
    ''' Negative means unset; the resolved properties then fall back to the band's default spacing.
    ''' </summary>
    Private _rowSpacingBefore As Integer = -1
    Private _rowSpacingAfter As Integer = -1
    ''' <summary>
    ''' Cached position within _parentCollection; Index checks it against the collection before
    ''' trusting it and otherwise searches and stores the result.
    ''' </summary>
    Private _index As Integer = 0
    ''' <summary>
    ''' Band row-height version stamped by InitializeRowHeight; IsRowHeightDirty compares it with
    ''' the band's versions.
    ''' </summary>
    Private _rowHeightVersion As Integer = 0
    Private _activation As Global.Infragistics.Win.UltraWinGrid.Activation = Global.Infragistics.Win.UltraWinGrid.Activation.AllowEdit
    Private _appearance As Global.Infragistics.Win.Appearance = Nothing
    Private _cellAppearance As Global.Infragistics.Win.Appearance = Nothing
    Private _hidden As Boolean = False
    ''' <summary>
    ''' Set by MarkAsDeleted; Hidden then reports True and the setter ignores changes, and cell
    ''' access paths return empty values.
    ''' </summary>
    Friend _deleted As Boolean = False
    Private _autoPreviewHidden As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for SetBaseHeightCore while it propagates the height to parent and child
    ''' rows.
    ''' </summary>
    Private _settingHeight As Boolean = False
    Private _dataChanged As Boolean = False
    Private _description As String = String.Empty
    Private _cardCaption As String = String.Empty
    Private _expanded As Boolean = False
    ''' <summary>
    ''' Version of the layout's scroll-row positions at which _scrollPosition was computed;
    ''' ScrollPosition recounts when the two differ.
    ''' </summary>
    Private _scrollPositionVersion As Integer = -1
    Private _scrollPosition As Integer = 0
    ''' <summary>
    ''' Layout DrawSequence at which _cardHeight was computed; CardHeight recomputes when it differs
    ''' or when _cardHeight is below 1.
    ''' </summary>
    Private _cardHeightDrawSequence As Integer = 0
    Private _cardHeight As Integer = 0
    ''' <summary>
    ''' Per-row override; Default defers to the band's resolved setting in HasExpansionIndicator.
    ''' </summary>
    Private _expansionIndicator As ShowExpansionIndicator = ShowExpansionIndicator.Default
    Private _fixedHeight As DefaultableBoolean = DefaultableBoolean.Default
    Private _rowSelectorAppearance As Global.Infragistics.Win.Appearance = Nothing
    Private _previewAppearance As Global.Infragistics.Win.Appearance = Nothing
    ''' <summary>
    ''' True while the InitializeRow event is being raised for this row; exposed as
    ''' InInitializeRowEvent.
    ''' </summary>
    Friend _initializingRow As Boolean = False
    ''' <summary>
    ''' Becomes True after the first InitializeRow attempt and is passed to later event args, so
    ''' handlers can tell a first initialization from a repeat.
    ''' </summary>
    Friend _initializeRowFired As Boolean = False
    ''' <summary>
    ''' Guard used by the PropagateHeight methods so a row being resized by propagation is not
    ''' resized again from within the same chain.
    ''' </summary>
    Private _synchronizing As Boolean = False
    ''' <summary>
    ''' Cell-area height without cell spacing, cell padding and auto-preview; HeightIncludingPadding
    ''' adds those back.
    ''' </summary>
    Private _baseHeight As Integer = 0
    Private _scrollableRowCountManager As ScrollableRowCountManager = Nothing
    ''' <summary>
    ''' False until auto-sizing has measured this row; HeightIncludingPadding measures again only
    ''' when this is False or the height became dirty.
    ''' </summary>
    Private _baseHeightDetermined As Boolean
    Private _isAddRow As Boolean = False
    ''' <summary>
    ''' Set by EndEditRow; CancelEditRow only removes a single-column add row from the list while
    ''' this is still False.
    ''' </summary>
    Private _endEditCalled As Boolean = False

    ' Recursive Row Layout
    Private _heightChanged As Boolean = False

    ' Filter row: tracks whether the row filters filtered out this row.
    Private _filteredOut As Boolean = False
    ''' <summary>
    ''' Band filter version last applied in AllRowsInBand mode; a differing band RowFiltersVersion
    ''' makes ApplyRowFilters evaluate again.
    ''' </summary>
    Private _bandRowFiltersVersion As Integer = 0
    ''' <summary>
    ''' Sibling collection filter version last applied in SiblingRowsOnly mode.
    ''' </summary>
    Private _rowFiltersVersion As Integer = 0
    ''' <summary>
    ''' Re-entrancy guard for ApplyRowFilters.
    ''' </summary>
    Private _inApplyRowFilters As Boolean = False

    ''' <summary>
    ''' Per-row compressed state; it only has an effect while the band's card style is Compressed,
    ''' see IsCardCompressed.
    ''' </summary>
    Private _cardCompressed As Boolean = True

    ''' <summary>
    ''' Shared across all rows and built on the first GetSampleValue call, so design-time
    ''' placeholders stay the same for the rest of the process.
    ''' </summary>
    Private Shared _sampleValues As Hashtable = Nothing

#End Region

#Region "UltraGridRow Constructor"

    ''' <summary>
    ''' Both _listIndex and _index start at the list index, which assumes the row is created at the
    ''' same position in its collection as in the list; Index corrects _index later if not.
    ''' </summary>
    Friend Sub New(ByVal band As UltraGridBand, ByVal listIndex As Integer, ByVal parentCollection As RowsCollection)
        _baseHeightDetermined = False
        If band Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_225"))
        End If

        _band = band
        _listIndex = listIndex
        _index = listIndex
        _parentCollection = parentCollection

        ' Must run after _band is assigned because it reads the band's resolved row height,
        ' spacing and padding to seed _baseHeight.
        Me.InitializeRowHeight()
    End Sub

    ' Column Chooser Enhancements
    '
    Friend Sub SetParentCollection(ByVal rows As RowsCollection)
        ' Re-parenting also re-points an existing scroll count manager so this row's counts roll
        ' up into the new collection's manager; rows is dereferenced only in that case.
        _parentCollection = rows

        If _scrollableRowCountManager IsNot Nothing Then
            _scrollableRowCountManager.ParentManager = rows.ScrollableRowCountManager
        End If
    End Sub

#End Region

#Region "Core Properties"

    Public Overrides ReadOnly Property Band() As UltraGridBand
        Get
            Return _band
        End Get
    End Property

    ''' <summary>
    ''' Rows report True for the row scroll region and False for the column scroll region in these
    ''' pivot queries.
    ''' </summary>
    Friend Overrides ReadOnly Property PivotOnRowScrollRegion() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property PivotOnColScrollRegion() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A row counts as valid only when it still has a non-negative index in its collection, is not
    ''' deleted, and every ancestor is valid; a top-level row must sit in the layout's root Rows
    ''' collection. Any exception during the walk is treated as invalid.
    ''' </summary>
    Public Overridable ReadOnly Property IsStillValid() As Boolean
        Get
            Try
                If Me.Index < 0 OrElse Me.IsDeleted Then
                    Return False
                End If
                If Me.ParentRow IsNot Nothing Then
                    Return Me.ParentRow.IsStillValid
                End If
                Return _parentCollection Is Me.Layout.Rows
            Catch
                Return False
            End Try
        End Get
    End Property

    Public Overridable ReadOnly Property IsCard() As Boolean
        Get
            Return _band.CardView
        End Get
    End Property

    ''' <summary>
    ''' True only when the band exists and its card settings use the Compressed style.
    ''' </summary>
    Friend ReadOnly Property IsCardStyleCompressed() As Boolean
        Get
            If Me.Band IsNot Nothing AndAlso CardStyle.Compressed = Me.Band.CardSettings.Style Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The getter needs a card band, the Compressed style and this row's own flag. The setter first
    ''' asks an editing active cell to leave edit mode and abandons the change if the cell stays in
    ''' edit mode; on success _cardHeight is set to -1 so CardHeight recomputes, and the layout
    ''' refreshes.
    ''' </summary>
    Public Overridable Property IsCardCompressed() As Boolean
        Get
            Return Me.IsCard AndAlso Me.IsCardStyleCompressed AndAlso _cardCompressed
        End Get
        Set(ByVal value As Boolean)
            If _cardCompressed <> value Then
                If Me.Band IsNot Nothing AndAlso Me.Band.Layout IsNot Nothing Then
                    Dim activeCell As UltraGridCell = Me.Band.Layout.ActiveCell
                    If activeCell IsNot Nothing AndAlso activeCell.IsInEditMode Then
                        activeCell.ExitEditModeHelper()
                        If activeCell.IsInEditMode Then
                            Return
                        End If
                    End If
                End If
                _cardCompressed = value
                _cardHeight = -1
                If Me.Layout IsNot Nothing Then
                    Me.Layout.RefreshLayout()
                End If
                MyBase.NotifyPropChange(PropertyIds.IsCardCompressed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Flips the compressed state, scrolls the row into view in the active row scroll region and,
    ''' when the band's row selection strategy is single or multi select, selects this row through
    ''' the grid. The scroll and selection still happen if the setter declined the change.
    ''' </summary>
    Friend Sub ToggleCardCompressed()
        Me.IsCardCompressed = Not Me.IsCardCompressed

        Dim rsr As RowScrollRegion = Me.Band.Layout.ActiveRowScrollRegion
        If rsr IsNot Nothing Then
            rsr.ScrollRowIntoView(Me)
        End If

        ' Toggle selection of row.
        '
        Dim strategyProvider As ISelectionStrategyProvider = Me.Band
        Dim selectionStrategy As SelectionStrategyBase = strategyProvider.SelectionStrategyRow
        Dim grid As UltraGrid = If(Me.Band.Layout IsNot Nothing, TryCast(Me.Band.Layout.Grid, UltraGrid), Nothing)
        If grid IsNot Nothing AndAlso strategyProvider IsNot Nothing AndAlso selectionStrategy IsNot Nothing Then
            If selectionStrategy.IsSingleSelect OrElse selectionStrategy.IsMultiSelect Then
                grid.InternalSelectSingleRowItem(Me, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recursive: True only when every ancestor qualifies and this row's band binding manager is
    ''' positioned at this row's ListIndex. Group-by rows skip the position test but still inherit
    ''' the ancestors' result; a missing binding manager gives False.
    ''' </summary>
    Friend ReadOnly Property AreAllAncestorsCurrentRows() As Boolean
        Get
            Dim ancestorRow As UltraGridRow = Me.ParentRow
            If ancestorRow IsNot Nothing AndAlso Not ancestorRow.AreAllAncestorsCurrentRows Then
                Return False
            End If

            ' Group by rows don't use binding manager row positions.
            '
            If TypeOf Me Is UltraGridGroupByRow Then
                Return True
            End If

            Dim bindingMgr As BindingManagerBase = Me.Band.BindingManager
            Return bindingMgr IsNot Nothing AndAlso bindingMgr.Position = Me.ListIndex
        End Get
    End Property

    ''' <summary>
    ''' Skips group-by rows to return the nearest real data ancestor, or Nothing for a top-level
    ''' row. For a data row nested under two group-by rows under data row P, the recursion returns
    ''' P.
    ''' </summary>
    Friend ReadOnly Property FindActualAncestorRow() As UltraGridRow
        Get
            If Me.ParentRow IsNot Nothing AndAlso TypeOf Me.ParentRow Is UltraGridGroupByRow Then
                Return Me.ParentRow.FindActualAncestorRow
            End If

            Return Me.ParentRow
        End Get
    End Property

    ''' <summary>
    ''' Only the bound paths of ListObject reuse the cache, so clearing it forces them to fetch
    ''' again on the next access.
    ''' </summary>
    Friend Sub ClearCachedListObject()
        ' Clear out the row cache.
        '
        _listObject = Nothing
    End Sub

    ''' <summary>
    ''' Three paths resolve the item. Without a binding list the item is re-read from the
    ''' collection's Data_List on every call. For a child band the cached item is kept while the
    ''' collection version is unchanged, otherwise it is taken from the band list or from the
    ''' ancestor's child list. For a top-level band the band list is indexed. Lookup failures return
    ''' the old cache and mark the rows dirty if the row is still valid.
    ''' </summary>
    Public ReadOnly Property ListObject() As Object
        Get
            ' If the band is not bound to a binding list the row is
            ' taken from the rows collection's data list.
            If Me.Band.BindingList Is Nothing Then
                Try
                    Dim dataList As IList = Me.ParentCollection.Data_List
                    ' No version stamp on this path, so each access repeats the lookup.
                    _listObject = dataList(Me.ListIndex)
                Catch
                    If _parentCollection IsNot Nothing AndAlso Me.IsStillValid Then
                        _parentCollection.MarkRowsDirty()
                    End If
                End Try
                Return _listObject
            End If

            If Me.Band.ParentBand IsNot Nothing Then
                If _listObject Is Nothing OrElse _listObjectVersion <> _parentCollection.VerifyVersion Then
                    ' Without a parent column descriptor there is no way to reach the child list,
                    ' so the getter gives Nothing without touching the cache.
                    If Me.Band.ParentColumn Is Nothing OrElse Me.Band.ParentColumn.PropertyDescriptor Is Nothing Then
                        Return Nothing
                    End If

                    Dim list As IList = Nothing
                    ' When every ancestor is the current item of its binding manager, the band's
                    ' own list is the child list for this parent and can be indexed directly.
                    If Me.ParentRow.AreAllAncestorsCurrentRows Then
                        list = _band.List
                    End If
                    If list Is Nothing Then
                        ' Otherwise the child list is read off the nearest data ancestor's item
                        ' through the parent column's descriptor; a value that is not an IList
                        ' leaves list as Nothing and the indexing below fails into the Catch.
                        list = TryCast(Me.Band.ParentColumn.PropertyDescriptor.GetValue(Me.FindActualAncestorRow.ListObject), IList)
                    End If

                    Try
                        _listObject = list(Me.ListIndex)
                        ' Record the version at the time we found our list object.
                        _listObjectVersion = _parentCollection.VerifyVersion
                    Catch
                        ' The version is not updated on failure, so the next access tries again.
                        If _parentCollection IsNot Nothing AndAlso Me.IsStillValid Then
                            _parentCollection.MarkRowsDirty()
                        End If
                    End Try
                End If

                Return _listObject
            End If

            If _listObject Is Nothing OrElse _listObjectVersion <> _parentCollection.VerifyVersion Then
                Try
                    _listObject = Me.Band.List(Me.ListIndex)
                    _listObjectVersion = _parentCollection.VerifyVersion
                Catch
                    If _parentCollection IsNot Nothing AndAlso Me.IsStillValid Then
                        _parentCollection.MarkRowsDirty()
                    End If
                End Try
            End If

            Return _listObject
        End Get
    End Property

    ''' <summary>
    ''' Requires a parent collection; the collection is given the cached _listIndex for this row
    ''' before the field is returned.
    ''' </summary>
    Public ReadOnly Property ListIndex() As Integer
        Get
            ' The parent collection resolves the list index.
            '
            Me.ParentCollection.FindRowIndex(Me, _listIndex)
            Return _listIndex
        End Get
    End Property

    ''' <summary>
    ''' Changes only the raw list index; the cached list object and _index are left as they are.
    ''' </summary>
    Friend Sub SetListIndex(ByVal newIndex As Integer)
        _listIndex = newIndex
    End Sub

#Region "IScrollableLayout Interface"

    ''' <summary>
    ''' Child rows can scroll only when the band reports at least one visible row across its
    ''' descendant bands.
    ''' </summary>
    Private ReadOnly Property IScrollableLayout_CanScrollChildRows() As Boolean Implements IScrollableLayout.CanScrollChildRows
        Get
            Return _band.VisibleRowsInAllDescendentBands(True) > 0
        End Get
    End Property

    Private ReadOnly Property IScrollableLayout_Layout() As UltraGridLayout Implements IScrollableLayout.Layout
        Get
            Return _band.Layout
        End Get
    End Property

    ''' <summary>
    ''' The manager is created on first use, chained under the parent collection's manager and
    ''' seeded with the expanded flag. Child managers are attached only once, and only while the row
    ''' is expanded, not hidden after filters, and has child bands; a collapsed row therefore
    ''' contributes no child rows to scroll counts.
    ''' </summary>
    Private ReadOnly Property IScrollableLayout_ScrollableRowCountManager() As ScrollableRowCountManager Implements IScrollableLayout.ScrollableRowCountManager
        Get
            If _scrollableRowCountManager Is Nothing Then
                _scrollableRowCountManager = New ScrollableRowCountManager(_parentCollection.ScrollableRowCountManager, Me, _expanded)
            Else
                ' Set the parent manager on a recycled manager for good measure.
                _scrollableRowCountManager.ParentManager = _parentCollection.ScrollableRowCountManager
            End If

            ' Verify the child row count managers
            '
            If _scrollableRowCountManager IsNot Nothing AndAlso _
                _scrollableRowCountManager.ChildScrollableRowCountManagers Is Nothing AndAlso _
                _expanded AndAlso _
                Not Me.HiddenResolved AndAlso _
                Me.ChildBands IsNot Nothing Then

                _scrollableRowCountManager.SetChildManagers(_childBandsCollection)
            End If

            Return _scrollableRowCountManager
        End Get
    End Property

    ''' <summary>
    ''' Bumping the layout's scroll-row position version invalidates the cached ScrollPosition of
    ''' every row at once.
    ''' </summary>
    Private Sub IScrollableLayout_Synchronize() Implements IScrollableLayout.Synchronize
        Me.Band.Layout.IncrementScrollRowPositionVersion()
    End Sub

#End Region

    ''' <summary>
    ''' Both regions are required. The search starts from the layout's element, drops into the data
    ''' area when the root is the grid element, and looks for the RowUIElement whose context is this
    ''' row with these two regions; Nothing means the row is not currently displayed there.
    ''' </summary>
    Public Overrides Function GetUIElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, ByVal verifyElements As Boolean) As UIElement
        If rsr Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_146"))
        End If

        If csr Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_41"))
        End If

        Dim primary As UIElement = _band.Layout.GetUIElement(verifyElements)

        If TypeOf primary Is UltraGridUIElement Then
            primary = CType(primary, UltraGridUIElement).DataAreaElement
        End If

        If primary IsNot Nothing Then
            primary = primary.GetDescendant(GetType(RowUIElement), New Object() {Me, rsr, csr})
        End If

        Return primary
    End Function

    ''' <summary>
    ''' Only items implementing IEditableObject get a transaction; for other items this does
    ''' nothing.
    ''' </summary>
    Friend Sub BeginEditRow()
        ' Let the list object do the transaction stuff.
        '
        If Me.ListObject IsNot Nothing AndAlso TypeOf Me.ListObject Is IEditableObject Then
            Dim objEdit As IEditableObject = CType(Me.ListObject, IEditableObject)
            objEdit.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' An IEditableObject item is rolled back and the row and its cells lose their changed flags.
    ''' Otherwise an add row that has not been ended, in a band with exactly one bound column, is
    ''' removed from the list when the first column's descriptor is a BandPropertyDescriptor.
    ''' </summary>
    Friend Sub CancelEditRow()
        If Me.ListObject IsNot Nothing AndAlso TypeOf Me.ListObject Is IEditableObject Then
            Dim objEdit As IEditableObject = CType(Me.ListObject, IEditableObject)
            objEdit.CancelEdit()
            Me.SetDataChangedState(False)
            Return
        End If

        ' Add row templates don't implement IEditableObject. When the add row consists
        ' of only one bound column, remove the added row on cancel.
        '
        If Not _endEditCalled AndAlso Me.IsAddRow AndAlso Me.Band IsNot Nothing AndAlso Me.Band.Columns IsNot Nothing AndAlso 1 = Me.Band.Columns.BoundColumnsCount Then
            Dim col As UltraGridColumn = Me.Band.Columns(0)
            If TypeOf col.PropertyDescriptor Is BandPropertyDescriptor Then
                Me.RemoveFromList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag and the cleared changed state are set whether or not the item implements
    ''' IEditableObject; if EndEdit throws, neither happens and the exception reaches the caller,
    ''' which Update reports as a data error.
    ''' </summary>
    Friend Sub EndEditRow()
        If Me.ListObject IsNot Nothing AndAlso TypeOf Me.ListObject Is IEditableObject Then
            Dim objEdit As IEditableObject = CType(Me.ListObject, IEditableObject)
            objEdit.EndEdit()
        End If

        _endEditCalled = True
        Me.SetDataChangedState(False)
    End Sub

    ''' <summary>
    ''' Fast path: the cached index is trusted only if the collection still holds this row there; a
    ''' stale index that is out of range throws inside the indexer and is swallowed. The slow path
    ''' searches the collection and caches the result, which is -1 if the row has been removed, so
    ''' later calls search again.
    ''' </summary>
    Public ReadOnly Property Index() As Integer
        Get
            ' is our cached index still valid?
            If _index >= 0 Then
                Try
                    If Me Is _parentCollection(_index) Then
                        Return _index
                    End If
                Catch
                    ' do nothing
                End Try
            End If

            ' the cached index is stale so we need to search for it
            _index = CType(_parentCollection, DisposableObjectCollectionBase).IndexOf(Me)
            Return _index
        End Get
    End Property

    ''' <summary>
    ''' Counts non-hidden rows before this one in the same collection, so it costs a pass over the
    ''' collection. Hidden is used rather than HiddenResolved, so ancestor and band visibility do
    ''' not matter. With rows A hidden, B, C, the result for C is 1.
    ''' </summary>
    Public ReadOnly Property VisibleIndex() As Integer
        Get
            ' If the row is hidden, then its VisibleIndex is -1.
            '
            If Me.Hidden Then
                Return -1
            End If

            Dim visibleCount As Integer = 0
            For i As Integer = 0 To CType(_parentCollection, DisposableObjectCollectionBase).Count - 1
                If _parentCollection(i) Is Me Then
                    Return visibleCount
                End If
                If Not _parentCollection(i).Hidden Then
                    visibleCount += 1
                End If
            Next

            Return -1
        End Get
    End Property

    ''' <summary>
    ''' Packs the scroll position into the upper 32 bits and the index into the lower bits, so
    ''' comparing two values orders rows by scroll position first. Scroll position 5 and index 2
    ''' give 5 × 2^32 + 2.
    ''' </summary>
    Friend ReadOnly Property OverallSelectionPosition() As Long
        Get
            Return (CLng(Me.ScrollPosition) << 32) + Me.Index
        End Get
    End Property

    ' Returns whether all the ancestors are currently expanded.
    '
    Public ReadOnly Property AllAncestorsExpanded() As Boolean
        Get
            Dim pRow As UltraGridRow = Me.ParentRow
            If pRow Is Nothing Then
                Return True
            End If

            If Not pRow.Expanded Then
                Return False
            End If

            ' Recurses upward, so a collapsed grandparent makes this False even when the direct
            ' parent is expanded.
            Return pRow.AllAncestorsExpanded
        End Get
    End Property

    Public ReadOnly Property InInitializeRowEvent() As Boolean
        Get
            Return _initializingRow
        End Get
    End Property

    Friend ReadOnly Property Synchronizing() As Boolean
        Get
            Return _synchronizing
        End Get
    End Property

    ''' <summary>
    ''' The args carry whether InitializeRow fired before, so handlers see False the first time. On
    ''' an exception both flags are updated before rethrowing, leaving the row marked as initialized
    ''' and no longer inside the event.
    ''' </summary>
    Friend Overridable Sub FireInitializeRowEvent()
        ' The flag is checked so we don't change row counts during an
        ' initialize row event.
        '
        _initializingRow = True
        Try
            _band.Layout.Grid.FireInitializeRow(New InitializeRowEventArgs(Me, _initializeRowFired))
        Catch
            ' Unhandled exceptions put the grid in an invalid state.
            _initializeRowFired = True
            _initializingRow = False
            Throw
        End Try
        _initializeRowFired = True
        _initializingRow = False
    End Sub

#End Region

#Region "Child Rows Code"

    ''' <summary>
    ''' Built once, with one child band for each layout band whose ParentBand is this row's band, in
    ''' layout band order. The scan starts at index 1, so the band at index 0 is never added. Stays
    ''' Nothing when the band has no child bands.
    ''' </summary>
    Public Overridable ReadOnly Property ChildBands() As ChildBandsCollection
        Get
            If _childBandsCollection Is Nothing AndAlso _band.HasChildBands() Then
                _childBandsCollection = New ChildBandsCollection(Me)

                For i As Integer = 1 To CType(_band.Layout.Bands, DisposableObjectCollectionBase).Count - 1
                    If _band.Layout.Bands(i).ParentBand Is _band Then
                        _childBandsCollection.AddBand(New UltraGridChildBand(_childBandsCollection, _band.Layout.Bands(i)))
                    End If
                Next
            End If

            Return _childBandsCollection
        End Get
    End Property

    ' Returns whether the rows of the child band for the given band have been initialized.
    '
    Friend Function HasInitializedRowsForBand(ByVal bandParam As UltraGridBand) As Boolean
        If _childBandsCollection Is Nothing OrElse CType(_childBandsCollection, DisposableObjectCollectionBase).Count <= 0 Then
            Return False
        End If

        For Each childBand As UltraGridChildBand In CType(_childBandsCollection, IEnumerable)
            If bandParam Is childBand.Band Then
                Return childBand.HaveRowsBeenInitialized
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Avoids creating the child band collection when it does not exist yet and the band has no
    ''' visible, non-hidden child bands.
    ''' </summary>
    Friend ReadOnly Property HasChildRows() As Boolean
        Get
            If _childBandsCollection Is Nothing AndAlso _band.VisibleNonHiddenChildBandCount() = 0 Then
                Return False
            End If
            Return Me.ChildBands IsNot Nothing AndAlso Me.ChildBands.HasChildRows
        End Get
    End Property

#End Region

#Region "Cell Code"

    ''' <summary>
    ''' Created on first access; use HasCellForColumn to test for a cell without allocating the
    ''' collection.
    ''' </summary>
    Public Overridable ReadOnly Property Cells() As CellsCollection
        Get
            If _cells Is Nothing Then
                _cells = New CellsCollection(Me)
            End If
            Return _cells
        End Get
    End Property

    ''' <summary>
    ''' The left operand makes sure the Cells getter is reached only when the collection already
    ''' exists, so nothing is allocated.
    ''' </summary>
    Friend Function HasCellForColumn(ByVal column As UltraGridColumn) As Boolean
        Return _cells IsNot Nothing AndAlso Me.Cells.HasCell(column)
    End Function

    ''' <summary>
    ''' Writes the fields directly instead of going through Hidden, so no property notification,
    ''' layout refresh or row count invalidation happens here.
    ''' </summary>
    Friend Sub MarkAsDeleted()
        _deleted = True
        ' When row is deleted, set hidden as well.
        _hidden = True
    End Sub

    Public ReadOnly Property IsDeleted() As Boolean
        Get
            Return _deleted
        End Get
    End Property

    Friend Overrides Function GetRow() As UltraGridRow
        Return Me
    End Function

    Friend Sub GetCellBounds(ByVal column As UltraGridColumn, ByRef cellRect As Rectangle, ByRef cellAppData As AppearanceData)
        Dim rsr As RowScrollRegion = Me.Layout.ActiveRowScrollRegion
        Dim csr As ColScrollRegion = Me.Layout.ResolveActiveColScrollRegion(False)
        Me.GetCellBoundsInRegions(column, cellRect, cellAppData, rsr, csr)
    End Sub

    ''' <summary>
    ''' Gives Rectangle.Empty when the row is not a visible row in rsr. Otherwise the cell
    ''' appearance is resolved and the header's visible rectangle for this row supplies the bounds.
    ''' In multi-level bands the vertical extent is narrowed to the column's level: the row height
    ''' is split evenly, rounded to nearest, so 40 pixels over 3 levels gives (40 + 1) \ 3 = 13 per
    ''' level.
    ''' </summary>
    Friend Sub GetCellBoundsInRegions(ByVal column As UltraGridColumn, ByRef cellRect As Rectangle, ByRef cellAppData As AppearanceData, ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion)
        If rsr Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_226"), StringResources.GetString("LE_ArgumentNullException_339"))
        End If
        If csr Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_228"), StringResources.GetString("LE_ArgumentNullException_340"))
        End If

        Dim visibleRow As VisibleRow = Nothing
        If rsr IsNot Nothing Then
            visibleRow = rsr.GetVisibleRow(Me)
        End If

        If visibleRow Is Nothing OrElse csr Is Nothing OrElse rsr Is Nothing Then
            cellRect = Rectangle.Empty
            Return
        End If

        ' Requests the same property mask that the two-argument ResolveCellAppearance overload
        ' uses.
        Me.ResolveCellAppearance(column, cellAppData, CType(8589934591L, AppearancePropFlags))

        Dim groupRect As Rectangle = Rectangle.Empty
        column.Header.GetVisibleRectangle(visibleRow, CType(7, StepKind), CType(2, ColumnPlacement), cellRect, csr, cellAppData, groupRect)

        Dim levelCount As Integer = Me.Band.LevelCount
        If levelCount > 1 Then
            Dim left As Integer = cellRect.Left
            Dim right As Integer = cellRect.Right

            Dim level As Integer = column.GetColumnDisplayLevel()
            ' Border-only offset from the top of the row to the top of the column's level.
            Dim levelTopOffset As Integer = Me.GetBorderOffset(level, True)

            cellRect.Y += levelTopOffset

            Dim totalAvail As Integer = cellRect.Bottom - cellRect.Top
            Dim avail As Integer = (totalAvail + levelCount \ 2) \ levelCount
            cellRect.Height = cellRect.Bottom - cellRect.Y + cellRect.Top + avail - 1

            ' Border insets and padding may move the rectangle sideways, so the original left and
            ' width are restored afterwards.
            column.ApplyRowBorderInset(cellRect)
            column.Header.AdjustForCellPadding(cellRect)

            ' ensure the original bounds in the x direction
            cellRect.X = left
            cellRect.Width = right - left
        End If
    End Sub

    ''' <summary>
    ''' Deleted rows give an empty string before the column is asked, since their cell may no longer
    ''' exist.
    ''' </summary>
    Public Function GetCellText(ByVal column As UltraGridColumn) As String
        ' If this row is deleted then don't return the text because the cell
        ' object may not exist for this row.
        '
        If _deleted Then
            Return String.Empty
        End If

        Return column.GetCellDisplayText(Me)
    End Function

    ' Returns placeholder data for design time.
    '
    Friend Function GetSampleValue(ByVal dataType As Type) As Object
        If _sampleValues Is Nothing Then
            _sampleValues = New Hashtable(10)
            Dim now As DateTime = DateTime.Now
            Dim random As New Random()
            _sampleValues(GetType(DateTime)) = New DateTime(now.Year, 1, 1, 0, 0, 0)
            _sampleValues(GetType(DayOfWeek)) = now.DayOfWeek
            _sampleValues(GetType(Integer)) = random.Next(100)
            _sampleValues(GetType(UInteger)) = random.Next(100)
            _sampleValues(GetType(Short)) = random.Next(100)
            _sampleValues(GetType(UShort)) = random.Next(100)
            _sampleValues(GetType(Long)) = random.Next(100)
            _sampleValues(GetType(ULong)) = random.Next(100)
            _sampleValues(GetType(Single)) = 0.5 * random.Next(100)
            _sampleValues(GetType(Double)) = 0.5 * random.Next(100)
            _sampleValues(GetType(Decimal)) = 0.5 * random.Next(100)
            _sampleValues(GetType(Byte)) = random.Next(100)
            _sampleValues(GetType(Single)) = random.Next(100)
            _sampleValues(GetType(SByte)) = random.Next(100)
            _sampleValues(GetType(String)) = "Text"
            _sampleValues(GetType(Color)) = Color.FromArgb(0, 0, 0)
            _sampleValues(GetType(Boolean)) = (0 = random.Next(100) Mod 2)
        End If

        If _sampleValues.ContainsKey(dataType) Then
            Return _sampleValues(dataType)
        End If

        Return DBNull.Value
    End Function

    ''' <summary>
    ''' Unbound columns read the cell object, created on demand, before any other check, so design
    ''' mode and deletion do not affect them. Bound columns give a sample in design mode, an empty
    ''' string for deleted rows, and Nothing if the descriptor throws on the item.
    ''' </summary>
    Public Function GetCellValue(ByVal column As UltraGridColumn) As Object
        If Not column.IsBound Then
            Return Me.Cells(column).Value
        End If

        ' In design-time, we need to obtain and return placeholder data
        If _band.Layout.Grid.DesignMode Then
            Return Me.GetSampleValue(column.DataType)
        End If

        ' Return an empty string if we are deleted
        If _deleted Then
            Return String.Empty
        End If

        Try
            Return column.PropertyDescriptor.GetValue(Me.ListObject)
        Catch
            ' object is detached from our data source
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Ignored for deleted rows and a Nothing column. The row transaction is opened before
    ''' conversion, so it stays open even when conversion fails and the Error event is raised
    ''' instead.
    ''' </summary>
    Friend Sub SetCellValue(ByVal column As UltraGridColumn, ByVal value As Object)
        ' Return if we are deleted
        '
        If _deleted Then
            Return
        End If

        ' verify that we have a good column
        '
        If column Is Nothing Then
            Return
        End If

        Me.BeginEditRow()

        Dim newDataValue As Object = Nothing
        newDataValue = column.ConvertCellValue(value)

        ' If conversion fails because the types are incompatible then let the
        ' user know and return.
        '
        If newDataValue Is Nothing Then
            Dim dataErrInfo As DataErrorInfo = New DataErrorInfo(Nothing, value, Me, Me.Cells(column), DataErrorSource.CellUpdate, StringResources.GetFormattedString("DataErrorCellUpdateUnableToConvert", New Object() {value.GetType(), column.PropertyDescriptor.PropertyType}))
            CType(Me.Layout.Grid, UltraGrid).InternalFireError(dataErrInfo)
            Return
        End If

        ' Set the cell's value
        '
        If column.PropertyDescriptor IsNot Nothing Then
            ' BandPropertyDescriptor values are set on the row itself and do not mark the row
            ' changed; other values are written to the item and flag the row as changed until
            ' EndEditRow or a cancel.
            If TypeOf column.PropertyDescriptor Is BandPropertyDescriptor Then
                column.PropertyDescriptor.SetValue(Me, newDataValue)
            Else
                column.PropertyDescriptor.SetValue(Me.ListObject, newDataValue)
                Me.SetDataChangedState(True)
            End If

            ' Summaries are invalidated here only when the band is not bound to an IBindingList.
            If Me.Band IsNot Nothing AndAlso _
                Not Me.Band.IsBoundToIBindingList AndAlso _
                Me.ParentCollection IsNot Nothing Then
                Me.ParentCollection.InvalidateSummaries()
            End If

            ' Expand the auto-preview area if the auto preview field changed.
            '
            If Me.Band IsNot Nothing AndAlso _
                Me.Band.Layout IsNot Nothing AndAlso _
                Me.Band.AutoPreviewEnabled AndAlso _
                Me.Band.AutoPreviewField IsNot Nothing AndAlso _
                column.Key IsNot Nothing AndAlso _
                String.Compare(Me.Band.AutoPreviewField, column.Key, True, System.Globalization.CultureInfo.CurrentCulture) = 0 Then
                Me.Band.Layout.RefreshLayoutElements(True, True)
            End If
        End If
    End Sub

#End Region

#Region "Sibling methods"

    Public Function GetSibling(ByVal sibling As SiblingRow) As UltraGridRow
        Return Me.GetSibling(sibling, False)
    End Function

    Public Function GetSibling(ByVal sibling As SiblingRow, ByVal spanBands As Boolean) As UltraGridRow
        Return Me.GetSibling(sibling, spanBands, False)
    End Function

    ''' <summary>
    ''' First and Last index the parent collection directly unless spanning bands under a parent
    ''' row, where the child band collection finds the first or last row across child bands. Next
    ''' and Previous step within the collection and, at its edge when spanning, continue into the
    ''' next or previous child band under the same parent, skipping empty bands. For example, Next
    ''' from the last row of band X skips an empty band Y and returns the first row of band Z.
    ''' Nothing means no sibling.
    ''' </summary>
    Public Function GetSibling(ByVal sibling As SiblingRow, ByVal spanBands As Boolean, ByVal excludeCardBands As Boolean) As UltraGridRow
        Dim siblingRow As UltraGridRow = Nothing
        Dim rows As RowsCollection
        Dim nextChildBand As UltraGridChildBand
        Dim prevChildBand As UltraGridChildBand

        Select Case sibling
            Case Global.Infragistics.Win.UltraWinGrid.SiblingRow.First
                ' If we are spanning bands, defer to the child bands collection.
                '
                If spanBands AndAlso Me.ParentRow IsNot Nothing Then
                    siblingRow = Me.ParentRow.ChildBands.FindFirstRow(excludeCardBands)
                Else
                    siblingRow = _parentCollection(0)
                End If

            Case Global.Infragistics.Win.UltraWinGrid.SiblingRow.Next
                If Me.Index < CType(_parentCollection, DisposableObjectCollectionBase).Count - 1 Then
                    siblingRow = _parentCollection(Me.Index + 1)
                ElseIf spanBands AndAlso Me.ParentRow IsNot Nothing Then
                    nextChildBand = Me.ParentRow.ChildBands.FindNextBand(Me.ParentChildBand, excludeCardBands)
                    Do While siblingRow Is Nothing AndAlso nextChildBand IsNot Nothing
                        rows = nextChildBand.Rows
                        If CType(rows, DisposableObjectCollectionBase).Count > 0 Then
                            siblingRow = rows(0)
                        Else
                            nextChildBand = Me.ParentRow.ChildBands.FindNextBand(nextChildBand, excludeCardBands)
                        End If
                    Loop
                End If

            Case Global.Infragistics.Win.UltraWinGrid.SiblingRow.Previous
                If Me.Index > 0 Then
                    siblingRow = _parentCollection(Me.Index - 1)
                ElseIf spanBands AndAlso Me.ParentRow IsNot Nothing Then
                    prevChildBand = Me.ParentRow.ChildBands.FindPreviousBand(Me.ParentChildBand, excludeCardBands)
                    Do While siblingRow Is Nothing AndAlso prevChildBand IsNot Nothing
                        rows = prevChildBand.Rows
                        If CType(rows, DisposableObjectCollectionBase).Count > 0 Then
                            siblingRow = rows(CType(rows, DisposableObjectCollectionBase).Count - 1)
                        Else
                            prevChildBand = Me.ParentRow.ChildBands.FindPreviousBand(prevChildBand, excludeCardBands)
                        End If
                    Loop
                End If

            Case Global.Infragistics.Win.UltraWinGrid.SiblingRow.Last
                If spanBands AndAlso Me.ParentRow IsNot Nothing Then
                    siblingRow = Me.ParentRow.ChildBands.FindLastRow(excludeCardBands)
                Else
                    siblingRow = _parentCollection(CType(_parentCollection, DisposableObjectCollectionBase).Count - 1)
                End If
        End Select

        Return siblingRow
    End Function

    ''' <summary>
    ''' The child band of the parent row that holds this row's band; Nothing for top-level rows.
    ''' </summary>
    Friend ReadOnly Property ParentChildBand() As UltraGridChildBand
        Get
            If Me.ParentRow Is Nothing Then
                Return Nothing
            End If

            Return Me.ParentRow.ChildBands(_band)
        End Get
    End Property

#End Region

#Region "ParentCollection"

    Public ReadOnly Property ParentCollection() As RowsCollection
        Get
            Return _parentCollection
        End Get
    End Property

    ''' <summary>
    ''' Walks up the parent chain; False for Nothing and for the row itself.
    ''' </summary>
    Friend Function IsDescendantOf(ByVal row As UltraGridRow) As Boolean
        If row IsNot Nothing Then
            If Me.ParentRow Is row Then
                Return True
            End If
            If Me.ParentRow IsNot Nothing Then
                Return Me.ParentRow.IsDescendantOf(row)
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Each access first asks the top-level rows collection to make itself current, so stale
    ''' collections are brought up to date before the parent is read; this makes ParentRow
    ''' relatively costly in tight loops.
    ''' </summary>
    Public ReadOnly Property ParentRow() As UltraGridRow
        Get
            ' Verify that our parent collection hasn't gone stale and
            ' removed us from it.
            '
            If _parentCollection IsNot Nothing Then
                _parentCollection.TopLevelRowsCollection.EnsureCurrent()
            End If

            If _parentCollection IsNot Nothing Then
                Return _parentCollection.ParentRow
            End If
            Return Nothing
        End Get
    End Property

    ' Gets the parent collection without verifying its rows.
    '
    Friend ReadOnly Property ContainedByRows() As RowsCollection
        Get
            Return _parentCollection
        End Get
    End Property

    ''' <summary>
    ''' Top-level rows count against the layout's manager, child rows against their parent child
    ''' band's manager.
    ''' </summary>
    Friend ReadOnly Property ParentRowCountManager() As IScrollableLayout
        Get
            If Me.ParentChildBand Is Nothing Then
                Return _band.Layout
            End If
            Return Me.ParentChildBand
        End Get
    End Property

#End Region

#Region "RowSpacingBefore/After"

    Public Property RowSpacingBefore() As Integer
        Get
            Return _rowSpacingBefore
        End Get
        Set(ByVal value As Integer)
            ' No range check; any negative value makes RowSpacingBeforeResolved fall back to the
            ' band default.
            If value <> _rowSpacingBefore Then
                _rowSpacingBefore = value
                MyBase.NotifyPropChange(PropertyIds.RowSpacingBefore, Nothing)
            End If
        End Set
    End Property

    Public Property RowSpacingAfter() As Integer
        Get
            Return _rowSpacingAfter
        End Get
        Set(ByVal value As Integer)
            If value <> _rowSpacingAfter Then
                _rowSpacingAfter = value
                MyBase.NotifyPropChange(PropertyIds.RowSpacingAfter, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Own spacing or the band default. In view styles with multi-row tiers, a child row with no
    ''' visible previous sibling in its collection or across bands starts a tier and takes the
    ''' larger of its spacing and its parent's resolved spacing: own 2 and parent 5 give 5.
    ''' </summary>
    Public Overridable ReadOnly Property RowSpacingBeforeResolved() As Integer
        Get
            Dim spacing As Integer = If(_rowSpacingBefore >= 0, _rowSpacingBefore, _band.RowSpacingBeforeDefault)

            If Me.ParentRow IsNot Nothing Then
                Dim vs As GridScrollEngine = _band.Layout.ViewStyleImpl
                If vs.HasMultiRowTiers AndAlso Not Me.HasPrevSibling(False, True) AndAlso Not Me.HasPrevSiblingSpanningBands(True) Then
                    spacing = Math.Max(spacing, Me.ParentRow.RowSpacingBeforeResolved)
                End If
            End If

            Return spacing
        End Get
    End Property

    ''' <summary>
    ''' Uses the same previous-sibling test as the Before spacing, so the row that starts a tier
    ''' also shares the parent's after spacing.
    ''' </summary>
    Public Overridable ReadOnly Property RowSpacingAfterResolved() As Integer
        Get
            Dim spacing As Integer = If(_rowSpacingAfter >= 0, _rowSpacingAfter, _band.RowSpacingAfterDefault)

            If Me.ParentRow IsNot Nothing Then
                Dim vs As GridScrollEngine = _band.Layout.ViewStyleImpl
                If vs.HasMultiRowTiers AndAlso Not Me.HasPrevSibling(False, True) AndAlso Not Me.HasPrevSiblingSpanningBands(True) Then
                    spacing = Math.Max(spacing, Me.ParentRow.RowSpacingAfterResolved)
                End If
            End If

            Return spacing
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Reading gives BaseHeight, which includes padding, auto-preview, the minimum height and tier
    ''' sharing; writing hands the value to the band rather than setting fields here.
    ''' </summary>
    Public Overridable Property Height() As Integer
        Get
            Return Me.BaseHeight
        End Get
        Set(ByVal value As Integer)
            _band.SetRowHeight(Me, value, True)
        End Set
    End Property

    Private Sub ResetBaseHeight()
        _baseHeight = 0
    End Sub

    ''' <summary>
    ''' Reading applies pending row filters first, so a read can change _hidden and raise FilterRow;
    ''' deleted rows report True. The setter is ignored for deleted rows. Hiding exits edit mode on
    ''' this row's active cell, invalidates the parent's scroll row count, refreshes the layout only
    ''' when the row could be on screen (top level, or parent shown and expanded), and invalidates
    ''' summaries.
    ''' </summary>
    Public Overridable Property Hidden() As Boolean
        Get
            Me.ApplyRowFilters()
            Return _hidden OrElse _deleted
        End Get
        Set(ByVal value As Boolean)
            If value <> _hidden AndAlso Not _deleted Then
                _hidden = value

                ' Deactivate the cell if its row becomes hidden.
                '
                If _hidden Then
                    Dim activeCell As UltraGridCell = If(_band IsNot Nothing AndAlso _band.Layout IsNot Nothing, _band.Layout.ActiveCell, Nothing)
                    If activeCell IsNot Nothing AndAlso activeCell.IsInEditMode AndAlso Me Is activeCell.Row Then
                        activeCell.ExitEditMode(False, True)
                    End If
                End If

                If _scrollableRowCountManager IsNot Nothing Then
                    ' Counts are invalidated on the parent manager because this row's visibility
                    ' changes its parent's scrollable row total.
                    _scrollableRowCountManager.ParentManager.InvalidateRowCount()
                End If

                If Me.ParentRow Is Nothing OrElse (Not Me.ParentRow.Hidden AndAlso Me.ParentRow.Expanded) Then
                    If _band IsNot Nothing AndAlso _band.Layout IsNot Nothing Then
                        _band.Layout.RefreshLayout()
                    End If
                End If

                ' Notify the row collection so the filtering logic kicks in.
                '
                If _parentCollection IsNot Nothing Then
                    _parentCollection.InvalidateSummaries()
                End If

                MyBase.NotifyPropChange(PropertyIds.Hidden, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports True when a non-empty child band has active filters: the child rows' own filters
    ''' once those rows are initialized, otherwise the band-level filters. This keeps a row
    ''' expandable when all of its children are filtered out.
    ''' </summary>
    Private Function HasFilteredChildRows() As Boolean
        If Me.ChildBands IsNot Nothing Then
            For i As Integer = 0 To CType(Me.ChildBands, DisposableObjectCollectionBase).Count - 1
                Dim childBand As UltraGridChildBand = Me.ChildBands(i)
                If CType(childBand.Rows, DisposableObjectCollectionBase).Count > 0 Then
                    If childBand.HaveRowsBeenInitialized Then
                        If childBand.Rows.AreAnyFiltersActive Then
                            Return True
                        End If
                    ElseIf childBand.Band.AreAnyBandFiltersActive Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

#Region "Filter rows functionality"

    ''' <summary>
    ''' Filters are applied lazily and only when the relevant filter version changed since this row
    ''' was last evaluated. Add rows are never filtered. In SiblingRowsOnly mode the parent
    ''' collection's filters and version are used; in AllRowsInBand mode the band's. Other modes do
    ''' nothing.
    ''' </summary>
    Friend Overridable Sub ApplyRowFilters()
        If Me.IsAddRow Then
            Return
        End If

        Dim rowBand As UltraGridBand = Me.Band
        Dim rows As RowsCollection = Me.ParentCollection
        If rowBand Is Nothing OrElse rows Is Nothing Then
            Return
        End If

        ' Avoid recursion.
        If _inApplyRowFilters Then
            Return
        End If

        _inApplyRowFilters = True
        Try
            Dim filterMode As RowFilterMode = rowBand.RowFilterModeResolved
            If RowFilterMode.SiblingRowsOnly = filterMode Then
                If rows.RowFiltersVersion <> _rowFiltersVersion Then
                    If rows.HasColumnFilters Then
                        _filteredOut = Not rows.ColumnFilters.MeetsCriteria(Me)
                    Else
                        _filteredOut = False
                    End If
                    ' Writing through the Hidden setter gives the usual side effects: edit mode
                    ' exit, row count invalidation, layout refresh and notification.
                    Me.Hidden = _filteredOut

                    Dim grid As UltraGrid = TryCast(rowBand.Layout.Grid, UltraGrid)
                    If grid IsNot Nothing Then
                        Dim args As New FilterRowEventArgs(Me)
                        grid.InternalFireEvent(GridEventIds.FilterRow, args)
                    End If

                    ' FilterRow handlers may override the result by setting Hidden, so the final
                    ' flag is read back from _hidden before the version is stamped.
                    _filteredOut = _hidden
                    _rowFiltersVersion = rows.RowFiltersVersion
                End If
            ElseIf RowFilterMode.AllRowsInBand = filterMode AndAlso rowBand.RowFiltersVersion <> _bandRowFiltersVersion Then
                If rowBand.HasColumnFilters Then
                    _filteredOut = Not rowBand.ColumnFilters.MeetsCriteria(Me)
                Else
                    _filteredOut = False
                End If
                Me.Hidden = _filteredOut

                Dim grid As UltraGrid = TryCast(rowBand.Layout.Grid, UltraGrid)
                If grid IsNot Nothing Then
                    Dim args As New FilterRowEventArgs(Me)
                    grid.InternalFireEvent(GridEventIds.FilterRow, args)
                End If

                _filteredOut = _hidden
                _bandRowFiltersVersion = rowBand.RowFiltersVersion
            End If
        Finally
            _inApplyRowFilters = False
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Applies filters, then checks the row's own hidden flag, the band's resolved hidden state
    ''' and, recursively, every ancestor.
    ''' </summary>
    Public Overridable ReadOnly Property HiddenResolved() As Boolean
        Get
            Me.ApplyRowFilters()

            If _hidden Then
                Return True
            End If

            If Me.Band.HiddenResolved Then
                Return True
            End If

            Return Me.ParentRow IsNot Nothing AndAlso Me.ParentRow.HiddenResolved
        End Get
    End Property

#Region "Row Attributes (Alternate, Activation, Appearances, etc)"

    ''' <summary>
    ''' Based on the position in the parent collection, hidden rows included, so index 3 is
    ''' alternate even if index 2 is hidden.
    ''' </summary>
    Public ReadOnly Property IsAlternate() As Boolean
        Get
            If Me.Index Mod 2 <> 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Property Activation() As Global.Infragistics.Win.UltraWinGrid.Activation
        Get
            Return _activation
        End Get
        Set(ByVal value As Global.Infragistics.Win.UltraWinGrid.Activation)
            ' Undefined enum values are rejected; a real change invalidates the row's regions so
            ' it repaints with the new activation.
            If Not [Enum].IsDefined(GetType(Global.Infragistics.Win.UltraWinGrid.Activation), value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_32"))
            End If

            If _activation <> value Then
                _activation = value

                Me.InvalidateRegions(True)

                MyBase.NotifyPropChange(PropertyIds.Activation, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading the property creates and hooks an Appearance, which makes HasAppearance True; test
    ''' HasAppearance first when allocation is unwanted. The handler routes sub-property changes
    ''' into OnSubObjectPropChanged, and the setter unhooks the old object before hooking the new
    ''' one.
    ''' </summary>
    Public Property Appearance() As Global.Infragistics.Win.Appearance
        Get
            If _appearance Is Nothing Then
                _appearance = New Global.Infragistics.Win.Appearance()
                AddHandler CType(_appearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If

            Return _appearance
        End Get
        Set(ByVal value As Global.Infragistics.Win.Appearance)
            If _appearance IsNot value Then
                If _appearance IsNot Nothing Then
                    ' Unhook from previous value
                    RemoveHandler CType(_appearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                _appearance = value

                If _appearance IsNot Nothing Then
                    ' Hook to new value
                    AddHandler CType(_appearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                MyBase.NotifyPropChange(PropertyIds.Appearance, Nothing)
            End If
        End Set
    End Property

    Public ReadOnly Property HasAppearance() As Boolean
        Get
            Return Not (Nothing Is _appearance)
        End Get
    End Property

    ''' <summary>
    ''' Same lazy creation and handler wiring as Appearance; the object is merged into every cell of
    ''' the row in ResolveCellAppearanceCore.
    ''' </summary>
    Public Property CellAppearance() As Global.Infragistics.Win.Appearance
        Get
            If _cellAppearance Is Nothing Then
                _cellAppearance = New Global.Infragistics.Win.Appearance()
                AddHandler CType(_cellAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If

            Return _cellAppearance
        End Get
        Set(ByVal value As Global.Infragistics.Win.Appearance)
            If _cellAppearance IsNot value Then
                If _cellAppearance IsNot Nothing Then
                    RemoveHandler CType(_cellAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                _cellAppearance = value

                If _cellAppearance IsNot Nothing Then
                    AddHandler CType(_cellAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                MyBase.NotifyPropChange(PropertyIds.CellAppearance, Nothing)
            End If
        End Set
    End Property

    Public ReadOnly Property HasCellAppearance() As Boolean
        Get
            Return Not (Nothing Is _cellAppearance)
        End Get
    End Property

#End Region

    ' A way to disable auto-preview on a per row basis.
    '
    Public Property AutoPreviewHidden() As Boolean
        Get
            Return _autoPreviewHidden
        End Get
        Set(ByVal value As Boolean)
            If _autoPreviewHidden <> value Then
                _autoPreviewHidden = value

                MyBase.NotifyPropChange(PropertyIds.AutoPreviewHidden, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by SetCellValue and cleared through SetDataChangedState by EndEditRow, CancelEditRow and
    ''' CancelUpdate.
    ''' </summary>
    Public ReadOnly Property DataChanged() As Boolean
        Get
            Return _dataChanged
        End Get
    End Property

    ''' <summary>
    ''' An explicit caption wins; otherwise the text of the band's caption field column is used, and
    ''' Nothing comes back when neither is set or the column is absent. A lookup exception is turned
    ''' into an ArgumentException naming the field. Setting an empty string returns to the
    ''' field-based caption.
    ''' </summary>
    Public Overridable Property CardCaption() As String
        Get
            If _cardCaption IsNot Nothing AndAlso _cardCaption.Length > 0 Then
                Return _cardCaption
            End If

            Dim captionField As String = _band.CardSettings.CaptionField

            If captionField IsNot Nothing AndAlso captionField.Length > 0 Then
                Dim column As UltraGridColumn = Nothing

                Try
                    If _band.Columns.Exists(captionField) Then
                        column = _band.Columns(captionField)
                    End If
                Catch
                    Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_315", New Object() {captionField}))
                End Try

                If column IsNot Nothing Then
                    Return Me.GetCellText(column)
                End If
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)
            If _cardCaption <> value Then
                _cardCaption = value
                MyBase.NotifyPropChange(PropertyIds.CardCaption)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Merged and standard label styles share the band's card height, and the compressed style
    ''' picks the band's full or compressed height for this row. Other styles are sized per row: the
    ''' card cell heights of visible columns with card content, including those inside visible
    ''' groups, plus the caption height and two row borders. Three 20-pixel cells, an 18-pixel
    ''' caption and a 1-pixel border give 80.
    ''' </summary>
    Friend ReadOnly Property CardHeight() As Integer
        Get
            Select Case _band.CardSettings.Style
                Case CardStyle.MergedLabels, CardStyle.StandardLabels
                    Return _band.CardHeight
                Case CardStyle.Compressed
                    If Not Me.IsCardCompressed Then
                        Return Me.Band.CardHeight
                    End If
                    Return Me.Band.CardHeightCompressed
                Case Else
                    If _cardHeight < 1 OrElse _cardHeightDrawSequence <> Me.Layout.DrawSequence Then
                        Dim cellsHeight As Integer = 0
                        For i As Integer = 0 To CType(_band.OrderedHeaders, DisposableObjectCollectionBase).Count - 1
                            If Not _band.OrderedHeaders(i).Hidden Then
                                If TypeOf _band.OrderedHeaders(i) Is GroupHeader Then
                                    Dim group As UltraGridGroup = CType(_band.OrderedHeaders(i), GroupHeader).Group
                                    For j As Integer = 0 To CType(group.Columns, DisposableObjectCollectionBase).Count - 1
                                        If Not group.Columns(j).Hidden AndAlso group.Columns(j).HasVisibleCardContent(Me) Then
                                            cellsHeight += group.Columns(j).CardCellHeight
                                        End If
                                    Next
                                ElseIf TypeOf _band.OrderedHeaders(i) Is ColumnHeader AndAlso CType(_band.OrderedHeaders(i), ColumnHeader).Column.HasVisibleCardContent(Me) Then
                                    cellsHeight += CType(_band.OrderedHeaders(i), ColumnHeader).Column.CardCellHeight
                                End If
                            End If
                        Next
                        Dim borderWidth As Integer = Me.Layout.GetBorderWidth(_band.BorderStyleRowResolved)
                        _cardHeight = cellsHeight + _band.CardCaptionHeight + 2 * borderWidth
                    End If
                    ' Stamped on every read, so the cached value lasts for the current draw
                    ' sequence.
                    _cardHeightDrawSequence = Me.Layout.DrawSequence
                    Return _cardHeight
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An explicit description wins; otherwise the text of the band's auto-preview field column, or
    ''' Nothing. The setter refreshes the layout only when the row currently has a RowUIElement,
    ''' because the preview height may change.
    ''' </summary>
    Public Overridable Property Description() As String
        Get
            If _description IsNot Nothing AndAlso _description.Length > 0 Then
                Return _description
            End If

            Dim autoPreviewField As String = _band.AutoPreviewField

            If autoPreviewField IsNot Nothing AndAlso autoPreviewField.Length > 0 Then
                Dim column As UltraGridColumn = Nothing

                Try
                    If _band.Columns.Exists(autoPreviewField) Then
                        column = _band.Columns(autoPreviewField)
                    End If
                Catch
                    Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_315", New Object() {autoPreviewField}))
                End Try

                If column IsNot Nothing Then
                    Return Me.GetCellText(column)
                End If
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)
            If _description <> value Then
                _description = value

                If Me.Layout IsNot Nothing Then
                    Dim layoutElement As UIElement = Me.Layout.UIElement

                    If layoutElement IsNot Nothing Then
                        Dim rowElement As UIElement = layoutElement.GetDescendant(GetType(RowUIElement), Me)
                        If rowElement IsNot Nothing Then
                            Me.Layout.RefreshLayoutWithFlag(True)
                        End If
                    End If
                End If

                MyBase.NotifyPropChange(PropertyIds.Description)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Requires an UltraGrid host. Before events can cancel the change. The scroll count manager is
    ''' updated before notifying so row counts include or drop the children, and the After event
    ''' fires last; setting the current value raises nothing.
    ''' </summary>
    Public Property Expanded() As Boolean
        Get
            Return _expanded
        End Get
        Set(ByVal value As Boolean)
            Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
            If grid Is Nothing Then
                Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_230"))
            End If

            If _expanded <> value Then
                Dim args As New CancelableRowEventArgs(Me)

                If value Then
                    grid.InternalFireEvent(GridEventIds.BeforeRowExpanded, args)
                Else
                    grid.InternalFireEvent(GridEventIds.BeforeRowCollapsed, args)
                End If

                If args.Cancel Then
                    Return
                End If

                _expanded = value

                If _scrollableRowCountManager IsNot Nothing Then
                    _scrollableRowCountManager.Expanded = value
                End If

                MyBase.NotifyPropChange(PropertyIds.Expanded, Nothing)

                Dim eventArgs As New RowEventArgs(Me)

                If value Then
                    grid.InternalFireEvent(GridEventIds.AfterRowExpanded, eventArgs)
                    Return
                End If
                grid.InternalFireEvent(GridEventIds.AfterRowCollapsed, eventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' False for bands that are not expandable, for cards and for bands with no child bands to
    ''' show. In CheckOnExpand mode a child band that has not loaded its rows yet and is not hidden
    ''' counts as possibly having rows, so True is returned without looking at rows; otherwise a
    ''' visible child row or filtered-out children are needed.
    ''' </summary>
    Public Overridable ReadOnly Property IsExpandable() As Boolean
        Get
            ' If band is not expandable then return false.
            '
            If Not Me.Band.Expandable OrElse Me.IsCard OrElse Not Me.Band.ContainsChildBandsToDisplay(True) Then
                Return False
            End If

            ' If there are child bands yet to be initialized (meaning they can
            ' potentially have rows) then return true.
            '
            If Me.Band.ExpansionIndicatorResolved = ShowExpansionIndicator.CheckOnExpand Then
                If _childBandsCollection Is Nothing Then
                    Return True
                End If
                For i As Integer = 0 To CType(_childBandsCollection, DisposableObjectCollectionBase).Count - 1
                    If Not _childBandsCollection(i).HaveRowsBeenInitialized AndAlso Not _childBandsCollection(i).Band.HiddenResolved Then
                        Return True
                    End If
                Next
            End If

            Dim hasChildRow As Boolean = Me.HasChild(True)
            If hasChildRow Then
                Return True
            End If

            Return Me.HasFilteredChildRows()
        End Get
    End Property

    ''' <summary>
    ''' The row's own indicator setting overrides the band's. A setting that is still Default
    ''' becomes CheckOnExpand in multi-band view styles and means no indicator otherwise.
    ''' CheckOnExpand shows an indicator on collapsed rows as long as some descendant band can have
    ''' visible rows, and falls through to the real child check once the row is expanded.
    ''' </summary>
    Public Overridable ReadOnly Property HasExpansionIndicator() As Boolean
        Get
            Dim indicator As ShowExpansionIndicator
            If _expansionIndicator = ShowExpansionIndicator.Default Then
                indicator = Me.Band.ExpansionIndicatorResolved
            Else
                indicator = _expansionIndicator
            End If
            If indicator = ShowExpansionIndicator.Default Then
                If Me.Layout.ViewStyleImpl.IsMultiBandDisplay Then
                    indicator = ShowExpansionIndicator.CheckOnExpand
                Else
                    Return False
                End If
            End If

            Select Case indicator
                Case ShowExpansionIndicator.Never
                    Return False
                Case ShowExpansionIndicator.Always
                    Return True
                Case ShowExpansionIndicator.CheckOnExpand
                    If _band.VisibleRowsInAllDescendentBands(True) < 1 Then
                        Return False
                    End If

                    If Not _expanded Then
                        Return True
                    End If
            End Select

            Dim hasChildRow As Boolean = Me.HasChild(True)
            If hasChildRow Then
                Return True
            End If

            Return Me.HasFilteredChildRows()
        End Get
    End Property

    ' Unlike the Expanded property, returns false for all leaf
    ' (non expandable) rows.
    '
    Public ReadOnly Property IsExpanded() As Boolean
        Get
            Return _expanded AndAlso Me.IsExpandable
        End Get
    End Property

    ''' <summary>
    ''' With an indicator the raw flag is shown, so an expanded row that turned out to have no
    ''' children keeps its expanded glyph; without one the row must really be expandable.
    ''' </summary>
    Public ReadOnly Property ShowAsExpanded() As Boolean
        Get
            If Me.HasExpansionIndicator Then
                Return _expanded
            End If
            Return Me.IsExpanded
        End Get
    End Property

    Public Property ExpansionIndicator() As ShowExpansionIndicator
        Get
            Return _expansionIndicator
        End Get
        Set(ByVal value As ShowExpansionIndicator)
            If Not [Enum].IsDefined(GetType(ShowExpansionIndicator), value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_231"))
            End If

            If _expansionIndicator <> value Then
                _expansionIndicator = value
                MyBase.NotifyPropChange(PropertyIds.ExpansionIndicator, Nothing)
            End If
        End Set
    End Property

    Public Property FixedHeight() As DefaultableBoolean
        Get
            Return _fixedHeight
        End Get
        Set(ByVal value As DefaultableBoolean)
            If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_232"))
            End If

            If _fixedHeight <> value Then
                _fixedHeight = value
                MyBase.NotifyPropChange(PropertyIds.FixedHeight, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode always counts as fixed. Default defers to the band, False makes the row
    ''' resizable, and True keeps the initial True.
    ''' </summary>
    Friend ReadOnly Property IsFixedHeight() As Boolean
        Get
            If Me.Layout.Grid.DesignMode Then
                Return True
            End If

            Dim isFixed As Boolean = True
            Select Case _fixedHeight
                Case DefaultableBoolean.Default
                    isFixed = Me.Band.IsRowSizingFixed
                Case DefaultableBoolean.False
                    isFixed = False
            End Select

            Return isFixed
        End Get
    End Property

    ''' <summary>
    ''' Same lazy creation and handler wiring as Appearance, for the row selector area.
    ''' </summary>
    Public Property RowSelectorAppearance() As Global.Infragistics.Win.Appearance
        Get
            If _rowSelectorAppearance Is Nothing Then
                _rowSelectorAppearance = New Global.Infragistics.Win.Appearance()
                AddHandler CType(_rowSelectorAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If

            Return _rowSelectorAppearance
        End Get
        Set(ByVal value As Global.Infragistics.Win.Appearance)
            If _rowSelectorAppearance IsNot value Then
                If _rowSelectorAppearance IsNot Nothing Then
                    RemoveHandler CType(_rowSelectorAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                _rowSelectorAppearance = value

                If _rowSelectorAppearance IsNot Nothing Then
                    AddHandler CType(_rowSelectorAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                MyBase.NotifyPropChange(PropertyIds.RowSelectorAppearance, Nothing)
            End If
        End Set
    End Property

    Public ReadOnly Property HasRowSelectorAppearance() As Boolean
        Get
            Return Not (Nothing Is _rowSelectorAppearance)
        End Get
    End Property

    ' Appearance for the auto-preview area of the row.
    ' 
    Public Property PreviewAppearance() As Global.Infragistics.Win.Appearance
        Get
            If _previewAppearance Is Nothing Then
                _previewAppearance = New Global.Infragistics.Win.Appearance()

                ' Hook into the appearance object so we know if it gets modified.
                AddHandler CType(_previewAppearance, SubObjectBase).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
            Return _previewAppearance
        End Get
        Set(ByVal value As Global.Infragistics.Win.Appearance)
            If _previewAppearance IsNot value Then
                _previewAppearance = value

                MyBase.NotifyPropChange(PropertyIds.RowPreviewAppearance, Nothing)
            End If
        End Set
    End Property

    Public ReadOnly Property HasPreviewAppearance() As Boolean
        Get
            Return Not (Nothing Is _previewAppearance)
        End Get
    End Property

#Region "Activated / Selected"

    ''' <summary>
    ''' Reading compares with the layout's active row. Disabled rows cannot be activated or
    ''' deactivated. True asks the grid to make this row active, which may refuse; False clears the
    ''' active row only when this row is the active one.
    ''' </summary>
    Public Overrides Property Activated() As Boolean
        Get
            Return Me Is _band.Layout.ActiveRow
        End Get
        Set(ByVal value As Boolean)
            If Me.IsDisabled Then
                Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_233"))
            End If

            ' Let the grid set the active row as it does other error checking.
            '
            If value Then
                _band.Layout.Grid.ActiveRow = Me
                Return
            End If

            If Me.Activated Then
                _band.Layout.Grid.ActiveRow = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Inside an UltraGrid the change goes through the grid's selection logic, with the second
    ''' argument taken from whether the band's row strategy is single-select; a request made while
    ''' the grid is updating its selection is dropped. Without a grid the flag is stored and a
    ''' notification raised.
    ''' </summary>
    Public Overrides Property Selected() As Boolean
        Get
            Return Me.selectedValue
        End Get
        Set(ByVal value As Boolean)
            If Me.selectedValue <> value Then
                Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

                If grid IsNot Nothing Then
                    Dim preserveExisting As Boolean = True

                    Dim selectionStrategy As SelectionStrategyBase = CType(Me.Band, ISelectionStrategyProvider).SelectionStrategyRow
                    If selectionStrategy IsNot Nothing Then
                        preserveExisting = selectionStrategy.IsSingleSelect
                    End If

                    If grid.IsUpdatingSelection() Then
                        Return
                    End If

                    grid.InternalSelectSingleRowItem(Me, preserveExisting, value)
                    Return
                End If

                Me.selectedValue = value
                MyBase.NotifyPropChange(PropertyIds.Selected, Nothing)
            End If
        End Set
    End Property

#End Region

#Region "Expand/Collapse all implementation"

    ''' <summary>
    ''' Collapses descendants depth-first before this row, so collapse events fire bottom-up; a
    ''' cancelled BeforeRowCollapsed leaves that row expanded without stopping the rest.
    ''' </summary>
    Public Sub CollapseAll()
        If Me.HasChildRows Then
            Dim row As UltraGridRow
            For Each childBand As UltraGridChildBand In CType(Me.ChildBands, IEnumerable)
                Dim rowEnum As RowEnumerator = childBand.Rows.GetEnumerator()
                While rowEnum.MoveNext()
                    row = rowEnum.Current
                    row.CollapseAll()
                End While
            Next
        End If

        Me.Expanded = False
    End Sub

    ''' <summary>
    ''' Expands this row before visiting its children, so expand events fire top-down through every
    ''' loaded child band.
    ''' </summary>
    Public Sub ExpandAll()
        Me.Expanded = True

        If Me.HasChildRows Then
            Dim row As UltraGridRow
            For Each childBand As UltraGridChildBand In CType(Me.ChildBands, IEnumerable)
                Dim rowEnum As RowEnumerator = childBand.Rows.GetEnumerator()
                While rowEnum.MoveNext()
                    row = rowEnum.Current
                    row.ExpandAll()
                End While
            Next
        End If
    End Sub

#End Region

    Public Function GetChild(ByVal child As ChildRow) As UltraGridRow
        Return Me.GetChild(child, Nothing)
    End Function

    ''' <summary>
    ''' With no band, First and Last span all child bands of the row; with a band, only that child
    ''' band's rows are used, and a band that is not a child gives Nothing. Hidden rows are not
    ''' skipped.
    ''' </summary>
    Public Function GetChild(ByVal child As ChildRow, ByVal band As UltraGridBand) As UltraGridRow
        If Not Me.HasChildRows Then
            Return Nothing
        End If

        Dim childRow As UltraGridRow = Nothing
        Dim childBand As UltraGridChildBand

        Select Case child
            Case Global.Infragistics.Win.UltraWinGrid.ChildRow.First
                If band Is Nothing Then
                    childRow = Me.ChildBands.FirstRow
                Else
                    childBand = Me.ChildBands(band)
                    If childBand IsNot Nothing AndAlso CType(childBand.Rows, DisposableObjectCollectionBase).Count > 0 Then
                        childRow = childBand.Rows(0)
                    End If
                End If
            Case Global.Infragistics.Win.UltraWinGrid.ChildRow.Last
                If band Is Nothing Then
                    childRow = Me.ChildBands.LastRow
                Else
                    childBand = Me.ChildBands(band)
                    If childBand IsNot Nothing AndAlso CType(childBand.Rows, DisposableObjectCollectionBase).Count > 0 Then
                        childRow = childBand.Rows(CType(childBand.Rows, DisposableObjectCollectionBase).Count - 1)
                    End If
                End If
        End Select

        Return childRow
    End Function

    Friend Function GetParentRowInternal() As UltraGridRow
        Return Me.ParentRow
    End Function

    Public Function HasChild() As Boolean
        Return Me.HasChild(CType(Nothing, UltraGridBand))
    End Function

    Public Function HasChild(ByVal band As UltraGridBand) As Boolean
        Return Me.HasChild(band, False)
    End Function

    Public Function HasChild(ByVal excludeHidden As Boolean) As Boolean
        Return Me.HasChild(Nothing, excludeHidden)
    End Function

    ''' <summary>
    ''' Scans the child bands, creating the collection if needed, optionally limited to one band.
    ''' With excludeHidden, rows whose own Hidden is True are skipped; ancestor and band hiding are
    ''' not consulted. The overloads without that flag count hidden rows.
    ''' </summary>
    Public Function HasChild(ByVal band As UltraGridBand, ByVal excludeHidden As Boolean) As Boolean
        If Me.ChildBands Is Nothing Then
            Return False
        End If

        For ci As Integer = 0 To CType(Me.ChildBands, DisposableObjectCollectionBase).Count - 1
            Dim childBand As UltraGridChildBand = Me.ChildBands(ci)

            If band Is Nothing OrElse band Is childBand.Band Then
                For ri As Integer = 0 To CType(childBand.Rows, DisposableObjectCollectionBase).Count - 1
                    Dim row As UltraGridRow = childBand.Rows(ri)

                    If row IsNot Nothing Then
                        If Not excludeHidden OrElse Not row.Hidden Then
                            Return True
                        End If
                    End If
                Next
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' With no band, True for any row that has a parent; otherwise True when some ancestor belongs
    ''' to the given band.
    ''' </summary>
    Public Function HasParent(ByVal band As UltraGridBand) As Boolean
        If Me.ParentRow IsNot Nothing Then
            If band IsNot Nothing Then
                Dim isParentBand As Boolean = band Is Me.ParentRow.Band
                If isParentBand Then
                    Return True
                End If
                Return Me.ParentRow.HasParent(band)
            End If
            Return True
        End If

        Return False
    End Function

    Public Function HasNextSibling() As Boolean
        Return Me.HasNextSibling(False)
    End Function

    ''' <summary>
    ''' This overload skips hidden siblings, unlike the parameterless HasChild overloads.
    ''' </summary>
    Public Function HasNextSibling(ByVal spanBands As Boolean) As Boolean
        Return Me.HasNextSibling(spanBands, True)
    End Function

    ''' <summary>
    ''' Steps forward until it finds a sibling whose HiddenResolved is False or runs out; with rows
    ''' A, B hidden, C, A has a next sibling because C is visible.
    ''' </summary>
    Public Function HasNextSibling(ByVal spanBands As Boolean, ByVal excludeHidden As Boolean) As Boolean
        Dim current As UltraGridRow = Me

        Do
            current = current.GetSibling(SiblingRow.Next, spanBands)
        Loop While excludeHidden AndAlso (current IsNot Nothing AndAlso current.HiddenResolved)

        Return Not (Nothing Is current)
    End Function

    Public Function HasPrevSibling() As Boolean
        Return Me.HasPrevSibling(False)
    End Function

    Public Function HasPrevSibling(ByVal spanBands As Boolean) As Boolean
        Return Me.HasPrevSibling(spanBands, True)
    End Function

    ''' <summary>
    ''' Mirror of HasNextSibling, stepping backwards.
    ''' </summary>
    Public Function HasPrevSibling(ByVal spanBands As Boolean, ByVal excludeHidden As Boolean) As Boolean
        Dim current As UltraGridRow = Me

        Do
            current = current.GetSibling(SiblingRow.Previous, spanBands)
        Loop While excludeHidden AndAlso (current IsNot Nothing AndAlso current.HiddenResolved)

        Return Not (Nothing Is current)
    End Function

    ' A convenience method to do a refresh for an individual row
    '
    Public Sub Refresh()
        Me.Refresh(RefreshRow.RefreshDisplay)
    End Sub

    Public Sub Refresh(ByVal action As RefreshRow)
        Me.Refresh(action, False)
    End Sub

    ' Overload of Refresh that takes in refreshDescendantRows parameter
    ' specifying whether child rows of this row should be refreshed too.
    '
    Public Sub Refresh(ByVal action As RefreshRow, ByVal refreshDescendantRows As Boolean)
        Select Case action
            Case RefreshRow.RefreshDisplay
                Me.InvalidateAll()

            Case RefreshRow.FireInitializeRow
                Me.InvalidateAll()

                ' The grid may be null during deserialization.
                '
                If Me.Layout.Grid IsNot Nothing Then
                    Me.InvokeInitializeRow(True)
                End If
        End Select

        If refreshDescendantRows AndAlso _childBandsCollection IsNot Nothing Then
            _childBandsCollection.RefreshRows(action, True)
        End If
    End Sub

    ' Re-positions the row to account for a change in the value of the sort field.
    ' 
    Public Overridable Sub RefreshSortPosition()
        If Me.IsStillValid AndAlso Me.ParentRow IsNot Nothing AndAlso TypeOf Me.ParentRow Is UltraGridGroupByRow Then
            Dim groupByRow As UltraGridGroupByRow = CType(Me.ParentRow, UltraGridGroupByRow)
            If Not groupByRow.VerifyGroupByRowLocation(Me, True) Then
                groupByRow.Rows.RemoveRowCore(Me, False)
                groupByRow.Rows.NotifyRowCountChanged()
                groupByRow.Rows.TopLevelRowsCollection.AddRowToList(Me)
                Me.ParentCollection.NotifyRowCountChanged()
            End If
        End If

        Me.ParentCollection.RepositionRow(Me)
        Me.Layout.RowScrollRegions.ClearLastSave()
        Me.Layout.RefreshLayout()
    End Sub

    ''' <summary>
    ''' Cells are reloaded after the event so values changed by handlers show up; the flag is
    ''' cleared in Finally so an exception does not leave the row marked as initializing.
    ''' </summary>
    Friend Overridable Sub InvokeInitializeRow(ByVal reinitialize As Boolean)
        If Me.Layout.Grid IsNot Nothing Then
            _initializingRow = True
            Try
                Dim args As InitializeRowEventArgs = New InitializeRowEventArgs(Me, reinitialize)
                Me.Layout.Grid.FireInitializeRow(args)
                Me.ReloadCells()
            Finally
                _initializingRow = False
            End Try
        End If
    End Sub

#Region "Binding position"

    Friend Sub SyncBindingPosition()
        Me.SyncBindingPosition(Nothing)
    End Sub

    ''' <summary>
    ''' Makes this row current at every level of binding, root first. Group-by rows have no position
    ''' of their own and pass the call to their parent. When a stack is given, each data row pushes
    ''' its band's current position before its parent does, so the root's position ends up on top.
    ''' Position-change events are ignored while the grid moves the managers itself.
    ''' </summary>
    Friend Overridable Sub SyncBindingPosition(ByVal positions As Stack)
        If Not TypeOf Me.Layout.Grid Is UltraGrid Then
            Return
        End If

        If TypeOf Me Is UltraGridGroupByRow Then
            If Me.ParentRow IsNot Nothing Then
                Me.ParentRow.SyncBindingPosition(positions)
            End If
            Return
        End If

        If positions IsNot Nothing Then
            positions.Push(_band.BindingManager.Position)
        End If

        If Me.ParentRow IsNot Nothing Then
            ' The previous ignore state is remembered so that nested calls leave it set and only
            ' the outermost call clears it, on success and on failure.
            Dim ignorePositionChange As Boolean = Me.Layout.IgnoreDataSourePositionChange
            Me.Layout.IgnoreDataSourePositionChange = True
            Try
                Me.ParentRow.SyncBindingPosition(positions)
            Catch
                If Not ignorePositionChange Then
                    Me.Layout.IgnoreDataSourePositionChange = False
                End If
                Throw
            End Try
            If Not ignorePositionChange Then
                Me.Layout.IgnoreDataSourePositionChange = False
            End If
        End If

        ' The outer check repeats the group-by test but group-by rows have already returned above,
        ' so only data rows reach this assignment.
        If Not TypeOf Me Is UltraGridGroupByRow AndAlso _band.BindingManager.Position <> Me.ListIndex Then
            Dim ignorePositionChange As Boolean = Me.Layout.IgnoreDataSourePositionChange
            Try
                If Not ignorePositionChange Then
                    Me.Layout.IgnoreDataSourePositionChange = True
                End If
                _band.BindingManager.Position = Me.ListIndex
            Finally
                If Not ignorePositionChange Then
                    Me.Layout.IgnoreDataSourePositionChange = False
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Expects the stack filled by SyncBindingPosition for the same row. Parents are restored
    ''' before this row, so the last-pushed root position is popped first; for a root R and child C,
    ''' Sync(C) pushes C's then R's position and Restore(C) pops R's then C's.
    ''' </summary>
    Friend Sub RestoreBindingPosition(ByVal positions As Stack)
        If Me.ParentRow IsNot Nothing Then
            Me.ParentRow.RestoreBindingPosition(positions)
        End If

        Dim position As Integer = CInt(positions.Pop())
        If _band.BindingManager.Position <> position Then
            _band.BindingManager.Position = position
        End If
    End Sub

#End Region

#Region "Update and CancelUpdate Methods"

    ''' <summary>
    ''' Requires an UltraGrid host; a row with no pending change returns True without events. A
    ''' cancelled BeforeRowUpdate rolls back local edits when the grid's cancel action says so and
    ''' returns False. An active cell editing this row leaves edit mode first so its value is
    ''' committed; then the item's edit is ended, failures are reported through the Error event, and
    ''' AfterRowUpdate follows a successful commit.
    ''' </summary>
    Public Overridable Function Update() As Boolean
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
        If grid Is Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_234"))
        End If

        ' Return if nothing to update
        '
        If Not Me.DataChanged Then
            Return True
        End If

        Dim args As CancelableRowEventArgs

        If grid IsNot Nothing Then
            args = New CancelableRowEventArgs(Me)

            grid.InternalFireEvent(GridEventIds.BeforeRowUpdate, args)

            If args.Cancel Then
                If grid.RowUpdateCancelAction = RowUpdateCancelAction.CancelUpdate Then
                    ' Cancel the row's local changes on cancel.
                    '
                    Me.CancelEditRow()
                End If
                Return False
            End If
        End If

        ' Exit cell edit mode so the value gets committed.
        ' 
        Dim exitCancelled As Boolean
        If Me.Layout IsNot Nothing AndAlso Me.Layout.ActiveCell IsNot Nothing AndAlso Me Is Me.Layout.ActiveCell.Row AndAlso Me.Layout.ActiveCell.IsInEditMode AndAlso Not Me.Layout.ActiveCell.InCommitEditValue Then
            exitCancelled = True
            Me.Layout.ActiveCell.ExitEditModeCore(exitCancelled, False)
        End If

        Dim errInfo As DataErrorInfo
        Dim rowArgs As RowEventArgs
        Try
            Me.EndEditRow()
        Catch ex As Exception
            errInfo = New DataErrorInfo(ex, Nothing, Me, Nothing, DataErrorSource.RowUpdate, StringResources.GetFormattedString("DataErrorRowUpdateUnableToUpdateRow", New Object() {ex.Message}))
            ' protect against the case where the grid is disposed.
            If Me.Layout.Grid IsNot Nothing Then
                grid.InternalFireError(errInfo)
            End If

            Return False
        End Try

        If grid IsNot Nothing Then
            rowArgs = New RowEventArgs(Me)
            grid.InternalFireEvent(GridEventIds.AfterRowUpdate, rowArgs)
        End If
        Return True
    End Function

    ' If DataChanged then roll back to the original values and mark 
    ' the row as not dirty.
    '
    Public Sub CancelUpdate()
        Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

        ' Return if nothing to update
        '
        If Not Me.DataChanged Then
            Return
        End If

        If grid IsNot Nothing Then
            Dim args As CancelableRowEventArgs = New CancelableRowEventArgs(Me)

            grid.InternalFireEvent(GridEventIds.BeforeRowCancelUpdate, args)

            If args.Cancel Then
                Return
            End If
        End If

        ' Do a cancel edit so that the change is undone
        '
        Me.CancelEditRow()
        Me.SetDataChangedState(False)

        If grid IsNot Nothing Then
            grid.InternalFireEvent(GridEventIds.AfterRowCancelUpdate, New RowEventArgs(Me))
        End If

        Me.InvalidateAll()
    End Sub

#End Region

#Region "Removing rows"

    ''' <summary>
    ''' Works on the row passed in rather than on this instance. Ancestors are positioned first;
    ''' False when any level lacks a binding manager, has a negative list index, or did not accept
    ''' the new position.
    ''' </summary>
    Friend Function TrySyncBindingPosition(ByVal row As UltraGridRow) As Boolean
        Dim ancestorRow As UltraGridRow = row.FindActualAncestorRow

        If ancestorRow IsNot Nothing AndAlso Not ancestorRow.TrySyncBindingPosition(ancestorRow) Then
            Return False
        End If

        Dim bindingMgr As BindingManagerBase = row.Band.BindingManager

        If bindingMgr Is Nothing Then
            Return False
        End If

        If row.ListIndex < 0 Then
            Return False
        End If

        If bindingMgr.Position <> row.ListIndex Then
            bindingMgr.Position = row.ListIndex
            Return bindingMgr.Position = row.ListIndex
        End If

        Return True
    End Function

    ''' <summary>
    ''' The band's blocking flags record that this row is being deleted for the duration of the
    ''' removal. The position is read before EndCurrentEdit, whose errors are ignored. The removal
    ''' goes through the binding manager for top-level rows or when ancestors are current, and
    ''' otherwise through the parent collection's binding list directly. Afterwards the scroll row
    ''' count of the row's parent manager is invalidated.
    ''' </summary>
    Friend Sub RemoveFromList()
        Dim bindingMngr As BindingManagerBase = _band.BindingManager

        Dim ignorePosChange As Boolean = Me.Band.Layout.IgnoreDataSourePositionChange

        Try
            ' Set the blocking flag.
            ' 
            Me.Band.BlockingDeleteAddRow = True
            Me.Band.BlockingDeleteRow = Me

            If Me.ParentCollection.TopLevelRowsCollection IsNot Nothing Then
                Me.Band.Layout.IgnoreDataSourePositionChange = True
            End If

            Dim position As Integer = Me.ListIndex

            Try
                bindingMngr.EndCurrentEdit()
            Catch
            End Try

            Try
                ' Keep the position valid when the last item is removed.
                '
                If Not Me.Band.IsBoundToIBindingList _
                        AndAlso bindingMngr.Position >= bindingMngr.Count - 1 _
                        AndAlso bindingMngr.Count - 2 >= 0 Then
                    bindingMngr.Position = bindingMngr.Count - 2
                End If
            Catch
            End Try

            Dim ancestorRow As UltraGridRow = Me.FindActualAncestorRow
            If ancestorRow Is Nothing OrElse ancestorRow.AreAllAncestorsCurrentRows OrElse Me.ParentCollection.BindingList Is Nothing Then
                bindingMngr.RemoveAt(position)
            Else
                CType(Me.ParentCollection.BindingList, IList).RemoveAt(position)
            End If

            If Not ignorePosChange Then
                Me.Band.Layout.IgnoreDataSourePositionChange = False
            End If

            ' A band that is not hooked into list change notifications would not see the removal,
            ' so its top-level rows are rebuilt explicitly.
            If Not Me.Band.HookIntoList AndAlso Me.ParentCollection.TopLevelRowsCollection IsNot Nothing Then
                Me.ParentCollection.TopLevelRowsCollection.RebuildRows()
            End If
        Finally
            ' Reset the blocking flag.
            Me.Band.BlockingDeleteAddRow = False
            Me.Band.BlockingDeleteRow = Nothing

            If Not ignorePosChange Then
                Me.Band.Layout.IgnoreDataSourePositionChange = False
            End If
        End Try

        If Me.ParentChildBand IsNot Nothing Then
            CType(Me.ParentChildBand, IScrollableLayout).ScrollableRowCountManager.InvalidateRowCount()
            Return
        End If

        CType(Me.Layout, IScrollableLayout).ScrollableRowCountManager.InvalidateRowCount()
    End Sub

    ''' <summary>
    ''' Order matters: membership and list checks, a cancelable BeforeRowsDeleted, an optional
    ''' confirmation prompt, then the AllowDelete check, which throws rather than returning False.
    ''' Removal errors raise the Error event and return False; success raises AfterRowsDeleted,
    ''' re-initializes visible indexes and refreshes the layout.
    ''' </summary>
    Public Function Delete() As Boolean
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
        If grid Is Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_235"))
        End If

        ' Check whether the row is still in its collection.
        '
        If Not CType(_parentCollection, DisposableObjectCollectionBase).Contains(Me) Then
            Return False
        End If

        Dim list As IList = _band.List
        If list Is Nothing Then
            Return False
        End If

        Dim deleteArgs As BeforeRowsDeletedEventArgs
        Dim result As DialogResult
        Dim errInfo As DataErrorInfo

        deleteArgs = New BeforeRowsDeletedEventArgs(New UltraGridRow() {Me}, True)

        ' Fire a BeforeRowsDeleted event so any listeners can cancel the 
        ' operation
        grid.InternalFireEvent(GridEventIds.BeforeRowsDeleted, deleteArgs)

        If deleteArgs.Cancel Then
            Return False
        End If

        If deleteArgs.DisplayPromptMsg Then
            ' Prompt the user to confirm the operation
            ' 
            result = MessageBox.Show(StringResources.GetString("DeleteSingleRowPrompt"), StringResources.GetString("DeleteRowsMessageTitle"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result <> DialogResult.Yes Then
                Return False
            End If
        End If

        ' Throw an exception if AllowDelete is false
        If Not _band.AllowDelete Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_236"))
        End If

        Try
            Me.RemoveFromList()

            ' Also remove the row from the selected rows collection.
            '
            If grid IsNot Nothing AndAlso grid.HasSelectedBeenAllocated AndAlso grid.Selected.Rows IsNot Nothing AndAlso CType(grid.Selected.Rows, DisposableObjectCollectionBase).Contains(Me) Then
                grid.Selected.Rows.RemoveRow(Me)
            End If
        Catch e As Exception
            ' Exception can be thrown by underlying BindingManager.
            '
            errInfo = New DataErrorInfo(e, Nothing, Me, Nothing, DataErrorSource.RowDelete, StringResources.GetFormattedString("DataErrorDeleteRowUnableToDelete", New Object() {e.Message}))
            grid.InternalFireError(errInfo)

            Return False
        End Try

        grid.InternalFireEvent(GridEventIds.AfterRowsDeleted, Nothing)

        Me.Layout.RowScrollRegions.InitializeAllVisibleIndexes(False)
        Me.Layout.RefreshLayout()

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Climbs ParentRow to the root; group-by rows count as ancestors.
    ''' </summary>
    Friend Function GetTopLevelAncestor() As UltraGridRow
        If Me.ParentRow Is Nothing Then
            Return Me
        End If
        Return Me.ParentRow.GetTopLevelAncestor()
    End Function

    Public ReadOnly Property IsActiveRow() As Boolean
        Get
            Return _band.Layout.ActiveRow Is Me
        End Get
    End Property

#Region "Appearance resolution"

    Public Sub ResolveRowSelectorAppearance(ByRef appData As AppearanceData)
        Me.ResolveRowSelectorAppearance(appData, CType(77309411327L, AppearancePropFlags))
    End Sub

    ''' <summary>
    ''' Merges the row's own selector appearance, then the band's resolution with the extra flag
    ''' set, then the layout's system colour defaults. Each stage only fills properties still
    ''' requested, and the method returns once RequestedProps reaches zero.
    ''' </summary>
    Public Sub ResolveRowSelectorAppearance(ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags)
        Dim request As New AppearanceMergeRequest(Me.GetType(), requestedProps)

        If _rowSelectorAppearance IsNot Nothing Then
            CType(_rowSelectorAppearance, AppearanceBase).MergeData(appData, request.RequestedProps)

            If request.RequestedProps = 0 Then
                Return
            End If
        End If

        request.ResolveFlag8 = True

        _band.ResolveAppearanceHelper(appData, request)

        If request.RequestedProps <> 0 Then
            _band.Layout.ApplyAppearanceColors(appData, request, SystemColors.Control, SystemColors.WindowFrame, SystemColors.ControlText, False)
        End If
    End Sub

    Public Sub ResolveAppearance(ByRef appData As AppearanceData)
        Me.ResolveAppearance(appData, CType(77309411327L, AppearancePropFlags))
    End Sub

    Public Overridable Sub ResolveAppearance(ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags)
        Me.ResolveAppearance(appData, requestedProps, False)
    End Sub

    ''' <summary>
    ''' Sources are merged in priority order: active row, selected row, the preview area when
    ''' requested (row preview appearance, then the band's), the row's Appearance, the alternate row
    ''' appearance, the band default and finally system colours. Earlier stages win because later
    ''' ones only fill the remaining properties, and each state flag is switched off after its stage
    ''' so it does not leak into the next. The card flag stays on throughout.
    ''' </summary>
    Public Sub ResolveAppearance(ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags, ByVal previewArea As Boolean)
        Dim request As New AppearanceMergeRequest(GetType(UltraGridRow), requestedProps)

        ' Check to see if the row is a card
        If Me.IsCard Then
            request.ResolveFlag6 = True
        End If

        If Me.IsActiveRow Then
            request.ResolveFlag3 = True

            _band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If

            request.ResolveFlag3 = False
        End If

        Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

        If Me.Selected Then
            request.ResolveFlag2 = True

            _band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If

            request.ResolveFlag2 = False
        End If

        ' Preview area specific settings
        '
        If previewArea Then
            If _previewAppearance IsNot Nothing Then
                CType(_previewAppearance, AppearanceBase).MergeData(appData, request.RequestedProps)
                If request.RequestedProps = 0 Then
                    Return
                End If
            End If

            request.ResolveFlag10 = True

            _band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If

            request.ResolveFlag10 = False
        End If

        ' if we have an appearance object use it to get data
        '
        If _appearance IsNot Nothing Then
            CType(_appearance, AppearanceBase).MergeData(appData, request.RequestedProps)

            If request.RequestedProps = 0 Then
                Return
            End If
        End If

        If Me.IsAlternate Then
            request.ResolveFlag1 = True

            _band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If

            request.ResolveFlag1 = False
        End If

        _band.ResolveAppearanceHelper(appData, request)

        _band.Layout.ApplyAppearanceColors(appData, request, SystemColors.Control, SystemColors.WindowFrame, SystemColors.WindowText, False)
    End Sub

    Public Sub ResolveCellAppearance(ByVal column As UltraGridColumn, ByRef appData As AppearanceData)
        Me.ResolveCellAppearance(column, appData, CType(8589934591L, AppearancePropFlags))
    End Sub

    ''' <summary>
    ''' Priority order: edit mode, active cell or row, selection, the cell's appearance, the row's
    ''' CellAppearance, the column, the row's Appearance, the band and layout override slot,
    ''' alternate rows, the band and system colours. When the full default mask is requested for a
    ''' plain cell, the column's cached draw appearance for the selected state is used and any
    ''' result computed is saved back in Finally; every per-cell, per-row or alternate override
    ''' turns the cache off.
    ''' </summary>
    Public Sub ResolveCellAppearance(ByVal column As UltraGridColumn, ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags)
        Me.ResolveCellAppearanceDetailed(column, appData, requestedProps, False, False)
    End Sub

    Friend Sub ResolveCellAppearanceForRow(ByVal column As UltraGridColumn, ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags, ByVal isRowPrintArea As Boolean)
        Me.ResolveCellAppearanceDetailed(column, appData, requestedProps, isRowPrintArea, False)
    End Sub

    Friend Sub ResolveCellAppearanceCore(ByVal column As UltraGridColumn, ByRef appData As AppearanceData, ByRef requestedProps As AppearancePropFlags, ByVal isRowPrintArea As Boolean, ByVal forceSelected As Boolean)
        Dim request As New AppearanceMergeRequest(GetType(UltraGridCell), requestedProps)

        ' Check to see if the row is a card
        '
        If Me.IsCard Then
            request.ResolveFlag6 = True
        End If

        If column IsNot Nothing AndAlso column.IsGroupByColumn Then
            request.ResolveFlag11 = True
        End If

        ' Caching is allowed only for ordinary drawing: not the print area, not forced selection,
        ' and the exact mask the short overload passes.
        Dim useCachedAppearance As Boolean = Not isRowPrintArea AndAlso Not forceSelected AndAlso CLng(requestedProps) = 8589934591L

        Dim cell As UltraGridCell = Nothing
        If _cells IsNot Nothing AndAlso _cells.HasCell(column) Then
            cell = _cells(column)
        End If

        If cell IsNot Nothing AndAlso cell.IsInEditMode Then
            request.ResolveFlag7 = True
            Me.Band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If
            request.ResolveFlag7 = False

            ' If that property is still requested after the edit-mode stage, the gradient style is
            ' set here and the property removed from the request, so no later source can supply
            ' it.
            If 0L <> (268435456L And CLng(request.RequestedProps)) Then
                appData.BackGradientStyle = CType(1, GradientStyle)
                request.RequestedProps = request.RequestedProps And Not CType(268435456L, AppearancePropFlags)
            End If

            useCachedAppearance = False
        End If

        ' The active-row state also applies to cells whose own cell is not active; the print area
        ' uses its own flag instead of the active-row flag.
        If (cell IsNot Nothing AndAlso cell.IsActiveCell) OrElse Me.IsActiveRow Then
            If cell IsNot Nothing Then
                request.ResolveFlag4 = cell.IsActiveCell
            End If

            If isRowPrintArea Then
                request.ResolveFlag9 = True
            Else
                request.ResolveFlag3 = Me.IsActiveRow
                request.ResolveFlag9 = False
            End If

            Me.Band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If

            request.ResolveFlag4 = False
            request.ResolveFlag3 = False

            useCachedAppearance = False
        End If

        Dim isSelected As Boolean = False
        ' A cell counts as selected when forced, or when the cell, the row or the column header is
        ' selected; the same flag picks which cached draw appearance is used.
        If forceSelected OrElse (cell IsNot Nothing AndAlso cell.Selected) OrElse Me.Selected OrElse column.Header.Selected Then
            isSelected = True
            request.ResolveFlag2 = True
            Me.Band.ResolveAppearanceHelper(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If
            request.ResolveFlag2 = False
        End If

        If cell IsNot Nothing AndAlso cell.HasAppearance Then
            CType(cell.Appearance, AppearanceBase).MergeData(appData, request.RequestedProps)
            If request.RequestedProps = 0 Then
                Return
            End If
            useCachedAppearance = False
        End If

        If cell Is Nothing AndAlso column.HasValueList Then
            cell = Me.Cells(column)
        End If

        If Me.HasCellAppearance Then
            CType(_cellAppearance, AppearanceBase).MergeData(appData, request.RequestedProps)
            If request.RequestedProps = 0 Then
                Return
            End If
            useCachedAppearance = False
        End If

        If useCachedAppearance AndAlso Me.HasAppearance Then
            useCachedAppearance = False
        End If

        ' An alternate row with an alternate appearance defined on the band or layout override
        ' cannot share the column's cached appearance.
        If useCachedAppearance AndAlso Me.IsAlternate Then
            If _band.HasOverride AndAlso _band.Override.HasRowAlternateAppearance Then
                useCachedAppearance = False
            ElseIf Me.Layout.HasOverride AndAlso Me.Layout.Override.HasRowAlternateAppearance Then
                useCachedAppearance = False
            End If
        End If

        If useCachedAppearance AndAlso column.TryMergeDrawAppearance(isSelected, appData, request) Then
            Return
        End If

        Try
            column.MergeAppearanceForRequest(appData, request)
            If request.RequestedProps = 0 Then
                Return
            End If

            ' One property is removed from the request while the row Appearance is merged and
            ' added back afterwards, so that property is not taken from the row Appearance for
            ' cells.
            If Not isRowPrintArea AndAlso Me.HasAppearance Then
                Dim removedFlag As Boolean = False
                If 0L <> (CLng(request.RequestedProps) And 4096L) Then
                    removedFlag = True
                    request.RequestedProps = request.RequestedProps And Not CType(4096L, AppearancePropFlags)
                End If

                CType(Me.Appearance, AppearanceBase).MergeData(appData, request.RequestedProps)

                If removedFlag Then
                    request.RequestedProps = request.RequestedProps Or CType(4096L, AppearancePropFlags)
                End If

                If request.RequestedProps = 0 Then
                    Return
                End If
            End If

            Me.Band.ApplyPropertyFromBandOrLayout(appData, request, CType(2, UltraGridOverride.AppearanceSlot))
            Me.Band.Layout.MergeOverrideAppearance(appData, request, CType(2, UltraGridOverride.AppearanceSlot))

            If Not isRowPrintArea Then
                If Me.IsAlternate Then
                    request.ResolveFlag1 = True
                    Me.Band.ResolveAppearanceHelper(appData, request)
                    If request.RequestedProps = 0 Then
                        Return
                    End If
                    request.ResolveFlag1 = False
                End If

                Me.Band.ResolveAppearanceHelper(appData, request)
                Me.Band.Layout.ApplyAppearanceColors(appData, request, SystemColors.Window, SystemColors.WindowFrame, SystemColors.WindowText, False)
            End If
        Finally
            If useCachedAppearance Then
                column.SaveDrawAppearance(isSelected, appData)
            End If
        End Try
    End Sub

    Friend Sub ResolveCellAppearanceDetailed(ByVal column As UltraGridColumn, ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags, ByVal isRowPrintArea As Boolean, ByVal forceSelected As Boolean)
        Me.ResolveCellAppearanceCore(column, appData, requestedProps, isRowPrintArea, forceSelected)
    End Sub

#End Region

    Public ReadOnly Property IsAddRow() As Boolean
        Get
            Return _isAddRow
        End Get
    End Property

    ' Always make sure we manage the blocking add row of the band.
    '
    Friend Sub SetAddRowState(ByVal value As Boolean)
        _isAddRow = value

        If _isAddRow Then
            Me.Band.SetBlockingAddRow(Me)
        End If
    End Sub

    ''' <summary>
    ''' Skipped while the grid is in InitializeLayout or the layout is initializing its sub-items;
    ''' otherwise InitializeRow is re-raised as a reinitialization.
    ''' </summary>
    Friend Sub EnsureInitialized()
        If Me.Layout.Grid.InInitializeLayout Then
            Return
        End If

        If Not Me.Layout.InitializingAllSubItems Then
            Me.InvokeInitializeRow(True)
        End If
    End Sub

    ''' <summary>
    ''' Routes a sub-object change by its source. Changes from Appearance or CellAppearance bump the
    ''' layout's cell child element version; the first two property ids checked cause a full layout
    ''' refresh and the next four only invalidate the row's regions. Each source is then re-raised
    ''' under its own property id.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        If propChange.Source Is _cells Then
            MyBase.NotifyPropChange(PropertyIds.Cells, propChange)
            Return
        End If

        If propChange.Source Is _appearance OrElse propChange.Source Is _cellAppearance Then
            Me.Band.Layout.IncrementCellChildElementsVersion()

            If propChange.FindPropId(CType(4, AppearancePropIds)) IsNot Nothing OrElse propChange.FindPropId(CType(9, AppearancePropIds)) IsNot Nothing Then
                _band.Layout.RefreshLayoutWithFlag(True)
            ElseIf propChange.FindPropId(CType(7, AppearancePropIds)) IsNot Nothing OrElse propChange.FindPropId(CType(8, AppearancePropIds)) IsNot Nothing OrElse propChange.FindPropId(CType(6, AppearancePropIds)) IsNot Nothing OrElse propChange.FindPropId(CType(5, AppearancePropIds)) IsNot Nothing Then
                Me.InvalidateRegions(True)
            End If

            If _cellAppearance Is propChange.Source Then
                MyBase.NotifyPropChange(PropertyIds.CellAppearance, propChange)
                Return
            End If

            MyBase.NotifyPropChange(PropertyIds.Appearance, propChange)
            Return
        End If

        If _rowSelectorAppearance Is propChange.Source Then
            MyBase.NotifyPropChange(PropertyIds.RowSelectorAppearance, propChange)
            Return
        End If

        If _previewAppearance Is propChange.Source Then
            MyBase.NotifyPropChange(PropertyIds.RowPreviewAppearance, propChange)
            Return
        End If
    End Sub

#Region "GridPositions / Metrics"

    ''' <summary>
    ''' Vertical offset from the top of the row to a level's top; the row border width is added
    ''' unless forBordersOnly. A level at or beyond the level count gives just that border part, and
    ''' level offsets apply only to multi-level bands that display groups.
    ''' </summary>
    Friend Function GetBorderOffset(ByVal level As Integer, ByVal forBordersOnly As Boolean) As Integer
        Dim returnHeight As Integer = 0

        Dim totalLevels As Integer = Me.Band.LevelCount
        Dim rowBorder As UIElementBorderStyle = Me.Band.BorderStyleRowResolved

        If Not forBordersOnly Then
            returnHeight += Me.Layout.GetBorderWidth(rowBorder)
        End If

        If level >= totalLevels Then
            Return returnHeight
        End If

        If totalLevels > 1 AndAlso Me.Band.GroupsDisplayed Then
            returnHeight += Me.GetLevelOffset(level)
        End If

        Return returnHeight
    End Function

    ''' <summary>
    ''' BaseHeight less the top and bottom row borders.
    ''' </summary>
    Private ReadOnly Property HeightInsideRowBorders() As Integer
        Get
            Dim cellsHeight As Integer = Me.BaseHeight
            Dim rowBorder As UIElementBorderStyle = Me.Band.BorderStyleRowResolved
            Dim rowBorderThickness As Integer = Me.Layout.GetBorderWidth(rowBorder)
            cellsHeight -= rowBorderThickness * 2

            Return cellsHeight
        End Get
    End Property

    ' Takes auto-preview into account.
    '
    Friend Function GetHeightForLevel(ByVal level As Integer) As Integer
        Dim cellsHeight As Integer = Me.HeightInsideRowBorders

        If Me.AutoPreviewEnabled Then
            cellsHeight -= Me.AutoPreviewHeight
        End If

        Dim totalLevels As Integer = Me.Band.LevelCount

        If level >= totalLevels Then
            Return cellsHeight
        End If

        If totalLevels > 1 AndAlso Me.Band.GroupsDisplayed Then
            Dim currentLevelTopOffset As Integer = Me.GetLevelOffset(level)
            If level = totalLevels - 1 Then
                cellsHeight -= currentLevelTopOffset
            Else
                Dim nextLevelTopOffset As Integer = Me.GetLevelOffset(level + 1)
                cellsHeight = nextLevelTopOffset - currentLevelTopOffset

                ' Get rid of one of the common borders so that the level lines don't show up thick.
                '
                If _band.CellSpacingResolved = 0 AndAlso Me.Layout.IsBorderStyleDrawable(_band.BorderStyleCellResolved) Then
                    cellsHeight += 1
                End If
            End If
        End If

        Return cellsHeight
    End Function

    ''' <summary>
    ''' Offset = available × level \ levelCount, minus one when borders are shared, so 60 pixels
    ''' over 3 levels gives 19 for level 1 and 39 for level 2; level 0 and below give 0.
    ''' </summary>
    Private Function GetLevelOffset(ByVal level As Integer) As Integer
        If level < 1 Then
            Return 0
        End If

        Dim levCount As Integer = Me.Band.LevelCount

        Dim avail As Integer = Me.HeightInsideRowBorders
        ' This will account for auto-preview area.
        If Me.AutoPreviewEnabled Then
            avail -= Me.AutoPreviewHeight
        End If

        Dim offset As Integer = (avail * level) \ levCount
        If level > 0 AndAlso offset > 1 AndAlso _band.CellSpacingResolved = 0 AndAlso Me.Layout.IsBorderStyleDrawable(_band.BorderStyleCellResolved) Then
            offset -= 1
        End If

        Return offset
    End Function

    Friend ReadOnly Property Layout() As UltraGridLayout
        Get
            Return _band.Layout
        End Get
    End Property

    ''' <summary>
    ''' Spacing before, height and spacing after, as used when stacking rows vertically.
    ''' </summary>
    Friend Overridable ReadOnly Property TotalHeight() As Integer
        Get
            Return Me.RowSpacingBeforeResolved + Me.BaseHeight + Me.RowSpacingAfterResolved
        End Get
    End Property

    ''' <summary>
    ''' Number of scrollable rows before this one, counted by the scroll row count manager and
    ''' cached until the layout's scroll-row position version changes.
    ''' </summary>
    Friend ReadOnly Property ScrollPosition() As Integer
        Get
            ' refresh our scroll position if it is dirty
            If _scrollPositionVersion <> Me.Layout.ScrollRowPositionVersion Then
                _scrollPosition = CType(Me, IScrollableLayout).ScrollableRowCountManager.CountRowsBefore()

                ' update our version
                _scrollPositionVersion = Me.Layout.ScrollRowPositionVersion
            End If

            Return _scrollPosition
        End Get
    End Property

    ''' <summary>
    ''' Dirty when the band's major version is ahead of the row's, or, under synchronized sizing,
    ''' when the synchronized version differs or the band itself is flagged dirty. Both comparisons
    ''' use the single version stamped by InitializeRowHeight.
    ''' </summary>
    Protected ReadOnly Property IsRowHeightDirty() As Boolean
        Get
            If _band.MajorRowHeightVersion > _rowHeightVersion Then
                Return True
            End If

            If _band.RowSizingResolved = RowSizing.Sychronized AndAlso _band.SynchronizedRowHeightVersion <> _rowHeightVersion Then
                Return True
            End If

            If _band.IsRowHeightDirty AndAlso _band.RowSizingResolved = RowSizing.Sychronized Then
                Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Resets _baseHeight from the band's resolved row height minus spacing and padding on both
    ''' sides, so 24 with spacing 1 and padding 2 gives 18. An explicitly changed height is kept
    ''' unless sizing is synchronized, which also clears the changed flag so the shared height wins.
    ''' </summary>
    Private Sub InitializeRowHeight()
        Dim resetBaseHeight As Boolean = True

        ' If the height of the row was changed, don't reset the base height
        ' unless the row sizing is synchronized.
        ' 
        If Me.Band.RowSizingResolved <> RowSizing.Sychronized Then
            If _heightChanged Then
                resetBaseHeight = False
            End If
        Else
            _heightChanged = False
        End If

        If resetBaseHeight Then
            _baseHeight = _band.RowHeightResolved - 2 * (_band.CellSpacingResolved + _band.CellPaddingResolved)
        End If

        _rowHeightVersion = _band.SynchronizedRowHeightVersion
    End Sub

    ''' <summary>
    ''' Takes the tallest column: for each visible, non-chaptered column the height starts from its
    ''' image and editor, then text is measured at the column width less spacing, padding and image
    ''' width; empty multi-line cells measure a sample string. Multi-line text is capped at font
    ''' height × the band's maximum auto lines, and row and cell borders are added on both sides.
    ''' With font height 13, 3 lines, text measuring 65 and 1-pixel borders, the cap gives 39,
    ''' borders make 43, and the second cap under auto sizing brings it back to 39.
    ''' </summary>
    Friend Overridable Function CalculateAutoRowHeight() As Integer
        If Me.Band Is Nothing OrElse Me.Band.Columns Is Nothing Then
            Return 0
        End If

        Dim maxHeight As Integer = 0

        Dim tempGraphics As Graphics = DrawUtility.CreateReferenceGraphics(CType(Me.Band.Layout.Grid, Control))
        For columnIndex As Integer = 0 To CType(Me.Band.Columns, DisposableObjectCollectionBase).Count - 1
            Dim column As UltraGridColumn = Me.Band.Columns(columnIndex)
            If column IsNot Nothing AndAlso Not column.Hidden AndAlso Not column.IsChaptered Then
                Dim maxLinesHeight As Integer = 0
                Dim appData As AppearanceData
                appData = New AppearanceData()
                Dim cellAppDataFlags As AppearancePropFlags = CType(8589934591L, AppearancePropFlags)

                Me.ResolveCellAppearance(column, appData, cellAppDataFlags)

                Dim additionalTextWidth As Integer = 2 * (column.Band.CellSpacingResolved + column.Band.CellPaddingResolved)

                ' The image size influences the overall minimum height.
                '
                Dim imageDimension As Size = Size.Empty
                Dim cellHeight As Integer = 0
                Dim image As Image

                If appData.Image IsNot Nothing Then
                    image = appData.GetImage(If(Me.Band.Layout.Grid IsNot Nothing, Me.Band.Layout.Grid.ImageList, Nothing))

                    If image IsNot Nothing Then
                        imageDimension = image.Size
                    End If

                    If imageDimension.Height = 0 Then
                        imageDimension = Me.Band.Layout.SizeOfImages
                    End If

                    ' The image shares the cell width with the text, so its width plus 4 pixels is
                    ' taken from the text width.
                    additionalTextWidth += imageDimension.Width + 4
                    cellHeight = imageDimension.Height
                End If

                Dim cellEditor As EmbeddableEditorBase = column.Editor
                Dim editorSize As Size

                If cellEditor IsNot Nothing Then
                    editorSize = cellEditor.GetSize(CType(column.EditorOwnerInfo, EmbeddableEditorOwnerBase), Me, False, True, False)
                    cellHeight = Math.Max(cellHeight, editorSize.Height)
                End If

                ' Width 100 with spacing 1 and padding 2 gives 94, but never less than the
                ' column's minimum width.
                Dim preferredWidth As Integer = Math.Max(column.MinWidth, column.Width - additionalTextWidth)

                If tempGraphics IsNot Nothing AndAlso Me.Band.Layout.Grid IsNot Nothing Then
                    Dim boundFont As Font = CType(Me.Band.Layout.Grid, Control).Font
                    Dim fontFromCellApp As Font = appData.CreateFont(CType(Me.Band.Layout.Grid, Control).Font)

                    If fontFromCellApp IsNot Nothing Then
                        boundFont = fontFromCellApp
                    End If

                    Dim fontHeight As Integer = boundFont.Height

                    If column.IsCellMultiLine Then
                        ' Obey the band's maximum number of auto-sized lines.
                        maxLinesHeight = fontHeight * column.Band.RowSizingAutoMaxLinesResolved
                        Dim cellText As String = Me.GetCellText(column)
                        If cellText Is Nothing OrElse cellText.Length <= 0 Then
                            cellText = "ghW"
                        End If

                        Dim format As StringFormat = New StringFormat(StringFormat.GenericDefault)
                        format.FormatFlags = format.FormatFlags And Not StringFormatFlags.NoWrap
                        format.Trimming = StringTrimming.Word

                        Dim textSize As Size = Size.Ceiling(tempGraphics.MeasureString(cellText, boundFont, preferredWidth))
                        cellHeight = Math.Max(cellHeight, textSize.Height)

                        ' Dispose of the string format object.
                        '
                        If format IsNot Nothing Then
                            format.Dispose()
                        End If
                        format = Nothing

                        If maxLinesHeight > 0 Then
                            cellHeight = Math.Min(cellHeight, maxLinesHeight)
                        End If
                    Else
                        cellHeight = Math.Max(cellHeight, fontHeight)
                    End If

                    If fontFromCellApp IsNot Nothing Then
                        fontFromCellApp.Dispose()
                    End If
                    fontFromCellApp = Nothing
                End If

                cellHeight += 2 * Me.Band.Layout.GetBorderWidth(Me.Band.BorderStyleRowResolved)
                cellHeight += 2 * Me.Band.Layout.GetBorderWidth(Me.Band.BorderStyleCellResolved)

                ' Under auto sizing the border-inclusive height is capped again, so the line limit
                ' is the final bound.
                If maxLinesHeight > 0 Then
                    If RowSizing.AutoFixed = Me.Band.RowSizingResolved OrElse RowSizing.AutoFree = Me.Band.RowSizingResolved Then
                        cellHeight = Math.Min(cellHeight, maxLinesHeight)
                    End If
                End If

                If maxHeight < cellHeight Then
                    maxHeight = cellHeight
                End If
            End If
        Next

        ' done with graphics object
        If tempGraphics IsNot Nothing Then
            tempGraphics.Dispose()
        End If
        tempGraphics = Nothing

        Return maxHeight
    End Function

    ''' <summary>
    ''' The row's hide flag overrides the band; AutoPreviewHeight itself checks only the band, so
    ''' callers combine both.
    ''' </summary>
    Public ReadOnly Property AutoPreviewEnabled() As Boolean
        Get
            ' A way to disable auto-preview on a per row basis.
            '
            If _autoPreviewHidden Then
                Return False
            End If

            Return _band.AutoPreviewEnabled
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the base height when dirty and, for auto-sized bands, measures once until the next
    ''' dirty state; measurement can only grow _baseHeight. The result adds spacing and padding on
    ''' both sides and the preview area: base 18, spacing 1, padding 2 and no preview give 24.
    ''' </summary>
    Private ReadOnly Property HeightIncludingPadding() As Integer
        Get
            Dim rowHeightDirty As Boolean = False

            If Me.IsRowHeightDirty Then
                Me.InitializeRowHeight()
                rowHeightDirty = True
            End If

            ' Calculating the height is lazy.
            '
            Dim autoHeight As Integer
            If rowHeightDirty OrElse Not _baseHeightDetermined Then
                If _band.RowSizingResolved = RowSizing.AutoFree OrElse _band.RowSizingResolved = RowSizing.AutoFixed Then
                    autoHeight = Me.CalculateAutoRowHeight()

                    If autoHeight > 0 Then
                        _baseHeight = Math.Max(_baseHeight, autoHeight)
                    End If
                    _baseHeightDetermined = True
                End If
            End If

            Dim totalHeight As Integer = _baseHeight + 2 * (_band.CellSpacingResolved + _band.CellPaddingResolved)

            If Me.AutoPreviewEnabled Then
                totalHeight += Me.AutoPreviewHeight
            End If

            Return totalHeight
        End Get
    End Property

    ''' <summary>
    ''' For free and auto sizing the grid font height is scaled by the resolved row font size
    ''' against the grid font size, so height 13 at 8.25pt becomes 26 for a 16.5pt row font, and is
    ''' never below the band's default row height. Fixed and synchronized sizing use the band
    ''' default. The auto-preview height is added in both cases.
    ''' </summary>
    Friend Overridable ReadOnly Property MinRowHeight() As Integer
        Get
            Dim heightType As RowSizing = Me.Band.RowSizingResolved
            Dim rowHeight As Integer = 0
            Dim rowAppData As AppearanceData
            Dim fontHeight As Integer

            Select Case heightType
                Case RowSizing.Free, RowSizing.AutoFixed, RowSizing.AutoFree
                    ' calculate a min row height based on the font 
                    rowAppData = New AppearanceData()
                    Me.ResolveAppearance(rowAppData, CType(65011720L, AppearancePropFlags))
                    fontHeight = CType(_band.Layout.Grid, Control).Font.Height
                    If rowAppData.HasFontData AndAlso rowAppData.FontData.SizeInPoints > 0.0F Then
                        fontHeight = CInt(Fix(fontHeight * rowAppData.FontData.SizeInPoints / CType(_band.Layout.Grid, Control).Font.SizeInPoints))
                    End If
                    fontHeight = Math.Max(fontHeight, Me.Band.GetDefaultRowHeight())
                    rowHeight = fontHeight
                Case Else
                    rowHeight = Me.Band.GetDefaultRowHeight()
            End Select

            rowHeight += Me.AutoPreviewHeight
            Return rowHeight
        End Get
    End Property

    ''' <summary>
    ''' Zero when the band has auto-preview off or the description is empty. The description is
    ''' measured at the band's row cell area width with the preview font, kept between one line and
    ''' the band's maximum preview lines, then 2 pixels and two row borders are added: line height
    ''' 15, 3 lines and text measuring 60 give 45 + 2 + 2 = 49.
    ''' </summary>
    Public Overridable ReadOnly Property AutoPreviewHeight() As Integer
        Get
            If Not _band.AutoPreviewEnabled Then
                Return 0
            End If

            Dim desc As String = Me.Description

            ' Descriptions get truncated at the band's width.
            If desc IsNot Nothing AndAlso desc.Length > 0 Then
                Dim context As AppearanceData
                context = New AppearanceData()

                Me.ResolveAppearance(context, CType(65011720L, AppearancePropFlags), True)

                Dim workFont As Font = CType(_band.Layout.Grid, Control).Font
                Dim newHeightFont As Font = Nothing

                If context.HasFontData Then
                    newHeightFont = context.CreateFont(workFont)
                    If newHeightFont IsNot Nothing Then
                        workFont = newHeightFont
                    End If
                End If

                Dim tmpGrafObj As Graphics = DrawUtility.CreateReferenceGraphics(CType(Me.Layout.Grid, Control))

                ' get size of text
                Dim extent As Size = tmpGrafObj.MeasureString(desc, workFont, _band.GetExtent(BandOrigin.RowCellArea)).ToSize()

                ' get size of line height
                Dim lineHeight As Size = tmpGrafObj.MeasureString("lg", workFont).ToSize()

                Dim maxHeight As Integer = lineHeight.Height * Me.Band.AutoPreviewMaxLines

                tmpGrafObj.Dispose()

                If newHeightFont IsNot Nothing Then
                    newHeightFont.Dispose()
                End If

                ' can't surpass the max height
                Dim previewHeight As Integer = Math.Max(lineHeight.Height, extent.Height)
                previewHeight = Math.Min(maxHeight, previewHeight)

                previewHeight += 2 + 2 * Me.Layout.GetBorderWidth(Me.Band.BorderStyleRowResolved)

                Return previewHeight
            End If

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' The larger of the padded height and the minimum height. In multi-row tier view styles a
    ''' child row with no visible previous sibling and no next sibling across bands also takes its
    ''' parent's height if that is larger.
    ''' </summary>
    Friend Overridable ReadOnly Property BaseHeight() As Integer
        Get
            Dim result As Integer = Me.HeightIncludingPadding
            Dim minHeight As Integer = Me.MinRowHeight
            Dim rowHeight As Integer = Math.Max(result, minHeight)

            If Me.ParentRow IsNot Nothing Then
                ' In multi-row tiers the row at the start of a tier uses the
                ' parent row's height if it's larger.
                '
                Dim vs As GridScrollEngine = _band.Layout.ViewStyleImpl

                If vs IsNot Nothing AndAlso vs.HasMultiRowTiers AndAlso Not Me.HasPrevSibling(True) AndAlso Not Me.HasNextSiblingSpanningBands(True) Then
                    result = Me.ParentRow.BaseHeight
                    rowHeight = Math.Max(rowHeight, result)
                End If
            End If

            Return rowHeight
        End Get
    End Property

    ' In multi-row tier layouts all the rows in a tier need to be the same
    ' height, so propagate the height to the rows before this row.
    '
    Friend Sub PropagateHeightToParent(ByVal height As Integer)
        Dim vs As GridScrollEngine = _band.Layout.ViewStyleImpl

        If Not vs.HasMultiRowTiers Then
            Return
        End If

        If Not _synchronizing AndAlso Me.HeightIncludingPadding <> height Then
            _synchronizing = True

            Try
                _band.SetRowHeight(Me, height, False)
            Catch
                Throw
            End Try

            _synchronizing = False
        End If

        ' process the rows at the beginning of this tier
        If Me.ParentRow IsNot Nothing AndAlso Not Me.HasPrevSibling(False, True) AndAlso Not Me.HasPrevSiblingSpanningBands(True) Then
            Me.ParentRow.PropagateHeightToParent(height)
        End If
    End Sub

    ''' <summary>
    ''' The downward counterpart: after resizing itself the row passes the height to its first
    ''' child, and only while the row is expanded and has child rows.
    ''' </summary>
    Friend Sub PropagateHeightToChildren(ByVal height As Integer)
        Dim vs As GridScrollEngine = _band.Layout.ViewStyleImpl

        If Not vs.HasMultiRowTiers Then
            Return
        End If

        If Not _synchronizing AndAlso Me.HeightIncludingPadding <> height Then
            _synchronizing = True

            Try
                _band.SetRowHeight(Me, height, False)
            Catch
                Throw
            End Try

            _synchronizing = False
        End If

        ' Pass it down to the first child row.
        '
        If Me.IsExpanded AndAlso Me.HasChildRows Then
            Dim topChild As UltraGridRow = Me.GetChild(ChildRow.First)
            If topChild IsNot Nothing Then
                topChild.PropagateHeightToChildren(height)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expands from the root down and returns False when an ancestor stays collapsed, either
    ''' because a Before event cancelled or because it is not expandable.
    ''' </summary>
    Public Function ExpandAncestors() As Boolean
        If Me.ParentRow Is Nothing Then
            Return True
        End If

        If Not Me.ParentRow.ExpandAncestors() Then
            Return False
        End If

        If Not Me.ParentRow.IsExpanded Then
            Me.ParentRow.Expanded = True
        End If

        Return Me.ParentRow.IsExpanded
    End Function

    ' Gets the lowest common ancestor of the two rows.
    '
    Friend Function FindCommonAncestor(ByVal row As UltraGridRow) As UltraGridRow
        Dim descendant As UltraGridRow
        Dim ancestor As UltraGridRow = Me
        While ancestor IsNot Nothing
            descendant = row
            While descendant IsNot Nothing
                If descendant Is ancestor Then
                    Return ancestor
                End If
                descendant = descendant.ParentRow
            End While
            ancestor = ancestor.ParentRow
        End While
        Return Nothing
    End Function

    Friend Sub SetBaseHeight(ByVal height As Integer)
        Me.SetBaseHeightCore(height, True)
    End Sub

    ''' <summary>
    ''' Re-entrant calls return at once. Non-synchronized sizing marks the height as explicitly
    ''' changed even when the value is unchanged. A new value is clamped to MinRowHeight and stored
    ''' without spacing, padding and preview: 30 with spacing 1, padding 2 and no preview stores 24.
    ''' Propagation to parent and children runs either way.
    ''' </summary>
    Friend Sub SetBaseHeightCore(ByVal height As Integer, ByVal notifyChanged As Boolean)
        If _settingHeight Then
            Return
        End If

        _settingHeight = True

        If Me.Band.RowSizingResolved <> RowSizing.Sychronized Then
            _heightChanged = True
        End If

        If height <> Me.HeightIncludingPadding Then
            If height < Me.MinRowHeight Then
                height = Me.MinRowHeight
            End If

            _baseHeight = height - 2 * (_band.CellSpacingResolved + _band.CellPaddingResolved)

            If Me.AutoPreviewEnabled Then
                _baseHeight -= Me.AutoPreviewHeight
            End If

            If notifyChanged Then
                MyBase.NotifyPropChange(PropertyIds.Height)
            End If
        End If

        If Me.ParentRow IsNot Nothing Then
            Me.PropagateHeightToParent(Me.HeightIncludingPadding)
        End If

        Me.PropagateHeightToChildren(Me.HeightIncludingPadding)

        _settingHeight = False
    End Sub

#End Region

    Friend Overrides ReadOnly Property SelectChangeType() As PhaseKind
        Get
            Return CType(0, PhaseKind)
        End Get
    End Property

#Region "Keyboard scrolling methods"

    Friend Function HasNextSiblingSpanningBands(ByVal excludeHidden As Boolean) As Boolean
        Return Me.HasNextSiblingCore(excludeHidden, False)
    End Function

    ''' <summary>
    ''' Spans bands in every case; the two flags only control skipping hidden rows and card bands.
    ''' </summary>
    Friend Function HasNextSiblingCore(ByVal excludeHidden As Boolean, ByVal excludeCardBands As Boolean) As Boolean
        Dim current As UltraGridRow = Me

        Do
            current = current.GetSibling(SiblingRow.Next, True, excludeCardBands)
        Loop While excludeHidden AndAlso (current IsNot Nothing AndAlso current.HiddenResolved)

        Return Not (Nothing Is current)
    End Function

    Friend Function HasPrevSiblingSpanningBands(ByVal excludeHidden As Boolean) As Boolean
        Return Me.HasPrevSiblingCore(excludeHidden, False)
    End Function

    Friend Function HasPrevSiblingCore(ByVal excludeHidden As Boolean, ByVal excludeCardBands As Boolean) As Boolean
        Dim current As UltraGridRow = Me

        Do
            current = current.GetSibling(SiblingRow.Previous, True, excludeCardBands)
        Loop While excludeHidden AndAlso (current IsNot Nothing AndAlso current.HiddenResolved)

        Return Not (Nothing Is current)
    End Function

    Friend Function GetPreviousVisibleRow() As UltraGridRow
        Return Me.FindPreviousVisibleRow(True, False, True)
    End Function

    ''' <summary>
    ''' A hidden row whose count manager reports no scrollable rows gives Nothing at once. With
    ''' excludeHidden False a visible row returns itself. Otherwise later siblings are scanned,
    ''' across child bands only for child rows, and when none is visible the search climbs to the
    ''' parent with excludeHidden False, so a visible parent can be the answer.
    ''' </summary>
    Friend Function FindNextVisibleRow(ByVal spanBands As Boolean, ByVal excludeHidden As Boolean, ByVal climbToParent As Boolean) As UltraGridRow
        ' Infinite loop prevention.
        '
        If Me.HiddenResolved Then
            Dim rcm As ScrollableRowCountManager = Me.ParentRowCountManager.ScrollableRowCountManager
            If rcm.ScrollableRowCount < 1 Then
                Return Nothing
            End If
        End If

        If Not excludeHidden AndAlso Not Me.HiddenResolved Then
            Return Me
        End If

        If Not _band.HiddenResolved Then
            If Me.ParentRow Is Nothing OrElse Not Me.ParentRow.HiddenResolved Then
                Dim nextSibling As UltraGridRow = Me
                Dim spanSiblingBands As Boolean = If(Me.ParentRow Is Nothing, False, spanBands)

                While nextSibling IsNot Nothing
                    nextSibling = nextSibling.GetSibling(SiblingRow.Next, spanSiblingBands)

                    If nextSibling IsNot Nothing AndAlso Not nextSibling.HiddenResolved Then
                        Return nextSibling
                    End If
                End While
            End If
        End If

        If Me.ParentRow IsNot Nothing Then
            If spanBands Then
                If climbToParent AndAlso Not Me.ParentRow.Band.HiddenResolved Then
                    Return Me.ParentRow.FindNextVisibleRow(spanBands, False, climbToParent)
                End If
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' True for a root-level row with no visible previous sibling.
    ''' </summary>
    Friend Function IsTopLevelFirstRow() As Boolean
        If Me.ParentRow IsNot Nothing OrElse Me.HasPrevSibling(False, True) Then
            Return False
        End If
        Return True
    End Function

    Friend Function GetNextVisibleRow() As UltraGridRow
        Return Me.FindNextVisibleRowInTree(False)
    End Function

    ''' <summary>
    ''' Pre-order step: the first visible child of an expanded visible row, then the next visible
    ''' sibling across bands, then the parent's next visible sibling. Only one ancestor level is
    ''' consulted, so deeper subtrees may end with Nothing.
    ''' </summary>
    Friend Function FindNextVisibleRowInTree(ByVal skipChildren As Boolean) As UltraGridRow
        Dim nextRow As UltraGridRow = Nothing

        ' First try the children of an expanded row.
        If Not skipChildren AndAlso Me.Expanded AndAlso Not Me.HiddenResolved Then
            nextRow = Me.GetChild(ChildRow.First)
            While nextRow IsNot Nothing AndAlso nextRow.HiddenResolved
                nextRow = nextRow.GetSibling(SiblingRow.Next, True, False)
            End While
        End If

        ' Then the siblings.
        If nextRow Is Nothing OrElse nextRow.HiddenResolved Then
            nextRow = Me.GetSibling(SiblingRow.Next, True, False)
            While nextRow IsNot Nothing AndAlso nextRow.HiddenResolved
                nextRow = nextRow.GetSibling(SiblingRow.Next, True, False)
            End While
        End If

        ' Then the siblings of the parent.
        If nextRow Is Nothing OrElse nextRow.HiddenResolved Then
            nextRow = If(Me.ParentRow IsNot Nothing, Me.ParentRow.GetSibling(SiblingRow.Next, True, False), Nothing)
            While nextRow IsNot Nothing AndAlso nextRow.HiddenResolved
                nextRow = nextRow.GetSibling(SiblingRow.Next, True, False)
            End While
        End If

        If nextRow IsNot Nothing AndAlso Not nextRow.HiddenResolved Then
            Return nextRow
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' From a visible expanded row, repeatedly takes the first or last visible child and descends
    ''' into it, returning the deepest one; includeSelf makes the row itself the answer when no
    ''' visible child exists.
    ''' </summary>
    Private Function FindVisibleDescendant(ByVal fromLast As Boolean, ByVal includeSelf As Boolean) As UltraGridRow
        If Not Me.HiddenResolved Then
            If Me.Expanded Then
                Dim row As UltraGridRow = Me.GetChild(If(fromLast, ChildRow.Last, ChildRow.First))
                While row IsNot Nothing AndAlso row.HiddenResolved
                    row = row.GetSibling(If(fromLast, SiblingRow.Previous, SiblingRow.Next), True, False)
                End While

                If row IsNot Nothing AndAlso Not row.HiddenResolved Then
                    row = row.FindVisibleDescendant(fromLast, True)
                    If row IsNot Nothing AndAlso Not row.HiddenResolved Then
                        Return row
                    End If
                End If
            End If

            If includeSelf Then
                Return Me
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Reverse pre-order: the deepest last visible descendant of the previous visible sibling, else
    ''' a visible parent, else the parent's nearest visible previous sibling and its deepest
    ''' descendant.
    ''' </summary>
    Friend Function FindPreviousVisibleRowInTree() As UltraGridRow
        Dim prevRow As UltraGridRow = Nothing

        prevRow = Me.GetSibling(SiblingRow.Previous, True, False)
        While prevRow IsNot Nothing AndAlso prevRow.HiddenResolved
            prevRow = prevRow.GetSibling(SiblingRow.Previous, True, False)
        End While

        If prevRow IsNot Nothing AndAlso Not prevRow.HiddenResolved Then
            Return prevRow.FindVisibleDescendant(True, True)
        End If

        If Me.ParentRow IsNot Nothing AndAlso Not Me.ParentRow.HiddenResolved Then
            Return Me.ParentRow
        End If

        prevRow = Me.ParentRow
        While prevRow IsNot Nothing AndAlso prevRow.HiddenResolved
            prevRow = prevRow.GetSibling(SiblingRow.Previous, True, False)
        End While

        If prevRow IsNot Nothing AndAlso Not prevRow.HiddenResolved Then
            Return prevRow.FindVisibleDescendant(True, True)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' False while this row or any ancestor has a visible next sibling. A band without child bands
    ''' is then last; otherwise the row is last when its children are ignored because it is
    ''' collapsed, or when it has no visible child rows.
    ''' </summary>
    Friend Function IsLastVisibleRow(ByVal ignoreCollapsedChildren As Boolean) As Boolean
        If Me.HasNextSibling(False, True) OrElse Me.HasNextSiblingSpanningBands(True) Then
            Return False
        End If

        Dim ancestor As UltraGridRow = Me.ParentRow
        While ancestor IsNot Nothing
            If ancestor.HasNextSibling(True, True) Then
                Return False
            End If
            ancestor = ancestor.ParentRow
        End While

        If Not Me.Band.HasChildBands() Then
            Return True
        End If

        Return (ignoreCollapsedChildren AndAlso Not Me.Expanded) OrElse Not Me.HasChild(True)
    End Function

    ''' <summary>
    ''' Mirror of FindNextVisibleRow that scans backwards and may also return a visible parent.
    ''' </summary>
    Friend Function FindPreviousVisibleRow(ByVal spanBands As Boolean, ByVal excludeHidden As Boolean, ByVal climbToParent As Boolean) As UltraGridRow
        ' Infinite loop prevention.
        '
        If Me.HiddenResolved Then
            Dim rcm As ScrollableRowCountManager = Me.ParentRowCountManager.ScrollableRowCountManager
            If rcm.ScrollableRowCount < 1 Then
                Return Nothing
            End If
        End If

        If Not excludeHidden AndAlso Not Me.HiddenResolved Then
            Return Me
        End If

        If Not _band.HiddenResolved Then
            If Me.ParentRow Is Nothing OrElse Not Me.ParentRow.HiddenResolved Then
                Dim prevSibling As UltraGridRow = Me
                Dim spanSiblingBands As Boolean = If(Me.ParentRow Is Nothing, False, spanBands)

                While prevSibling IsNot Nothing
                    prevSibling = prevSibling.GetSibling(SiblingRow.Previous, spanSiblingBands)

                    If prevSibling IsNot Nothing AndAlso Not prevSibling.HiddenResolved Then
                        Return prevSibling
                    End If
                End While
            End If
        End If

        If Me.ParentRow IsNot Nothing Then
            If spanBands Then
                If climbToParent AndAlso Not Me.ParentRow.Band.HiddenResolved Then
                    Return Me.ParentRow.FindPreviousVisibleRow(spanBands, False, climbToParent)
                End If
            End If
        End If

        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Combines row and column activation by taking the larger underlying enum value of the two.
    ''' </summary>
    Friend Function GetEffectiveActivation(ByVal column As UltraGridColumn) As Global.Infragistics.Win.UltraWinGrid.Activation
        Dim columnActivation As Global.Infragistics.Win.UltraWinGrid.Activation = column.ActivationResolved
        Return CType(Math.Max(CInt(_activation), CInt(columnActivation)), Global.Infragistics.Win.UltraWinGrid.Activation)
    End Function

    Friend Overrides ReadOnly Property ActivationResolved() As Global.Infragistics.Win.UltraWinGrid.Activation
        Get
            Return _activation
        End Get
    End Property

    ' Builds the scroll tip text for this row and its ancestors.
    '
    Friend Function BuildScrollTip(ByRef level As Integer) As String
        Dim tip As String = Nothing
        If Me.ParentRow IsNot Nothing Then
            tip = Me.ParentRow.BuildScrollTip(level)
        End If

        If TipStyle.Hide = Me.Band.TipStyleScrollResolved Then
            Return tip
        End If

        Dim column As UltraGridColumn = Me.Band.ScrollTipCol
        If column Is Nothing Then
            Return tip
        End If

        Dim line As String = String.Empty

        If TypeOf Me Is UltraGridGroupByRow Then
            For i As Integer = 0 To level - 1
                line &= "    "
            Next
            Return If(tip Is Nothing OrElse tip.Length = 0, String.Empty, tip & vbCrLf & line) & CType(Me, UltraGridGroupByRow).Description
        End If

        Dim cellText As String = Me.GetCellText(column)
        For i As Integer = 0 To level - 1
            line &= "    "
        Next

        line &= column.Header.Caption
        line &= ": "

        If cellText IsNot Nothing Then
            line &= cellText
        End If

        If tip Is Nothing Then
            tip = String.Empty
        End If

        If Me.ParentRow IsNot Nothing AndAlso tip.Length > 0 Then
            tip &= vbCrLf
        End If

        tip &= line
        level = level + 1
        Return tip
    End Function

    Friend Overrides Function CheckDisabled() As Boolean
        Return Me.CheckDisabledFull(True, False, False)
    End Function

    Friend Overrides Function CheckDisabledWithFlag(ByVal checkDisabled As Boolean) As Boolean
        Return Me.CheckDisabledFull(checkDisabled, False, False)
    End Function

    Friend Overrides Function CheckDisabledWithFlags(ByVal checkDisabled As Boolean, ByVal checkColumnSkipped As Boolean) As Boolean
        Return Me.CheckDisabledFull(checkDisabled, checkColumnSkipped, False)
    End Function

    ''' <summary>
    ''' The check flags are ignored; the result is Activate's: True when the row could not become
    ''' active.
    ''' </summary>
    Friend Overrides Function CheckDisabledFull(ByVal checkDisabled As Boolean, ByVal checkColumnSkipped As Boolean, ByVal checkLastVisiblyScrollable As Boolean) As Boolean
        If Me.Activate() Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' An already active row just clears the active cell and reports success. Otherwise the grid is
    ''' asked to activate the row; if it stays inactive the result is True, and on success the row
    ''' is scrolled into view.
    ''' </summary>
    Public Function Activate() As Boolean
        If Me.Layout.ActiveRow Is Me Then
            Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
            If grid IsNot Nothing Then
                grid.ActiveCell = Nothing
            End If
            Return False
        End If

        Me.Layout.Grid.ActiveRow = Me

        If Me.Layout.ActiveRow IsNot Me Then
            Return True
        End If

        Me.Layout.Grid.ActiveRowScrollRegion.ScrollRowIntoView(Me)
        Return False
    End Function

    ''' <summary>
    ''' Notifies only on an actual change. Clearing also clears the changed flag of every existing
    ''' cell, which allocates the cells collection if needed; setting True leaves cells alone.
    ''' </summary>
    Friend Sub SetDataChangedState(ByVal changed As Boolean)
        If changed <> _dataChanged Then
            _dataChanged = changed
            MyBase.NotifyPropChange(PropertyIds.DataChanged)
        End If

        If Not changed Then
            Dim rowCells As CellsCollection = Me.Cells
            If rowCells IsNot Nothing Then
                For i As Integer = 0 To CType(rowCells, DisposableObjectCollectionBase).Count - 1
                    If rowCells.HasCell(i) Then
                        rowCells(i).SetDataChanged(changed)
                    End If
                Next
            End If
        End If
    End Sub

#Region "IUIElementProvider / IUIElementTextProvider"

    Private Function IUIElementProvider_GetBorderStyle(ByVal element As UIElement) As UIElementBorderStyle Implements IUIElementProvider.GetBorderStyle
        Return CType(1, UIElementBorderStyle)
    End Function

    Private Function IUIElementProvider_GetBorderSides(ByVal element As UIElement) As Border3DSide Implements IUIElementProvider.GetBorderSides
        Return CType(0, Border3DSide)
    End Function

    Private Function IUIElementProvider_GetCursor(ByVal element As UIElement) As Cursor Implements IUIElementProvider.GetCursor
        ' Rows have no cursor of their own and take the parent element's.
        Return element.Parent.Cursor
    End Function

    Private Sub IUIElementProvider_InitElementAppearance(ByVal element As UIElement, ByRef appearance As AppearanceData, ByRef flags As AppearancePropFlags) Implements IUIElementProvider.InitElementAppearance
    End Sub

    ''' <summary>
    ''' The column comes from the element's context; the cell text is passed through the column's
    ''' mask in its display mode, and an empty string stands in for Nothing.
    ''' </summary>
    Private Function IUIElementTextProvider_GetText(ByVal element As DependentTextUIElement) As String Implements IUIElementTextProvider.GetText
        Dim column As UltraGridColumn = CType(CType(element, UIElement).GetContext(GetType(UltraGridColumn), True), UltraGridColumn)
        Dim text As String = Nothing

        If column IsNot Nothing Then
            ' Apply the mask display style
            '
            text = Me.GetCellText(column)
            If text IsNot Nothing AndAlso column IsNot Nothing Then
                text = column.ApplyMaskToText(text, column.MaskDisplayMode)
            End If

            If text Is Nothing Then
                text = String.Empty
            End If

            Return text
        End If

        Return String.Empty
    End Function

    Private Function IUIElementTextProvider_IsMultiLine(ByVal element As DependentTextUIElement) As Boolean Implements IUIElementTextProvider.IsMultiLine
        Dim column As UltraGridColumn = CType(CType(element, UIElement).GetContext(GetType(UltraGridColumn), True), UltraGridColumn)

        ' Text without a column context is treated as multi-line.
        Return column Is Nothing OrElse column.IsCellMultiLine
    End Function

    Private Function IUIElementTextProvider_WrapText(ByVal element As DependentTextUIElement) As Boolean Implements IUIElementTextProvider.WrapText
        Return CType(Me, IUIElementTextProvider).IsMultiLine(element)
    End Function

    Private Sub IUIElementTextProvider_GetTextPadding(ByVal element As DependentTextUIElement, ByRef padding As Size) Implements IUIElementTextProvider.GetTextPadding
    End Sub

    ''' <summary>
    ''' Text on a pressed button cell is shifted 2 pixels right and down to follow the pressed look.
    ''' </summary>
    Private Sub IUIElementTextProvider_AdjustTextDisplayRect(ByVal element As DependentTextUIElement, ByRef textRect As Rectangle) Implements IUIElementTextProvider.AdjustTextDisplayRect
        Dim column As UltraGridColumn = CType(CType(element, UIElement).GetContext(GetType(UltraGridColumn), True), UltraGridColumn)

        If column IsNot Nothing AndAlso ColumnStyle.Button = column.StyleResolved Then
            Dim cellBtnElem As CellButtonUIElement = CType(CType(element, UIElement).GetAncestor(GetType(CellButtonUIElement)), CellButtonUIElement)
            If cellBtnElem IsNot Nothing AndAlso cellBtnElem.IsPressed Then
                textRect.Offset(2, 2)
            End If
        End If
    End Sub

    Private Function IUIElementTextProvider_IsVertical(ByVal element As DependentTextUIElement) As Boolean Implements IUIElementTextProvider.IsVertical
        Return False
    End Function

    Private Function IUIElementTextProvider_HotkeyPrefix(ByVal element As DependentTextUIElement) As System.Drawing.Text.HotkeyPrefix Implements IUIElementTextProvider.HotkeyPrefix
        Return System.Drawing.Text.HotkeyPrefix.None
    End Function

#End Region

    ''' <summary>
    ''' Finds the nearest row in a neighbouring parent that has children in this band, or in any
    ''' band, and returns that parent's last child when moving backwards or first child when moving
    ''' forwards. The search first tries siblings of the current parent and otherwise recurses up
    ''' the tree; a top-level row gives Nothing.
    ''' </summary>
    Friend Function FindAdjacentRowWithChildren(ByVal previous As Boolean, ByVal anyBand As Boolean) As UltraGridRow
        If Me.ParentRow Is Nothing Then
            Return Nothing
        End If

        Dim parent As UltraGridRow = Me.ParentRow
        Dim found As UltraGridRow = Nothing
        While parent IsNot Nothing
            found = parent.FindSiblingWithChildBand(If(anyBand, Nothing, _band), previous)
            If found IsNot Nothing Then
                parent = found
                Exit While
            End If

            found = parent.FindAdjacentRowWithChildren(previous, anyBand)
            parent = found
            If parent IsNot Nothing Then
                Dim hasChildRow As Boolean = False
                hasChildRow = parent.HasChild(If(anyBand, Nothing, _band))
                If hasChildRow Then
                    Exit While
                End If
            End If
        End While

        If parent Is Nothing Then
            Return Nothing
        End If

        Return parent.GetChild(If(previous, ChildRow.Last, ChildRow.First), If(anyBand, Nothing, _band))
    End Function

    ''' <summary>
    ''' Walks siblings in one direction until one has child rows (hidden rows included). Without a
    ''' child band that has a parent column, the walk spans bands and any child counts; otherwise it
    ''' stays in the collection and needs a child in that band.
    ''' </summary>
    Friend Function FindSiblingWithChildBand(ByVal band As UltraGridBand, ByVal previous As Boolean) As UltraGridRow
        Dim current As UltraGridRow = Me
        Dim direction As SiblingRow = If(previous, SiblingRow.Previous, SiblingRow.Next)
        Dim parentColumnIndex As Integer = If(band IsNot Nothing AndAlso band.ParentBand IsNot Nothing, band.ParentColumn.Index, -1)
        Dim found As Boolean = False
        While Not found
            Dim sibling As UltraGridRow = Nothing
            sibling = current.GetSibling(direction, parentColumnIndex < 0)
            If sibling Is Nothing Then
                Return Nothing
            End If

            current = sibling
            If parentColumnIndex < 0 Then
                found = current.HasChild(False)
            Else
                found = current.HasChild(band)
            End If
        End While

        Return current
    End Function

    ''' <summary>
    ''' Only existing cells are touched; cells not yet created are not created here.
    ''' </summary>
    Friend Sub UnloadCells()
        If _cells IsNot Nothing Then
            For i As Integer = 0 To CType(_cells, DisposableObjectCollectionBase).Count - 1
                If _cells(i) IsNot Nothing Then
                    _cells(i).UnloadValue()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of UnloadCells; InvokeInitializeRow calls it so cells re-read values after the
    ''' event.
    ''' </summary>
    Friend Sub ReloadCells()
        If _cells IsNot Nothing Then
            For i As Integer = 0 To CType(_cells, DisposableObjectCollectionBase).Count - 1
                If _cells(i) IsNot Nothing Then
                    _cells(i).ReloadValue()
                End If
            Next
        End If
    End Sub

#Region "Selection"

    Friend Overrides ReadOnly Property SelectionStrategyDefault() As ISelectionStrategy
        Get
            Return CType(Me.Band, ISelectionStrategyProvider).SelectionStrategyRow
        End Get
    End Property

    ''' <summary>
    ''' Selection adds the row to the Rows list of the selection object; OnDeselecting removes it.
    ''' </summary>
    Friend Overrides Sub OnSelecting(ByVal selection As Global.Infragistics.Win.UltraWinGrid.Selected)
        If selection Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_237"))
        End If

        selection.Rows.AddRow(Me)
    End Sub

    Friend Overrides Sub OnDeselecting(ByVal selection As Global.Infragistics.Win.UltraWinGrid.Selected)
        selection.Rows.RemoveRow(Me)
    End Sub

    ''' <summary>
    ''' The pivot comes from the active row scroll region, and a cell pivot stands for its row;
    ''' without a pivot row the list is empty. For a range, rows are collected by navigating from
    ''' the pivot towards this row, direction chosen by OverallSelectionPosition, stopping at this
    ''' row or when navigation returns Nothing, and the pivot is inserted at the front.
    ''' </summary>
    Friend Function BuildSelectedRows(ByVal selectRange As Boolean) As SelectedRowsCollection
        Dim rows As SelectedRowsCollection = New SelectedRowsCollection()
        Dim pivotItem As GridItemBase = Me.Layout.Grid.ActiveRowScrollRegion.GetPivotItem()
        Dim pivotRow As UltraGridRow = TryCast(pivotItem, UltraGridRow)

        If pivotRow Is Nothing AndAlso GetType(UltraGridCell) Is pivotItem.GetType() Then
            pivotRow = CType(pivotItem, UltraGridCell).Row
        End If

        If pivotRow Is Nothing Then
            Return rows
        End If

        Dim position As Long = Me.OverallSelectionPosition
        Dim pivotPosition As Long = pivotRow.OverallSelectionPosition

        If position <> pivotPosition Then
            If selectRange Then
                Dim direction As SlotKind
                If position > pivotPosition Then
                    direction = CType(2, SlotKind)
                Else
                    direction = CType(3, SlotKind)
                End If

                Dim row As UltraGridRow = Me.Layout.GetNavigationTargetRow(pivotRow, direction, False, True, True)
                While row IsNot Nothing
                    rows.AddRow(row)
                    If row Is Me Then
                        Exit While
                    End If
                    row = Me.Layout.GetNavigationTargetRow(row, direction, False, True, True)
                End While
            End If
        End If

        If selectRange Then
            rows.InsertRow(0, pivotRow)
        End If

        Return rows
    End Function

    ''' <summary>
    ''' A missing or cell pivot makes this row the pivot and the call runs again, which then finds a
    ''' row pivot. Range rows are added to the new selection; when existing selection is kept,
    ''' initially selected rows outside the span between pivot and this row stay selected, so with
    ''' pivot at 10 and this row at 20 rows below 10 or above 20 remain, and selected columns are
    ''' carried over.
    ''' </summary>
    Friend Overrides Sub ApplySelectionChange(ByRef newSelection As Global.Infragistics.Win.UltraWinGrid.Selected, ByVal clearExisting As Boolean, ByVal selectRange As Boolean, ByVal initialSelection As Global.Infragistics.Win.UltraWinGrid.Selected)
        Dim pivotItem As GridItemBase = Me.Layout.Grid.ActiveRowScrollRegion.GetPivotItem()

        If pivotItem Is Nothing OrElse pivotItem.GetType() Is GetType(UltraGridCell) Then
            Me.Layout.Grid.ActiveRowScrollRegion.SetPivotItem(Me)
            Me.ApplySelectionChange(newSelection, clearExisting, selectRange, initialSelection)
            Return
        End If

        Dim pivotRow As UltraGridRow = TryCast(pivotItem, UltraGridRow)
        Dim rangeRows As SelectedRowsCollection = Me.BuildSelectedRows(selectRange)
        For i As Integer = 0 To CType(rangeRows, DisposableObjectCollectionBase).Count - 1
            newSelection.Rows.AddRow(rangeRows(i))
        Next
        rangeRows = Nothing

        If Not clearExisting Then
            Dim rowPosition As Long
            Dim position As Long = Me.OverallSelectionPosition
            Dim pivotPosition As Long = pivotRow.OverallSelectionPosition
            Dim row As UltraGridRow
            Dim grid As UltraGrid
            Dim header As ColumnHeader

            ' Keep the previously selected rows that are outside the new range.
            Dim rowEnum As RowEnumerator = initialSelection.Rows.GetEnumerator()
            While rowEnum.MoveNext()
                row = rowEnum.Current
                rowPosition = row.OverallSelectionPosition
                If position > pivotPosition Then
                    If rowPosition < pivotPosition OrElse rowPosition > position Then
                        newSelection.Rows.AddRow(row)
                    End If
                ElseIf rowPosition < position OrElse rowPosition > pivotPosition Then
                    newSelection.Rows.AddRow(row)
                End If
            End While

            grid = TryCast(Me.Layout.Grid, UltraGrid)
            If grid IsNot Nothing Then
                Dim headerEnum As ColumnHeaderEnumerator = grid.Selected.Columns.GetEnumerator()
                While headerEnum.MoveNext()
                    header = headerEnum.Current
                    newSelection.Columns.AddColumn(header)
                End While
            End If
        End If
    End Sub

    ''' <summary>
    ''' Carries every row of the old selection into the new one before the change is applied.
    ''' </summary>
    Friend Overrides Sub OnSelectionChanging(ByVal oldSelection As Global.Infragistics.Win.UltraWinGrid.Selected, ByVal newSelection As Global.Infragistics.Win.UltraWinGrid.Selected)
        If oldSelection.Rows IsNot Nothing Then
            Dim row As UltraGridRow
            Dim rowEnum As RowEnumerator = oldSelection.Rows.GetEnumerator()
            While rowEnum.MoveNext()
                row = rowEnum.Current
                newSelection.Rows.AddRow(row)
            End While
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Copies property groups chosen by flag bits. Bit 16 clones the appearances that exist on the
    ''' source; bit 1 copies the raw expanded flag without events; bit 2 copies the source's Hidden,
    ''' which includes filters and deletion; bit 4 copies unbound cell values by column key, and
    ''' only when this instance's runtime type is exactly UltraGridRow and the key exists in this
    ''' band.
    ''' </summary>
    Friend Sub CopyFromRow(ByVal row As UltraGridRow, ByVal categories As RowPropertyCategories)
        If (16 And CInt(categories)) = 16 Then
            If row.HasAppearance Then
                Me.Appearance = CType(CType(row.Appearance, AppearanceBase).Clone(), Global.Infragistics.Win.Appearance)
            End If
            If row.HasCellAppearance Then
                Me.CellAppearance = CType(CType(row.CellAppearance, AppearanceBase).Clone(), Global.Infragistics.Win.Appearance)
            End If
            If row.HasPreviewAppearance Then
                Me.PreviewAppearance = CType(CType(row.PreviewAppearance, AppearanceBase).Clone(), Global.Infragistics.Win.Appearance)
            End If
            If row.HasRowSelectorAppearance Then
                Me.RowSelectorAppearance = CType(CType(row.RowSelectorAppearance, AppearanceBase).Clone(), Global.Infragistics.Win.Appearance)
            End If
        End If

        If (1 And CInt(categories)) = 1 Then
            _expanded = row._expanded
        End If

        If (2 And CInt(categories)) = 2 Then
            _hidden = row.Hidden
        End If

        If (4 And CInt(categories)) = 4 AndAlso GetType(UltraGridRow) Is MyBase.GetType() AndAlso row.Band IsNot Nothing AndAlso row.Band.Columns IsNot Nothing Then
            For i As Integer = 0 To CType(row.Band.Columns, DisposableObjectCollectionBase).Count - 1
                Dim column As UltraGridColumn = row.Band.Columns(i)
                If column IsNot Nothing AndAlso Not column.IsBound AndAlso row.HasCellForColumn(column) AndAlso Me.Band.Columns.Exists(column.Key) Then
                    Me.Cells(column.Key).Value = row.Cells(column).Value
                End If
            Next
        End If
    End Sub

End Class
