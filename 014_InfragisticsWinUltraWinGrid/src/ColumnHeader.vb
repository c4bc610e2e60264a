' Wraps a single grid column in the shared header behaviour of HeaderBase, forwarding most sizing,
' visibility, activation and sorting queries to that column; several members return neutral
' defaults when no column is attached. The column's SubObjectPropChanged event is hooked in the
' constructor and in SetColumn, and column changes come back through OnSubObjectPropChanged as
' Header notifications. Dragging, drop hit testing, swapping and selection follow the band's
' resolved AllowColMoving and the grid's Selected collections. SetUIElementState opens the grid's
' filter drop-down through the nested FilterOwner, which pairs this header with the chosen
' ColumnFiltersCollection. For ISerializable, visiblePos starts at -1 and the work is handed to
' the inherited helpers.
Imports Infragistics.Shared
Imports Infragistics.Win

#Region "ColumnHeader"

' Implement ISerializable to keep from serializing our references to other objects
<Serializable()>
Public NotInheritable Class ColumnHeader
    Inherits HeaderBase
    Implements System.Runtime.Serialization.ISerializable

    ''' <summary>
    ''' The wrapped column. The constructor and SetColumn both accept Nothing, and some members
    ''' guard for that case, but others such as Hidden, GetFirstColumn and AdjustRowBounds use it
    ''' directly and assume a column is attached.
    ''' </summary>
    Private _column As UltraGridColumn = Nothing

    ''' <summary>
    ''' Hooks the base class's handler to the column so that column changes reach
    ''' OnSubObjectPropChanged. To replace the column later, use SetColumn: it moves the
    ''' subscription instead of adding a second one.
    ''' </summary>
    Friend Sub New(ByVal column As UltraGridColumn)
        Me._column = column

        ' Set the VisiblePos to -1 so we don't serialize it.
        '
        Me.visiblePos = -1

        If Me._column IsNot Nothing Then
            AddHandler Me._column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
        End If
    End Sub

    ' Custom constructor for deserialization
    '
    Private Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                    ByVal context As System.Runtime.Serialization.StreamingContext)
        ' A header built this way has no column yet and no event subscription. DeserializeHelper
        ' fills the metadata, and a column has to be attached afterwards through SetColumn before
        ' the column-dependent members can be used.
        Me.visiblePos = -1

        ' Call a common helper for deserializing the metadata from the 
        ' serialization info
        '
        Me.DeserializeHelper(info, context)
    End Sub

#Region "OnSubObjectPropChanged"

    ' Listen for prop changes on the column and send out the notifications as appropriate.
    ' 
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        ' Changes coming from the wrapped column are re-raised as a Header change on this header,
        ' with the original change nested inside. Changes from any other source fall through to
        ' the base handling at the end.
        If propChange.Source Is Me._column Then
            ' Check PropertyIds.Header and bail after that. We don't want the header
            ' to raise the header changed event since only the column has changed and
            ' not the header.
            '
            If TypeOf propChange.PropId Is PropertyIds AndAlso
                DirectCast(propChange.PropId, PropertyIds) = PropertyIds.Header Then
                Return
            End If

            Me.NotifyPropChange(PropertyIds.Header, propChange)
            Return
        End If

        ' Covers changes from sources other than the wrapped column, such as objects the header
        ' itself owns.
        MyBase.OnSubObjectPropChanged(propChange)
    End Sub

#End Region ' OnSubObjectPropChanged

#Region "DefaultHeaderCaption"

    Friend Overrides ReadOnly Property DefaultHeaderCaption As String
        Get
            ' The default caption is the column's Key. A header with no column gets an empty
            ' caption.
            If Me._column Is Nothing Then
                Return String.Empty
            End If

            Return Me._column.Key
        End Get
    End Property

#End Region ' DefaultHeaderCaption

#Region "Band"

    ''' <summary>Returns the band.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <System.ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Band As UltraGridBand
        Get
            ' The band comes from the column, so a header with no column has no band. Members that
            ' use Me.Band without a check therefore assume a column is attached.
            If Me._column Is Nothing Then
                Return Nothing
            End If

            Return Me._column.Band
        End Get
    End Property

#End Region ' Band

#Region "Draggable Property"

    ''' <summary>
    ''' Decides in a fixed order. Any AllowColMoving value other than NotAllowed allows the drag.
    ''' With NotAllowed, design mode still allows it. At run time, the drag is allowed only when a
    ''' group-by box is shown and the column allows grouping, so the header can be dropped there.
    ''' </summary>
    Protected Friend Overrides ReadOnly Property Draggable As Boolean
        Get
            If Me.Band Is Nothing OrElse Me.Column Is Nothing Then
                Return False
            End If

            ' Example: WithinBand or WithinGroup returns True here, before design mode or the
            ' group-by box are looked at.
            If AllowColMoving.NotAllowed <> Me.Band.AllowColMovingResolved Then
                Return True
            End If

            If Me.Band.Layout Is Nothing OrElse Me.Band.Layout.Grid Is Nothing Then
                Return False
            End If

            ' With NotAllowed, the designer can still rearrange columns by dragging.
            If Me.Band.Layout.Grid.DesignMode Then
                Return True
            End If

            ' We don't allow moving if AllowColMoving is set to NotAllowed and the 
            ' group-by'ing was not allowed. If however group-by'ing was allowed, then allow
            ' such moving since that results in group-by'ing.
            ' 
            Dim groupByBoxElem As UIElement = Me.Column.Layout.UIElement
            ' Searches the layout's element tree for a group-by box element. If none is found, the
            ' run-time answer under NotAllowed is False.
            If groupByBoxElem IsNot Nothing Then
                groupByBoxElem = groupByBoxElem.GetDescendant(GetType(GroupByBoxUIElement))
            End If

            ' Example: NotAllowed at run time with the box present: True if AllowGroupByResolved
            ' is True, False if it is Default or False.
            If groupByBoxElem IsNot Nothing AndAlso DefaultableBoolean.True = Me.Column.AllowGroupByResolved Then
                Return True
            End If

            Return False
        End Get
    End Property

#End Region ' Draggable Property

