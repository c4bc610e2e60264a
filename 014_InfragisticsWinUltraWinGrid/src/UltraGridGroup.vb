#Region "Using statements"

Imports System.Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Globalization
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization

#End Region

''' <summary>
''' A group of columns within a band.
''' </summary>
<TypeConverter(GetType(UltraGridGroup.UltraGridGroupTypeConverter)), Serializable()> _
Partial Public Class UltraGridGroup
    Inherits Infragistics.Shared.KeyedSubObjectBase
    Implements ISerializable

#Region "Private Vars"

    ''' <summary>
    ''' Padding added to the caption width when no explicit width is set. For example, a 60 pixel
    ''' caption with swapping allowed gives 60 + 10 + 14 = 84.
    ''' </summary>
    Private Const defaultItemWidth As Integer = 14

    ''' <summary>
    ''' Last known position in the band's Groups collection; Index tests this slot first and
    ''' searches only when it no longer holds this group.
    ''' </summary>
    Private cachedIndex As Integer = 0
    ''' <summary>
    ''' Explicit width; 0 means none was set, so the Width getter falls back to a caption-based
    ''' width. It is serialized only when greater than 0.
    ''' </summary>
    Private widthInternal As Integer = 0

    ''' <summary>
    ''' Created lazily by CellAppearance, CopyFrom or deserialization; its change events are routed
    ''' to OnSubObjectPropChanged.
    ''' </summary>
    Private cellAppearanceHolder As AppearanceHolder = Nothing

    ' The group header allows the end user to customize the group header appearance.
    Private headerInternal As GroupHeader = Nothing

    ''' <summary>
    ''' Nothing for groups made by the public constructors or by deserialization until AttachToBand
    ''' runs. Index, RefreshColumnLists, Grid and the width and event paths read through it, so they
    ''' require a band.
    ''' </summary>
    Private bandInternal As UltraGridBand = Nothing
    Private hiddenValue As Boolean = False
    ''' <summary>
    ''' Set only by the band-based and clone constructors; GetIndex returns -1 while it is Nothing.
    ''' </summary>
    Private parentGroups As GroupsCollection = Nothing

    ''' <summary>
    ''' Stays Nothing until EnsureColumns, deserialization, cloning or DeserializeGroupColumns
    ''' creates it; most members treat Nothing as a group with no columns.
    ''' </summary>
    Private columnsList As GroupColumnsCollection = Nothing
    ''' <summary>
    ''' Temporary width override. GetEffectiveWidth prefers it while it is above 0, and ApplyWidth
    ''' clears it on every call, including calls that are cancelled.
    ''' </summary>
    Private contextWidthInternal As Integer = 0
    ''' <summary>
    ''' Band ColumnsVersion at the last pruning pass of the Columns getter; a mismatch triggers
    ''' another pass.
    ''' </summary>
    Private columnsVersion As Integer = 0

    ''' <summary>
    ''' Non-Nothing only on clones. Its fields are reused as plain slots: _group holds the source,
    ''' _firstVisiblePos the width, _lastLevel the visible position, and _lastVisiblePos/_firstLevel
    ''' receive the minimum and maximum resize widths.
    ''' </summary>
    Private cloneProperties As GroupLayoutState = Nothing

    ''' <summary>
    ''' True only while a BeforeGroupPosChanged event is being raised for this group by ApplyWidth,
    ''' SwapWith or MoveToInternal.
    ''' </summary>
    Private hasBeforePosChangedValue As Boolean = False

    ''' <summary>
    ''' Stored first/last flags. Their setters also recompute the per-column FirstItem/LastItem and
    ''' in-level flags.
    ''' </summary>
    Private firstItemValue As Boolean = False
    Private lastItemValue As Boolean = False

    ''' <summary>
    ''' 0 means unassigned. Band columns point back to a group through GroupId, which
    ''' DeserializeGroupColumns matches against this value.
    ''' </summary>
    Private internalIdValue As Int32 = 0

#End Region ' Private Vars

#Region "Constructors"
    ''' <summary>
    ''' Creates a new Group object.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New()

        ' Reset runs before any column list exists, so here it only clears Hidden and the cell
        ' appearance.
        Me.Reset()
    End Sub

    ''' <summary>
    ''' Used by the InstanceDescriptor the type converter builds for a group with no key; no band is
    ''' attached.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal id As Int32)
        Me.Reset()
        Me.internalIdValue = id
    End Sub

    ''' <summary>
    ''' Matches the keyed branch of the type converter; the base class stores the key before Reset
    ''' runs.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String, ByVal id As Int32)
        MyBase.New(key)

        Me.Reset()
        Me.internalIdValue = id
    End Sub

    ''' <summary>
    ''' Requires a non-Nothing band, because its Groups collection is read before the Nothing test.
    ''' </summary>
    Friend Sub New(ByVal band As UltraGridBand)
        Me.bandInternal = band
        Me.parentGroups = Me.bandInternal.Groups

        Me.Reset()

        ' The id is still 0 here, since Reset leaves it alone, so a fresh id comes from the band's
        ' Groups.
        If Not Me.bandInternal Is Nothing AndAlso Me.internalIdValue = 0 Then
            Me.internalIdValue = Me.bandInternal.Groups.GenerateInternalID()
        End If

    End Sub

    ''' <summary>
    ''' Same as the band-only constructor, except that the key is set first through the base
    ''' constructor.
    ''' </summary>
    Friend Sub New(ByVal band As UltraGridBand, ByVal key As String)
        MyBase.New(key)

        Me.bandInternal = band
        Me.parentGroups = Me.bandInternal.Groups

        Me.Reset()

        If Not Me.bandInternal Is Nothing AndAlso Me.internalIdValue = 0 Then
            Me.internalIdValue = Me.bandInternal.Groups.GenerateInternalID()
        End If
    End Sub


    ''' <summary>
    ''' Builds a clone used as an event payload. It shares the source's band and Groups, records the
    ''' source, its current width and its header's visible position, and takes its own copy of the
    ''' column list.
    ''' </summary>
    Friend Sub New(ByVal group As UltraGridGroup, ByVal byMouse As Boolean)

        Me.bandInternal = group.Band
        Me.parentGroups = Me.bandInternal.Groups
        Me.cloneProperties = New GroupLayoutState()

        If Not Me.cloneProperties Is Nothing Then

            Me.cloneProperties._group = group
            Me.cloneProperties._firstVisiblePos = group.Width

            Me.cloneProperties._lastLevel = group.Header.VisiblePosition

            ' byMouse is passed as the skip-header-enabled flag. The minimum width lands in
            ' _lastVisiblePos and the maximum in _firstLevel; both keep their defaults when the
            ' source has no columns.
            group.GetResizeRangeInternal(byMouse, True, Me.cloneProperties._lastVisiblePos, Me.cloneProperties._firstLevel)

        End If

        ' When the source has no column list the clone gets none either, and CreateClone accepts
        ' that combination.
        If Not group.columnsList Is Nothing Then
            Me.columnsList = group.columnsList.Clone()
        Else
            Me.columnsList = Nothing
        End If

    End Sub

#End Region 'Constructors

#Region "Properties"

#Region "InternalID"
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)> _
    Friend ReadOnly Property InternalID() As Int32
        Get
            Return Me.internalIdValue
        End Get
    End Property
#End Region

#End Region  ' Properties

#Region "ShouldSerialize"
    ''' <summary>
    ''' Returns whether any property of the group needs to be serialized.
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Function ShouldSerialize() As Boolean
        ' Header and columns are not part of this test, although GetObjectData always writes
        ' Columns.
        Return Me.ShouldSerializeCellAppearance() OrElse _
               Me.ShouldSerializeHidden() OrElse _
               Me.ShouldSerializeKey() OrElse _
               MyBase.ShouldSerializeTag() OrElse _
               Me.ShouldSerializeWidth()
    End Function
#End Region

#Region "Reset"
    ''' <summary>
    ''' Resets the group's properties to their defaults.
    ''' </summary>
    Public Sub Reset()
        ' ResetHidden goes through the Hidden setter, so it notifies only when the value changes.
        ' Width, key and internal id are left untouched, and an existing column list is emptied
        ' but kept.
        Me.ResetHidden()
        Me.ResetCellAppearance()

        If Not Me.columnsList Is Nothing Then
            Me.columnsList.Clear()
        End If

    End Sub
#End Region

#Region "Dispose"
    ''' <summary>
    ''' Handlers are detached before the header is disposed, so nothing the header raises while
    ''' being torn down reaches this group.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        If Not Me.headerInternal Is Nothing Then
            RemoveHandler Me.headerInternal.SubObjectPropChanged, Me.SubObjectPropChangeHandler

            ' The group header has a back link to the group, so dispose it.
            '
            Me.headerInternal.Dispose()

            Me.headerInternal = Nothing
        End If

        If Not Me.cellAppearanceHolder Is Nothing Then

            RemoveHandler Me.cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler

            ' The holder is reset before it is released, so whatever it held is cleared instead of
            ' lingering.
            Me.cellAppearanceHolder.Reset()

            Me.cellAppearanceHolder = Nothing
        End If

        MyBase.OnDispose()
    End Sub
#End Region 'Dispose

#Region "Band"
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.bandInternal
        End Get
    End Property
#End Region 'Band

#Region "ToString"
    ''' <summary>
    ''' Returns a string representation of the group.
    ''' </summary>
    ''' <returns>A string  containing the key.</returns>
    Public Overrides Function ToString() As String
        ' The key is used when it is non-empty; otherwise the result is "Group#" plus Index when a
        ' band exists, or just "Group". For example, an unkeyed group at index 2 whose header is
        ' hidden gives "Group#2 [hidden]".
        Dim sb As New StringBuilder()

        If Me.Key Is Nothing OrElse Me.Key.Length = 0 Then

            If Me.bandInternal Is Nothing Then
                sb.Append("Group")
            Else

                sb.Append("Group#")
                sb.Append(Me.Index)
            End If
        Else

            sb.Append(Me.Key)
        End If

        ' This tests the header's Hidden flag rather than the group's own, and reading Header
        ' creates the header if it does not exist yet.
        If Me.Header.Hidden = True Then
            sb.Append(" [hidden]")
        End If

        Return sb.ToString()
    End Function
