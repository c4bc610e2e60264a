' Models one column of a grid band: it stores the column's own settings, resolves them against
' band and layout overrides, and derives display metrics such as default width, card label size
' and cell bounds. Width changes run from the Width setter through SetWidth to SetWidthCore, which
' clamps against GetWidthRange, can raise before/after position events through a moving clone, and
' pushes width deltas along a doubly linked chain of columns. The header, the appearance holders
' and any ValueList are hooked to SubObjectPropChangeHandler, and OnSubObjectPropChanged routes
' their changes into repaints and into clearing the cached measurements. The cell editor is
' resolved lazily and cached until MarkEditorDirty runs. GetObjectData writes only non-default
' values, and the streaming constructor restores them while the column still has no band.
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports SerializationUtils = Infragistics.Shared.Serialization.Utils

''' <summary>
''' Represents a column in the UltraWinGrid.
''' </summary>
''' <remarks>
''' <p class="body">The UltraGridColumn object represents a column in the grid. Each row in the grid will always have a cell assigned to a particular column.</p>
''' <p class="body">The <b>ValueList</b> property sets or gets the ValueList object that is used by this column. By default, this property is a null reference, but can be set to any number of ValueList objects contained in the DisplayLayout object's ValueLists collection.</p>
''' <p class="body">Many properties of the UltraGridColumn object are also settable at the Band level through the <b>Override</b> property of the band.</p>
''' </remarks>
<Serializable(), _
TypeConverter(GetType(UltraGridColumn.UltraGridColumnTypeConverter)), _
DefaultProperty("Key")> _
Partial Public Class UltraGridColumn
    Inherits KeyedSubObjectBase
    Implements ISerializable, IValueListsCollectionProvider

#Region "Private Vars"

    ''' <summary>
    ''' Shared character constants; their values match the initial PromptChar and PadChar values
    ''' used below.
    ''' </summary>
    Friend Const UnderscoreChar As Char = "_"c
    Friend Const SpaceChar As Char = " "c
    ''' <summary>
    ''' Floor used by GetMinWidth, and so by the public MinWidth getter, for styles that draw no
    ''' button; MinWidthActual uses the separate MinimumColumnWidth floor instead.
    ''' </summary>
    Private Const MinimumWidthDefault As Integer = 8

    ''' <summary>
    ''' Scratch sort state exposed only through TempSortIndicator; nothing else in this class reads
    ''' it.
    ''' </summary>
    Private _tempSortIndicator As SortIndicator
    Private _maskInput As String
    ''' <summary>
    ''' Owning band. It is Nothing after the streaming constructor until a band is assigned, and
    ''' many members dereference it without a check, so they need a band to be present.
    ''' </summary>
    Private _band As UltraGridBand
    ''' <summary>
    ''' Set only on copies made by CreateMovingClone or CloneColumn. When present,
    ''' GetVisiblePosition answers from it, and both cloning again and SetVisiblePositionCore refuse
    ''' to run.
    ''' </summary>
    Private _cloneData As ColumnCloneState

    ''' <summary>
    ''' Set by BindToProperty. It drives Key, IsChaptered, IsReadOnly, FieldLen, IsNullable and the
    ''' conversion path in ConvertStringToDataValue.
    ''' </summary>
    Private _propertyDescriptor As PropertyDescriptor = Nothing
    ''' <summary>
    ''' Last known index in the band's Columns collection; Index re-checks it by identity before
    ''' trusting it.
    ''' </summary>
    Private _index As Integer = 0
    ''' <summary>
    ''' Explicitly assigned width. A value below 1 means none was set, so Width falls back to the
    ''' band's column width or to a measured width.
    ''' </summary>
    Friend _widthValue As Integer = 0
    ''' <summary>
    ''' Records that a width was applied through SetWidthCore, PropagateWidthDelta or CopyFrom;
    ''' exposed as HasWidthSet.
    ''' </summary>
    Friend _hasWidthSetValue As Boolean = False
    Private _level As Integer = 0
    Private _sortComparer As IComparer = Nothing
    Private _groupByEvaluator As IGroupByEvaluator = Nothing
    Private _format As String = Nothing
    Private _formatInfo As IFormatProvider = Nothing
    Private _cellActivation As Activation = Activation.AllowEdit
    Private _autoSizeEdit As DefaultableBoolean = DefaultableBoolean.Default
    Private _buttonDisplayStyle As Infragistics.Win.UltraWinGrid.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
    Private _case As Infragistics.Win.UltraWinGrid.Case = Infragistics.Win.UltraWinGrid.Case.Unchanged
    Private _cellMultiLine As DefaultableBoolean = DefaultableBoolean.Default
    ''' <summary>
    ''' Unbound columns start as String. BindToProperty replaces this with the property's type, or
    ''' with ChildBandList for chaptered properties.
    ''' </summary>
    Private _dataType As System.Type = GetType(String)
    ''' <summary>
    ''' The three mask modes default to the zero value of MaskMode, and their ShouldSerialize and
    ''' Reset methods compare against that same zero.
    ''' </summary>
    Private _maskClipMode As MaskMode = CType(0, MaskMode)
    Private _maskDataMode As MaskMode = CType(0, MaskMode)
    Private _maskDisplayMode As MaskMode = CType(0, MaskMode)
    ''' <summary>
    ''' Cache built from MaskInput on first use by ParsedMask. It is cleared whenever MaskInput or
    ''' FormatInfo changes, or after CopyFrom.
    ''' </summary>
    Private _parsedMask As ParsedMask = Nothing
    ''' <summary>
    ''' Initial Nullable setting; ShouldSerializeNullable and ResetNullable treat this same value as
    ''' the default.
    ''' </summary>
    Private _nullable As Infragistics.Win.UltraWinGrid.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Automatic
    Private _hiddenWhenGroupBy As DefaultableBoolean = DefaultableBoolean.Default
    Private _style As ColumnStyle = ColumnStyle.Default
    Private _tabStop As Boolean = True
    Private _sortIndicator As Infragistics.Win.UltraWinGrid.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
    Private _isGroupByColumn As Boolean = False
    Private _tempIsGroupByColumn As Boolean = False
    ''' <summary>
    ''' Changing this through its property also bumps the band's own version, so any column change
    ''' invalidates band-level group-by caches.
    ''' </summary>
    Private _groupByHierarchyVersion As Integer = 0
    Private _allowGroupBy As DefaultableBoolean = DefaultableBoolean.Default
    Private _promptChar As Char = "_"c
    Private _padChar As Char = " "c
    ''' <summary>
    ''' Explicit width limits where 0 means no limit. The MinWidth getter adds a style floor on top,
    ''' so it never reports below that floor.
    ''' </summary>
    Private _minWidth As Integer = 0
    Private _maxWidth As Integer = 0
    ''' <summary>
    ''' Horizontal span setting, default 1; the setter does no range check.
    ''' </summary>
    Private _colSpan As Short = 1
    Private _fieldLen As Integer = 0
    ''' <summary>
    ''' When positive, GetVisibleWidth returns this instead of Width unless the caller asks to
    ''' ignore overrides.
    ''' </summary>
    Private _widthOverride As Integer = 0
    ''' <summary>
    ''' Offset of the column within its band row, used by OverallOrigin, OverallWidth and
    ''' PrepareHeaderOrigins.
    ''' </summary>
    Private _relativeOrigin As Integer = 0
    ''' <summary>
    ''' The field starts False, but ResetAutoEdit and ShouldSerializeAutoEdit treat True as the
    ''' default; Reset runs in every constructor, so the live value starts True.
    ''' </summary>
    Private _autoEdit As Boolean = False
    Private _proportionalResize As Boolean = False
    Private _lockedWidth As Boolean = False
    Private _vertScrollBar As Boolean = False
    ''' <summary>
    ''' True for columns bound to a data property. CommonCtor derives it from a negative unbound
    ''' position, and BindToProperty sets it.
    ''' </summary>
    Private _isBound As Boolean = False
    Private _firstItemInLevel As Boolean = False
    Private _lastItemInLevel As Boolean = False
    ''' <summary>
    ''' The three holders are created lazily by their property getters, hooked to
    ''' SubObjectPropChangeHandler, and unhooked and reset in OnDispose.
    ''' </summary>
    Private _cellAppearanceHolder As AppearanceHolder = Nothing
    Private _cellButtonAppearanceHolder As AppearanceHolder = Nothing
    Private _maskLiteralsAppearanceHolder As AppearanceHolder = Nothing
    ''' <summary>
    ''' Current group, or Nothing. SetGroupAndLevel keeps it in step with the group's own Columns
    ''' collection.
    ''' </summary>
    Private _group As UltraGridGroup = Nothing
    ''' <summary>
    ''' The resolved value list. It can stay Nothing while a pending link in _valueListInternalID or
    ''' _valueListKey waits to be resolved by the ValueList getter.
    ''' </summary>
    Private _valueList As IValueList = Nothing
    Private _hidden As Boolean = False
    ''' <summary>
    ''' Created lazily by the Header getter, so code that reads Me.Header never sees Nothing while
    ''' code that reads _header can.
    ''' </summary>
    Private _header As ColumnHeader = Nothing
    ''' <summary>
    ''' Neighbours in a doubly linked chain of width-linked columns, kept consistent by LinkAfter
    ''' and Unlink and walked by GetAdjacentColumn.
    ''' </summary>
    Private _prevLinkedColumn As UltraGridColumn = Nothing
    Private _nextLinkedColumn As UltraGridColumn = Nothing
    ''' <summary>
    ''' Set by PrepareHeaderOrigins; while it is True, SynchronizeLinkedWidths returns at once.
    ''' </summary>
    Friend _isAdjustingOrigin As Boolean = False
    ''' <summary>
    ''' Width imposed by linked-width synchronization. When positive, Width returns it ahead of
    ''' everything else; ClearLinkedWidthOverride and CopyFrom reset it to 0.
    ''' </summary>
    Friend _pendingWidth As Integer = 0
    ''' <summary>
    ''' Deferred value list link taken from the designer constructors or from deserialization. A
    ''' non-zero internal ID is looked up in the layout's ValueLists; a key is looked up as a
    ''' drop-down control name on the form.
    ''' </summary>
    Private _valueListInternalID As Integer = 0
    Private _valueListKey As String = Nothing
    ''' <summary>
    ''' Position among the unbound columns; -1 from the designer constructors marks the column as
    ''' bound.
    ''' </summary>
    Private _unboundRelativePosition As Integer = 0
    ''' <summary>
    ''' Index in the band's sorted columns as passed by the designer constructors, -1 when not
    ''' sorted; stored here and exposed as SortIndex.
    ''' </summary>
    Private _sortIndex As Integer = -1
    ''' <summary>
    ''' Internal ID of the group the column belongs to; AssignBand uses it to find the actual group
    ''' object.
    ''' </summary>
    Private _groupId As Integer = 0
    Private _indexInGroup As Integer = -1
    ''' <summary>
    ''' Size.Empty means not yet measured; InvalidateLayoutCache resets it when the caption or the
    ''' cell appearance changes.
    ''' </summary>
    Private _cardLabelSize As Size = Size.Empty
    ''' <summary>
    ''' Cached default width, where 0 means not yet measured. The cached value is stored before the
    ''' min/max clamp, so later limit changes still apply.
    ''' </summary>
    Private _cellWidthDefault As Integer = 0
    Private _nullText As String = Nothing
    Private _allowRowFiltering As DefaultableBoolean = DefaultableBoolean.Default
    Private _allowRowSummaries As Infragistics.Win.UltraWinGrid.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.Default
    Private _editorOwnerInfo As EditorOwnerContext = Nothing
    ''' <summary>
    ''' Editor assigned explicitly through the Editor property; it wins over _resolvedEditor.
    ''' </summary>
    Private _editor As EmbeddableEditorBase = Nothing
    Private _editorControl As Control = Nothing
    ''' <summary>
    ''' Editor chosen automatically. It stays cached until _editorDirty is set by MarkEditorDirty or
    ''' CopyFrom.
    ''' </summary>
    Private _resolvedEditor As EmbeddableEditorBase = Nothing
    ''' <summary>
    ''' Lazily created combo editor for columns with a value list; this column owns it and disposes
    ''' it in OnDispose.
    ''' </summary>
    Private _comboEditor As EditorWithCombo = Nothing
    ''' <summary>
    ''' Starts True so the first Editor read resolves an editor.
    ''' </summary>
    Private _editorDirty As Boolean = True
    ''' <summary>
    ''' Untyped range bounds. The setters do no validation; the obsolete MinDate and MaxDate
    ''' properties read and write the same fields.
    ''' </summary>
    Private _minValue As Object = Nothing
    Private _maxValue As Object = Nothing
    ''' <summary>
    ''' Control name read from a serialized stream. EditorControl resolves it once on first access
    ''' and then clears it.
    ''' </summary>
    Private _editorControlName As String = Nothing
    Private _cellChildElementsCacheVersion As Integer = 0
    ''' <summary>
    ''' Layout draw-sequence numbers at which the cached appearances were saved; a cache entry is
    ''' used only while its number matches the layout's current DrawSequence.
    ''' </summary>
    Private _drawSequence As Integer = 0
    Private _altDrawSequence As Integer = 0
    Private _drawAppearance As AppearanceSnapshot = Nothing
    Private _altDrawAppearance As AppearanceSnapshot = Nothing

    ''' <summary>
    ''' Floor used by MinWidthActual for styles without a button; this differs from
    ''' MinimumWidthDefault, which GetMinWidth uses.
    ''' </summary>
    Private Shared ReadOnly MinimumColumnWidth As Integer = 10

#End Region 'Private Vars

#Region "Draw Appearance Cache"

    ''' <summary>
    ''' Reuses the cell appearance merged earlier in the same paint pass. A False result tells the
    ''' caller to resolve the appearance the usual way; True means the request was served from the
    ''' cache, either fully or partly.
    ''' </summary>
    Friend Function TryMergeDrawAppearance(ByVal useAlternate As Boolean, ByRef appData As AppearanceData, ByRef request As AppearanceMergeRequest) As Boolean
        ' The cache is valid only while the layout is drawing, and requests that include any bit
        ' of this flag constant always take the full resolution path.
        If Not Me.Layout.IsDrawing OrElse (CLng(request.RequestedProps) And 68719476736L) <> 0L Then
            Return False
        End If

        ' Primary and alternate appearances are cached separately, each stamped with the draw
        ' sequence at which SaveDrawAppearance stored it.
        If useAlternate Then
            If Me._altDrawSequence <> Me.Layout.DrawSequence Then
                Return False
            End If

            ' A request equal to this exact flag constant is served by copying the whole cached
            ' data and zeroing RequestedProps, which tells the caller nothing is left to resolve;
            ' any other request merges only the properties it asks for.
            If CLng(request.RequestedProps) = 8589934591L Then
                appData = Me._altDrawAppearance.Data
                request.RequestedProps = CType(0L, AppearancePropFlags)
            Else
                AppearanceData.Merge(appData, Me._altDrawAppearance.Data, request.RequestedProps)
            End If
        Else
            If Me._drawSequence <> Me.Layout.DrawSequence Then
                Return False
            End If

            If CLng(request.RequestedProps) = 8589934591L Then
                appData = Me._drawAppearance.Data
                request.RequestedProps = CType(0L, AppearancePropFlags)
            Else
                AppearanceData.Merge(appData, Me._drawAppearance.Data, request.RequestedProps)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Stores a merged appearance for reuse within the current paint pass only; outside a paint
    ''' pass it does nothing, so nothing stale can be cached between passes.
    ''' </summary>
    Friend Sub SaveDrawAppearance(ByVal useAlternate As Boolean, ByRef appData As AppearanceData)
        If Not Me.Layout.IsDrawing Then
            Return
        End If

        ' The snapshot objects are allocated once and reused; each save overwrites the data and
        ' restamps the sequence.
        If useAlternate Then
            If Me._altDrawAppearance Is Nothing Then
                Me._altDrawAppearance = New AppearanceSnapshot()
            End If
            Me._altDrawAppearance.Data = appData
            Me._altDrawSequence = Me.Layout.DrawSequence
            Return
        End If

        If Me._drawAppearance Is Nothing Then
            Me._drawAppearance = New AppearanceSnapshot()
        End If
        Me._drawAppearance.Data = appData
        Me._drawSequence = Me.Layout.DrawSequence
    End Sub

    ''' <summary>
    ''' Drops both cached appearances so the next TryMergeDrawAppearance in any pass misses and the
    ''' caller resolves afresh.
    ''' </summary>
    Friend Sub ClearDrawAppearances()
        Me._drawAppearance = Nothing
        Me._altDrawAppearance = Nothing
    End Sub

    ''' <summary>
    ''' Clears the two measurement caches so the next CardLabelSize or CellWidthDefault read
    ''' measures again, then forces a layout refresh and invalidates every column scroll region so
    ''' the new widths are used.
    ''' </summary>
    Friend Sub InvalidateLayoutCache()
        Me._cardLabelSize = Size.Empty
        Me._cellWidthDefault = 0
        ' The refresh is skipped while the column has no band, layout or scroll regions, as
        ' happens during construction and deserialization; only the caches are cleared then.
        If Me._band IsNot Nothing AndAlso Me._band.Layout IsNot Nothing AndAlso Me._band.Layout.ColScrollRegions IsNot Nothing Then
            Me.Band.Layout.RefreshLayoutWithFlag(True)
            Me._band.Layout.ColScrollRegions.InvalidateItemAllRegions()
        End If
    End Sub

#End Region 'Draw Appearance Cache