#Region "SetColumn"

    ''' <summary>
    ''' The handler has to be removed from the old column before the field is overwritten, or the
    ''' old subscription could no longer be reached and the old column would keep notifying this
    ''' header. Passing Nothing just detaches.
    ''' </summary>
    Friend Sub SetColumn(ByVal column As UltraGridColumn)
        If Me._column IsNot Nothing Then
            RemoveHandler Me._column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
        End If

        Me._column = column

        If Me._column IsNot Nothing Then
            AddHandler Me._column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
        End If
        ' Runs after the swap, so the refresh sees the new column.
        Me.RefreshAppearanceCollection()
    End Sub

#End Region ' SetColumn

#Region "PivotOnRowScrollRegion"

    ''' <summary>
    ''' Column headers move with the horizontal column scroll region and never with a row scroll
    ''' region; PivotOnColScrollRegion below returns the opposite value.
    ''' </summary>
    Friend Overrides ReadOnly Property PivotOnRowScrollRegion As Boolean
        Get
            Return False
        End Get
    End Property

#End Region ' PivotOnRowScrollRegion

#Region "PivotOnColScrollRegion"

    Friend Overrides ReadOnly Property PivotOnColScrollRegion As Boolean
        Get
            Return True
        End Get
    End Property

#End Region ' PivotOnColScrollRegion

#Region "Group"

    ''' <summary>Returns the group that the header is associated with.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <System.ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Group As UltraGridGroup
        Get
            ' Nothing both when no column is attached and when the column belongs to no group.
            Return If(Me._column IsNot Nothing, Me._column.Group, Nothing)
        End Get
    End Property

#End Region ' Group

#Region "Extent"

    ' Returns the width of the column plus the RowSelectorExtent.
    ' 
    Friend Overrides ReadOnly Property Extent As Integer
        Get
            ' Example: a column extent of 100 on the header that carries a row-selector extent of
            ' 20 gives 120. Other headers give 100, and a header with no column gives 0.
            Return If(Me._column IsNot Nothing, Me._column.Extent + Me.RowSelectorExtent, 0)
        End Get
    End Property

#End Region ' Extent

#Region "RowSelectorExtent"

    ' Returns the band's RowSelectorExtent if this is the first item's header.
    ' 
    Friend Overrides ReadOnly Property RowSelectorExtent As Integer
        Get
            ' Row selector extents are added to the first column and col groups.
            ' 
            If Me.FirstItem Then
                ' The band's row-selector width goes to this header only when it is the first item
                ' and its column is either ungrouped or in the first group. Example: a column
                ' first within its group, where that group is not first, gets 0.
                If Me._column.Group Is Nothing OrElse Me._column.Group.FirstItem Then
                    Return Me.Band.RowSelectorExtent
                End If
            End If

            Return 0
        End Get
    End Property

#End Region ' RowSelectorExtent

#Region "ComputeHeight"

    Friend Overrides Function ComputeHeight(ByVal visibleOnly As Boolean) As Integer
        Return Me.Column.GetVisibleWidth(visibleOnly)
    End Function

#End Region ' ComputeHeight

#Region "Height"

    ''' <summary>Returns the height.</summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property Height As Integer
        Get
            ' use calculated band header height
            Dim headerHeight As Integer = Me.Band.GetHeaderHeight()

            ' Splits the band's header height evenly across the column display levels.
            Dim levelCount As Integer = Me.Band.ActualColDisplayLevels

            If levelCount > 1 Then
                ' Integer division. Example: a header height of 61 over 3 levels gives levelHeight
                ' 20; levels 0 and 1 get 20 each, and level 2 gets 61 - 40 = 21. The last level
                ' absorbs the remainder.
                Dim levelHeight As Integer = headerHeight \ levelCount
                Dim otherLevels As Integer = Me.Column.Level

                ' If this header falls into last level, subtract from available height
                ' the summed height of all the preceding levels.
                '
                If otherLevels >= levelCount - 1 Then
                    headerHeight = headerHeight - (levelHeight * (levelCount - 1))
                Else
                    ' else (not in the last level) just set the height equal to one band of levels
                    '
                    headerHeight = levelHeight
                End If
            End If

            Return headerHeight
        End Get
    End Property

#End Region ' Height

#Region "GetFirstColumn"

    Friend Overrides Function GetFirstColumn(ByVal adjustVisibleColumns As Boolean) As UltraGridColumn
        ' A hidden column gives Nothing. A visible but disabled header gives Nothing unless
        ' adjustVisibleColumns is True, in which case the column is returned anyway.
        If Not Me._column.Hidden Then
            If Not adjustVisibleColumns AndAlso Me.IsDisabled Then
                Return Nothing
            End If

            Return Me._column
        End If

        Return Nothing
    End Function

#End Region ' GetFirstColumn

#Region "GetNextColumn"

    ''' <summary>
    ''' A column header covers exactly one column, so nothing comes after it within this header,
    ''' whatever the arguments are.
    ''' </summary>
    Friend Overrides Function GetNextColumn(ByVal column As UltraGridColumn, ByVal adjustVisibleColumns As Boolean) As UltraGridColumn
        Return Nothing
    End Function

#End Region ' GetNextColumn

#Region "GetPreviousColumn"

    ''' <summary>
    ''' As with GetNextColumn, there is never a previous column inside a single-column header.
    ''' </summary>
    Friend Overrides Function GetPreviousColumn(ByVal column As UltraGridColumn, ByVal adjustVisibleColumns As Boolean) As UltraGridColumn
        Return Nothing
    End Function

#End Region ' GetPreviousColumn

#Region "GetLastColumn"

    Friend Overrides Function GetLastColumn(ByVal adjustVisibleColumns As Boolean) As UltraGridColumn
        ' First and last are the same column, with the same hidden and disabled filtering.
        Return Me.GetFirstColumn(adjustVisibleColumns)
    End Function

#End Region ' GetLastColumn

#Region "GetNextColumnScoped"

    Friend Overrides Function GetNextColumnScoped(ByVal column As UltraGridColumn, ByVal checkAsFirstItem As Boolean, ByVal adjustVisibleColumns As Boolean) As UltraGridColumn
        ' The passed column is ignored. Only a caller asking to treat this header as the first
        ' item gets its column, and only when the header is not hidden.
        If checkAsFirstItem AndAlso Not Me.Hidden Then
            Return Me.GetFirstColumn(adjustVisibleColumns)
        End If

        Return Nothing
    End Function

#End Region ' GetNextColumnScoped