#End Region 'ToString

#Region "Hidden"
    ''' <summary>
    ''' Returns or sets a value that affects whether the group and its columns are hidden or visible. The group is not visible when the Hidden property is true.
    ''' </summary>
    Public Property Hidden() As Boolean
        Get
            Return Me.hiddenValue
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change notifies, so resetting a visible group raises nothing.
            If Me.hiddenValue <> Value Then
                Me.hiddenValue = Value
                Me.NotifyPropChange(PropertyIds.Hidden, Nothing)
            End If
        End Set
    End Property


    Public Sub ResetHidden()
        Me.Hidden = False
    End Sub

#End Region 'Hidden

#Region "Index"
    ''' <summary>
    ''' Returns the index of the group within the Groups collection.
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    MergableProperty(False)> _
    Public ReadOnly Property Index() As Integer
        Get
            ' Fast path: the cached slot is checked first. The indexer may throw when the cached
            ' index is past the end after removals, and that is caught so the search below can
            ' run. For example, cachedIndex 3 with the group now at 1 falls through to IndexOf,
            ' which returns 1 and re-caches it.
            Try
                If Me Is Me.bandInternal.Groups(Me.cachedIndex) Then
                    Return Me.cachedIndex
                End If
            Catch
            End Try

            Me.cachedIndex = Me.bandInternal.Groups.IndexOf(Me)
            Return Me.cachedIndex
        End Get
    End Property

#End Region 'Index

#Region "Header"
    ''' <summary>
    ''' Returns a reference to a GroupHeader object.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Header() As GroupHeader
        Get
            ' The header is created on first access and its change events are wired to
            ' OnSubObjectPropChanged, so any read of Header, even from ToString, allocates it.
            If Me.headerInternal Is Nothing Then
                Me.headerInternal = New GroupHeader(Me)

                AddHandler Me.headerInternal.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If
            Return Me.headerInternal
        End Get
    End Property

    ''' <summary>
    ''' Returns whether the group header needs to be serialized.
    ''' </summary>
    ''' <returns></returns>
    Protected Function ShouldSerializeHeader() As Boolean
        ' Checks the field directly, so asking whether to serialize never creates a header.
        Return Me.headerInternal IsNot Nothing AndAlso Me.headerInternal.ShouldSerialize()
    End Function

    ''' <summary>
    ''' Resets the group header.
    ''' </summary>
    Public Sub ResetHeader()
        If Me.headerInternal IsNot Nothing Then
            Me.headerInternal.Reset()
        End If
    End Sub
#End Region 'Header

#Region "CellAppearance"
    ''' <summary>
    ''' Allows appearance settings for the cells of the group to be defined.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property CellAppearance() As AppearanceBase
        Set(ByVal Value As AppearanceBase)

            ' Proceeds when there is no holder, the holder is empty, or the value differs;
            ' assigning the same appearance object again raises no notification.
            If Me.cellAppearanceHolder Is Nothing OrElse _
                Me.cellAppearanceHolder.HasAppearance = False OrElse _
                Value IsNot Me.cellAppearanceHolder.Appearance Then

                If Me.cellAppearanceHolder Is Nothing Then

                    Me.cellAppearanceHolder = New AppearanceHolder()

                    AddHandler Me.cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                End If

                ' The holder is attached to the layout's shared Appearances collection whenever a
                ' band and layout exist; without them it keeps whatever collection it had.
                If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then
                    Me.cellAppearanceHolder.Collection = Me.Band.Layout.Appearances
                End If

                Me.cellAppearanceHolder.Appearance = Value

                Me.NotifyPropChange(PropertyIds.CellAppearance)
            End If
        End Set
        Get
            ' Reading the property also creates the holder, but HasCellAppearance still depends on
            ' whether the holder reports an appearance.
            If Me.cellAppearanceHolder Is Nothing Then
                Me.cellAppearanceHolder = New AppearanceHolder()
                AddHandler Me.cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If

            If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then
                Me.cellAppearanceHolder.Collection = Me.Band.Layout.Appearances
            End If

            Return Me.cellAppearanceHolder.Appearance
        End Get
    End Property

    Protected Function ShouldSerializeCellAppearance() As Boolean
        ' HasCellAppearance is checked first, so a missing holder short-circuits before it is
        ' dereferenced.
        Return Me.HasCellAppearance AndAlso Me.cellAppearanceHolder.ShouldSerialize()
    End Function

    Public Sub ResetCellAppearance()
        ' Notifies only when an appearance existed, so resetting an empty group raises nothing.
        If Me.HasCellAppearance Then
            Me.cellAppearanceHolder.Reset()

            Me.NotifyPropChange(PropertyIds.CellAppearance)
        End If
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasCellAppearance() As Boolean
        Get
            ' Reads the field without creating the holder, unlike the CellAppearance getter.
            Return Me.cellAppearanceHolder IsNot Nothing AndAlso Me.cellAppearanceHolder.HasAppearance
        End Get
    End Property

#End Region 'CellAppearance

