' Adapts a grid group to the shared header machinery, so that sizing, column navigation, drag and
' drop, selection and ordering all operate on the group. Nearly every member reads from or
' forwards to the owning group, and its band, through the parentGroup field. For the first item in
' the row, width values shift by the band's row selector extent: Extent adds it, SetExtent
' subtracts it before applying a width to the group, and GetResizeRange widens the minimum to
' match. Selecting the header selects the group's column headers instead, and Selected is derived
' back from their state. Setting VisiblePosition moves the header within the band's ordered group
' headers list.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Win

''' <summary>
''' The header of a group.
''' </summary>
<Serializable()>
Public NotInheritable Class GroupHeader
    Inherits HeaderBase
    Implements ISerializable

    ''' <summary>
    ''' Set by the constructor or by SetGroup. The deserialization constructor leaves it Nothing,
    ''' which is why Band, DefaultHeaderCaption, Selectable, DefaultVisiblePosition and the
    ''' VisiblePosition setter check it.
    ''' </summary>
    Private parentGroup As UltraGridGroup
    ''' <summary>
    ''' Cached copies of the first and last item flags; their setters also push each value into the
    ''' owning group.
    ''' </summary>
    Private isFirstItem As Boolean = False
    Private isLastItem As Boolean = False

    Friend Sub New(ByVal group As UltraGridGroup)
        Me.parentGroup = group
        ' -1 marks the position as not yet assigned.
        Me.visiblePos = -1
    End Sub

    Private Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Me.visiblePos = -1
        ' The group is not known at this point, so parentGroup stays Nothing until SetGroup
        ' attaches one.
        Me.DeserializeHelper(info, context)
    End Sub

    Private Sub ISerializable_GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        Me.GetObjectData(info, context)
    End Sub

    Friend Sub SetGroup(ByVal group As UltraGridGroup)
        Me.parentGroup = group
        ' The appearances depend on the group, so they are rebuilt after the group changes.
        Me.RefreshAppearanceCollection()
    End Sub

    ''' <summary>
    ''' Returns the group this header belongs to.
    ''' </summary>
    Public Overrides ReadOnly Property Group As UltraGridGroup
        Get
            Return Me.parentGroup
        End Get
    End Property

    ''' <summary>
    ''' Returns the band of the group.
    ''' </summary>
    <Browsable(False)>
    Public Overrides ReadOnly Property Band As UltraGridBand
        Get
            If Me.parentGroup Is Nothing Then
                Return Nothing
            End If
            Return Me.parentGroup.Band
        End Get
    End Property

    ''' <summary>
    ''' Group headers report a pivot only on the column scroll region; ApplySelectionChange reads
    ''' its pivot from the active column scroll region.
    ''' </summary>
    Friend Overrides ReadOnly Property PivotOnRowScrollRegion As Boolean
        Get
            Return False
        End Get
    End Property

    Friend Overrides ReadOnly Property PivotOnColScrollRegion As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property DefaultHeaderCaption As String
        Get
            If Me.parentGroup Is Nothing Then
                Return String.Empty
            End If
            Return Me.parentGroup.Key
        End Get
    End Property

    Friend Overrides ReadOnly Property Extent As Integer
        Get
            Dim rowSelectorExtent As Integer = 0
            ' Only the first item also covers the row selector area. For example, a group extent
            ' of 200 with a row selector extent of 20 gives 220.
            If Me.FirstItem AndAlso Me.Band IsNot Nothing Then
                rowSelectorExtent = Me.Band.RowSelectorExtent
                Return Me.parentGroup.Extent + rowSelectorExtent
            End If
            Return Me.parentGroup.Extent
        End Get
    End Property

    ''' <summary>
    ''' Returns the first column that is not hidden, skipping disabled headers unless
    ''' includeDisabled is set. Unlike the Next and Previous methods, it does not filter by scroll
    ''' region.
    ''' </summary>
    Friend Overrides Function GetFirstColumn(ByVal includeDisabled As Boolean) As UltraGridColumn
        Dim columns As GroupColumnsCollection = Me.Group.Columns
        If columns Is Nothing Then
            Return Nothing
        End If
        For i As Integer = 0 To columns.Count - 1
            Dim column As UltraGridColumn = columns(i)
            If Not column.Hidden Then
                If includeDisabled OrElse Not column.Header.IsDisabled Then
                    Return column
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Scans backwards and keeps the most recent eligible candidate, so that reaching the given
    ''' column yields the nearest eligible column after it. With columns A, B, C, D and C hidden,
    ''' the call for A records D, skips C, records B, then returns B at A. A column that is not in
    ''' the group gives Nothing.
    ''' </summary>
    Friend Overrides Function GetNextColumn(ByVal column As UltraGridColumn, ByVal includeDisabled As Boolean) As UltraGridColumn
        Dim columns As GroupColumnsCollection = Me.Group.Columns
        If columns Is Nothing Then
            Return Nothing
        End If
        ' Candidates must share this header's exclusive column scroll region. GetPreviousColumn
        ' compares against the given column's region instead.
        Dim region As ColScrollRegion = Me.ExclusiveColScrollRegion
        Dim nextColumn As UltraGridColumn = Nothing
        For i As Integer = columns.Count - 1 To 0 Step -1
            If column Is columns(i) Then
                Return nextColumn
            End If
            Dim candidate As UltraGridColumn = columns(i)
            If Not candidate.Hidden AndAlso candidate.Header.ExclusiveColScrollRegion Is region Then
                If includeDisabled OrElse Not candidate.Header.IsDisabled Then
                    nextColumn = columns(i)
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Mirrors GetNextColumn with a forward scan. The last eligible column seen before the given
    ''' column is the result, and the first column gives Nothing.
    ''' </summary>
    Friend Overrides Function GetPreviousColumn(ByVal column As UltraGridColumn, ByVal includeDisabled As Boolean) As UltraGridColumn
        Dim columns As GroupColumnsCollection = Me.Group.Columns
        If columns Is Nothing Then
            Return Nothing
        End If
        Dim previousColumn As UltraGridColumn = Nothing
        Dim region As ColScrollRegion = column.Header.ExclusiveColScrollRegion
        For i As Integer = 0 To columns.Count - 1
            Dim candidate As UltraGridColumn = columns(i)
            If column Is candidate Then
                Return previousColumn
            End If
            If Not candidate.Hidden AndAlso candidate.Header.ExclusiveColScrollRegion Is region Then
                If includeDisabled OrElse Not candidate.Header.IsDisabled Then
                    previousColumn = candidate
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same eligibility rules as GetFirstColumn, scanning from the end of the group's columns.
    ''' </summary>
    Friend Overrides Function GetLastColumn(ByVal includeDisabled As Boolean) As UltraGridColumn
        Dim columns As GroupColumnsCollection = Me.Group.Columns
        If columns Is Nothing Then
            Return Nothing
        End If
        Dim column As UltraGridColumn = Nothing
        For i As Integer = columns.Count - 1 To 0 Step -1
            column = columns(i)
            If Not column.Hidden Then
                If includeDisabled OrElse Not column.Header.IsDisabled Then
                    Return column
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' No search happens here. The column itself is returned when it is in scope and allowed by the
    ''' disabled check, otherwise Nothing.
    ''' </summary>
    Friend Overrides Function GetNextColumnScoped(ByVal column As UltraGridColumn, ByVal inScope As Boolean, ByVal includeDisabled As Boolean) As UltraGridColumn
        If Not inScope OrElse (Not includeDisabled AndAlso column.Header.IsDisabled) Then
            Return Nothing
        End If
        Return column
    End Function

    Friend Overrides Function GetPreviousColumnScoped(ByVal column As UltraGridColumn, ByVal inScope As Boolean, ByVal includeDisabled As Boolean) As UltraGridColumn
        If Not inScope OrElse (Not includeDisabled AndAlso column.Header.IsDisabled) Then
            Return Nothing
        End If
        Return column
    End Function

    Friend Overrides ReadOnly Property IsGroup As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property Hidden As Boolean
        Get
            Return Me.parentGroup.Hidden
        End Get
    End Property

    Friend Overrides Property FirstItem As Boolean
        Get
            Return Me.isFirstItem
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored locally and mirrored to the group, so that both sides agree on
            ' row-edge status.
            Me.isFirstItem = value
            Me.Group.FirstItem = value
        End Set
    End Property

    Friend Overrides Property LastItem As Boolean
        Get
            Return Me.isLastItem
        End Get
        Set(ByVal value As Boolean)
            Me.isLastItem = value
            Me.parentGroup.LastItem = value
        End Set
    End Property

    Friend Overrides Sub SetOrigin(ByVal origin As Integer)
        ' The base class records the origin first; the group then relays its headers so that they
        ' follow the new origin.
        MyBase.SetOrigin(origin)
        Me.Group.LayoutHeaders()
    End Sub

    Friend Overrides ReadOnly Property SelectChangeType As PhaseKind
        Get
            Return PhaseKind.Group
        End Get
    End Property

    ''' <summary>
    ''' Starts a drag of this header alone, with no selection passed in the context. It returns True
    ''' only when the item initializes and the grid has a drag effect. The effect must be
    ''' initialized with the context before StartDrag is called.
    ''' </summary>
    Friend Function BeginDragGroup() As Boolean
        Dim groupBand As UltraGridBand = Me.Band
        Dim grid As UltraGrid = TryCast(Me.Group.Grid, UltraGrid)
        If grid Is Nothing OrElse Me.IsDisabled Then
            Return False
        End If
        Dim context As New DragDropContext(groupBand, grid, Nothing)
        If context.InitializeDragItem(Me) Then
            Dim dragEffect As DragOperation = grid.DragEffect
            If dragEffect IsNot Nothing Then
                dragEffect.Initialize(context, RowMode.None)
                dragEffect.StartDrag()
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same as BeginDragGroup, but it carries the grid's current selection and fails when there is
    ''' none.
    ''' </summary>
    Friend Function BeginDragGroupWithSelection() As Boolean
        Dim groupBand As UltraGridBand = Me.Band
        Dim grid As UltraGrid = TryCast(Me.Group.Grid, UltraGrid)
        If grid Is Nothing OrElse Me.IsDisabled Then
            Return False
        End If
        Dim selection As Selected = grid.Selected
        If selection Is Nothing Then
            Return False
        End If
        Dim context As New DragDropContext(groupBand, grid, selection)
        If context.InitializeDragItem(Me) Then
            Dim dragEffect As DragOperation = grid.DragEffect
            If dragEffect IsNot Nothing Then
                dragEffect.Initialize(context, RowMode.None)
                dragEffect.StartDrag()
                Return True
            End If
        End If
        Return False
    End Function

    Friend Overrides Sub GetResizeRange(ByRef minExtent As Integer, ByRef maxExtent As Integer)
        ' The group gives its own range, then the minimum is raised by whatever the header adds
        ' over the group. A group minimum of 50, a header extent of 220 and a group extent of 200
        ' give 70. The maximum is left unchanged.
        Me.Group.GetResizeRange(minExtent, maxExtent)
        If Me.Group.Extent <> Me.Extent Then
            minExtent = minExtent + (Me.Extent - Me.Group.Extent)
        End If
    End Sub

    Friend Overrides Function ComputeHeight(ByVal includeAll As Boolean) As Integer
        Return Me.Group.GetEffectiveWidth(includeAll)
    End Function

    ''' <summary>
    ''' Returns the height of the group header.
    ''' </summary>
    Public Overrides ReadOnly Property Height As Integer
        Get
            Return Me.Band.GroupHeaderHeight
        End Get
    End Property

    Friend Overrides Sub SetExtent(ByVal extent As Integer, ByVal isFinal As Boolean)
        ' Reverses the row selector padding that Extent adds, so the group receives only its own
        ' width. For example, 220 becomes 200 for a row selector extent of 20.
        If Me.FirstItem Then
            extent -= Me.Band.RowSelectorExtent
        End If
        Me.Group.ApplyWidth(extent, True, Not isFinal, True, True)
        ' A full header layout runs only once the resize is final. Intermediate calls apply the
        ' width with the final flag inverted.
        If isFinal Then
            Me.Group.LayoutHeaders()
        End If
    End Sub

    ''' <summary>
    ''' A drop is accepted only onto a group in the same band. That requires moving to resolve to
    ''' WithinBand, or design mode while moving is NotAllowed; any other resolved value rejects the
    ''' drop.
    ''' </summary>
    Friend Overrides Function HitTestHeader(ByVal dropTarget As DropTargetItem, ByVal point As Point) As Boolean
        Dim canDrop As Boolean = False
        Dim allowMoving As AllowGroupMoving = Me.Band.AllowGroupMovingResolved
        Dim designTime As Boolean = False
        If Me.Group.Grid IsNot Nothing Then
            designTime = Me.Group.Grid.DesignMode AndAlso allowMoving = AllowGroupMoving.NotAllowed
        End If
        If allowMoving = AllowGroupMoving.WithinBand OrElse designTime Then
            If dropTarget.IsDropTargetGroup Then
                Dim targetBand As UltraGridBand = dropTarget.GridItem.Band
                Dim sourceBand As UltraGridBand = Me.Band
                If targetBand IsNot sourceBand Then
                    canDrop = False
                Else
                    canDrop = True
                End If
            Else
                canDrop = False
            End If
        End If
        Return canDrop
    End Function

    Friend Overrides ReadOnly Property AllowSizing As Boolean
        Get
            Return Me.parentGroup.AllowSizing
        End Get
    End Property

    Friend Overrides ReadOnly Property AllowSwapping As Boolean
        Get
            Return Me.Group.AllowSwapping
        End Get
    End Property

    Friend Overrides Sub PrepareSwapDropDown(ByVal valueList As ValueList)
        Me.Group.PopulateValueList(valueList)
    End Sub

    Friend Overrides Sub OnSwapTargetSelected(ByVal header As HeaderBase)
        Me.Group.SwapWith(header.Group)
    End Sub

    Friend Overrides ReadOnly Property ActivationResolved As Activation
        Get
            Return Me.parentGroup.ActivationResolved
        End Get
    End Property

    Friend Overrides ReadOnly Property SelectionStrategyDefault As ISelectionStrategy
        Get
            ' Groups select through the band's column selection strategy, which matches
            ' OnSelecting adding column headers rather than the group itself.
            Return DirectCast(Me.Band, ISelectionStrategyProvider).SelectionStrategyColumn
        End Get
    End Property

    ''' <summary>
    ''' Returns true if all the visible, enabled column headers of the group are selected.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Overrides Property Selected As Boolean
        Get
            ' True only when at least one visible, enabled column header exists and every such
            ' header is selected. A group whose column headers are all hidden or disabled reports
            ' False.
            Dim result As Boolean = True
            Dim hasSelectableHeader As Boolean = False
            For i As Integer = 0 To Me.parentGroup.Columns.Count - 1
                Dim header As ColumnHeader = Me.parentGroup.Columns(i).Header
                If Not header.Hidden AndAlso header.Enabled Then
                    If Not header.Selected Then
                        Return False
                    End If
                    hasSelectableHeader = True
                End If
            Next
            If hasSelectableHeader Then
                Return result
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            MyBase.Selected = value
        End Set
    End Property

    ''' <summary>
    ''' Adds every column header of the group to the selection, including hidden and disabled ones,
    ''' then marks this header as selected.
    ''' </summary>
    Friend Overrides Sub OnSelecting(ByVal selection As Selected)
        If selection Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_153"))
        End If
        For i As Integer = 0 To Me.parentGroup.Columns.Count - 1
            selection.Columns.InternalAdd(Me.parentGroup.Columns(i).Header)
        Next
        Me.SetSelectedInternal(True)
    End Sub

    Friend Overrides Sub OnDeselecting(ByVal selection As Selected)
        ' Removes the same column headers that OnSelecting added. There is no null check on
        ' selection here.
        For i As Integer = 0 To Me.parentGroup.Columns.Count - 1
            selection.Columns.InternalRemove(Me.parentGroup.Columns(i).Header)
        Next
    End Sub

    Friend Overrides Sub ApplySelectionChange(ByRef newSelection As Selected, ByVal clearExisting As Boolean, ByVal inclusive As Boolean, ByVal initialSelection As Selected)
        ' The pivot comes from the active column scroll region's current item. It is used both to
        ' build the header range and for the position comparison below.
        Dim pivotItem As GridItemBase = Me.Band.Layout.Grid.ActiveColScrollRegion.GetCurrentGridItem()
        Dim pivotHeader As GroupHeader = TryCast(pivotItem, GroupHeader)
        Dim headers As HeadersCollection = Me.GetHeadersInRange(inclusive, pivotHeader)
        For i As Integer = 0 To headers.Count - 1
            headers(i).OnSelecting(newSelection)
        Next
        headers = Nothing
        ' When keeping the existing selection, column headers from the initial selection are kept
        ' only if their visible position lies outside the span between the pivot and this header.
        ' With a pivot at 2 and this header at 5, positions below 2 or above 5 are kept. With this
        ' header at 1 and the pivot at 4, positions below 1 or above 4 are kept.
        If Not clearExisting Then
            Dim position As Integer
            Dim thisPosition As Integer = Me.VisiblePosition
            Dim pivotPosition As Integer = pivotHeader.VisiblePosition
            Dim header As ColumnHeader
            Dim enumerator As ColumnHeaderEnumerator = initialSelection.Columns.GetEnumerator()
            While enumerator.MoveNext()
                header = enumerator.Current
                position = header.VisiblePosition
                If thisPosition > pivotPosition Then
                    If position < pivotPosition OrElse position > thisPosition Then
                        newSelection.Columns.InternalAdd(header)
                    End If
                ElseIf position < thisPosition OrElse position > pivotPosition Then
                    newSelection.Columns.InternalAdd(header)
                End If
            End While
        End If
    End Sub

    Protected Overrides ReadOnly Property Selectable As Boolean
        Get
            If Me.parentGroup Is Nothing Then
                Return MyBase.Selectable
            End If
            ' A group without columns has nothing to select, because selection works through
            ' column headers.
            Return Not (Me.parentGroup.Columns.Count = 0)
        End Get
    End Property

    Protected Friend Overrides ReadOnly Property Draggable As Boolean
        Get
            If Me.Band Is Nothing Then
                Return False
            End If
            ' Any moving setting other than NotAllowed permits dragging. Otherwise dragging is
            ' allowed only when the grid is in design mode.
            If AllowGroupMoving.NotAllowed <> Me.Band.AllowGroupMovingResolved Then
                Return True
            End If
            Return Me.Band.Layout IsNot Nothing AndAlso Me.Band.Layout.Grid IsNot Nothing AndAlso Me.Band.Layout.Grid.DesignMode
        End Get
    End Property

    Friend Overrides ReadOnly Property DefaultVisiblePosition As Integer
        Get
            ' A detached group has no position, so -1 is returned. Otherwise the default is the
            ' group's index in its collection.
            If Me.parentGroup Is Nothing OrElse Me.parentGroup.Band Is Nothing Then
                Return -1
            End If
            Return Me.parentGroup.Index
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the position of the group among the band's groups.
    ''' </summary>
    Public Overrides Property VisiblePosition As Integer
        Get
            Return MyBase.VisiblePosition
        End Get
        Set(ByVal value As Integer)
            ' Without a group or band, the value is only stored, with no range check.
            If Me.parentGroup Is Nothing OrElse Me.parentGroup.Band Is Nothing Then
                Me.visiblePos = value
                Return
            End If
            If Me.Group.IsClone Then
                Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_154"))
            End If
            ' The valid range is 0 to one less than the number of ordered group headers in the
            ' band.
            If value < 0 OrElse value >= Me.Band.OrderedGroupHeaders.Count Then
                Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_155"), CObj(value), StringResources.GetString("LE_ArgumentOutOfRangeException_331"))
            End If
            Dim currentPosition As Integer = Me.Group.GetVisiblePosition()
            If value <> currentPosition Then
                ' Removing before inserting means the index refers to the list without this
                ' header. In a list of 4 headers, moving from 0 to 3 leaves 3 headers after the
                ' removal, and inserting at 3 appends at the end. The base class then records the
                ' value.
                Me.Band.OrderedGroupHeaders.RemoveHeader(Me)
                Me.Band.OrderedGroupHeaders.InsertHeader(value, Me)
                MyBase.VisiblePosition = value
            End If
        End Set
    End Property
End Class