#Region "GetPreviousColumnScoped"

    Friend Overrides Function GetPreviousColumnScoped(ByVal column As UltraGridColumn, ByVal checkAsFirstItem As Boolean, ByVal adjustVisibleColumns As Boolean) As UltraGridColumn
        ' Check the hidden flag instead of the inherited hidden flag.
        ' 
        If checkAsFirstItem AndAlso Not Me.Hidden Then
            Return Me.GetFirstColumn(adjustVisibleColumns)
        End If

        Return Nothing
    End Function

#End Region ' GetPreviousColumnScoped

#Region "Hidden"

    ''' <summary>
    ''' Mirrors the column's own Hidden flag. The scoped getters above and OverallOrigin depend on
    ''' it.
    ''' </summary>
    Friend Overrides ReadOnly Property Hidden As Boolean
        Get
            Return Me._column.Hidden
        End Get
    End Property

#End Region ' Hidden

#Region "AdjustRowBounds"

    ''' <summary>
    ''' Cuts a row rectangle down to the vertical slice used by this column's display level. It
    ''' remembers the original bottom, moves the top down by the level's border offset, and then
    ''' sets the height to the level's height without going past the original bottom.
    ''' </summary>
    Friend Overrides Sub AdjustRowBounds(ByRef rectRef As System.Drawing.Rectangle, ByVal row As UltraGridRow)
        Dim bottom As Integer = rectRef.Bottom

        Dim posWithinRow As Integer = Me._column.GetColumnDisplayLevel()

        Dim height As Integer

        height = row.GetBorderOffset(posWithinRow, True)

        rectRef.Y += height
        rectRef.Height -= height

        ' Now cap the bottom
        height = System.Math.Min(bottom, rectRef.Top + row.GetHeightForLevel(posWithinRow))
        rectRef.Height = height - rectRef.Top
    End Sub

#End Region ' AdjustRowBounds

#Region "AllowSizing"

    ''' <summary>
    ''' Returns true if the column associated with the header can be resized
    ''' </summary>
    Friend Overrides ReadOnly Property AllowSizing As Boolean
        Get
            ' Disabled headers can't be resized even in the designer, because this check comes
            ' before the design-mode check.
            If Not Me.Enabled Then
                Return False
            End If

            Dim resolved As AllowColSizing = Me.Band.AllowColSizingResolved

            ' Allow sizing in the designer.
            '
            If Me.Band.Layout.Grid.DesignMode Then
                Return True
            End If

            ' If the lockedWidth is on, don't allow sizing.
            '
            Return resolved <> AllowColSizing.None AndAlso Not Me._column.LockedWidth
        End Get
    End Property

#End Region ' AllowSizing

#Region "AllowRowSummaries"

    Friend Overrides ReadOnly Property AllowRowSummaries As Boolean
        Get
            ' Taken as-is from the column's resolved row-summaries setting.
            Return Me.Column.AllowRowSummariesResolved
        End Get
    End Property

#End Region ' AllowRowSummaries

#Region "AllowRowFiltering"

    Friend Overrides ReadOnly Property AllowRowFiltering As Boolean
        Get
            ' Filtering is offered only when the layout belongs to an UltraGrid. A resolved value
            ' of Default then counts as not allowed, because only an explicit True passes.
            Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
            If grid Is Nothing Then
                Return False
            End If

            Return DefaultableBoolean.True = Me.Column.AllowRowFilteringResolved
        End Get
    End Property

    ''' <summary>
    ''' Reports whether this column has a filter with conditions in the relevant collection. With no
    ''' rows or in AllRowsInBand mode, the band's filters are used; otherwise those of the given
    ''' rows collection. Example: SiblingRowsOnly with a rows collection whose filter for this
    ''' column has no conditions gives False.
    ''' </summary>
    Friend Function HasActiveColumnFilter(ByVal rows As RowsCollection) As Boolean
        Dim filterMode As RowFilterMode = Me.Band.RowFilterModeResolved
        Dim col As UltraGridColumn = Me.Column

        If col Is Nothing OrElse Me.Band Is Nothing Then
            Return False
        End If

        ' The rows context must belong to this header's band.
        If rows IsNot Nothing AndAlso rows.Band IsNot Me.Band Then
            Return False
        End If

        Dim filter As ColumnFilter = Nothing

        If rows Is Nothing OrElse RowFilterMode.AllRowsInBand = filterMode Then
            ' Exists is checked before the indexer, so the indexer is only used for a column that
            ' already has an entry.
            If Me.Band.HasColumnFilters AndAlso Me.Band.ColumnFilters.Exists(col) Then
                filter = Me.Band.ColumnFilters(col)
            End If
        ElseIf rows.HasColumnFilters AndAlso rows.ColumnFilters.Exists(col) Then
            ' RowFilterMode.SiblingRowsOnly
            filter = rows.ColumnFilters(col)
        End If

        Return filter IsNot Nothing AndAlso filter.HasFilterConditions
    End Function

#End Region ' AllowRowFiltering