#Region "Width"
    ''' <summary>
    ''' Returns or sets the width of the group.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public Property Width() As Integer
        Get

            ' Returns the explicit width, or a caption-based width when none is set and a band
            ' exists. The override in contextWidthInternal is not consulted here.
            Return Me.GetContextWidthInternal()
        End Get
        Set(ByVal Value As Integer)
            ' The comparison is against the stored width, not the getter's result. With no
            ' explicit width, assigning the caption-derived value still reaches ApplyWidth, with
            ' byMouse False and events enabled.
            If Me.widthInternal <> Value Then

                Me.ApplyWidth(Value, False, True, True, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns whether the group has an explicit Width.
    ''' </summary>
    ''' <returns></returns>
    Protected Function ShouldSerializeWidth() As Boolean
        Return Me.widthInternal > 0
    End Function
#End Region ' Width

#Region "Extent"
    ''' <summary>
    ''' Returns the extent of the group.
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Extent() As Integer
        Get
            ' Identical to Width, including the caption-based fallback.
            Return Me.Width
        End Get
    End Property
#End Region ' Extent

#Region "GetRelatedVisibleGroup"

    ''' <summary>
    ''' Returns the first, last, next or previous visible group based on the visible relation specified.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">This method provides an easy and consistent way to obtain the next, previous, first or last visible group based on the visible group order.</p>
    ''' <p class="body">An example usage of this method would be to obtain the next visible group relative to the group you specify.</p>
    ''' </remarks>
    ''' <param name="relation"><b>VisibleRelation</b> enumeration value which specifies which visible group to get.</param>
    ''' <returns>The specified UltraGridGroup</returns>
    ''' <seealso cref="VisibleRelation"/>
    Public Function GetRelatedVisibleGroup(ByVal relation As VisibleRelation) As UltraGridGroup

        ' Cloned groups have no band, so this method doesn't apply to them.
        Dim b As UltraGridBand = Me.bandInternal
        ' Without a band there is no ordered header list to consult.
        If b Is Nothing Then
            Return Nothing
        End If

        Dim headersList As HeadersCollection = b.OrderedGroupHeaders

        If Not headersList Is Nothing AndAlso headersList.Count > 0 Then

            ' With ordered headers [A, B, C] and Me = B: First → A, Last → C, Next → C, Previous →
            ' A. With Me = C, Next returns Nothing. If this group's header is absent from the
            ' list, Next and Previous return Nothing.
            Select Case relation

                Case VisibleRelation.First
                    Return headersList(0).Group

                Case VisibleRelation.Last
                    Return headersList(headersList.Count - 1).Group

                Case VisibleRelation.Next

                    If headersList.Contains(Me.Header) Then

                        Dim currentIndex As Integer = headersList.IndexOf(Me.Header)

                        If currentIndex >= 0 AndAlso currentIndex < headersList.Count - 1 Then
                            Return headersList(currentIndex + 1).Group
                        End If
                    End If

                Case VisibleRelation.Previous

                    If headersList.Contains(Me.Header) Then

                        Dim currentIndex As Integer = headersList.IndexOf(Me.Header)

                        If currentIndex > 0 Then
                            Return headersList(currentIndex - 1).Group
                        End If
                    End If

            End Select
        End If

        ' Reached for an empty header list or when the requested neighbour does not exist.
        Return Nothing
    End Function

#End Region 'GetRelatedVisibleGroup

#Region "FirstItem, LastItem"

    ''' <summary>
    ''' Returns whether the group is the first item.
    ''' </summary>
    Friend Property FirstItem() As Boolean
        Get
            Return Me.firstItemValue
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning re-marks the member columns even when the value is unchanged, since the
            ' setter always walks the columns.
            Me.SetFirstItemInternal(Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns whether the group is the last item.
    ''' </summary>
    Friend Property LastItem() As Boolean
        Get
            Return Me.lastItemValue
        End Get
        Set(ByVal Value As Boolean)
            ' Like FirstItem, this always walks the columns from the end to refresh their LastItem
            ' and LastItemInLevel flags.
            Me.SetLastItemInternal(Value)
        End Set
    End Property
#End Region 'FirstItem, LastItem

#Region "HasBeforePosChanged"

    ''' <summary>
    ''' Specifies whether a BeforeGroupPosChanged event is being raised for the group.
    ''' </summary>
    Friend Property HasBeforePosChanged() As Boolean
        Get
            Return hasBeforePosChangedValue
        End Get
        Set(ByVal Value As Boolean)
            hasBeforePosChangedValue = Value
        End Set
    End Property

#End Region ' HasBeforePosChanged

#Region "OnSubObjectPropChanged"
    ''' <summary>
    ''' Dispatches on the event source: header, column list, or the root of the cell appearance.
    ''' Each branch returns, and events from other sources are ignored.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As Infragistics.Shared.PropChangeInfo)

        ' Comparing against Header creates the header if it is missing.
        If propChange.Source Is Me.Header Then

            ' A cell-appearance change reported through the header dirties the band's drawn
            ' element before the change is forwarded as a Header change.
            If propChange.FindPropId(PropertyIds.CellAppearance) IsNot Nothing Then
                Me.Band.DirtyGridElement()
            End If

            Me.NotifyPropChange(PropertyIds.Header, propChange)
            Return
        End If

        ' Column changes are forwarded as Columns. Hidden, group-by and width changes recompute
        ' the group width before the column lists are marked dirty; level and position changes
        ' only mark them dirty.
        If propChange.Source Is Me.columnsList Then

            Me.NotifyPropChange(PropertyIds.Columns, propChange)

            If propChange.FindPropId(PropertyIds.Hidden) IsNot Nothing Then
                Me.columnsList.UpdateGroupWidth(False, False, False)
                Me.RefreshColumnLists()

            ElseIf propChange.FindPropId(PropertyIds.IsGroupByColumn) IsNot Nothing Then
                Me.columnsList.UpdateGroupWidth(False, False, False)
                Me.RefreshColumnLists()

            ElseIf propChange.FindPropId(PropertyIds.Level) IsNot Nothing Then
                Me.RefreshColumnLists()

            ElseIf propChange.FindPropId(PropertyIds.VisiblePosition) IsNot Nothing Then
                Me.RefreshColumnLists()

            ElseIf propChange.FindPropId(PropertyIds.Width) IsNot Nothing Then
                Me.columnsList.UpdateGroupWidth(False, False, False)
                Me.RefreshColumnLists()
            End If

            Return
        End If

        ' Cell appearance edits dirty the band's element and the layout cache of every member
        ' column before notifying the owner.
        If Me.HasCellAppearance AndAlso propChange.Source Is Me.cellAppearanceHolder.RootAppearance Then
            Me.Band.DirtyGridElement()

            If Not Me.columnsList Is Nothing Then
                Dim i As Integer
                For i = 0 To Me.columnsList.Count - 1

                    Me.columnsList(i).InvalidateLayoutCache()
                Next i
            End If

            Me.NotifyPropChange(PropertyIds.CellAppearance, propChange)
            Return
        End If

    End Sub
#End Region 'OnSubObjectPropChanged

#Region "RefreshColumnLists"
    ''' <summary>
    ''' Requires an attached band and layout. It marks the synchronized column lists dirty and
    ''' dirties the visible region of the synced column scroll regions.
    ''' </summary>
    Friend Sub RefreshColumnLists()
        Me.bandInternal.Layout.SynchronizedColListsDirty = True
        Me.bandInternal.Layout.GetColScrollRegionsSynced(False).DirtyVisibleRegion()
    End Sub

#End Region 'RefreshColumnLists

#Region "MergeHeaderAppearance"
    ''' <summary>
    ''' Header requests merge the header's appearance; every other request merges this group's cell
    ''' appearance when one exists. Remaining properties then fall back to band and layout colors.
    ''' </summary>
    Friend Sub MergeHeaderAppearance(ByRef data As AppearanceData, ByRef request As AppearanceMergeRequest)
        ' First pick up any appearance properties from the header
        ' appearance instance
        If request.ObjectType Is GetType(HeaderBase) Then
            If Not Me.Header Is Nothing AndAlso _
                Not Me.Header.Appearance Is Nothing Then
                Me.Header.Appearance.MergeData(data, request.RequestedProps)
            End If
        Else
            If Me.HasCellAppearance Then
                Me.cellAppearanceHolder.Appearance.MergeData(data, request.RequestedProps)
            End If
        End If

        ' When no requested properties remain, the fallback resolution below is skipped.
        If request.RequestedProps = 0 Then
            Return
        End If

        ' If trying to get the header appearance colors then get the
        ' band's and layout's colors
        ' 
        If request.ObjectType Is GetType(HeaderBase) Then
            ' For headers, band colors are applied first, then the layout's visual-style colors
            ' with system Control, WindowFrame and WindowText as defaults.
            Me.Band.ResolveAppearanceColors(data, request)
            Me.Band.Layout.ResolveVisualStyleColors(data, request, SystemColors.Control, SystemColors.WindowFrame, SystemColors.WindowText, False)
            Return
        End If

        ' Cell requests fall back to band colors only when ResolveFlag9 is set; RequestedProps is
        ' already known to be non-zero at this point.
        If request.ObjectType Is GetType(UltraGridCell) AndAlso request.RequestedProps <> 0 AndAlso request.ResolveFlag9 Then
            Me.Band.ResolveAppearanceColors(data, request)
        End If
    End Sub

#End Region 'MergeHeaderAppearance

#Region "GetIndex()"
    ''' <summary>
    ''' Returns the owned index of the group
    ''' </summary>
    ''' <returns>An integer specifying the index of the group in the owning collection, or -1 if the group does not belong to an owner.</returns>
    Public Function GetIndex() As Integer
        ' Searches parentGroups rather than the band, and does not update cachedIndex. Groups
        ' built by the public constructors get -1.
        If Not Me.parentGroups Is Nothing Then
            Return Me.parentGroups.IndexOf(Me)
        End If
        Return -1
    End Function

#End Region 'GetIndex()

#Region "IsSameKey"
    ''' <summary>
    ''' Case-insensitive under the current culture, so "Name" and "NAME" match. compareTo must not
    ''' be Nothing, but Nothing keys on both sides compare equal.
    ''' </summary>
    Friend Function IsSameKey(ByVal compareTo As UltraGridGroup) As Boolean

        ' Groups are equal when their keys match.
        If String.Compare(Me.Key, compareTo.Key, True, CultureInfo.CurrentCulture) = 0 Then
            Return True
        End If

        Return False
    End Function
#End Region 'IsSameKey

#Region "Activation"

    ''' <summary>
    ''' Returns a value that determines whether the group can be activated.
    ''' </summary>
    Friend ReadOnly Property ActivationResolved() As Activation
        Get
            ' The Header getter never yields Nothing, so the result hinges on Enabled: a disabled
            ' header gives Disabled, otherwise ActivateOnly.
            If Me.Header Is Nothing OrElse Not Me.Header.Enabled Then
                Return Activation.Disabled
            End If

            Return Activation.ActivateOnly
        End Get
    End Property
#End Region 'Activation

#Region "Column methods"

    ''' <summary>
    ''' Returns the column at the specified position.
    ''' </summary>
    ''' <param name="position">The indexed position of the group column to obtain. This is the location of the column within the Columns collection.</param>
    ''' <returns>The group column with the specified position in the Columns collection.</returns>
    Public Function GetColumn(ByVal position As Int16) As UltraGridColumn
        ' position is widened to Int32; an out-of-range value behaves as the collection's indexer
        ' does.
        If Me.columnsList Is Nothing Then
            Return Nothing
        End If

        Return Me.columnsList.Item(CInt(position))
    End Function

    ''' <summary>
    ''' The column must belong to this band and this group. It is removed first, so position counts
    ''' the list without it. For example, with [A, B, C], moving A to 2 gives [B, C] and then [B, C,
    ''' A]. RemoveColumn also recomputes the group width.
    ''' </summary>
    Friend Sub MoveColumnToPosition(ByVal column As UltraGridColumn, ByVal position As Int16)
        If column.Band IsNot Me.bandInternal Then
            Throw New ArgumentException(StringResources.GetString("LE_System.ArgumentException_134"))
        End If

        Dim groupForColumn As UltraGridGroup = column.Group

        If Me IsNot groupForColumn Then
            Throw New ArgumentException(StringResources.GetString("LE_System.ArgumentException_135"))
        End If

        groupForColumn.RemoveColumn(column)

        Me.columnsList.InsertColumnAt(position, column)
    End Sub

    ''' <summary>
    ''' Returns the index of the column specified.
    ''' </summary>
    ''' <param name="column">The column whose index is to be retrieved.</param>
    ''' <returns>An int specifying the index of the column in the group's Columns collection.</returns>
    ''' 
    Public Function GetIndex(ByVal column As UltraGridColumn) As Integer
        ' Returns -1 when there is no list. The found index passes through CShort, so it must lie
        ' within the Int16 range.
        Dim index As Integer = -1

        If Not Me.columnsList Is Nothing Then
            index = CShort(Me.columnsList.IndexOf(column))
        End If

        Return index
    End Function

    ''' <summary>
    ''' Removes the specified column from the Columns collection.
    ''' </summary>  
    Public Sub RemoveColumn(ByVal column As UltraGridColumn)
        ' A column from another band or another group throws. A column in no group returns
        ' silently. Otherwise the column is removed and the group width is recomputed.
        If column.Band IsNot Me.bandInternal Then
            Throw New ArgumentException(StringResources.GetString("LE_System.ArgumentException_136"))

        End If

        Dim groupForColumn As UltraGridGroup = column.Group

        If groupForColumn Is Nothing Then
            ' By default columns don't belong to a group.
            Return
        End If

        If Me IsNot groupForColumn Then
            Throw New ArgumentException(StringResources.GetString("LE_System.ArgumentException_137"))

        End If

        Me.columnsList.Remove(column)

        Me.columnsList.UpdateGroupWidth(False, False, False)
    End Sub

    ''' <summary>
    ''' Creates the list only once and wires its events, so later calls are no-ops.
    ''' </summary>
    Friend Sub EnsureColumns()
        If Me.columnsList IsNot Nothing Then
            Return
        End If

        Me.columnsList = New GroupColumnsCollection(Me)

        If Not Me.columnsList Is Nothing Then
            AddHandler Me.columnsList.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If
    End Sub

    ''' <summary>
    ''' Returns a reference to a <b>GroupColumnsCollection</b> object that contains the <see cref="UltraGridColumn"/>/s that are part of the group.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property Columns() As GroupColumnsCollection
        Get

            ' On first access the list is created. Later accesses prune, once per band
            ' ColumnsVersion, any member whose key no longer exists among the band's columns.
            If Me.columnsList Is Nothing Then
                Me.EnsureColumns()
            Else

                If Not Me.Band Is Nothing AndAlso Me.Band.ColumnsVersion <> Me.columnsVersion Then

                    ' sync up the group columns list
                    '
                    Dim i As Integer = 0
                    While i < Me.columnsList.Count

                        If Not Me.Band.Columns.Exists(Me.columnsList(i).Key) Then

                            Me.columnsList.RemoveAt(i)
                            ' Stepping back after RemoveAt lets the element that shifted into slot
                            ' i be examined. For example, with [A, B, C] where B was dropped from
                            ' the band, i = 1 removes B, goes back to 0, then checks C at 1.
                            i -= 1
                        End If

                        i += 1
                    End While

                    Me.columnsVersion = Me.Band.ColumnsVersion
                End If
            End If

            Return Me.columnsList
        End Get
    End Property

    ''' <summary>
    ''' Returns whether the group allows resizing of its columns.
    ''' </summary>
    <Browsable(False)> _
    Friend ReadOnly Property AllowSizing() As Boolean
        Get
            ' A disabled header or an empty group cannot be sized. Otherwise sizing is allowed
            ' only when the range is not a single value; for example, min 50 and max 50 gives
            ' False.
            Dim minWidth As Integer = 0
            Dim maxWidth As Integer = 0

            If Not Me.Header.Enabled Then
                Return False
            End If

            If Me.columnsList Is Nothing OrElse Me.columnsList.Count < 1 Then
                Return False
            End If


            Me.GetResizeRange(minWidth, maxWidth)

            Return minWidth <> maxWidth
        End Get
    End Property

    ''' <summary>
    ''' Returns the range in which a group can be sized. 
    ''' </summary>
    ''' <param name="minWidth">A variable where the minimum width is stored. The minimum width is the smallest that the group can be sized.</param>
    ''' <param name="maxWidth">A variable where the maximum width is stored. The maxmimum width is the longest that the group can be sized.</param>
    ''' <remarks>The GetResizeRange method retrieves the range in which the group can be sized. It returns the minimum and maximum width values.</remarks>
    Public Sub GetResizeRange(ByRef minWidth As Integer, ByRef maxWidth As Integer)
        ' Both checks are skipped. With no column list the outputs stay 0.
        minWidth = 0
        maxWidth = 0

        Me.GetResizeRangeInternal(True, True, minWidth, maxWidth)

    End Sub

    ''' <summary>
    ''' Leaves minWidth and maxWidth untouched when there is no list, so callers must initialise
    ''' them.
    ''' </summary>
    Friend Sub GetColumnResizeRange(ByVal skipHeaderEnabledCheck As Boolean, ByVal skipColumnCollectionEnabledCheck As Boolean, ByVal column As UltraGridColumn, ByRef minWidth As Integer, ByRef maxWidth As Integer)
        If Not Me.columnsList Is Nothing Then
            Me.columnsList.GetColumnWidthRange(skipHeaderEnabledCheck, skipColumnCollectionEnabledCheck, column, minWidth, maxWidth)
        End If
    End Sub

    Private Sub GetResizeRangeInternal(ByVal skipHeaderEnabledCheck As Boolean, ByVal skipColumnCollectionEnabledCheck As Boolean, ByRef minWidth As Integer, ByRef maxWidth As Integer)
        If Not Me.columnsList Is Nothing Then

            Dim extentNotAvailable As Integer = 0
            ' The extra extent value the collection reports is discarded.
            Me.columnsList.GetGroupWidthRange(skipHeaderEnabledCheck, skipColumnCollectionEnabledCheck, minWidth, maxWidth, extentNotAvailable)

        End If
    End Sub

    ''' <summary>
    ''' A thin pass-through; the width is computed by the column list and nothing happens when there
    ''' is none.
    ''' </summary>
    Private Sub SetCosmeticWidth(ByVal skipHeaderEnabledCheck As Boolean, ByVal skipColumnCollectionEnabledCheck As Boolean, ByVal allowReset As Boolean)
        If Not Me.columnsList Is Nothing Then

            Me.columnsList.UpdateGroupWidth(skipHeaderEnabledCheck, skipColumnCollectionEnabledCheck, allowReset)

        End If
    End Sub

    ''' <summary>
    ''' Off when AutoFitColumns is off. On when any visible member column has ProportionalResize.
    ''' Otherwise off when a visible column in another visible group has it, and on in every
    ''' remaining case, including a band where no column sets the flag.
    ''' </summary>
    Friend ReadOnly Property ProportionalResizeResolved() As Boolean
        Get
            ' If AutoFitColumns is turned off then don't check for ProportionalResize
            ' property.
            '
            If Not Me.Band.Layout.AutoFitColumns Then

                Return False
            End If

            ' Going through Columns runs the version-based pruning before scanning.
            For i As Integer = 0 To Me.Columns.Count - 1

                Dim column As UltraGridColumn = Me.Columns(i)
                If Not column.Hidden AndAlso column.ProportionalResize Then

                    Return True
                End If
            Next i

            If Not Me.Band Is Nothing Then
                For i As Integer = 0 To Me.Band.Columns.Count - 1

                    Dim column As UltraGridColumn = Me.Band.Columns(i)
                    If Not column.Hidden AndAlso Me IsNot column.Group AndAlso Not column.Group Is Nothing AndAlso Not column.Group.Hidden AndAlso column.ProportionalResize Then

                        Return False
                    End If
                Next i

            End If

            Return True
        End Get
    End Property

    Friend Sub UpdateColumnsLayout(ByVal dirty As Boolean, ByVal firstLastInGroupAppearance As Boolean, ByVal leftControlDirty As Boolean, ByVal rightControlDirty As Boolean, ByVal checkCacheVsVersion As Boolean, ByVal column As UltraGridColumn)
        ' Only delegates; the flags are passed to the column list unchanged, and nothing happens
        ' when the group has no list.
        If Not Me.columnsList Is Nothing Then
            Me.columnsList.ResizeGroupColumns(dirty, firstLastInGroupAppearance, leftControlDirty, rightControlDirty, checkCacheVsVersion, column)
        End If
    End Sub

    ''' <summary>
    ''' Maps a point inside a row to a member column. X is clamped to [0, effective width], Y to [1,
    ''' row height], and the level is Y \ (rowHeight \ levelCount) capped at levelCount - 1. For
    ''' example, a 60 pixel row with 3 levels gives a level height of 20, so Y = 45 maps to level 2
    ''' and Y = 20 maps to level 0.
    ''' </summary>
    Friend Function GetColumnAtPoint(ByVal row As UltraGridRow, ByVal startOfColumnRelOrigin As Integer, ByVal verticalOffset As Integer, ByVal allowNearestColumn As Boolean, ByVal supportsHorizSplitting As Boolean) As UltraGridColumn
        If Me.columnsList Is Nothing OrElse Me.columnsList.Count < 1 Then
            Return Nothing
        End If

        Dim level As Int16 = 0
        ' levelCount must be positive, since it divides rowHeight on the next lines.
        Dim levelCount As Int16 = CShort(Me.bandInternal.LevelCount)
        Dim groups As GroupsCollection = Me.bandInternal.Groups
        Dim rowHeight As Integer = If(Not row Is Nothing, row.BaseHeight, Me.bandInternal.RowHeightResolved)
        Dim levelHeight As Integer = rowHeight \ levelCount

        ' Uses the override-aware width, not the caption fallback, so a group with width 0 clamps
        ' every X to 0.
        startOfColumnRelOrigin = Math.Max(startOfColumnRelOrigin, 0)
        startOfColumnRelOrigin = Math.Min(startOfColumnRelOrigin, Me.GetEffectiveWidth(False))

        verticalOffset = Math.Max(verticalOffset, 1)
        verticalOffset = Math.Min(verticalOffset, rowHeight)

        If levelCount > 0 AndAlso verticalOffset > levelHeight Then
            level = CShort(Math.Min(levelCount - 1, verticalOffset \ levelHeight))
        End If

        Dim c As UltraGridColumn = Nothing
        Dim nearestColumn As UltraGridColumn = Nothing
        Dim firstVisibleColumn As UltraGridColumn = Nothing

        Dim i As Integer
        For i = 0 To Me.columnsList.Count - 1

            c = Me.columnsList(i)

            If Not c.Hidden Then

                If firstVisibleColumn Is Nothing Then
                    firstVisibleColumn = c
                End If

                ' nearestColumn ends up as the last visible column in list order, which is what
                ' allowNearestColumn returns when nothing matched.
                nearestColumn = c
                ' Both edges are inclusive, so an X exactly on a shared border matches the earlier
                ' column in the list.
                If c.Level = level AndAlso c.RelativeOrigin <= startOfColumnRelOrigin AndAlso _
                    c.RelativeOrigin + c.OverallWidth >= startOfColumnRelOrigin Then

                    Return c
                End If
            End If
        Next i

        If allowNearestColumn Then
            Return nearestColumn
        End If


        Return Nothing
    End Function

#End Region 'Column methods

#Region "Group Width"

    ''' <summary>
    ''' Prefers a positive override unless told to ignore it. Unlike the Width getter, it returns 0
    ''' rather than a caption-based width for a group with no explicit width.
    ''' </summary>
    Friend Function GetEffectiveWidth(ByVal ignoreOverride As Boolean) As Integer
        If Me.contextWidthInternal > 0 AndAlso Not ignoreOverride Then
            Return Me.contextWidthInternal
        End If

        Return Me.widthInternal
    End Function

    Private Sub SetWidthAndNotify(ByVal value As Integer)
        ' Same as the Width setter except that byMouse is True, which skips the header-enabled
        ' check when the resize range is computed.
        Me.ApplyWidth(value, True, True, True, True)
    End Sub

    Private Function GetContextWidthInternal() As Integer
        ' A caption-based width is computed only when no explicit width exists and a band is
        ' attached; otherwise the explicit width is returned, which may be 0.
        If Me.widthInternal = 0 AndAlso Not Me.bandInternal Is Nothing Then
            Dim captionSize As New Size(0, 0)

            If Not Me.Header Is Nothing Then
                ' Caption must not be Nothing, since its Length is read. An empty caption skips
                ' measuring and yields 14, or 24 with swapping.
                Dim headerText As String = Me.Header.Caption
                Dim cchText As Integer = headerText.Length

                If cchText > 0 Then
                    Dim data As New AppearanceData()
                    ' The header appearance is resolved for a fixed flag set so the layout can
                    ' measure the caption with the right font settings.
                    Me.Header.ResolveAppearance(data, CType(65011720L, AppearancePropFlags))

                    captionSize = Me.bandInternal.Layout.CalculateGroupCaptionDimensions(data, headerText)

                End If
            End If
            ' Add additional space for the swap indicator to the width of the group.
            ' 
            If Me.AllowSwapping Then
                captionSize.Width += 10
            End If

            Return captionSize.Width + defaultItemWidth


        End If

        Return Me.widthInternal
    End Function

    ''' <summary>
    ''' Clamps the value, clears any override, and stops when the stored width would not change.
    ''' With events, a clone carries the proposed width through BeforeGroupPosChanged; without them
    ''' the width is assigned directly. Columns are relaid and Width is notified when the flags ask
    ''' for it.
    ''' </summary>
    Friend Sub ApplyWidth(ByVal value As Integer, ByVal byMouse As Boolean, ByVal fireEvents As Boolean, ByVal synchColumns As Boolean, ByVal raisePropChange As Boolean)

        Dim minWidth As Integer = 0
        Dim maxWidth As Integer = 0

        Me.GetResizeRangeInternal(byMouse, True, minWidth, maxWidth)

        ' The minimum always applies, but the maximum only when it exceeds the minimum. With a
        ' 40..200 range, 30 becomes 40 and 250 becomes 200. With no column list both are 0, so
        ' only negative values change, to 0.
        value = Math.Max(value, minWidth)

        If maxWidth > minWidth Then
            value = Math.Min(value, maxWidth)
        End If

        Me.contextWidthInternal = 0

        If value = Me.widthInternal Then
            Return
        End If

        ' Notify any BeforeGroupPosChanged event handlers before sizing the group.
        '
        Dim grid As UltraGridBase = Me.bandInternal.Layout.Grid

        ' Events are raised only when the layout has a grid.
        If fireEvents AndAlso Not grid Is Nothing Then
            Dim clonedGroups As New GroupsCollection(Me.bandInternal)

            Dim clonedGroup As UltraGridGroup = Nothing

            clonedGroup = Me.CreateClone(PosChanged.Sized, byMouse)

            ' The clone starts with the proposed width in _firstVisiblePos. The width applied
            ' later is read back from that slot, so whatever value it holds after the Before event
            ' is the one used.
            clonedGroup.cloneProperties._firstVisiblePos = value

            clonedGroups.AddClonedGroup(clonedGroup.Key)

            ' The flag is raised only for the duration of the Before event.
            Me.hasBeforePosChangedValue = True
            Dim e As New BeforeGroupPosChangedEventArgs(PosChanged.Sized, GroupEventArgsFactory.ToGroupArray(DirectCast(CType(clonedGroups, SubObjectsCollectionBase).All, Object())))
            grid.FireBeforeGroupPosChanged(e)

            Me.hasBeforePosChangedValue = False

            ' On cancel the clone is disposed and the stored width is unchanged, though the
            ' override was already cleared above.
            If e.Cancel Then
                clonedGroup.OnDispose()

                Return
            End If

            Me.widthInternal = clonedGroup.cloneProperties._firstVisiblePos

            If synchColumns Then
                Me.UpdateColumnsLayout(True, True, False, False, False, Nothing)
            End If

            If raisePropChange Then
                Me.NotifyPropChange(PropertyIds.Width, Nothing)
            End If

            ' The temporary collection is refilled with this group's own key, so the After event
            ' reports the real group rather than the clone.
            clonedGroups.DetachAndClear()
            clonedGroups.AddClonedGroup(Me.Key)
            Dim afterGroupPosChangedEventArgs As New AfterGroupPosChangedEventArgs(PosChanged.Sized, GroupEventArgsFactory.ToGroupArray(DirectCast(CType(clonedGroups, SubObjectsCollectionBase).All, Object())))
            grid.FireAfterGroupPosChanged(afterGroupPosChangedEventArgs)

            ' The clone is disposed only after the After event, and the temporary collection is
            ' detached afterwards.
            clonedGroup.OnDispose()

            clonedGroups.DetachAndClear()
            Return
        End If

        ' Without events the clamped value is stored directly; the column and notification steps
        ' match the event path.
        Me.widthInternal = value

        If synchColumns Then
            Me.UpdateColumnsLayout(True, True, False, False, False, Nothing)
        End If

        If raisePropChange Then
            Me.NotifyPropChange(PropertyIds.Width, Nothing)
        End If


    End Sub

    Friend Sub SetWidthOverride(ByVal overrideWidth As Integer)
        ' A zero override also clears every member column's override; a non-zero one leaves the
        ' column overrides as they are.
        Me.contextWidthInternal = overrideWidth
        If Me.contextWidthInternal = 0 AndAlso Not Me.columnsList Is Nothing Then

            Dim i As Integer
            For i = 0 To Me.columnsList.Count - 1

                Me.columnsList(i).SetWidthOverride(0)
            Next i
        End If

    End Sub
#End Region 'Group Width

#Region "Clone"

    ''' <summary>
    ''' Returns Nothing when the clone has no layout state, or when the source has columns but the
    ''' clone's list is missing. Otherwise the change type is recorded on the clone.
    ''' </summary>
    Friend Function CreateClone(ByVal changeType As PosChanged, ByVal byMouse As Boolean) As UltraGridGroup
        Dim retValue As UltraGridGroup = New UltraGridGroup(Me, byMouse)

        If retValue Is Nothing Then
            Return Nothing
        End If

        If retValue.cloneProperties Is Nothing OrElse (Not Me.columnsList Is Nothing AndAlso retValue.columnsList Is Nothing) Then
            retValue = Nothing
            Return Nothing
        End If

        retValue.cloneProperties._posChangedHandler = changeType

        Return retValue
    End Function


    Friend Function GetCloneSource() As UltraGridGroup
        ' Non-clones have no layout state and so no source.
        If Me.cloneProperties Is Nothing Then
            Return Nothing
        Else
            Return Me.cloneProperties._group
        End If
    End Function
#End Region 'Clone

#Region "Selection Methods"
    Private Function GetKeyText() As String
        Return Me.Key
    End Function

    Private Function GetCaptionText() As String
        If Me.Header Is Nothing Then
            ' Reading Header creates it when missing, so the Key fallback is reached only if that
            ' getter yields Nothing.
            Return Me.Key
        End If
        Return Me.Header.Caption
    End Function

    Private Sub DoNothing()
    End Sub

    ''' <summary>
    ''' The Selected notification fires only when the state actually changes, and a selection
    ''' request returns early when no column can be selected. The column loop still runs on a
    ''' deselect or a no-change call, setting every visible, enabled column header.
    ''' </summary>
    Private Sub SetSelected(ByVal selected As Boolean)
        If selected <> Me.GetSelected() Then

            If selected AndAlso Me.HasNoSelectableColumns() Then
                Return
            End If

            Me.NotifyPropChange(PropertyIds.Selected, Nothing)
        End If

        If Not Me.columnsList Is Nothing Then

            Dim i As Integer
            For i = 0 To Me.columnsList.Count - 1

                If Not Me.columnsList(i).Hidden AndAlso Not Me.columnsList(i).Header.IsDisabled Then
                    Me.columnsList(i).Header.Selected = selected
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' True only when the group is visible, has at least one visible enabled column, and every such
    ''' column's header is selected. For example, two eligible columns with one selected gives
    ''' False.
    ''' </summary>
    Private Function GetSelected() As Boolean

        If Me.Hidden OrElse Me.HasNoSelectableColumns() Then
            Return False
        End If

        If Not Me.columnsList Is Nothing Then

            ' check for visible columns that are not selected
            Dim i As Integer
            For i = 0 To Me.columnsList.Count - 1

                If Not Me.columnsList(i).Hidden AndAlso Not Me.columnsList(i).Header.IsDisabled AndAlso Not Me.columnsList(i).Header.Selected Then

                    Return False
                End If
            Next i
        End If

        Return True
    End Function

    Private Function HasNoSelectableColumns() As Boolean
        ' True for no list, an empty list, or a list in which every column is hidden or has a
        ' disabled header.
        If Not Me.columnsList Is Nothing AndAlso Me.columnsList.Count > 0 Then

            Dim i As Integer
            For i = 0 To Me.columnsList.Count - 1

                If Not Me.columnsList(i).Hidden AndAlso Not Me.columnsList(i).Header.IsDisabled Then

                    Return False
                End If
            Next i
        End If

        Return True
    End Function

    Friend ReadOnly Property Grid() As UltraGridBase
        Get
            ' Requires an attached band and layout.
            Return Me.bandInternal.Layout.Grid
        End Get
    End Property

    Private Function IsMovingAllowed() As Boolean

        ' Any setting other than NotAllowed counts as allowed.
        Return Me.bandInternal.AllowGroupMovingResolved <> AllowGroupMoving.NotAllowed
    End Function

    Friend Function IsFixedPosition() As Boolean
        Return False
    End Function
#End Region ' Selection Methods

#Region "SetFirstItemInternal/SetLastItemInternal"

    ''' <summary>
    ''' Walks the columns in order, starting a new level whenever Level differs from the previous
    ''' visible column. In each level, the first visible column with a positive OverallWidth gets
    ''' FirstItemInLevel and, when itemVal is set, also FirstItem. For example, levels [0, 0, 1]
    ''' with widths [0, 50, 40] mark the 50 and 40 columns. Hidden columns get FirstItem False and
    ''' do not affect the level tracking.
    ''' </summary>
    Private Sub SetFirstItemInternal(ByVal itemVal As Boolean)
        Me.firstItemValue = itemVal
        Dim firstLevel As Boolean = True
        Dim firstAppearance As Boolean = True

        Dim columnWidth As Integer

        Dim i As Integer
        Dim levelVal As Int16 = -1

        If Not Me.columnsList Is Nothing Then

            ' Use the Level property of the columns to determine the level
            ' each column occupies.
            ' 
            For i = 0 To Me.columnsList.Count - 1

                If Me.columnsList(i).Hidden Then
                    Me.columnsList(i).FirstItem = False
                Else
                    Dim newLevelVal As Int16 = CShort(Me.columnsList(i).Level)
                    ' Any change restarts the level, so a level that reappears after another one
                    ' is treated as new.
                    If newLevelVal <> levelVal Then
                        firstAppearance = True
                        firstLevel = True
                    End If

                    If firstLevel Then
                        columnWidth = Me.columnsList(i).OverallWidth

                        If columnWidth > 0 Then
                            Me.columnsList(i).FirstItemInLevel = True

                            firstLevel = False
                        Else
                            Me.columnsList(i).FirstItemInLevel = False
                        End If
                    Else
                        Me.columnsList(i).FirstItemInLevel = False
                    End If

                    If itemVal AndAlso firstAppearance Then
                        columnWidth = Me.columnsList(i).OverallWidth

                        If columnWidth > 0 Then
                            Me.columnsList(i).FirstItem = True

                            firstAppearance = False
                        Else
                            Me.columnsList(i).FirstItem = False
                        End If

                    Else
                        Me.columnsList(i).FirstItem = False
                    End If

                    levelVal = newLevelVal
                End If
            Next i

        End If


    End Sub

    ''' <summary>
    ''' Mirrors SetFirstItemInternal from the end of the list toward the start, setting
    ''' LastItemInLevel and LastItem. Hidden columns are not skipped here; a zero OverallWidth moves
    ''' the search on toward the start.
    ''' </summary>
    Private Sub SetLastItemInternal(ByVal itemVal As Boolean)
        Me.lastItemValue = itemVal
        Dim firstLevel As Boolean = True
        Dim firstAppearance As Boolean = True

        Dim columnWidth As Integer = 0

        Dim levelVal As Int16 = -1

        If Not Me.columnsList Is Nothing Then

            ' Go from the end to the start.
            '
            Dim i As Integer
            For i = Me.columnsList.Count - 1 To 0 Step -1

                Dim newLevelVal As Int16 = CShort(Me.columnsList(i).Level)
                If newLevelVal <> levelVal Then
                    firstAppearance = True
                    firstLevel = True
                End If

                If firstLevel Then
                    columnWidth = Me.columnsList(i).OverallWidth

                    If columnWidth > 0 Then
                        Me.columnsList(i).LastItemInLevel = True

                        firstLevel = False
                    Else
                        Me.columnsList(i).LastItemInLevel = False
                    End If
                Else
                    Me.columnsList(i).LastItemInLevel = False
                End If


                If itemVal AndAlso firstAppearance Then
                    ' columnWidth is the value last read by the level test above, which reads a
                    ' fresh width only while that level's last item is still unset.
                    If columnWidth > 0 Then
                        Me.columnsList(i).LastItem = True

                        firstAppearance = False
                    Else
                        Me.columnsList(i).LastItem = False
                    End If
                Else
                    Me.columnsList(i).LastItem = False
                End If


                levelVal = newLevelVal
            Next i

        End If

    End Sub

    ''' <summary>
    ''' Assigns each column header an x origin. The origin starts at 0 for each level and grows by
    ''' each column's visible width. For example, level-0 columns A (100 wide, FirstItem) and B get
    ''' origins 0 and 100 + PreRowAreaExtent + RowSelectorExtent.
    ''' </summary>
    Friend Sub LayoutHeaders()
        If Me.columnsList Is Nothing Then
            Return
        End If

        Dim currentLevel As Int16 = -1
        Dim currentLevelX As Int32 = 0

        Dim i As Integer
        For i = 0 To Me.columnsList.Count - 1

            If Not Me.columnsList(i) Is Nothing Then
                Dim column As UltraGridColumn = Me.columnsList(i)
                Dim level As Int16 = CShort(column.Level)
                ' A change of level resets x, so columns of one level are expected to be adjacent
                ' in the list.
                If level <> currentLevel Then
                    currentLevelX = 0
                    currentLevel = level
                End If

                column.Header.SetOrigin(currentLevelX)

                currentLevelX += column.GetVisibleWidth(False)

                If column.FirstItem Then
                    currentLevelX += column.Band.PreRowAreaExtent + column.Band.RowSelectorExtent
                End If
            End If
        Next i
    End Sub
#End Region ' SetFirstItemInternal/SetLastItemInternal Methods

#Region "AllowSwapping"

    <Browsable(False)> _
    Friend ReadOnly Property AllowSwapping() As Boolean
        Get
            ' Any setting other than NotAllowed counts as allowed; GetContextWidthInternal uses
            ' this to reserve 10 extra pixels for the swap indicator.
            Dim swapping As AllowGroupSwapping = Me.Band.AllowGroupSwappingResolved

            Return swapping <> AllowGroupSwapping.NotAllowed
        End Get
    End Property
#End Region ' AllowSwapping

#Region "GetHeaderBounds"

    ''' <summary>
    ''' The header rectangle starts at (0, 0), with OverallWidth as its width and the band's group
    ''' header height as its height. captionRect is only read here, to offset the header rectangle.
    ''' </summary>
    Friend Sub GetHeaderBounds(ByRef headerRect As Rectangle, ByRef captionRect As Rectangle)
        ' compute header rect
        headerRect.Location = New Point(0, 0)
        headerRect.Width = Me.OverallWidth
        headerRect.Height = Me.bandInternal.GroupHeaderHeight

        Me.AdjustHeaderRectForSwapping(headerRect, captionRect)
    End Sub

#End Region ' GetHeaderBounds

#Region "Grouping Methods"

    ''' <summary>
    ''' Snapshots the current columns, empties the list, and rebuilds it from the plan's flattened
    ''' headers. Columns from other groups are detached, leveled, attached and re-parented; own
    ''' columns are leveled and inserted at the running index if they were in the snapshot. The
    ''' group width is then recomputed and every member reports a VisiblePosition change.
    ''' </summary>
    Friend Function ApplyHeaderLayout(ByVal argGroup As ColumnDropPlan) As Boolean
        If Me.columnsList Is Nothing OrElse argGroup Is Nothing Then
            Return False
        End If

        Dim cloneColList As GroupColumnsCollection = Me.columnsList.Clone()

        If Not cloneColList Is Nothing Then

            ' Clear the group's columns and add only those columns whose headers
            ' are in the specified plan.
            '
            Me.columnsList.Clear()

            Dim j As Integer
            Dim i As Integer
            Dim index As Integer = 0
            Dim newVisPositions As ArrayList = argGroup.GetFlattenedHeaders()

            If newVisPositions Is Nothing Then
                Return False
            End If

            For i = 0 To newVisPositions.Count - 1

                Dim header As HeaderBase = TryCast(newVisPositions(i), HeaderBase)

                ' A Nothing from TryCast stays Nothing through DirectCast and is skipped; any
                ' other header type throws, so the plan must hold column headers only.
                Dim colHeader As ColumnHeader = DirectCast(header, ColumnHeader)

                If Not colHeader Is Nothing Then
                    Dim clonedProperties As New GroupPlacement()
                    clonedProperties = argGroup.FindPosition(colHeader)

                    If colHeader.Group IsNot Me Then
                        ' Reset the group association first, so the column level is recalculated correctly.
                        '
                        colHeader.Column.Group = Nothing

                        colHeader.Column.SetLevel(clonedProperties.Level, False)
                        Me.columnsList.AttachColumn(colHeader.Column)

                        colHeader.Column.SetGroupRaw(Me)

                        ' index counts every column placed so far, so own columns are inserted
                        ' after everything already placed.
                        index += 1
                    Else
                        For j = 0 To cloneColList.Count - 1

                            If colHeader.Column Is cloneColList(j) Then
                                colHeader.Column.SetLevel(clonedProperties.Level, False)
                                Me.columnsList.InsertColumnAt(index, colHeader.Column)
                                index += 1

                                Exit For
                            End If
                        Next j
                    End If
                End If
            Next i

            If Not newVisPositions Is Nothing Then
                newVisPositions.Clear()
                newVisPositions = Nothing
            End If

            Me.columnsList.UpdateGroupWidth(False, False, False)

            For k As Integer = 0 To Me.columnsList.Count - 1

                DirectCast(Me.columnsList(k), SubObjectBase).NotifyPropChange(PropertyIds.VisiblePosition)
            Next k
        End If

        Return True
    End Function

    ''' <summary>
    ''' Exchanges the order of two groups' headers in the same band. Each clone reports the other's
    ''' old position; for example, groups at 0 and 3 yield clones reporting 3 and 0. A cancelled
    ''' Before event leaves everything unchanged. Otherwise the headers are swapped, column lists
    ''' and scroll regions are dirtied, and the After event reports the real groups.
    ''' </summary>
    Friend Sub SwapWith(ByVal argGroup As UltraGridGroup)
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        If grid Is Nothing Then
            ' Only the UltraGrid control supports swapping; any other grid base throws.
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_138"))

        End If

        If Me.bandInternal IsNot argGroup.bandInternal Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_139"))
        End If

        If argGroup Is Nothing Then
            Return
        End If

        ' Swap the two
        ' 
        Dim newGroups(1) As UltraGridGroup

        ' Notify both groups that they are being swapped.
        '
        Dim clonedGroup0 As UltraGridGroup = Me.CreateClone(PosChanged.Swapped, False)
        Dim clonedGroup1 As UltraGridGroup = argGroup.CreateClone(PosChanged.Swapped, False)
        ' If either clone cannot be built, the swap is abandoned without raising any event.
        If clonedGroup0 Is Nothing OrElse clonedGroup1 Is Nothing Then
            Return
        End If

        If clonedGroup0.cloneProperties Is Nothing OrElse clonedGroup1.cloneProperties Is Nothing Then
            Return
        End If

        Dim oldVisiblePos0 As Integer = Me.Header.VisiblePosition
        Dim oldVisiblePos1 As Integer = argGroup.Header.VisiblePosition

        clonedGroup0.cloneProperties._lastLevel = oldVisiblePos1
        clonedGroup1.cloneProperties._lastLevel = oldVisiblePos0

        newGroups(0) = clonedGroup0
        newGroups(1) = clonedGroup1

        ' Both groups carry the flag only while the Before event runs.
        Me.hasBeforePosChangedValue = True
        argGroup.HasBeforePosChanged = True

        Dim e As New BeforeGroupPosChangedEventArgs(PosChanged.Swapped, GroupEventArgsFactory.CopyGroupArray(newGroups))
        grid.FireBeforeGroupPosChanged(e)

        Me.hasBeforePosChangedValue = False
        argGroup.HasBeforePosChanged = False

        If e.Cancel Then
            Return
        End If

        ' Only the band's header order changes; the Groups collection itself is not reordered.
        Me.Band.OrderedGroupHeaders.SwapHeaders(Me.Header, argGroup.Header)

        Me.Band.Layout.SynchronizedColListsDirty = True
        Me.Band.Layout.InvalidateColScrollRegions(False)

        If Not Me.Band.Layout.GetColScrollRegionsSynced(False) Is Nothing Then
            Me.Band.Layout.GetColScrollRegionsSynced(False).DirtyVisibleRegion()
        End If

        ' Notify the after position changed event listeners.
        '
        newGroups(0) = Me
        newGroups(1) = argGroup
        Dim eventArgs As New AfterGroupPosChangedEventArgs(PosChanged.Swapped, GroupEventArgsFactory.CopyGroupArray(newGroups))
        grid.FireAfterGroupPosChanged(eventArgs)

    End Sub

    ''' <summary>
    ''' Adds every other non-hidden group in the band, using the group object as the value and its
    ''' caption as the display text.
    ''' </summary>
    Friend Sub PopulateValueList(ByVal argValueList As ValueList)
        Dim argGroups As GroupsCollection = Me.Band.Groups

        If Not argGroups Is Nothing Then

            Dim i As Integer
            For i = 0 To argGroups.Count - 1
                Dim ownedBandGroup As UltraGridGroup = argGroups(i)

                ' Add the other groups that aren't hidden.
                If ownedBandGroup IsNot Me AndAlso Not ownedBandGroup.Hidden Then

                    argValueList.ValueListItems.Add(ownedBandGroup, ownedBandGroup.Header.Caption)
                End If
            Next i
        End If
    End Sub

    Friend ReadOnly Property IsClone() As Boolean
        Get
            Return Not (Nothing Is cloneProperties)
        End Get
    End Property

    Friend Function GetVisiblePosition() As Integer
        ' A clone reports the position stored in its layout state; a live group reports its index
        ' among the ordered headers, or -1 when that list is empty.
        If IsClone Then
            Return cloneProperties._lastLevel
        End If
        If Me.Band.OrderedGroupHeaders.Count > 0 Then
            Return Me.Band.OrderedGroupHeaders.IndexOf(Me.Header)
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Works only on clones and returns False for live groups. The position is stored in the
    ''' _lastLevel slot.
    ''' </summary>
    Friend Function SetVisiblePosition(ByVal cp As GroupPlacement) As Boolean
        If cloneProperties Is Nothing Then
            Return False
        End If
        cloneProperties._lastLevel = cp.VisiblePos
        Return True
    End Function

#End Region ' Grouping Methods

#Region "MoveTo"

    ''' <summary>
    ''' Fires BeforeGroupPosChanged for a clone placed at position and returns e.Cancel, so True
    ''' means a handler cancelled. It also returns True when the grid has no event manager.
    ''' </summary>
    Private Function MoveToInternal(ByVal argGroups As GroupsCollection, ByVal position As Int16) As Boolean

        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        If grid Is Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_140"))
        End If

        If argGroups Is Nothing Then
            Throw New ArgumentException(StringResources.GetString("LE_System.ArgumentException_141"))
        End If

        Dim mgr As GridEventManager = grid.EventManager

        If mgr IsNot Nothing Then

            Dim clonedGroups As New GroupsCollection(Me.bandInternal)
            Dim clonedGroup As UltraGridGroup = Me.CreateClone(PosChanged.Moved, False)

            If clonedGroup Is Nothing OrElse clonedGroup.cloneProperties Is Nothing Then
                clonedGroups = Nothing
                ' A clone that cannot be built raises an exception rather than moving silently.
                Throw New Exception(StringResources.GetString("LE_System.Exception_142"))
            End If

            Dim placement As New GroupPlacement()
            placement.VisiblePos = position
            clonedGroup.SetVisiblePosition(placement)

            clonedGroups.Add(clonedGroup.Key)
            Me.hasBeforePosChangedValue = True

            ' fire the before event and return whether the user has cancelled the operation
            Dim e As New BeforeGroupPosChangedEventArgs(PosChanged.Moved, GroupEventArgsFactory.ToGroupArray(DirectCast(CType(clonedGroups, SubObjectsCollectionBase).All, Object())))
            Me.bandInternal.Layout.Grid.FireBeforeGroupPosChanged(e)

            Me.hasBeforePosChangedValue = False

            If e.Cancel Then
                clonedGroups = Nothing
            End If

            Return e.Cancel

        End If

        Return True
    End Function

    Private Sub MovedTo(ByVal argGroups As GroupsCollection)
        ' The After event lists the groups of the supplied collection, not this group by itself.
        If Not Me.bandInternal.Layout.Grid Is Nothing Then
            Dim e As New AfterGroupPosChangedEventArgs(PosChanged.Moved, GroupEventArgsFactory.ToGroupArray(DirectCast(CType(argGroups, SubObjectsCollectionBase).All, Object())))
            Me.bandInternal.Layout.Grid.FireAfterGroupPosChanged(e)
        End If
    End Sub

    ''' <summary>
    ''' Clamps any column whose Level is at or beyond the band's LevelCount down to LevelCount - 1.
    ''' For example, with LevelCount 2, levels [0, 3, 1] become [0, 1, 1] and the method returns
    ''' True. Only then are the first/last flags and the group width recomputed.
    ''' </summary>
    Private Function AdjustLevels() As Boolean
        If Me.columnsList Is Nothing Then
            Return False
        End If

        ' Adjust the levels if any of the columns level is
        ' out of bounds.
        '
        Dim adjustedLevels As Boolean = False

        Dim levels As Short = CShort(Me.bandInternal.LevelCount)

        Dim i As Integer
        For i = 0 To Me.columnsList.Count - 1

            If Me.columnsList(i).Level >= levels Then

                Me.columnsList(i).SetLevelFromShort(CShort(levels - 1))
                adjustedLevels = True

            End If
        Next i

        If adjustedLevels Then

            ' Set the first and last items and update the group width.
            '
            Me.SetFirstItemInternal(Me.FirstItem)
            ' The current flags are reapplied rather than changed, purely to refresh the
            ' per-column markers after the level moves.
            Me.SetLastItemInternal(Me.LastItem)

            Me.SetCosmeticWidth(False, False, False)

        End If

        Return adjustedLevels
    End Function

#End Region ' MoveTo

#Region "AdjustHeaderRectForSwapping"

    Private Sub AdjustHeaderRectForSwapping(ByRef headerRect As Rectangle, ByRef captionRect As Rectangle)

        ' When the caption is taller than the group header's text, the header rectangle moves down
        ' by the caption height minus the band header height. For example, a 30 pixel caption, 20
        ' pixel text height and 18 pixel band header shift it by 12.
        If captionRect.Height > Me.Band.GetGroupHeaderTextHeight() Then
            headerRect.Offset(0, captionRect.Height - Me.Band.Header.Height)
        End If
    End Sub

#End Region ' AdjustHeaderRectForSwapping

#Region "OverallWidth Methods"
    Friend ReadOnly Property OverallWidth() As Integer
        Get
            ' Built on the override-aware width, not the caption fallback. A first group also
            ' includes the row selector, so 120 plus a 15 pixel selector gives 135.
            Dim overall As Integer = Me.GetEffectiveWidth(False)
            If Me.FirstItem Then
                overall += Me.bandInternal.RowSelectorExtent
            End If

            Return overall
        End Get
    End Property
#End Region ' OverallWidth Methods


#Region "Implementation of ISerializable"

    ''' <summary>
    ''' The serialization context selects the property categories; a context without them means -1,
    ''' so every bit is set. Nothing is written unless the Groups bit is present. Scalars and the
    ''' appearance are written only when they differ from defaults, Columns always, and Header only
    ''' when it reports changes.
    ''' </summary>
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' Sets the assembly name recorded for the type, which is used when the data is read back.
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        Dim categoryFlags As PropertyCategories = _
            If(TypeOf context.Context Is PropertyCategories, CType(context.Context, PropertyCategories), _
              CType(-1, PropertyCategories))

        ' only serialize if appropriate - check the categoryFlags in the context.Context
        If 0 = (categoryFlags And PropertyCategories.Groups) Then
            Return
        End If

        If Me.ShouldSerializeCellAppearance() Then
            Utils.SerializeProperty(info, "CellAppearanceHolder", Me.cellAppearanceHolder)
        End If

        If Me.ShouldSerializeWidth() Then
            Utils.SerializeProperty(info, "Width", Me.widthInternal)
        End If

        If Me.ShouldSerializeHidden() Then
            Utils.SerializeProperty(info, "Hidden", Me.hiddenValue)
        End If

        If Me.ShouldSerializeKey() Then
            Utils.SerializeProperty(info, "Key", Me.Key)
        End If

        MyBase.SerializeTag(info)

        ' Always serialize the group columns collection.
        '
        Utils.SerializeProperty(info, "Columns", Me.Columns)

        ' Reading Header here creates the header when the group had none.
        If Me.Header.ShouldSerialize() Then
            Utils.SerializeProperty(info, "Header", Me.Header)
        End If
    End Sub


    ''' <summary>
    ''' The deserialization constructor applies the same category filter, resets defaults, and
    ''' leaves the band unset. It then reads entries by name in any order, ignoring unknown names
    ''' and re-wiring events on the holder, columns and header. No internal id is read, so it stays
    ''' 0 until AttachToBand generates one.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Dim categoryFlags As PropertyCategories = _
            If(TypeOf context.Context Is PropertyCategories, CType(context.Context, PropertyCategories), _
              CType(-1, PropertyCategories))

        ' only deserialize if appropriate - check the categoryFlags in the context.Context
        If 0 = (categoryFlags And PropertyCategories.Groups) Then
            Return
        End If

        ' call Reset first - since we receive only deltas spread over
        ' multiple serialization entries
        '
        Me.Reset()

        ' The owning band assigns itself later.
        Me.bandInternal = Nothing

        Dim entry As SerializationEntry
        Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()

        While enumerator.MoveNext()

            entry = enumerator.Current

            Select Case entry.Name

                Case "CellAppearanceHolder"
                    Me.cellAppearanceHolder = CType(Utils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)
                    If Not Me.cellAppearanceHolder Is Nothing Then
                        AddHandler Me.cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                    End If
                    Exit Select

                Case "Width"
                    ' The current value is passed as the fallback for an entry that cannot be
                    ' read.
                    Me.widthInternal = CType(Utils.DeserializeProperty(entry, GetType(Int32), Me.widthInternal), Int32)
                    Exit Select

                Case "Hidden"
                    Me.hiddenValue = CType(Utils.DeserializeProperty(entry, GetType(Boolean), Me.hiddenValue), Boolean)
                    Exit Select

                Case "Key"
                    Me.Key = CType(Utils.DeserializeProperty(entry, GetType(System.String), Me.Key), String)
                    Exit Select

                Case "Tag"
                    MyBase.DeserializeTag(entry)
                    Exit Select

                Case "Columns"
                    Me.columnsList = CType(Utils.DeserializeProperty(entry, GetType(GroupColumnsCollection), Nothing), GroupColumnsCollection)
                    If Not Me.columnsList Is Nothing Then
                        AddHandler Me.columnsList.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                    End If
                    Exit Select

                Case "Header"
                    Me.headerInternal = CType(Utils.DeserializeProperty(entry, GetType(GroupHeader), Nothing), GroupHeader)
                    If Not Me.headerInternal Is Nothing Then
                        AddHandler Me.headerInternal.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                    End If
                    Exit Select

            End Select
        End While

    End Sub

    ''' <summary>
    ''' Rebuilds the member list from band columns whose GroupId equals this group's id. Their
    ''' IndexInGroup values must be dense and unique, 0 to n-1, or nothing changes. Indices 0, 1, 2
    ''' succeed; 0, 2, 3 fail because the maximum 3 is not n - 1 = 2; 0, 0, 2 passes that test but
    ''' stops at the duplicate 0.
    ''' </summary>
    Private Sub DeserializeGroupColumns()
        If Me.bandInternal Is Nothing Then
            Return
        End If

        ' Collect the band's columns that belong to this group.
        '
        Dim matchingColumnCount As Integer = 0
        Dim maxOriginalGroupIndex As Integer = 0
        Dim groupColumn As UltraGridColumn
        Dim groupColumns() As UltraGridColumn
        Dim column As UltraGridColumn
        Dim groupCol As ColumnEnumerator

        If Not Me.bandInternal.Columns Is Nothing Then

            groupCol = Me.bandInternal.Columns.GetEnumerator()

            While groupCol.MoveNext()

                groupColumn = groupCol.Current
                If groupColumn.GroupId = Me.internalIdValue Then
                    matchingColumnCount += 1
                    maxOriginalGroupIndex = Math.Max(maxOriginalGroupIndex, groupColumn.IndexInGroup)
                End If
            End While

        End If

        ' If the id of the group was not found then return.
        '
        If matchingColumnCount < 1 Then
            Return
        End If

        If maxOriginalGroupIndex <> matchingColumnCount - 1 Then
            Return
        End If

        ' The array is sized to the match count, so each IndexInGroup is used directly as a slot.
        ReDim groupColumns(matchingColumnCount - 1)

        ' Fill in the columns array and make sure no two columns have the same index in group.
        '
        groupCol = Me.bandInternal.Columns.GetEnumerator()

        While groupCol.MoveNext()

            column = groupCol.Current
            If column.GroupId = Me.internalIdValue Then

                If Not groupColumns(column.IndexInGroup) Is Nothing Then
                    Return
                End If
                groupColumns(column.IndexInGroup) = column
            End If
        End While

        If Me.columnsList Is Nothing Then
            Me.columnsList = New GroupColumnsCollection(Me)
        End If

        ' Columns are handed over in IndexInGroup order.
        Me.columnsList.ReplaceColumns(groupColumns)
    End Sub

    ''' <summary>
    ''' With rebuildColumns set, only the column list is rebuilt and the method returns at once; the
    ''' header, appearance collection and id are handled only on the other path. That path re-links
    ''' the header, attaches the appearance to the layout's collection, generates an id if none
    ''' exists, and reassigns the columns to this band and group.
    ''' </summary>
    Friend Sub AttachToBand(ByVal parentBand As UltraGridBand, ByVal rebuildColumns As Boolean)
        Me.bandInternal = parentBand

        If rebuildColumns Then
            Me.DeserializeGroupColumns()
            Return
        End If

        If Not Me.headerInternal Is Nothing Then
            Me.headerInternal.SetGroup(Me)
        End If

        If Not Me.bandInternal Is Nothing AndAlso Not Me.cellAppearanceHolder Is Nothing Then
            Me.cellAppearanceHolder.Collection = Me.bandInternal.Layout.Appearances
        End If

        ' Assign the id for this group if one hasn't been assigned yet.
        '
        If Not Me.bandInternal Is Nothing AndAlso Me.internalIdValue = 0 Then
            Me.internalIdValue = Me.bandInternal.Groups.GenerateInternalID()
        End If

        If Not Me.columnsList Is Nothing Then
            Me.columnsList.ReassignGroup(parentBand, Me)
        End If

    End Sub

#End Region ' Implementation of ISerializable

#Region "CopyFrom"


    ''' <summary>
    ''' Copies nothing unless the Groups category is requested. Key, width and hidden state are
    ''' always copied, the tag only when the source has one, and the id only when this group has
    ''' none. The appearance is copied only with the AppearanceCollection bit and only when the
    ''' source has one, so an existing appearance here is otherwise kept. The header and columns
    ''' copy with the same flags.
    ''' </summary>
    Friend Sub CopyFrom(ByVal source As UltraGridGroup, ByVal categoryFlags As PropertyCategories)

        If 0 = (categoryFlags And PropertyCategories.Groups) Then
            Return
        End If

        ' Initialize all of our persistable members
        '
        Me.Key = source.Key
        Me.widthInternal = source.widthInternal
        Me.hiddenValue = source.hiddenValue

        If source.ShouldSerializeTag() Then
            Me.tagValue = source.Tag
        End If

        If Me.internalIdValue = 0 Then
            Me.internalIdValue = source.InternalID
        End If

        ' Initialize the group appearances
        '
        If (0 <> (categoryFlags And PropertyCategories.AppearanceCollection)) AndAlso source.HasCellAppearance Then

            If Not Me.HasCellAppearance Then
                Me.cellAppearanceHolder = New AppearanceHolder()
                AddHandler Me.cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If

            Me.cellAppearanceHolder.InitializeFrom(source.cellAppearanceHolder)
        End If

        Me.Header.CopyFrom(source.Header, categoryFlags)

        ' Reading source.Columns creates and prunes the source's list as a side effect.
        If Not source.Columns Is Nothing Then
            If Me.columnsList Is Nothing Then
                Me.EnsureColumns()
            End If

            Me.columnsList.CopyFrom(source.Columns, categoryFlags)

        Else

            If Not Me.columnsList Is Nothing Then
                Me.columnsList.Clear()
            End If

        End If

    End Sub

#End Region

#Region "UltraGridGroupTypeConverter"
    ''' <summary>
    ''' Type converter for the <see cref="UltraGridGroup"/> class.
    ''' </summary>
    Public NotInheritable Class UltraGridGroupTypeConverter
        Inherits ExpandableObjectConverter

        ''' <summary>
        ''' Returns whether this converter can convert an <see cref="UltraGridGroup"/> to the given type, using the specified context.
        ''' </summary>
        ''' <param name="context">An ITypeDescriptorContext that provides a format for text information of the object.</param>
        ''' <param name="destinationType">A Type that represents the type you want to convert to. </param>
        ''' <returns></returns>
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean

            ' Adding InstanceDescriptor lets designer code generation emit a constructor call for
            ' a group.
            If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
                Return True
            End If

            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        ''' <summary>
        ''' Converts the given value object to the specified type.
        ''' </summary>
        ''' <param name="context">An ITypeDescriptorContext that provides a format for text information of the object.</param>
        ''' <param name="culture">A CultureInfo describing locale information to take into consideration during the conversion.</param>
        ''' <param name="value">The value to convert.</param>
        ''' <param name="destinationType">A Type that represents the type to convert the value to. </param>
        ''' <returns></returns>
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' A keyed group maps to the (String, Integer) constructor and an unkeyed one to the
            ' (Integer) constructor, both passing InternalID. The False flag marks the description
            ' as incomplete, so the remaining properties are emitted separately. Other types and
            ' values go to the base converter.
            If destinationType Is Nothing Then
                Throw New ArgumentNullException("destinationType")
            End If

            If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) AndAlso _
                TypeOf value Is UltraGridGroup Then

                Dim group As UltraGridGroup = DirectCast(value, UltraGridGroup)

                ' Check if the group has a key
                Dim key As String = group.Key
                Dim hasKey As Boolean = key IsNot Nothing AndAlso key.Length > 0
                Dim ctor As System.Reflection.ConstructorInfo

                If hasKey Then
                    ctor = GetType(UltraGridGroup).GetConstructor(New Type() {GetType(String), GetType(Integer)})
                Else

                    ctor = GetType(UltraGridGroup).GetConstructor(New Type() {GetType(Integer)})
                End If

                If ctor IsNot Nothing Then
                    If hasKey Then
                        Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ctor, New Object() {key, group.InternalID}, False)
                    End If

                    Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ctor, New Object() {group.InternalID}, False)
                End If

            End If

            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

#End Region 'UltraGridGroupTypeConverter

End Class
