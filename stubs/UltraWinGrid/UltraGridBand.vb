' Stand-in for the control suite's grid type UltraGridBand, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraGridBand
    Inherits Infragistics.Shared.KeyedSubObjectBase

    Private _layout As UltraGridLayout
    Private _parentBand As UltraGridBand
    Private _parentColumn As UltraGridColumn
    Private _bindingManager As BindingManagerBase
    Private _dataMember As String = String.Empty
    Private _columns As ColumnsCollection
    Private _summaries As SummarySettingsCollection
    Private _sortedColumns As SortedColumnsCollection
    Private _groups As GroupsCollection
    Private _columnFilters As ColumnFiltersCollection
    Private _header As BandHeader
    Private _override As UltraGridOverride

    Friend Sub New(ByVal layout As UltraGridLayout, ByVal parentBand As UltraGridBand, ByVal parentColumn As UltraGridColumn)
        Me._layout = layout
        Me._parentBand = parentBand
        Me._parentColumn = parentColumn
    End Sub

    Public ReadOnly Property Layout() As UltraGridLayout
        Get
            Return Me._layout
        End Get
    End Property

    Public ReadOnly Property ParentBand() As UltraGridBand
        Get
            Return Me._parentBand
        End Get
    End Property

    Public ReadOnly Property ParentColumn() As UltraGridColumn
        Get
            Return Me._parentColumn
        End Get
    End Property

    ''' <summary>How many bands lie above this one: 0 for the root band.</summary>
    Public ReadOnly Property HierarchicalLevel() As Integer
        Get
            Return If(Me._parentBand Is Nothing, 0, Me._parentBand.HierarchicalLevel + 1)
        End Get
    End Property

    Public ReadOnly Property Index() As Integer
        Get
            Return If(Me._layout Is Nothing, -1, Me._layout.Bands.IndexOf(Me))
        End Get
    End Property

    Public ReadOnly Property BindingManager() As BindingManagerBase
        Get
            Return Me._bindingManager
        End Get
    End Property

    Public ReadOnly Property DataMember() As String
        Get
            Return Me._dataMember
        End Get
    End Property

    ''' <summary>The list the band's binding manager presents, if it presents one.</summary>
    Friend ReadOnly Property List() As IList
        Get
            Dim manager As CurrencyManager = TryCast(Me._bindingManager, CurrencyManager)
            Return If(manager Is Nothing, Nothing, manager.List)
        End Get
    End Property

    Friend ReadOnly Property BindingList() As System.ComponentModel.IBindingList
        Get
            Return TryCast(Me.List, System.ComponentModel.IBindingList)
        End Get
    End Property

    Friend ReadOnly Property IsBoundToIBindingList() As Boolean
        Get
            Return Me.BindingList IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Columns() As ColumnsCollection
        Get
            If Me._columns Is Nothing Then
                Me._columns = New ColumnsCollection(Me)
            End If
            Return Me._columns
        End Get
    End Property

    Public ReadOnly Property Summaries() As SummarySettingsCollection
        Get
            If Me._summaries Is Nothing Then
                Me._summaries = New SummarySettingsCollection(Me)
            End If
            Return Me._summaries
        End Get
    End Property

    Public ReadOnly Property HasSummaries() As Boolean
        Get
            Return Me._summaries IsNot Nothing AndAlso Me._summaries.Count > 0
        End Get
    End Property

    Public ReadOnly Property SortedColumns() As SortedColumnsCollection
        Get
            If Me._sortedColumns Is Nothing Then
                Me._sortedColumns = New SortedColumnsCollection(Me)
            End If
            Return Me._sortedColumns
        End Get
    End Property

    Public ReadOnly Property Groups() As GroupsCollection
        Get
            If Me._groups Is Nothing Then
                Me._groups = New GroupsCollection(Me)
            End If
            Return Me._groups
        End Get
    End Property

    Public ReadOnly Property ColumnFilters() As ColumnFiltersCollection
        Get
            If Me._columnFilters Is Nothing Then
                Me._columnFilters = New ColumnFiltersCollection(Me)
            End If
            Return Me._columnFilters
        End Get
    End Property

    Public ReadOnly Property Header() As BandHeader
        Get
            If Me._header Is Nothing Then
                Me._header = New BandHeader(Me)
            End If
            Return Me._header
        End Get
    End Property

    Public Property [Override]() As UltraGridOverride
        Get
            Return Me._override
        End Get
        Set(ByVal value As UltraGridOverride)
            Me._override = value
        End Set
    End Property

    ''' <summary>
    ''' Binds the band to a list: every item property becomes a bound column, reusing a column
    ''' that already has the property's name. Columns whose property is gone stay, unbound.
    ''' </summary>
    Friend Sub InitializeFromBindingManager(ByVal bindingManager As BindingManagerBase, ByVal dataMember As String, ByVal chapterBands() As UltraGridBand)
        Me._bindingManager = bindingManager
        Me._dataMember = If(dataMember, String.Empty)
        If bindingManager Is Nothing Then
            Return
        End If
        For Each descriptor As System.ComponentModel.PropertyDescriptor In bindingManager.GetItemProperties()
            Dim column As UltraGridColumn
            If Me.Columns.Exists(descriptor.Name) Then
                column = Me.Columns(descriptor.Name)
            Else
                column = New UltraGridColumn(Me, descriptor.Name)
                Me.Columns.AddColumn(column)
            End If
            column.BindToProperty(descriptor, chapterBands)
        Next
    End Sub

    ''' <summary>The column headers in visible-position order.</summary>
    Friend ReadOnly Property OrderedHeaders() As HeadersCollection
        Get
            Dim headers As New HeadersCollection(Math.Max(1, Me.Columns.Count))
            For Each column As UltraGridColumn In Me.Columns
                headers.AddHeader(column.Header)
            Next
            headers.Sort(New HeaderPositionComparer())
            Return headers
        End Get
    End Property

    Private NotInheritable Class HeaderPositionComparer
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return DirectCast(x, HeaderBase).VisiblePosition.CompareTo(DirectCast(y, HeaderBase).VisiblePosition)
        End Function
    End Class

    ''' <summary>
    ''' The band's left edge in the layout: child bands are indented by descendantIndentationFactor per
    ''' level; the row-selector origin lies after the pre-row area.
    ''' </summary>
    Friend Function GetOrigin(Optional ByVal origin As BandOrigin = BandOrigin.PreRowArea) As Integer
        Dim x As Integer = Me.HierarchicalLevel * descendantIndentationFactor
        If origin <> BandOrigin.PreRowArea Then
            x += Me.PreRowAreaExtent
        End If
        Return x
    End Function

    ''' <summary>Whether the band lies below the given band.</summary>
    Friend Function IsDescendantOfBand(ByVal band As UltraGridBand) As Boolean
        Dim parent As UltraGridBand = Me._parentBand
        While parent IsNot Nothing
            If parent Is band Then
                Return True
            End If
            parent = parent.ParentBand
        End While
        Return False
    End Function

    Public Property ActualColDisplayLevels As Integer

    Public Property AddButtonCaptionResolved As Object

    Public Property AddButtonToolTipText As String

    Public Property AddNewBoxButtonEnabledResolved As Object

    Public Function AddNewRowForTabRepeat() As Object
        Return Nothing
    End Function

    Public Property AddRowGroupByRow As Object

    Public Property AddedRow As Object

    Public Function AdjustAllHeadersExtents(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function AdjustColumnOrigins(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property AllowAddNewResolved As Object

    Public Property AllowColMovingResolved As Object

    Public Property AllowColSizingResolved As Object

    Public Property AllowColSwappingResolved As Object

    Public Property AllowDelete As Object

    Public Property AllowGroupByResolved As Object

    Public Property AllowGroupMovingResolved As Object

    Public Property AllowGroupSwappingResolved As Object

    Public Property AllowRowFilteringResolved As Object

    Public Property AllowRowSummariesResolved As Object

    Public Property AllowUpdateResolved As Object

    Public Function ApplyGroupByValues(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ApplyPropertyFromBandOrLayout(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property AreAnyBandFiltersActive As Object

    Public Property AutoPreviewEnabled As Object

    Public Property AutoPreviewField As Object

    Public Property AutoPreviewIndentation As Object

    Public Property AutoPreviewMaxLines As Object

    Friend Const BUTTONTURNSDOWN_DEFAULT_REGIONWIDTH As Integer = 18

    Public Function BandAutoFitColumns(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property BlockingDeleteAddRow As Object

    Public Property BlockingDeleteRow As Object

    Public Property BorderStyleCardAreaResolved As Object

    Public Property BorderStyleCellResolved As Object

    Public Property BorderStyleHeaderResolved As Object

    Public Property BorderStyleRowResolved As Object

    Public Property BorderStyleSummaryFooterCaptionResolved As Object

    Public Property BorderStyleSummaryFooterResolved As Object

    Public Property BorderStyleSummaryValueResolved As Object

    Public Function BumpHeaderHeightsVersion() As Object
        Return Nothing
    End Function

    Public Function CalcGroupByIndent(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function CardAreaColsForWidth(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property CardAreaMarginsResolved As Object

    Public Function CardAreaWidthForCols(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property CardCaptionHeight As Integer

    Public Property CardHeight As Integer

    Public Function CardHorzAreaMarginsTotal(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property CardLabelHeightDefault As Object

    Public Property CardLabelWidthResolved As Object

    Public Property CardMergedLabelAreaWidth As Integer

    Public Property CardSettings As Object

    Public Property CardSpacingHorizontal As Object

    Public Property CardSpacingResolved As Object

    Public Property CardSpacingVertical As Object

    Public Function CardVertAreaMarginsTotal(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property CardView As Object

    Public Property CardWidthResolved As Object

    Public Property CellClickActionResolved As Object

    Public Property CellMultiLineResolved As Object

    Public Property CellPaddingResolved As Object

    Public Property CellSpacingResolved As Object

    Public Function ClearGroupByColumns() As Object
        Return Nothing
    End Function

    Public Function ClearGroupBySortColDescendantsCache() As Object
        Return Nothing
    End Function

    Public Property ColHeaderLines As Object

    Public Property ColHeadersVisibleResolved As Object

    Public Property ColWidthResolved As Object

    Public Property ColumnsVersion As Integer

    Public Function ComputeHeightOfNCardRows(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ContainsChildBandsToDisplay(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Friend Shared Function ConvertVisibleRelation(ByVal relation As VisibleRelation) As SlotKind
        Select Case relation
            Case VisibleRelation.First
                Return SlotKind.First
            Case VisibleRelation.Last
                Return SlotKind.Last
            Case VisibleRelation.Next
                Return SlotKind.Next
            Case Else
                Return SlotKind.Previous
        End Select
    End Function

    Friend Const DEFAULT_EXPANSION_INDICATOR_SIZE As Integer = 9

    Friend Const DEFAULT_GROUPBYINDENT_WIDTH As Integer = 18

    Friend Const DefaultMaxBandDepth As Integer = 100

    Friend Const DefaultRowSelectorWidth As Integer = 18

    Public Property DeletingRow As Object

    Public Function DirtyGridElement() As Object
        Return Nothing
    End Function

    Public Function DirtyGroupByColumnCache() As Object
        Return Nothing
    End Function

    Friend Const EXPANSION_INDICATOR_WIDTH As Integer = 9

    Public Function EnterAddMode() As Object
        Return Nothing
    End Function

    Public Property Expandable As Object

    Public Property ExpansionIndicatorResolved As Object

    Public Function FrozenHeader(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetCardAreaExtent(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetCardAreaHeightForRowCount(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetColumnFromVisiblePosition(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetColumnHeaderHeight() As Object
        Return Nothing
    End Function

    Public Function GetColumnLevel(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetColumnUsingLevelExt(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetColumnVisiblePosition(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetDefaultRowHeight() As Object
        Return Nothing
    End Function

    Public Function GetExtent(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetFirstVisibleCol(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetGroupHeaderTextHeight() As Object
        Return Nothing
    End Function

    Public Function GetHeaderHeight() As Object
        Return Nothing
    End Function

    Friend Shared Function GetItem(ByVal row As UltraGridRow, ByVal column As UltraGridColumn) As Object
        Return row.GetCellValue(column)
    End Function

    Public Function GetLastVisibleCol(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Friend Function GetRelatedColumn(ByVal column As UltraGridColumn, ByVal kind As SlotKind, ByVal acrossGroups As Boolean) As UltraGridColumn
        Return Me.Header.GetAdjacentColumn(column, kind, acrossGroups)
    End Function

    Public Function GetRowCountForCardAreaHeight(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetTotalHeaderHeight() As Object
        Return Nothing
    End Function

    Public Property GroupByColumnsHiddenResolved As Object

    Public Property GroupByHierarchyVersion As Integer

    Public Property GroupHeaderHeight As Integer

    Public Property GroupHeaderLines As Object

    Public Property GroupsDisplayed As Object

    Public Function HasChildBands() As Object
        Return Nothing
    End Function

    Public Property HasColumnFilters As Boolean

    Public Property HasGroupBySortColumns As Boolean

    Public Property HasGroups As Boolean

    Public Property HasOrderedGroups As Boolean

    Public Property HasOverride As Boolean

    Public Property HasRowSelectors As Boolean

    Public Property HasSiblingBands As Boolean

    Public Property HasSortedColumns As Boolean

    Public Property HeaderClickActionResolved As Object

    Public Function HeaderExtent() As Object
        Return Nothing
    End Function

    Public Function HeaderHeight(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property HeaderVisible As Object

    Public Property Hidden As Boolean

    Public Property HiddenResolved As Object

    Friend Property HookIntoList As Boolean = True

    Public Function IndexOf(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InitAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InitAppearanceHelper(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InitializeFilterDropDown(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InvalidateItemAllRegions() As Object
        Return Nothing
    End Function

    Public Function InvalidateMetrics() As Object
        Return Nothing
    End Function

    Public Property IsAddingNewRow As Boolean

    Public Function IsAncestorOf(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function IsChildBandEx(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property IsDeletingRow As Boolean

    Public Function IsDescendantOfBand(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property IsReadOnly As Boolean
    Public Function IsRootRowsCollectionReallocated() As Object
        Return Nothing
    End Function

    Public Property IsRowHeightDirty As Boolean

    Public Property IsRowSizingFixed As Boolean

    Public Property IsSortedColumnsCollectionCreated As Boolean

    Public Property LevelCount As Integer

    Public Property MajorRowHeightVersion As Integer

    Friend Const MaxBandDepthAllowed As Integer = 100

    Friend Const MaxBandDepthDefault As Integer = 100

    Public Function MergeBandAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function NotifyColumnsChange() As Object
        Return Nothing
    End Function

    Public Property OrderedColumnHeaders As Object

    Public Function OrderedGroupHeaders(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property OriginAdjustmentDuringColSynch As Object

    Public Property PreRowAreaExtent As Integer

    Public Function Reset() As Object
        Return Nothing
    End Function

    Public Function ResolveAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolveAppearanceColors(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolveAppearanceHelper(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolveGridItemAppearanceImpl(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolvedRowExpansionSize() As Object
        Return Nothing
    End Function

    Public Property RowFilterModeResolved As Object

    Public Property RowFiltersVersion As Integer

    Public Property RowHeightResolved As Object

    Public Property RowSelectorExtent As Integer

    Public Property RowSizingAreaResolved As Object

    Public Property RowSizingAutoMaxLinesResolved As Object

    Public Property RowSizingResolved As Object

    Public Property RowSpacingAfterDefault As Object

    Public Property RowSpacingBeforeDefault As Object

    Public Property ScrollTipCol As Object

    Public Property SelectTypeCellResolved As SelectType

    Public Property SelectTypeColResolved As SelectType

    Public Property SelectTypeGroupByRowResolved As Object

    Public Property SelectTypeRowResolved As SelectType

    Public Function SerializedColumnId(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetBlockingAddRow(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetColumnVisiblePosition(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetHeadersDirty(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetRowHeight(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property ShareRowBorders As Object

    Public Function ShouldSerialize() As Object
        Return Nothing
    End Function

    Public Function SizeWidthForUnrestricted(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SortColumn(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SortColumnFromHeaderClick(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property SummaryFooterCaption As String

    Public Property SummaryFooterCaptionVisibleResolved As Object

    Public Property SynchronizedRowHeightVersion As Integer

    Public Property TipStyleCellResolved As Object

    Public Property TipStyleRowConnectorResolved As TipStyle

    Public Property TipStyleScrollResolved As Object

    Public Function VerifyVisible() As Object
        Return Nothing
    End Function

    Public Function VisibleNonHiddenChildBandCount() As Object
        Return Nothing
    End Function

    Public Function VisibleRowsInAllDescendentBands(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Friend Shared ReadOnly WRONG_DATASOURCE_ERROR_TAG As Object = New Object()

    Friend Const descendantIndentationFactor As Integer = 18

    Friend Const gb As Integer = 18

    Public Function hl() As Object
        Return Nothing
    End Function

    Public Function io(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function je(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function jj() As Object
        Return Nothing
    End Function

    Public Function kq(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property CardHeightCompressed As Object

    Public Function [GetMinRowHeight]() As Object
        Return Nothing
    End Function

    Public Function [Initialize](Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function [OnListChanged](Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property [ScrollTipField] As Object

    Public Function [SetOrigin](Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