#Region "SetUIElementState"

    ''' <summary>
    ''' Opens the row-filter drop-down for this header. It picks the filter collection for the
    ''' band's filter mode, activates the grid's shared FilterDropDown with a FilterOwner, lets the
    ''' band fill it, raises the cancellable BeforeRowFilterDropDown and then drops it below the
    ''' header element.
    ''' </summary>
    Friend Overrides Sub SetUIElementState(ByVal uie As HeaderUIElement, ByVal openedWithKeyboard As Boolean)
        If uie Is Nothing Then
            Return
        End If

        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        ' Nothing happens in design mode or when the layout is not hosted by an UltraGrid.
        If Me.Band Is Nothing OrElse grid Is Nothing OrElse grid.DesignMode Then
            Return
        End If

        Dim columnFilters As ColumnFiltersCollection = Nothing
        Dim rows As RowsCollection = Nothing

        ' In AllRowsInBand mode, rows stays Nothing, so the event arguments carry no rows
        ' collection.
        If RowFilterMode.AllRowsInBand = Me.Band.RowFilterModeResolved Then
            columnFilters = Me.Band.ColumnFilters
        ElseIf RowFilterMode.SiblingRowsOnly = Me.Band.RowFilterModeResolved Then
            ' Get the rows from the context since we'll need the siblings
            '
            rows = DirectCast(uie.GetContext(GetType(RowsCollection), True), RowsCollection)

            ' For the root band, a header element with no rows context falls back to the layout's
            ' top-level Rows.
            If rows Is Nothing AndAlso Me.Band IsNot Nothing AndAlso Me.Band.Index = 0 Then
                rows = Me.Band.Layout.Rows
            End If

            ' If we can't find a RowsCollection context, then don't
            ' display the FilterDropDown
            '
            If rows Is Nothing Then
                Return
            End If

            columnFilters = rows.ColumnFilters
        Else
            ' Any other filter mode gives no drop-down.
            Return
        End If

        Dim filterDropDown As ValueList = grid.FilterDropDown

        ' Activate the ValueList with the given ColumnFiltersCollection that
        ' it will use in displaying the dropdown
        '
        DirectCast(filterDropDown, IValueList).Activate(New ColumnHeader.FilterOwner(Me, columnFilters))

        ' The wait cursor covers initialization and the event. The Finally restores the default
        ' cursor on every exit from the Try, including a cancel and an exception.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            ' Initialize the ValueList
            '
            Me.Band.InitializeFilterDropDown(filterDropDown, uie, openedWithKeyboard)

            ' Raise the BeforeRowFilterDropDown event
            Dim e As New BeforeRowFilterDropDownEventArgs(Me._column, rows, filterDropDown)
            grid.FireEvent(GridEventIds.BeforeRowFilterDropDown, e)
            If e.Cancel Then
                ' A cancelling handler leaves the list initialized but never dropped.
                Return
            End If

            ' uie.Rect is in grid client coordinates and is converted to screen coordinates for
            ' DropDown.
            Dim rect As System.Drawing.Rectangle = DirectCast(Me.Band.Layout.Grid, System.Windows.Forms.Control).RectangleToScreen(uie.Rect)

            ' Drop the Value List
            '
            DirectCast(filterDropDown, IValueList).DropDown(rect, -1, Nothing)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region ' SetUIElementState

#Region "InitializeUIElement"

    ' Shows the row summary dialog.
    '
    Friend Overrides Sub InitializeUIElement(ByVal uie As HeaderUIElement)
        ' Works only for an UltraGrid host outside design mode. BeforeSummaryDialog can cancel
        ' before the dialog is moved or initialized.
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        If grid Is Nothing OrElse grid.DesignMode Then
            Return
        End If

        ' fire BeforeSummaryDialog event
        Dim e As New BeforeSummaryDialogEventArgs(Me.Column)

        grid.FireEvent(GridEventIds.BeforeSummaryDialog, e)

        If e.Cancel Then
            Return
        End If

        Dim clientLoc As System.Drawing.Point = uie.Rect.Location
        ' The dialog opens 5 pixels below the header's bottom edge. Example: a header at (40, 10)
        ' with height 20 gives client point (40, 35), which is then converted to screen
        ' coordinates.
        clientLoc.Offset(0, 5 + uie.Rect.Height)
        DirectCast(grid.RowSummariesDialog, System.Windows.Forms.Control).Location = grid.PointToScreen(clientLoc)

        ' Pass the current column to the dialog so we can reset it if the user presses the
        ' cancel button
        '
        grid.RowSummariesDialog.Initialize(Me._column)
    End Sub

#End Region ' InitializeUIElement

#Region "Resize"

    Friend Overrides Sub Resize()
        ' Resizing is handed to the column so that the widths of linked columns stay in step with
        ' this one.
        Me.Column.SynchronizeLinkedWidths()
    End Sub

#End Region ' Resize

#Region "OverallOrigin"

    Friend Overrides ReadOnly Property OverallOrigin As Integer
        Get
            ' Ungrouped columns use the base calculation. Grouped columns are measured from their
            ' group header.
            If Me._column.Group Is Nothing Then
                Return MyBase.OverallOrigin
            End If

            ' A hidden grouped column reports origin 0.
            If Me.Hidden Then
                Return 0
            End If

            ' Use the group header's origin instead of the group's Origin or OverallOrigin.
            ' 
            Return Me.Origin + Me._column.Group.Header.OverallOrigin
        End Get
    End Property

#End Region ' OverallOrigin

#Region "Resize2"

    Friend Overrides Sub Resize2(ByRef runningOrigin As Integer, ByRef runningWidth As Integer)
        ' The column first fills the running origin and width from its linked-width range.
        Me.Column.GetLinkedWidthRange(runningOrigin, runningWidth)

        ' If the header requires more than the column requires due to the parent group
        ' do not attempt to follow the main original column
        '
        If Me.Column.Extent <> Me.Extent Then
            runningOrigin = runningOrigin + (Me.Extent - Me.Column.Extent)
        End If
    End Sub

#End Region ' Resize2

#Region "OnHeaderStateChanged"

    Friend Overrides Sub OnHeaderStateChanged()
        ' Clears the column's pending width and origin-adjusting flag on every header state
        ' change, so no in-progress sizing values carry over.
        Me.Column._pendingWidth = 0
        Me.Column._isAdjustingOrigin = False
    End Sub

#End Region ' OnHeaderStateChanged

#Region "GetColSpan"

    Friend Overrides Function GetColSpan(ByVal column As UltraGridColumn) As Integer
        ' Returns -1 for any column other than this one and for a hidden column. Otherwise it
        ' returns the zero-based span, so ColSpan 2 gives 1. GetColumnAtPoint uses the same
        ' ColSpan - 1 form.
        If column IsNot Me.Column Then
            Return -1
        End If

        Return If(Me.Column.Hidden, -1, Me.Column.ColSpan - 1)
    End Function

#End Region ' GetColSpan

#Region "GetExclusiveSpan"

    Friend Overrides Function GetExclusiveSpan(ByVal csr As ColScrollRegion) As Integer
        ' If the column header is hidden then we shouldn't take into account its extent
        ' in offset calculations.
        ' 
        Return If(Not Me.Column.Hidden AndAlso csr Is Me.ExclusiveColScrollRegion,
                  Me.Column.ColSpan, 0)
    End Function

#End Region ' GetExclusiveSpan