#Region "Constructors"

    ''' <summary>
    ''' Creates an instance of the UltraGridColumn (unbound).  An unbound column is not associated with a database column.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String)
        ' Passing -1 as the unbound position makes CommonCtor mark the column as bound.
        MyBase.New(key)
        Me.CommonCtor(-1, 0, -1, 0, -1, Infragistics.Win.UltraWinGrid.SortIndicator.None, False, Nothing)
    End Sub

    ''' <summary>
    ''' Creates an instance of the UltraGridColumn base object. (unbound)
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String, ByVal unboundRelativePosition As Integer)
        ' The public constructors are the ones UltraGridColumnTypeConverter targets; each fills
        ' the arguments it does not take with the defaults group 0, index in group -1, level 0 and
        ' sort index -1.
        MyBase.New(key)
        Me.CommonCtor(unboundRelativePosition, 0, -1, 0, -1, Infragistics.Win.UltraWinGrid.SortIndicator.None, False, Nothing)
    End Sub

    ''' <summary>
    ''' Creates an instance of the UltraGridColumn base object. (unbound)
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String, ByVal unboundRelativePosition As Integer, ByVal valueListLink As Object)
        ' valueListLink is either a String key or a boxed Integer internal ID; CommonCtor decides
        ' which.
        MyBase.New(key)
        Me.CommonCtor(unboundRelativePosition, 0, -1, 0, -1, Infragistics.Win.UltraWinGrid.SortIndicator.None, False, valueListLink)
    End Sub

    ''' <summary>
    ''' Creates an instance of the UltraGridColumn base object. (unbound)
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String, ByVal unboundRelativePosition As Integer, ByVal valueListLink As Object, ByVal groupId As Integer, ByVal indexInGroup As Integer, ByVal level As Integer)
        MyBase.New(key)
        Me.CommonCtor(unboundRelativePosition, groupId, indexInGroup, level, -1, Infragistics.Win.UltraWinGrid.SortIndicator.None, False, valueListLink)
    End Sub

    ''' <summary>
    ''' Creates an instance of the UltraGridColumn base object. (unbound)
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String, ByVal unboundRelativePosition As Integer, ByVal valueListLink As Object, ByVal sortIndex As Integer, ByVal sortIndicator As SortIndicator, ByVal isGroupByColumn As Boolean)
        MyBase.New(key)
        Me.CommonCtor(unboundRelativePosition, 0, -1, 0, sortIndex, sortIndicator, isGroupByColumn, valueListLink)
    End Sub

    ''' <summary>
    ''' Creates an instance of the UltraGridColumn base object. (unbound)
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Sub New(ByVal key As String, ByVal unboundRelativePosition As Integer, ByVal valueListLink As Object, ByVal groupId As Integer, ByVal indexInGroup As Integer, ByVal level As Integer, ByVal sortIndex As Integer, ByVal sortIndicator As SortIndicator, ByVal isGroupByColumn As Boolean)
        MyBase.New(key)
        Me.CommonCtor(unboundRelativePosition, groupId, indexInGroup, level, sortIndex, sortIndicator, isGroupByColumn, valueListLink)
    End Sub

    ''' <summary>
    ''' The band is stored before Reset so that resets going through property setters can reach the
    ''' layout for notifications.
    ''' </summary>
    Friend Sub New(ByVal band As UltraGridBand)
        MyBase.New()
        Me._band = band
        ' Reading Header here creates and hooks the header before Reset runs, so ResetHeader
        ' resets a real header object.
        Me.Header.SetPositionLocked(False)
        Me.Reset()
    End Sub

    Friend Sub New(ByVal band As UltraGridBand, ByVal key As String)
        MyBase.New(key)
        Me._band = band
        Me.Header.SetPositionLocked(False)
        Me.Reset()
    End Sub

    ''' <summary>
    ''' Initializes a new UltraGridColumn
    ''' </summary>
    Private Sub CommonCtor(ByVal unboundRelativePosition As Integer, ByVal groupId As Integer, ByVal indexInGroup As Integer, ByVal level As Integer, ByVal sortIndex As Integer, ByVal sortIndicator As SortIndicator, ByVal isGroupByColumn As Boolean, ByVal valueListLink As Object)
        ' Reset runs first so the values assigned below are not overwritten by defaults.
        Me.Reset()
        Me._unboundRelativePosition = unboundRelativePosition
        ' A negative position means bound; for example -1 gives IsBound True, and 0 or more gives
        ' an unbound column at that position.
        Me._isBound = unboundRelativePosition < 0
        Me._sortIndex = sortIndex
        Me._sortIndicator = sortIndicator
        Me._isGroupByColumn = isGroupByColumn
        Me._level = level
        Me._groupId = groupId
        Me._indexInGroup = indexInGroup

        ' The value list is not resolved here because no band exists yet; the ValueList getter
        ' resolves it on first access.
        If valueListLink IsNot Nothing Then
            If TypeOf valueListLink Is String Then
                Me._valueListKey = TryCast(valueListLink, String)
                Return
            End If

            Try
                ' A link that is neither a String nor a boxed Integer fails the cast; the error is
                ' swallowed and the ID stays 0, leaving no link. For example, 3 gives ID 3 and
                ' "Colors" gives key "Colors".
                Me._valueListInternalID = DirectCast(valueListLink, Integer)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region 'Constructors

    Private ReadOnly Property CloneData() As ColumnCloneState
        Get
            Return Me._cloneData
        End Get
    End Property

    Friend ReadOnly Property SortIndex() As Integer
        Get
            Return Me._sortIndex
        End Get
    End Property

    Friend ReadOnly Property GroupId() As Integer
        Get
            Return Me._groupId
        End Get
    End Property

    Friend ReadOnly Property IndexInGroup() As Integer
        Get
            Return Me._indexInGroup
        End Get
    End Property

    ''' <summary>
    ''' The original column a moving clone was made from, or Nothing when this column is not a
    ''' clone.
    ''' </summary>
    Friend ReadOnly Property ClonedFromColumn() As UltraGridColumn
        Get
            If Me._cloneData Is Nothing Then
                Return Nothing
            End If

            Return Me._cloneData.colInit
        End Get
    End Property

    ''' <summary>
    ''' disposal method
    ''' </summary>
    Protected Overrides Sub OnDispose()
        ' remove subobject listeners
        '
        If Me._header IsNot Nothing Then
            ' Each sub-object is unhooked before it is disposed or reset, so its teardown cannot
            ' raise change events back into this column.
            RemoveHandler Me._header.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            DirectCast(Me._header, DisposableObject).Dispose()
            Me._header = Nothing
        End If

        If Me._cellAppearanceHolder IsNot Nothing Then
            RemoveHandler Me._cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            ' Appearance holders are reset rather than disposed; the appearance objects they point
            ' to live in the layout's Appearances collection.
            Me._cellAppearanceHolder.Reset()
            Me._cellAppearanceHolder = Nothing
        End If

        If Me._maskLiteralsAppearanceHolder IsNot Nothing Then
            RemoveHandler Me._maskLiteralsAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            Me._maskLiteralsAppearanceHolder.Reset()
            Me._maskLiteralsAppearanceHolder = Nothing
        End If

        If Me._cellButtonAppearanceHolder IsNot Nothing Then
            RemoveHandler Me._cellButtonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            Me._cellButtonAppearanceHolder.Reset()
            Me._cellButtonAppearanceHolder = Nothing
        End If

        ' The value list is only unhooked, never reset or disposed; it can be a shared member of
        ' the layout's ValueLists collection or a separate control.
        If Me._valueList IsNot Nothing AndAlso TypeOf Me._valueList Is ValueList Then
            RemoveHandler DirectCast(Me._valueList, ValueList).SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If

        ' The combo editor is created per column by GetOrCreateComboEditor, so this column
        ' disposes it.
        If Me._comboEditor IsNot Nothing Then
            DirectCast(Me._comboEditor, DisposableObject).Dispose()
            Me._comboEditor = Nothing
        End If

        MyBase.OnDispose()
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Unbound columns and grouped columns are always persisted, because they cannot be rebuilt
    ''' from the data source alone; a bound column is written only when at least one of its settings
    ''' differs from the default.
    ''' </summary>
    Protected Friend Function ShouldSerialize() As Boolean
        If Not Me.IsBound OrElse _
            Me._group IsNot Nothing OrElse _
            Me._groupId <> 0 Then
            Return True
        End If

        ' Any single non-default setting is enough. HasSortIndicator counts any indicator other
        ' than None, which is broader than ShouldSerializeSortIndicator.
        Return Me.ShouldSerializeCellActivation() OrElse Me.ShouldSerializeAutoEdit() OrElse _
            Me.ShouldSerializeAutoSizeEdit() OrElse Me.ShouldSerializeButtonDisplayStyle() OrElse _
            Me.ShouldSerializeCase() OrElse Me.ShouldSerializeCellMultiLine() OrElse Me.ShouldSerializeColSpan() OrElse _
            Me.ShouldSerializeDataType() OrElse Me.ShouldSerializeFieldLen() OrElse Me.ShouldSerializeHeader() OrElse _
            Me.ShouldSerializeHidden() OrElse Me.ShouldSerializeKey() OrElse Me.ShouldSerializeLevel() OrElse _
            Me.ShouldSerializeLockedWidth() OrElse Me.ShouldSerializeMaskClipMode() OrElse Me.ShouldSerializeMaskDataMode() OrElse _
            Me.ShouldSerializeMaskDisplayMode() OrElse Me.ShouldSerializeMaskInput() OrElse Me.ShouldSerializeMinWidth() OrElse _
            Me.ShouldSerializeMaxWidth() OrElse Me.ShouldSerializeNullable() OrElse _
            Me.ShouldSerializePromptChar() OrElse Me.ShouldSerializeProportionalResize() OrElse Me.HasSortIndicator() OrElse _
            Me.ShouldSerializeStyle() OrElse Me.ShouldSerializeTabStop() OrElse MyBase.ShouldSerializeTag() OrElse _
            Me.ShouldSerializeValueList() OrElse Me.ShouldSerializeVertScrollBar() OrElse Me.ShouldSerializeFormat() OrElse _
            Me.ShouldSerializeWidth() OrElse Me.ShouldSerializeAllowGroupBy() OrElse _
            Me.ShouldSerializeIsGroupByColumn() OrElse _
            Me.ShouldSerializeMaskLiteralsAppearance() OrElse _
            Me.ShouldSerializeCellAppearance() OrElse Me.ShouldSerializeNullText() OrElse _
            Me.ShouldSerializeHiddenWhenGroupBy() OrElse Me.ShouldSerializeMinValue() OrElse Me.ShouldSerializeMaxValue() OrElse _
            Me.ShouldSerializeAllowRowFiltering() OrElse _
            Me.ShouldSerializeAllowRowSummaries() OrElse _
            Me.ShouldSerializeEditorControl()
    End Function

    ''' <summary>
    ''' Resets all property settings to their default state.
    ''' </summary>
    ''' <remarks>This method does not reset the <see cref="UltraGridColumn.Key"/> or the <see cref="UltraGridColumn.Band"/>.</remarks>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub Reset()
        ' Each reset either writes its field directly or goes through a setter that notifies only
        ' on a real change, so calling Reset on a default column raises few notifications. Key,
        ' Band, group membership and binding are left alone.
        Me.ResetCellActivation()
        Me.ResetAutoEdit()
        Me.ResetAutoSizeEdit()
        Me.ResetButtonDisplayStyle()
        Me.ResetCase()
        Me.ResetCellAppearance()
        Me.ResetCellMultiLine()
        Me.ResetColSpan()
        Me.ResetDataType()
        Me.ResetFieldLen()
        Me.ResetHeader()
        Me.ResetHidden()
        Me.ResetLevel()
        Me.ResetLockedWidth()
        Me.ResetMaskClipMode()
        Me.ResetMaskDataMode()
        Me.ResetMaskDisplayMode()
        Me.ResetMaskInput()
        Me.ResetMaxWidth()
        Me.ResetMinWidth()
        Me.ResetNullable()
        Me.ResetPromptChar()
        Me.ResetProportionalResize()
        Me.ResetSortIndicator()
        Me.ResetStyle()
        Me.ResetTabStop()
        Me.ResetValueList()
        Me.ResetVertScrollBar()
        Me.ResetWidth()
        Me.ResetFormat()
        Me.ResetAllowGroupBy()
        Me.ResetIsGroupByColumn()
        ' The method name keeps its existing spelling; it resets the MaskLiteralsAppearance
        ' holder.
        Me.ResetMaskListeralsAppearance()
        Me.ResetHiddenWhenGroupBy()
        Me.ResetNullText()
        Me.ResetMinValue()
        Me.ResetMaxValue()
        Me.ResetAllowRowFiltering()
        Me.ResetAllowRowSummaries()
        ' ResetEditor clears only the explicitly assigned editor; the automatically resolved one
        ' is rebuilt on demand.
        Me.ResetEditor()
        Me.ResetEditorControl()
    End Sub

#End Region 'Methods

#Region "Miscellaneous Properties"

    <LocalizedCategory("LC_Default"), _
    Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Band() As UltraGridBand
        Get
            ' May be Nothing for columns created by the public or streaming constructors until the
            ' column is given a band.
            Return Me._band
        End Get
    End Property

    ''' <summary>
    ''' Gets or Sets a value that Determines if column is visible.
    ''' </summary>
    <LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_AppearanceCache_P_Hidden")> _
    Public Property Hidden() As Boolean
        Get
            ' Columns that form part of a chapterized column are not displayed.
            If Me.IsChaptered Then
                ' A chaptered column reports hidden even if _hidden is False; the setter also
                ' refuses to unhide it.
                Return True
            End If

            ' In OutlookGroupBy view, a group-by column's visibility comes from HiddenWhenGroupBy,
            ' falling back to the band's GroupByColumnsHiddenResolved when that is Default.
            If Me._band IsNot Nothing AndAlso _
                Me.IsGroupByColumn AndAlso _
                ViewStyleBand.OutlookGroupBy = Me.Band.Layout.ViewStyleBand Then

                Dim hiddenResolved As Boolean = False

                Select Case Me._hiddenWhenGroupBy
                    Case DefaultableBoolean.True
                        hiddenResolved = True
                    Case DefaultableBoolean.False
                        hiddenResolved = False
                    Case Else
                        hiddenResolved = (DefaultableBoolean.True = Me.Band.GroupByColumnsHiddenResolved)
                End Select

                If hiddenResolved Then
                    ' If hiding would leave the band with no visible column at all, the last
                    ' group-by column stays visible; for example, a band whose only other columns
                    ' are hidden keeps this column shown.
                    If Me Is Me._band.SortedColumns.LastGroupByColumn AndAlso Not Me._band.Columns.HasOtherVisibleColumn(Me) Then
                        Return False
                    End If

                    Return True
                End If
            End If

            Return Me._hidden
        End Get
        Set(ByVal Value As Boolean)
            If Me._hidden <> Value Then
                ' The guard runs only on a real change, so assigning True to an already hidden
                ' chaptered column does not throw.
                If Me.IsChaptered AndAlso Not Value Then
                    Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_65"))
                End If

                Me._hidden = Value
                Me.NotifyPropChange(PropertyIds.Hidden, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Hidden"/> to its default value which is false.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetHidden()
        ' Unlike most resets here, this one notifies even when the value was already False.
        Me._hidden = False
        Me.NotifyPropChange(PropertyIds.Hidden, Nothing)
    End Sub

    <LocalizedDescription("LD_AppearanceCache_P_HiddenWhenGroupBy"), _
    LocalizedCategory("LC_Display")> _
    Public Property HiddenWhenGroupBy() As DefaultableBoolean
        Get
            Return Me._hiddenWhenGroupBy
        End Get
        Set(ByVal Value As DefaultableBoolean)
            If Value <> Me._hiddenWhenGroupBy Then
                ' Validation runs only after the change check, so assigning the current value
                ' never throws.
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), Value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_66"))
                End If

                Me._hiddenWhenGroupBy = Value
                Me.NotifyPropChange(PropertyIds.HiddenWhenGroupBy, Nothing)
            End If
        End Set
    End Property

    Protected Friend Function ShouldSerializeHiddenWhenGroupBy() As Boolean
        ' Only Default counts as unset; explicit True and False are both persisted.
        Return Not (Me._hiddenWhenGroupBy = DefaultableBoolean.Default)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.HiddenWhenGroupBy"/> to its default value which is <see cref="DefaultableBoolean.Default"/>.
    ''' </summary>
    Public Sub ResetHiddenWhenGroupBy()
        Me.HiddenWhenGroupBy = DefaultableBoolean.Default
    End Sub

#End Region 'Miscellaneous Properties

#Region "Header Appearance Properties"

    <LocalizedCategory("LC_Default"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    LocalizedDescription("LD_AppearanceCache_P_Header")> _
    Public ReadOnly Property Header() As ColumnHeader
        Get
            ' The header is built on first access and hooked at once, so header property changes
            ' reach OnSubObjectPropChanged from the start.
            If Me._header Is Nothing Then
                Me._header = New ColumnHeader(Me)

                ' hook up subobject property changes
                '
                AddHandler Me._header.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If

            Return Me._header
        End Get
    End Property

    Protected Function ShouldSerializeHeader() As Boolean
        ' Reads the field rather than the property so that checking serialization does not create
        ' a header.
        Return Me._header IsNot Nothing AndAlso Me._header.ShouldSerialize()
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Header"/> to its default state.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetHeader()
        ' Nothing to reset when no header has been created yet.
        If Me._header IsNot Nothing Then
            Me._header.Reset()
        End If
    End Sub

#End Region 'Header Appearance Properties

#Region "Row/Column Appearance Properties"

    Friend ReadOnly Property CellWidthDefault() As Integer
        Get
            ' The band is verified first so that the resolved band metrics read below are current.
            Me._band.VerifyVisible()

            ' If the width has already been calculated, just return that.
            '
            If Me._cellWidthDefault > 0 Then
                ' The clamp runs on every read, not only when the cache is filled, because
                ' MinWidth and MaxWidth can change without the cache being cleared.
                If Me._minWidth > 0 AndAlso Me._cellWidthDefault < Me._minWidth Then
                    Return Me._minWidth
                End If

                If Me._maxWidth > 0 AndAlso Me._cellWidthDefault > Me._maxWidth Then
                    Return Me._maxWidth
                End If

                Return Me._cellWidthDefault
            End If

            If Me.Layout.Grid Is Nothing Then
                ' With no grid there is nothing to measure against; 100 is returned without being
                ' cached, so a later read measures once a grid exists.
                Return 100
            End If

            ' Resolves the cell font and related properties for the flags in this request, so the
            ' sample text is measured as it will be drawn.
            Dim resolvedAppearance As New AppearanceData()
            Dim request As New AppearanceMergeRequest(GetType(UltraGridCell), CType(65011720L, AppearancePropFlags))
            request.ResolveFlag9 = True
            Me.MergeAppearanceForRequest(resolvedAppearance, request)

            Dim sampleText As String = Nothing

            ' Picks a representative sample string for the data type so the width suits typical
            ' values; types not listed fall back to a short generic sample.
            If Me.DataType Is GetType(String) Then
                sampleText = "One sample string"
            ElseIf Me.DataType Is GetType(DateTime) Then
                sampleText = "23_23_2002"
            ElseIf Me.DataType Is GetType(Boolean) Then
                sampleText = "false"
            ElseIf Me.DataType Is GetType(Integer) OrElse Me.DataType Is GetType(Single) OrElse Me.DataType Is GetType(UInteger) Then
                sampleText = "3,456,789"
            ElseIf Me.DataType Is GetType(Long) OrElse Me.DataType Is GetType(ULong) OrElse Me.DataType Is GetType(Double) OrElse Me.DataType Is GetType(Decimal) Then
                sampleText = "1,123,456,789"
            ElseIf Me.DataType Is GetType(Short) OrElse Me.DataType Is GetType(UShort) Then
                sampleText = "-13,456"
            ElseIf Me.DataType Is GetType(Byte) OrElse Me.DataType Is GetType(SByte) OrElse Me.DataType Is GetType(Char) Then
                sampleText = "W"
            ElseIf Me.DataType Is GetType(Guid) Then
                sampleText = "{C0E65F47-F307-41d7-ADB3-04CA00C01F10}"
            ElseIf GetType(Color) Is Me.DataType Then
                sampleText = "(255, 255, 255)"
            Else
                sampleText = "WWWg"
            End If

            ' Width is the text width plus border, padding and spacing on both sides; for example
            ' text 80, border 1, padding 2 and spacing 0 give 80 + 2 × 3 = 86.
            Dim borderThickness As Integer = Me.Layout.GetBorderWidth(Me._band.BorderStyleCellResolved)
            Me._cellWidthDefault = Me.Layout.GetTextSize(resolvedAppearance, sampleText).Width + _
                2 * (borderThickness + Me._band.CellPaddingResolved + Me._band.CellSpacingResolved)

            ' Edit-button and drop-down styles add room for the button; with a 17-pixel scroll bar
            ' width the 86 above becomes 86 + 17 + 3 = 106.
            Select Case Me.StyleResolved
                Case ColumnStyle.EditButton, ColumnStyle.DropDown, ColumnStyle.DropDownList, ColumnStyle.DropDownValidate, ColumnStyle.DropDownCalendar
                    ' Add the width of the vert scroll bar, and the borders
                    '
                    Me._cellWidthDefault += SystemInformation.VerticalScrollBarWidth + 3
            End Select

            ' Once the display control has a handle, the default is capped to its client width
            ' minus the grid borders, so a single column never defaults wider than the visible
            ' area.
            If Me.Layout.Grid IsNot Nothing AndAlso _
                TypeOf Me.Layout.Grid Is UltraGrid AndAlso _
                Me.Layout.Grid.ControlForGridDisplay IsNot Nothing AndAlso _
                Me.Layout.Grid.ControlForGridDisplay.Created AndAlso _
                Me.Layout.Grid.ControlForGridDisplay.IsHandleCreated Then

                Me._cellWidthDefault = Math.Min(Me._cellWidthDefault, Me.Layout.Grid.ControlForGridDisplay.ClientRectangle.Width - 2 * Me.Layout.GetBorderWidth(Me.Layout.BorderStyleResolved))
            End If

            ' The min/max clamp applies to the returned value only; the unclamped value stays in
            ' the cache.
            If Me._minWidth > 0 AndAlso Me._cellWidthDefault < Me._minWidth Then
                Return Me._minWidth
            End If

            If Me._maxWidth > 0 AndAlso Me._cellWidthDefault > Me._maxWidth Then
                Return Me._maxWidth
            End If

            Return Me._cellWidthDefault
        End Get
    End Property

    <LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_AppearanceCache_P_Width")> _
    Public Property Width() As Integer
        Get
            ' Precedence: the pending linked width, then an explicit width, then the band's column
            ' width, then a measured width.
            If Me._pendingWidth > 0 Then
                Return Me._pendingWidth
            End If

            If Me._widthValue < 1 AndAlso Me._band IsNot Nothing Then
                If Me.Band.ColWidthResolved > 0 Then
                    Return Me.Band.ColWidthResolved
                End If

                ' The measured fallback also fits the card label; for example a label 50 wide and
                ' a cell default of 86 give max(54, 86) = 86.
                Return Math.Max(Me.CardLabelSize.Width + 4, Me.CellWidthDefault)
            End If

            Return Me._widthValue
        End Get
        Set(ByVal Value As Integer)
            ' Negative widths are rejected before anything else, even for chaptered columns, which
            ' otherwise ignore the assignment.
            If Value < 0 Then
                Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_67"), Value, StringResources.GetString("LE_ArgumentOutOfRangeException_310"))
            End If

            If Me.IsChaptered Then
                Return
            End If

            ' With a layout present the width goes through SetWidth, which clamps it, fires the
            ' position events and syncs linked columns; without one, as during deserialization,
            ' the raw value is stored.
            If Me.Band IsNot Nothing AndAlso Me.Band.Layout IsNot Nothing Then
                Me.SetWidth(Value, False, True, True, True, True)
                Return
            End If

            If Me._widthValue <> Value Then
                Me._widthValue = Value
                Me.NotifyPropChange(PropertyIds.Width, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeWidth() As Boolean
        ' Only an explicit positive width is persisted; measured or band-derived widths are not.
        Return Me._widthValue > 0
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Width"/> to its default value of 0.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetWidth()
        ' Writes the field directly and raises no notification; the next Width read falls back to
        ' the derived width.
        Me._widthValue = 0
    End Sub

    ''' <summary>
    ''' Returns the extent of the column. Alias' <see cref="Width"/> Property.
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_Extent"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property Extent() As Integer
        Get
            Return Me.Width
        End Get
    End Property

    ''' <summary>
    ''' Measures the header caption with the resolved cell appearance and caches the size until
    ''' InvalidateLayoutCache clears it.
    ''' </summary>
    Private Sub CalculateCardLabelSize()
        Me._band.VerifyVisible()

        ' If it is already calculated, just return
        '
        If Not Me._cardLabelSize.IsEmpty Then
            Return
        End If

        ' Without a grid the size stays empty, so every later call tries again.
        If Me.Layout.Grid Is Nothing Then
            Return
        End If

        Dim resolvedAppearance As New AppearanceData()
        Dim request As New AppearanceMergeRequest(GetType(UltraGridCell), CType(65011720L, AppearancePropFlags))
        request.ResolveFlag9 = True
        Me.MergeAppearanceForRequest(resolvedAppearance, request)

        Dim caption As String = Me.Header.Caption

        ' An empty caption is measured as a short sample so the label still gets a non-zero size.
        If caption Is Nothing OrElse caption.Length < 1 Then
            caption = "Wg"
        End If

        Me._cardLabelSize = Me.Layout.GetTextSize(resolvedAppearance, caption)
    End Sub

    Friend ReadOnly Property CardLabelSize() As Size
        Get
            ' Reading this property fills the cache on demand; callers never see a stale empty
            ' size once a grid exists.
            Me.CalculateCardLabelSize()

            Return Me._cardLabelSize
        End Get
    End Property

    Friend ReadOnly Property CardCellHeight() As Integer
        Get
            Me.CalculateCardLabelSize()

            Dim borderStyle As UIElementBorderStyle = Me.Band.BorderStyleCellResolved
            Dim cellPadding As Integer = Me._band.CellPaddingResolved
            Dim cellSpacing As Integer = Me._band.CellSpacingResolved
            Dim borderThickness As Integer = Me.Band.Layout.GetBorderWidth(borderStyle)

            ' Height is the larger of the band's default label height and the caption height plus
            ' border, padding and spacing on both sides; for example caption 13, border 1, padding
            ' 1 and spacing 0 give 17, which a band default of 20 overrides.
            Return Math.Max(Me._band.CardLabelHeightDefault, Me._cardLabelSize.Height + 2 * (borderThickness + cellPadding + cellSpacing))
        End Get
    End Property

#End Region 'Row/Column Appearance Properties

#Region "Data Properties"

    <Browsable(False)> _
    Public ReadOnly Property IsChaptered() As Boolean
        Get
            ' A property whose type implements IList but is not an array is shown as a child band;
            ' for example a list of orders is chaptered, while an Integer array is not.
            Return Me._propertyDescriptor IsNot Nothing AndAlso _
                GetType(IList).IsAssignableFrom(Me._propertyDescriptor.PropertyType) AndAlso _
                Not GetType(Array).IsAssignableFrom(Me._propertyDescriptor.PropertyType)
        End Get
    End Property

    ''' <summary>
    ''' Binds the column to a data property and fixes its type from it. For a chaptered property it
    ''' also tries to build the child band that shows the nested list.
    ''' </summary>
    Friend Sub BindToProperty(ByVal propertyDescriptor As PropertyDescriptor, ByVal chapterBands() As UltraGridBand)
        Me._propertyDescriptor = propertyDescriptor
        Me._isBound = True

        ' handle chapters
        '
        If Me.IsChaptered Then
            ' Chaptered columns get the ChildBandList marker type instead of the list's own type.
            Me._dataType = GetType(ChildBandList)

            Dim maxDepth As Integer = If(Me.Band.Layout IsNot Nothing, Me.Band.Layout.MaxBandDepthEnforced, UltraGridBand.MaxBandDepthDefault)

            ' Child bands are created only below the depth limit; with a limit of 3, columns on
            ' bands at levels 0 and 1 create children and level 2 does not.
            If Me.Band.HierarchicalLevel < maxDepth - 1 Then
                Try
                    Dim dataPath As String

                    ' The binding path nests the property name under the band's data member, such
                    ' as "Orders.Items", or uses the name alone at the top level.
                    If Me.Band.DataMember Is Nothing OrElse Me.Band.DataMember.Length < 1 Then
                        dataPath = Me._propertyDescriptor.Name
                    Else
                        dataPath = Me.Band.DataMember & "." & Me._propertyDescriptor.Name
                    End If

                    ' The grid's BindingContext supplies the currency manager for the nested list,
                    ' and the new band is initialized from it.
                    Dim bm As BindingManagerBase = Me.Band.Layout.Grid.BindingContext(Me.Band.Layout.Grid.DataSource, dataPath)

                    Dim newBand As UltraGridBand = Me.Band.Layout.Bands.CreateCHBand(Me.Band, Me, chapterBands)
                    ' Any failure while building the child band is swallowed, leaving the column
                    ' chaptered but without a child band.
                    newBand.InitializeFromBindingManager(bm, dataPath, chapterBands)
                Catch ex As Exception
                End Try
            End If

            Return
        End If

        Me._dataType = Me._propertyDescriptor.PropertyType
    End Sub

    ''' <summary>
    ''' The PropertyDescriptor object of the associated property based data source
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False), _
    EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public ReadOnly Property PropertyDescriptor() As PropertyDescriptor
        Get
            Return Me._propertyDescriptor
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    LocalizedDescription("LD_AppearanceCache_P_Level"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property Level() As Integer
        Get
            Return Me._level
        End Get
        Set(ByVal Value As Integer)
            ' Levels run from 0 to LevelCount - 1; for example with 3 levels, 3 throws and 2 is
            ' accepted.
            If Value < 0 OrElse Value >= Me.Band.LevelCount Then
                Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_69"), Value, StringResources.GetString("LE_ArgumentOutOfRangeException_311"))
            End If

            ' On a single-level band a valid value is accepted but ignored, because 0 is the only
            ' level.
            If Me._level <> Value AndAlso Me.Band.LevelCount > 1 Then
                Me.SetLevel(Value, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns true if this column is the first visible column on its level in the band.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property IsFirstVisibleColumnOnLevel() As Boolean
        Get
            ' Compares with the first visible header in the band's ordered headers; this needs a
            ' band.
            Return Me Is Me._band.OrderedColumnHeaders.FirstVisibleHeader.Column
        End Get
    End Property

    <MergableProperty(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    LocalizedDescription("LD_AppearanceCache_P_Index"), _
    LocalizedCategory("LC_Default")> _
    Public ReadOnly Property Index() As Integer
        Get
            ' The column can be moved at run-time, so verify the cached index
            ' before returning it.
            '
            Try
                ' The indexer can throw when the cached index is out of range after columns were
                ' removed; that is caught and the full lookup below runs.
                If Me Is Me._band.Columns(Me._index) Then
                    Return Me._index
                End If
            Catch ex As Exception
            End Try

            ' Falls back to a linear search and caches the result for the next call.
            Me._index = Me._band.Columns.IndexOf(DirectCast(Me, IKeyedSubObject))

            Return Me._index
        End Get
    End Property

    <LocalizedDescription("LD_AppearanceCache_P_Format"), _
    Localizable(True), _
    LocalizedCategory("LC_Appearance")> _
    Public Property Format() As String
        Get
            Return Me._format
        End Get
        Set(ByVal Value As String)
            ' String.Equals handles Nothing on either side, so setting Nothing over Nothing does
            ' not notify.
            If Not String.Equals(Me._format, Value) Then
                Me._format = Value
                Me.NotifyPropChange(PropertyIds.ColumnFormat)
            End If
        End Set
    End Property

    Protected Friend Function ShouldSerializeFormat() As Boolean
        ' Any non-Nothing format, even an empty one, is persisted.
        Return Not (Me._format Is Nothing)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Format"/> to the default value which is a null reference.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetFormat()
        ' Writes the field only, with no change notification.
        Me._format = Nothing
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public Property FormatInfo() As IFormatProvider
        Get
            Return Me._formatInfo
        End Get
        Set(ByVal Value As IFormatProvider)
            ' Compared by reference, so an equal but different provider instance still counts as a
            ' change. The parsed mask is rebuilt because it may depend on the provider.
            If Me._formatInfo IsNot Value Then
                Me._formatInfo = Value
                Me.InvalidateParsedMask()
                Me.NotifyPropChange(PropertyIds.ColumnFormat)
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            ' A read-only band makes every column read-only; otherwise unbound columns are
            ' editable and bound columns follow the property descriptor.
            If Me.Band.IsReadOnly Then
                Return True
            End If

            Return Me.IsBound AndAlso Me.PropertyDescriptor.IsReadOnly
        End Get
    End Property

    ''' <summary>
    ''' Sets/gets the Group object to which the column is assigned.
    ''' </summary>
    <Browsable(False), _
    LocalizedDescription("LD_AppearanceCache_P_Group"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Group() As UltraGridGroup
        Get
            Return Me._group
        End Get
        Set(ByVal Value As UltraGridGroup)
            ' Passing -1 lets the group choose the position, and the current level is kept.
            If Value IsNot Me.Group Then
                Me.SetGroupAndLevel(Value, -1, Me._level)
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property IsBound() As Boolean
        Get
            ' Exposes the field; the value comes from CommonCtor, BindToProperty, deserialization
            ' or CopyFrom.
            Return Me._isBound
        End Get
    End Property

    ''' <summary>
    ''' If the column is bound, the name of the bound property is returned.
    ''' Otherwise, the key of the column is returned.
    ''' </summary>
    <LocalizedCategory("LC_Default"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    LocalizedDescription("LD_AppearanceCache_P_Key"), _
    MergableProperty(False)> _
    Public Overrides Property Key() As String
        Get
            ' A bound column reports the data property name whatever key is stored in the base
            ' class.
            If Me.IsBound AndAlso Me._propertyDescriptor IsNot Nothing Then
                Return Me._propertyDescriptor.Name
            End If

            Return MyBase.Key
        End Get
        Set(ByVal Value As String)
            ' Bound columns of the grid's display or print layout cannot be renamed; other layouts
            ' and unbound columns can.
            If Me.IsBound AndAlso _
                Me._band IsNot Nothing AndAlso _
                Me._band.Layout IsNot Nothing Then

                If Me._band.Layout.IsDisplayLayout OrElse Me._band.Layout.IsPrintLayout Then
                    Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_71"))
                End If
            End If

            ' The comparison uses Key, which for a bound column is the property name, so a stored
            ' key can change while Key still returns the property name.
            If Not Me.Key.Equals(Value) Then
                MyBase.Key = Value
                Me.NotifyPropChange(PropertyIds.Key, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns boolean indicating if serialization is required.
    ''' </summary>
    Public Overrides Function ShouldSerializeKey() As Boolean
        ' only stored when this object was created by the user
        If Me._isBound Then
            Return False
        End If

        ' An unbound column with an empty key is not persisted by key; the designer constructors
        ' then rely on the unbound position.
        Return Me.Key.Length > 0
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Key"/> to an empty string if the column is unbound.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Overrides Sub ResetKey()
        ' can't reset a bound column's key
        If Not Me.IsBound Then
            ' Goes through the base key directly, so no change notification is raised.
            MyBase.Key = String.Empty
        End If
    End Sub

#End Region 'Data Properties

#Region "Appearance Properties (Column)"

    ''' <summary>
    ''' Whether this particular cell supports clicking, sizing, selecting and editing
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_CellActivation"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property CellActivation() As Activation
        Get
            Return Me._cellActivation
        End Get
        Set(ByVal Value As Activation)
            ' Values outside the Activation enumeration are rejected before the change check.
            If Not [Enum].IsDefined(GetType(Activation), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_32"))
            End If

            If Me._cellActivation <> Value Then
                Me._cellActivation = Value
                Me.NotifyPropChange(PropertyIds.Activation, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeCellActivation() As Boolean
        ' Only AllowEdit counts as the default, matching the field initializer and
        ' ResetCellActivation.
        Return Not (Me._cellActivation = Activation.AllowEdit)
    End Function

    ''' <summary>
    ''' Resets to the default value of <see cref="Activation.AllowEdit"/>.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetCellActivation()
        Me.CellActivation = Activation.AllowEdit
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_AppearanceCache_P_CellAppearance"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property CellAppearance() As AppearanceBase
        Get
            ' The holder is created lazily and hooked immediately, so changes made through the
            ' returned appearance reach OnSubObjectPropChanged.
            If Me._cellAppearanceHolder Is Nothing Then
                Me._cellAppearanceHolder = New AppearanceHolder()

                ' hook up subobject property changes
                '
                AddHandler Me._cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If

            ' Set the collection that the appearance holder should create the appearance from.
            '
            If Me.Layout IsNot Nothing Then
                ' The holder is pointed at the layout's appearance collection on every read, so an
                ' appearance it creates belongs to the current layout even if the column was moved
                ' between layouts.
                Me._cellAppearanceHolder.Collection = Me.Layout.Appearances
            End If

            Return Me._cellAppearanceHolder.Appearance
        End Get
        Set(ByVal Value As AppearanceBase)
            ' Work is done when there is no holder, when it holds no appearance yet, or when a
            ' different appearance is assigned; re-assigning the current appearance is a no-op.
            If Me._cellAppearanceHolder Is Nothing OrElse _
                Not Me._cellAppearanceHolder.HasAppearance OrElse _
                Value IsNot Me._cellAppearanceHolder.Appearance Then

                If Me._cellAppearanceHolder Is Nothing Then
                    Me._cellAppearanceHolder = New AppearanceHolder()
                    AddHandler Me._cellAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                End If

                If Me.Layout IsNot Nothing Then
                    Me._cellAppearanceHolder.Collection = Me.Layout.Appearances
                End If

                Me._cellAppearanceHolder.Appearance = Value
                Me.NotifyPropChange(PropertyIds.CellAppearance)
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_AppearanceCache_P_CellButtonAppearance"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property CellButtonAppearance() As AppearanceBase
        Get
            ' Same lazy create, hook and re-point pattern as CellAppearance, for the cell button.
            If Me._cellButtonAppearanceHolder Is Nothing Then
                Me._cellButtonAppearanceHolder = New AppearanceHolder()

                ' hook up subobject property changes
                '
                AddHandler Me._cellButtonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If

            If Me.Layout IsNot Nothing Then
                Me._cellButtonAppearanceHolder.Collection = Me.Layout.Appearances
            End If

            Return Me._cellButtonAppearanceHolder.Appearance
        End Get
        Set(ByVal Value As AppearanceBase)
            If Me._cellButtonAppearanceHolder Is Nothing OrElse _
                Not Me._cellButtonAppearanceHolder.HasAppearance OrElse _
                Value IsNot Me._cellButtonAppearanceHolder.Appearance Then

                If Me._cellButtonAppearanceHolder Is Nothing Then
                    Me._cellButtonAppearanceHolder = New AppearanceHolder()
                    AddHandler Me._cellButtonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                End If

                If Me.Layout IsNot Nothing Then
                    Me._cellButtonAppearanceHolder.Collection = Me.Layout.Appearances
                End If

                Me._cellButtonAppearanceHolder.Appearance = Value
                Me.NotifyPropChange(PropertyIds.CellButtonAppearance)
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property HasCellButtonAppearance() As Boolean
        Get
            ' Checks without creating a holder, so callers can test for a button appearance
            ' without allocating one.
            Return Me._cellButtonAppearanceHolder IsNot Nothing AndAlso _
                Me._cellButtonAppearanceHolder.HasAppearance
        End Get
    End Property

    Protected Function ShouldSerializeCellButtonAppearance() As Boolean
        ' Persisted only when an appearance exists and the holder reports it has settings to save.
        Return Me.HasCellButtonAppearance AndAlso Me._cellButtonAppearanceHolder.ShouldSerialize()
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.CellButtonAppearance"/> to its default value which is a null reference.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetCellButtonAppearance()
        ' Reset only when something is set, so resetting an unused appearance raises no
        ' notification.
        If Me.HasCellButtonAppearance Then
            Me._cellButtonAppearanceHolder.Reset()
            Me.NotifyPropChange(PropertyIds.CellButtonAppearance)
        End If
    End Sub

    ''' <summary>
    ''' Merges the button appearance from the column, then the band override, then the layout
    ''' override, passing the same appData and flags by reference through each level so the more
    ''' specific levels are applied first. Needs a band with a layout.
    ''' </summary>
    Friend Sub MergeCellButtonAppearance(ByRef appData As AppearanceData, ByRef flags As AppearancePropFlags)
        If Me.HasCellButtonAppearance Then
            Me.CellButtonAppearance.MergeData(appData, flags)
        End If

        If Me.Band.HasOverride AndAlso _
            Me.Band.Override.HasCellButtonAppearance Then

            Me.Band.Override.CellButtonAppearance.MergeData(appData, flags)
        End If

        If Me.Band.Layout.HasOverride AndAlso _
            Me.Band.Layout.Override.HasCellButtonAppearance Then

            Me.Band.Layout.Override.CellButtonAppearance.MergeData(appData, flags)
        End If
    End Sub

    ''' <summary>
    ''' Determines what value list is used for the column.
    ''' </summary>
    <Editor(GetType(Infragistics.Win.ValueListEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    TypeConverter(GetType(Infragistics.Win.IValueListTypeConverter)), _
    LocalizedDescription("LD_AppearanceCache_P_ValueList"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property ValueList() As IValueList
        Get
            If Me._valueList IsNot Nothing Then
                ' A list that is a disposed control is dropped through the setter, which unhooks
                ' it and marks the editor dirty, and Nothing is returned.
                If TypeOf Me._valueList Is Control AndAlso DirectCast(Me._valueList, Control).IsDisposed Then
                    Me.ValueList = Nothing
                    Return Nothing
                End If

                Return Me._valueList
            End If

            ' A pending link is resolved on first access: an internal ID through the layout's
            ' ValueLists, otherwise a key through a form-wide search for a drop-down control of
            ' that name.
            If Me._valueListInternalID <> 0 AndAlso _
                Me._band IsNot Nothing AndAlso _
                Me._band.Layout IsNot Nothing Then

                Me._valueList = Me._band.Layout.ValueLists.GetValueListFromInternalID(Me._valueListInternalID)
                Me.MarkEditorDirty()
            ElseIf Me._valueListKey IsNot Nothing Then
                Me._valueList = Me.FindValueList(Me._valueListKey)
                Me.MarkEditorDirty()
            End If

            ' Both links are cleared after this single attempt, whether or not a list was found,
            ' so a link read before the column has a band and layout is not tried again.
            Me._valueListInternalID = 0
            Me._valueListKey = Nothing

            Return Me._valueList
        End Get
        Set(ByVal Value As IValueList)
            ' Assigning the list already held does nothing, so the same handler is never hooked
            ' twice.
            If Me._valueList IsNot Value Then
                Dim vl As ValueList

                If Value IsNot Nothing AndAlso TypeOf Value Is ValueList Then
                    vl = DirectCast(Value, ValueList)

                    If Me.Layout IsNot Nothing Then
                        ' A ValueList must share this layout's appearance collection: one without
                        ' a live collection is given the layout's, and one tied to another
                        ' layout's collection is rejected.
                        If vl.Appearances Is Nothing OrElse _
                            DirectCast(vl.Appearances, DisposableObject).Disposed Then
                            vl.InitAppearances(Me.Band.Layout.Appearances)
                        ElseIf vl.Appearances IsNot Me._band.Layout.Appearances Then
                            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_72"), StringResources.GetString("LE_ArgumentException_312"))
                        End If
                    End If
                End If

                ' Exit the active cell's edit mode if the active cell belongs to this column.
                '
                If Me.Layout IsNot Nothing AndAlso Me.Layout.ActiveCell IsNot Nothing AndAlso _
                    Me.Layout.ActiveCell.IsInEditMode AndAlso Me Is Me.Layout.ActiveCell.Column Then
                    Me.Layout.ActiveCell.ExitEditModeHelper(False, True)
                End If

                Dim newValueList As ValueList = TryCast(Value, ValueList)

                ' The old list is unhooked before the swap, so its later changes no longer reach
                ' this column.
                If Me._valueList IsNot Nothing AndAlso TypeOf Me._valueList Is ValueList Then
                    Dim oldValueList As ValueList = DirectCast(Me._valueList, ValueList)
                    RemoveHandler oldValueList.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                End If

                Me._valueList = Value

                If newValueList IsNot Nothing Then
                    AddHandler newValueList.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                End If

                ' The editor choice depends on whether a value list is present, so it is
                ' re-resolved.
                Me.MarkEditorDirty()
                Me.NotifyPropChange(PropertyIds.ValueList, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeValueList() As Boolean
        ' A pending ID or key counts, so an unresolved link is still persisted.
        Return Me.HasValueList
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetValueList()
        ' Clears the list and both pending links without unhooking the old list and without a
        ' change notification; MarkEditorDirty still refreshes the layout.
        Me._valueList = Nothing
        Me._valueListInternalID = 0
        Me._valueListKey = Nothing
        Me.MarkEditorDirty()
    End Sub

    Friend ReadOnly Property HasValueList() As Boolean
        Get
            ' True for a resolved list or either kind of pending link.
            Return Me._valueList IsNot Nothing OrElse Me._valueListInternalID <> 0 OrElse Not (Nothing Is Me._valueListKey)
        End Get
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasCellAppearance() As Boolean
        Get
            ' Checks without creating a holder.
            Return Me._cellAppearanceHolder IsNot Nothing AndAlso _
                Me._cellAppearanceHolder.HasAppearance
        End Get
    End Property

    Protected Function ShouldSerializeCellAppearance() As Boolean
        Return Me.HasCellAppearance AndAlso Me._cellAppearanceHolder.ShouldSerialize()
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.CellAppearance"/> to its default value which is a null reference.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetCellAppearance()
        If Me.HasCellAppearance Then
            ' Raises the general Appearance id rather than CellAppearance, and only when an
            ' appearance was set.
            Me._cellAppearanceHolder.Reset()
            Me.NotifyPropChange(PropertyIds.Appearance)
        End If
    End Sub

#End Region 'Appearance Properties (Column)

#Region "Behavior Properties (Column)"

    ''' <summary>
    ''' Whether this particular cell automatically enters edit mode when clicked on
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_AutoEdit"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property AutoEdit() As Boolean
        Get
            Return Me._autoEdit
        End Get
        Set(ByVal Value As Boolean)
            If Me._autoEdit <> Value Then
                Me._autoEdit = Value
                Me.NotifyPropChange(PropertyIds.AutoEdit, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeAutoEdit() As Boolean
        ' True is treated as the default here, matching ResetAutoEdit rather than the field
        ' initializer.
        Dim autoEditDefault As Boolean = True

        Return Not (Me._autoEdit = autoEditDefault)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.AutoEdit"/> to its default value of true.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetAutoEdit()
        ' Writes the field directly and raises no notification.
        Me._autoEdit = True
    End Sub

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMinDate()
        ' The date-specific resets share the MinValue and MaxValue storage.
        Me.ResetMinValue()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaxDate()
        Me.ResetMaxValue()
    End Sub

    <Obsolete("Use MinValue property instead", False), _
    EditorBrowsable(EditorBrowsableState.Never), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public Property MinDate() As DateTime
        Get
            Dim minVal As DateTime
            Dim maxVal As DateTime
            ' GetMinMaxValues provides the fallback range; a DateTime stored in _minValue takes
            ' precedence over it.
            Me.GetMinMaxValues(minVal, maxVal)

            If TypeOf Me._minValue Is DateTime Then
                Return DirectCast(Me._minValue, DateTime)
            End If

            Return minVal
        End Get
        Set(ByVal Value As DateTime)
            ' Comparing a DateTime with the boxed field is never equal when the field holds
            ' Nothing or another type, so the first assignment always goes through the range
            ' check.
            If Not Value.Equals(Me._minValue) Then
                ' A minimum later than the current maximum date is rejected.
                If Value.CompareTo(CObj(Me.MaxDate)) > 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LER_Exception_311"), Value, StringResources.GetString("LER_Exception_331"))
                End If

                ' Stored without raising a change notification.
                Me._minValue = Value
            End If
        End Set
    End Property

    <Browsable(False), _
    EditorBrowsable(EditorBrowsableState.Never), _
    Obsolete("Use MaxValue property instead", False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property MaxDate() As DateTime
        Get
            Dim minVal As DateTime
            Dim maxVal As DateTime
            Me.GetMinMaxValues(minVal, maxVal)

            ' Same resolution as MinDate: a stored DateTime wins, otherwise the fallback maximum.
            If TypeOf Me._maxValue Is DateTime Then
                Return DirectCast(Me._maxValue, DateTime)
            End If

            Return maxVal
        End Get
        Set(ByVal Value As DateTime)
            If Not Value.Equals(Me._maxValue) Then
                ' A maximum earlier than the current minimum date is rejected.
                If Value.CompareTo(CObj(Me.MinDate)) < 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LER_Exception_311"), Value, StringResources.GetString("LER_Exception_332"))
                End If

                Me._maxValue = Value
            End If
        End Set
    End Property

    <TypeConverter(GetType(PrimitiveTypeConverter)), _
    Editor(GetType(PrimitiveTypeUITypeEditor), GetType(UITypeEditor)), _
    LocalizedDescription("LD_AppearanceCache_P_MinValue"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property MinValue() As Object
        Get
            Return Me._minValue
        End Get
        Set(ByVal Value As Object)
            ' Any object is accepted with no type or range check and no notification; MinDate and
            ' MaxDate read the same field.
            Me._minValue = Value
        End Set
    End Property

    Protected Friend Function ShouldSerializeMinValue() As Boolean
        ' Persisted only when the serialization helper accepts the stored object.
        Return SerializationUtils.IsSafelySerializable(Me._minValue)
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMinValue()
        Me._minValue = Nothing
    End Sub

    ''' <summary>
    ''' Sets/gets the latest valid value.
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
    TypeConverter(GetType(PrimitiveTypeConverter)), _
    Editor(GetType(PrimitiveTypeUITypeEditor), GetType(UITypeEditor)), _
    LocalizedDescription("LD_AppearanceCache_P_MaxValue")> _
    Public Property MaxValue() As Object
        Get
            Return Me._maxValue
        End Get
        Set(ByVal Value As Object)
            ' Like MinValue, stored with no validation and no notification.
            Me._maxValue = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaxValue()
        Me._maxValue = Nothing
    End Sub

    Protected Friend Function ShouldSerializeMaxValue() As Boolean
        Return SerializationUtils.IsSafelySerializable(Me._maxValue)
    End Function

    ''' <summary>
    ''' DefaultableBoolean determines if the cell is sized to accommodate the value.
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_AutoSizeEdit"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property AutoSizeEdit() As DefaultableBoolean
        Get
            Return Me._autoSizeEdit
        End Get
        Set(ByVal Value As DefaultableBoolean)
            ' Values outside DefaultableBoolean are rejected before the change check.
            If Not [Enum].IsDefined(GetType(DefaultableBoolean), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_74"))
            End If

            If Me._autoSizeEdit <> Value Then
                Me._autoSizeEdit = Value
                Me.NotifyPropChange(PropertyIds.AutoSizeEdit, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeAutoSizeEdit() As Boolean
        Return Not (Me._autoSizeEdit = DefaultableBoolean.Default)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.AutoSizeEdit"/> to its default value of <see cref="DefaultableBoolean.Default"/>.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetAutoSizeEdit()
        Me.AutoSizeEdit = DefaultableBoolean.Default
    End Sub

    <LocalizedDescription("LD_AppearanceCache_P_ButtonDisplayStyle"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property ButtonDisplayStyle() As Infragistics.Win.UltraWinGrid.ButtonDisplayStyle
        Get
            Return Me._buttonDisplayStyle
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.ButtonDisplayStyle)
            ' Validation runs before the change check, so an undefined value always throws.
            If Not [Enum].IsDefined(GetType(Infragistics.Win.UltraWinGrid.ButtonDisplayStyle), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_75"))
            End If

            If Me._buttonDisplayStyle <> Value Then
                Me._buttonDisplayStyle = Value
                Me.NotifyPropChange(PropertyIds.ButtonDisplayStyle, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeButtonDisplayStyle() As Boolean
        ' OnMouseEnter matches the field initializer and the reset.
        Return Not (Me._buttonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.ButtonDisplayStyle"/> to its default value which is OnMouseEnter.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetButtonDisplayStyle()
        Me.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
    End Sub

    ''' <summary>
    ''' The case of the text within cells
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_Case")> _
    Public Property [Case]() As Infragistics.Win.UltraWinGrid.Case
        Get
            Return Me._case
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.Case)
            ' Undefined enumeration values throw even when they equal the current value.
            If Not [Enum].IsDefined(GetType(Infragistics.Win.UltraWinGrid.Case), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_76"))
            End If

            If Value <> Me._case Then
                Me._case = Value
                Me.NotifyPropChange(PropertyIds.Case, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeCase() As Boolean
        Return Not (Me._case = Infragistics.Win.UltraWinGrid.Case.Unchanged)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Case"/> to its default value which is Unchanged.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetCase()
        Me.Case = Infragistics.Win.UltraWinGrid.Case.Unchanged
    End Sub

    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_ColSpan")> _
    Public Property ColSpan() As Short
        Get
            Return Me._colSpan
        End Get
        Set(ByVal Value As Short)
            ' No range check; any Short is stored.
            If Me._colSpan <> Value Then
                Me._colSpan = Value
                Me.NotifyPropChange(PropertyIds.ColSpan, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeColSpan() As Boolean
        Return Not (Me._colSpan = 1)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.ColSpan"/> to its default value which is 1.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetColSpan()
        Me.ColSpan = 1
    End Sub

    ''' <summary>
    ''' Denotes how data is treated when placed into the grid cell
    ''' </summary>
    <LocalizedCategory("LC_Mask"), _
    LocalizedDescription("LD_AppearanceCache_P_MaskClipMode")> _
    Public Property MaskClipMode() As MaskMode
        Get
            Return Me._maskClipMode
        End Get
        Set(ByVal Value As MaskMode)
            ' MaskClipMode, MaskDataMode and MaskDisplayMode share this validate-then-notify
            ' pattern and the zero default.
            If Not [Enum].IsDefined(GetType(MaskMode), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_77"))
            End If

            If Me._maskClipMode <> Value Then
                Me._maskClipMode = Value
                Me.NotifyPropChange(PropertyIds.MaskClipMode, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeMaskClipMode() As Boolean
        Return Not (Me._maskClipMode = CType(0, MaskMode))
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MaskClipMode"/> to its default value.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaskClipMode()
        Me.MaskClipMode = CType(0, MaskMode)
    End Sub

    ''' <summary>
    ''' Denotes how the underlying datasource represents a cell.
    ''' </summary>
    <LocalizedCategory("LC_Mask"), _
    LocalizedDescription("LD_AppearanceCache_P_MaskDataMode")> _
    Public Property MaskDataMode() As MaskMode
        Get
            Return Me._maskDataMode
        End Get
        Set(ByVal Value As MaskMode)
            If Not [Enum].IsDefined(GetType(MaskMode), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_78"))
            End If

            If Me._maskDataMode <> Value Then
                Me._maskDataMode = Value
                Me.NotifyPropChange(PropertyIds.MaskDataMode, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeMaskDataMode() As Boolean
        Return Not (Me._maskDataMode = CType(0, MaskMode))
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MaskDataMode"/> to its default value.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaskDataMode()
        Me.MaskDataMode = CType(0, MaskMode)
    End Sub

    ''' <summary>
    ''' Denotes how data is displayed when in edit mode
    ''' </summary>
    <LocalizedCategory("LC_Mask"), _
    LocalizedDescription("LD_AppearanceCache_P_MaskDisplayMode")> _
    Public Property MaskDisplayMode() As MaskMode
        Get
            Return Me._maskDisplayMode
        End Get
        Set(ByVal Value As MaskMode)
            If Not [Enum].IsDefined(GetType(MaskMode), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_79"))
            End If

            If Me._maskDisplayMode <> Value Then
                Me._maskDisplayMode = Value
                Me.NotifyPropChange(PropertyIds.MaskDisplayMode, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeMaskDisplayMode() As Boolean
        Return Not (Me._maskDisplayMode = CType(0, MaskMode))
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MaskDisplayMode"/> to its default value.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaskDisplayMode()
        Me.MaskDisplayMode = CType(0, MaskMode)
    End Sub

    <LocalizedDescription("LD_AppearanceCache_P_FieldLen"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property FieldLen() As Integer
        Get
            ' Unbound columns keep their own length; bound columns report the MaxLength of the
            ' underlying DataColumn, or 0 when none can be found.
            If Not Me._isBound Then
                Return Me._fieldLen
            End If

            Dim col As DataColumn = Me.GetDataColumn()
            If col IsNot Nothing Then
                Return col.MaxLength
            End If

            Return 0
        End Get
        Set(ByVal Value As Integer)
            ' Only unbound columns take an assigned length; a bound column always throws, even
            ' when the value is 0.
            If Not Me._isBound Then
                Me._fieldLen = Value
                Return
            End If

            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_80"))
        End Set
    End Property

    Protected Friend Function ShouldSerializeFieldLen() As Boolean
        ' Checks the stored field only; a bound column's DataColumn length is never persisted.
        Return Me._fieldLen > 0
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.FieldLen"/> to the default value which is 0.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetFieldLen()
        ' The guard avoids the setter's exception for bound columns.
        If Not Me.IsBound Then
            Me.FieldLen = 0
        End If
    End Sub

    ''' <summary>
    ''' Finds the DataColumn behind this column when the band's list is a DataView over a DataTable,
    ''' matching by property name; other list types, missing columns and any exception give Nothing.
    ''' </summary>
    Private Function GetDataColumn() As DataColumn
        If Me.Band IsNot Nothing AndAlso Me._propertyDescriptor IsNot Nothing Then
            Try
                Dim dataView As DataView = TryCast(Me.Band.BindingList, DataView)

                If dataView IsNot Nothing Then
                    Dim dataTable As DataTable = dataView.Table

                    If dataTable IsNot Nothing AndAlso _
                        dataTable.Columns IsNot Nothing AndAlso _
                        dataTable.Columns.Contains(Me._propertyDescriptor.Name) Then

                        Dim dataColumn As DataColumn = dataTable.Columns(Me._propertyDescriptor.Name)
                        Return dataColumn
                    End If
                End If
            Catch ex As Exception
            End Try
        End If

        Return Nothing
    End Function

    Friend ReadOnly Property IsNullable() As Boolean
        Get
            ' Check the AllowDBNull property of the associated data column if any
            '
            Dim result As Boolean = If(Me.PropertyDescriptor IsNot Nothing, Me.PropertyDescriptor.PropertyType.IsAssignableFrom(GetType(DBNull)), True)

            Dim col As DataColumn = Me.GetDataColumn()
            If col IsNot Nothing Then
                result = col.AllowDBNull
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Converts a value to the data value representation of the column.
    ''' </summary>
    ''' <param name="value">The value to convert.</param>
    ''' <returns>A object containing the converted value.</returns>
    Friend Function ConvertStringToDataValue(ByVal value As Object) As Object
        ' Converts an edited value to the column's data representation by trying converters from
        ' most to least specific; each failure is swallowed and the next is tried, and Nothing
        ' comes back only if all of them fail.
        Dim destValue As Object = Nothing

        ' DBNull is passed through unchanged for bound and unbound columns.
        If TypeOf value Is DBNull Then
            destValue = value
        ElseIf Me.PropertyDescriptor Is Nothing Then
            ' Unbound path: a value already of DataType is kept; otherwise Convert.ChangeType is
            ' tried with FormatInfo, then without it. For example "42" with DataType Integer gives
            ' 42.
            If value IsNot Nothing AndAlso value.GetType() Is Me.DataType Then
                destValue = value
            End If

            If destValue Is Nothing Then
                Try
                    destValue = System.Convert.ChangeType(value, Me.DataType, Me.FormatInfo)
                Catch ex As Exception
                End Try
            End If

            If destValue Is Nothing Then
                Try
                    destValue = System.Convert.ChangeType(value, Me.DataType)
                Catch ex As Exception
                End Try
            End If
        Else
            ' Bound path: a value of the exact property type, or an instance assignable to it, is
            ' kept as is.
            If value IsNot Nothing AndAlso value.GetType() Is Me.PropertyDescriptor.PropertyType Then
                destValue = value
            ElseIf value IsNot Nothing AndAlso Me.PropertyDescriptor.PropertyType IsNot Nothing AndAlso Me.PropertyDescriptor.PropertyType.IsInstanceOfType(value) Then
                destValue = value
            Else
                Try
                    ' FormatInfo is passed as the culture only when it is a CultureInfo; any other
                    ' provider becomes Nothing here.
                    destValue = Me.PropertyDescriptor.Converter.ConvertFrom(Nothing, TryCast(Me.FormatInfo, CultureInfo), value)
                Catch ex As Exception
                End Try
            End If

            ' The bound path then falls back to Convert.ChangeType with FormatInfo, to the
            ' converter without a culture, and finally to a plain ChangeType.
            If destValue Is Nothing Then
                Try
                    destValue = System.Convert.ChangeType(value, Me.DataType, Me.FormatInfo)
                Catch ex As Exception
                End Try
            End If

            If destValue Is Nothing Then
                Try
                    destValue = Me.PropertyDescriptor.Converter.ConvertFrom(value)
                Catch ex As Exception
                End Try
            End If

            If destValue Is Nothing Then
                Try
                    destValue = System.Convert.ChangeType(value, Me.DataType)
                Catch ex As Exception
                End Try
            End If
        End If

        Return destValue
    End Function

    ''' <summary>
    ''' The type of the data whose value would be displayed in cells associated with this column
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_DataType"), _
    MergableProperty(False), _
    LocalizedCategory("LC_Data"), _
    Editor(GetType(ColumnDataTypeUITypeEditor), GetType(UITypeEditor))> _
    Public Property DataType() As System.Type
        Get
            Return Me._dataType
        End Get
        Set(ByVal Value As System.Type)
            ' A bound column's type comes from its data property and cannot be changed.
            If Me.IsBound Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_81"))
            End If

            If Value Is Nothing Then
                Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_82"), StringResources.GetString("LE_ArgumentNullException_313"))
            End If

            ' Compared by reference; a real change marks the editor dirty because the default
            ' editor depends on the data type.
            If Me._dataType IsNot Value Then
                Me._dataType = Value
                Me.MarkEditorDirty()
                Me.NotifyPropChange(PropertyIds.DataType, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeDataType() As Boolean
        ' Bound types are never persisted, since binding restores them.
        If Me.IsBound Then
            Return False
        End If

        Return Not (Me._dataType Is GetType(String))
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.DataType"/> to its default value which is the System.String type.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetDataType()
        ' The guard avoids the setter's exception for bound columns.
        If Not Me.IsBound Then
            Me.DataType = GetType(String)
        End If
    End Sub

    ' Determines whether the grid should consider using the width of
    ' this column to fill the remaining space.
    '
    Friend ReadOnly Property ProportionalResizeResolved() As Boolean
        Get
            ' When columns auto-fit and this column is not marked proportional, it still counts as
            ' proportional if no eligible column is marked.
            If Me.Layout IsNot Nothing AndAlso _
                Me.Layout.AutoFitColumns AndAlso _
                Not Me.ProportionalResize Then

                ' Eligible columns are visible, are not in a hidden group, and belong to a group
                ' when the band uses groups; for example with three eligible columns and none
                ' marked, all three resize, while marking one makes only that one resize.
                For i As Integer = 0 To Me.Band.Columns.Count - 1
                    Dim column As UltraGridColumn = Me.Band.Columns(i)
                    If Not column.Hidden Then
                        If column.Group Is Nothing OrElse Not column.Group.Hidden Then
                            If Not Me.Band.HasGroups OrElse column.Group IsNot Nothing Then
                                If column.ProportionalResize Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                Next i

                Return True
            End If

            ' Without auto-fit, or when this column is marked itself, the stored flag decides.
            Return Me.ProportionalResize
        End Get
    End Property

    ''' <summary>
    ''' Whether the column should be altered to fit the remaining space
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_ProportionalResize")> _
    Public Property ProportionalResize() As Boolean
        Get
            Return Me._proportionalResize
        End Get
        Set(ByVal Value As Boolean)
            If Me._proportionalResize <> Value Then
                Me._proportionalResize = Value
                Me.NotifyPropChange(PropertyIds.ProportionalResize, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.ProportionalResize"/> to its default value which is false.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetProportionalResize()
        Me.ProportionalResize = False
    End Sub

    Protected Function ShouldSerializeLevel() As Boolean
        ' Level 0 is the default and is not persisted.
        Return Me._level > 0
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Level"/> to its default value which is 0.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetLevel()
        ' Writes the field only; the column is not moved inside its group and no notification is
        ' raised.
        Me._level = 0
    End Sub

    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_LockedWidth")> _
    Public Property LockedWidth() As Boolean
        Get
            Return Me._lockedWidth
        End Get
        Set(ByVal Value As Boolean)
            If Me._lockedWidth <> Value Then
                Me._lockedWidth = Value
                Me.NotifyPropChange(PropertyIds.LockedWidth, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.LockedWidth"/> to its default value which is false.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetLockedWidth()
        Me.LockedWidth = False
    End Sub

    ''' <summary>
    ''' A combination of Prompt, Literal and Mask characters that denotes the way data is both displayed and input
    ''' </summary>
    <Localizable(True), _
    LocalizedCategory("LC_Mask"), _
    LocalizedDescription("LD_AppearanceCache_P_MaskInput")> _
    Public Property MaskInput() As String
        Get
            Return Me._maskInput
        End Get
        Set(ByVal Value As String)
            ' A new mask invalidates the parsed mask and the editor choice, since a non-empty mask
            ' selects the masked editor.
            If Not String.Equals(Me._maskInput, Value) Then
                Me._maskInput = Value
                Me.InvalidateParsedMask()
                Me.MarkEditorDirty()
                Me.NotifyPropChange(PropertyIds.MaskInput, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Merges mask-literal appearance from the column, then the band override, then the layout
    ''' override, in the same order as MergeCellButtonAppearance.
    ''' </summary>
    Friend Sub MergeMaskLiteralsAppearance(ByRef appData As AppearanceData, ByRef flags As AppearancePropFlags)
        If Me.HasMaskLiteralsAppearance Then
            Me.MaskLiteralsAppearance.MergeData(appData, flags)
        End If

        If Me.Band.HasOverride AndAlso _
            Me.Band.Override.HasMaskLiteralsAppearance Then

            Me.Band.Override.MaskLiteralsAppearance.MergeData(appData, flags)
        End If

        If Me.Band.Layout.HasOverride AndAlso _
            Me.Band.Layout.Override.HasMaskLiteralsAppearance Then

            Me.Band.Layout.Override.MaskLiteralsAppearance.MergeData(appData, flags)
        End If
    End Sub

    <LocalizedDescription("LD_AppearanceCache_P_MaskLiteralsAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property MaskLiteralsAppearance() As AppearanceBase
        Get
            ' Same lazy create, hook and re-point pattern as CellAppearance, for the literal
            ' characters of a mask.
            If Me._maskLiteralsAppearanceHolder Is Nothing Then
                Me._maskLiteralsAppearanceHolder = New AppearanceHolder()

                ' hook up subobject property changes
                '
                AddHandler Me._maskLiteralsAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If

            If Me.Layout IsNot Nothing Then
                Me._maskLiteralsAppearanceHolder.Collection = Me.Layout.Appearances
            End If

            Return Me._maskLiteralsAppearanceHolder.Appearance
        End Get
        Set(ByVal Value As AppearanceBase)
            If Me._maskLiteralsAppearanceHolder Is Nothing OrElse _
                Not Me._maskLiteralsAppearanceHolder.HasAppearance OrElse _
                Value IsNot Me._maskLiteralsAppearanceHolder.Appearance Then

                If Me._maskLiteralsAppearanceHolder Is Nothing Then
                    Me._maskLiteralsAppearanceHolder = New AppearanceHolder()
                    AddHandler Me._maskLiteralsAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
                End If

                If Me.Layout IsNot Nothing Then
                    Me._maskLiteralsAppearanceHolder.Collection = Me.Layout.Appearances
                End If

                Me._maskLiteralsAppearanceHolder.Appearance = Value
                Me.NotifyPropChange(PropertyIds.MaskLiteralsAppearance)
            End If
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasMaskLiteralsAppearance() As Boolean
        Get
            ' Checks without creating a holder.
            Return Me._maskLiteralsAppearanceHolder IsNot Nothing AndAlso Me._maskLiteralsAppearanceHolder.HasAppearance
        End Get
    End Property

    Protected Function ShouldSerializeMaskLiteralsAppearance() As Boolean
        Return Me.HasMaskLiteralsAppearance AndAlso Me._maskLiteralsAppearanceHolder.ShouldSerialize()
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MaskLiteralsAppearance"/> to its default value which is a null reference.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaskListeralsAppearance()
        If Me.HasMaskLiteralsAppearance Then
            ' Resets and notifies only when an appearance exists.
            Me._maskLiteralsAppearanceHolder.Reset()
            Me.NotifyPropChange(PropertyIds.MaskLiteralsAppearance)
        End If
    End Sub

    Protected Friend Function ShouldSerializeMaskInput() As Boolean
        ' Any non-Nothing mask, even an empty one, is persisted.
        Return Not (Nothing Is Me._maskInput)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MaskInput"/> to its default value which is a null reference.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaskInput()
        Me.MaskInput = Nothing
    End Sub

    <LocalizedDescription("LD_AppearanceCache_P_Nullable"), _
    LocalizedCategory("LC_Data")> _
    Public Property Nullable() As Infragistics.Win.UltraWinGrid.Nullable
        Get
            Return Me._nullable
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.Nullable)
            ' Undefined enumeration values throw before the change check.
            If Not [Enum].IsDefined(GetType(Infragistics.Win.UltraWinGrid.Nullable), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_84"))
            End If

            If Me._nullable <> Value Then
                Me._nullable = Value
                Me.NotifyPropChange(PropertyIds.Nullable, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeNullable() As Boolean
        Return Not (Me._nullable = Infragistics.Win.UltraWinGrid.Nullable.Automatic)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Nullable"/> to its default value which is Automatic.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetNullable()
        Me.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Automatic
    End Sub

    ''' <summary>
    ''' Resolved value for <see cref="NullText"/>.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public ReadOnly Property NullTextResolved() As String
        Get
            ' Resolution order: the column's text, then the band override's, then the layout
            ' override's, then an empty string. A column without a band or layout stops early with
            ' an empty string.
            If Me._nullText IsNot Nothing Then
                Return Me._nullText
            End If

            If Me._band Is Nothing Then
                Return String.Empty
            End If

            If Me._band.HasOverride AndAlso _
                Me._band.Override.NullText IsNot Nothing Then
                Return Me._band.Override.NullText
            End If

            If Me.Layout Is Nothing Then
                Return String.Empty
            End If

            If Me.Layout.HasOverride AndAlso _
                Me.Layout.Override.NullText IsNot Nothing Then
                Return Me.Layout.Override.NullText
            End If

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns or sets text to be displayed when in a cell or row with a Null value.
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_NullText"), _
    LocalizedCategory("LC_Display"), _
    Localizable(True)> _
    Public Property NullText() As String
        Get
            Return Me._nullText
        End Get
        Set(ByVal Value As String)
            ' String.Equals treats Nothing and an empty string as different, so changing one to
            ' the other notifies.
            If Not String.Equals(Me._nullText, Value) Then
                Me._nullText = Value
                Me.NotifyPropChange(PropertyIds.NullText)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeNullText() As Boolean
        Return Not (Me._nullText Is Nothing)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.NullText"/> to its default value which is a null reference.
    ''' </summary>
    Public Sub ResetNullText()
        Me.NullText = Nothing
    End Sub

    Friend ReadOnly Property HasMask() As Boolean
        Get
            ' Nothing and an empty mask both count as no mask.
            Return Me.MaskInput IsNot Nothing AndAlso Me.MaskInput.Length > 0
        End Get
    End Property

    Friend ReadOnly Property ParsedMask() As ParsedMask
        Get
            ' Parsed on first use and cached until InvalidateParsedMask runs.
            If Me.HasMask Then
                If Me._parsedMask Is Nothing Then
                    Me._parsedMask = New ParsedMask(Me.MaskInput)
                End If

                Return Me._parsedMask
            End If

            Return Nothing
        End Get
    End Property

    Friend Sub InvalidateParsedMask()
        Me._parsedMask = Nothing
    End Sub

    Friend Function ApplyMaskToText(ByVal value As String, ByVal maskMode As MaskMode) As String
        ' Multi-line cells are never masked; single-line cells are masked only when a mask parses.
        If DefaultableBoolean.True <> Me.CellMultiLineResolved AndAlso _
            Me.HasMask AndAlso _
            Me.ParsedMask IsNot Nothing AndAlso _
            Me._parsedMask IsNot Nothing Then

            ' The index returned is at the end of the validated string.
            '
            Dim validated As Integer = 0
            Dim masked As String = Me.ParsedMask.ApplyMask(value, maskMode, Me.PromptChar, Me.PadChar, validated)
            ' The masked text is used only when validation reached the end of the input; for
            ' example, if validation stops after 2 of 3 characters, the unmasked input is
            ' returned.
            If validated = value.Length Then
                Return masked
            End If
        End If

        Return value
    End Function

    ''' <summary>
    ''' Character used to denote characters that are not literals AND have not yet been populated with a value.
    ''' </summary>
    <LocalizedCategory("LC_Mask"), _
    LocalizedDescription("LD_AppearanceCache_P_PromptChar")> _
    Public Property PromptChar() As Char
        Get
            Return Me._promptChar
        End Get
        Set(ByVal Value As Char)
            If Me._promptChar <> Value Then
                ' A NUL character is replaced by a space before it is stored; the change check
                ' runs on the original value.
                If AscW(Value) = 0 Then
                    Value = " "c
                End If
                Me._promptChar = Value
                Me.NotifyPropChange(PropertyIds.PromptChar, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Character used to pad the characters that have not been populated with a value.
    ''' </summary>
    <LocalizedCategory("LC_Mask"), _
    LocalizedDescription("LD_AppearanceCache_P_PadChar")> _
    Public Property PadChar() As Char
        Get
            Return Me._padChar
        End Get
        Set(ByVal Value As Char)
            If Me._padChar <> Value Then
                ' Same NUL-to-space rule as PromptChar.
                If AscW(Value) = 0 Then
                    Value = " "c
                End If
                Me._padChar = Value
                Me.NotifyPropChange(PropertyIds.PadChar, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializePromptChar() As Boolean
        ' The underscore default matches the field initializer and ResetPromptChar.
        Return Not (Me._promptChar = "_"c)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.PromptChar"/> to its default value which is an underscore (_).
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetPromptChar()
        Me.PromptChar = "_"c
    End Sub

    Protected Function ShouldSerializePadChar() As Boolean
        Return Not (Me._padChar = " "c)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.PadChar"/> to its default value which is a space.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetPadChar()
        Me.PadChar = " "c
    End Sub

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GroupByEvaluator() As IGroupByEvaluator
        Get
            Return Me._groupByEvaluator
        End Get
        Set(ByVal Value As IGroupByEvaluator)
            ' The stored evaluator is replaced only on change.
            If Me._groupByEvaluator IsNot Value Then
                Me._groupByEvaluator = Value
            End If

            ' For group-by columns the band's caches and sorted columns are rebuilt even when the
            ' same evaluator is assigned again, so regrouping can be forced this way.
            If Me.IsGroupByColumn Then
                Me._band.ClearGroupBySortColDescendantsCache()
                Me._band.SortedColumns.ResetSortedColumns()
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public Property SortComparer() As IComparer
        Get
            Return Me._sortComparer
        End Get
        Set(ByVal Value As IComparer)
            If Me._sortComparer IsNot Value Then
                Me._sortComparer = Value
            End If

            ' Rebuilds the band's sort whenever this column is sorted, even if the same comparer
            ' is assigned again.
            If Me._band.SortedColumns.Exists(Me.Key) Then
                Me._band.SortedColumns.ResetSortedColumns()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets or gets if this column is sorted and the direction of the sort.
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_SortIndicator")> _
    Public Property SortIndicator() As Infragistics.Win.UltraWinGrid.SortIndicator
        Get
            Return Me._sortIndicator
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.SortIndicator)
            ' With a band, sorting is delegated to the band, which updates the sorted-columns
            ' collection and this column's indicator; the last argument is True when the header
            ' click action is SortSingle.
            If Me.Band IsNot Nothing Then
                Me.Band.SortColumn(Me, Value, False, HeaderClickAction.SortSingle = Me.Band.HeaderClickActionResolved)
            ElseIf Me._sortIndicator <> Value AndAlso Infragistics.Win.UltraWinGrid.SortIndicator.Disabled = Value Then
                Me._sortIndicator = Value
            End If

            ' The enumeration check runs after the assignment above has been handled.
            If Not [Enum].IsDefined(GetType(Infragistics.Win.UltraWinGrid.SortIndicator), Value) Then
                Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_85"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the indicator without going through the band's sort logic, then asks the band to
    ''' rebuild its sort and notifies.
    ''' </summary>
    Friend Sub SetSortIndicatorInternal(ByVal newValue As Infragistics.Win.UltraWinGrid.SortIndicator)
        If Not [Enum].IsDefined(GetType(Infragistics.Win.UltraWinGrid.SortIndicator), newValue) Then
            Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_85"))
        End If

        If Me._sortIndicator <> newValue Then
            Me._sortIndicator = newValue

            ' The rebuild is skipped when the band has no sorted-columns collection.
            If Me.Band.HasSortedColumns Then
                Me.Band.SortedColumns.ResetSortedColumns()
            End If

            Me.NotifyPropChange(PropertyIds.SortIndicator)
        End If
    End Sub

    Protected Function ShouldSerializeSortIndicator() As Boolean
        ' Only Disabled is persisted through this method; ascending and descending sorts are
        ' persisted elsewhere.
        If Me.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled Then
            Return True
        End If

        Return False
    End Function

    Private Function HasSortIndicator() As Boolean
        ' Used by ShouldSerialize, where any indicator other than None marks the column as worth
        ' persisting.
        Return Not (Me._sortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.SortIndicator"/> to its default value which is None.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetSortIndicator()
        ' Goes through the internal setter so the band's sort is rebuilt without firing the band's
        ' sort logic.
        Me.SetSortIndicatorInternal(Infragistics.Win.UltraWinGrid.SortIndicator.None)
    End Sub

    ''' <summary>
    ''' The style of the column.
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_Style")> _
    Public Property Style() As ColumnStyle
        Get
            Return Me._style
        End Get
        Set(ByVal Value As ColumnStyle)
            ' Undefined values throw before the change check.
            If Not [Enum].IsDefined(GetType(ColumnStyle), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_86"))
            End If

            If Me._style <> Value Then
                ' Don't allow a checkbox style if the check editor can't render the data type.
                If ColumnStyle.CheckBox = Value OrElse ColumnStyle.TriStateCheckBox = Value Then
                    ' The check-editor test is skipped when there is no layout, as during
                    ' deserialization, so a checkbox style can be restored before a band exists.
                    If Me.Band IsNot Nothing AndAlso _
                        Me.Band.Layout IsNot Nothing AndAlso _
                        Not Me.Band.Layout.CheckEditor.CanRenderType(Me.DataType) Then
                        Throw New ArgumentException("CheckBox style is not supported for the column's data type.")
                    End If
                End If

                Me._style = Value
                ' The default editor depends on the style, so it is re-resolved.
                Me.MarkEditorDirty()
                Me.NotifyPropChange(PropertyIds.Style, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeStyle() As Boolean
        ' Only Default is unset; any explicit style is persisted.
        Return Not (Me._style = ColumnStyle.Default)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.Style"/> to its default value which is <see cref="ColumnStyle.Default"/>.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetStyle()
        Me.Style = ColumnStyle.Default
    End Sub

    <LocalizedDescription("LD_AppearanceCache_P_TabStop"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property TabStop() As Boolean
        Get
            Return Me._tabStop
        End Get
        Set(ByVal Value As Boolean)
            If Me._tabStop <> Value Then
                Me._tabStop = Value
                Me.NotifyPropChange(PropertyIds.TabStop, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeTabStop() As Boolean
        ' True is the default, matching the field initializer and ResetTabStop.
        Dim tabStopDefault As Boolean = True
        Return Not (Me._tabStop = tabStopDefault)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.TabStop"/> to its default value which is true.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetTabStop()
        Me.TabStop = True
    End Sub

#End Region 'Behavior Properties (Column)

#Region "Properties Scrolling"

    <LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_AppearanceCache_P_VertScrollBar")> _
    Public Property VertScrollBar() As Boolean
        Get
            Return Me._vertScrollBar
        End Get
        Set(ByVal Value As Boolean)
            ' Stored and notified only on change.
            If Me._vertScrollBar <> Value Then
                Me._vertScrollBar = Value
                Me.NotifyPropChange(PropertyIds.VertScrollBar, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.VertScrollBar"/> to its default value of false.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetVertScrollBar()
        Me.VertScrollBar = False
    End Sub

#End Region 'Properties Scrolling

#Region "Properties Sizing (Column)"

    ''' <summary>
    ''' Property to set minimum width for resizing a particular column
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_MinWidth"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property MinWidth() As Integer
        Get
            ' Returns the stored minimum raised to the style floor, so a button style reports at
            ' least the scroll bar width even when 0 was assigned.
            Return Me.GetMinWidth()
        End Get
        Set(ByVal Value As Integer)
            If Me._minWidth <> Value Then
                ' A new minimum cannot exceed a non-zero maximum.
                If Value > Me.MaxWidth AndAlso Me.MaxWidth <> 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_86"))
                End If

                ' When the column is currently narrower than the new minimum, an explicit width is
                ' pushed up through the Width setter; for example an explicit width of 50 with a
                ' new minimum of 80 becomes 80.
                If Me.Width < Value Then
                    Me._minWidth = Value

                    ' only assign a value into the Width if one has already been set.
                    If Me._widthValue > 0 AndAlso Me._widthValue < Me._minWidth Then
                        Me.Width = Me._minWidth
                    ElseIf Me.Group IsNot Nothing Then
                        Me.Group.UpdateColumnsLayout(True, False, False, False, False, Me)
                    End If

                    If Me.Band IsNot Nothing AndAlso Me.Band.Layout IsNot Nothing Then
                        ' Column lists shared across scroll regions are marked out of date and the
                        ' layout refreshes to show the new minimum.
                        Me.Band.Layout.SynchronizedColListsDirty = True
                        Me.Band.Layout.RefreshLayout()
                    End If
                End If

                Me._minWidth = Value
                Me.NotifyPropChange(PropertyIds.MinWidth, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeMinWidth() As Boolean
        Return Not (Me._minWidth = 0)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MinWidth"/> to its default value which is 0.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMinWidth()
        Me.MinWidth = 0
    End Sub

    ''' <summary>
    ''' Property to set maximum width for resizing a particular column
    ''' </summary>
    <LocalizedDescription("LD_AppearanceCache_P_MaxWidth"), _
    LocalizedCategory("LC_Behavior")> _
    Public Property MaxWidth() As Integer
        Get
            Return Me._maxWidth
        End Get
        Set(ByVal Value As Integer)
            If Me._maxWidth <> Value Then
                ' A non-zero maximum cannot be below the resolved minimum, which includes the
                ' style floor.
                If Value <> 0 AndAlso Value < Me.MinWidth Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_87"))
                End If

                ' When the current width exceeds the new maximum, an explicit width is pulled down
                ' through the Width setter, or the group lays out its columns again, followed by a
                ' layout refresh.
                If Me.Width > Value Then
                    Me._maxWidth = Value

                    If Me._widthValue > 0 AndAlso Me._widthValue > Me._maxWidth Then
                        Me.Width = Me._maxWidth
                    ElseIf Me.Group IsNot Nothing Then
                        Me.Group.UpdateColumnsLayout(True, False, False, False, False, Me)
                    End If

                    If Me.Band IsNot Nothing AndAlso Me.Band.Layout IsNot Nothing Then
                        Me.Band.Layout.SynchronizedColListsDirty = True
                        Me.Band.Layout.RefreshLayout()
                    End If
                End If

                Me._maxWidth = Value
                Me.NotifyPropChange(PropertyIds.MaxWidth, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeMaxWidth() As Boolean
        ' 0 means no maximum and is not persisted.
        Return Not (Me._maxWidth = 0)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.MaxWidth"/> to its default value which is 0.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetMaxWidth()
        Me.MaxWidth = 0
    End Sub

#End Region 'Properties Sizing (Column)

    ''' <summary>
    ''' Whether the text within cells should wrap or not
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_CellMultiLine")> _
    Public Property CellMultiLine() As DefaultableBoolean
        Get
            Return Me._cellMultiLine
        End Get
        Set(ByVal Value As DefaultableBoolean)
            ' Undefined values throw before the change check.
            If Not [Enum].IsDefined(GetType(DefaultableBoolean), Value) Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_88"))
            End If

            If Me._cellMultiLine <> Value Then
                Me._cellMultiLine = Value
                Me.NotifyPropChange(PropertyIds.CellMultiLine, Nothing)
            End If
        End Set
    End Property

    Friend ReadOnly Property CellMultiLineResolved() As DefaultableBoolean
        Get
            ' Default defers to the band's resolved setting.
            If Me._cellMultiLine = DefaultableBoolean.Default Then
                Return Me._band.CellMultiLineResolved
            End If

            Return Me._cellMultiLine
        End Get
    End Property

    Protected Function ShouldSerializeCellMultiLine() As Boolean
        Return Not (Me._cellMultiLine = DefaultableBoolean.Default)
    End Function

    ''' <summary>
    ''' Resets <see cref="UltraGridColumn.CellMultiLine"/> to its default value which is <see cref="DefaultableBoolean.Default"/>.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetCellMultiLine()
        Me.CellMultiLine = DefaultableBoolean.Default
    End Sub

#Region "Overrides of SubObjectPropChanged"

    ''' <summary>
    ''' Routes changes from the header, the value list and the appearance holders into repaints,
    ''' cache invalidation and a forwarded notification that names which sub-object changed.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        ' Header changes are forwarded under the Header id after any local handling.
        If propChange.Source Is Me.Header Then
            ' handle header font size change
            '
            If propChange.FindPropId(CType(4, AppearancePropIds)) IsNot Nothing Then
                Me._band.InvalidateItemAllRegions()
                Me.InvalidateLayoutCache()
            ElseIf TypeOf propChange.PropId Is PropertyIds Then
                Select Case DirectCast(propChange.PropId, PropertyIds)
                    ' A caption change affects the card label size.
                    Case PropertyIds.Caption
                        Me.InvalidateLayoutCache()

                    Case PropertyIds.ExclusiveColScrollRegion
                        ' Moving the header to another exclusive scroll region changes which
                        ' columns each region shows, so the synchronized lists are rebuilt and
                        ' every region invalidated.
                        Me.Band.Layout.SynchronizedColListsDirty = True
                        Me._band.Layout.GetColScrollRegionsSynced(False).InvalidateItemAllRegions()
                End Select
            End If

            Me.NotifyPropChange(PropertyIds.Header, propChange)
            Return
        End If

        ' Value list changes are only forwarded.
        If propChange.Source Is Me._valueList Then
            Me.NotifyPropChange(PropertyIds.ValueList, propChange)
            Return
        End If

        ' A cell appearance change bumps the cell child-element version so cached child elements
        ' are rebuilt, repaints the band and clears measurements, since font changes alter widths.
        If Me.HasCellAppearance AndAlso propChange.Source Is Me._cellAppearanceHolder.RootAppearance Then
            Me.Layout.IncrementCellChildElementsVersion()
            Me._band.InvalidateItemAllRegions()
            Me.InvalidateLayoutCache()
            Me.NotifyPropChange(PropertyIds.CellAppearance, propChange)
            Return
        End If

        ' A button appearance change bumps the child-element version but keeps the measurement
        ' caches.
        If Me.HasCellButtonAppearance AndAlso propChange.Source Is Me._cellButtonAppearanceHolder.RootAppearance Then
            Me.Layout.IncrementCellChildElementsVersion()
            Me.NotifyPropChange(PropertyIds.CellButtonAppearance, propChange)
            Return
        End If

        ' Mask-literal appearance changes are only forwarded.
        If Me.HasMaskLiteralsAppearance AndAlso propChange.Source Is Me._maskLiteralsAppearanceHolder.RootAppearance Then
            Me.NotifyPropChange(PropertyIds.MaskLiteralsAppearance, propChange)
            Return
        End If
    End Sub

#End Region 'Overrides of SubObjectPropChanged

    ''' <summary>
    ''' Fills appData for a request by merging the most specific source first and stopping once
    ''' every requested property is filled, which shows as RequestedProps reaching 0.
    ''' </summary>
    Friend Sub MergeAppearanceForRequest(ByRef appData As AppearanceData, ByRef request As AppearanceMergeRequest)
        ' Header requests start from the header's appearance; every other request starts from the
        ' cell appearance when one is set.
        If request.ObjectType Is GetType(HeaderBase) Then
            If Me.Header IsNot Nothing Then
                Me._header.Appearance.MergeData(appData, request.RequestedProps)
            End If
        ElseIf Me.HasCellAppearance Then
            Me._cellAppearanceHolder.Appearance.MergeData(appData, request.RequestedProps)
        End If

        If CLng(request.RequestedProps) = 0L Then
            Return
        End If

        ' Header requests then take the band's appearance and finally system-color fallbacks from
        ' the layout.
        If request.ObjectType Is GetType(HeaderBase) Then
            Me.Band.MergeBandAppearance(appData, request)
            Me.Band.Layout.ApplyAppearanceColors(appData, request, SystemColors.Control, SystemColors.WindowFrame, SystemColors.WindowText, False)
            Return
        End If

        ' A grouped column then merges through its group's header appearance and stops there.
        If Me.Group IsNot Nothing Then
            Me.Group.MergeHeaderAppearance(appData, request)
            Return
        End If

        ' Plain cell requests fall back to the band only when ResolveFlag9 is set, as it is for
        ' the width and label measurements above.
        If request.ObjectType Is GetType(UltraGridCell) AndAlso CLng(request.RequestedProps) <> 0L AndAlso request.ResolveFlag9 Then
            Me.Band.MergeBandAppearance(appData, request)
        End If
    End Sub

    <Browsable(False)> _
    Public ReadOnly Property Layout() As UltraGridLayout
        Get
            ' Nothing until the column has a band.
            If Me._band IsNot Nothing Then
                Return Me._band.Layout
            End If

            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property StyleResolved() As ColumnStyle
        Get
            ' Any positive stored style wins, so a column set to DropDownCalendar stays that way
            ' whatever its data type.
            If CInt(Me._style) > 0 Then
                Return Me._style
            End If

            If Me.ValueList IsNot Nothing Then
                Dim vl As ValueList = TryCast(Me.ValueList, ValueList)
                ' A ValueList whose DisplayStyle equals the value tested here resolves to
                ' DropDownList; any other list, including a drop-down control, gives DropDown.
                If vl IsNot Nothing AndAlso CType(5, ValueListDisplayStyle) = vl.DisplayStyle Then
                    Return ColumnStyle.DropDownList
                End If

                Return ColumnStyle.DropDown
            End If

            ' Without a value list, DateTime columns get a calendar, Boolean columns a checkbox
            ' and everything else a plain edit style.
            If GetType(DateTime) Is Me.DataType Then
                Return ColumnStyle.DropDownCalendar
            End If

            If GetType(Boolean) Is Me.DataType Then
                Return ColumnStyle.CheckBox
            End If

            Return ColumnStyle.Edit
        End Get
    End Property

    Friend Sub IncrementGroupByHierarchyVersion()
        ' Goes through the property setter so the band's version is bumped as well.
        Me.GroupByHierarchyVersion += 1
    End Sub

    Friend Property GroupByHierarchyVersion() As Integer
        Get
            Return Me._groupByHierarchyVersion
        End Get
        Set(ByVal Value As Integer)
            ' Every real change also increments the band's version, so band-level group-by caches
            ' notice a change in any column.
            If Value <> Me._groupByHierarchyVersion Then
                Me.Band.GroupByHierarchyVersion += 1
                Me._groupByHierarchyVersion = Value
            End If
        End Set
    End Property

    Friend Function GetColumnDisplayLevel() As Integer
        ' Clamps the level to the levels actually displayed; for example level 3 on a band showing
        ' 2 levels is drawn on level 1. With one displayed level everything is on level 0.
        If Me._band.ActualColDisplayLevels > 1 Then
            Return Math.Min(Me.Level, Me._band.ActualColDisplayLevels - 1)
        End If

        Return 0
    End Function

    Friend Property FirstItem() As Boolean
        Get
            ' First/last item flags live on the header, so reading them creates the header if
            ' needed.
            Return Me.Header.FirstItem
        End Get
        Set(ByVal Value As Boolean)
            Me.Header.FirstItem = Value
        End Set
    End Property

    Friend Property LastItem() As Boolean
        Get
            Return Me.Header.LastItem
        End Get
        Set(ByVal Value As Boolean)
            Me.Header.LastItem = Value
        End Set
    End Property

    Friend Property FirstItemInLevel() As Boolean
        Get
            Return Me._firstItemInLevel
        End Get
        Set(ByVal Value As Boolean)
            Me._firstItemInLevel = Value
        End Set
    End Property

    Friend Property LastItemInLevel() As Boolean
        Get
            Return Me._lastItemInLevel
        End Get
        Set(ByVal Value As Boolean)
            Me._lastItemInLevel = Value
        End Set
    End Property

    Friend Property RelativeOrigin() As Integer
        Get
            Return Me._relativeOrigin
        End Get
        Set(ByVal Value As Integer)
            Me._relativeOrigin = Value
        End Set
    End Property

    Friend Sub SetWidthOverride(ByVal width As Integer)
        ' Any positive value overrides Width in GetVisibleWidth; 0 or less removes the override.
        Me._widthOverride = width
    End Sub

    Friend Function GetCurrentWidth() As Integer
        Return Me.GetVisibleWidth(False)
    End Function

    Friend Function GetVisibleWidth(ByVal ignoreOverride As Boolean) As Integer
        ' Hidden columns take no space, whatever width or override they have.
        If Me.Hidden Then
            Return 0
        End If

        If Me._widthOverride > 0 AndAlso Not ignoreOverride Then
            Return Me._widthOverride
        End If

        Return Me.Width
    End Function

    Friend ReadOnly Property OverallWidth() As Integer
        Get
            ' Starts from the visible width including any override and adds the row selector area
            ' when this is the first item.
            Dim width As Integer = Me.GetVisibleWidth(False)

            If Me.FirstItem Then
                width += Me._band.RowSelectorExtent
            End If

            If width < 1 Then
                Return 0
            End If

            ' In a multi-level group, the last item stretches to the group's right edge; for
            ' example a group 300 wide with this column at origin 220 gives 80.
            If Me._group IsNot Nothing AndAlso Me.LastItem AndAlso Me._band.LevelCount > 1 Then
                width = Me._group.OverallWidth - Me.RelativeOrigin
            End If

            Return width
        End Get
    End Property

    Friend Sub SetLevelFromShort(ByVal level As Short)
        Me.Level = level
    End Sub

    Friend Function IsSameColumnAs(ByVal column As UltraGridColumn) As Boolean
        ' Nothing never matches.
        If column Is Nothing Then
            Return False
        End If

        ' Two unbound columns that both lack a key match by relative position; otherwise keys
        ' decide.
        If Not Me.IsBound Then
            If Me.Key Is Nothing OrElse Me.Key.Length = 0 Then
                If column.Key Is Nothing OrElse column.Key.Length = 0 Then
                    Return column.UnboundRelativePosition = Me.UnboundRelativePosition
                End If
            End If
        End If

        ' Key comparison ignores case and uses the current culture.
        If String.Compare(Me.Key, column.Key, True, CultureInfo.CurrentCulture) = 0 Then
            Return True
        End If

        Return False
    End Function

    Friend Function CreateMovingClone(ByVal posChanged As PosChanged) As UltraGridColumn
        ' A clone cannot itself be cloned.
        If Me._cloneData IsNot Nothing Then
            Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_89"))
        End If

        ' The shallow copy shares references such as the appearance holders, value list and group
        ' with the original; the header and editor owner context are replaced so the clone does
        ' not disturb the original's.
        Dim newColumn As UltraGridColumn = DirectCast(MyBase.MemberwiseClone(), UltraGridColumn)
        newColumn._editorOwnerInfo = Nothing
        newColumn._header = Me.Header.CloneHeader()
        newColumn._cloneData = New ColumnCloneState()
        ' The clone records the original column, width, visible position, group and level; event
        ' handlers see and may change these values in place of the live column.
        newColumn.CloneData.posChanged = posChanged
        newColumn.CloneData.colInit = Me
        newColumn.CloneData.colWidth = Me.Width
        newColumn.CloneData.colVisiblePos = Me.Header.VisiblePosition
        newColumn.CloneData.colGroup = Me.Group
        newColumn.CloneData.colLevel = Me.Level
        Return newColumn
    End Function

    Friend ReadOnly Property IsColumnStyleDropDown() As Boolean
        Get
            Dim style As ColumnStyle = Me.StyleResolved
            ' The four drop-down styles resolve through StyleResolved, so value lists and DateTime
            ' columns count even without an explicit style.
            Return style = ColumnStyle.DropDown OrElse style = ColumnStyle.DropDownList OrElse style = ColumnStyle.DropDownValidate OrElse style = ColumnStyle.DropDownCalendar
        End Get
    End Property

    Friend ReadOnly Property IsColumnStyleEditButton() As Boolean
        Get
            Return ColumnStyle.EditButton = Me.StyleResolved
        End Get
    End Property

    Friend ReadOnly Property IsColumnStyleCheckBox() As Boolean
        Get
            Return ColumnStyle.CheckBox = Me.StyleResolved OrElse ColumnStyle.TriStateCheckBox = Me.StyleResolved
        End Get
    End Property

    Friend ReadOnly Property IsColumnStyleButton() As Boolean
        Get
            Return ColumnStyle.Button = Me.StyleResolved
        End Get
    End Property

    Friend ReadOnly Property IsCellMultiLine() As Boolean
        Get
            If Me._cellMultiLine <> DefaultableBoolean.Default Then
                ' An explicit column setting wins; Default defers to the band, matching
                ' CellMultiLineResolved.
                Return Me._cellMultiLine = DefaultableBoolean.True
            End If

            Return Me._band.CellMultiLineResolved = DefaultableBoolean.True
        End Get
    End Property

    ''' <summary>
    ''' Computes the column's header-area rectangle relative to the band's header row; headerRect is
    ''' filled in when the column is the last item on its level in a group.
    ''' </summary>
    Friend Sub GetCellBounds(ByRef cellRect As Rectangle, ByRef headerRect As Rectangle)
        cellRect.X = 0
        cellRect.Y = 0
        ' Starts with the band's full header height; multi-level layouts cut it into slices below.
        cellRect.Height = Me.Band.GetTotalHeaderHeight()

        Dim groupRect As Rectangle
        Dim offset As Integer

        If Me.Group IsNot Nothing AndAlso Me.LastItemInLevel Then
            groupRect = New Rectangle(0, 0, 0, 0)
            Me.Group.GetHeaderBounds(groupRect, headerRect)
            ' The offset drops the pre-row area when the group is the first item and the column
            ' lies past that area, so the width runs to the group header's right edge.
            offset = If(Me.Group.FirstItem AndAlso Me.RelativeOrigin >= Me.Band.PreRowAreaExtent, Me.RelativeOrigin - Me.Band.PreRowAreaExtent, Me.RelativeOrigin)
            cellRect.Width = groupRect.Width - offset
        Else
            cellRect.Width = Me.OverallWidth
        End If

        Dim levelCount As Short = CShort(Me.Band.LevelCount)

        If levelCount > 1 AndAlso Me.Band.GroupsDisplayed AndAlso Me.Band.ColHeadersVisibleResolved Then
            Dim level As Integer = Me.Level
            ' Levels share the height evenly: a 62-pixel header with 4 levels gives slices of 15,
            ' level 2 starts at 30, and the last level keeps the remainder, 62 - 45 = 17.
            Dim levelHeight As Integer = cellRect.Bottom \ levelCount
            cellRect.Y = levelHeight * level
            cellRect.Height -= levelHeight * level

            If level < levelCount - 1 Then
                cellRect.Height = levelHeight
            End If
        End If

        ' The first item is shifted right past the pre-row area.
        If Me.FirstItem Then
            Dim preRowAreaExtent As Integer = Me.Band.PreRowAreaExtent
            cellRect.Offset(preRowAreaExtent, 0)
        End If

        Me.AdjustForHeaderOffset(cellRect, headerRect)
    End Sub

    ''' <summary>
    ''' When the given header rectangle is taller than a single column header, the cell is pushed
    ''' down by the difference; for example 40 against 20 moves it down 20.
    ''' </summary>
    Private Sub AdjustForHeaderOffset(ByRef cellRect As Rectangle, ByRef headerRect As Rectangle)
        Dim headerHeight As Integer = Me.Band.GetColumnHeaderHeight()

        If headerRect.Height > headerHeight Then
            cellRect.Offset(0, headerRect.Height - headerHeight)
        End If
    End Sub

    Friend ReadOnly Property ActivationResolved() As Activation
        Get
            ' The grid-derived value is the lowest when the grid is enabled (or in design mode)
            ' and updates are allowed, the middle one when updates are not allowed, and the
            ' highest when the grid is disabled.
            Dim gridActivation As Activation = CType(If(Me.Band.Layout.Grid.Enabled OrElse Me.Band.Layout.Grid.DesignMode, If(DefaultableBoolean.True = Me.Band.AllowUpdateResolved, 0, 1), 2), Activation)
            ' The numerically larger of the column's activation and the grid's value wins, so a
            ' disabled grid overrides any column setting.
            Return CType(Math.Max(CInt(Me.CellActivation), CInt(gridActivation)), Activation)
        End Get
    End Property

    Friend Function ShouldSkipResize(ByVal userAction As Boolean, ByVal considerGroup As Boolean, ByVal excludedColumn As UltraGridColumn) As Boolean
        ' In design mode every column can be resized, even hidden or locked ones.
        If Me.Band.Layout.Grid IsNot Nothing AndAlso Me.Band.Layout.Grid.DesignMode Then
            Return False
        End If

        If Me.Hidden Then
            Return True
        End If

        If Me Is excludedColumn Then
            Return True
        End If

        ' User resizing obeys the band's sizing setting and LockedWidth; programmatic resizing
        ' ignores both.
        If userAction AndAlso Me.Band.AllowColSizingResolved = AllowColSizing.None Then
            Return True
        End If

        If userAction Then
            If Not Me.LockedWidth Then
                Return False
            End If

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Gives the allowed width range; a skipped column gets its current width as both limits, which
    ''' pins it.
    ''' </summary>
    Friend Sub GetWidthRange(ByVal userAction As Boolean, ByVal considerGroup As Boolean, ByRef minWidth As Integer, ByRef maxWidth As Integer)
        If Me.ShouldSkipResize(userAction, False, Nothing) Then
            maxWidth = Me.GetCurrentWidth()
            minWidth = maxWidth
            Return
        End If

        Dim groupMin As Integer
        Dim groupMax As Integer

        If Me.Group IsNot Nothing Then
            ' A grouped column asks its group, passing in the caller's values as the starting
            ' range.
            groupMin = minWidth
            groupMax = maxWidth
            Me.Group.GetColumnResizeRange(userAction, considerGroup, Me, groupMin, groupMax)
            minWidth = groupMin
            maxWidth = groupMax
            Return
        End If

        minWidth = Me.MinWidthActual
        maxWidth = Me.MaxWidthActual
    End Sub

    ''' <summary>
    ''' Adds the same width change to every other column in the linked chain, raising each to at
    ''' least its MinWidthActual; for example +10 turns 100 into 110, and -50 on a 60-wide column
    ''' with minimum 10 gives 10.
    ''' </summary>
    Friend Sub PropagateWidthDelta(ByVal delta As Integer, ByVal includeSameBand As Boolean)
        If delta <> 0 Then
            ' Starts at the head of the chain and walks forward one neighbour at a time.
            Dim firstColumn As UltraGridColumn = Me.GetAdjacentColumn(CType(0, SlotKind))
            Dim column As UltraGridColumn = firstColumn

            Do While column IsNot Nothing
                If Me IsNot column Then
                    ' Columns in the same band are changed only when includeSameBand is True;
                    ' columns in other bands always are.
                    If includeSameBand OrElse Me.Band IsNot column.Band Then
                        column._widthValue += delta
                        column._widthValue = Math.Max(column._widthValue, column.MinWidthActual)
                        column._hasWidthSetValue = True

                        ' A column carrying a pending linked width gets it updated so Width keeps
                        ' returning the new value.
                        If column._pendingWidth <> 0 Then
                            column._pendingWidth = column._widthValue
                        End If
                    End If
                End If

                column = column.GetAdjacentColumn(CType(2, SlotKind))
            Loop
        End If
    End Sub

    Friend ReadOnly Property Origin() As Integer
        Get
            Dim rowSelectorExtent As Integer = 0

            ' For the first item the row selector area is removed, so the origin marks where the
            ' cell starts.
            If Me.Header.FirstItem Then
                rowSelectorExtent = Me.Header.Band.RowSelectorExtent
            End If

            Return Me._header.Origin - rowSelectorExtent
        End Get
    End Property

    ''' <summary>
    ''' Aligns the right edges of every column in this column's linked chain, respecting each
    ''' column's minimum, maximum and locked width.
    ''' </summary>
    Friend Sub SynchronizeLinkedWidths()
        If Me._isAdjustingOrigin OrElse Me.Hidden Then
            Return
        End If

        ' Header origins are brought up to date first so the right-edge measurements below are
        ' current.
        Me.PrepareHeaderOrigins()

        ' An unlinked column has nothing to synchronize.
        If Me.NextLinkedListItem Is Nothing AndAlso Me.PrevLinkedListItem Is Nothing Then
            Return
        End If

        Dim maxRight As Integer = 0
        Dim minRight As Integer = 0
        Dim rightLimit As Integer = 0
        Me.GetLinkedExtents(maxRight, minRight, rightLimit)

        Dim firstColumn As UltraGridColumn = Me.GetAdjacentColumn(CType(0, SlotKind))
        Dim targetRight As Integer = maxRight

        ' The target right edge is the widest current edge, capped by any limit and never below
        ' the largest minimum; for example edges 200 and 230 with limit 220 and minimum 150 give
        ' 220.
        If rightLimit > 0 Then
            targetRight = Math.Min(targetRight, rightLimit)
        End If

        targetRight = Math.Max(targetRight, minRight)

        Dim column As UltraGridColumn = firstColumn
        Do While column IsNot Nothing
            ' Each column is offset so its edge lands on the target; in that example the columns
            ' move by +20 and -10.
            Dim right As Integer = column.Header.OverallOrigin + column.Extent
            column.ApplyLinkedOffset(targetRight - right)
            column = column.GetAdjacentColumn(CType(2, SlotKind))
        Loop
    End Sub

    ''' <summary>
    ''' Updates the origins of the visible headers ordered before this column (or before its group)
    ''' and, for an ungrouped column outside an exclusive region, sets its own header origin from
    ''' its relative origin.
    ''' </summary>
    Friend Sub PrepareHeaderOrigins()
        ' The flag stays set after this method returns and makes SynchronizeLinkedWidths return
        ' early.
        Me._isAdjustingOrigin = True

        Dim headers As HeadersCollection = Me.Band.OrderedHeaders

        If headers IsNot Nothing Then
            For i As Integer = 0 To headers.Count - 1
                Dim header As HeaderBase = headers(i)

                If Not header.Hidden Then
                    ' The walk stops at this column's own header, or at its group's header when a
                    ' group comes first in order.
                    If header.IsGroup Then
                        If header Is Me.Group.Header Then
                            Exit For
                        End If
                    ElseIf header Is Me.Header Then
                        Exit For
                    End If

                    header.UpdateOrigin()
                End If
            Next i
        End If

        If Me.Group IsNot Nothing Then
            Return
        End If

        If Me.Header.ExclusiveColScrollRegion Is Nothing Then
            ' The band's adjustment is added while columns are being synchronized across scroll
            ' regions.
            Me._header.SetOrigin(Me._relativeOrigin + Me.Band.OriginAdjustmentDuringColSynch)
        End If
    End Sub

    ''' <summary>
    ''' Gives the width range that keeps this column aligned with its linked columns; an unlinked
    ''' column keeps its own range.
    ''' </summary>
    Friend Sub GetLinkedWidthRange(ByRef minWidth As Integer, ByRef maxWidth As Integer)
        minWidth = Me.MinWidthActual
        maxWidth = Me.MaxWidthActual

        If Me.NextLinkedListItem Is Nothing AndAlso Me.PrevLinkedListItem Is Nothing Then
            Return
        End If

        Dim maxRight As Integer = 0
        Dim minRight As Integer = 0
        Dim rightLimit As Integer = 0
        Me.GetLinkedExtents(maxRight, minRight, rightLimit)

        Dim extent As Integer = Me.Header.OverallExtent
        Dim right As Integer = Me.Header.OverallOrigin + extent

        ' For the first ungrouped item the pre-row area is not counted as column width.
        If Me.FirstItem AndAlso Me.Group Is Nothing Then
            extent -= Me.Band.PreRowAreaExtent
        End If

        ' The right edge may not fall below the largest linked minimum; for example extent 100,
        ' right edge 300 and minimum edge 260 give a minimum width of 60.
        minWidth = extent - (right - minRight)

        ' With a limit, the maximum lets the right edge reach it but never shrinks below the
        ' current extent; a limit of 320 in that example gives 120.
        If rightLimit > 0 Then
            maxWidth = extent + rightLimit - right
            maxWidth = Math.Max(extent, maxWidth)
        End If
    End Sub

    ''' <summary>
    ''' Scans the linked chain for the widest right edge, the largest minimum right edge and the
    ''' smallest right limit; rightLimit is 0 when no column imposes one.
    ''' </summary>
    Private Sub GetLinkedExtents(ByRef maxRight As Integer, ByRef minRight As Integer, ByRef rightLimit As Integer)
        Dim firstColumn As UltraGridColumn = Me.GetAdjacentColumn(CType(0, SlotKind))
        Dim levelIndex As Integer = Me.Band.GetColumnLevel(Me)
        Dim hasLimit As Boolean
        Dim origin As Integer = Me.Header.OverallOrigin

        maxRight = origin + Me.Extent

        ' A locked column, outside design mode, pins all three values to its current right edge.
        If Me.LockedWidth AndAlso Not Me.Layout.Grid.DesignMode Then
            minRight = maxRight
            rightLimit = maxRight
            hasLimit = True
        Else
            minRight = origin + Me.MinWidthActual
            rightLimit = origin + Me.MaxWidthActual
            ' A maximum of 0 means this column sets no limit.
            hasLimit = Not (0 = Me.MaxWidthActual)
        End If

        Dim column As UltraGridColumn = firstColumn
        Do While column IsNot Nothing
            If Me IsNot column Then
                ' Each other column's origins are refreshed before its edges are read.
                column.PrepareHeaderOrigins()
                origin = column.Header.OverallOrigin

                Dim columnMinRight As Integer = origin + column.MinWidthActual
                Dim columnRight As Integer = origin + column.Extent

                ' A locked neighbour both raises the minimum edge and caps the limit at its
                ' current edge.
                If column.LockedWidth Then
                    columnMinRight = columnRight

                    If hasLimit Then
                        rightLimit = Math.Min(rightLimit, columnRight)
                    Else
                        rightLimit = columnRight
                        hasLimit = True
                    End If
                ElseIf column.MaxWidthActual <> 0 Then
                    Dim columnMaxRight As Integer = origin + column.MaxWidthActual

                    If hasLimit Then
                        rightLimit = Math.Min(rightLimit, columnMaxRight)
                    Else
                        rightLimit = columnMaxRight
                        hasLimit = True
                    End If
                End If

                minRight = Math.Max(minRight, columnMinRight)
                maxRight = Math.Max(maxRight, columnRight)
            End If

            column = column.GetAdjacentColumn(CType(2, SlotKind))
        Loop

        ' A limit that was never set is reported as 0.
        If Not hasLimit Then
            rightLimit = 0
        End If
    End Sub

    ''' <summary>
    ''' Inserts this column into a chain right after the given column; it is unlinked first so it
    ''' never belongs to two chains.
    ''' </summary>
    Friend Sub LinkAfter(ByVal column As UltraGridColumn)
        Me.Unlink()
        Me._prevLinkedColumn = column
        Me._nextLinkedColumn = column._nextLinkedColumn
        column._nextLinkedColumn = Me

        If Me._nextLinkedColumn IsNot Nothing Then
            Me._nextLinkedColumn._prevLinkedColumn = Me
        End If
    End Sub

    Friend Sub ClearLinkedWidthOverride()
        ' Leaves the chain and drops the pending width, so Width falls back to the stored width.
        Me.Unlink()
        Me._pendingWidth = 0
    End Sub

    ''' <summary>
    ''' Joins the neighbours to each other, then clears both links.
    ''' </summary>
    Private Sub Unlink()
        If Me._nextLinkedColumn IsNot Nothing Then
            Me._nextLinkedColumn._prevLinkedColumn = Me._prevLinkedColumn
        End If

        If Me._prevLinkedColumn IsNot Nothing Then
            Me._prevLinkedColumn._nextLinkedColumn = Me._nextLinkedColumn
        End If

        Me._nextLinkedColumn = Nothing
        Me._prevLinkedColumn = Nothing
    End Sub

    Friend ReadOnly Property NextLinkedListItem() As UltraGridColumn
        Get
            Return Me._nextLinkedColumn
        End Get
    End Property

    Friend ReadOnly Property PrevLinkedListItem() As UltraGridColumn
        Get
            Return Me._prevLinkedColumn
        End Get
    End Property

    ''' <summary>
    ''' Stores the width the column will report after the shift, then moves the columns that follow.
    ''' </summary>
    Friend Sub ApplyLinkedOffset(ByVal offset As Integer)
        If offset <> 0 Then
            Me._pendingWidth = Me.GetCurrentWidth() + offset
        End If

        ' Grouped columns take only the pending width; their group handles positions.
        If Me.Group IsNot Nothing Then
            Return
        End If

        ' A column in an exclusive scroll region refreshes that region's items; otherwise the band
        ' shifts its column origins by the offset, even when the offset is 0.
        If Me.Header.ExclusiveColScrollRegion IsNot Nothing Then
            Me.Header.ExclusiveColScrollRegion.RefreshExclusiveItems(Me.Header, offset)
            Return
        End If

        Me.Band.AdjustColumnOrigins(offset)
    End Sub

    Friend ReadOnly Property MaxWidthActual() As Integer
        Get
            ' No extra floor is applied on top of MaxWidth.
            Return Me.MaxWidth
        End Get
    End Property

    Friend ReadOnly Property MinWidthActual() As Integer
        Get
            Dim styleMinimum As Integer

            ' Button, checkbox and drop-down styles need at least the scroll bar width, and other
            ' styles at least MinimumColumnWidth; the result is the larger of that and MinWidth,
            ' which already contains GetMinWidth's floor.
            Select Case Me.StyleResolved
                Case ColumnStyle.EditButton, ColumnStyle.CheckBox, ColumnStyle.TriStateCheckBox, _
                    ColumnStyle.DropDown, ColumnStyle.DropDownList, ColumnStyle.DropDownValidate, ColumnStyle.DropDownCalendar
                    styleMinimum = SystemInformation.VerticalScrollBarWidth
                Case Else
                    styleMinimum = MinimumColumnWidth
            End Select

            Return Math.Max(Me.MinWidth, styleMinimum)
        End Get
    End Property

    Public Function GetRelatedVisibleColumn(ByVal relation As VisibleRelation) As UltraGridColumn
        ' A column without a band has no related columns.
        If Me._band Is Nothing Then
            Return Nothing
        End If

        Return Me._band.GetRelatedColumn(Me, UltraGridBand.ConvertVisibleRelation(relation), True)
    End Function

    Friend Function GetNextLinkedColumn() As UltraGridColumn
        Return Me.GetAdjacentColumn(CType(2, SlotKind))
    End Function

    Friend Function GetAdjacentColumn(ByVal kind As SlotKind) As UltraGridColumn
        ' Linked chains exist only in the display and print layouts; any other layout gets
        ' Nothing.
        If Not Me.Layout.IsDisplayLayout AndAlso Not Me.Layout.IsPrintLayout Then
            Return Nothing
        End If

        ' Band layout is initialized first so the link pointers are current.
        Me.Layout.InitializeBandLayout()

        Dim column As UltraGridColumn = Nothing

        Select Case kind
            ' Two kinds recurse backward to the head of the chain and two forward to the tail; for
            ' example in chain A-B-C, C asked for the head returns A.
            Case CType(0, SlotKind), CType(6, SlotKind)
                column = Me.PrevLinkedListItem
                If column IsNot Nothing Then
                    column = column.GetAdjacentColumn(kind)
                Else
                    column = Me
                End If

            Case CType(1, SlotKind), CType(7, SlotKind)
                column = Me.NextLinkedListItem
                If column IsNot Nothing Then
                    column = column.GetAdjacentColumn(kind)
                Else
                    column = Me
                End If

            ' The remaining kinds return only the immediate next or previous neighbour, which may
            ' be Nothing.
            Case CType(2, SlotKind), CType(5, SlotKind)
                column = Me.NextLinkedListItem

            Case CType(3, SlotKind), CType(4, SlotKind)
                column = Me.PrevLinkedListItem
        End Select

        Return column
    End Function

    Friend Sub SetWidth(ByVal width As Integer, ByVal userAction As Boolean, ByVal fireEvents As Boolean, ByVal updateGroup As Boolean, ByVal considerGroup As Boolean, ByVal syncLinked As Boolean)
        ' Uses the range from GetWidthRange, which takes resizing rules and the group into
        ' account.
        Me.SetWidthCore(width, userAction, fireEvents, updateGroup, considerGroup, syncLinked, False)
    End Sub

    Friend Sub SetWidthCore(ByVal width As Integer, ByVal userAction As Boolean, ByVal fireEvents As Boolean, ByVal updateGroup As Boolean, ByVal considerGroup As Boolean, ByVal syncLinked As Boolean, ByVal useOwnRange As Boolean)
        Dim minWidth As Integer = 0
        Dim maxWidth As Integer = 0

        If useOwnRange Then
            minWidth = Me.MinWidthActual
            maxWidth = Me.MaxWidthActual
        Else
            Me.GetWidthRange(userAction, considerGroup, minWidth, maxWidth)
        End If

        ' Minimum first, then maximum only when a positive maximum is not below the minimum; for
        ' example range 20-100 turns 150 into 100 and 5 into 20, while a maximum of 10 under a
        ' minimum of 20 is ignored.
        width = Math.Max(width, minWidth)

        If maxWidth > 0 AndAlso maxWidth >= minWidth Then
            width = Math.Min(width, maxWidth)
        End If

        ' Compared against Width, which may return a pending or derived width, so a value equal to
        ' the displayed width does nothing.
        If width = Me.Width Then
            Return
        End If

        Dim oldWidth As Integer = Me.GetCurrentWidth()
        Dim grid As UltraGridBase = Me.Band.Layout.Grid

        ' With events requested and a grid present, a clone carrying the proposed width is passed
        ' to BeforeColPosChanged.
        If fireEvents AndAlso grid IsNot Nothing Then
            Dim headers(0) As ColumnHeader
            Dim clone As UltraGridColumn = Nothing

            If headers Is Nothing Then
                Throw New OutOfMemoryException(StringResources.GetString("LE_Exception_90"))
            End If

            clone = Me.CreateMovingClone(PosChanged.Sized)

            If clone Is Nothing Then
                Throw New OutOfMemoryException(StringResources.GetString("LE_Exception_91"))
            End If

            If clone.CloneData Is Nothing Then
                Throw New OutOfMemoryException(StringResources.GetString("LE_Exception_92"))
            End If

            clone.CloneData.colWidth = width
            headers(0) = clone.Header
            ' The header is locked while the event runs so handlers cannot reposition it.
            Me.Header.SetPositionLocked(True)

            Dim cancel As Boolean
            Dim beforeArgs As New BeforeColPosChangedEventArgs(PosChanged.Sized, headers)
            grid.FireBeforeColPosChanged(beforeArgs)
            cancel = beforeArgs.Cancel

            Me.Header.SetPositionLocked(False)

            ' A cancelled event leaves the width unchanged.
            If cancel Then
                Return
            End If

            ' The width is taken back from the clone, so a handler can change it; that value is
            ' not clamped again.
            Me._widthValue = clone.CloneData.colWidth
            Me._hasWidthSetValue = True

            If syncLinked Then
                If Me.NextLinkedListItem IsNot Nothing OrElse Me.PrevLinkedListItem IsNot Nothing Then
                    ' On this path linked columns in the same band are also adjusted.
                    Me.PropagateWidthDelta(Me._widthValue - oldWidth, True)

                    If Me._pendingWidth <> 0 Then
                        Me._pendingWidth = Me._widthValue
                    End If
                ElseIf Me.Group IsNot Nothing Then
                    If updateGroup Then
                        Me.Group.UpdateColumnsLayout(True, False, False, False, False, Me)
                    End If
                End If
            End If

            Me.NotifyPropChange(PropertyIds.Width)

            headers(0) = Me.Header
            ' The after event is given the real header, not the clone.
            grid.FireAfterColPosChanged(New AfterColPosChangedEventArgs(PosChanged.Sized, headers))
            Return
        End If

        ' Without events the width is applied directly and the pending width kept in step.
        Me._widthValue = width
        Me._hasWidthSetValue = True

        If Me._pendingWidth <> 0 Then
            Me._pendingWidth = Me._widthValue
        End If

        If syncLinked AndAlso (Me.NextLinkedListItem IsNot Nothing OrElse Me.PrevLinkedListItem IsNot Nothing) Then
            ' On this path only linked columns in other bands receive the change.
            Me.PropagateWidthDelta(Me._widthValue - oldWidth, False)
        ElseIf Me.Group IsNot Nothing Then
            If updateGroup Then
                Me.Group.UpdateColumnsLayout(True, False, False, False, False, Me)
            End If
        End If

        Me.NotifyPropChange(PropertyIds.Width)
    End Sub

    <Browsable(False)> _
    Friend Property HasWidthSet() As Boolean
        Get
            Return Me._hasWidthSetValue
        End Get
        Set(ByVal Value As Boolean)
            Me._hasWidthSetValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Snapshots level, group and visible position, narrowed to Short, for use in swap operations.
    ''' </summary>
    Friend ReadOnly Property PositionInfo() As GroupPlacement
        Get
            Dim placement As New GroupPlacement()
            placement.Level = CShort(Me.Level)
            placement.Group = Me.Group
            placement.VisiblePos = CShort(Me.GetVisiblePosition())
            Return placement
        End Get
    End Property

    Friend Function ApplyPositionInfo(ByVal placement As GroupPlacement) As Boolean
        ' Only clones carry clone data; for a live column this does nothing and returns False.
        If Me.CloneData Is Nothing Then
            Return False
        End If

        Me.CloneData.colVisiblePos = placement.VisiblePos
        Me.CloneData.colLevel = placement.Level
        Me._cloneData.colGroup = placement.Group
        Return True
    End Function

    ''' <summary>
    ''' Moves the column into the given group, or out of its group when group is Nothing, and sets
    ''' its level.
    ''' </summary>
    Friend Sub SetGroupAndLevel(ByVal group As UltraGridGroup, ByVal position As Integer, ByVal level As Integer)
        Dim throwOnInvalidLevel As Boolean = False

        ' Groups from another band are refused.
        If group IsNot Nothing AndAlso group.Band IsNot Me.Band Then
            Throw New Exception(StringResources.GetString("LE_Exception_93"))
        End If

        ' The throw flag is fixed False, so an out-of-range level is clamped to the last level
        ' instead; for example 5 with 3 levels becomes 2.
        If level < 0 OrElse level >= Me.Band.LevelCount Then
            If throwOnInvalidLevel Then
                Throw New Exception(StringResources.GetString("LE_Exception_94"))
            End If

            level = Me.Band.LevelCount - 1
        End If

        ' Staying in the same group returns before the level is applied.
        If Me.Group Is group Then
            Return
        End If

        Dim groupColumns As GroupColumnsCollection = If(group IsNot Nothing, group.Columns, Me.Group.Columns)

        If group IsNot Nothing Then
            ' The column joins the new group before leaving the old one.
            groupColumns.InsertColumnAtLevel(Me, position, level)

            If Me._group IsNot Nothing Then
                Me._group.Columns.DetachColumn(Me)
            End If

            Me._group = group
        Else
            ' Leaving a group detaches from the current group, which is not Nothing here because
            ' the two groups differ.
            groupColumns.DetachColumn(Me)
            Me._level = 0
            Me._group = Nothing
        End If

        Me._level = level
        Me.NotifyPropChange(PropertyIds.Group)
    End Sub

    Friend Sub SetSortIndicatorRaw(ByVal value As Infragistics.Win.UltraWinGrid.SortIndicator)
        ' Writes the indicator with no validation, sort rebuild or notification.
        Me._sortIndicator = value
    End Sub

    ''' <summary>
    ''' Attaches the column to a band. With resolveGroup it looks up the group from the stored group
    ''' ID and returns; otherwise it points the cell appearance holder at the layout's appearances
    ''' and the header back at this column.
    ''' </summary>
    Friend Sub AssignBand(ByVal band As UltraGridBand, ByVal resolveGroup As Boolean)
        Me._band = band

        If resolveGroup Then
            If Me._band IsNot Nothing AndAlso Me._groupId <> 0 Then
                Me._group = Me._band.Groups.GetGroupByInternalID(Me._groupId)
                Return
            End If
        Else
            If Me._band IsNot Nothing AndAlso Me._cellAppearanceHolder IsNot Nothing Then
                Me._cellAppearanceHolder.Collection = Me._band.Layout.Appearances
            End If

            If Me._header IsNot Nothing Then
                Me._header.SetColumn(Me)
            End If
        End If
    End Sub

    Friend Sub SetVisiblePosition(ByVal position As Integer)
        Dim changed As Boolean
        Me.SetVisiblePositionCore(position, changed)
    End Sub

    Friend Sub SetVisiblePositionCore(ByVal position As Integer, ByRef changed As Boolean)
        ' Clones hold positions in clone data, so moving one is refused.
        If Me._cloneData IsNot Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_95"))
        End If

        changed = False

        ' Grouped columns move within their group; others move within the band. Only a real move
        ' notifies.
        If Me.Group IsNot Nothing Then
            Dim groupColumns As GroupColumnsCollection = Me.Group.Columns

            If groupColumns Is Nothing Then
                Throw New OutOfMemoryException()
            End If

            groupColumns.MoveColumnToPosition(Me, CShort(position), changed)
        Else
            Me.Band.SetColumnVisiblePosition(Me, position, changed)
        End If

        If changed Then
            Me.NotifyPropChange(PropertyIds.VisiblePosition)
        End If
    End Sub

    ''' <summary>
    ''' Changes the level; with moveInGroup the group's column collection is rearranged too.
    ''' </summary>
    Friend Sub SetLevel(ByVal level As Integer, ByVal moveInGroup As Boolean)
        If Me._level = level Then
            Return
        End If

        If Not moveInGroup Then
            ' Without moveInGroup only the field changes.
            Me._level = level
        Else
            Dim group As UltraGridGroup = Me.Group

            If group IsNot Nothing Then
                Dim groupColumns As GroupColumnsCollection = group.Columns

                ' The level is stored only after the group has moved the column.
                If groupColumns IsNot Nothing Then
                    Dim changed As Boolean = True
                    groupColumns.MoveColumnToLevel(Me, CShort(level), changed)
                    Me._level = level
                End If
            End If
        End If

        Me.NotifyPropChange(PropertyIds.Level)
    End Sub

    Friend Sub SetGroupRaw(ByVal group As UltraGridGroup)
        ' Sets the group with no collection changes or notification.
        Me._group = group
    End Sub

    ''' <summary>
    ''' Exchanges two columns' placements, choosing the method by whether they share a group.
    ''' </summary>
    Friend Sub SwapPositions(ByVal column As UltraGridColumn, ByVal thisPlacement As GroupPlacement, ByVal otherPlacement As GroupPlacement)
        ' Columns in different groups swap group, position and level through SetGroupAndLevel.
        If thisPlacement.Group IsNot otherPlacement.Group Then
            column.SetGroupAndLevel(thisPlacement.Group, thisPlacement.VisiblePos, thisPlacement.Level)
            Me.SetGroupAndLevel(otherPlacement.Group, otherPlacement.VisiblePos, otherPlacement.Level)
            Return
        End If

        ' Columns in the same group are swapped by that group's collection.
        If thisPlacement.Group IsNot Nothing OrElse otherPlacement.Group IsNot Nothing Then
            Dim groupColumns As GroupColumnsCollection = Me.Group.Columns

            If groupColumns IsNot Nothing Then
                groupColumns.Swap(Me, column)
                Return
            End If
        Else
            ' Ungrouped columns swap visible position and level; each column's move is tried
            ' separately and failures are swallowed, so one can move while the other does not.
            Try
                Me.SetVisiblePosition(otherPlacement.VisiblePos)
                Me.SetLevel(otherPlacement.Level, True)
            Catch ex As Exception
            End Try

            Try
                column.SetVisiblePosition(thisPlacement.VisiblePos)
                column.SetLevel(thisPlacement.Level, True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Friend Function GetVisiblePosition() As Integer
        ' A clone answers from its recorded position.
        If Me._cloneData IsNot Nothing Then
            Return Me._cloneData.colVisiblePos
        End If

        If Me._group IsNot Nothing Then
            Dim groupColumns As GroupColumnsCollection = Me._group.Columns

            If groupColumns Is Nothing Then
                Throw New OutOfMemoryException()
            End If

            ' The group lookup starts from -1.
            Dim position As Integer = -1
            groupColumns.TryGetColumnPosition(Me, position)
            Return position
        End If

        ' Ungrouped columns ask the band.
        Return Me.Band.GetColumnVisiblePosition(Me)
    End Function

    ''' <summary>
    ''' Swaps this column with another, letting BeforeColPosChanged handlers cancel the swap; only
    ''' the main grid control supports it.
    ''' </summary>
    Friend Sub SwapWith(ByVal column As UltraGridColumn)
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        If grid Is Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_96"))
        End If

        If column IsNot Nothing AndAlso grid IsNot Nothing Then
            Dim columns As New ArrayList(2)

            If columns Is Nothing Then
                Return
            End If

            ' Each clone carries the other column's placement, so handlers see the proposed
            ' result.
            Dim thisClone As UltraGridColumn = Me.CreateMovingClone(PosChanged.Swapped)
            Dim otherClone As UltraGridColumn = column.CreateMovingClone(PosChanged.Swapped)

            If thisClone Is Nothing OrElse otherClone Is Nothing OrElse thisClone.CloneData Is Nothing OrElse otherClone.CloneData Is Nothing Then
                Return
            End If

            Dim thisPlacement As GroupPlacement = Me.PositionInfo
            Dim otherPlacement As GroupPlacement = column.PositionInfo

            thisClone.ApplyPositionInfo(otherPlacement)
            otherClone.ApplyPositionInfo(thisPlacement)

            ' Inserting at index 0 twice leaves the other column first and this column second; the
            ' after event uses the same order.
            columns.Insert(0, thisClone)
            columns.Insert(0, otherClone)

            ' Both headers are locked while the before event runs.
            Me.Header.SetPositionLocked(True)
            column.Header.SetPositionLocked(True)

            Dim beforeArgs As New BeforeColPosChangedEventArgs(PosChanged.Swapped, GroupEventArgsFactory.ToColumnHeaders(columns.ToArray()))
            grid.FireBeforeColPosChanged(beforeArgs)

            Me.Header.SetPositionLocked(False)
            column.Header.SetPositionLocked(False)

            ' A cancelled swap changes nothing.
            If beforeArgs.Cancel Then
                Return
            End If

            Me.SwapPositions(column, thisPlacement, otherPlacement)

            columns.Clear()
            columns.Insert(0, Me)
            columns.Insert(0, column)

            grid.FireAfterColPosChanged(New AfterColPosChangedEventArgs(PosChanged.Swapped, GroupEventArgsFactory.ToColumnHeaders(columns.ToArray())))
            columns.Clear()
        End If
    End Sub

    Friend ReadOnly Property AllowSwapping() As Boolean
        Get
            Dim allowColSwapping As AllowColSwapping = Me.Band.AllowColSwappingResolved
            ' Any setting other than NotAllowed permits swapping.
            Return Not (allowColSwapping = AllowColSwapping.NotAllowed)
        End Get
    End Property

    <LocalizedDescription("LDR_Column_AllowRowFiltering")> _
    Public Property AllowRowFiltering() As DefaultableBoolean
        Get
            Return Me._allowRowFiltering
        End Get
        Set(ByVal Value As DefaultableBoolean)
            ' Validation runs only on a change and throws InvalidEnumArgumentException rather than
            ' ArgumentException.
            If Me._allowRowFiltering <> Value Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), Value) Then
                    Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_104"), CInt(Value), GetType(DefaultableBoolean))
                End If

                Me._allowRowFiltering = Value
                Me.NotifyPropChange(PropertyIds.AllowRowFiltering, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeAllowRowFiltering() As Boolean
        Return Not (DefaultableBoolean.Default = Me._allowRowFiltering)
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetAllowRowFiltering()
        Me.AllowRowFiltering = DefaultableBoolean.Default
    End Sub

    Friend ReadOnly Property AllowRowFilteringResolved() As DefaultableBoolean
        Get
            ' An explicit column value wins; Default defers to the band.
            If Me.ShouldSerializeAllowRowFiltering() Then
                Return Me.AllowRowFiltering
            End If

            Return Me.Band.AllowRowFilteringResolved
        End Get
    End Property

    <LocalizedDescription("LDR_Column_AllowRowSummaries")> _
    Public Property AllowRowSummaries() As Infragistics.Win.UltraWinGrid.AllowRowSummaries
        Get
            Return Me._allowRowSummaries
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.AllowRowSummaries)
            ' Compared through the property, then validated before the store.
            If Me.AllowRowSummaries <> Value Then
                If Not [Enum].IsDefined(GetType(Infragistics.Win.UltraWinGrid.AllowRowSummaries), Value) Then
                    Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_314"), CInt(Value), GetType(Infragistics.Win.UltraWinGrid.AllowRowSummaries))
                End If

                Me._allowRowSummaries = Value
                Me.NotifyPropChange(PropertyIds.AllowRowSummaries, Nothing)
            End If
        End Set
    End Property

    Friend ReadOnly Property IsColumnNumeric() As Boolean
        Get
            ' Integral and floating types count; Char, Boolean and all other types do not.
            Dim type As System.Type = Me.DataType
            Return GetType(Integer) Is type OrElse GetType(UInteger) Is type OrElse GetType(Short) Is type OrElse _
                GetType(UShort) Is type OrElse GetType(Long) Is type OrElse GetType(ULong) Is type OrElse _
                GetType(Single) Is type OrElse GetType(Double) Is type OrElse GetType(Decimal) Is type OrElse _
                GetType(Byte) Is type OrElse GetType(SByte) Is type
        End Get
    End Property

    Friend ReadOnly Property AllowRowSummariesResolved() As Boolean
        Get
            ' The column's own value decides first; Default defers to the band, and a band value
            ' that is still Default gives False.
            Dim allow As Infragistics.Win.UltraWinGrid.AllowRowSummaries = Me.AllowRowSummaries

            Select Case allow
                Case Infragistics.Win.UltraWinGrid.AllowRowSummaries.True
                    Return True
                Case Infragistics.Win.UltraWinGrid.AllowRowSummaries.False
                    Return False
                Case Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
                    ' BasedOnDataType allows summaries only for numeric columns.
                    Return Me.IsColumnNumeric
                Case Else
                    allow = Me.Band.AllowRowSummariesResolved

                    Select Case allow
                        Case Infragistics.Win.UltraWinGrid.AllowRowSummaries.True
                            Return True
                        Case Infragistics.Win.UltraWinGrid.AllowRowSummaries.False
                            Return False
                        Case Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
                            Return Me.IsColumnNumeric
                        Case Else
                            Return False
                    End Select
            End Select
        End Get
    End Property

    Protected Function ShouldSerializeAllowRowSummaries() As Boolean
        Return Not (Infragistics.Win.UltraWinGrid.AllowRowSummaries.Default = Me._allowRowSummaries)
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetAllowRowSummaries()
        Me.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.Default
    End Sub

    Friend ReadOnly Property AllowGroupByResolved() As DefaultableBoolean
        Get
            ' The AllowGroupBy getter already substitutes the band value for Default, so this
            ' first branch is reached only when the band's own resolved value is Default.
            If Me.AllowGroupBy = DefaultableBoolean.Default Then
                Return Me.Band.AllowGroupByResolved
            End If

            ' A band that forbids grouping vetoes any column setting.
            If DefaultableBoolean.False = Me.Band.AllowGroupByResolved Then
                Return DefaultableBoolean.False
            End If

            Return Me.AllowGroupBy
        End Get
    End Property

    <LocalizedCategory("LC_Behavior"), _
    LocalizedDescription("LD_AppearanceCache_P_AllowGroupBy")> _
    Public Property AllowGroupBy() As DefaultableBoolean
        Get
            ' The getter never returns Default while the band resolves to a real value, which
            ' differs from the raw field that ShouldSerializeAllowGroupBy checks.
            If Me._allowGroupBy = DefaultableBoolean.Default Then
                Return Me.Band.AllowGroupByResolved
            End If

            Return Me._allowGroupBy
        End Get
        Set(ByVal Value As DefaultableBoolean)
            If Value <> Me._allowGroupBy Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), Value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_98"))
                End If

                Me._allowGroupBy = Value
                Me.NotifyPropChange(PropertyIds.AllowGroupBy, Nothing)
            End If
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsGroupByColumn() As Boolean
        Get
            Return Me._isGroupByColumn
        End Get
    End Property

    Friend Sub SetIsGroupByColumn(ByVal isGroupBy As Boolean)
        ' Only a real change does anything; this method does not assign _isGroupByColumn itself.
        If isGroupBy <> Me._isGroupByColumn Then
            Dim sortIndicator As Infragistics.Win.UltraWinGrid.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            ' A grouping sort keeps an existing direction, or uses Ascending when the column is
            ' unsorted or disabled.
            If CInt(Me.SortIndicator) <> 0 AndAlso Infragistics.Win.UltraWinGrid.SortIndicator.Disabled <> Me.SortIndicator Then
                sortIndicator = Me.SortIndicator
            End If

            ' A Disabled indicator is cleared first so the band can sort the column.
            If Infragistics.Win.UltraWinGrid.SortIndicator.Disabled = Me._sortIndicator Then
                Me._sortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
            End If

            If isGroupBy Then
                ' Becoming a group-by column is done by asking the band to sort the column as a
                ' grouping column.
                Me.Band.SortColumn(Me, sortIndicator, True, False)
            ElseIf Me.Band.HasSortedColumns AndAlso Me.Band.SortedColumns.Count > 0 Then
                Try
                    Dim index As Integer = Me.Band.SortedColumns.IndexOfColumn(Me)

                    If index >= 0 Then
                        Me.Band.SortedColumns.Remove(index)
                    End If
                Catch ex As Exception
                End Try
            End If

            Me.NotifyPropChange(PropertyIds.IsGroupByColumn, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Reverses the sort direction, letting BeforeSortChange handlers cancel it; grids other than
    ''' the main grid control skip the events.
    ''' </summary>
    Friend Sub ToggleSortIndicator()
        Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        If grid IsNot Nothing Then
            ' The field is flipped only for the duration of the event so handlers see the proposed
            ' direction, then restored before the real change.
            Dim oldSortIndicator As Infragistics.Win.UltraWinGrid.SortIndicator = Me._sortIndicator

            If Infragistics.Win.UltraWinGrid.SortIndicator.Ascending = Me.SortIndicator Then
                Me._sortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
            Else
                Me._sortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
            End If

            Dim beforeArgs As New BeforeSortChangeEventArgs(Me.Band, Me.Band.SortedColumns)
            grid.FireEvent(GridEventIds.BeforeSortChange, beforeArgs)

            Me._sortIndicator = oldSortIndicator

            If beforeArgs.Cancel Then
                Return
            End If
        End If

        ' Anything other than Ascending becomes Ascending, so None and Disabled both turn into an
        ' ascending sort.
        If Infragistics.Win.UltraWinGrid.SortIndicator.Ascending = Me.SortIndicator Then
            Me.SetSortIndicatorInternal(Infragistics.Win.UltraWinGrid.SortIndicator.Descending)
        Else
            Me.SetSortIndicatorInternal(Infragistics.Win.UltraWinGrid.SortIndicator.Ascending)
        End If

        ' The sort is reapplied and the layout refreshed before AfterSortChange fires.
        Me.Band.SortedColumns.RefreshSort()
        Me._band.Layout.RefreshLayout()

        If grid IsNot Nothing Then
            Dim afterArgs As New BandEventArgs(Me.Band)
            grid.FireEvent(GridEventIds.AfterSortChange, afterArgs)
        End If
    End Sub

    Friend Property TempIsGroupByColumn() As Boolean
        Get
            Return Me._tempIsGroupByColumn
        End Get
        Set(ByVal Value As Boolean)
            Me._tempIsGroupByColumn = Value
        End Set
    End Property

    Protected Function ShouldSerializeIsGroupByColumn() As Boolean
        ' Group-by state is persisted only when set.
        Return Me.IsGroupByColumn
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetIsGroupByColumn()
        ' Goes through SetIsGroupByColumn, so the column is removed from the band's sort as well.
        Me.SetIsGroupByColumn(False)
    End Sub

    Friend Sub SetIsGroupByRaw(ByVal isGroupBy As Boolean)
        ' Sets the flag with no sort changes or notification.
        If Me._isGroupByColumn <> isGroupBy Then
            Me._isGroupByColumn = isGroupBy
        End If
    End Sub

    Protected Function ShouldSerializeAllowGroupBy() As Boolean
        Return Not (Me._allowGroupBy = DefaultableBoolean.Default)
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetAllowGroupBy()
        Me.AllowGroupBy = DefaultableBoolean.Default
    End Sub

    Friend ReadOnly Property IsSwappingAllowed() As Boolean
        Get
            Dim allowColSwapping As AllowColSwapping = Me.Band.AllowColSwappingResolved
            ' Same rule as AllowSwapping.
            Return Not (allowColSwapping = AllowColSwapping.NotAllowed)
        End Get
    End Property

    ''' <summary>
    ''' Fills a value list with the columns this one can swap with, each item keyed by the column
    ''' object and showing its caption.
    ''' </summary>
    Friend Sub PopulateValueListItems(ByVal valueList As ValueList)
        Dim columns As ColumnsCollection = Me.Band.Columns

        If columns IsNot Nothing Then
            For i As Integer = 0 To columns.Count - 1
                Dim column As UltraGridColumn = columns(i)

                ' This column, chaptered columns and hidden columns are left out.
                If column IsNot Me AndAlso Not column.IsChaptered AndAlso Not column.Hidden Then
                    Dim allowColSwapping As AllowColSwapping = Me.Band.AllowColSwappingResolved

                    ' WithinGroup allows only columns of the same group; two ungrouped columns
                    ' count as the same group because both groups are Nothing.
                    If allowColSwapping = AllowColSwapping.WithinGroup Then
                        If Me.Group Is column.Group Then
                            valueList.ValueListItems.Add(column, column.Header.Caption)
                        End If
                    Else
                        valueList.ValueListItems.Add(column, column.Header.Caption)
                    End If
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Shrinks a cell rectangle so it sits inside the row border, never leaving less than one pixel
    ''' plus the border on any side.
    ''' </summary>
    Friend Sub ApplyRowBorderInset(ByRef rect As Rectangle)
        Dim borderStyle As UIElementBorderStyle = Me.Band.BorderStyleRowResolved
        Dim borderWidth As Integer = Me.Layout.GetBorderWidth(borderStyle)

        If borderWidth < 1 Then
            Return
        End If

        ' For example width 10 and border 2 allow 5 - 3 = 2 pixels, and height 4 with border 1
        ' allows 2 - 2 = 0, so no vertical inset.
        Dim maxHorizontal As Integer = rect.Width \ 2 - (1 + borderWidth)
        Dim maxVertical As Integer = rect.Height \ 2 - (1 + borderWidth)
        Dim verticalInset As Integer = Math.Max(0, Math.Min(borderWidth, maxVertical))
        Dim horizontalInset As Integer = Math.Max(0, Math.Min(borderWidth, maxHorizontal))

        ' The vertical inset is taken from the top only.
        rect.Offset(0, verticalInset)
        rect.Height -= verticalInset

        If horizontalInset < 1 Then
            Return
        End If

        ' The first item is inset on the left only when the row border cannot be drawn or there
        ' are no row selectors to carry it.
        If Me.FirstItem Then
            If Not Me.Layout.IsBorderStyleDrawable(Me._band.BorderStyleRowResolved) OrElse Me._band.RowSelectorExtent < 1 Then
                rect.X += horizontalInset
                rect.Width -= horizontalInset
            End If
        End If

        ' The last item gives up its right edge.
        If Me.LastItem Then
            rect.Width -= horizontalInset
        End If
    End Sub

    ''' <summary>
    ''' Moves the rectangle down by the row's border offset for this column's display level and
    ''' limits its height to that level's height without passing the original bottom.
    ''' </summary>
    Friend Sub ApplyCardRowBounds(ByRef rect As Rectangle, ByVal row As UltraGridRow)
        Dim bottom As Integer = rect.Bottom
        Dim level As Integer = Me.GetColumnDisplayLevel()
        rect.Offset(0, row.GetBorderOffset(level, True))
        rect.Height = Math.Min(bottom - rect.Top, row.GetHeightForLevel(level))
    End Sub

    Friend Sub ApplyCellSpacingInset(ByRef rect As Rectangle)
        Dim cellSpacing As Integer = Me._band.CellSpacingResolved

        ' Nothing to do without cell spacing.
        If cellSpacing < 1 Then
            Return
        End If

        Dim borderWidth As Integer = Me.Layout.GetBorderWidth(Me._band.Layout.BorderStyle)
        Dim maxHorizontal As Integer = rect.Width \ 2 - (1 + borderWidth)
        Dim maxVertical As Integer = rect.Height \ 2 - (1 + borderWidth)
        ' Spacing is applied on all four sides with the same caps as the border inset; for example
        ' spacing 2 on a 100-wide cell leaves 96.
        Dim verticalInset As Integer = Math.Max(0, Math.Min(cellSpacing, maxVertical))
        Dim horizontalInset As Integer = Math.Max(0, Math.Min(cellSpacing, maxHorizontal))
        rect.Inflate(-horizontalInset, -verticalInset)
    End Sub

    ''' <summary>
    ''' Finds the value list item matching the text, records it as the selected item and returns its
    ''' display text, or Nothing when none matches. It reads _valueList directly, so the list must
    ''' already be resolved.
    ''' </summary>
    Friend Function GetDisplayTextFromValueList(ByVal text As String) As String
        If text Is Nothing Then
            text = String.Empty
        End If

        Dim index As Integer = -1

        ' With AutoEdit the lookup uses the overload with extra arguments.
        If Me._autoEdit Then
            Me._valueList.GetValue(text, index, 0, True)
        Else
            Me._valueList.GetValue(text, index)
        End If

        ' SelectedItemIndex is set even when no item matched.
        Me.ValueList.SelectedItemIndex = index

        If index >= 0 AndAlso index < Me._valueList.ItemCount Then
            Return Me._valueList.GetText(index)
        End If

        Return Nothing
    End Function

    Protected Function GetMinWidth() As Integer
        ' Style floor: button, checkbox and drop-down styles need the scroll bar width, others
        ' MinimumWidthDefault.
        Dim styleMinimum As Integer = 0

        Select Case Me.StyleResolved
            Case ColumnStyle.EditButton, ColumnStyle.CheckBox, ColumnStyle.TriStateCheckBox, _
                ColumnStyle.DropDown, ColumnStyle.DropDownList, ColumnStyle.DropDownValidate, ColumnStyle.DropDownCalendar
                styleMinimum = SystemInformation.VerticalScrollBarWidth
            Case Else
                styleMinimum = MinimumWidthDefault
        End Select

        Return Math.Max(Me._minWidth, styleMinimum)
    End Function

    Friend ReadOnly Property HasDropDown() As Boolean
        Get
            ' Reading Editor may resolve and cache an editor.
            Dim editor As EmbeddableEditorBase = Me.Editor
            Return editor IsNot Nothing AndAlso editor.SupportsDropDown
        End Get
    End Property

    Public Sub PerformAutoResize()
        ' Nothing is measured for a disposed column, one without band or layout, or a grid that is
        ' not created yet.
        If MyBase.Disposed OrElse Me._band Is Nothing OrElse Me.Layout Is Nothing OrElse Me.Layout.Disposed OrElse Me.Layout.Grid Is Nothing OrElse Not Me.Layout.Grid.Created Then
            Return
        End If

        ' Text is measured within at least 10000 pixels, so long values are not cut short by a
        ' narrow scroll region.
        Dim maxExtent As Integer = Math.Max(10000, Me.Layout.ActiveColScrollRegion.ClippedExtent)
        Dim headerWidth As Integer = Me.MeasureHeaderWidth(maxExtent)
        Dim cellWidth As Integer = Me.MeasureCellContentWidth(maxExtent)
        cellWidth = Math.Max(headerWidth, cellWidth)
        ' The wider of header and contents plus 8; for example header 70 and cells 92 give 100.
        ' The Width setter still clamps the result and raises the width events.
        Me.Width = cellWidth + 8
    End Sub

    ''' <summary>
    ''' Measures the header caption in the header font and adds room for the borders and for any
    ''' sort, swap and filter buttons.
    ''' </summary>
    Friend Function MeasureHeaderWidth(ByVal maxExtent As Integer) As Integer
        Dim g As Graphics = DrawUtility.CreateReferenceGraphics(Me.Layout.Grid)

        Dim appData As New AppearanceData()
        Me.Header.ResolveAppearance(appData)

        Dim font As Font = Me.Layout.Grid.Font
        Dim createdFont As Font = Nothing

        ' A font built from the header appearance is used and disposed at the end; the grid's own
        ' font is never disposed.
        If appData.HasFontData Then
            createdFont = appData.CreateFont(font)

            If createdFont IsNot Nothing Then
                font = createdFont
            End If
        End If

        Dim borderWidth As Integer = Me.Layout.GetBorderWidth(Me._band.BorderStyleHeaderResolved)
        Dim width As Integer = Size.Ceiling(g.MeasureString(Me.Header.Caption, font, maxExtent)).Width
        width += 2 * borderWidth

        ' A sorted column reserves the arrow width plus 2.
        If Me._band.HasSortedColumns AndAlso Me._band.SortedColumns.Exists(Me.Key) Then
            width += SortIndicatorUIElement.ArrowWidth + 2
        End If

        If Me.Header IsNot Nothing AndAlso Me.Header.AllowSwapping Then
            width += SwapButtonUIElement.ButtonSize
        End If

        If Me.Header IsNot Nothing AndAlso Me.Header.AllowRowFiltering Then
            width += FilterDropDownButtonUIElement.DefaultButtonSize
        End If

        If createdFont IsNot Nothing Then
            createdFont.Dispose()
        End If

        g.Dispose()
        Return width
    End Function

    ''' <summary>
    ''' Measures the widest content among the rows now visible, so rows scrolled out of view do not
    ''' count.
    ''' </summary>
    Friend Function MeasureCellContentWidth(ByVal maxExtent As Integer) As Integer
        Dim g As Graphics = DrawUtility.CreateReferenceGraphics(Me.Layout.Grid)
        Dim font As Font = Me.Layout.Grid.Font
        Dim createdFont As Font = Nothing
        Dim formatFlags As StringFormatFlags = CType(0, StringFormatFlags)

        ' Single-line columns are measured without wrapping.
        If Not Me.IsCellMultiLine Then
            formatFlags = StringFormatFlags.NoWrap
        End If

        Dim stringFormat As New StringFormat(formatFlags)
        Dim maxWidth As Integer = 0
        ' Padding is doubled here, while spacing is added once; a drop-down button adds the scroll
        ' bar width.
        Dim padding As Integer = 2 * Me._band.CellPaddingResolved
        Dim spacing As Integer = Me._band.CellSpacingResolved
        Dim borderWidth As Integer = Me.Layout.GetBorderWidth(Me._band.BorderStyleCellResolved)
        Dim dropDownWidth As Integer = If(Me.HasDropDown, SystemInformation.VerticalScrollBarWidth, 0)

        For regionIndex As Integer = 0 To Me.Layout.RowScrollRegions.Count - 1
            Dim rowScrollRegion As RowScrollRegion = Me.Layout.RowScrollRegions(regionIndex)

            For rowIndex As Integer = 0 To rowScrollRegion.VisibleRows.Count - 1
                Dim row As UltraGridRow = rowScrollRegion.VisibleRows(rowIndex).Row

                ' Group-by rows and rows of other bands are skipped.
                If Not TypeOf row Is UltraGridGroupByRow Then
                    Dim width As Integer = padding + spacing + 2 * borderWidth + dropDownWidth

                    If row.Band Is Me.Band Then
                        Dim text As String = Me.GetCellDisplayText(row)

                        Dim appData As New AppearanceData()
                        row.ResolveCellAppearance(Me, appData)

                        ' A row-specific font replaces the previous created font, which is
                        ' disposed, and becomes the base for the next row.
                        If appData.HasFontData Then
                            Dim rowFont As Font = appData.CreateFont(font)

                            If rowFont IsNot Nothing Then
                                If createdFont IsNot Nothing Then
                                    createdFont.Dispose()
                                End If

                                createdFont = rowFont
                                font = createdFont
                            End If
                        End If

                        width += Size.Ceiling(g.MeasureString(text, font, maxExtent, stringFormat)).Width

                        Dim imageRect As Rectangle
                        ' An image not centred adds the height of the bounds returned by
                        ' GetCellBounds.
                        If appData.Image IsNot Nothing AndAlso appData.ImageHAlign <> HAlign.Center Then
                            imageRect = New Rectangle()
                            row.GetCellBounds(Me, imageRect, appData)
                            width += imageRect.Height
                        End If

                        If width > maxWidth Then
                            maxWidth = width
                        End If

                        ' The editor's own preferred size can widen the result beyond the measured
                        ' text.
                        If Me.Editor IsNot Nothing Then
                            maxWidth = Math.Max(maxWidth, Me.Editor.GetSize(Me.EditorOwnerInfo, row, False, True, False).Width)
                        End If
                    End If
                End If
            Next rowIndex
        Next regionIndex

        If createdFont IsNot Nothing Then
            createdFont.Dispose()
        End If

        g.Dispose()
        Return maxWidth
    End Function

    ''' <summary>
    ''' Decides whether a card row should show this column. Only variable-height cards hide empty
    ''' values.
    ''' </summary>
    Friend Function HasVisibleCardContent(ByVal row As UltraGridRow) As Boolean
        ' Compressed card styles show the column only on cards that are not compressed.
        If row IsNot Nothing AndAlso row.IsCardStyleCompressed Then
            Return Not row.IsCardCompressed
        End If

        If Me.Band.CardSettings.Style <> CardStyle.VariableHeight Then
            Return True
        End If

        If row Is Nothing Then
            Return False
        End If

        Dim value As Object = Me.GetCellValue(row)

        ' Nothing, DBNull, blank strings, numeric zeros and the NUL character count as empty; for
        ' example Decimal 0.00 is empty.
        If value Is Nothing OrElse TypeOf value Is DBNull Then
            Return False
        End If

        If TypeOf value Is String Then
            Return DirectCast(value, String).Trim().Length > 0
        End If

        If TypeOf value Is Integer Then
            Return Not (DirectCast(value, Integer) = 0)
        End If

        If TypeOf value Is UInteger Then
            Return Not (DirectCast(value, UInteger) = 0UI)
        End If

        If TypeOf value Is Short Then
            Return Not (DirectCast(value, Short) = 0)
        End If

        If TypeOf value Is UShort Then
            Return Not (DirectCast(value, UShort) = 0)
        End If

        If TypeOf value Is Long Then
            Return Not (DirectCast(value, Long) = 0L)
        End If

        If TypeOf value Is ULong Then
            Return Not (DirectCast(value, ULong) = 0UL)
        End If

        If TypeOf value Is Decimal Then
            Return DirectCast(value, Decimal) <> 0D
        End If

        If TypeOf value Is Single Then
            Return Not (DirectCast(value, Single) = 0.0F)
        End If

        If TypeOf value Is Double Then
            Return Not (DirectCast(value, Double) = 0.0R)
        End If

        If TypeOf value Is Byte Then
            Return Not (DirectCast(value, Byte) = 0)
        End If

        If TypeOf value Is SByte Then
            Return Not (DirectCast(value, SByte) = 0)
        End If

        If TypeOf value Is Char Then
            Return Not (DirectCast(value, Char) = ChrW(0))
        End If

        ' Other types use their text, so a Boolean False shows because its text is not blank; a
        ' failing ToString counts as empty.
        Try
            Return value.ToString().Trim().Length > 0
        Catch
            Return False
        End Try
    End Function

    Friend Function GetCellValue(ByVal row As UltraGridRow) As Object
        Dim value As Object = Nothing

        ' In design mode a placeholder is shown: the property's type name for bound columns or the
        ' column's ToString for unbound ones.
        If Me._band.Layout.Grid.DesignMode Then
            If Me.PropertyDescriptor IsNot Nothing Then
                Return Me.PropertyDescriptor.PropertyType.Name
            End If

            Return Me.ToString()
        End If

        ' Bound values come from the row's list object; an exception while reading gives Nothing.
        If Me.IsBound Then
            Try
                value = Me.PropertyDescriptor.GetValue(row.ListObject)
            Catch ex As Exception
            End Try
        ElseIf row.Cells.HasCell(Me) Then
            value = row.Cells(Me).Value
        ElseIf GetType(Boolean) Is Me.DataType AndAlso ColumnStyle.CheckBox = Me.StyleResolved Then
            value = False
        End If

        Return value
    End Function

    Friend Function FindValueListItemWithImage() As ValueListItem
        ' Returns the first item whose appearance has an image; HasAppearance is checked first so
        ' no empty appearances are created.
        Dim vl As ValueList = TryCast(Me.ValueList, ValueList)

        If vl IsNot Nothing Then
            Dim item As ValueListItem = Nothing
            Dim appearance As AppearanceBase

            For i As Integer = 0 To vl.ValueListItems.Count - 1
                item = vl.ValueListItems(i)

                If item IsNot Nothing Then
                    appearance = If(item.HasAppearance, item.Appearance, Nothing)

                    If appearance IsNot Nothing AndAlso appearance.Image IsNot Nothing Then
                        Return item
                    End If
                End If
            Next i
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Text comes from the editor first, then from FormatValue, and NullTextResolved is used when
    ''' both give Nothing.
    ''' </summary>
    Friend Function GetCellDisplayText(ByVal row As UltraGridRow) As String
        If row Is Nothing Then
            Return String.Empty
        End If

        Dim value As Object = Me.GetCellValue(row)
        Dim text As String = Nothing

        If Me.Editor IsNot Nothing Then
            text = Me.Editor.DataValueToText(value, Me.EditorOwnerInfo, row)
        End If

        If text Is Nothing Then
            text = If(value IsNot Nothing, Me.FormatValue(value), Nothing)
        End If

        If text Is Nothing Then
            Return Me.NullTextResolved
        End If

        Return text
    End Function

    Private ReadOnly Property IsDataFormattingStipulated() As Boolean
        Get
            ' Counts as formatting when a provider is set or the format string is non-empty.
            If Me._formatInfo IsNot Nothing Then
                Return True
            End If

            Return Me._format IsNot Nothing AndAlso Me._format.Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Formats a non-Nothing value with the column's format and provider; any formatting error
    ''' falls back to the value's plain ToString.
    ''' </summary>
    Private Function FormatValue(ByVal value As Object) As String
        Try
            ' With no format and no provider, plain ToString is used for everything except
            ' DateTime.
            If Me._format Is Nothing OrElse Me._format.Length < 1 Then
                If Me._formatInfo Is Nothing AndAlso Not Object.ReferenceEquals(value.GetType(), GetType(DateTime)) Then
                    Return value.ToString()
                End If
            End If

            ' Strings ignore the format and only use the provider.
            If Object.ReferenceEquals(value.GetType(), GetType(String)) Then
                If Me._formatInfo IsNot Nothing Then
                    Return DirectCast(value, String).ToString(Me._formatInfo)
                End If

                Return TryCast(value, String)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Integer)) Then
                Return DirectCast(value, Integer).ToString(Me._format, Me._formatInfo)
            End If

            Dim culture As CultureInfo

            ' A DateTime with no format uses the short date pattern of the provider's culture, or
            ' of the current culture when the provider is not a CultureInfo; for example a culture
            ' with pattern M/d/yyyy prints dates that way.
            If Object.ReferenceEquals(value.GetType(), GetType(DateTime)) Then
                If Me._format Is Nothing OrElse Me._format.Length < 1 Then
                    culture = TryCast(Me._formatInfo, CultureInfo)

                    If culture Is Nothing Then
                        culture = CultureInfo.CurrentCulture
                    End If

                    Return DirectCast(value, DateTime).ToString(culture.DateTimeFormat.ShortDatePattern, Me._formatInfo)
                End If

                Return DirectCast(value, DateTime).ToString(Me._format, Me._formatInfo)
            End If

            ' DayOfWeek is the only enumeration given format and provider.
            If Object.ReferenceEquals(value.GetType(), GetType(DayOfWeek)) Then
                Return DirectCast(value, [Enum]).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(UInteger)) Then
                Return DirectCast(value, UInteger).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Long)) Then
                Return DirectCast(value, Long).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(ULong)) Then
                Return DirectCast(value, ULong).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Short)) Then
                Return DirectCast(value, Short).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(UShort)) Then
                Return DirectCast(value, UShort).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Double)) Then
                Return DirectCast(value, Double).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Single)) Then
                Return DirectCast(value, Single).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Decimal)) Then
                Return DirectCast(value, Decimal).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Byte)) Then
                Return DirectCast(value, Byte).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(SByte)) Then
                Return DirectCast(value, SByte).ToString(Me._format, Me._formatInfo)
            End If

            If Object.ReferenceEquals(value.GetType(), GetType(Guid)) Then
                Return DirectCast(value, Guid).ToString(Me._format, Me._formatInfo)
            End If

            ' Color ignores format and provider.
            If GetType(Color) Is value.GetType() Then
                Return DirectCast(value, Color).ToString()
            End If

            If GetType(Boolean) Is value.GetType() Then
                Return DirectCast(value, Boolean).ToString(Me._formatInfo)
            End If
        Catch ex As Exception
        End Try

        ' Types not listed above, and any value whose formatting threw, end here.
        Return value.ToString()
    End Function

    Friend ReadOnly Property DefaultHorizontalTextAlignment() As HAlign
        Get
            ' A value list always aligns left; otherwise the listed numeric types align right and
            ' all other types left.
            If Not Me.HasValueList Then
                If GetType(Decimal) Is Me.DataType OrElse GetType(Double) Is Me.DataType OrElse GetType(Short) Is Me.DataType OrElse _
                    GetType(Integer) Is Me.DataType OrElse GetType(Long) Is Me.DataType OrElse GetType(Single) Is Me.DataType OrElse _
                    GetType(Single) Is Me.DataType OrElse GetType(SByte) Is Me.DataType Then
                    Return HAlign.Right
                End If
            End If

            Return HAlign.Left
        End Get
    End Property

    ''' <summary>
    ''' Decides whether an edit-button cell needs the wrapping layout: always when its button shows,
    ''' otherwise when the text is centred, right-aligned or multi-line.
    ''' </summary>
    Friend Function NeedsEditButtonWrap(ByVal row As UltraGridRow, ByRef appData As AppearanceData, ByVal rowScrollRegion As RowScrollRegion, ByVal colScrollRegion As ColScrollRegion) As Boolean
        If Not Me.IsColumnStyleEditButton Then
            Return False
        End If

        If Me.IsButtonVisible(row, rowScrollRegion, colScrollRegion) Then
            Return True
        End If

        Dim textAlign As HAlign = appData.TextHAlign

        ' Default alignment is resolved from the data type first.
        If textAlign = HAlign.Default Then
            textAlign = Me.DefaultHorizontalTextAlignment
        End If

        Select Case textAlign
            Case HAlign.Center, HAlign.Right
                Return True
            Case Else
                Return Me.IsCellMultiLine
        End Select
    End Function

    Friend Function IsCellHovered(ByVal row As UltraGridRow) As Boolean
        Return Me.IsMouseOverCell(row, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Hit-tests the cursor against the grid's elements to see whether it is over this column's
    ''' cell in the given row; regions left Nothing mean the active ones.
    ''' </summary>
    Friend Function IsMouseOverCell(ByVal row As UltraGridRow, ByVal rowScrollRegion As RowScrollRegion, ByVal colScrollRegion As ColScrollRegion) As Boolean
        Dim point As Point = Cursor.Position
        point = Me.Layout.Grid.PointToClient(point)

        If rowScrollRegion Is Nothing Then
            rowScrollRegion = Me.Layout.ActiveRowScrollRegion
        End If

        If colScrollRegion Is Nothing Then
            colScrollRegion = Me.Layout.ActiveColScrollRegion
        End If

        Dim gridElement As UIElement = Me.Layout.GetUIElement(False, False)

        If gridElement IsNot Nothing Then
            Dim element As UIElement = gridElement.ElementFromPoint(point)

            ' The element under the point may be a child of the cell, so the search climbs to the
            ' enclosing cell element.
            If element IsNot Nothing AndAlso Not TypeOf element Is CellUIElement Then
                element = element.GetAncestor(GetType(CellUIElement))
            End If

            Dim cellElement As CellUIElement = TryCast(element, CellUIElement)

            If cellElement IsNot Nothing AndAlso Me Is cellElement.Column AndAlso row Is cellElement.Row Then
                Dim intersection As RowColRegionIntersectionUIElement

                ' The point must be within the cell's visible clip area, and the cell must lie in
                ' the requested row and column scroll regions.
                If cellElement.ClipRect.Contains(point) Then
                    intersection = DirectCast(cellElement.GetAncestor(GetType(RowColRegionIntersectionUIElement)), RowColRegionIntersectionUIElement)

                    If intersection IsNot Nothing AndAlso colScrollRegion Is intersection.ColScrollRegion AndAlso rowScrollRegion Is intersection.RowScrollRegion Then
                        Return True
                    End If
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Decides whether a button or edit-button column currently shows its button in the given row
    ''' and scroll regions.
    ''' </summary>
    Friend Function IsButtonVisible(ByVal row As UltraGridRow, ByVal rowScrollRegion As RowScrollRegion, ByVal colScrollRegion As ColScrollRegion) As Boolean
        If Not Me.IsColumnStyleButton AndAlso Not Me.IsColumnStyleEditButton Then
            Return False
        End If

        Dim isActiveRegion As Boolean = rowScrollRegion Is Me.Layout.ActiveRowScrollRegion AndAlso colScrollRegion Is Me.Layout.ResolveActiveColScrollRegion(False)

        ' The active cell, shown in the active regions, always shows its button.
        If isActiveRegion AndAlso row.Cells.HasCell(Me) AndAlso row.Cells(Me) Is Me.Layout.ActiveCell Then
            Return True
        End If

        Dim visible As Boolean = False

        ' Otherwise: OnMouseEnter needs the cursor over the cell, Always always shows,
        ' OnRowActivate needs the active row in the active regions, and any other setting hides
        ' it.
        Select Case Me.ButtonDisplayStyle
            Case Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                If Me.IsMouseOverCell(row, rowScrollRegion, colScrollRegion) Then
                    visible = True
                End If

            Case Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                visible = True

            Case Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnRowActivate
                visible = isActiveRegion AndAlso row Is Me.Layout.ActiveRow
        End Select

        Return visible
    End Function

    Friend Function CanEditInRow(ByVal row As UltraGridRow) As Boolean
        ' An editor that cannot edit the column's type blocks editing outright.
        If Me.Editor IsNot Nothing AndAlso Not Me.Editor.CanEditType(Me.DataType) Then
            Return False
        End If

        ' An existing cell's activation is used; otherwise the row's effective activation, so no
        ' cell is created just to check.
        Dim cell As UltraGridCell = If(row.HasCellForColumn(Me), row.Cells(Me), Nothing)
        Dim activation As Activation = If(cell IsNot Nothing, cell.ActivationResolved, row.GetEffectiveActivation(Me))

        If Activation.Disabled = activation OrElse Activation.NoEdit = activation Then
            Return False
        End If

        Return True
    End Function

    Friend Function CanBeModifiedInRow(ByVal row As UltraGridRow) As Boolean
        ' An existing cell decides for itself.
        If row.HasCellForColumn(Me) Then
            Return row.Cells(Me).CanBeModified
        End If

        ' Without a cell, the row's effective activation must be numeric 0 and the column must not
        ' be read-only.
        If CInt(row.GetEffectiveActivation(Me)) <> 0 Then
            Return False
        End If

        Return Not Me.IsReadOnly
    End Function

    ''' <summary>
    ''' Looks up the display text for a value and returns the item index through index; for the
    ''' display styles tested below the item's data value text is returned instead.
    ''' </summary>
    Friend Function GetValueListDisplayText(ByRef index As Integer, ByVal value As Object) As String
        If Me._valueList Is Nothing Then
            Return Nothing
        End If

        Dim text As String = Me._valueList.GetText(value, index)

        If text Is Nothing Then
            Return Nothing
        End If

        Dim vl As ValueList = TryCast(Me.ValueList, ValueList)

        If vl IsNot Nothing AndAlso vl.ValueListItems IsNot Nothing Then
            ' For these two display styles the matched item's DataValue is shown; a Nothing data
            ' value falls back to the text.
            If CType(1, ValueListDisplayStyle) = vl.DisplayStyle OrElse CType(2, ValueListDisplayStyle) = vl.DisplayStyle Then
                If index >= 0 AndAlso index < vl.ValueListItems.Count Then
                    Dim dataValue As Object = vl.ValueListItems(index).DataValue

                    If dataValue IsNot Nothing Then
                        Return dataValue.ToString()
                    End If
                End If
            End If
        End If

        Return text
    End Function

    Friend Function IsAlwaysShowingButton() As Boolean
        ' True only when the numeric display style is 0 and the resolved style is a button,
        ' drop-down or edit button.
        Return CInt(Me.ButtonDisplayStyle) = 0 AndAlso (Me.IsColumnStyleButton OrElse Me.IsColumnStyleDropDown OrElse Me.IsColumnStyleEditButton)
    End Function

    Friend ReadOnly Property OverallOrigin() As Integer
        Get
            ' Hidden columns report 0.
            If Me.Hidden Then
                Return 0
            End If

            Dim origin As Integer = Me._relativeOrigin

            ' Columns in an exclusive region are positioned relative to that region alone; others
            ' add the band's origin.
            If Me.Header.ExclusiveColScrollRegion Is Nothing Then
                origin += Me._band.GetOrigin()
            End If

            Return origin
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder()

        ' Keyless columns show "Column#" and their index; hidden headers add a suffix.
        If Me.Key Is Nothing OrElse Me.Key.Length = 0 Then
            sb.Append("Column#")
            sb.Append(Me.Index)
        Else
            sb.Append(Me.Key)
        End If

        If Me.Header.Hidden Then
            sb.Append(" [hidden]")
        End If

        Return sb.ToString()
    End Function

    Friend Property TempSortIndicator() As Infragistics.Win.UltraWinGrid.SortIndicator
        Get
            Return Me._tempSortIndicator
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.SortIndicator)
            Me._tempSortIndicator = Value
        End Set
    End Property

    ''' <summary>
    ''' Handles a header click, returning True when it was handled here and False when the caller
    ''' should handle it.
    ''' </summary>
    Friend Function HandleHeaderClick() As Boolean
        ' A sorted group-by column always toggles direction, whatever the header click action.
        If CInt(Me._sortIndicator) <> 0 AndAlso Me.IsGroupByColumn Then
            Me.ToggleSortIndicator()
            Return True
        End If

        Dim clearOthers As Boolean = True

        Select Case Me._band.HeaderClickActionResolved
            Case HeaderClickAction.SortMulti
                ' In multi-column sort, holding Shift keeps the other sorted columns.
                If (Control.ModifierKeys And Keys.Shift) <> Keys.None Then
                    clearOthers = False
                End If

                ' A disabled sort indicator takes the click without sorting.
                If Me.Header.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled Then
                    Return True
                End If

            Case HeaderClickAction.SortSingle
                If Me.Header.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled Then
                    Return True
                End If

            ' Other header click actions are left to the caller.
            Case Else
                Return False
        End Select

        Dim newSortIndicator As Infragistics.Win.UltraWinGrid.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None

        ' Cycle: None to Ascending, Ascending to Descending, and Descending back to Ascending at
        ' run time or to None in design mode.
        Select Case Me._header.SortIndicator
            Case Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                newSortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending

            Case Infragistics.Win.UltraWinGrid.SortIndicator.None
                newSortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            Case Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                If Me.Layout.Grid.DesignMode Then
                    newSortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                Else
                    newSortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                End If
        End Select

        Me._band.SortColumnFromHeaderClick(Me, newSortIndicator, clearOthers)
        Return True
    End Function

