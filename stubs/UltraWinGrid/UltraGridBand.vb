' Stand-in for the control suite's grid type UltraGridBand, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraGridBand
    Inherits Infragistics.Shared.KeyedSubObjectBase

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
    Public Property BUTTONTURNSDOWN_DEFAULT_REGIONWIDTH As Object
    Public Function BandAutoFitColumns(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property BindingList As Object
    Public Property BindingManager As Object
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
    Public Function ColumnFilters(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function Columns(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property ColumnsVersion As Integer
    Public Function ComputeHeightOfNCardRows(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function ContainsChildBandsToDisplay(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function ConvertVisibleRelation(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property DEFAULT_EXPANSION_INDICATOR_SIZE As Object
    Public Property DEFAULT_GROUPBYINDENT_WIDTH As Object
    Public Property DataMember As Object
    Public Property DefaultMaxBandDepth As Object
    Public Property DefaultRowSelectorWidth As Integer
    Public Property DeletingRow As Object
    Public Function DirtyGridElement() As Object
        Return Nothing
    End Function
    Public Function DirtyGroupByColumnCache() As Object
        Return Nothing
    End Function
    Public Property EXPANSION_INDICATOR_WIDTH As Object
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
    Public Function GetItem(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function GetLastVisibleCol(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function GetOrigin(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function GetRelatedColumn(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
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
    Public Function Groups(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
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
    Public Property HasSummaries As Boolean
    Public Property Header As Object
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
    Public Property HierarchicalLevel As Integer
    Public Property HookIntoList As Object
    Public Property Index As Integer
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
    Public Function InitializeFromBindingManager(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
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
    Public Property IsBoundToIBindingList As Boolean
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
    Public Property Layout As UltraGridLayout
    Public Property LevelCount As Integer
    Public Property List(Optional ByVal a0 As Object = Nothing) As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)
        End Set
    End Property
    Public Property MajorRowHeightVersion As Integer
    Public Property MaxBandDepthAllowed As Object
    Public Property MaxBandDepthDefault As Object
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
    Public Function OrderedHeaders(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property OriginAdjustmentDuringColSynch As Object
    Public Property ParentBand As UltraGridBand
    Public Property ParentColumn As Object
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
    Public Property SelectTypeCellResolved As Object
    Public Property SelectTypeColResolved As Object
    Public Property SelectTypeGroupByRowResolved As Object
    Public Property SelectTypeRowResolved As Object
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
    Public Function SortedColumns(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function Summaries(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property SummaryFooterCaption As String
    Public Property SummaryFooterCaptionVisibleResolved As Object
    Public Property SynchronizedRowHeightVersion As Integer
    Public Property TipStyleCellResolved As Object
    Public Property TipStyleRowConnectorResolved As Object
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
    Public Property WRONG_DATASOURCE_ERROR_TAG As Object
    Public Property descendantIndentationFactor As Object
    Public Property fz As Object
    Public Property gb As Object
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
    Public Function jn(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function kq(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Property CardHeightCompressed As Object



    Public Property [Override] As UltraGridOverride
End Class