#Region "SetExtent"

    ''' <summary>
    ''' The incoming width includes the row-selector width when this header is the first item, so
    ''' that part is removed before the column is sized. Example: 120 with a selector width of 20
    ''' sets 100.
    ''' </summary>
    Friend Overrides Sub SetExtent(ByVal width As Integer, ByVal fromUserAction As Boolean)
        If Me.FirstItem Then
            width -= Me.Band.RowSelectorExtent
        End If

        ' A user action passes False for both the second and third SetWidth arguments; a
        ' programmatic call passes True for both. The last three arguments are True in both cases.
        If fromUserAction Then
            Me.Column.SetWidth(width, False, Not fromUserAction, True, True, True)
            Return
        End If

        Me.Column.SetWidth(width, True, Not fromUserAction, True, True, True)
    End Sub

#End Region ' SetExtent

#Region "AllowSwapping"

    ' To support column swapping.
    '
    Friend Overrides ReadOnly Property AllowSwapping As Boolean
        Get
            Return Me.Column.AllowSwapping
        End Get
    End Property

#End Region ' AllowSwapping

#Region "HitTestHeader"

    ''' <summary>
    ''' Decides whether this header may be dropped at the given point. The first stage checks scroll
    ''' regions. The second applies the AllowColMoving rules for the kind of drop target.
    ''' </summary>
    Friend Overrides Function HitTestHeader(ByVal dragStrategy As DropTargetItem, ByVal point As System.Drawing.Point) As Boolean
        Dim csrs As ColScrollRegionsCollection = Me.Column.Layout.GetColScrollRegionsSynced(False)
        Dim csrNeeded As ColScrollRegion
        Dim csrCurr As ColScrollRegion

        ' The headers in an exclusive csr are not aligned with the the scrollable non-
        ' exclusive col scroll regions. So prevent dropping of headers in exclusive 
        ' scroll regions from outside and headers in scrollable csr's from inside such
        ' exclusive csr's.
        ' 
        If csrs IsNot Nothing Then
            ' A header in an exclusive region may only land in an exclusive region with the same
            ' SafeOrigin. A header not in one is rejected over an exclusive region unless the band
            ' is in card view or AutoFitColumns is on. A point outside every region is rejected.
            ' Without a regions collection, this stage is skipped.
            csrNeeded = Me.ExclusiveColScrollRegionResolved
            csrCurr = csrs.RegionAt(point.X)

            If csrCurr Is Nothing Then
                Return False
            End If

            If csrNeeded IsNot Nothing Then
                If Not csrCurr.IsExclusive OrElse csrCurr.SafeOrigin <> csrNeeded.SafeOrigin Then
                    Return False
                End If
            ElseIf csrCurr.IsExclusive AndAlso Not Me.Band.CardView AndAlso Not Me.Band.Layout.AutoFitColumns Then
                Return False
            End If
        End If

        Dim moving As AllowColMoving = Me.Band.AllowColMovingResolved
        Dim result As Boolean = False

        ' If the drop target is a column, then make sure that we are in the same
        ' group and at nested level.
        '
        If dragStrategy.IsDropTargetColumn Then
            Dim targetHeader As ColumnHeader = dragStrategy.ColumnHeader

            If targetHeader IsNot Nothing Then
                Dim targetGroup As UltraGridGroup = targetHeader.Group

                Dim isDesignMode As Boolean = False

                If Me.Column.Layout.Grid IsNot Nothing Then
                    ' True only when the designer is active and moving is NotAllowed, so the
                    ' designer overrides only that setting.
                    isDesignMode = Me.Column.Layout.Grid.DesignMode AndAlso moving = AllowColMoving.NotAllowed
                End If

                ' If the grid is in design mode, we want to allow moving of hidden columns
                ' too.
                ' 
                If moving = AllowColMoving.WithinGroup OrElse isDesignMode Then
                    If targetGroup IsNot Nothing Then
                        If targetGroup Is Me.Group Then
                            result = True
                        Else
                            result = False
                        End If

                        Return result
                    End If
                End If

                ' WithinBand, WithinGroup with an ungrouped target, or the designer override all
                ' require the same band. NotAllowed outside the designer leaves result False.
                If moving = AllowColMoving.WithinBand OrElse
                    (moving = AllowColMoving.WithinGroup AndAlso targetGroup Is Nothing) OrElse isDesignMode Then
                    Dim targetBand As UltraGridBand = dragStrategy.GridItem.Band
                    Dim thisBand As UltraGridBand = Me.Band

                    result = targetBand Is thisBand
                End If
            End If
        ElseIf dragStrategy.IsDropTargetGroup OrElse dragStrategy.IsDropTargetEmptyLevel Then
            ' If the drop target is a group then make sure that we are in the same band.
            '
            Dim targetGroup As UltraGridGroup = dragStrategy.GroupHeader.Group
            ' Group and empty-level targets from another band are rejected outright.
            If targetGroup IsNot Nothing AndAlso targetGroup.Band IsNot Me.Band Then
                Return False
            End If

            ' WithinGroup needs the same group. If the target has no group under WithinGroup, the
            ' result stays False, and NotAllowed also gives False here.
            If moving = AllowColMoving.WithinGroup AndAlso targetGroup IsNot Nothing Then
                result = targetGroup Is Me.Group
            ElseIf moving = AllowColMoving.WithinBand Then
                result = True
            End If
        End If

        Return result
    End Function

#End Region ' HitTestHeader

#Region "PrepareSwapDropDown"

    Friend Overrides Sub PrepareSwapDropDown(ByVal dropDownAction As ValueList)
        ' The swap drop-down is filled by the column with its own swap candidates.
        Me.Column.PopulateValueListItems(dropDownAction)
    End Sub

#End Region ' PrepareSwapDropDown

#Region "OnSwapTargetSelected"

    ' To support column swapping.
    '
    Friend Overrides Sub OnSwapTargetSelected(ByVal header As HeaderBase)
        ' The swap is done by the column, using the column behind the chosen header.
        Me.Column.SwapWith(header.Column)
    End Sub

#End Region ' OnSwapTargetSelected

#Region "TryStartDrag"

    Friend Function CanStartDrag() As Boolean
        ' Takes the same path as TryStartDrag with alwaysBeginDrag False, so a drag can actually
        ' begin when initialization succeeds.
        Return Me.TryStartDrag(False)
    End Function

    ''' <summary>
    ''' Builds a drag context for this band with no selection and initializes it from this header.
    ''' It then hands the context to the grid's DragEffect and runs DoDragDrop. The result is True
    ''' only when that drag was started.
    ''' </summary>
    Friend Function TryStartDrag(ByVal alwaysBeginDrag As Boolean) As Boolean
        Dim grid As UltraGrid = TryCast(Me.Column.Layout.Grid, UltraGrid)
        Dim ownerBand As UltraGridBand = Me.Band

        ' Disabled the drag behavior of column headers of disabled columns.
        '
        If grid Is Nothing OrElse Me.IsDisabled Then
            Return False
        End If

        Dim dragStrategy As New DragSelectionContext(ownerBand, grid, Nothing, alwaysBeginDrag)
        If dragStrategy.InitializeFrom(Me) Then
            Dim dragEffect As DragOperation = grid.DragEffect
            If dragEffect IsNot Nothing Then
                dragEffect.SetDragStrategy(dragStrategy, RowMode.Default)

                ' Now initiate the Drag and Drop operation.
                dragEffect.DoDragDrop()
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Like TryStartDrag, but the drag carries the grid's current selection, and at least one
    ''' column must be selected.
    ''' </summary>
    Friend Function TryStartDragSelected() As Boolean
        Dim grid As UltraGrid = TryCast(Me.Column.Layout.Grid, UltraGrid)
        Dim ownerBand As UltraGridBand = Me.Band

        ' Disabled the drag behavior of column headers of disabled columns.
        '
        If grid Is Nothing OrElse Me.IsDisabled Then
            Return False
        End If

        Dim selection As Selected = grid.Selected
        If selection Is Nothing Then
            Return False
        End If

        If selection.Columns Is Nothing OrElse 0 = selection.Columns.Count Then
            Return False
        End If

        Dim dragStrategy As New DragSelectionContext(ownerBand, grid, selection)
        If dragStrategy.InitializeFrom(Me) Then
            Dim dragEffect As DragOperation = grid.DragEffect
            If dragEffect IsNot Nothing Then
                dragEffect.SetDragStrategy(dragStrategy, RowMode.Default)

                ' Now initiate the Drag and Drop operation.
                dragEffect.DoDragDrop()
                Return True
            End If
        End If

        Return False
    End Function