#Region "Serialization code"

    ''' <summary>
    ''' Writes only settings that differ from their defaults, plus the binding state, into the
    ''' stream.
    ''' </summary>
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' The assembly name is written into the stream explicitly.
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        If Me.ShouldSerializeCellActivation() Then
            SerializationUtils.SerializeProperty(info, "CellActivation", Me.CellActivation)
        End If

        If Me.ShouldSerializeAutoEdit() Then
            SerializationUtils.SerializeProperty(info, "AutoEdit", Me.AutoEdit)
        End If

        If Me.ShouldSerializeAutoSizeEdit() Then
            SerializationUtils.SerializeProperty(info, "AutoSizeEdit", Me.AutoSizeEdit)
        End If

        If Me.ShouldSerializeButtonDisplayStyle() Then
            SerializationUtils.SerializeProperty(info, "ButtonDisplayStyle", Me.ButtonDisplayStyle)
        End If

        If Me.ShouldSerializeCase() Then
            SerializationUtils.SerializeProperty(info, "Case", Me.Case)
        End If

        If Me.ShouldSerializeCellAppearance() Then
            SerializationUtils.SerializeProperty(info, "CellAppearanceHolder", Me._cellAppearanceHolder)
        End If

        If Me.ShouldSerializeCellMultiLine() Then
            SerializationUtils.SerializeProperty(info, "CellMultiLine", Me.CellMultiLine)
        End If

        If Me.ShouldSerializeColSpan() Then
            SerializationUtils.SerializeProperty(info, "ColSpan", Me.ColSpan)
        End If

        ' Data types are stored by full name and looked up again by name when read.
        If Me.ShouldSerializeDataType() Then
            SerializationUtils.SerializeProperty(info, "DataType", Me.DataType.FullName)
        End If

        If Me.ShouldSerializeFieldLen() Then
            SerializationUtils.SerializeProperty(info, "FieldLen", Me.FieldLen)
        End If

        If Me.ShouldSerializeHeader() Then
            SerializationUtils.SerializeProperty(info, "Header", Me.Header)
        End If

        If Me.ShouldSerializeHidden() Then
            SerializationUtils.SerializeProperty(info, "Hidden", Me._hidden)
        End If

        If Me.ShouldSerializeHiddenWhenGroupBy() Then
            SerializationUtils.SerializeProperty(info, "HiddenWhenGroupBy", Me.HiddenWhenGroupBy)
        End If

        ' Bound columns always write their key, which is the data property name.
        If Me.IsBound OrElse Me.ShouldSerializeKey() Then
            SerializationUtils.SerializeProperty(info, "Key", Me.Key)
        End If

        MyBase.SerializeTag(info)

        If Me.ShouldSerializeLevel() Then
            SerializationUtils.SerializeProperty(info, "Level", Me.Level)
        End If

        If Me.ShouldSerializeLockedWidth() Then
            SerializationUtils.SerializeProperty(info, "LockedWidth", Me.LockedWidth)
        End If

        If Me.ShouldSerializeMaskClipMode() Then
            SerializationUtils.SerializeProperty(info, "MaskClipMode", Me.MaskClipMode)
        End If

        If Me.ShouldSerializeMaskDataMode() Then
            SerializationUtils.SerializeProperty(info, "MaskDataMode", Me.MaskDataMode)
        End If

        If Me.ShouldSerializeMaskDisplayMode() Then
            SerializationUtils.SerializeProperty(info, "MaskDisplayMode", Me.MaskDisplayMode)
        End If

        If Me.ShouldSerializeMaskInput() Then
            SerializationUtils.SerializeProperty(info, "MaskInput", Me.MaskInput)
        End If

        If Me.ShouldSerializeMinWidth() Then
            SerializationUtils.SerializeProperty(info, "MinWidth", Me.MinWidth)
        End If

        If Me.ShouldSerializeMaxWidth() Then
            SerializationUtils.SerializeProperty(info, "MaxWidth", Me.MaxWidth)
        End If

        If Me.ShouldSerializeNullable() Then
            SerializationUtils.SerializeProperty(info, "Nullable", Me.Nullable)
        End If

        If Me.ShouldSerializePromptChar() Then
            SerializationUtils.SerializeProperty(info, "PromptChar", Me.PromptChar)
        End If

        If Me.ShouldSerializeProportionalResize() Then
            SerializationUtils.SerializeProperty(info, "ProportionalResize", Me.ProportionalResize)
        End If

        If Me.ShouldSerializeStyle() Then
            SerializationUtils.SerializeProperty(info, "Style", Me.Style)
        End If

        If Me.ShouldSerializeTabStop() Then
            SerializationUtils.SerializeProperty(info, "TabStop", Me.TabStop)
        End If

        If Me.ShouldSerializeAllowRowFiltering() Then
            SerializationUtils.SerializeProperty(info, "AllowRowFiltering", Me.AllowRowFiltering)
        End If

        If Me.ShouldSerializeAllowRowSummaries() Then
            SerializationUtils.SerializeProperty(info, "AllowRowSummaries", Me.AllowRowSummaries)
        End If

        If Me.ShouldSerializeValueList() Then
            ' Drop-down controls are saved by control name, layout value lists by internal ID, and
            ' other value lists as whole objects.
            If TypeOf Me._valueList Is UltraDropDown Then
                Dim dropDown As UltraDropDown = DirectCast(Me._valueList, UltraDropDown)
                SerializationUtils.SerializeProperty(info, "ValueListControl", dropDown.Name)
            ElseIf TypeOf Me._valueList Is ValueList Then
                Dim vl As ValueList = DirectCast(Me._valueList, ValueList)

                If vl.InternalID = 0 OrElse Me._band Is Nothing OrElse Me._band.Layout Is Nothing OrElse Not Me._band.Layout.ValueLists.Contains(vl) Then
                    SerializationUtils.SerializeProperty(info, "ValueList", vl)
                Else
                    SerializationUtils.SerializeProperty(info, "ValueListId", vl.InternalID)
                End If
            ElseIf Me._valueList Is Nothing Then
                If Me._valueListInternalID <> 0 Then
                    SerializationUtils.SerializeProperty(info, "ValueListId", Me._valueListInternalID)
                ElseIf Me._valueListKey IsNot Nothing Then
                    SerializationUtils.SerializeProperty(info, "ValueListControl", Me._valueListKey)
                End If
            End If
        End If

        If Me.ShouldSerializeVertScrollBar() Then
            SerializationUtils.SerializeProperty(info, "VertScrollBar", Me.VertScrollBar)
        End If

        If Me.ShouldSerializeWidth() Then
            SerializationUtils.SerializeProperty(info, "Width", Me.Width)
        End If

        If Me.ShouldSerializeFormat() Then
            SerializationUtils.SerializeProperty(info, "Format", Me._format)
        End If

        If Me.ShouldSerializeAllowGroupBy() Then
            SerializationUtils.SerializeProperty(info, "AllowGroupBy", Me._allowGroupBy)
        End If

        ' Unbound columns save their relative position, and every column saves IsBound.
        If Not Me.IsBound Then
            SerializationUtils.SerializeProperty(info, "UnboundRelativePosition", Me.UnboundRelativePosition)
        End If

        SerializationUtils.SerializeProperty(info, "IsBound", Me.IsBound)

        If Me.ShouldSerializeMaskLiteralsAppearance() Then
            ' The entry name keeps its existing spelling, and the streaming constructor reads the
            ' same spelling; changing only one side would lose this appearance on load.
            SerializationUtils.SerializeProperty(info, "MaskListeralsAppearanceHolder", Me._maskLiteralsAppearanceHolder)
        End If

        If Me.ShouldSerializeCellButtonAppearance() Then
            SerializationUtils.SerializeProperty(info, "CellButtonAppearanceHolder", Me._cellButtonAppearanceHolder)
        End If

        If Me.ShouldSerializeMinValue() Then
            SerializationUtils.SerializeObjectProperty(info, "MinValue", Me._minValue)
        End If

        If Me.ShouldSerializeMaxValue() Then
            SerializationUtils.SerializeObjectProperty(info, "MaxValue", Me._maxValue)
        End If

        ' Only a resolved editor control is saved, by its name.
        If Me.ShouldSerializeEditorControl() Then
            Dim editorControl As Control = Me.EditorControl
            SerializationUtils.SerializeProperty(info, "EditorControlName", editorControl.Name)
        End If
    End Sub

    ''' <summary>
    ''' Constructor used during deserialization.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New()

        ' Defaults are set first, and the band stays Nothing, so setters below take their
        ' no-layout paths.
        Me.Reset()
        Me._band = Nothing

        Dim entry As SerializationEntry
        Dim typeName As String
        Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()

        ' Entries are applied in stream order; some go through property setters, which validate
        ' and notify, and some are written straight to fields.
        While enumerator.MoveNext()
            entry = enumerator.Current

            Select Case entry.Name
                Case "CellAppearanceHolder"
                    ' Restored holders are not hooked to SubObjectPropChangeHandler here.
                    Me._cellAppearanceHolder = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)

                Case "CellButtonAppearanceHolder"
                    Me._cellButtonAppearanceHolder = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)

                Case "Format"
                    Me._format = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(String), Me._format), String)

                Case "CellActivation"
                    Me.CellActivation = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Activation), Me.CellActivation), Activation)

                Case "AutoEdit"
                    Me.AutoEdit = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me.AutoEdit), Boolean)

                Case "AutoSizeEdit"
                    Me.AutoSizeEdit = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.AutoSizeEdit), DefaultableBoolean)

                Case "ButtonDisplayStyle"
                    Me.ButtonDisplayStyle = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Infragistics.Win.UltraWinGrid.ButtonDisplayStyle), Me.ButtonDisplayStyle), Infragistics.Win.UltraWinGrid.ButtonDisplayStyle)

                Case "Case"
                    Me.Case = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Infragistics.Win.UltraWinGrid.Case), Me.Case), Infragistics.Win.UltraWinGrid.Case)

                Case "CellMultiLine"
                    Me.CellMultiLine = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.CellMultiLine), DefaultableBoolean)

                Case "ColSpan"
                    Me.ColSpan = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Short), Me.ColSpan), Short)

                Case "DataType"
                    typeName = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(String), Nothing), String)

                    ' The type is first resolved by name alone, then searched for in every loaded
                    ' assembly; an unknown name leaves the data type Nothing.
                    If typeName IsNot Nothing AndAlso Not Me.IsBound Then
                        Me._dataType = System.Type.GetType(typeName)

                        If Me._dataType Is Nothing Then
                            For Each asm As System.Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                                Me._dataType = asm.GetType(typeName)

                                If Me._dataType IsNot Nothing Then
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Case "FieldLen"
                    Me.FieldLen = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me.FieldLen), Integer)

                Case "Header"
                    ' The header is restored directly, unhooked, and keeps no back-reference to
                    ' this column until one is set.
                    Me._header = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(ColumnHeader), Nothing), ColumnHeader)

                Case "Hidden"
                    Me.Hidden = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me.Hidden), Boolean)

                Case "HiddenWhenGroupBy"
                    Me.HiddenWhenGroupBy = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.HiddenWhenGroupBy), DefaultableBoolean)

                ' The Key setter's bound-column check needs a band, so it never throws here.
                Case "Key"
                    Me.Key = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(String), Me.Key), String)

                Case "Level"
                    Me._level = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me._level), Integer)

                Case "LockedWidth"
                    Me.LockedWidth = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me.LockedWidth), Boolean)

                Case "MaskClipMode"
                    Me.MaskClipMode = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(MaskMode), Me.MaskClipMode), MaskMode)

                Case "MaskDataMode"
                    Me.MaskDataMode = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(MaskMode), Me.MaskDataMode), MaskMode)

                Case "MaskDisplayMode"
                    Me.MaskDisplayMode = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(MaskMode), Me.MaskDisplayMode), MaskMode)

                Case "MaskInput"
                    Me.MaskInput = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(String), Me.MaskInput), String)

                ' Older MinDate and MaxDate entries load into the same fields as MinValue and
                ' MaxValue.
                Case "MaxDate"
                    Me._maxValue = SerializationUtils.DeserializeObjectProperty(entry)

                Case "MinWidth"
                    Me.MinWidth = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me.MinWidth), Integer)

                Case "MaxWidth"
                    Me.MaxWidth = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me.MaxWidth), Integer)

                Case "MinDate"
                    Me._minValue = SerializationUtils.DeserializeObjectProperty(entry)

                Case "Nullable"
                    Me.Nullable = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Infragistics.Win.UltraWinGrid.Nullable), Me.Nullable), Infragistics.Win.UltraWinGrid.Nullable)

                Case "PromptChar"
                    Me.PromptChar = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Char), Me.PromptChar), Char)

                Case "ProportionalResize"
                    Me.ProportionalResize = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me.ProportionalResize), Boolean)

                Case "Style"
                    Me.Style = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(ColumnStyle), Me.Style), ColumnStyle)

                Case "TabStop"
                    Me._tabStop = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me._tabStop), Boolean)

                Case "Tag"
                    MyBase.DeserializeTag(entry)

                Case "ValueList"
                    ' An embedded value list goes through the setter, which needs no layout and
                    ' hooks change events.
                    Me.ValueList = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(ValueList), Nothing), ValueList)

                Case "ValueListControl"
                    ' Control names and IDs are stored as pending links and resolved on first
                    ' ValueList access.
                    Me._valueListKey = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(String), Me._valueListKey), String)

                Case "ValueListId"
                    Me._valueListInternalID = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me._valueListInternalID), Integer)

                Case "VertScrollBar"
                    Me.VertScrollBar = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me.VertScrollBar), Boolean)

                Case "Width"
                    ' With no band, the Width setter stores the raw value without clamping or
                    ' events.
                    Me.Width = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me.Width), Integer)

                Case "AllowGroupBy"
                    Me._allowGroupBy = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me._allowGroupBy), DefaultableBoolean)

                Case "UnboundRelativePosition"
                    Me._unboundRelativePosition = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Integer), Me._unboundRelativePosition), Integer)

                Case "IsBound"
                    Me._isBound = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Boolean), Me._isBound), Boolean)

                Case "MaskListeralsAppearanceHolder"
                    Me._maskLiteralsAppearanceHolder = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)

                Case "MinValue"
                    Me._minValue = SerializationUtils.DeserializeObjectProperty(entry)

                Case "MaxValue"
                    Me._maxValue = SerializationUtils.DeserializeObjectProperty(entry)

                Case "AllowRowFiltering"
                    Me._allowRowFiltering = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me._allowRowFiltering), DefaultableBoolean)

                Case "AllowRowSummaries"
                    Me._allowRowSummaries = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(Infragistics.Win.UltraWinGrid.AllowRowSummaries), Me._allowRowSummaries), Infragistics.Win.UltraWinGrid.AllowRowSummaries)

                ' Stored as a name and resolved by the EditorControl getter later.
                Case "EditorControlName"
                    Me._editorControlName = DirectCast(SerializationUtils.DeserializeProperty(entry, GetType(String), Me._editorControlName), String)
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Copies settings from another column, keeping this column's binding state in the display and
    ''' print layouts and keeping its data type when it was bound.
    ''' </summary>
    Friend Sub CopyFrom(ByVal columnFrom As UltraGridColumn, ByVal propertiesToCopy As PropertyCategories)
        Dim origDataType As System.Type = Me._dataType
        Dim origIsBound As Boolean = Me._isBound

        Me.CopyMiscProperties(columnFrom)

        If Me.Band IsNot Nothing AndAlso Me.Band.Layout IsNot Nothing Then
            If Me.Band.Layout.IsDisplayLayout OrElse Me.Band.Layout.IsPrintLayout Then
                Me._isBound = origIsBound
            End If
        End If

        If origIsBound Then
            Me._dataType = origDataType
        End If

        ' Width state is copied raw, and any pending linked width is dropped.
        Me._hasWidthSetValue = columnFrom.HasWidthSet
        Me._widthValue = columnFrom._widthValue
        Me._relativeOrigin = columnFrom.RelativeOrigin
        Me.Format = columnFrom._format
        Me._pendingWidth = 0

        Dim ensuredAppearance As AppearanceBase

        ' Reading the property ensures a holder exists before copying; when the source has no
        ' appearance, ours is reset.
        If columnFrom._cellAppearanceHolder IsNot Nothing AndAlso columnFrom._cellAppearanceHolder.HasAppearance Then
            ensuredAppearance = Me.CellAppearance
            Me._cellAppearanceHolder.InitializeFrom(columnFrom._cellAppearanceHolder)
        ElseIf Me._cellAppearanceHolder IsNot Nothing AndAlso Me._cellAppearanceHolder.HasAppearance Then
            Me._cellAppearanceHolder.Reset()
        End If

        If columnFrom._cellButtonAppearanceHolder IsNot Nothing AndAlso columnFrom._cellButtonAppearanceHolder.HasAppearance Then
            ensuredAppearance = Me.CellButtonAppearance
            Me._cellButtonAppearanceHolder.InitializeFrom(columnFrom._cellButtonAppearanceHolder)
        ElseIf Me._cellButtonAppearanceHolder IsNot Nothing AndAlso Me._cellButtonAppearanceHolder.HasAppearance Then
            Me._cellButtonAppearanceHolder.Reset()
        End If

        If columnFrom._maskLiteralsAppearanceHolder IsNot Nothing AndAlso columnFrom._maskLiteralsAppearanceHolder.HasAppearance Then
            ensuredAppearance = Me.MaskLiteralsAppearance
            Me._maskLiteralsAppearanceHolder.InitializeFrom(columnFrom._maskLiteralsAppearanceHolder)
        ElseIf Me._maskLiteralsAppearanceHolder IsNot Nothing AndAlso Me._maskLiteralsAppearanceHolder.HasAppearance Then
            Me._maskLiteralsAppearanceHolder.Reset()
        End If

        ' The header copy obeys the same property categories.
        Me.Header.CopyFrom(columnFrom.Header, propertiesToCopy)

        ' copy over valuelist information.
        '
        If (propertiesToCopy And PropertyCategories.ValueLists) <> 0 Then
            ' Unresolved links are copied as links.
            If columnFrom._valueList Is Nothing Then
                Me._valueListInternalID = columnFrom._valueListInternalID
                Me._valueListKey = columnFrom._valueListKey
                Me._valueList = Nothing
            ElseIf TypeOf columnFrom._valueList Is UltraDropDown Then
                Me._valueList = columnFrom._valueList
            ElseIf TypeOf columnFrom._valueList Is UltraCombo Then
                Me._valueList = columnFrom._valueList
            ElseIf TypeOf columnFrom._valueList Is ValueList Then
                ' Clone the value list only if it's not in this layout's value lists collection.
                '
                Dim valList As ValueList = DirectCast(columnFrom._valueList, ValueList)

                ' A ValueList from this layout's collection is shared; any other is cloned through
                ' serialization, and if cloning fails the original is shared.
                If valList.InternalID = 0 OrElse _
                    Me._band Is Nothing OrElse _
                    Me._band.Layout Is Nothing OrElse _
                    Not Me._band.Layout.ValueLists.Contains(valList) Then

                    Try
                        Me.ValueList = DirectCast(DisposableObject.CloneSerializableObject(DirectCast(valList, ISerializable), New Infragistics.Win.UltraWinGrid.Serialization.Binder()), ValueList)
                    Catch ex As Exception
                        Me.ValueList = valList
                    End Try
                Else
                    Me.ValueList = valList
                End If
            End If
        End If

        ' The mask is set without the setter, so the parsed mask is cleared by hand.
        Me._maskInput = columnFrom.MaskInput
        Me.InvalidateParsedMask()

        ' The tag is copied only when the source would persist it.
        If columnFrom.ShouldSerializeTag() Then
            Me.tagValue = columnFrom.Tag
        End If

        ' Editor references are shared, and marking the editor dirty makes this column resolve its
        ' editor again.
        Me._editor = columnFrom._editor
        Me._editorControl = columnFrom._editorControl
        Me._editorControlName = columnFrom._editorControlName
        Me._minValue = columnFrom._minValue
        Me._maxValue = columnFrom._maxValue
        Me._editorDirty = True
    End Sub

