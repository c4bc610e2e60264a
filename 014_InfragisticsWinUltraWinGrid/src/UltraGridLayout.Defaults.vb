' Supplies the layout-wide fallback values for many grid behavior and appearance settings, and
' reacts to property-change notifications by invalidating whatever cached state those settings
' feed. Nearly every Default member follows one pattern: if the layout has an override object and
' that override reports the setting as explicitly set through its ShouldSerialize check, the
' override's value wins; otherwise a fixed fallback is returned. A few fallbacks are adjusted by
' the band's card view, the view style, the view style band or the scroll style.
' HandlePropertyChange maps each changed property id to the refresh work it needs: band metric
' invalidation through InvalidateBands, column and row scroll-region resets, a layout refresh, and
' increments of the integer version counters defined here. Those counters only ever grow, one step
' per increment call.
#Region "Imports"

Imports System.ComponentModel

Imports Infragistics.[Shared]
Imports Infragistics.Win

#End Region ' Imports

Partial Public Class UltraGridLayout
    Inherits Infragistics.[Shared].KeyedSubObjectBase

#Region "Member Variables"

#End Region ' Member Variables

#Region "Default Properties"

    ''' <summary>
    ''' The Default members in this region share one precedence rule: an explicitly set value on the
    ''' layout override beats the hard-coded fallback. Browsable(False) keeps them out of the
    ''' property grid, and the Hidden serialization visibility keeps the designer from writing them
    ''' to code. With no override set, this one yields Synchronized.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property AllowColSizingDefault() As AllowColSizing
        Get
            ' AndAlso short-circuits, so the override's ShouldSerialize check runs only when
            ' HasOverride is true; an override whose value was never set falls through to the
            ' fallback.
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowColSizing() Then
                Return Me._layoutOverride.AllowColSizing
            End If
            Return AllowColSizing.Synchronized
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property AllowColSwappingDefault() As AllowColSwapping
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowColSwapping() Then
                Return Me._layoutOverride.AllowColSwapping
            End If
            ' Column swapping is off unless the override turns it on.
            Return AllowColSwapping.NotAllowed
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property AllowDeleteDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowDelete() Then
                Return Me._layoutOverride.AllowDelete
            End If
            Return DefaultableBoolean.[True]
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property AllowGroupMovingDefault() As AllowGroupMoving
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowGroupMoving() Then
                Return Me._layoutOverride.AllowGroupMoving
            End If
            ' Without an override, groups can be moved only within their own band.
            Return AllowGroupMoving.WithinBand
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property AllowGroupSwappingDefault() As AllowGroupSwapping
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowGroupSwapping() Then
                Return Me._layoutOverride.AllowGroupSwapping
            End If
            ' Group swapping is off unless the override turns it on, the same as column swapping.
            Return AllowGroupSwapping.NotAllowed
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property AllowGroupByDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowGroupBy() Then
                Return Me._layoutOverride.AllowGroupBy
            End If
            Return DefaultableBoolean.[True]
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property RowFilterModeDefault() As RowFilterMode
        Get
            ' The view-style check runs before the override check, so when the view style reports
            ' fixed headers the result is always AllRowsInBand. In that case even an explicit
            ' override value of SiblingRowsOnly is ignored. A null ViewStyleImpl skips the check
            ' and the normal precedence applies.
            If Me.ViewStyleImpl IsNot Nothing AndAlso Me.ViewStyleImpl.HasFixedHeaders Then
                Return RowFilterMode.AllRowsInBand
            End If
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowFilterMode() Then
                Return Me._layoutOverride.RowFilterMode
            End If
            Return RowFilterMode.SiblingRowsOnly
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property AllowRowFilteringDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowRowFiltering() Then
                Return Me._layoutOverride.AllowRowFiltering
            End If
            ' Row filtering is off unless the override explicitly enables it.
            Return DefaultableBoolean.[False]
        End Get
    End Property

    Friend ReadOnly Property AllowRowSummariesDefault() As AllowRowSummaries
        Get
            ' This property reads the setting through the Override property rather than the
            ' _layoutOverride field that the other defaults use; the precedence rule is the same.
            If Me.HasOverride AndAlso Me.Override.ShouldSerializeAllowRowSummaries() Then
                Return Me.Override.AllowRowSummaries
            End If
            Return AllowRowSummaries.[False]
        End Get
    End Property

    Friend ReadOnly Property SummaryFooterCaptionVisibleDefault() As Boolean
        Get
            ' The result is True unless all three conditions hold: an override exists, it has
            ' SummaryFooterCaptionVisible set, and that value is DefaultableBoolean.False. For
            ' example, an override set to Default or True still yields True; only an explicit
            ' False hides the caption.
            Return Not Me.HasOverride OrElse Not Me.Override.ShouldSerializeSummaryFooterCaptionVisible() OrElse DefaultableBoolean.[False] <> Me.Override.SummaryFooterCaptionVisible
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property GroupByColumnsHiddenDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeGroupByColumnsHidden() Then
                Return Me._layoutOverride.GroupByColumnsHidden
            End If
            ' Without an override, grouped-by columns are hidden.
            Return DefaultableBoolean.[True]
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property GroupByRowPaddingDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeGroupByRowPadding() Then
                Return Me._layoutOverride.GroupByRowPadding
            End If
            ' Fallback padding for group-by rows is 1, the same as the cell padding fallback
            ' below.
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Removes the group-by columns from all bands.
    ''' </summary>
    Public Sub ClearGroupByColumns()
        ' A layout with no band collection has nothing to clear, so the call returns without doing
        ' anything.
        If Me.Bands Is Nothing Then
            Return
        End If
        ' Each band clears its own group-by columns; this loop only fans the request out to every
        ' band by index.
        For i As Integer = 0 To Me.Bands.Count - 1
            Dim band As UltraGridBand = Me.Bands(i)
            band.ClearGroupByColumns()
        Next i
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property GroupByRowDescriptionMaskDefault() As String
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeGroupByRowDescriptionMask() Then
                Return Me._layoutOverride.GroupByRowDescriptionMask
            End If
            ' The fallback mask comes from the string resources by key, so its text follows the
            ' loaded resources rather than being fixed in this code.
            Return StringResources.GetString("LDR_Layout_mask")
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property AllowUpdateDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeAllowUpdate() Then
                Return Me._layoutOverride.AllowUpdate
            End If
            ' Updating is allowed unless the override says otherwise.
            Return DefaultableBoolean.[True]
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property BorderStyleRowDefault() As UIElementBorderStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleRow() Then
                Return Me._layoutOverride.BorderStyleRow
            End If
            ' Row borders fall back to Solid, as do the summary footer and summary value borders
            ' below.
            Return UIElementBorderStyle.Solid
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property BorderStyleSummaryFooterDefault() As UIElementBorderStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleSummaryFooter() Then
                Return Me._layoutOverride.BorderStyleSummaryFooter
            End If
            Return UIElementBorderStyle.Solid
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property BorderStyleSummaryValueDefault() As UIElementBorderStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleSummaryValue() Then
                Return Me._layoutOverride.BorderStyleSummaryValue
            End If
            Return UIElementBorderStyle.Solid
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property BorderStyleSummaryFooterCaptionDefault() As UIElementBorderStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleSummaryFooterCaption() Then
                Return Me._layoutOverride.BorderStyleSummaryFooterCaption
            End If
            ' The caption border falls back to the summary-value default rather than to a
            ' constant, so it chains two levels. For example, with no caption override but an
            ' override BorderStyleSummaryValue of None, the caption border is None; with neither
            ' set, both are Solid.
            Return Me.BorderStyleSummaryValueDefault
        End Get
    End Property

    ''' <summary>
    ''' Unlike most defaults this takes the band, because the fallback depends on whether that band
    ''' is shown as cards.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend Function BorderStyleCellDefault(ByVal band As UltraGridBand) As UIElementBorderStyle
        ' The override is checked before card view, so an explicit override border applies to
        ' card-view bands as well.
        If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleCell() Then
            Return Me._layoutOverride.BorderStyleCell
        End If
        ' A null band is treated like a non-card band: card-view bands get no cell border by
        ' default, all others get Solid.
        If band IsNot Nothing AndAlso band.CardView Then
            Return UIElementBorderStyle.None
        End If
        Return UIElementBorderStyle.Solid
    End Function

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property BorderStyleCardAreaDefault() As UIElementBorderStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleCardArea() Then
                Return Me._layoutOverride.BorderStyleCardArea
            End If
            ' The card area has no border unless the override sets one.
            Return UIElementBorderStyle.None
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property BorderStyleHeaderDefault() As UIElementBorderStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeBorderStyleHeader() Then
                Return Me._layoutOverride.BorderStyleHeader
            End If
            ' Headers fall back to RaisedSoft rather than Solid, unlike the other border defaults
            ' here.
            Return UIElementBorderStyle.RaisedSoft
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property CellClickActionDefault() As CellClickAction
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeCellClickAction() Then
                Return Me._layoutOverride.CellClickAction
            End If
            ' Without an override, clicking a cell enters edit mode.
            Return CellClickAction.Edit
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property CellMultiLineDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeCellMultiLine() Then
                Return Me._layoutOverride.CellMultiLine
            End If
            ' Cells are single-line unless the override enables multi-line.
            Return DefaultableBoolean.[False]
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property CellPaddingDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeCellPadding() Then
                Return Me._layoutOverride.CellPadding
            End If
            Return 1
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend Function CellSpacingDefault(ByVal band As UltraGridBand) As Integer
        ' As with the cell border, an explicit override spacing wins regardless of card view.
        If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeCellSpacing() Then
            Return Me._layoutOverride.CellSpacing
        End If
        ' Spacing is 0 for a null band or a normal band and 1 only for a card-view band. For
        ' example, BorderStyleCellDefault and CellSpacingDefault for a card band give None and 1,
        ' and for a normal band give Solid and 0.
        If band Is Nothing OrElse Not band.CardView Then
            Return 0
        End If
        Return 1
    End Function

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property CardSpacingDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeCardSpacing() Then
                Return Me._layoutOverride.CardSpacing
            End If
            ' Without an override, cards are 3 apart.
            Return 3
        End Get
    End Property

    Friend ReadOnly Property ColWidthDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeDefaultColWidth() Then
                Return Me._layoutOverride.DefaultColWidth
            End If
            ' Without an override the result is -1 rather than a positive width, so any caller
            ' that uses this as a size has to handle that value. The row height default below
            ' returns -1 the same way.
            Return -1
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property RowHeightDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeDefaultRowHeight() Then
                Return Me._layoutOverride.DefaultRowHeight
            End If
            Return -1
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property ExpansionIndicatorDefault() As ShowExpansionIndicator
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeExpansionIndicator() Then
                Return Me._layoutOverride.ExpansionIndicator
            End If
            ' The fallback is the enum's Default member, so this layer does not decide whether
            ' expansion indicators are shown.
            Return ShowExpansionIndicator.Default
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property HeaderClickActionDefault() As HeaderClickAction
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeHeaderClickAction() Then
                Return Me._layoutOverride.HeaderClickAction
            End If
            ' After the override check, the view style band decides the fallback: Select for every
            ' view style band except OutlookGroupBy, and SortMulti for OutlookGroupBy.
            If Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy <> Me.ViewStyleBand Then
                Return HeaderClickAction.[Select]
            End If
            Return HeaderClickAction.SortMulti
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property MaxSelectedCellsDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeMaxSelectedCells() Then
                Return Me._layoutOverride.MaxSelectedCells
            End If
            ' Without an override the result is -1, not a count; the rows limit below does the
            ' same.
            Return -1
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property MaxSelectedRowsDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeMaxSelectedRows() Then
                Return Me._layoutOverride.MaxSelectedRows
            End If
            Return -1
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property RowSelectorsDefault() As DefaultableBoolean
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowSelectors() Then
                Return Me._layoutOverride.RowSelectors
            End If
            ' Row selectors are shown unless the override hides them.
            Return DefaultableBoolean.[True]
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property RowSizingDefault() As RowSizing
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowSizing() Then
                Return Me._layoutOverride.RowSizing
            End If
            ' The enum member is spelled Sychronized in the RowSizing type, and this default uses
            ' it as declared.
            Return RowSizing.Sychronized
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property RowSizingAreaDefault() As RowSizingArea
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowSizingArea() Then
                Return Me._layoutOverride.RowSizingArea
            End If
            ' Without an override, rows are resized only from the row selectors.
            Return RowSizingArea.RowSelectorsOnly
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property RowSizingAutoMaxLinesDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowSizingAutoMaxLines() Then
                Return Me._layoutOverride.RowSizingAutoMaxLines
            End If
            ' Without an override the limit is 0; the row spacing defaults below also fall back to
            ' 0.
            Return 0
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property RowSpacingBeforeDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowSpacingBefore() Then
                Return Me._layoutOverride.RowSpacingBefore
            End If
            Return 0
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property RowSpacingAfterDefault() As Integer
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeRowSpacingAfter() Then
                Return Me._layoutOverride.RowSpacingAfter
            End If
            Return 0
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property SelectTypeCellDefault() As SelectType
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeSelectTypeCell() Then
                Return Me._layoutOverride.SelectTypeCell
            End If
            ' All four SelectType defaults in this region fall back to Extended; only an override
            ' changes any of them.
            Return SelectType.Extended
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property SelectTypeColDefault() As SelectType
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeSelectTypeCol() Then
                Return Me._layoutOverride.SelectTypeCol
            End If
            Return SelectType.Extended
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property SelectTypeRowDefault() As SelectType
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeSelectTypeRow() Then
                Return Me._layoutOverride.SelectTypeRow
            End If
            Return SelectType.Extended
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property SelectTypeGroupByRowDefault() As SelectType
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeSelectTypeGroupByRow() Then
                Return Me._layoutOverride.SelectTypeGroupByRow
            End If
            Return SelectType.Extended
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property TipStyleCellDefault() As TipStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeTipStyleCell() Then
                Return Me._layoutOverride.TipStyleCell
            End If
            ' Cell tips are shown unless the override hides them; the row connector default below
            ' behaves the same.
            Return TipStyle.Show
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property TipStyleRowConnectorDefault() As TipStyle
        Get
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeTipStyleRowConnector() Then
                Return Me._layoutOverride.TipStyleRowConnector
            End If
            Return TipStyle.Show
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property TipStyleScrollDefault() As TipStyle
        Get
            ' The override still comes first, so an explicit TipStyleScroll is honored whatever
            ' the scroll style.
            If Me.HasOverride AndAlso Me._layoutOverride.ShouldSerializeTipStyleScroll() Then
                Return Me._layoutOverride.TipStyleScroll
            End If
            ' Without an override, scroll tips are hidden when the scroll style is Immediate and
            ' shown for any other scroll style.
            If Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate = Me.ScrollStyle Then
                Return TipStyle.Hide
            End If
            Return TipStyle.Show
        End Get
    End Property

#End Region ' Default Properties

#Region "CellChildElementsCacheVersion"

    ''' <summary>
    ''' This counter is exposed read-only; the only code here that changes it is
    ''' IncrementCellChildElementsVersion, so its value only grows.
    ''' </summary>
    Friend ReadOnly Property CellChildElementsCacheVersion() As Integer
        Get
            Return Me._cellChildElementsVersion
        End Get
    End Property

    Friend Sub IncrementCellChildElementsVersion()
        ' Each call adds one. With Visual Basic's default integer overflow checking, an increment
        ' past Integer.MaxValue raises an OverflowException instead of wrapping.
        Me._cellChildElementsVersion += 1
    End Sub

#End Region ' CellChildElementsCacheVersion

#Region "RowFiltersVersion"

    Friend ReadOnly Property RowFiltersVersion() As Integer
        Get
            ' This returns _pendingEditCount, the same field that IncrementRowFiltersVersion
            ' increments, so the reader and the incrementer always stay paired.
            Return Me._pendingEditCount
        End Get
    End Property

    Friend Sub IncrementRowFiltersVersion()
        Me._pendingEditCount += 1
    End Sub

#End Region ' RowFiltersVersion

    ''' <summary>
    ''' Routes a property-change notification to the refresh work it needs. When band is given,
    ''' metric invalidation through InvalidateBands is limited to that band; when it is Nothing,
    ''' every band is invalidated. Each case returns as soon as its work is done, and property ids
    ''' not listed in the Select Case cause no work at all.
    ''' </summary>
    Friend Sub HandlePropertyChange(ByVal info As PropChangeInfo, ByVal band As UltraGridBand)
        ' Only ids of type PropertyIds are handled; a notification whose PropId is any other type
        ' is ignored.
        If TypeOf info.PropId Is PropertyIds Then
            Dim propId As PropertyIds = CType(info.PropId, PropertyIds)

            Select Case propId
                Case PropertyIds.HeaderAppearance, _
                     PropertyIds.NullText, _
                     PropertyIds.RowAlternateAppearance, _
                     PropertyIds.RowAppearance, _
                     PropertyIds.RowPreviewAppearance, _
                     PropertyIds.GroupByColumnAppearance, _
                     PropertyIds.GroupByColumnHeaderAppearance, _
                     PropertyIds.GroupByColumnsHidden

                    ' A font property change affects the metrics.
                    If info.FindPropId(AppearancePropIds.FontData) IsNot Nothing Then
                        ' A font change with both a band collection and a band invalidates all
                        ' item regions and returns early, skipping both ResetFontMetrics and
                        ' RefreshLayout.
                        If Me._bands IsNot Nothing AndAlso band IsNot Nothing Then
                            Me._bands.InvalidateItemAllRegions()
                            Return
                        End If
                        ' When no band is given, or there is no band collection, the layout-level
                        ' font metrics are reset instead, again without a RefreshLayout.
                        Me.ResetFontMetrics()
                        Return
                    End If

                    ' Appearance changes without a font change refresh the layout; after that,
                    ' only the three row-related appearances go on to bump the cell child elements
                    ' version.
                    Me.RefreshLayout()

                    ' For example, a HeaderAppearance change without a font change refreshes the
                    ' layout and returns here, while a RowAppearance change falls through and also
                    ' increments the version.
                    If propId <> PropertyIds.RowPreviewAppearance AndAlso propId <> PropertyIds.RowAppearance AndAlso propId <> PropertyIds.RowAlternateAppearance Then
                        Return
                    End If

                    Me.IncrementCellChildElementsVersion()
                    Return

                Case PropertyIds.BorderStyleHeader
                    Me.RefreshLayout()

                    ' Column scroll regions may not exist yet, in which case the refreshed layout
                    ' is all that is needed.
                    If Me._colScrollRegions Is Nothing Then
                        Return
                    End If

                    Me.GetColScrollRegionsSynced(True).Invalidate()
                    Return

                Case PropertyIds.AllowAddNew, _
                     PropertyIds.AllowUpdate
                    ' With no grid attached, there is nothing to refresh for these two settings.
                    If Me._grid Is Nothing Then
                        Return
                    End If

                    Me.RefreshLayout()
                    Return

                ' These settings change sizes and column arrangement, so this case does the
                ' broadest work of any: it marks the column lists dirty, repaints the column
                ' scroll regions, invalidates band metrics, resets the row scroll regions,
                ' refreshes the layout and bumps the cell child elements version.
                Case PropertyIds.AllowColSizing, _
                     PropertyIds.BorderStyleCell, _
                     PropertyIds.BorderStyleRow, _
                     PropertyIds.CellPadding, _
                     PropertyIds.CellSpacing, _
                     PropertyIds.Clear, _
                     PropertyIds.DefaultColWidth, _
                     PropertyIds.ExpansionIndicator, _
                     PropertyIds.RowSelectors, _
                     PropertyIds.GroupByRowAppearance, _
                     PropertyIds.GroupByRowPadding, _
                     PropertyIds.GroupByRowDescriptionMask, _
                     PropertyIds.BorderStyleCard, _
                     PropertyIds.BorderStyleCardArea, _
                     PropertyIds.CardSpacing

                    ' The column lists are marked dirty before any region is invalidated or
                    ' refreshed, so the work that follows sees them as out of date.
                    Me._colListsDirty = True

                    If Me._colScrollRegions IsNot Nothing Then
                        Me.GetColScrollRegionsSynced(True).Invalidate()
                    End If

                    Me.InvalidateBands(band)

                    If Me._rowScrollRegions IsNot Nothing Then
                        Me._rowScrollRegions.ResetAllRegions()
                    End If

                    Me.RefreshLayoutWithFlag(True)
                    Me.IncrementCellChildElementsVersion()
                    Return

                Case PropertyIds.DefaultRowHeight, _
                     PropertyIds.RowSpacingAfter, _
                     PropertyIds.RowSpacingBefore

                    ' Row height and spacing affect only row metrics, so this case skips the
                    ' column list and column region work and does not bump the version.
                    Me.InvalidateBands(band)

                    If Me._rowScrollRegions IsNot Nothing Then
                        Me._rowScrollRegions.ResetAllRegions()
                    End If

                    Me.RefreshLayoutWithFlag(True)
                    Return

                Case PropertyIds.EditCellAppearance
                    ' An edit appearance change matters only while a cell is being edited; when no
                    ' cell is in edit mode nothing is refreshed.
                    If Me.CellInEditMode Is Nothing Then
                        Return
                    End If

                    ' The edited cell leaves edit mode; this case does not refresh the layout or
                    ' the column regions.
                    Me.CellInEditMode.ExitEditMode()
                    Return

                Case PropertyIds.ActiveCellAppearance, _
                     PropertyIds.ActiveRowAppearance, _
                     PropertyIds.CellAppearance, _
                     PropertyIds.RowSelectorAppearance, _
                     PropertyIds.SelectecCellAppearance, _
                     PropertyIds.SelectedRowAppearance, _
                     PropertyIds.CellButtonAppearance, _
                     PropertyIds.CardCaptionAppearance, _
                     PropertyIds.ActiveCardCaptionAppearance, _
                     PropertyIds.SelectedCardCaptionAppearance

                    ' These appearances change how cells, rows and cards are drawn, so band
                    ' metrics are invalidated before the layout refresh, the column regions are
                    ' repainted, and cached cell child elements are made stale through the version
                    ' bump.
                    Me.InvalidateBands(band)
                    Me.RefreshLayoutWithFlag(True)

                    If Me._colScrollRegions IsNot Nothing Then
                        Me.GetColScrollRegionsSynced(True).Invalidate()
                    End If

                    Me.IncrementCellChildElementsVersion()
                    Return

                Case PropertyIds.AllowColSwapping, _
                     PropertyIds.AllowGroupSwapping, _
                     PropertyIds.CardAreaAppearance, _
                     PropertyIds.AllowRowFiltering, _
                     PropertyIds.AllowRowSummaries

                    ' Only a refresh is needed here, and it passes False where the other cases
                    ' pass True.
                    Me.RefreshLayoutWithFlag(False)
                    Return

                Case PropertyIds.RowSizing
                    Me.RefreshLayoutWithFlag(True)
                    Return

                Case PropertyIds.RowFilterMode
                    ' Three version counters are bumped before the refresh, so anything compared
                    ' against the row filter, scrollable row count or scroll row position versions
                    ' sees a change.
                    Me.IncrementRowFiltersVersion()
                    Me.IncrementScrollableRowCountVersion()
                    Me.IncrementScrollRowPositionVersion()
                    Me.RefreshLayoutWithFlag(True)
                    Return

                Case PropertyIds.BorderStyleSummaryFooter, _
                     PropertyIds.BorderStyleSummaryValue, _
                     PropertyIds.SummaryFooterAppearance, _
                     PropertyIds.SummaryValueAppearance, _
                     PropertyIds.SummaryFooterCaptionVisible, _
                     PropertyIds.BorderStyleSummaryFooterCaption, _
                     PropertyIds.SummaryFooterCaptionAppearance

                    ' Summary footer changes reset the row scroll regions before the refresh but
                    ' leave band metrics and the column regions untouched.
                    If Me._rowScrollRegions IsNot Nothing Then
                        Me._rowScrollRegions.ResetAllRegions()
                    End If

                    Me.RefreshLayoutWithFlag(True)
                    Return
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A given band has only its own metrics invalidated. With no band, every band in the
    ''' collection is invalidated, and a missing collection means nothing to do.
    ''' </summary>
    Friend Sub InvalidateBands(ByVal band As UltraGridBand)
        If band IsNot Nothing Then
            band.InvalidateMetrics()
            Return
        End If

        If Me._bands Is Nothing Then
            Return
        End If

        For i As Integer = 0 To Me._bands.Count - 1
            Me._bands(i).InvalidateMetrics()
        Next i
    End Sub

End Class 'UltraGridLayout