#End Region ' TryStartDrag

#Region "SetOrigin"

    Friend Overrides Sub SetOrigin(ByVal origin As Integer)
        ' The base records the origin first, and the column's RelativeOrigin is then set to the
        ' same value so the two agree.
        MyBase.SetOrigin(origin)

        Me.Column.RelativeOrigin = origin
    End Sub

#End Region ' SetOrigin

#Region "AcceptVisitor"

    ''' <summary>
    ''' Links this column after the matching column of a synchronized band. Starting at syncWith and
    ''' walking up through synchedBandAbove, it stops at the first band that has a column at the
    ''' same index, level and exclusive region. Hidden headers and a missing syncWith do nothing.
    ''' </summary>
    Friend Overrides Sub AcceptVisitor(ByVal syncWith As SynchedBand)
        If syncWith Is Nothing OrElse Me.Hidden Then
            Return
        End If

        Dim indexInBand As Integer = Me.Band.IndexOf(Me._column)
        Dim synchedColumn As UltraGridColumn = Nothing
        Dim synched As SynchedBand = syncWith
        While synched IsNot Nothing AndAlso synchedColumn Is Nothing
            synchedColumn = synched.Band.GetColumnUsingLevelExt(indexInBand, Me.Column.Level, Me.ExclusiveColScrollRegion)
            synched = synched.synchedBandAbove
        End While

        If synchedColumn IsNot Nothing Then
            Me.Column.LinkAfter(synchedColumn)
        End If
    End Sub

#End Region ' AcceptVisitor

#Region "GetColumnAtPoint"

    Friend Overrides Function GetColumnAtPoint(ByVal colSpan As Integer, ByVal level As Integer, ByVal indexInBand As Integer, ByVal csr As ColScrollRegion) As UltraGridColumn
        ' Matches only a visible column whose zero-based span, level and exclusive region all
        ' equal the arguments. Example: ColSpan 3 at level 1 matches colSpan 2 with level 1.
        ' indexInBand is not used.
        If Me._column.Hidden OrElse
            Me._column.ColSpan - 1 <> colSpan OrElse
            Me._column.Level <> level OrElse
            csr IsNot Me._column.Header.ExclusiveColScrollRegion Then
            Return Nothing
        End If

        Return Me._column
    End Function

#End Region ' GetColumnAtPoint

#Region "ActivationResolved"

    Friend Overrides ReadOnly Property ActivationResolved As Activation
        Get
            ' Activation is taken as-is from the column.
            Return Me._column.ActivationResolved
        End Get
    End Property

#End Region ' ActivationResolved

#Region "SortIndicator"

    Friend Overrides ReadOnly Property SortIndicator As SortIndicator
        Get
            Return Me._column.SortIndicator
        End Get
    End Property

#End Region ' SortIndicator

#Region "SelectChangeType"

    Friend Overrides ReadOnly Property SelectChangeType As PhaseKind
        Get
            ' Selection changes caused by this header are reported as column changes.
            Return PhaseKind.Column
        End Get
    End Property

#End Region ' SelectChangeType

#Region "CloneHeader"

    Friend Function CloneHeader() As ColumnHeader
        ' MemberwiseClone makes a shallow copy: the clone shares the same column reference, and no
        ' new event subscription is added for it.
        Dim newColHeader As ColumnHeader = DirectCast(Me.MemberwiseClone(), ColumnHeader)

        If newColHeader Is Nothing Then
            Return Nothing
        End If

        Return newColHeader
    End Function

#End Region ' CloneHeader

#Region "ISerializable"

    Private Sub ISerializable_GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo,
                                            ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' The explicit interface member passes straight through to the inherited GetObjectData.
        Me.GetObjectData(info, context)
    End Sub

#End Region ' ISerializable

#Region "SelectionStrategyDefault"

    Friend Overrides ReadOnly Property SelectionStrategyDefault As ISelectionStrategy
        Get
            ' The band must implement ISelectionStrategyProvider, or DirectCast throws
            ' InvalidCastException.
            Return DirectCast(Me.Band, ISelectionStrategyProvider).SelectionStrategyColumn
        End Get
    End Property

#End Region ' SelectionStrategyDefault

#Region "OnSelecting"

    ' Initializes (selects) the selected collection with this item.
    ' 
    Friend Overrides Sub OnSelecting(ByVal selection As Selected)
        If selection Is Nothing Then
            ' A null selection is rejected before anything is added.
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_112"))
        End If

        selection.Columns.InternalAdd(Me)
    End Sub

#End Region ' OnSelecting

#Region "OnDeselecting"

    ' Deselects this item from the selected collection. 
    ' 
    Friend Overrides Sub OnDeselecting(ByVal selection As Selected)
        selection.Columns.InternalRemove(Me)
    End Sub

#End Region ' OnDeselecting

#Region "OnSelectionChanging"

    Friend Overrides Sub OnSelectionChanging(ByVal source As Selected, ByVal target As Selected)
        ' Copies each header in the source's Columns into the target. If the source has no Columns
        ' collection, nothing is copied.
        If source.Columns IsNot Nothing Then
            For Each header As ColumnHeader In source.Columns
                target.Columns.InternalAdd(header)
            Next
        End If
    End Sub

#End Region ' OnSelectionChanging

#Region "VisiblePositionWithinBand"

    ''' <summary>
    ''' Returns the visible position relative to its containing band. Note that this position is different from 
    ''' the VisiblePosition property for groups and ungrouped cols. This position takes the group positions into
    ''' consideration for grouped columns when grouping is involved. Returns -1 if the column belongs to no
    ''' group while groups are displayed.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property VisiblePositionWithinBand As Integer
        Get
            ' Stays -1 when groups are displayed and the column has no group.
            Dim visIndex As Integer = -1

            If Me.Band.GroupsDisplayed Then
                If Me.Column.Group IsNot Nothing Then
                    ' Add the counts of the columns in the groups that precede this column's
                    ' group to the column's index within its group.
                    '
                    visIndex = Me.Column.Group.Columns.IndexOf(Me.Column)
                    ' Adds the full Columns.Count of each group placed before this column's group.
                    ' Example: ordered groups G1 (3 columns), G2 (2 columns) and G3, with the
                    ' column at index 1 in G3, give 1 + 3 + 2 = 6.
                    For i As Integer = 0 To Me.Band.OrderedGroupHeaders.Count - 1
                        If Me.Band.OrderedGroupHeaders(i).Group Is Me.Column.Group Then
                            Exit For
                        Else
                            visIndex += Me.Band.OrderedGroupHeaders(i).Group.Columns.Count
                        End If
                    Next
                End If
            Else
                ' When groups are not displayed, return the index in the OrderedColumnHeaders.
                ' 
                visIndex = Me.Band.OrderedColumnHeaders.IndexOf(Me.Column.Header)
            End If

            Return visIndex
        End Get
    End Property