#End Region 'Serialization code

    Friend Function CloneColumn() As Object
        ' Same shallow clone as CreateMovingClone but without a position-change kind; a clone
        ' cannot be cloned again.
        If Me._cloneData IsNot Nothing Then
            Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_101"))
        End If

        Dim newColumn As UltraGridColumn = DirectCast(MyBase.MemberwiseClone(), UltraGridColumn)
        newColumn._editorOwnerInfo = Nothing
        newColumn._header = Me.Header.CloneHeader()
        newColumn._cloneData = New ColumnCloneState()
        newColumn.CloneData.colInit = Me
        newColumn.CloneData.colWidth = Me.Width
        newColumn.CloneData.colVisiblePos = Me.Header.VisiblePosition
        newColumn.CloneData.colGroup = Me.Group
        newColumn.CloneData.colLevel = Me.Level
        Return newColumn
    End Function

    ''' <summary>
    ''' Copies the remaining settings, mostly straight into fields without notifications.
    ''' </summary>
    Private Sub CopyMiscProperties(ByVal columnFrom As UltraGridColumn)
        Me._fieldLen = columnFrom._fieldLen
        Me._minWidth = columnFrom._minWidth
        Me._maxWidth = columnFrom._maxWidth

        ' A level change alone is notified.
        If Me._level <> columnFrom.Level Then
            Me._level = columnFrom.Level
            Me.NotifyPropChange(PropertyIds.Level)
        End If

        Me._colSpan = columnFrom.ColSpan
        Me._promptChar = columnFrom.PromptChar
        Me._dataType = columnFrom.DataType
        Me._style = columnFrom.Style
        Me._autoSizeEdit = columnFrom.AutoSizeEdit
        Me._cellActivation = columnFrom.CellActivation
        Me.Case = columnFrom.Case
        Me._maskClipMode = columnFrom.MaskClipMode
        Me._maskDataMode = columnFrom.MaskDataMode
        Me._maskDisplayMode = columnFrom.MaskDisplayMode
        Me._nullable = columnFrom.Nullable
        ' The sort indicator goes through the internal setter, which rebuilds the band's sort.
        Me.SetSortIndicatorInternal(columnFrom.SortIndicator)
        Me._tabStop = columnFrom.TabStop
        Me._cellMultiLine = columnFrom.CellMultiLine
        Me._buttonDisplayStyle = columnFrom.ButtonDisplayStyle
        Me._autoEdit = columnFrom.AutoEdit
        Me._proportionalResize = columnFrom.ProportionalResize
        Me._hidden = columnFrom._hidden
        Me._hiddenWhenGroupBy = columnFrom.HiddenWhenGroupBy
        Me.LockedWidth = columnFrom.LockedWidth
        Me._vertScrollBar = columnFrom.VertScrollBar
        Me._isBound = columnFrom.IsBound
        ' Group-by state is copied raw, with no sorting side effects.
        Me.SetIsGroupByRaw(columnFrom._isGroupByColumn)
        Me._allowGroupBy = columnFrom._allowGroupBy
        Me._groupByEvaluator = columnFrom._groupByEvaluator
        Me._nullText = columnFrom._nullText
        Me._allowRowFiltering = columnFrom._allowRowFiltering
        Me._allowRowSummaries = columnFrom._allowRowSummaries
    End Sub

    ''' <summary>
    ''' Searches the grid's form for a drop-down control with this name; a missing grid or form, or
    ''' any error, gives Nothing.
    ''' </summary>
    Private Function FindValueList(ByVal key As String) As UltraDropDown
        Dim dropDown As UltraDropDown = Nothing

        Try
            Dim parentForm As Form = Me._band.Layout.Grid.FindForm()
            dropDown = Me.SearchChildrenByKey(parentForm.Controls, key)
        Catch ex As Exception
        End Try

        Return dropDown
    End Function

    ''' <summary>
    ''' Depth-first search of the control tree with a case-sensitive name match, stopping at the
    ''' first hit.
    ''' </summary>
    Private Function SearchChildrenByKey(ByVal top As Control.ControlCollection, ByVal key As String) As UltraDropDown
        If top Is Nothing Then
            Return Nothing
        End If

        Dim dropDown As UltraDropDown = Nothing

        For Each c As Control In top
            If TypeOf c Is UltraDropDown AndAlso c.Name.Equals(key) Then
                Return DirectCast(c, UltraDropDown)
            End If

            If c.Controls.Count > 0 Then
                dropDown = Me.SearchChildrenByKey(c.Controls, key)

                If dropDown IsNot Nothing Then
                    Exit For
                End If
            End If
        Next

        Return dropDown
    End Function

    Private ReadOnly Property UnboundRelativePosition() As Integer
        Get
            ' Bound columns report -1.
            If Me.IsBound Then
                Return -1
            End If

            If Me._band Is Nothing Then
                Return Me._unboundRelativePosition
            End If

            ' With a band, the position is recomputed from the index and the bound-column count,
            ' then cached; for example index 7 with 5 bound columns gives 2.
            Me._unboundRelativePosition = Me.Index - Me._band.Columns.BoundColumnsCount
            Return Me._unboundRelativePosition
        End Get
    End Property

#Region "Editor"

    Friend ReadOnly Property EditorOwnerInfo() As EditorOwnerContext
        Get
            ' Created lazily; clones start with Nothing and so get their own.
            If Me._editorOwnerInfo Is Nothing Then
                Me._editorOwnerInfo = New EditorOwnerContext(Me)
            End If

            Return Me._editorOwnerInfo
        End Get
    End Property

    Friend Function GetOrCreateComboEditor() As EditorWithCombo
        ' One combo editor per column, disposed in OnDispose.
        If Me._comboEditor Is Nothing Then
            Me._comboEditor = New EditorWithCombo()
        End If

        Return Me._comboEditor
    End Function

    ''' <summary>
    ''' Chooses a default editor from the resolved style and then from the value list, mask and data
    ''' type.
    ''' </summary>
    Private Function CreateDefaultEditor() As EmbeddableEditorBase
        Dim dataType As System.Type = Me.DataType
        Dim style As ColumnStyle = Me.StyleResolved

        ' An Edit style that was only derived, not set, is treated as unset so the data type
        ' decides; for example an unset Decimal column falls through to the text editor.
        If CInt(Me._style) = 0 AndAlso ColumnStyle.Edit = style Then
            style = ColumnStyle.Default
        End If

        Dim editor As EmbeddableEditorBase = Nothing

        Select Case style
            Case ColumnStyle.Edit, ColumnStyle.EditButton
                Dim textEditor As EmbeddableEditorBase

                ' Edit styles use the masked editor only for single-line cells that have a mask.
                If Not Me.HasMask OrElse Me.IsCellMultiLine Then
                    textEditor = Me.Layout.EditorWithText
                Else
                    textEditor = Me.Layout.EditorWithMask
                End If

                editor = textEditor

            Case ColumnStyle.TriStateCheckBox
                editor = Me.Layout.CheckEditorTriState

            Case ColumnStyle.CheckBox
                editor = Me.Layout.CheckEditor

            Case ColumnStyle.DropDownCalendar
                editor = Me.Layout.DateTimeEditor

            ' Styles not listed here, such as the drop-down styles, fall through to the
            ' data-driven choice below.
            Case ColumnStyle.Default
        End Select

        If editor IsNot Nothing Then
            Return editor
        End If

        ' Data-driven choice: value list combo, then mask, then String, Boolean, DateTime and
        ' Color editors, with the text editor for anything else.
        If Me.ValueList IsNot Nothing Then
            editor = Me.GetOrCreateComboEditor()
        ElseIf Me.HasMask Then
            editor = Me.Layout.EditorWithMask
        ElseIf GetType(String) Is dataType Then
            editor = Me.Layout.EditorWithText
        ElseIf GetType(Boolean) Is dataType Then
            editor = Me.Layout.CheckEditor
        ElseIf GetType(DateTime) Is dataType Then
            editor = Me.Layout.DateTimeEditor
        ElseIf GetType(Color) Is dataType Then
            editor = Me.Layout.ColorPickerEditor
        Else
            editor = Me.Layout.EditorWithText
        End If

        Return editor
    End Function

    ''' <summary>
    ''' Forces the next Editor read to resolve again and refreshes cells, since their child elements
    ''' depend on the editor.
    ''' </summary>
    Friend Sub MarkEditorDirty()
        Me._editorDirty = True

        If Me.Layout IsNot Nothing Then
            Me.Layout.IncrementCellChildElementsVersion()
            Me.Layout.RefreshLayout()
        End If
    End Sub

    Friend Function CanUseEditor(ByVal editor As EmbeddableEditorBase) As Boolean
        ' Without a band and layout any editor is accepted, as during construction and
        ' deserialization.
        If Me.Band Is Nothing OrElse Me.Band.Layout Is Nothing Then
            Return True
        End If

        ' Otherwise the editor must render the data type; Nothing is refused.
        If editor IsNot Nothing AndAlso editor.CanRenderType(Me.DataType) Then
            Return True
        End If

        Return False
    End Function

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Editor() As EmbeddableEditorBase
        Get
            ' An explicitly assigned editor always wins.
            If Me._editor IsNot Nothing Then
                Return Me._editor
            End If

            ' The resolved editor is cached until marked dirty; a compatible editor control's
            ' editor is preferred over the default.
            If Me._resolvedEditor Is Nothing OrElse Me._editorDirty Then
                Dim provider As IProvidesEmbeddableEditor = TryCast(Me.EditorControl, IProvidesEmbeddableEditor)

                If provider IsNot Nothing AndAlso Me.CanUseEditor(provider.Editor) Then
                    Me._resolvedEditor = provider.Editor
                Else
                    Me._resolvedEditor = Me.CreateDefaultEditor()
                End If

                Me._editorDirty = False
            End If

            Return Me._resolvedEditor
        End Get
        Set(ByVal Value As EmbeddableEditorBase)
            If Me._editor IsNot Value Then
                Dim currentEditor As EmbeddableEditorBase
                Dim exitEditMode As Boolean
                Dim grid As UltraGrid
                Dim activeCell As UltraGridCell

                ' An incompatible editor is refused.
                If Value IsNot Nothing AndAlso Not Me.CanUseEditor(Value) Then
                    Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_336", New Object() {Value.GetType().Name}), StringResources.GetString("LER_Exception_337"))
                End If

                currentEditor = Me.Editor
                exitEditMode = True

                ' Edit mode is left alone when the effective editor does not change: assigning the
                ' current one, or clearing while the current one is the default.
                If Value IsNot Nothing AndAlso currentEditor Is Value Then
                    exitEditMode = False
                End If

                If Value Is Nothing AndAlso currentEditor Is Me.CreateDefaultEditor() Then
                    exitEditMode = False
                End If

                grid = TryCast(Me.Layout.Grid, UltraGrid)

                If exitEditMode AndAlso grid IsNot Nothing Then
                    activeCell = grid.ActiveCell

                    ' Otherwise the active cell of this column leaves edit mode before the switch.
                    If activeCell IsNot Nothing AndAlso activeCell.IsInEditMode AndAlso activeCell.Column Is Me Then
                        activeCell.ExitEditModeHelper(False, True)
                    End If
                End If

                Me._editor = Value

                ' Cells are refreshed so they use the new editor.
                If Me.Layout IsNot Nothing Then
                    Me.Layout.IncrementCellChildElementsVersion()
                    Me.Layout.RefreshLayout()
                End If
            End If
        End Set
    End Property

    Friend Sub ResetEditor()
        Me.Editor = Nothing
    End Sub

    <LocalizedDescription("LD_UltraGridColumnTypeConverter_P_EditorControl"), _
    TypeConverter(GetType(Infragistics.Win.UltraWinGrid.Design.ColumnEditorControlReferenceConverter))> _
    Public Property EditorControl() As Control
        Get
            ' A name from deserialization is resolved once; a control that lacks an editor, or
            ' whose editor cannot render the data type, is ignored, and the name is dropped either
            ' way.
            If Me._editorControl Is Nothing AndAlso Me._editorControlName IsNot Nothing Then
                Dim control As Control = Me.FindEditorControl(Me._editorControlName, Nothing)

                If TypeOf control Is IProvidesEmbeddableEditor AndAlso Me.CanUseEditor(DirectCast(control, IProvidesEmbeddableEditor).Editor) Then
                    Me._editorControl = control
                End If

                Me._editorControlName = Nothing
            End If

            Return Me._editorControl
        End Get
        Set(ByVal Value As Control)
            If Me._editorControl IsNot Value Then
                ' The control must provide an editor, and that editor must render the column's
                ' data type.
                If Value IsNot Nothing AndAlso Not TypeOf Value Is IProvidesEmbeddableEditor Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_316"), StringResources.GetString("LE_ArgumentException_317"))
                End If

                Dim provider As IProvidesEmbeddableEditor = TryCast(Value, IProvidesEmbeddableEditor)

                If provider IsNot Nothing Then
                    Dim providedEditor As EmbeddableEditorBase = provider.Editor

                    If Not Me.CanUseEditor(providedEditor) Then
                        Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_338", New Object() {provider.GetType().Name}), StringResources.GetString("LER_ArguementException_317"))
                    End If
                End If

                Me._editorControl = Value
                ' The resolved editor depends on the control, so it is marked dirty.
                Me.MarkEditorDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Depth-first search from the grid's form for a control that provides an editor, with a
    ''' case-sensitive name match; errors give Nothing.
    ''' </summary>
    Private Function FindEditorControl(ByVal name As String, ByVal controls As Control.ControlCollection) As Control
        Dim form As Form

        Try
            If controls Is Nothing Then
                form = If(Me._band IsNot Nothing AndAlso Me._band.Layout IsNot Nothing AndAlso Me._band.Layout.Grid IsNot Nothing, Me._band.Layout.Grid.FindForm(), Nothing)

                If form IsNot Nothing Then
                    controls = form.Controls
                End If
            End If

            If controls IsNot Nothing Then
                For Each control As Control In controls
                    If TypeOf control Is IProvidesEmbeddableEditor AndAlso control.Name.Equals(name) Then
                        Return control
                    End If

                    Dim found As Control = Me.FindEditorControl(name, control.Controls)

                    If found IsNot Nothing Then
                        Return found
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    Protected Function ShouldSerializeEditorControl() As Boolean
        ' Only a resolved control counts; a name still waiting to be resolved is not persisted.
        Return Not (Nothing Is Me._editorControl)
    End Function

    Protected Sub ResetEditorControl()
        ' Clears the control without marking the editor dirty.
        Me._editorControl = Nothing
    End Sub

#End Region 'Editor

#Region "IValueListsCollectionProvider implementation"

    Private ReadOnly Property ProviderControl() As Control Implements IValueListsCollectionProvider.Control
        Get
            ' The grid control, or Nothing without a band and layout.
            If Me.Band Is Nothing OrElse Me.Band.Layout Is Nothing Then
                Return Nothing
            End If

            Return Me.Band.Layout.Grid
        End Get
    End Property

    Private ReadOnly Property ProviderValueLists() As ValueListsCollection Implements IValueListsCollectionProvider.ValueLists
        Get
            ' Nothing when the layout has no value lists.
            If Me.Band Is Nothing OrElse Me.Band.Layout Is Nothing OrElse Not Me.Band.Layout.HasValueLists Then
                Return Nothing
            End If

            Return Me.Band.Layout.ValueLists
        End Get
    End Property

#End Region 'IValueListsCollectionProvider implementation

    Friend ReadOnly Property CellChildElementsCacheVersion() As Integer
        Get
            Return Me._cellChildElementsCacheVersion
        End Get
    End Property

    ''' <summary>
    ''' Increments the column's cell child-element cache version by one.
    ''' </summary>
    Friend Sub IncrementChildElementsCacheVersion()
        Me._cellChildElementsCacheVersion += 1
    End Sub

    ''' <summary>
    ''' Box for the cached merge result; a Nothing snapshot means nothing has been saved yet.
    ''' </summary>
    Private NotInheritable Class AppearanceSnapshot
        Friend Data As AppearanceData

        Public Sub New()
        End Sub
    End Class

#Region "UltraGridColumnTypeConverter"

    ''' <summary>
    ''' Lets the designer generate code for a column through the most specific public constructor
    ''' needed, and hides settings that do not apply when the grid is a drop-down.
    ''' </summary>
    Public NotInheritable Class UltraGridColumnTypeConverter
        Inherits ExpandableObjectConverter

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            ' InstanceDescriptor is added to the base conversions.
            If destinationType Is GetType(InstanceDescriptor) Then
                Return True
            End If

            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is Nothing Then
                Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_20"))
            End If

            If destinationType Is GetType(InstanceDescriptor) AndAlso TypeOf value Is UltraGridColumn Then
                Dim column As UltraGridColumn = DirectCast(value, UltraGridColumn)
                Dim ctor As System.Reflection.ConstructorInfo
                ' -1 marks "not sorted" and "not in a group".
                Dim sortIndex As Integer = If(column.Band IsNot Nothing, column.Band.SortedColumns.IndexOf(DirectCast(column, IKeyedSubObject)), -1)
                Dim indexInGroup As Integer = If(column.Group IsNot Nothing, column.Group.Columns.IndexOf(DirectCast(column, IKeyedSubObject)), -1)
                Dim unboundPosition As Integer = column.UnboundRelativePosition
                Dim valueListLink As Object = Nothing
                Dim valueList As IValueList = column.ValueList

                ' A ValueList is linked by internal ID and a drop-down control by name; any other
                ' provider gets no link.
                If TypeOf valueList Is ValueList Then
                    valueListLink = DirectCast(valueList, ValueList).InternalID
                ElseIf TypeOf valueList Is UltraDropDown Then
                    valueListLink = DirectCast(valueList, UltraDropDown).Name
                End If

                ' The constructor is chosen by what must be recorded: group and sort, group only,
                ' sort only, value list, unbound position, or key alone. For example a grouped
                ' column that is not sorted uses the six-argument form.
                If indexInGroup >= 0 AndAlso sortIndex >= 0 Then
                    ctor = GetType(UltraGridColumn).GetConstructor(New System.Type() {GetType(String), GetType(Integer), GetType(Object), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Integer), GetType(SortIndicator), GetType(Boolean)})
                ElseIf indexInGroup >= 0 Then
                    ctor = GetType(UltraGridColumn).GetConstructor(New System.Type() {GetType(String), GetType(Integer), GetType(Object), GetType(Integer), GetType(Integer), GetType(Integer)})
                ElseIf sortIndex >= 0 Then
                    ctor = GetType(UltraGridColumn).GetConstructor(New System.Type() {GetType(String), GetType(Integer), GetType(Object), GetType(Integer), GetType(SortIndicator), GetType(Boolean)})
                ElseIf valueListLink IsNot Nothing Then
                    ctor = GetType(UltraGridColumn).GetConstructor(New System.Type() {GetType(String), GetType(Integer), GetType(Object)})
                ElseIf unboundPosition >= 0 Then
                    ctor = GetType(UltraGridColumn).GetConstructor(New System.Type() {GetType(String), GetType(Integer)})
                Else
                    ctor = GetType(UltraGridColumn).GetConstructor(New System.Type() {GetType(String)})
                End If

                If ctor IsNot Nothing Then
                    ' The final False marks each descriptor as incomplete, so the designer also
                    ' writes the remaining property assignments.
                    If indexInGroup >= 0 AndAlso sortIndex >= 0 Then
                        Return New InstanceDescriptor(ctor, New Object() {column.Key, unboundPosition, valueListLink, column.Group.InternalID, indexInGroup, column.Level, sortIndex, column.SortIndicator, column._isGroupByColumn}, False)
                    End If

                    If indexInGroup >= 0 Then
                        Return New InstanceDescriptor(ctor, New Object() {column.Key, unboundPosition, valueListLink, column.Group.InternalID, indexInGroup, column.Level}, False)
                    End If

                    If sortIndex >= 0 Then
                        Return New InstanceDescriptor(ctor, New Object() {column.Key, unboundPosition, valueListLink, sortIndex, column.SortIndicator, column._isGroupByColumn}, False)
                    End If

                    If valueListLink IsNot Nothing Then
                        Return New InstanceDescriptor(ctor, New Object() {column.Key, unboundPosition, valueListLink}, False)
                    End If

                    If unboundPosition >= 0 Then
                        Return New InstanceDescriptor(ctor, New Object() {column.Key, unboundPosition}, False)
                    End If

                    Return New InstanceDescriptor(ctor, New Object() {column.Key}, False)
                End If
            End If

            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
            ' Columns of drop-down grids lose the properties listed in IsHiddenForDropDown; other
            ' columns keep the full set.
            Dim props As PropertyDescriptorCollection = MyBase.GetProperties(context, value, attributes)
            Dim column As UltraGridColumn = TryCast(value, UltraGridColumn)

            If props IsNot Nothing AndAlso column IsNot Nothing AndAlso column._band IsNot Nothing AndAlso column._band.Layout IsNot Nothing AndAlso TypeOf column._band.Layout.Grid Is UltraDropDownBase Then
                Dim count As Integer = 0

                ' A first pass counts the kept properties so the array can be sized exactly; a
                ' second pass fills it.
                For i As Integer = 0 To props.Count - 1
                    If Not Me.IsHiddenForDropDown(props(i)) Then
                        count += 1
                    End If
                Next i

                Dim filtered(count - 1) As PropertyDescriptor
                Dim index As Integer = 0

                For i As Integer = 0 To props.Count - 1
                    If Not Me.IsHiddenForDropDown(props(i)) Then
                        filtered(index) = props(i)
                        index += 1
                    End If
                Next i

                Return New PropertyDescriptorCollection(filtered)
            End If

            Return props
        End Function

        Private Function IsHiddenForDropDown(ByVal prop As PropertyDescriptor) As Boolean
            ' Matched by display name against a fixed list of editing, mask, range and value list
            ' settings.
            Select Case prop.DisplayName
                Case "AllowGroupBy", "AutoEdit", "AutoSizeEdit", "ButtonDisplayStyle", "CellActivation", _
                    "CellButtonAppearance", "HiddenWhenGroupBy", "MaskClipMode", "MaskDataMode", "MaskDisplayMode", _
                    "MaskInput", "MaskLiteralsAppearance", "MaxDate", "MinDate", "MaxValue", "MinValue", _
                    "Nullable", "PromptChar", "TabStop", "ValueList", "VertScrollBar"
                    Return True
            End Select

            Return False
        End Function

        Public Sub New()
        End Sub
    End Class

#End Region 'UltraGridColumnTypeConverter

End Class