#End Region ' VisiblePositionWithinBand

#Region "ApplySelectionChange"

    ''' <summary>
    ''' Builds the selection for a click on this header. The anchor is the item that is current in
    ''' the active column scroll region. The headers between the anchor and this header are added,
    ''' and without Shift the existing column, row and cell selections outside that range are kept
    ''' as well.
    ''' </summary>
    Friend Overrides Sub ApplySelectionChange(ByRef currentlySelected As Selected,
        ByVal shiftDown As Boolean, ByVal ctrlDown As Boolean, ByVal currentlySelectedOverall As Selected)
        Dim activeItem As GridItemBase = Me.Band.Layout.Grid.ActiveColScrollRegion.GetCurrentGridItem()
        Dim activeCol As ColumnHeader = TryCast(activeItem, ColumnHeader)

        Dim activeGroup As UltraGridGroup
        Dim targetCol As UltraGridColumn

        ' If the anchor is a group header for a different group, the anchor becomes that group's
        ' last selectable column when the group lies to the right, and its first selectable column
        ' otherwise.
        If TypeOf activeItem Is GroupHeader Then
            activeGroup = DirectCast(activeItem, GroupHeader).Group

            ' For an ungrouped column, or a group header of this column's own group, activeCol
            ' stays Nothing, because TryCast of a group header fails.
            If Me.Column.Group IsNot Nothing AndAlso activeGroup IsNot Me.Column.Group Then
                If activeGroup.Header.VisiblePosition > Me.Column.Group.Header.VisiblePosition Then
                    targetCol = activeGroup.Columns.LastSelectableColumn
                Else
                    targetCol = activeGroup.Columns.FirstSelectableColumn
                End If

                If targetCol IsNot Nothing Then
                    activeCol = targetCol.Header
                End If
            End If
        End If

        ' With ctrlDown and the anchor, the range of headers comes from the base class, and each
        ' header is added to the working selection.
        Dim targetHeaders As HeadersCollection = Me.GetHeadersInRange(ctrlDown, activeCol)

        For i As Integer = 0 To targetHeaders.Count - 1
            currentlySelected.Columns.InternalAdd(DirectCast(targetHeaders(i), ColumnHeader))
        Next

        targetHeaders = Nothing

        If Not shiftDown Then
            Dim visPos As Integer
            Dim thisVisPos As Integer = Me.Column.GetVisiblePosition()
            ' With no anchor, the active position equals this header's position, so only columns
            ' at other positions are kept.
            Dim activeVisPos As Integer = If(activeCol IsNot Nothing, activeCol.VisiblePosition, thisVisPos)

            ' Also preserve the currently selected columns outside the range.
            '
            For Each header As ColumnHeader In currentlySelectedOverall.Columns
                visPos = header.VisiblePosition

                ' Example: this header at 5 and the anchor at 2 keep selected columns below 2 or
                ' above 5. With this header at 2 and the anchor at 5, the second branch keeps
                ' those below 2 or above 5.
                If thisVisPos > activeVisPos Then
                    If visPos < activeVisPos OrElse visPos > thisVisPos Then
                        currentlySelected.Columns.InternalAdd(header)
                    End If
                ElseIf visPos < thisVisPos OrElse visPos > activeVisPos Then
                    currentlySelected.Columns.InternalAdd(header)
                End If
            Next

            ' Also preserve the currently selected rows and cells.
            '
            Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
            ' Rows and cells already selected in the grid are carried into the new selection
            ' unchanged.
            If grid IsNot Nothing Then
                For Each row As UltraGridRow In grid.Selected.Rows
                    currentlySelected.Rows.InternalAdd(row)
                Next

                For Each cell As UltraGridCell In grid.Selected.Cells
                    currentlySelected.Cells.InternalAdd(cell)
                Next
            End If
        End If
    End Sub

#End Region ' ApplySelectionChange

#Region "SetSelectedValue"

    Friend Overrides Sub SetSelectedValue(ByVal isSelected As Boolean)
        ' Does nothing unless the value actually changes, so the notification and cache bump below
        ' also run only on a change.
        If Me.selectedValue <> isSelected Then
            Me.selectedValue = isSelected

            ' We still need to set the Selected property on the GroupHeader
            ' since we may not be selecting all the columns in the group
            '
            If Me.Column.Group IsNot Nothing AndAlso Me.Column.Group.Header IsNot Nothing Then
                ' Deselecting one column deselects the group header at once. Selecting one marks
                ' the group header only after every column of the group reports Selected; the loop
                ' also visits this column's header, and selectedValue has already been updated
                ' above.
                If Not isSelected Then
                    Me.Column.Group.Header.SetSelectedInternal(isSelected)
                Else
                    Dim allColumnsInGroupSelected As Boolean = True
                    For i As Integer = 0 To Me.Column.Group.Columns.Count - 1
                        If Not Me.Column.Group.Columns(i).Header.Selected Then
                            allColumnsInGroupSelected = False
                            Exit For
                        End If
                    Next

                    If allColumnsInGroupSelected Then
                        Me.Column.Group.Header.SetSelectedInternal(isSelected)
                    End If
                End If
            End If

            ' Raise the specific prop change notification.
            '
            Me.Column.NotifyPropChange(PropertyIds.Selected, Nothing)
            Me.Column.IncrementChildElementsCacheVersion()
        End If
    End Sub

#End Region ' SetSelectedValue

#Region "GetColumn"

    Friend Overrides Function GetColumn() As UltraGridColumn
        Return Me._column
    End Function

#End Region ' GetColumn

#Region "DefaultVisiblePosition"

    Friend Overrides ReadOnly Property DefaultVisiblePosition As Integer
        Get
            ' The default position is the column's Index when the column belongs to a band, and -1
            ' otherwise.
            Return If(Me._column Is Nothing OrElse Me._column.Band Is Nothing,
                      -1, Me._column.Index)
        End Get
    End Property

    Public Overrides Property VisiblePosition As Integer
        Get
            Return MyBase.VisiblePosition
        End Get
        Set(ByVal value As Integer)
            ' Without a column or band, the raw value is stored in visiblePos.
            If Me._column Is Nothing OrElse Me._column.Band Is Nothing Then
                Me.visiblePos = value
                Return
            End If

            ' The column does the repositioning, and the base then stores the position the column
            ' actually reports, which can differ from the value requested.
            Me._column.SetVisiblePosition(value)

            MyBase.VisiblePosition = Me._column.GetVisiblePosition()
        End Set
    End Property

    Protected Overrides Function ShouldSerializeVisiblePosition() As Boolean
        If Me._column IsNot Nothing Then
            ' Grouped columns, and columns with a nonzero GroupId, never serialize the header's
            ' visible position.
            If Me._column.Group IsNot Nothing OrElse 0 <> Me._column.GroupId Then
                Return False
            End If
        End If

        Dim defaultVisiblePos As Integer = Me.DefaultVisiblePosition

        ' With no default (-1), the value is serialized only if a position was serialized before.
        ' Otherwise it is serialized when the current position differs from Index. Example: Index
        ' 3 and VisiblePosition 5 give True.
        If defaultVisiblePos < 0 Then
            Return Me.SerializedVisiblePosition >= 0
        Else
            Return Not (Me.VisiblePosition = defaultVisiblePos)
        End If
    End Function

#End Region ' DefaultVisiblePosition

#Region "FilterOwner"

    ''' <summary>
    ''' Supplies the IValueListOwner for the filter drop-down, with the header and the filter
    ''' collection both required. The control and image list come from the header's grid. It reports
    ''' no edit control, no value lists and a zero image size, and marks the list as a drop-down
    ''' list. Its notification callbacks do nothing.
    ''' </summary>
    Friend Class FilterOwner
        Implements IValueListOwner

        Private _columnHeader As ColumnHeader = Nothing
        Private _columnFilters As ColumnFiltersCollection = Nothing

        Friend Sub New(ByVal columnHeader As ColumnHeader, ByVal columnFilters As ColumnFiltersCollection)
            If columnHeader Is Nothing Then
                Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_108"), StringResources.GetString("LE_ArgumentNullException_321"))
            End If

            If columnFilters Is Nothing Then
                Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_110"), StringResources.GetString("LE_ArgumentNullException_322"))
            End If

            Me._columnFilters = columnFilters
            Me._columnHeader = columnHeader
        End Sub

        Friend ReadOnly Property ColumnHeader As ColumnHeader
            Get
                Return Me._columnHeader
            End Get
        End Property

        Private ReadOnly Property OwnerControl As System.Windows.Forms.Control Implements IValueListOwner.Control
            Get
                ' Requires the header's band and layout to be reachable. The grid's own control is
                ' given as the owner.
                Return Me.ColumnHeader.Band.Layout.Grid
            End Get
        End Property

        Private ReadOnly Property OwnerEditControl As System.Windows.Forms.Control Implements IValueListOwner.EditControl
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property OwnerImageList As System.Windows.Forms.ImageList Implements IValueListOwner.ImageList
            Get
                Return Me.ColumnHeader.Band.Layout.Grid.ImageList
            End Get
        End Property

        Private ReadOnly Property OwnerValueLists As ValueListsCollection Implements IValueListOwner.ValueLists
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property OwnerSizeOfImages As System.Drawing.Size Implements IValueListOwner.SizeOfImages
            Get
                Return New System.Drawing.Size(0, 0)
            End Get
        End Property

        Private ReadOnly Property OwnerIsDropDownList As Boolean Implements IValueListOwner.IsDropDownList
            Get
                Return True
            End Get
        End Property

        Private Sub OnListGotFocus() Implements IValueListOwner.OnListGotFocus
        End Sub

        Private Sub ResolveValueListAppearance(ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags) Implements IValueListOwner.ResolveValueListAppearance
        End Sub

        Private Sub OnCloseUp() Implements IValueListOwner.OnCloseUp
        End Sub

        Private Sub OnSelectedItemChanged() Implements IValueListOwner.OnSelectedItemChanged
        End Sub

        Private Sub OnSelectionChangeCommitted() Implements IValueListOwner.OnSelectionChangeCommitted
        End Sub
    End Class

#End Region ' FilterOwner

End Class ' end ColumnHeader

#End Region ' ColumnHeader
