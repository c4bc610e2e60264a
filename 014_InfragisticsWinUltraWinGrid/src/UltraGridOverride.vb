' Holds one grid's overridable display and behavior settings, each with a property, a
' ShouldSerialize check and a Reset method, plus a lazily built array of appearance holders
' indexed by the AppearanceSlot enum. Setters validate, store and raise NotifyPropChange only when
' the value differs from the stored one. The same ShouldSerialize checks decide what the designer
' persists and what GetObjectData writes, and the deserialization constructor calls Reset first
' and then replays saved entries, mostly through the setters. Appearance holders are created on
' first use, hooked to the base change handler, bound to the layout's Appearances once a layout is
' attached, and their change events are re-raised under the slot's id from appearancePropIds.
' Selection strategies are built on demand from the select-type fields and dropped whenever the
' matching select type changes, and a nested type converter hides a fixed list of properties when
' the owning grid is a drop-down.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Windows.Forms

Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization
Imports Infragistics.Win

#Region " UltraGridOverride Class "

''' <summary>
''' Contains all the overridable properties of an UltraGrid
''' </summary>
<Serializable(), TypeConverter(GetType(UltraGridOverride.UltraGridOverrideTypeConverter))> _
Public Class UltraGridOverride
    Inherits KeyedSubObjectBase
    Implements ISelectionStrategyProvider
    Implements ISerializable

#Region "Private Members"

    ''' <summary>
    ''' Used as the array's upper bound, and VB bounds are inclusive, so New
    ''' AppearanceHolder(DEFAULT_APP_COUNT) {} makes 23 elements, indexes 0 through 22, one for each
    ''' AppearanceSlot value from ActiveRow = 0 to SummaryValue = 22. Adding a slot means raising
    ''' this constant and extending appearancePropIds in the same order.
    ''' </summary>
    Private Const DEFAULT_APP_COUNT As Integer = 22

    ''' <summary>
    ''' Owning layout. It is Nothing after New() and after deserialization until AttachLayout sets
    ''' it. GetNewSelectionStrategy and ComputeFontHeight read Me.layout without a check, so those
    ''' paths require it to be set, while the appearance helpers test it first.
    ''' </summary>
    Private layout As UltraGridLayout
    ''' <summary>
    ''' Each enum-valued setting from here on holds the raw property value. Reset puts each one to
    ''' its enum's Default member, and its ShouldSerialize check returns True for any other member.
    ''' </summary>
    Private allowAddNewValue As AllowAddNew
    Private allowColMovingValue As AllowColMoving
    Private allowColSizingValue As AllowColSizing
    Private allowColSwappingValue As AllowColSwapping
    Private allowDeleteValue As DefaultableBoolean
    Private allowGroupMovingValue As AllowGroupMoving
    Private allowGroupSwappingValue As AllowGroupSwapping
    Private allowUpdateValue As DefaultableBoolean
    Private borderStyleRowValue As UIElementBorderStyle
    Private borderStyleCellValue As UIElementBorderStyle
    Private borderStyleCardAreaValue As UIElementBorderStyle
    Private borderStyleHeaderValue As UIElementBorderStyle
    Private cellClickActionValue As CellClickAction
    Private cellMultiLineValue As DefaultableBoolean
    ''' <summary>
    ''' The integer settings use -1 as their reset value. Their setters turn any negative input into
    ''' -1, and their ShouldSerialize checks test for &gt;= 0, so 0 is a real value that gets
    ''' persisted.
    ''' </summary>
    Private cellPaddingValue As Integer
    Private cellSpacingValue As Integer
    Private cardSpacingValue As Integer
    Private defaultColWidthValue As Integer
    Private defaultRowHeightValue As Integer
    Private expansionIndicatorValue As ShowExpansionIndicator
    Private headerClickActionValue As HeaderClickAction
    ''' <summary>
    ''' Same -1 convention as the spacing and size integers: a negative assignment stores -1 and is
    ''' not serialized.
    ''' </summary>
    Private maxSelectedCellsValue As Integer
    Private maxSelectedRowsValue As Integer
    Private rowSelectorsValue As DefaultableBoolean
    Private rowSizingValue As RowSizing
    Private rowSizingAreaValue As RowSizingArea
    ''' <summary>
    ''' Also follows the -1 convention; the field initializer leaves 0 until Reset moves it to -1.
    ''' </summary>
    Private rowSizingAutoMaxLinesValue As Integer
    Private rowSpacingBeforeValue As Integer
    Private rowSpacingAfterValue As Integer
    Private selectTypeCellValue As SelectType
    Private selectTypeColValue As SelectType
    Private selectTypeRowValue As SelectType
    Private tipStyleCellValue As TipStyle
    Private tipStyleRowConnectorValue As TipStyle
    Private tipStyleScrollValue As TipStyle
    Private allowGroupByValue As DefaultableBoolean
    Private groupByColumnsHiddenValue As DefaultableBoolean
    Private selectTypeGroupByRowValue As SelectType
    Private rowFilterModeValue As RowFilterMode
    Private allowRowFilteringValue As DefaultableBoolean
    Private allowRowSummariesValue As AllowRowSummaries
    Private borderStyleSummaryFooterValue As UIElementBorderStyle
    Private borderStyleSummaryValueValue As UIElementBorderStyle
    Private borderStyleSummaryFooterCaptionValue As UIElementBorderStyle
    Private summaryFooterCaptionVisibleValue As DefaultableBoolean

    ''' <summary>
    ''' One holder per AppearanceSlot, indexed by the slot's integer value. It stays Nothing until
    ''' the AppearanceHolders property allocates it, whether from a slot read or write, CopyFrom or
    ''' deserialization. Individual elements stay Nothing until their slot is first read or written.
    ''' </summary>
    Private appearanceHoldersValue As AppearanceHolder() = Nothing

    ''' <summary>
    ''' Strategies cached by the ISelectionStrategyProvider properties on first access. The matching
    ''' select-type setter and CopyFrom set the cache back to Nothing, so the next access builds a
    ''' strategy for the new select type.
    ''' </summary>
    Private cellSelectionStrategy As SelectionStrategyBase = Nothing
    Private rowSelectionStrategy As SelectionStrategyBase = Nothing
    Private columnSelectionStrategy As SelectionStrategyBase = Nothing
    Private groupByRowSelectionStrategy As SelectionStrategyBase = Nothing

    ''' <summary>
    ''' -1 is both this property's reset value and the sentinel tested by
    ''' ShouldSerializeGroupByRowPadding. Unlike the other integers, the setter rejects anything
    ''' below -1 rather than clamping it.
    ''' </summary>
    Private groupByRowPaddingValue As Integer = -1
    ''' <summary>
    ''' For both strings, Nothing means unset. ResetGroupByRowDescriptionMask and ResetNullText put
    ''' Nothing back.
    ''' </summary>
    Private groupByRowDescriptionMaskValue As String = Nothing
    Private nullTextValue As String = Nothing

#End Region ' "Private Members"

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="UltraGridOverride" /> class.
    ''' </summary>
    Public Sub New()

        ' Initialize the UltraGridOverride with default values.
        Reset()

    End Sub

    ''' <summary>
    ''' Initializes a new instance attached to the given layout.
    ''' </summary>
    Public Sub New(ByVal layout As UltraGridLayout)

        ' New() stores no layout. This overload sets the layout first, so it is already in place
        ' when Reset runs the setters and raises their change notifications.
        Me.layout = layout
        ' Call reset so we initialize the properties with their default values.
        Me.Reset()

    End Sub

    ''' <summary>
    ''' Initializes a new instance attached to the given layout with the given key.
    ''' </summary>
    Public Sub New(ByVal layout As UltraGridLayout, ByVal key As String)
        ' VB requires the base constructor call to be the first statement, so the key reaches the
        ' base class before the layout is stored or anything is reset.
        MyBase.New(key)

        ' The order matches the single-argument overload: layout first, then Reset.
        Me.layout = layout
        ' Call reset so we initialize the properties with their default values.
        Me.Reset()
    End Sub

#End Region 'Constructors

#Region "ShouldSerialize/Reset Methods"

    ''' <summary>
    ''' Short-circuits on the first property that differs from its reset value. It returns True when
    ''' any one setting, the tag or any appearance holder needs persisting.
    ''' ShouldSerializeAppearanceHolders scans every non-Nothing holder, so an appearance in any
    ''' slot can make this True. The key is not part of the test.
    ''' </summary>
    Protected Friend Function ShouldSerialize() As Boolean

        Return _
            Me.ShouldSerializeAllowAddNew() OrElse _
            Me.ShouldSerializeAllowColMoving() OrElse _
            Me.ShouldSerializeAllowColSizing() OrElse _
            Me.ShouldSerializeAllowColSwapping() OrElse _
            Me.ShouldSerializeAllowDelete() OrElse _
            Me.ShouldSerializeAllowGroupMoving() OrElse _
            Me.ShouldSerializeAllowGroupSwapping() OrElse _
            Me.ShouldSerializeAllowUpdate() OrElse _
            Me.ShouldSerializeBorderStyleRow() OrElse _
            Me.ShouldSerializeBorderStyleCell() OrElse _
            Me.ShouldSerializeBorderStyleHeader() OrElse _
            Me.ShouldSerializeBorderStyleCardArea() OrElse _
            Me.ShouldSerializeCellClickAction() OrElse _
            Me.ShouldSerializeCellMultiLine() OrElse _
            Me.ShouldSerializeCellPadding() OrElse _
            Me.ShouldSerializeCellSpacing() OrElse _
            Me.ShouldSerializeCardSpacing() OrElse _
            Me.ShouldSerializeDefaultColWidth() OrElse _
            Me.ShouldSerializeDefaultRowHeight() OrElse _
            Me.ShouldSerializeExpansionIndicator() OrElse _
            Me.ShouldSerializeHeaderClickAction() OrElse _
            Me.ShouldSerializeMaxSelectedCells() OrElse _
            Me.ShouldSerializeMaxSelectedRows() OrElse _
            Me.ShouldSerializeRowSelectors() OrElse _
            Me.ShouldSerializeRowSizing() OrElse _
            Me.ShouldSerializeRowSizingArea() OrElse _
            Me.ShouldSerializeRowSizingAutoMaxLines() OrElse _
            Me.ShouldSerializeRowSpacingBefore() OrElse _
            Me.ShouldSerializeRowSpacingAfter() OrElse _
            Me.ShouldSerializeSelectTypeCell() OrElse _
            Me.ShouldSerializeSelectTypeCol() OrElse _
            Me.ShouldSerializeSelectTypeRow() OrElse _
            Me.ShouldSerializeTipStyleCell() OrElse _
            Me.ShouldSerializeTipStyleRowConnector() OrElse _
            Me.ShouldSerializeActiveCellAppearance() OrElse _
            Me.ShouldSerializeActiveRowAppearance() OrElse _
            Me.ShouldSerializeCellAppearance() OrElse _
            Me.ShouldSerializeEditCellAppearance() OrElse _
            Me.ShouldSerializeHeaderAppearance() OrElse _
            Me.ShouldSerializeRowAlternateAppearance() OrElse _
            Me.ShouldSerializeRowPreviewAppearance() OrElse _
            Me.ShouldSerializeRowSelectorAppearance() OrElse _
            Me.ShouldSerializeSelectedCellAppearance() OrElse _
            Me.ShouldSerializeSelectedRowAppearance() OrElse _
            Me.ShouldSerializeTipStyleScroll() OrElse _
            Me.ShouldSerializeAppearanceHolders() OrElse _
            Me.ShouldSerializeGroupByColumnAppearance() OrElse _
            Me.ShouldSerializeGroupByColumnHeaderAppearance() OrElse _
            Me.ShouldSerializeGroupByRowAppearance() OrElse _
            Me.ShouldSerializeGroupByRowDescriptionMask() OrElse _
            Me.ShouldSerializeGroupByRowPadding() OrElse _
            Me.ShouldSerializeGroupByColumnsHidden() OrElse _
            Me.ShouldSerializeAllowGroupBy() OrElse _
            Me.ShouldSerializeSelectTypeGroupByRow() OrElse _
            MyBase.ShouldSerializeTag() OrElse _
            Me.ShouldSerializeCardAreaAppearance() OrElse _
            Me.ShouldSerializeActiveCardCaptionAppearance() OrElse _
            Me.ShouldSerializeCardCaptionAppearance() OrElse _
            Me.ShouldSerializeSelectedCardCaptionAppearance() OrElse _
            Me.ShouldSerializeNullText() OrElse _
            Me.ShouldSerializeCellButtonAppearance() OrElse _
            Me.ShouldSerializeAllowRowFiltering() OrElse _
            Me.ShouldSerializeRowFilterMode() OrElse _
            Me.ShouldSerializeAllowRowSummaries() OrElse _
            Me.ShouldSerializeBorderStyleSummaryFooter() OrElse _
            Me.ShouldSerializeBorderStyleSummaryValue() OrElse _
            Me.ShouldSerializeBorderStyleSummaryFooterCaption() OrElse _
            Me.ShouldSerializeSummaryFooterAppearance() OrElse _
            Me.ShouldSerializeSummaryValueAppearance() OrElse _
            Me.ShouldSerializeSummaryFooterCaptionVisible() OrElse _
            Me.ShouldSerializeSummaryFooterCaptionAppearance()

    End Function

    ''' <summary>
    ''' Resets the properties of this UltraGridOverride object to their default values.
    ''' </summary>
    Public Sub Reset()
        ' Each reset goes through a public setter or a slot helper, so every value that actually
        ' changes raises its own notification. On a new instance the integer fields start at 0.
        ' For example, ResetCellPadding moves cellPaddingValue from 0 to -1 and notifies, while
        ' GroupByRowPadding already starts at -1 and does nothing.
        Me.ResetAllowAddNew()
        Me.ResetAllowColMoving()
        Me.ResetAllowColSizing()
        Me.ResetAllowColSwapping()
        Me.ResetAllowDelete()
        Me.ResetAllowGroupMoving()
        Me.ResetAllowGroupSwapping()
        Me.ResetAllowUpdate()
        ' The border-style resets use the setters too. If UIElementBorderStyle.Default already
        ' matches the stored number, no notification is raised.
        Me.ResetBorderStyleRow()
        Me.ResetBorderStyleCell()
        Me.ResetBorderStyleHeader()
        Me.ResetCellClickAction()
        Me.ResetCellMultiLine()
        Me.ResetCellPadding()
        Me.ResetCellSpacing()
        Me.ResetCardSpacing()
        Me.ResetDefaultColWidth()
        Me.ResetDefaultRowHeight()
        Me.ResetExpansionIndicator()
        Me.ResetHeaderClickAction()
        Me.ResetMaxSelectedCells()
        Me.ResetMaxSelectedRows()
        Me.ResetRowSelectors()
        Me.ResetRowSizing()
        Me.ResetRowSizingArea()
        Me.ResetRowSizingAutoMaxLines()
        Me.ResetRowSpacingBefore()
        Me.ResetRowSpacingAfter()
        ' Resetting a select type through its setter also clears the matching cached strategy, but
        ' only when the stored value actually changes.
        Me.ResetSelectTypeCell()
        Me.ResetSelectTypeCol()
        Me.ResetSelectTypeRow()
        Me.ResetTipStyleCell()
        Me.ResetTipStyleRowConnector()
        Me.ResetTipStyleScroll()
        ' Each per-slot reset acts only on a holder that already exists. In the constructors the
        ' array is still Nothing, so all of these calls do nothing there.
        Me.ResetActiveCellAppearance()
        Me.ResetActiveRowAppearance()
        Me.ResetCellAppearance()
        Me.ResetEditCellAppearance()
        Me.ResetHeaderAppearance()
        Me.ResetRowAlternateAppearance()
        Me.ResetRowAppearance()
        Me.ResetRowPreviewAppearance()
        Me.ResetRowSelectorAppearance()
        Me.ResetSelectedCellAppearance()
        Me.ResetSelectedRowAppearance()
        ' Resets every existing holder again through ResetSlotAppearance. This covers every slot
        ' index, whether or not it has its own reset call in this method, and raises one
        ' Appearance notification per existing holder.
        Me.ResetAppearances()

        ' Resets the holders directly, without the notification that ResetSlotAppearance raises.
        ' The holders stay in the array with their subscriptions intact.
        Me.ResetAppearanceHolders()
        Me.ResetGroupByColumnAppearance()
        Me.ResetGroupByColumnHeaderAppearance()
        Me.ResetGroupByRowAppearance()
        ' ResetGroupByRowDescriptionMask assigns Nothing and ResetGroupByRowPadding assigns -1. On
        ' a fresh object both already match their field initializers, so neither raises anything.
        Me.ResetGroupByRowDescriptionMask()
        Me.ResetGroupByRowPadding()
        Me.ResetGroupByColumnsHidden()
        Me.ResetAllowGroupBy()
        Me.ResetSelectTypeGroupByRow()

        Me.ResetBorderStyleCardArea()
        Me.ResetCardAreaAppearance()
        Me.ResetActiveCardCaptionAppearance()
        Me.ResetCardCaptionAppearance()
        Me.ResetSelectedCardCaptionAppearance()

        ' ResetNullText assigns Nothing through the setter. String.Equals treats two Nothing
        ' values as equal, so an already unset value raises no notification.
        Me.ResetNullText()

        Me.ResetCellButtonAppearance()

        ' The filtering and summary settings are reset through their setters. Unlike loading in
        ' the deserialization constructor, resetting them validates and notifies.
        Me.ResetAllowRowFiltering()
        Me.ResetRowFilterMode()

        Me.ResetAllowRowSummaries()

        Me.ResetBorderStyleSummaryFooter()

        Me.ResetBorderStyleSummaryValue()

        Me.ResetBorderStyleSummaryFooterCaption()

        Me.ResetSummaryFooterAppearance()

        Me.ResetSummaryValueAppearance()

        Me.ResetSummaryFooterCaptionVisible()
        Me.ResetSummaryFooterCaptionAppearance()
    End Sub
#End Region

#Region "Disposing"

    ''' <summary>
    ''' Detaches and clears every holder before the base class disposes. The array itself stays, but
    ''' all its elements become Nothing.
    ''' </summary>
    Protected Overrides Sub OnDispose()

        If Me.appearanceHoldersValue IsNot Nothing Then
            For i As Integer = 0 To Me.appearanceHoldersValue.Length - 1

                If Me.appearanceHoldersValue(i) IsNot Nothing Then
                    ' The handler is removed first, so any change event the holder raises during
                    ' its own Reset no longer reaches this object.
                    RemoveHandler Me.appearanceHoldersValue(i).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                    Me.appearanceHoldersValue(i).Reset()
                    ' After this, HasSlotAppearance reports no appearance for the slot, and a
                    ' later GetSlotAppearance would build a new holder.
                    Me.appearanceHoldersValue(i) = Nothing
                End If
            Next
        End If

        ' Base disposal runs last, after no holder routes events here any more.
        MyBase.OnDispose()
    End Sub

#End Region ' Disposing

    ''' <summary>
    ''' Returns the Key of the UltraGridOverride object.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' The text form is the key alone, so two overrides with the same key print identically.
        Return Me.Key
    End Function

#Region "Appearance Holders"

    ''' <summary>
    ''' Returns True as soon as one existing holder reports something to save. Untouched slots are
    ''' Nothing and are skipped. The field is read directly, so an override with no holders
    ''' allocates nothing here.
    ''' </summary>
    Protected Function ShouldSerializeAppearanceHolders() As Boolean
        If Me.appearanceHoldersValue IsNot Nothing Then
            For i As Integer = 0 To Me.appearanceHoldersValue.Length - 1
                If Me.appearanceHoldersValue(i) IsNot Nothing AndAlso Me.appearanceHoldersValue(i).ShouldSerialize() Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Resets holders in place and keeps them, with their event subscriptions, in the array. It
    ''' raises no notification of its own; ResetAppearances is the counterpart that notifies.
    ''' </summary>
    Public Sub ResetAppearanceHolders()
        If Me.appearanceHoldersValue IsNot Nothing Then
            For i As Integer = 0 To Me.appearanceHoldersValue.Length - 1
                If Me.appearanceHoldersValue(i) IsNot Nothing Then
                    Me.appearanceHoldersValue(i).Reset()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Converts each index back to an AppearanceSlot. This works because slot values and array
    ''' indexes are the same numbers; for example, index 4 becomes AppearanceSlot.Header.
    ''' </summary>
    Public Sub ResetAppearances()
        If Me.appearanceHoldersValue IsNot Nothing Then
            For i As Integer = 0 To Me.appearanceHoldersValue.Length - 1
                If Me.appearanceHoldersValue(i) IsNot Nothing Then
                    ' ResetSlotAppearance raises PropertyIds.Appearance once for each existing
                    ' holder, so three live holders mean three notifications.
                    Me.ResetSlotAppearance(CType(i, AppearanceSlot))
                End If
            Next
        End If
    End Sub

#End Region ' Appearance Holders

#Region "Selection Strategy Properties"

    ''' <summary>
    ''' Maps a SelectType to a new strategy object bound to the owning grid. It returns Nothing when
    ''' the layout's grid is not an UltraGrid, or when the select type matches none of the five
    ''' cases. The callers cache that Nothing, so the next access tries again. It needs layout to be
    ''' set, because it reads Me.layout.Grid.
    ''' </summary>
    Private Function GetNewSelectionStrategy(ByVal selectType As SelectType) As SelectionStrategyBase
        ' TryCast yields Nothing for any grid that is not an UltraGrid, and that skips the whole
        ' Select Case.
        Dim grid As UltraGrid = TryCast(Me.layout.Grid, UltraGrid)
        Dim strategy As SelectionStrategyBase = Nothing

        If grid IsNot Nothing Then
            Select Case selectType
                Case SelectType.None
                    strategy = New SelectionStrategyNone(grid)
                Case SelectType.Single
                    strategy = New SelectionStrategySingle(grid)
                Case SelectType.Extended
                    strategy = New SelectionStrategyExtended(grid)
                Case SelectType.SingleAutoDrag
                    strategy = New SelectionStrategySingleAutoDrag(grid)
                Case SelectType.ExtendedAutoDrag
                    strategy = New SelectionStrategyExtendedAutoDrag(grid)
            End Select
        End If

        Return strategy
    End Function

    ' Returns the cell selection strategy
    Private ReadOnly Property SelectionStrategyCell() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyCell
        Get
            ' Built on the first read and reused until SelectTypeCell changes or CopyFrom runs,
            ' since both clear the cache. The property is Private but implements the interface, so
            ' other code reaches it only through ISelectionStrategyProvider.
            If Me.cellSelectionStrategy Is Nothing Then
                Me.cellSelectionStrategy = Me.GetNewSelectionStrategy(Me.selectTypeCellValue)
            End If

            Return Me.cellSelectionStrategy
        End Get
    End Property

    ' Returns the row selection strategy
    Private ReadOnly Property SelectionStrategyRow() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyRow
        Get
            ' Same lazy pattern for rows, keyed on selectTypeRowValue. The SelectTypeRow setter
            ' clears this cache.
            If Me.rowSelectionStrategy Is Nothing Then
                Me.rowSelectionStrategy = Me.GetNewSelectionStrategy(Me.selectTypeRowValue)
            End If

            Return Me.rowSelectionStrategy
        End Get
    End Property

    ' Returns the GroupByRow selection strategy
    Private ReadOnly Property SelectionStrategyGroupByRow() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyGroupByRow
        Get
            ' Same lazy pattern for group-by rows. SelectTypeGroupByRow's setter and CopyFrom
            ' clear the cache, so a new strategy follows the new select type.
            If Me.groupByRowSelectionStrategy Is Nothing Then
                Me.groupByRowSelectionStrategy = Me.GetNewSelectionStrategy(Me.selectTypeGroupByRowValue)
            End If

            Return Me.groupByRowSelectionStrategy
        End Get
    End Property

    ' Returns the column selection strategy
    Private ReadOnly Property SelectionStrategyColumn() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyColumn
        Get
            ' Same lazy pattern for columns, keyed on selectTypeColValue, which is copied into the
            ' new strategy's choice only on the first access after a change.
            If Me.columnSelectionStrategy Is Nothing Then
                Me.columnSelectionStrategy = Me.GetNewSelectionStrategy(Me.selectTypeColValue)
            End If

            Return Me.columnSelectionStrategy
        End Get
    End Property

#End Region 'Selection Strategy Properties

    ''' <summary>
    ''' Private accessor that guarantees the array exists. Code that must not allocate, such as
    ''' HasSlotAppearance and the serialization checks, reads appearanceHoldersValue directly
    ''' instead. The attributes keep it out of the property browser and out of designer code
    ''' serialization.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Private ReadOnly Property AppearanceHolders() As AppearanceHolder()
        Get
            ' initialize the array if it is currently null
            If Me.appearanceHoldersValue Is Nothing Then
                ' Creates DEFAULT_APP_COUNT + 1 = 23 elements, all Nothing, one for each slot 0 to
                ' 22.
                Me.appearanceHoldersValue = New AppearanceHolder(DEFAULT_APP_COUNT) {}
            End If

            ' The array is returned by reference, so callers that assign AppearanceHolders(i)
            ' write straight into this object's field.
            Return Me.appearanceHoldersValue
        End Get
    End Property

#Region " CopyFrom "

    ''' <summary>
    ''' Overwrites this override's settings with the source's by assigning fields directly, so no
    ''' setter validation and no change notifications run. The select-type caches are cleared so
    ''' strategies are rebuilt for the copied types. Appearance holders are taken as clones of the
    ''' source's, each hooked to this object's change handler.
    ''' </summary>
    Friend Sub CopyFrom(ByVal source As UltraGridOverride, ByVal categories As PropertyCategories)
        ' Integers are copied as stored, including -1 for settings that are unset.
        Me.defaultColWidthValue = source.defaultColWidthValue
        Me.defaultRowHeightValue = source.defaultRowHeightValue
        Me.cellPaddingValue = source.cellPaddingValue
        Me.cellSpacingValue = source.cellSpacingValue
        Me.cardSpacingValue = source.cardSpacingValue
        Me.rowSpacingBeforeValue = source.rowSpacingBeforeValue
        Me.rowSpacingAfterValue = source.rowSpacingAfterValue
        Me.maxSelectedCellsValue = source.maxSelectedCellsValue
        Me.maxSelectedRowsValue = source.maxSelectedRowsValue
        Me.nullTextValue = source.nullTextValue
        Me.rowSizingAutoMaxLinesValue = source.rowSizingAutoMaxLinesValue

        ' Border styles, enum settings and strings below are likewise plain field copies, so a
        ' value the source holds is taken without another Enum.IsDefined check.
        Me.borderStyleCellValue = source.borderStyleCellValue
        Me.borderStyleCardAreaValue = source.borderStyleCardAreaValue
        Me.borderStyleHeaderValue = source.borderStyleHeaderValue
        Me.borderStyleRowValue = source.borderStyleRowValue

        Me.rowSelectorsValue = source.rowSelectorsValue

        Me.allowAddNewValue = source.allowAddNewValue
        Me.allowColMovingValue = source.allowColMovingValue
        Me.allowColSizingValue = source.allowColSizingValue
        Me.allowColSwappingValue = source.allowColSwappingValue
        Me.allowDeleteValue = source.allowDeleteValue
        Me.allowGroupMovingValue = source.allowGroupMovingValue
        Me.allowGroupSwappingValue = source.allowGroupSwappingValue
        Me.allowUpdateValue = source.allowUpdateValue
        Me.rowSizingValue = source.rowSizingValue

        Me.selectTypeCellValue = source.selectTypeCellValue
        Me.selectTypeColValue = source.selectTypeColValue
        Me.selectTypeRowValue = source.selectTypeRowValue
        ' The cached strategies are cleared so the next ISelectionStrategyProvider access builds
        ' one for the copied select types. Without this, a strategy built for the old type would
        ' keep being returned.
        Me.cellSelectionStrategy = Nothing
        Me.columnSelectionStrategy = Nothing
        Me.rowSelectionStrategy = Nothing

        Me.tipStyleCellValue = source.tipStyleCellValue
        Me.tipStyleRowConnectorValue = source.tipStyleRowConnectorValue
        Me.tipStyleScrollValue = source.tipStyleScrollValue

        Me.cellMultiLineValue = source.cellMultiLineValue
        Me.cellClickActionValue = source.cellClickActionValue
        Me.rowSizingAreaValue = source.rowSizingAreaValue
        Me.headerClickActionValue = source.headerClickActionValue
        Me.expansionIndicatorValue = source.expansionIndicatorValue
        Me.groupByColumnsHiddenValue = source.groupByColumnsHiddenValue

        ' Mask and padding are copied raw. A source padding of -1 stays -1 and remains
        ' unserialized here.
        Me.groupByRowDescriptionMaskValue = source.groupByRowDescriptionMaskValue
        Me.groupByRowPaddingValue = source.groupByRowPaddingValue

        Me.allowGroupByValue = source.allowGroupByValue

        Me.selectTypeGroupByRowValue = source.selectTypeGroupByRowValue
        ' Same for the group-by row strategy after its select type has been copied.
        Me.groupByRowSelectionStrategy = Nothing

        Me.allowRowFilteringValue = source.allowRowFilteringValue

        Me.rowFilterModeValue = source.rowFilterModeValue

        Me.allowRowSummariesValue = source.allowRowSummariesValue

        Me.borderStyleSummaryFooterValue = source.borderStyleSummaryFooterValue
        Me.borderStyleSummaryValueValue = source.borderStyleSummaryValueValue

        Me.borderStyleSummaryFooterCaptionValue = source.borderStyleSummaryFooterCaptionValue

        Me.summaryFooterCaptionVisibleValue = source.summaryFooterCaptionVisibleValue

        ' appearance holders
        If source.appearanceHoldersValue IsNot Nothing Then
            Dim i As Integer
            ' Walks the source's indexes. The first read of Me.AppearanceHolders allocates this
            ' object's array, so a target with no holders gets a new 23-element array.
            For i = 0 To source.appearanceHoldersValue.Length - 1

                ' First remove the old subscription before replacing the appearance holder.
                If Me.AppearanceHolders(i) IsNot Nothing Then
                    ' Removes the subscription on the holder being replaced, so the discarded
                    ' holder no longer raises changes into this object.
                    RemoveHandler Me.appearanceHoldersValue(i).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                If source.appearanceHoldersValue(i) IsNot Nothing Then
                    ' Stores a Clone of the source holder rather than the source holder itself,
                    ' and hooks this object's handler to that clone.
                    Me.AppearanceHolders(i) = source.appearanceHoldersValue(i).Clone()
                    AddHandler Me.appearanceHoldersValue(i).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                Else
                    ' A source slot with no holder leaves this slot empty too, so
                    ' HasSlotAppearance becomes False for it.
                    Me.AppearanceHolders(i) = Nothing
                End If
            Next i
        Else
            ' A source with no array leaves this override with none, so every slot reports no
            ' appearance until one is created again.
            Me.appearanceHoldersValue = Nothing
        End If

        ' The key is copied unconditionally. The tag is copied only when the source would persist
        ' one; otherwise this object's own tag stays.
        Me.Key = source.Key
        If source.ShouldSerializeTag() Then
            Me.tagValue = source.Tag
        End If
    End Sub

#End Region 'CopyFrom

#Region "Appearance Helpers"

    ''' <summary>
    ''' Non-allocating test that is True only when the array, the slot's holder and an appearance on
    ''' that holder all exist. It reads the field rather than the AppearanceHolders property, so
    ''' asking never creates the array.
    ''' </summary>
    Friend Function HasSlotAppearance(ByVal slot As AppearanceSlot) As Boolean

        Return Me.appearanceHoldersValue IsNot Nothing AndAlso Me.appearanceHoldersValue(CInt(slot)) IsNot Nothing AndAlso Me.appearanceHoldersValue(CInt(slot)).HasAppearance

    End Function

    ''' <summary>
    ''' Checks HasSlotAppearance first, so GetSlotAppearance, which creates holders on demand, runs
    ''' only for a slot that already has an appearance. The appearance itself then decides whether
    ''' it holds anything to save.
    ''' </summary>
    Friend Function ShouldSerializeSlotAppearance(ByVal slot As AppearanceSlot) As Boolean
        Return Me.HasSlotAppearance(slot) AndAlso Me.GetSlotAppearance(slot).ShouldSerialize()
    End Function

    ''' <summary>
    ''' Resets an existing holder and raises the general PropertyIds.Appearance id rather than the
    ''' slot's own id. A slot with no holder is left alone and raises nothing.
    ''' </summary>
    Friend Sub ResetSlotAppearance(ByVal slot As AppearanceSlot)

        If Me.appearanceHoldersValue IsNot Nothing AndAlso Me.appearanceHoldersValue(CInt(slot)) IsNot Nothing Then
            Me.appearanceHoldersValue(CInt(slot)).Reset()
            Me.NotifyPropChange(PropertyIds.Appearance)
        End If
    End Sub

    ''' <summary>
    ''' Returns the slot's appearance, creating the array and the holder on first use. The new
    ''' holder is hooked to this object's change handler so that edits surface through
    ''' OnSubObjectPropChanged.
    ''' </summary>
    Friend Function GetSlotAppearance(ByVal slot As AppearanceSlot) As AppearanceBase

        Dim i As Integer = CInt(slot)

        ' AppearanceHolders property will instantiate the array of holders
        ' if necessary; lazy load an appearance
        If Me.AppearanceHolders(i) Is Nothing Then
            Me.AppearanceHolders(i) = New AppearanceHolder()
            ' The subscription is made once, when the holder is created; later calls find the
            ' holder and skip this block.
            AddHandler Me.appearanceHoldersValue(i).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
        End If

        ' Rebinds the holder to the layout's Appearances collection on every read while a layout
        ' is attached. With no layout, the holder keeps whatever collection it had.
        If Me.layout IsNot Nothing Then
            Me.appearanceHoldersValue(i).Collection = Me.layout.Appearances
        End If

        ' Read through the property, which is safe here because the holder at index i was made
        ' non-Nothing above.
        Return Me.AppearanceHolders(i).Appearance
    End Function

    ''' <summary>
    ''' Stores a new appearance in a slot and raises the slot's own property id from
    ''' appearancePropIds. For example, assigning CardCaptionAppearance uses slot 17, so the
    ''' notification carries appearancePropIds(17), which is PropertyIds.CardCaptionAppearance.
    ''' </summary>
    Private Sub SetSlotAppearance(ByVal slot As AppearanceSlot, ByVal appearance As AppearanceBase)
        Dim i As Integer = CInt(slot)

        ' do nothing if there is no change
        If Me.AppearanceHolders(i) Is Nothing OrElse _
            Not Me.AppearanceHolders(i).HasAppearance OrElse _
            appearance IsNot Me.AppearanceHolders(i).Appearance Then

            ' lazy load an appearance
            If Me.AppearanceHolders(i) Is Nothing Then
                ' Same lazy creation and single subscription as GetSlotAppearance, reached when
                ' the first access to a slot is a write.
                Me.AppearanceHolders(i) = New AppearanceHolder()
                AddHandler Me.appearanceHoldersValue(i).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If

            If Me.layout IsNot Nothing Then
                Me.appearanceHoldersValue(i).Collection = Me.layout.Appearances
            End If

            ' The holder takes the new appearance only after its collection binding is refreshed,
            ' in the same order GetSlotAppearance uses.
            Me.AppearanceHolders(i).Appearance = appearance

            ' The condition above skips all of this when the same appearance object is assigned to
            ' a slot that already holds it, so reassigning the current object raises nothing.
            Me.NotifyPropChange(appearancePropIds(i), Nothing)
        End If
    End Sub

#End Region ' Appearance Helpers

#Region "Appearance Properties"

    ''' <summary>
    ''' Determines the appearance of the active row.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_ActiveRowAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property ActiveRowAppearance() As AppearanceBase
        Get
            ' Reading this property creates the slot's holder, so a designer or any code that only
            ' reads it still allocates. HasActiveRowAppearance is the test that does not allocate.
            Return Me.GetSlotAppearance(AppearanceSlot.ActiveRow)
        End Get
        Set(ByVal value As AppearanceBase)
            ' Raises PropertyIds.ActiveRowAppearance, entry 0 of appearancePropIds, unless this
            ' exact object is already in slot 0.
            Me.SetSlotAppearance(AppearanceSlot.ActiveRow, value)
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the property browser and from designer serialization; it only reports, and never
    ''' allocates.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasActiveRowAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.ActiveRow)
        End Get
    End Property
    ''' <summary>
    ''' By the component-model naming convention, the designer finds
    ''' ShouldSerializeActiveRowAppearance and ResetActiveRowAppearance by name for the
    ''' ActiveRowAppearance property, even though they are not Public.
    ''' </summary>
    Protected Friend Function ShouldSerializeActiveRowAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.ActiveRow)
    End Function
    ''' <summary>
    ''' Resets the ActiveRowAppearance back to its default value
    ''' </summary>
    Public Sub ResetActiveRowAppearance()
        ' Resets only a holder that exists, and raises PropertyIds.Appearance rather than
        ' ActiveRowAppearance.
        Me.ResetSlotAppearance(AppearanceSlot.ActiveRow)
    End Sub

    ''' <summary>
    ''' Determines the appearance of the active cell.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_UltraGridOverride_P_ActiveCellAppearance"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property ActiveCellAppearance() As AppearanceBase
        Get
            ' Slot 1 in the holder array. Changes made to this appearance surface as
            ' appearancePropIds(1), PropertyIds.ActiveCellAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.ActiveCell)
        End Get
        Set(ByVal value As AppearanceBase)
            ' The type converter hides this property when the grid is a drop-down, but code can
            ' still set it and it is still serialized.
            Me.SetSlotAppearance(AppearanceSlot.ActiveCell, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasActiveCellAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.ActiveCell)
        End Get
    End Property
    Protected Friend Function ShouldSerializeActiveCellAppearance() As Boolean
        ' False when slot 1 has no holder or no appearance; otherwise the appearance decides.
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.ActiveCell)
    End Function
    ''' <summary>
    ''' Resets the <see cref="ActiveCellAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetActiveCellAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.ActiveCell)
    End Sub

    ''' <summary>
    ''' Determines the default appearance of cells.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_CellAppearance")> _
    Public Property CellAppearance() As AppearanceBase
        Get
            ' Slot 2. Its Has, ShouldSerialize and Reset members appear further down in this
            ' class, after CloneOverride.
            Return Me.GetSlotAppearance(AppearanceSlot.Cell)
        End Get
        Set(ByVal value As AppearanceBase)
            ' Raises PropertyIds.CellAppearance, index 2, when a different appearance object is
            ' stored.
            Me.SetSlotAppearance(AppearanceSlot.Cell, value)
        End Set
    End Property

    ''' <summary>
    ''' Determines the appearance of cell buttons.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_CellButtonAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property CellButtonAppearance() As AppearanceBase
        Get
            ' Slot 15, whose changes surface as appearancePropIds(15), CellButtonAppearance.
            ' Hidden on drop-down grids by the converter.
            Return Me.GetSlotAppearance(AppearanceSlot.CellButton)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.CellButton, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasCellButtonAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.CellButton)
        End Get
    End Property
    ''' <summary>
    ''' ShouldSerialize includes this check, so a cell-button appearance with data makes the whole
    ''' override serializable.
    ''' </summary>
    Protected Friend Function ShouldSerializeCellButtonAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.CellButton)
    End Function
    Public Sub ResetCellButtonAppearance()
        ' Only an existing holder is reset, and the notification raised is PropertyIds.Appearance,
        ' not CellButtonAppearance.
        Me.ResetSlotAppearance(AppearanceSlot.CellButton)
    End Sub

    ''' <summary>
    ''' Determines the appearance of the card area. In card-view mode, the space between cards is the card area.
    ''' </summary>
    <LocalizedCategory("LC_Appearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_UltraGridOverride_P_CardAreaAppearance")> _
    Public Property CardAreaAppearance() As AppearanceBase
        Get
            ' Slot 16, which belongs to card view. The converter hides it for drop-down grids.
            Return Me.GetSlotAppearance(AppearanceSlot.CardArea)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.CardArea, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasCardAreaAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.CardArea)
        End Get
    End Property
    Protected Friend Function ShouldSerializeCardAreaAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.CardArea)
    End Function
    Public Sub ResetCardAreaAppearance()
        ' Like every slot reset here, this leaves the holder in place and only resets its
        ' contents.
        Me.ResetSlotAppearance(AppearanceSlot.CardArea)
    End Sub

    ''' <summary>
    ''' Determines the appearance of the caption of the active card in card view.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_ActiveCardCaptionAppearance")> _
    Public Property ActiveCardCaptionAppearance() As AppearanceBase
        Get
            ' Slot 18. The enum places CardCaption at 17 before ActiveCardCaption at 18, which is
            ' not the order these properties are declared in; the array index always follows the
            ' enum.
            Return Me.GetSlotAppearance(AppearanceSlot.ActiveCardCaption)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.ActiveCardCaption, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasActiveCardCaptionAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.ActiveCardCaption)
        End Get
    End Property
    Protected Friend Function ShouldSerializeActiveCardCaptionAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.ActiveCardCaption)
    End Function
    Public Sub ResetActiveCardCaptionAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.ActiveCardCaption)
    End Sub

    ''' <summary>
    ''' Determines the appearance of card captions in card view.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_UltraGridOverride_P_CardCaptionAppearance"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property CardCaptionAppearance() As AppearanceBase
        Get
            ' Slot 17, surfaced as appearancePropIds(17), CardCaptionAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.CardCaption)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.CardCaption, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasCardCaptionAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.CardCaption)
        End Get
    End Property
    Protected Friend Function ShouldSerializeCardCaptionAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.CardCaption)
    End Function
    Public Sub ResetCardCaptionAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.CardCaption)
    End Sub

    ''' <summary>
    ''' Determines the appearance of the captions of selected cards in card view.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_SelectedCardCaptionAppearance")> _
    Public Property SelectedCardCaptionAppearance() As AppearanceBase
        Get
            ' Slot 19. Hidden from drop-down grids by the type converter.
            Return Me.GetSlotAppearance(AppearanceSlot.SelectedCardCaption)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.SelectedCardCaption, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasSelectedCardCaptionAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.SelectedCardCaption)
        End Get
    End Property
    Protected Friend Function ShouldSerializeSelectedCardCaptionAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.SelectedCardCaption)
    End Function
    Public Sub ResetSelectedCardCaptionAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.SelectedCardCaption)
    End Sub

    ''' <summary>
    ''' Determines the appearance of mask literals.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_MaskLiteralsAppearance"), _
    LocalizedCategory("LC_Appearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property MaskLiteralsAppearance() As AppearanceBase
        Get
            ' Slot 14. Its ShouldSerialize and Reset members appear further down, next to the cell
            ' appearance ones.
            Return Me.GetSlotAppearance(AppearanceSlot.MaskLiterals)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.MaskLiterals, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasMaskLiteralsAppearance() As Boolean
        Get
            ' A Has check for slot 14, built like the others on HasSlotAppearance, so it never
            ' creates the array.
            Return Me.HasSlotAppearance(AppearanceSlot.MaskLiterals)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasCellAppearance() As Boolean
        Get
            ' Same non-allocating test for slot 2, the general cell appearance.
            Return Me.HasSlotAppearance(AppearanceSlot.Cell)
        End Get
    End Property

    ''' <summary>
    ''' Returns a copy of this UltraGridOverride object.
    ''' </summary>
    Friend Function CloneOverride() As UltraGridOverride
        ' MemberwiseClone copies every field, including layout, the strategy caches and the
        ' reference to the holder array. The block below then gives the clone its own array of
        ' cloned holders.
        Dim clone As UltraGridOverride = CType(MyBase.MemberwiseClone(), UltraGridOverride)

        clone.cellPaddingValue = Me.cellPaddingValue
        clone.cellSpacingValue = Me.cellSpacingValue
        clone.rowSpacingBeforeValue = Me.rowSpacingBeforeValue
        clone.rowSpacingAfterValue = Me.rowSpacingAfterValue
        clone.defaultColWidthValue = Me.defaultColWidthValue
        clone.defaultRowHeightValue = Me.defaultRowHeightValue
        clone.maxSelectedRowsValue = Me.maxSelectedRowsValue
        clone.maxSelectedCellsValue = Me.maxSelectedCellsValue
        clone.rowSizingAutoMaxLinesValue = Me.rowSizingAutoMaxLinesValue

        clone.Key = Me.Key
        ' tagValue is assigned from this object's Tag, so the clone starts with the same tag
        ' object.
        clone.tagValue = MyBase.Tag

        If Me.appearanceHoldersValue IsNot Nothing Then
            ' give the clone its own array so the original's holders stay untouched
            clone.appearanceHoldersValue = New AppearanceHolder(Me.appearanceHoldersValue.Length - 1) {}
            Dim i As Integer
            ' The new array has the source array's length, so a 23-element array stays 23 elements
            ' and the slot indexes line up.
            For i = 0 To Me.appearanceHoldersValue.Length - 1

                If Me.appearanceHoldersValue(i) IsNot Nothing Then
                    ' Each holder is cloned and hooked to clone.SubObjectPropChangeHandler, the
                    ' clone's own handler, so its appearance changes notify the clone and not this
                    ' object.
                    clone.appearanceHoldersValue(i) = Me.appearanceHoldersValue(i).Clone()
                    AddHandler clone.appearanceHoldersValue(i).SubObjectPropChanged, clone.SubObjectPropChangeHandler
                Else
                    clone.appearanceHoldersValue(i) = Nothing
                End If

            Next i
        End If

        ' The clone still shares layout and any cached selection strategies with this object, as
        ' the memberwise copy left them.
        Return clone
    End Function

    Protected Friend Function ShouldSerializeCellAppearance() As Boolean
        ' Slot 2 check; it is part of the ShouldSerialize chain.
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.Cell)
    End Function

    ''' <summary>
    ''' Resets the <see cref="CellAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetCellAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.Cell)
    End Sub

    Protected Friend Function ShouldSerializeMaskLiteralsAppearance() As Boolean
        ' Slot 14 check used by the designer through the naming convention.
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.MaskLiterals)
    End Function
    Public Sub ResetMaskLiteralsAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.MaskLiterals)
    End Sub

    ''' <summary>
    ''' Determines the appearance of an active cell when it is in edit mode.
    ''' </summary>
    <LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_EditCellAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property EditCellAppearance() As AppearanceBase
        Get
            ' Slot 3, surfaced as appearancePropIds(3), EditCellAppearance. Hidden on drop-down
            ' grids.
            Return Me.GetSlotAppearance(AppearanceSlot.EditCell)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.EditCell, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasEditCellAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.EditCell)
        End Get
    End Property
    Protected Friend Function ShouldSerializeEditCellAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.EditCell)
    End Function
    ''' <summary>
    ''' Resets the <see cref="EditCellAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetEditCellAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.EditCell)
    End Sub

    ''' <summary>
    ''' Determines the appearance of column headers.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_HeaderAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property HeaderAppearance() As AppearanceBase
        Get
            ' Slot 4. GetObjectData writes this holder under the entry name "4".
            Return Me.GetSlotAppearance(AppearanceSlot.Header)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.Header, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasHeaderAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.Header)
        End Get
    End Property
    Protected Friend Function ShouldSerializeHeaderAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.Header)
    End Function
    ''' <summary>
    ''' Resets the <see cref="HeaderAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetHeaderAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.Header)
    End Sub

    ''' <summary>
    ''' Determines the appearance of alternate rows.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_UltraGridOverride_P_RowAlternateAppearance"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property RowAlternateAppearance() As AppearanceBase
        Get
            ' Slot 6, surfaced as appearancePropIds(6), RowAlternateAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.RowAlternate)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.RowAlternate, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasRowAlternateAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.RowAlternate)
        End Get
    End Property
    Protected Friend Function ShouldSerializeRowAlternateAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.RowAlternate)
    End Function
    ''' <summary>
    ''' Resets the RowAlternateAppearance back to its default value
    ''' </summary>
    Public Sub ResetRowAlternateAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.RowAlternate)
    End Sub

    ''' <summary>
    ''' Determines the appearance of row selectors.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_RowSelectorAppearance")> _
    Public Property RowSelectorAppearance() As AppearanceBase
        Get
            ' Slot 9, surfaced as appearancePropIds(9), RowSelectorAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.RowSelector)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.RowSelector, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasRowSelectorAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.RowSelector)
        End Get
    End Property
    Protected Friend Function ShouldSerializeRowSelectorAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.RowSelector)
    End Function
    ''' <summary>
    ''' Resets the <see cref="RowSelectorAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetRowSelectorAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.RowSelector)
    End Sub

    ''' <summary>
    ''' Determines the appearance of selected cells.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_SelectedCellAppearance"), _
    LocalizedCategory("LC_Appearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property SelectedCellAppearance() As AppearanceBase
        Get
            ' Slot 7. Its change id is appearancePropIds(7), which is
            ' PropertyIds.SelectecCellAppearance. Hidden for drop-down grids.
            Return Me.GetSlotAppearance(AppearanceSlot.SelectedCell)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.SelectedCell, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasSelectedCellAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.SelectedCell)
        End Get
    End Property
    Protected Friend Function ShouldSerializeSelectedCellAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.SelectedCell)
    End Function
    ''' <summary>
    ''' Resets the <see cref="SelectedCellAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetSelectedCellAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.SelectedCell)
    End Sub

    ''' <summary>
    ''' Determines the appearance of selected rows.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_SelectedRowAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property SelectedRowAppearance() As AppearanceBase
        Get
            ' Slot 8, surfaced as appearancePropIds(8), SelectedRowAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.SelectedRow)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.SelectedRow, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasSelectedRowAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.SelectedRow)
        End Get
    End Property
    Protected Friend Function ShouldSerializeSelectedRowAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.SelectedRow)
    End Function
    ''' <summary>
    ''' Resets the <see cref="SelectedRowAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetSelectedRowAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.SelectedRow)
    End Sub

    ''' <summary>
    ''' Determines the default appearance of rows.
    ''' </summary>
    <LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_RowAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property RowAppearance() As AppearanceBase
        Get
            ' Slot 5, surfaced as appearancePropIds(5), RowAppearance. Reset calls
            ' ResetRowAppearance among the slot resets.
            Return Me.GetSlotAppearance(AppearanceSlot.Row)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.Row, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasRowAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.Row)
        End Get
    End Property
    Protected Friend Function ShouldSerializeRowAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.Row)
    End Function
    ''' <summary>
    ''' Resets the <see cref="RowAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetRowAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.Row)
    End Sub

    ''' <summary>
    ''' Determines the appearance of row-preview areas.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_RowPreviewAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property RowPreviewAppearance() As AppearanceBase
        Get
            ' Slot 10, surfaced as appearancePropIds(10), RowPreviewAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.RowPreview)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.RowPreview, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasRowPreviewAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.RowPreview)
        End Get
    End Property
    Protected Friend Function ShouldSerializeRowPreviewAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.RowPreview)
    End Function
    ''' <summary>
    ''' Resets the <see cref="RowPreviewAppearance"/> back to its default value
    ''' </summary>
    Public Sub ResetRowPreviewAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.RowPreview)
    End Sub

    ''' <summary>
    ''' Determines the appearance of summary footers.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_SummaryFooterAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property SummaryFooterAppearance() As AppearanceBase
        Get
            ' Slot 20, the first of the three summary slots, surfaced as SummaryFooterAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.SummaryFooter)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.SummaryFooter, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasSummaryFooterAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.SummaryFooter)
        End Get
    End Property
    Protected Friend Function ShouldSerializeSummaryFooterAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.SummaryFooter)
    End Function
    Public Sub ResetSummaryFooterAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.SummaryFooter)
    End Sub

    ''' <summary>
    ''' Determines the appearance of summary footer captions.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_SummaryFooterCaptionAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property SummaryFooterCaptionAppearance() As AppearanceBase
        Get
            ' Slot 21, surfaced as appearancePropIds(21), SummaryFooterCaptionAppearance.
            Return Me.GetSlotAppearance(AppearanceSlot.SummaryFooterCaption)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.SummaryFooterCaption, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasSummaryFooterCaptionAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.SummaryFooterCaption)
        End Get
    End Property
    Protected Friend Function ShouldSerializeSummaryFooterCaptionAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.SummaryFooterCaption)
    End Function
    Public Sub ResetSummaryFooterCaptionAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.SummaryFooterCaption)
    End Sub

    ''' <summary>
    ''' Determines the appearance of summary values.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_UltraGridOverride_P_SummaryValueAppearance"), _
    LocalizedCategory("LC_Appearance")> _
    Public Property SummaryValueAppearance() As AppearanceBase
        Get
            ' Slot 22, the last index, equal to DEFAULT_APP_COUNT. The enum alias
            ' SummaryValueAppearance addresses the same holder.
            Return Me.GetSlotAppearance(AppearanceSlot.SummaryValue)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.SummaryValue, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasSummaryValueAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.SummaryValue)
        End Get
    End Property
    Protected Friend Function ShouldSerializeSummaryValueAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.SummaryValue)
    End Function
    Public Sub ResetSummaryValueAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.SummaryValue)
    End Sub

#End Region 'Appearance Properties

#Region "Behavior and Display Properties"

    ''' <summary>
    ''' Unlike most setters here, an undefined value raises InvalidEnumArgumentException, which
    ''' derives from ArgumentException, and carries the rejected number and the enum type.
    ''' </summary>
    <LocalizedDescription("LDR_SummaryFooterCaptionVisible")> _
    Public Property SummaryFooterCaptionVisible() As DefaultableBoolean
        Get
            Return Me.summaryFooterCaptionVisibleValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' The range check runs only on a change, so assigning the value already stored never
            ' throws.
            If Me.summaryFooterCaptionVisibleValue <> value Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New InvalidEnumArgumentException(StringResources.GetString("LER_Exception_342"), CInt(value), GetType(DefaultableBoolean))
                End If
                Me.summaryFooterCaptionVisibleValue = value
                Me.NotifyPropChange(PropertyIds.SummaryFooterCaptionVisible)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Default means unset; any other member is persisted.
    ''' </summary>
    Protected Friend Function ShouldSerializeSummaryFooterCaptionVisible() As Boolean
        Return DefaultableBoolean.Default <> Me.summaryFooterCaptionVisibleValue
    End Function
    Public Sub ResetSummaryFooterCaptionVisible()
        ' Through the setter, so resetting from a non-default value raises a notification.
        Me.SummaryFooterCaptionVisible = DefaultableBoolean.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowAddNew")> _
    Public Property AllowAddNew() As AllowAddNew
        Get
            Return Me.allowAddNewValue
        End Get
        Set(ByVal value As AllowAddNew)
            ' This is the pattern the enum settings below share: compare, validate with
            ' Enum.IsDefined, store, notify. A rejected value throws before the field is touched,
            ' so the old value remains and nothing is raised.
            If value <> Me.allowAddNewValue Then
                ' Enum.IsDefined rejects a number cast into the enum that matches no declared
                ' member.
                If Not [Enum].IsDefined(GetType(AllowAddNew), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_193"))
                End If
                Me.allowAddNewValue = value
                ' Passing the property's own id lets listeners tell which setting changed.
                Me.NotifyPropChange(PropertyIds.AllowAddNew, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowAddNew() As Boolean
        ' Drives both designer persistence and GetObjectData, which writes AllowAddNew only when
        ' this returns True.
        Return Me.allowAddNewValue <> AllowAddNew.Default
    End Function
    Public Sub ResetAllowAddNew()
        ' Through the setter, so the reset validates trivially and notifies only when the value
        ' was not already Default.
        Me.AllowAddNew = AllowAddNew.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowColMoving")> _
    Public Property AllowColMoving() As AllowColMoving
        Get
            Return Me.allowColMovingValue
        End Get
        Set(ByVal value As AllowColMoving)
            ' Hidden by the type converter for drop-down grids, but still copied, serialized and
            ' loaded like any other setting.
            If value <> Me.allowColMovingValue Then
                If Not [Enum].IsDefined(GetType(AllowColMoving), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_194"))
                End If
                Me.allowColMovingValue = value
                Me.NotifyPropChange(PropertyIds.AllowColMoving, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowColMoving() As Boolean
        ' Any non-Default column-moving value makes ShouldSerialize, and therefore GetObjectData,
        ' include it.
        Return Me.allowColMovingValue <> AllowColMoving.Default
    End Function
    Public Sub ResetAllowColMoving()
        Me.AllowColMoving = AllowColMoving.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_AllowColSizing"), LocalizedCategory("LC_Behavior")> _
    Public Property AllowColSizing() As AllowColSizing
        Get
            Return Me.allowColSizingValue
        End Get
        Set(ByVal value As AllowColSizing)
            ' Same compare-validate-store-notify pattern; on an invalid value it throws
            ' ArgumentException and keeps the old value.
            If value <> Me.allowColSizingValue Then
                If Not [Enum].IsDefined(GetType(AllowColSizing), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_195"))
                End If
                Me.allowColSizingValue = value
                Me.NotifyPropChange(PropertyIds.AllowColSizing, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowColSizing() As Boolean
        Return Me.allowColSizingValue <> AllowColSizing.Default
    End Function
    Public Sub ResetAllowColSizing()
        Me.AllowColSizing = AllowColSizing.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowColSwapping")> _
    Public Property AllowColSwapping() As AllowColSwapping
        Get
            Return Me.allowColSwappingValue
        End Get
        Set(ByVal value As AllowColSwapping)
            ' Column swapping follows the same pattern, and the converter hides it on drop-down
            ' grids.
            If value <> Me.allowColSwappingValue Then
                If Not [Enum].IsDefined(GetType(AllowColSwapping), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_196"))
                End If
                Me.allowColSwappingValue = value
                Me.NotifyPropChange(PropertyIds.AllowColSwapping, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowColSwapping() As Boolean
        Return Me.allowColSwappingValue <> AllowColSwapping.Default
    End Function
    Public Sub ResetAllowColSwapping()
        Me.AllowColSwapping = AllowColSwapping.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowDelete")> _
    Public Property AllowDelete() As DefaultableBoolean
        Get
            Return Me.allowDeleteValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' DefaultableBoolean settings reject any number outside the enum's members, the same
            ' way the specific enums do.
            If value <> Me.allowDeleteValue Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_197"))
                End If
                Me.allowDeleteValue = value
                Me.NotifyPropChange(PropertyIds.AllowDelete, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowDelete() As Boolean
        Return Me.allowDeleteValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetAllowDelete()
        Me.AllowDelete = DefaultableBoolean.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_AllowGroupMoving"), LocalizedCategory("LC_Behavior")> _
    Public Property AllowGroupMoving() As AllowGroupMoving
        Get
            Return Me.allowGroupMovingValue
        End Get
        Set(ByVal value As AllowGroupMoving)
            ' The group-moving setting uses its own AllowGroupMoving enum, which is checked
            ' against that type.
            If value <> Me.allowGroupMovingValue Then
                If Not [Enum].IsDefined(GetType(AllowGroupMoving), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_198"))
                End If
                Me.allowGroupMovingValue = value
                Me.NotifyPropChange(PropertyIds.AllowGroupMoving, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowGroupMoving() As Boolean
        Return Me.allowGroupMovingValue <> AllowGroupMoving.Default
    End Function
    Public Sub ResetAllowGroupMoving()
        Me.AllowGroupMoving = AllowGroupMoving.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_AllowGroupSwapping"), LocalizedCategory("LC_Behavior")> _
    Public Property AllowGroupSwapping() As AllowGroupSwapping
        Get
            Return Me.allowGroupSwappingValue
        End Get
        Set(ByVal value As AllowGroupSwapping)
            ' Same pattern as group moving, keyed to AllowGroupSwapping.
            If value <> Me.allowGroupSwappingValue Then
                If Not [Enum].IsDefined(GetType(AllowGroupSwapping), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_199"))
                End If
                Me.allowGroupSwappingValue = value
                Me.NotifyPropChange(PropertyIds.AllowGroupSwapping, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowGroupSwapping() As Boolean
        Return Me.allowGroupSwappingValue <> AllowGroupSwapping.Default
    End Function
    Public Sub ResetAllowGroupSwapping()
        Me.AllowGroupSwapping = AllowGroupSwapping.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowGroupBy")> _
    Public Property AllowGroupBy() As DefaultableBoolean
        Get
            Return Me.allowGroupByValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' Hidden on drop-down grids. Loading restores it through this setter, so a stored
            ' value is validated again.
            If value <> Me.allowGroupByValue Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_98"))
                End If
                Me.allowGroupByValue = value
                Me.NotifyPropChange(PropertyIds.AllowGroupBy, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowGroupBy() As Boolean
        Return Me.allowGroupByValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetAllowGroupBy()
        Me.AllowGroupBy = DefaultableBoolean.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_RowFilterMode")> _
    Public Property RowFilterMode() As RowFilterMode
        Get
            Return Me.rowFilterModeValue
        End Get
        Set(ByVal value As RowFilterMode)
            ' Not hidden for drop-down grids. When loaded, the deserialization constructor writes
            ' rowFilterModeValue directly, bypassing this check and its notification.
            If value <> Me.rowFilterModeValue Then
                If Not [Enum].IsDefined(GetType(RowFilterMode), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_200"))
                End If
                Me.rowFilterModeValue = value
                Me.NotifyPropChange(PropertyIds.RowFilterMode, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowFilterMode() As Boolean
        Return Me.rowFilterModeValue <> RowFilterMode.Default
    End Function
    Public Sub ResetRowFilterMode()
        Me.RowFilterMode = RowFilterMode.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowRowFiltering")> _
    Public Property AllowRowFiltering() As DefaultableBoolean
        Get
            Return Me.allowRowFilteringValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' The deserialization constructor also writes this field directly, so only code
            ' assignments pass through the validation here.
            If value <> Me.allowRowFilteringValue Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_201"))
                End If
                Me.allowRowFilteringValue = value
                Me.NotifyPropChange(PropertyIds.AllowRowFiltering, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowRowFiltering() As Boolean
        Return Me.allowRowFilteringValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetAllowRowFiltering()
        Me.AllowRowFiltering = DefaultableBoolean.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_AllowRowSummaries"), LocalizedCategory("LC_Behavior")> _
    Public Property AllowRowSummaries() As AllowRowSummaries
        Get
            Return Me.allowRowSummariesValue
        End Get
        Set(ByVal value As AllowRowSummaries)
            ' Throws InvalidEnumArgumentException, as SummaryFooterCaptionVisible does. Loading
            ' writes the field directly.
            If value <> Me.allowRowSummariesValue Then
                If Not [Enum].IsDefined(GetType(AllowRowSummaries), value) Then
                    Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_314"), CInt(value), GetType(AllowRowSummaries))
                End If
                Me.allowRowSummariesValue = value
                Me.NotifyPropChange(PropertyIds.AllowRowSummaries, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowRowSummaries() As Boolean
        Return Me.allowRowSummariesValue <> AllowRowSummaries.Default
    End Function
    Public Sub ResetAllowRowSummaries()
        Me.AllowRowSummaries = AllowRowSummaries.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_GroupByColumnsHidden"), LocalizedCategory("LC_Display")> _
    Public Property GroupByColumnsHidden() As DefaultableBoolean
        Get
            Return Me.groupByColumnsHiddenValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' Hidden for drop-down grids, and restored through this setter on load.
            If value <> Me.groupByColumnsHiddenValue Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_202"))
                End If
                Me.groupByColumnsHiddenValue = value
                Me.NotifyPropChange(PropertyIds.GroupByColumnsHidden, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeGroupByColumnsHidden() As Boolean
        Return Me.groupByColumnsHiddenValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetGroupByColumnsHidden()
        Me.GroupByColumnsHidden = DefaultableBoolean.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_AllowUpdate")> _
    Public Property AllowUpdate() As DefaultableBoolean
        Get
            Return Me.allowUpdateValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' Same pattern; a change raises PropertyIds.AllowUpdate.
            If value <> Me.allowUpdateValue Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_203"))
                End If
                Me.allowUpdateValue = value
                Me.NotifyPropChange(PropertyIds.AllowUpdate, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeAllowUpdate() As Boolean
        Return Me.allowUpdateValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetAllowUpdate()
        Me.AllowUpdate = DefaultableBoolean.Default
    End Sub

    <LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_UltraGridOverride_P_BorderStyleRow")> _
    Public Property BorderStyleRow() As UIElementBorderStyle
        Get
            Return Me.borderStyleRowValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' Border styles are checked against UIElementBorderStyle. The row border is not hidden
            ' on drop-down grids.
            If value <> Me.borderStyleRowValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_204"))
                End If
                Me.borderStyleRowValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleRow, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleRow() As Boolean
        Return Me.borderStyleRowValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleRow()
        Me.BorderStyleRow = UIElementBorderStyle.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_BorderStyleSummaryFooter"), LocalizedCategory("LC_Appearance")> _
    Public Property BorderStyleSummaryFooter() As UIElementBorderStyle
        Get
            Return Me.borderStyleSummaryFooterValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' Loading assigns borderStyleSummaryFooterValue directly, so restored values skip this
            ' check and the notification.
            If value <> Me.borderStyleSummaryFooterValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_V2_ArgumentException_336"))
                End If
                Me.borderStyleSummaryFooterValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleSummaryFooter, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleSummaryFooter() As Boolean
        Return Me.borderStyleSummaryFooterValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleSummaryFooter()
        Me.BorderStyleSummaryFooter = UIElementBorderStyle.Default
    End Sub

    <LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_UltraGridOverride_P_BorderStyleSummaryValue")> _
    Public Property BorderStyleSummaryValue() As UIElementBorderStyle
        Get
            Return Me.borderStyleSummaryValueValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' Same as the summary footer border: validated here, written directly on load.
            If value <> Me.borderStyleSummaryValueValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_V2_ArgumentException_337"))
                End If
                Me.borderStyleSummaryValueValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleSummaryValue, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleSummaryValue() As Boolean
        Return Me.borderStyleSummaryValueValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleSummaryValue()
        Me.BorderStyleSummaryValue = UIElementBorderStyle.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_BorderStyleSummaryFooterCaption"), LocalizedCategory("LC_Appearance")> _
    Public Property BorderStyleSummaryFooterCaption() As UIElementBorderStyle
        Get
            Return Me.borderStyleSummaryFooterCaptionValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' Third summary border, handled the same way on load.
            If value <> Me.borderStyleSummaryFooterCaptionValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_V2_ArgumentException_338"))
                End If
                Me.borderStyleSummaryFooterCaptionValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleSummaryFooterCaption, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleSummaryFooterCaption() As Boolean
        Return Me.borderStyleSummaryFooterCaptionValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleSummaryFooterCaption()
        Me.BorderStyleSummaryFooterCaption = UIElementBorderStyle.Default
    End Sub

    <LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_UltraGridOverride_P_BorderStyleCell")> _
    Public Property BorderStyleCell() As UIElementBorderStyle
        Get
            Return Me.borderStyleCellValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' The cell border is validated and notified on every path, including load.
            If value <> Me.borderStyleCellValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_205"))
                End If
                Me.borderStyleCellValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleCell, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleCell() As Boolean
        Return Me.borderStyleCellValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleCell()
        Me.BorderStyleCell = UIElementBorderStyle.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_BorderStyleCard"), LocalizedCategory("LC_Appearance")> _
    Public Property BorderStyleCardArea() As UIElementBorderStyle
        Get
            Return Me.borderStyleCardAreaValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' Hidden for drop-down grids, as card-view settings are.
            If value <> Me.borderStyleCardAreaValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_206"))
                End If
                Me.borderStyleCardAreaValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleCardArea, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleCardArea() As Boolean
        Return Me.borderStyleCardAreaValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleCardArea()
        ' This goes through the setter, so a change notification is raised when the value
        ' changes. This applies both when Reset calls it and when it is called directly.
        Me.BorderStyleCardArea = UIElementBorderStyle.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_BorderStyleHeader"), LocalizedCategory("LC_Appearance")> _
    Public Property BorderStyleHeader() As UIElementBorderStyle
        Get
            Return Me.borderStyleHeaderValue
        End Get
        Set(ByVal value As UIElementBorderStyle)
            ' The header border stays visible for drop-down grids, and load restores it through
            ' this setter.
            If value <> Me.borderStyleHeaderValue Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_207"))
                End If
                Me.borderStyleHeaderValue = value
                Me.NotifyPropChange(PropertyIds.BorderStyleHeader, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeBorderStyleHeader() As Boolean
        Return Me.borderStyleHeaderValue <> UIElementBorderStyle.Default
    End Function
    Public Sub ResetBorderStyleHeader()
        Me.BorderStyleHeader = UIElementBorderStyle.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_CellClickAction")> _
    Public Property CellClickAction() As CellClickAction
        Get
            Return Me.cellClickActionValue
        End Get
        Set(ByVal value As CellClickAction)
            ' Hidden for drop-down grids; a change raises PropertyIds.CellClickAction.
            If value <> Me.cellClickActionValue Then
                If Not [Enum].IsDefined(GetType(CellClickAction), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_208"))
                End If
                Me.cellClickActionValue = value
                Me.NotifyPropChange(PropertyIds.CellClickAction, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeCellClickAction() As Boolean
        Return Me.cellClickActionValue <> CellClickAction.Default
    End Function
    Public Sub ResetCellClickAction()
        Me.CellClickAction = CellClickAction.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_CellMultiLine")> _
    Public Property CellMultiLine() As DefaultableBoolean
        Get
            Return Me.cellMultiLineValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            ' Stays visible on drop-down grids. Load restores it through this setter.
            If value <> Me.cellMultiLineValue Then
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_88"))
                End If
                Me.cellMultiLineValue = value
                Me.NotifyPropChange(PropertyIds.CellMultiLine, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeCellMultiLine() As Boolean
        Return Me.cellMultiLineValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetCellMultiLine()
        Me.CellMultiLine = DefaultableBoolean.Default
    End Sub

    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridOverride_P_CellPadding")> _
    Public Property CellPadding() As Integer
        Get
            Return Me.cellPaddingValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.cellPaddingValue Then
                ' Any negative input collapses to -1, the reset value. Setting CellPadding = -7
                ' stores -1, after which ShouldSerializeCellPadding returns False and nothing is
                ' persisted.
                If value < 0 Then
                    Me.cellPaddingValue = -1
                Else
                    Me.cellPaddingValue = value
                End If
                Me.NotifyPropChange(PropertyIds.CellPadding, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeCellPadding() As Boolean
        ' The >= 0 test keeps 0 as a persisted value, distinct from the unset -1.
        Return Me.cellPaddingValue >= 0
    End Function
    Public Sub ResetCellPadding()
        Me.CellPadding = -1
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_CellSpacing"), LocalizedCategory("LC_Display")> _
    Public Property CellSpacing() As Integer
        Get
            Return Me.cellSpacingValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.cellSpacingValue Then
                ' Same clamping: CellSpacing = -3 stores -1, CellSpacing = 0 stores 0 and is
                ' serialized.
                If value < 0 Then
                    Me.cellSpacingValue = -1
                Else
                    Me.cellSpacingValue = value
                End If
                Me.NotifyPropChange(PropertyIds.CellSpacing, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeCellSpacing() As Boolean
        Return Me.cellSpacingValue >= 0
    End Function
    Public Sub ResetCellSpacing()
        Me.CellSpacing = -1
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_CardSpacing"), LocalizedCategory("LC_Display")> _
    Public Property CardSpacing() As Integer
        Get
            Return Me.cardSpacingValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.cardSpacingValue Then
                ' Same clamping when set through this property. The deserialization constructor
                ' writes cardSpacingValue directly, so a loaded value does not pass through this
                ' branch.
                If value < 0 Then
                    Me.cardSpacingValue = -1
                Else
                    Me.cardSpacingValue = value
                End If
                Me.NotifyPropChange(PropertyIds.CardSpacing, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeCardSpacing() As Boolean
        ' GetObjectData writes CardSpacing last among the settings, before the appearance holders.
        Return Me.cardSpacingValue >= 0
    End Function
    Public Sub ResetCardSpacing()
        Me.CardSpacing = -1
    End Sub

    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridOverride_P_DefaultColWidth")> _
    Public Property DefaultColWidth() As Integer
        Get
            Return Me.defaultColWidthValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.defaultColWidthValue Then
                ' Same clamping: DefaultColWidth = -50 stores -1, while DefaultColWidth = 80
                ' stores 80 and is serialized.
                If value < 0 Then
                    Me.defaultColWidthValue = -1
                Else
                    Me.defaultColWidthValue = value
                End If
                Me.NotifyPropChange(PropertyIds.DefaultColWidth, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeDefaultColWidth() As Boolean
        Return Me.defaultColWidthValue >= 0
    End Function
    Public Sub ResetDefaultColWidth()
        Me.DefaultColWidth = -1
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_DefaultRowHeight"), LocalizedCategory("LC_Display")> _
    Public Property DefaultRowHeight() As Integer
        Get
            Return Me.defaultRowHeightValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.defaultRowHeightValue Then
                ' Same clamping for the row height; ResetDefaultRowHeight assigns -1 directly.
                If value < 0 Then
                    Me.defaultRowHeightValue = -1
                Else
                    Me.defaultRowHeightValue = value
                End If
                Me.NotifyPropChange(PropertyIds.DefaultRowHeight, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeDefaultRowHeight() As Boolean
        Return Me.defaultRowHeightValue >= 0
    End Function
    Public Sub ResetDefaultRowHeight()
        Me.DefaultRowHeight = -1
    End Sub

    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridOverride_P_ExpansionIndicator")> _
    Public Property ExpansionIndicator() As ShowExpansionIndicator
        Get
            Return Me.expansionIndicatorValue
        End Get
        Set(ByVal value As ShowExpansionIndicator)
            If value <> Me.expansionIndicatorValue Then
                ' Hidden on drop-down grids; checked against ShowExpansionIndicator, the enum this
                ' property is declared with.
                If Not [Enum].IsDefined(GetType(ShowExpansionIndicator), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_209"))
                End If
                Me.expansionIndicatorValue = value
                Me.NotifyPropChange(PropertyIds.ExpansionIndicator, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeExpansionIndicator() As Boolean
        Return Me.expansionIndicatorValue <> ShowExpansionIndicator.Default
    End Function
    Public Sub ResetExpansionIndicator()
        Me.ExpansionIndicator = ShowExpansionIndicator.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_HeaderClickAction")> _
    Public Property HeaderClickAction() As HeaderClickAction
        Get
            Return Me.headerClickActionValue
        End Get
        Set(ByVal value As HeaderClickAction)
            If value <> Me.headerClickActionValue Then
                ' Hidden on drop-down grids; same validation pattern.
                If Not [Enum].IsDefined(GetType(HeaderClickAction), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_210"))
                End If
                Me.headerClickActionValue = value
                Me.NotifyPropChange(PropertyIds.HeaderClickAction, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeHeaderClickAction() As Boolean
        Return Me.headerClickActionValue <> HeaderClickAction.Default
    End Function
    Public Sub ResetHeaderClickAction()
        Me.HeaderClickAction = HeaderClickAction.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_MaxSelectedCells")> _
    Public Property MaxSelectedCells() As Integer
        Get
            Return Me.maxSelectedCellsValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.maxSelectedCellsValue Then
                ' Same clamping: MaxSelectedCells = -2 stores -1. Hidden for drop-down grids.
                If value < 0 Then
                    Me.maxSelectedCellsValue = -1
                Else
                    Me.maxSelectedCellsValue = value
                End If
                Me.NotifyPropChange(PropertyIds.MaxSelectedCells, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeMaxSelectedCells() As Boolean
        Return Me.maxSelectedCellsValue >= 0
    End Function
    Public Sub ResetMaxSelectedCells()
        Me.MaxSelectedCells = -1
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_MaxSelectedRows"), LocalizedCategory("LC_Behavior")> _
    Public Property MaxSelectedRows() As Integer
        Get
            Return Me.maxSelectedRowsValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.maxSelectedRowsValue Then
                ' Same clamping for the row limit, also hidden for drop-down grids.
                If value < 0 Then
                    Me.maxSelectedRowsValue = -1
                Else
                    Me.maxSelectedRowsValue = value
                End If
                Me.NotifyPropChange(PropertyIds.MaxSelectedRows, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeMaxSelectedRows() As Boolean
        Return Me.maxSelectedRowsValue >= 0
    End Function
    Public Sub ResetMaxSelectedRows()
        Me.MaxSelectedRows = -1
    End Sub

    <LocalizedCategory("LC_Display"), Localizable(True), LocalizedDescription("LD_UltraGridOverride_P_NullText")> _
    Public Property NullText() As String
        Get
            Return Me.nullTextValue
        End Get
        Set(ByVal value As String)
            ' Shared String.Equals handles Nothing on either side, so going from Nothing to a
            ' string, or back, counts as a change, while the same text assigned again does not.
            If Not String.Equals(Me.nullTextValue, value) Then
                Me.nullTextValue = value
                Me.NotifyPropChange(PropertyIds.NullText)
            End If
        End Set
    End Property
    Protected Function ShouldSerializeNullText() As Boolean
        ' Any text other than Nothing is persisted.
        Return Me.nullTextValue IsNot Nothing
    End Function
    Public Sub ResetNullText()
        Me.NullText = Nothing
    End Sub

    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridOverride_P_RowSelectors")> _
    Public Property RowSelectors() As DefaultableBoolean
        Get
            Return Me.rowSelectorsValue
        End Get
        Set(ByVal value As DefaultableBoolean)
            If value <> Me.rowSelectorsValue Then
                ' Row selectors stay visible for drop-down grids. Load restores them through this
                ' setter.
                If Not [Enum].IsDefined(GetType(DefaultableBoolean), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_211"))
                End If
                Me.rowSelectorsValue = value
                Me.NotifyPropChange(PropertyIds.RowSelectors, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowSelectors() As Boolean
        Return Me.rowSelectorsValue <> DefaultableBoolean.Default
    End Function
    Public Sub ResetRowSelectors()
        Me.RowSelectors = DefaultableBoolean.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_RowSizing"), LocalizedCategory("LC_Behavior")> _
    Public Property RowSizing() As RowSizing
        Get
            Return Me.rowSizingValue
        End Get
        Set(ByVal value As RowSizing)
            If value <> Me.rowSizingValue Then
                ' Hidden for drop-down grids; its sibling RowSizingArea is not.
                If Not [Enum].IsDefined(GetType(RowSizing), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_212"))
                End If
                Me.rowSizingValue = value
                Me.NotifyPropChange(PropertyIds.RowSizing, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowSizing() As Boolean
        Return Me.rowSizingValue <> RowSizing.Default
    End Function
    Public Sub ResetRowSizing()
        Me.RowSizing = RowSizing.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_RowSizingArea")> _
    Public Property RowSizingArea() As RowSizingArea
        Get
            Return Me.rowSizingAreaValue
        End Get
        Set(ByVal value As RowSizingArea)
            If value <> Me.rowSizingAreaValue Then
                ' Same validation pattern, checked against the RowSizingArea enum.
                If Not [Enum].IsDefined(GetType(RowSizingArea), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_213"))
                End If
                Me.rowSizingAreaValue = value
                Me.NotifyPropChange(PropertyIds.RowSizingArea, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowSizingArea() As Boolean
        Return Me.rowSizingAreaValue <> RowSizingArea.Default
    End Function
    Public Sub ResetRowSizingArea()
        Me.RowSizingArea = RowSizingArea.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_RowSpacingBefore"), LocalizedCategory("LC_Display")> _
    Public Property RowSpacingBefore() As Integer
        Get
            Return Me.rowSpacingBeforeValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.rowSpacingBeforeValue Then
                ' Same clamping: RowSpacingBefore = -1 or lower stores -1; 0 and above are kept
                ' and serialized.
                If value < 0 Then
                    Me.rowSpacingBeforeValue = -1
                Else
                    Me.rowSpacingBeforeValue = value
                End If
                Me.NotifyPropChange(PropertyIds.RowSpacingBefore, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowSpacingBefore() As Boolean
        Return Me.rowSpacingBeforeValue >= 0
    End Function
    Public Sub ResetRowSpacingBefore()
        Me.RowSpacingBefore = -1
    End Sub

    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridOverride_P_RowSpacingAfter")> _
    Public Property RowSpacingAfter() As Integer
        Get
            Return Me.rowSpacingAfterValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.rowSpacingAfterValue Then
                ' Mirrors RowSpacingBefore for the space after each row.
                If value < 0 Then
                    Me.rowSpacingAfterValue = -1
                Else
                    Me.rowSpacingAfterValue = value
                End If
                Me.NotifyPropChange(PropertyIds.RowSpacingAfter, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowSpacingAfter() As Boolean
        Return Me.rowSpacingAfterValue >= 0
    End Function
    Public Sub ResetRowSpacingAfter()
        Me.RowSpacingAfter = -1
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_RowSizingAutoMaxLines"), LocalizedCategory("LC_Display")> _
    Public Property RowSizingAutoMaxLines() As Integer
        Get
            Return Me.rowSizingAutoMaxLinesValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.rowSizingAutoMaxLinesValue Then
                ' Same clamping: RowSizingAutoMaxLines = -4 stores -1 and is left out of
                ' serialization.
                If value < 0 Then
                    Me.rowSizingAutoMaxLinesValue = -1
                Else
                    Me.rowSizingAutoMaxLinesValue = value
                End If
                Me.NotifyPropChange(PropertyIds.RowSizingAutoMaxLines, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeRowSizingAutoMaxLines() As Boolean
        Return Me.rowSizingAutoMaxLinesValue >= 0
    End Function
    Public Sub ResetRowSizingAutoMaxLines()
        Me.RowSizingAutoMaxLines = -1
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_SelectTypeCell"), LocalizedCategory("LC_Behavior")> _
    Public Property SelectTypeCell() As SelectType
        Get
            Return Me.selectTypeCellValue
        End Get
        Set(ByVal value As SelectType)
            ' The select type is validated before the cached strategy is discarded, so an invalid
            ' value keeps both the old type and the old strategy.
            If value <> Me.selectTypeCellValue Then
                If Not [Enum].IsDefined(GetType(SelectType), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_214"))
                End If
                Me.selectTypeCellValue = value
                ' Invalidate the current selection strategy
                Me.cellSelectionStrategy = Nothing
                ' The notification comes after the cache is cleared, so a listener that reads
                ' SelectionStrategyCell in response gets a strategy built for the new type.
                Me.NotifyPropChange(PropertyIds.SelectTypeCell, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeSelectTypeCell() As Boolean
        Return Me.selectTypeCellValue <> SelectType.Default
    End Function
    Public Sub ResetSelectTypeCell()
        Me.SelectTypeCell = SelectType.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_SelectTypeCol")> _
    Public Property SelectTypeCol() As SelectType
        Get
            Return Me.selectTypeColValue
        End Get
        Set(ByVal value As SelectType)
            If value <> Me.selectTypeColValue Then
                If Not [Enum].IsDefined(GetType(SelectType), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_215"))
                End If
                Me.selectTypeColValue = value
                ' Invalidate the current selection strategy
                Me.columnSelectionStrategy = Nothing
                ' Same order as the cell select type: store, clear columnSelectionStrategy, then
                ' notify.
                Me.NotifyPropChange(PropertyIds.SelectTypeCol, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeSelectTypeCol() As Boolean
        Return Me.selectTypeColValue <> SelectType.Default
    End Function
    Public Sub ResetSelectTypeCol()
        Me.SelectTypeCol = SelectType.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_SelectTypeRow")> _
    Public Property SelectTypeRow() As SelectType
        Get
            Return Me.selectTypeRowValue
        End Get
        Set(ByVal value As SelectType)
            If value <> Me.selectTypeRowValue Then
                If Not [Enum].IsDefined(GetType(SelectType), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_216"))
                End If
                Me.selectTypeRowValue = value
                ' Invalidate the current selection strategy
                Me.rowSelectionStrategy = Nothing
                ' Same order for rows; the next SelectionStrategyRow read rebuilds from
                ' selectTypeRowValue.
                Me.NotifyPropChange(PropertyIds.SelectTypeRow, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeSelectTypeRow() As Boolean
        Return Me.selectTypeRowValue <> SelectType.Default
    End Function
    Public Sub ResetSelectTypeRow()
        Me.SelectTypeRow = SelectType.Default
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridOverride_P_TipStyleCell")> _
    Public Property TipStyleCell() As TipStyle
        Get
            Return Me.tipStyleCellValue
        End Get
        Set(ByVal value As TipStyle)
            If value <> Me.tipStyleCellValue Then
                ' Cell tips stay visible for drop-down grids; TipStyleRowConnector is the only tip
                ' style the converter hides.
                If Not [Enum].IsDefined(GetType(TipStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_217"))
                End If
                Me.tipStyleCellValue = value
                Me.NotifyPropChange(PropertyIds.TipStyleCell, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeTipStyleCell() As Boolean
        Return Me.tipStyleCellValue <> TipStyle.Default
    End Function
    Public Sub ResetTipStyleCell()
        Me.TipStyleCell = TipStyle.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_TipStyleRowConnector"), LocalizedCategory("LC_Behavior")> _
    Public Property TipStyleRowConnector() As TipStyle
        Get
            Return Me.tipStyleRowConnectorValue
        End Get
        Set(ByVal value As TipStyle)
            If value <> Me.tipStyleRowConnectorValue Then
                ' Hidden for drop-down grids; same validation pattern.
                If Not [Enum].IsDefined(GetType(TipStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_218"))
                End If
                Me.tipStyleRowConnectorValue = value
                Me.NotifyPropChange(PropertyIds.TipStyleRowConnector, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeTipStyleRowConnector() As Boolean
        Return Me.tipStyleRowConnectorValue <> TipStyle.Default
    End Function
    Public Sub ResetTipStyleRowConnector()
        Me.TipStyleRowConnector = TipStyle.Default
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_TipStyleScroll"), LocalizedCategory("LC_Behavior")> _
    Public Property TipStyleScroll() As TipStyle
        Get
            Return Me.tipStyleScrollValue
        End Get
        Set(ByVal value As TipStyle)
            If value <> Me.tipStyleScrollValue Then
                ' Visible for drop-down grids; restored through this setter on load.
                If Not [Enum].IsDefined(GetType(TipStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_219"))
                End If
                Me.tipStyleScrollValue = value
                Me.NotifyPropChange(PropertyIds.TipStyleScroll, Nothing)
            End If
        End Set
    End Property
    Protected Friend Function ShouldSerializeTipStyleScroll() As Boolean
        Return Me.tipStyleScrollValue <> TipStyle.Default
    End Function
    Public Sub ResetTipStyleScroll()
        Me.TipStyleScroll = TipStyle.Default
    End Sub

#End Region ' Behavior and Display Properties

#Region "INotifyPropChange Methods"

    ''' <summary>
    ''' Translates a change coming from any holder's root appearance into this object's notification
    ''' for that slot, chaining the original PropChangeInfo. The first matching holder wins and the
    ''' method returns. A change from anything that is not a holder's root appearance raises nothing
    ''' here.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        If Me.appearanceHoldersValue IsNot Nothing Then

            Dim i As Integer
            For i = 0 To Me.appearanceHoldersValue.Length - 1

                ' Matching is by reference to RootAppearance. For example, a change arriving from
                ' the holder at index 13 is raised as appearancePropIds(13), GroupByRowAppearance.
                If Me.appearanceHoldersValue(i) IsNot Nothing AndAlso Me.appearanceHoldersValue(i).HasAppearance AndAlso propChange.Source Is Me.appearanceHoldersValue(i).RootAppearance Then

                    ' propChange is passed along as the chained info, so the notification carries
                    ' both the slot's id and the original change.
                    Me.NotifyPropChange(appearancePropIds(i), propChange)
                    Return
                End If

            Next i
        End If
    End Sub

#Region "Font Height Resolution"

    ''' <summary>
    ''' Returns the height that layout.MeasureFontHeight reports for the font a slot resolves to,
    ''' after merging this override's appearance with the layout-level override's. It returns 0 when
    ''' no font data was merged or no font could be obtained.
    ''' </summary>
    Friend Function ComputeFontHeight(ByVal slot As AppearanceSlot) As Integer
        Dim data As AppearanceData
        ' Starts from empty appearance data, so only what the merges below supply is present.
        data = New AppearanceData()
        ' This flags value is passed to both merges to select which appearance properties
        ' MergeData may fill.
        Dim propFlags As AppearancePropFlags = CType(65011720, AppearancePropFlags)

        If Me.HasSlotAppearance(slot) Then
            ' This override's own slot appearance is merged first, and only when it has one, so no
            ' holder is created just for measuring.
            Me.GetSlotAppearance(slot).MergeData(data, propFlags)
        End If

        ' The layout's override is merged second, only while propFlags is nonzero, only when it
        ' has this slot, and never when it is this same object, which would merge the same data
        ' twice.
        If propFlags <> 0 AndAlso Me.layout.HasOverride AndAlso Me.layout.Override.HasSlotAppearance(slot) AndAlso Me.layout.Override IsNot Me Then
            Me.layout.Override.GetSlotAppearance(slot).MergeData(data, propFlags)
        End If

        ' The grid's own font is the base for CreateFont, and it is also used when CreateFont
        ' returns Nothing. This cast requires the layout's grid to be a Control.
        Dim defaultFont As Font = CType(Me.layout.Grid, Control).Font

        ' Construct a font from the merged font data and use that
        ' font to resolve the height.
        Dim resolvedFont As Font = Nothing
        ' Without merged font data the method returns 0 before measuring anything.
        If data.HasFontData Then
            ' CreateFont builds a new Font from the merged data on top of the grid font, and this
            ' method owns it.
            resolvedFont = data.CreateFont(defaultFont)
            If resolvedFont IsNot Nothing Then
                defaultFont = resolvedFont
            End If
        Else
            'cant do anything if we dont have font data
            Return 0
        End If

        ' Covers a grid with no font when CreateFont produced nothing.
        If defaultFont Is Nothing Then
            Return 0
        End If

        ' Measured before disposal, because the created font must still be alive while it is
        ' measured.
        Dim fontHeight As Integer = Me.layout.MeasureFontHeight(defaultFont)

        ' cleanup the font we created
        If resolvedFont IsNot Nothing Then
            ' Only the font created here is disposed; the grid's own Font belongs to the control
            ' and is left alone.
            resolvedFont.Dispose()
        End If
        Return fontHeight
    End Function

#End Region 'Font Height Resolution

#End Region ' INotifyPropChange Methods

#Region "Group-By Properties"

    <LocalizedCategory("LC_Appearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedDescription("LD_UltraGridOverride_P_GroupByColumnAppearance")> _
    Public Property GroupByColumnAppearance() As AppearanceBase
        Get
            ' Slot 11, surfaced as appearancePropIds(11). Hidden on drop-down grids.
            Return Me.GetSlotAppearance(AppearanceSlot.GroupByColumn)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.GroupByColumn, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasGroupByColumnAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.GroupByColumn)
        End Get
    End Property
    Protected Friend Function ShouldSerializeGroupByColumnAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.GroupByColumn)
    End Function
    Public Sub ResetGroupByColumnAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.GroupByColumn)
    End Sub

    <LocalizedDescription("LD_UltraGridOverride_P_GroupByColumnHeaderAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
    LocalizedCategory("LC_Appearance")> _
    Public Property GroupByColumnHeaderAppearance() As AppearanceBase
        Get
            ' Slot 12, surfaced as GroupByColumnHeaderAppearance. Hidden on drop-down grids.
            Return Me.GetSlotAppearance(AppearanceSlot.GroupByColumnHeader)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.GroupByColumnHeader, value)
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasGroupByColumnHeaderAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.GroupByColumnHeader)
        End Get
    End Property
    Protected Friend Function ShouldSerializeGroupByColumnHeaderAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.GroupByColumnHeader)
    End Function
    Public Sub ResetGroupByColumnHeaderAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.GroupByColumnHeader)
    End Sub

    <LocalizedCategory("LC_Appearance"), _
    LocalizedDescription("LD_UltraGridOverride_P_GroupByRowAppearance"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property GroupByRowAppearance() As AppearanceBase
        Get
            ' Slot 13, surfaced as GroupByRowAppearance. Hidden on drop-down grids.
            Return Me.GetSlotAppearance(AppearanceSlot.GroupByRow)
        End Get
        Set(ByVal value As AppearanceBase)
            Me.SetSlotAppearance(AppearanceSlot.GroupByRow, value)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasGroupByRowAppearance() As Boolean
        Get
            Return Me.HasSlotAppearance(AppearanceSlot.GroupByRow)
        End Get
    End Property
    Protected Friend Function ShouldSerializeGroupByRowAppearance() As Boolean
        Return Me.ShouldSerializeSlotAppearance(AppearanceSlot.GroupByRow)
    End Function
    Public Sub ResetGroupByRowAppearance()
        Me.ResetSlotAppearance(AppearanceSlot.GroupByRow)
    End Sub

    ''' <summary>
    ''' Returns or sets a value indicating the number of pixels of padding inside group-by rows.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridOverride_P_GroupByRowPadding"), LocalizedCategory("LC_Display")> _
    Public Property GroupByRowPadding() As Integer
        Get
            Return Me.groupByRowPaddingValue
        End Get
        Set(ByVal value As Integer)
            If value <> Me.groupByRowPaddingValue Then
                ' -1 is accepted as the reset value; -2 or lower throws before the field changes.
                ' The other integer setters clamp to -1 instead of throwing.
                If value < -1 Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_220"))
                End If

                Me.groupByRowPaddingValue = value

                Me.NotifyPropChange(PropertyIds.GroupByRowPadding, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the mask used to generate the description of group-by rows.
    ''' </summary>
    <Localizable(True), LocalizedDescription("LD_UltraGridOverride_P_GroupByRowDescriptionMask"), LocalizedCategory("LC_Display")> _
    Public Property GroupByRowDescriptionMask() As String
        Get
            Return Me.groupByRowDescriptionMaskValue
        End Get
        Set(ByVal value As String)
            ' Compares through shared String.Equals, so a change between Nothing and a string is
            ' detected without a null check.
            If Not String.Equals(value, Me.groupByRowDescriptionMaskValue) Then
                Me.groupByRowDescriptionMaskValue = value

                Me.NotifyPropChange(PropertyIds.GroupByRowDescriptionMask, Nothing)
            End If
        End Set
    End Property

    Protected Friend Function ShouldSerializeGroupByRowDescriptionMask() As Boolean
        ' Only a mask with Length greater than zero is persisted. Nothing is checked first, so
        ' Length is never read on Nothing.
        Return Me.groupByRowDescriptionMaskValue IsNot Nothing AndAlso Me.groupByRowDescriptionMaskValue.Length <> 0
    End Function

    ''' <summary>
    ''' Resets the GroupByRowDescriptionMask to its default value.
    ''' </summary>
    Public Sub ResetGroupByRowDescriptionMask()
        Me.GroupByRowDescriptionMask = Nothing
    End Sub

    Protected Friend Function ShouldSerializeGroupByRowPadding() As Boolean
        ' Anything other than -1 is persisted, which after the setter's check means 0 or more.
        Return -1 <> Me.groupByRowPaddingValue
    End Function

    ''' <summary>
    ''' Resets the <see cref="GroupByRowPadding"/> back to its default value
    ''' </summary>
    Public Sub ResetGroupByRowPadding()
        Me.GroupByRowPadding = -1
    End Sub

#End Region ' Group-By Properties

#Region " SelectTypeGroupByRow "

    ' Specifies the selection strategy for group by rows.
    <LocalizedDescription("LD_UltraGridOverride_P_SelectTypeGroupByRow"), LocalizedCategory("LC_Behavior")> _
    Public Property SelectTypeGroupByRow() As SelectType
        Get
            Return Me.selectTypeGroupByRowValue
        End Get
        Set(ByVal value As SelectType)
            If value <> Me.selectTypeGroupByRowValue Then
                If Not [Enum].IsDefined(GetType(SelectType), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_221"))
                End If

                ' The value is stored only after validation, so an undefined number leaves the old
                ' select type and the cached strategy untouched.
                Me.selectTypeGroupByRowValue = value

                ' Invalidate the current selection strategy
                Me.groupByRowSelectionStrategy = Nothing

                ' Fire property change notifications
                Me.NotifyPropChange(PropertyIds.SelectTypeGroupByRow, Nothing)
            End If
        End Set
    End Property

    Protected Friend Function ShouldSerializeSelectTypeGroupByRow() As Boolean
        ' Written in GetObjectData through the property, which returns the same stored value.
        Return SelectType.Default <> Me.selectTypeGroupByRowValue
    End Function

    Public Sub ResetSelectTypeGroupByRow()
        Me.SelectTypeGroupByRow = SelectType.Default
    End Sub

#End Region ' SelectTypeGroupByRow

#Region "ISerializable Implementation"

    ' Serialize only those properties that need to be serialized
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        ' Names the assembly to record for this type in the serialized stream, which is where
        ' deserialization then looks it up.
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        ' Get our enum if we can
        Dim cats As PropertyCategories
        ' The streaming context may carry PropertyCategories; when it does not, cats keeps the
        ' enum's zero value.
        If TypeOf context.Context Is PropertyCategories Then
            cats = DirectCast(context.Context, PropertyCategories)
        End If

        ' Every setting is written only when its ShouldSerialize check passes. A setting at its
        ' reset value leaves no entry, and on load the deserialization constructor's Reset
        ' supplies it.
        If Me.ShouldSerializeAllowAddNew() Then
            Utils.SerializeProperty(info, "AllowAddNew", Me.allowAddNewValue)
        End If

        ' The key goes out under the name "Key", which the deserialization constructor matches.
        If Me.ShouldSerializeKey() Then
            Utils.SerializeProperty(info, "Key", Me.Key)
        End If

        ' The base class writes the tag; on load, an entry named "Tag" is handed back to the
        ' base's DeserializeTag.
        MyBase.SerializeTag(info)

        If Me.ShouldSerializeAllowColMoving() Then
            Utils.SerializeProperty(info, "AllowColMoving", Me.allowColMovingValue)
        End If

        If Me.ShouldSerializeAllowColSizing() Then
            Utils.SerializeProperty(info, "AllowColSizing", Me.allowColSizingValue)
        End If

        If Me.ShouldSerializeAllowColSwapping() Then
            Utils.SerializeProperty(info, "AllowColSwapping", Me.allowColSwappingValue)
        End If

        If Me.ShouldSerializeAllowDelete() Then
            Utils.SerializeProperty(info, "AllowDelete", Me.allowDeleteValue)
        End If

        If Me.ShouldSerializeAllowGroupMoving() Then
            Utils.SerializeProperty(info, "AllowGroupMoving", Me.allowGroupMovingValue)
        End If

        If Me.ShouldSerializeAllowGroupSwapping() Then
            Utils.SerializeProperty(info, "AllowGroupSwapping", Me.allowGroupSwappingValue)
        End If

        If Me.ShouldSerializeAllowUpdate() Then
            Utils.SerializeProperty(info, "AllowUpdate", Me.allowUpdateValue)
        End If

        If Me.ShouldSerializeBorderStyleRow() Then
            Utils.SerializeProperty(info, "BorderStyleRow", Me.borderStyleRowValue)
        End If

        If Me.ShouldSerializeBorderStyleCardArea() Then
            Utils.SerializeProperty(info, "BorderStyleCardArea", Me.borderStyleCardAreaValue)
        End If

        If Me.ShouldSerializeBorderStyleCell() Then
            Utils.SerializeProperty(info, "BorderStyleCell", Me.borderStyleCellValue)
        End If

        If Me.ShouldSerializeBorderStyleHeader() Then
            Utils.SerializeProperty(info, "BorderStyleHeader", Me.borderStyleHeaderValue)
        End If

        If Me.ShouldSerializeCellClickAction() Then
            Utils.SerializeProperty(info, "CellClickAction", Me.cellClickActionValue)
        End If

        If Me.ShouldSerializeCellMultiLine() Then
            Utils.SerializeProperty(info, "CellMultiLine", Me.cellMultiLineValue)
        End If

        ' Integers are written from their fields only when >= 0, so the -1 sentinel never appears
        ' in a stream.
        If Me.ShouldSerializeCellPadding() Then
            Utils.SerializeProperty(info, "CellPadding", Me.cellPaddingValue)
        End If

        If Me.ShouldSerializeCellSpacing() Then
            Utils.SerializeProperty(info, "CellSpacing", Me.cellSpacingValue)
        End If

        If Me.ShouldSerializeDefaultColWidth() Then
            Utils.SerializeProperty(info, "DefaultColWidth", Me.defaultColWidthValue)
        End If

        If Me.ShouldSerializeDefaultRowHeight() Then
            Utils.SerializeProperty(info, "DefaultRowHeight", Me.defaultRowHeightValue)
        End If

        If Me.ShouldSerializeExpansionIndicator() Then
            Utils.SerializeProperty(info, "ExpansionIndicator", Me.expansionIndicatorValue)
        End If

        If Me.ShouldSerializeHeaderClickAction() Then
            Utils.SerializeProperty(info, "HeaderClickAction", Me.headerClickActionValue)
        End If

        If Me.ShouldSerializeMaxSelectedCells() Then
            Utils.SerializeProperty(info, "MaxSelectedCells", Me.maxSelectedCellsValue)
        End If

        If Me.ShouldSerializeMaxSelectedRows() Then
            Utils.SerializeProperty(info, "MaxSelectedRows", Me.maxSelectedRowsValue)
        End If

        If Me.ShouldSerializeNullText() Then
            ' NullText and the group-by values are read through their properties, which return the
            ' same stored fields.
            Utils.SerializeProperty(info, "NullText", Me.NullText)
        End If

        If Me.ShouldSerializeRowSelectors() Then
            Utils.SerializeProperty(info, "RowSelectors", Me.rowSelectorsValue)
        End If

        If Me.ShouldSerializeRowSizing() Then
            Utils.SerializeProperty(info, "RowSizing", Me.rowSizingValue)
        End If

        If Me.ShouldSerializeRowSizingArea() Then
            Utils.SerializeProperty(info, "RowSizingArea", Me.rowSizingAreaValue)
        End If

        If Me.ShouldSerializeRowSizingAutoMaxLines() Then
            Utils.SerializeProperty(info, "RowSizingAutoMaxLines", Me.rowSizingAutoMaxLinesValue)
        End If

        If Me.ShouldSerializeRowSpacingBefore() Then
            Utils.SerializeProperty(info, "RowSpacingBefore", Me.rowSpacingBeforeValue)
        End If

        If Me.ShouldSerializeRowSpacingAfter() Then
            Utils.SerializeProperty(info, "RowSpacingAfter", Me.rowSpacingAfterValue)
        End If

        If Me.ShouldSerializeSelectTypeCell() Then
            Utils.SerializeProperty(info, "SelectTypeCell", Me.selectTypeCellValue)
        End If

        If Me.ShouldSerializeSelectTypeCol() Then
            Utils.SerializeProperty(info, "SelectTypeCol", Me.selectTypeColValue)
        End If

        If Me.ShouldSerializeSelectTypeRow() Then
            Utils.SerializeProperty(info, "SelectTypeRow", Me.selectTypeRowValue)
        End If

        If Me.ShouldSerializeTipStyleCell() Then
            Utils.SerializeProperty(info, "TipStyleCell", Me.tipStyleCellValue)
        End If

        If Me.ShouldSerializeTipStyleRowConnector() Then
            Utils.SerializeProperty(info, "TipStyleRowConnector", Me.tipStyleRowConnectorValue)
        End If

        If Me.ShouldSerializeTipStyleScroll() Then
            Utils.SerializeProperty(info, "TipStyleScroll", Me.tipStyleScrollValue)
        End If

        ' A zero-length mask fails ShouldSerializeGroupByRowDescriptionMask and is not written.
        If Me.ShouldSerializeGroupByRowDescriptionMask() Then
            Utils.SerializeProperty(info, "GroupByRowDescriptionMask", Me.GroupByRowDescriptionMask)
        End If
        If Me.ShouldSerializeGroupByRowPadding() Then
            Utils.SerializeProperty(info, "GroupByRowPadding", Me.GroupByRowPadding)
        End If
        If Me.ShouldSerializeGroupByColumnsHidden() Then
            Utils.SerializeProperty(info, "GroupByColumnsHidden", Me.GroupByColumnsHidden)
        End If

        If Me.ShouldSerializeAllowGroupBy() Then
            Utils.SerializeProperty(info, "AllowGroupBy", Me.AllowGroupBy)
        End If

        If Me.ShouldSerializeSelectTypeGroupByRow() Then
            Utils.SerializeProperty(info, "SelectTypeGroupByRow", Me.SelectTypeGroupByRow)
        End If

        If Me.ShouldSerializeAllowRowFiltering() Then
            ' The filtering, summary and card-spacing entries written from here on are the ones
            ' the deserialization constructor assigns straight to fields.
            Utils.SerializeProperty(info, "AllowRowFiltering", Me.allowRowFilteringValue)
        End If

        If Me.ShouldSerializeRowFilterMode() Then
            Utils.SerializeProperty(info, "RowFilterMode", Me.rowFilterModeValue)
        End If

        If Me.ShouldSerializeAllowRowSummaries() Then
            Utils.SerializeProperty(info, "AllowRowSummaries", Me.allowRowSummariesValue)
        End If

        If Me.ShouldSerializeBorderStyleSummaryFooter() Then
            Utils.SerializeProperty(info, "BorderStyleSummaryFooter", Me.borderStyleSummaryFooterValue)
        End If

        If Me.ShouldSerializeBorderStyleSummaryValue() Then
            Utils.SerializeProperty(info, "BorderStyleSummaryValue", Me.borderStyleSummaryValueValue)
        End If

        If Me.ShouldSerializeBorderStyleSummaryFooterCaption() Then
            Utils.SerializeProperty(info, "BorderStyleSummaryFooterCaption", Me.borderStyleSummaryFooterCaptionValue)
        End If

        If Me.ShouldSerializeSummaryFooterCaptionVisible() Then
            Utils.SerializeProperty(info, "SummaryFooterCaptionVisible", Me.SummaryFooterCaptionVisible)
        End If

        If Me.ShouldSerializeCardSpacing() Then
            Utils.SerializeProperty(info, "CardSpacing", Me.CardSpacing)
        End If

        ' Appearance holders
        If Me.appearanceHoldersValue IsNot Nothing Then
            Dim i As Integer
            ' Each holder is stored under its slot index as text. For example, the header holder
            ' at index 4 becomes entry "4", which the deserialization constructor parses back to
            ' an index.
            For i = 0 To Me.appearanceHoldersValue.Length - 1

                ' Slots with no holder, or whose holder has nothing to save, are skipped.
                If Me.appearanceHoldersValue(i) IsNot Nothing AndAlso Me.appearanceHoldersValue(i).ShouldSerialize() Then
                    Utils.SerializeProperty(info, i.ToString(), Me.appearanceHoldersValue(i))
                End If

            Next i
        End If
    End Sub

    ' Deserialization constructor
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        ' Always reset back to factory defaults.
        Me.Reset()

        ' No layout is known while loading. AttachLayout sets it later, and
        ' RefreshAppearanceLayouts then binds each loaded holder to the layout's Appearances.
        Me.layout = Nothing

        ' Each entry is handled on its own, so the order the stream provides does not matter.
        For Each entry As SerializationEntry In info
            ' Holder entries are recognized by their type, not their name, because their names are
            ' slot numbers.
            If entry.ObjectType Is GetType(AppearanceHolder) Then
                ' Integer.Parse throws FormatException on a name that is not a number, so a holder
                ' entry must carry a numeric name, as GetObjectData writes it.
                Dim ndx As Integer = Integer.Parse(entry.Name)
                Dim holder As AppearanceHolder = DirectCast(Utils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)

                ' An index outside 0 to 22, or a Nothing result, is dropped without error. The
                ' first accepted holder allocates the array through the AppearanceHolders
                ' property.
                If holder IsNot Nothing AndAlso ndx >= 0 AndAlso ndx < Me.AppearanceHolders.Length Then
                    Me.AppearanceHolders(ndx) = holder
                    ' Loaded holders are hooked exactly like newly created ones, so their changes
                    ' reach OnSubObjectPropChanged.
                    AddHandler Me.appearanceHoldersValue(ndx).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If
            Else

                ' Specify the object type of the object being deserialized.
                Select Case entry.Name
                    Case "Key"
                        ' Most cases below assign through the public setters, so loaded values get
                        ' the same enum validation, negative clamping and change notifications as
                        ' assignments from code.
                        Me.Key = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me.Key), String)
                    Case "Tag"
                        MyBase.DeserializeTag(entry)
                    Case "AllowAddNew"
                        Me.AllowAddNew = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowAddNew), Me.AllowAddNew), AllowAddNew)
                    Case "AllowColMoving"
                        Me.AllowColMoving = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowColMoving), Me.AllowColMoving), AllowColMoving)
                    Case "AllowColSizing"
                        Me.AllowColSizing = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowColSizing), Me.AllowColSizing), AllowColSizing)
                    Case "AllowColSwapping"
                        Me.AllowColSwapping = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowColSwapping), Me.AllowColSwapping), AllowColSwapping)
                    Case "AllowDelete"
                        Me.AllowDelete = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.AllowDelete), DefaultableBoolean)
                    Case "AllowGroupMoving"
                        Me.AllowGroupMoving = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowGroupMoving), Me.AllowGroupMoving), AllowGroupMoving)
                    Case "AllowGroupSwapping"
                        Me.AllowGroupSwapping = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowGroupSwapping), Me.AllowGroupSwapping), AllowGroupSwapping)
                    Case "AllowUpdate"
                        Me.AllowUpdate = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.AllowUpdate), DefaultableBoolean)
                    Case "BorderStyleRow"
                        Me.BorderStyleRow = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.BorderStyleRow), UIElementBorderStyle)
                    Case "BorderStyleCell"
                        Me.BorderStyleCell = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.BorderStyleCell), UIElementBorderStyle)
                    Case "BorderStyleCardArea"
                        Me.BorderStyleCardArea = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.BorderStyleCardArea), UIElementBorderStyle)
                    Case "BorderStyleHeader"
                        Me.BorderStyleHeader = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.BorderStyleHeader), UIElementBorderStyle)
                    Case "CellClickAction"
                        Me.CellClickAction = DirectCast(Utils.DeserializeProperty(entry, GetType(CellClickAction), Me.CellClickAction), CellClickAction)
                    Case "CellMultiLine"
                        Me.CellMultiLine = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.CellMultiLine), DefaultableBoolean)
                    Case "CellPadding"
                        ' A stored negative integer would be clamped to -1 by the setter, although
                        ' GetObjectData only writes values of 0 or more.
                        Me.CellPadding = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.CellPadding), Integer)
                    Case "CellSpacing"
                        Me.CellSpacing = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.CellSpacing), Integer)
                    Case "DefaultColWidth"
                        Me.DefaultColWidth = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.DefaultColWidth), Integer)
                    Case "DefaultRowHeight"
                        Me.DefaultRowHeight = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.DefaultRowHeight), Integer)
                    Case "ExpansionIndicator"
                        Me.ExpansionIndicator = DirectCast(Utils.DeserializeProperty(entry, GetType(ShowExpansionIndicator), Me.ExpansionIndicator), ShowExpansionIndicator)
                    Case "HeaderClickAction"
                        Me.HeaderClickAction = DirectCast(Utils.DeserializeProperty(entry, GetType(HeaderClickAction), Me.HeaderClickAction), HeaderClickAction)
                    Case "MaxSelectedCells"
                        Me.MaxSelectedCells = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.MaxSelectedCells), Integer)
                    Case "MaxSelectedRows"
                        Me.MaxSelectedRows = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.MaxSelectedRows), Integer)
                    Case "NullText"
                        ' NullText passes nullTextValue rather than the property, and then assigns
                        ' the result through the setter.
                        Me.NullText = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me.nullTextValue), String)
                    Case "RowSelectors"
                        Me.RowSelectors = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.RowSelectors), DefaultableBoolean)
                    Case "RowSizing"
                        Me.RowSizing = DirectCast(Utils.DeserializeProperty(entry, GetType(RowSizing), Me.RowSizing), RowSizing)
                    Case "RowSizingArea"
                        Me.RowSizingArea = DirectCast(Utils.DeserializeProperty(entry, GetType(RowSizingArea), Me.RowSizingArea), RowSizingArea)
                    Case "RowSizingAutoMaxLines"
                        Me.RowSizingAutoMaxLines = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.RowSizingAutoMaxLines), Integer)
                    Case "RowSpacingBefore"
                        Me.RowSpacingBefore = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.RowSpacingBefore), Integer)
                    Case "RowSpacingAfter"
                        Me.RowSpacingAfter = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.RowSpacingAfter), Integer)
                    Case "SelectTypeCell"
                        Me.SelectTypeCell = DirectCast(Utils.DeserializeProperty(entry, GetType(SelectType), Me.SelectTypeCell), SelectType)
                    Case "SelectTypeCol"
                        Me.SelectTypeCol = DirectCast(Utils.DeserializeProperty(entry, GetType(SelectType), Me.SelectTypeCol), SelectType)
                    Case "SelectTypeRow"
                        Me.SelectTypeRow = DirectCast(Utils.DeserializeProperty(entry, GetType(SelectType), Me.SelectTypeRow), SelectType)
                    Case "TipStyleCell"
                        Me.TipStyleCell = DirectCast(Utils.DeserializeProperty(entry, GetType(TipStyle), Me.TipStyleCell), TipStyle)
                    Case "TipStyleRowConnector"
                        Me.TipStyleRowConnector = DirectCast(Utils.DeserializeProperty(entry, GetType(TipStyle), Me.TipStyleRowConnector), TipStyle)
                    Case "TipStyleScroll"
                        Me.TipStyleScroll = DirectCast(Utils.DeserializeProperty(entry, GetType(TipStyle), Me.TipStyleScroll), TipStyle)
                    Case "GroupByRowDescriptionMask"
                        Me.GroupByRowDescriptionMask = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me.GroupByRowDescriptionMask), String)
                    Case "GroupByRowPadding"
                        ' The GroupByRowPadding setter throws for a stored value below -1, which
                        ' aborts the load.
                        Me.GroupByRowPadding = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.GroupByRowPadding), Integer)
                    Case "GroupByColumnsHidden"
                        Me.GroupByColumnsHidden = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.GroupByColumnsHidden), DefaultableBoolean)
                    Case "AllowGroupBy"
                        Me.AllowGroupBy = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.AllowGroupBy), DefaultableBoolean)
                    Case "SelectTypeGroupByRow"
                        Me.SelectTypeGroupByRow = DirectCast(Utils.DeserializeProperty(entry, GetType(SelectType), Me.SelectTypeGroupByRow), SelectType)
                    Case "AllowRowFiltering"
                        ' From here on, values go straight into fields and bypass the setters, so
                        ' there is no Enum.IsDefined check, no clamping for CardSpacing and no
                        ' notification.
                        Me.allowRowFilteringValue = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.allowRowFilteringValue), DefaultableBoolean)
                    Case "RowFilterMode"
                        Me.rowFilterModeValue = DirectCast(Utils.DeserializeProperty(entry, GetType(RowFilterMode), Me.rowFilterModeValue), RowFilterMode)
                    Case "AllowRowSummaries"
                        Me.allowRowSummariesValue = DirectCast(Utils.DeserializeProperty(entry, GetType(AllowRowSummaries), Me.allowRowSummariesValue), AllowRowSummaries)
                    Case "BorderStyleSummaryFooter"
                        Me.borderStyleSummaryFooterValue = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.borderStyleSummaryFooterValue), UIElementBorderStyle)
                    Case "BorderStyleSummaryValue"
                        Me.borderStyleSummaryValueValue = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.borderStyleSummaryValueValue), UIElementBorderStyle)
                    Case "BorderStyleSummaryFooterCaption"
                        Me.borderStyleSummaryFooterCaptionValue = DirectCast(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.borderStyleSummaryFooterCaptionValue), UIElementBorderStyle)
                    Case "SummaryFooterCaptionVisible"
                        Me.summaryFooterCaptionVisibleValue = DirectCast(Utils.DeserializeProperty(entry, GetType(DefaultableBoolean), Me.summaryFooterCaptionVisibleValue), DefaultableBoolean)
                    Case "CardSpacing"
                        ' cardSpacingValue receives the stored integer as is;
                        ' ShouldSerializeCardSpacing afterwards tests it with >= 0.
                        Me.cardSpacingValue = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.cardSpacingValue), Integer)
                End Select

            End If
        Next
    End Sub

#End Region 'ISerializable Implementation

    ''' <summary>
    ''' Attaches this override to the UltraGridLayout it belongs to.
    ''' </summary>
    Friend Sub AttachLayout(ByVal layout As UltraGridLayout)
        ' Binds this override to its layout after construction or deserialization, then points
        ' every existing holder at the new layout's Appearances.
        Me.layout = layout
        Me.RefreshAppearanceLayouts()
    End Sub

    Friend Sub RefreshAppearanceLayouts()
        ' Does nothing when there is no layout or no array yet. Holders created later are bound in
        ' GetSlotAppearance or SetSlotAppearance instead.
        If Me.appearanceHoldersValue IsNot Nothing AndAlso Me.layout IsNot Nothing Then
            Dim i As Integer
            For i = 0 To Me.appearanceHoldersValue.Length - 1

                If Me.appearanceHoldersValue(i) IsNot Nothing Then
                    ' Nothing elements are skipped, so untouched slots stay unallocated.
                    Me.appearanceHoldersValue(i).Collection = Me.layout.Appearances
                End If

            Next i
        End If
    End Sub

#Region " Appearance propId Array "

    ' The ordering of the array members must match the ordering of the appearance slots
    Private Shared ReadOnly appearancePropIds() As PropertyIds = New PropertyIds() _
      {PropertyIds.ActiveRowAppearance, PropertyIds.ActiveCellAppearance, _
      PropertyIds.CellAppearance, PropertyIds.EditCellAppearance, _
      PropertyIds.HeaderAppearance, PropertyIds.RowAppearance, PropertyIds.RowAlternateAppearance, _
      PropertyIds.SelectecCellAppearance, PropertyIds.SelectedRowAppearance, _
      PropertyIds.RowSelectorAppearance, PropertyIds.RowPreviewAppearance, _
      PropertyIds.GroupByColumnAppearance, PropertyIds.GroupByColumnHeaderAppearance, _
      PropertyIds.GroupByRowAppearance, PropertyIds.MaskLiteralsAppearance, _
      PropertyIds.CellButtonAppearance, PropertyIds.CardAreaAppearance, _
      PropertyIds.CardCaptionAppearance, PropertyIds.ActiveCardCaptionAppearance, _
      PropertyIds.SelectedCardCaptionAppearance, PropertyIds.SummaryFooterAppearance, _
      PropertyIds.SummaryFooterCaptionAppearance, _
      PropertyIds.SummaryValueAppearance}

#End Region 'Appearance propId Array

#Region "Nested Classes"

    ' This is the "type converter" class. It's needed so the expandable
    ' attribute will be obtained from it, instead of the UltraGridOverride
    ' class itself.
    ' It includes a GetProperties override that filters out properties
    ' that aren't meant to be accessible in a drop-down grid's property browser.
    Public NotInheritable Class UltraGridOverrideTypeConverter
        Inherits ExpandableObjectConverter

        ''' <summary>
        ''' Trims the property list only for an override whose layout's grid is an
        ''' UltraDropDownBase. In every other case, including no layout, the base list is returned
        ''' unchanged.
        ''' </summary>
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
            Dim pdc As PropertyDescriptorCollection = MyBase.GetProperties(context, value, attributes)

            ' Knock out the hidden properties from the drop-down grid's overrides
            Dim gridOverride As UltraGridOverride = TryCast(value, UltraGridOverride)
            If pdc IsNot Nothing AndAlso gridOverride IsNot Nothing AndAlso gridOverride.layout IsNot Nothing AndAlso TypeOf gridOverride.layout.Grid Is UltraDropDownBase Then

                ' Works in two passes: the first counts the surviving properties to size the
                ' array, and the second copies them in their original order.
                Dim propCount As Integer = 0
                Dim i As Integer

                For i = 0 To pdc.Count - 1
                    If Not IsExcludedGridProperty(pdc(i)) Then
                        propCount += 1
                    End If
                Next

                ' With propCount 0, New PropertyDescriptor(-1) {} is an empty array, so a list
                ' where every property is excluded yields an empty collection.
                Dim pdArray As PropertyDescriptor() = New PropertyDescriptor(propCount - 1) {}
                Dim cnt As Integer = 0

                For i = 0 To pdc.Count - 1
                    If Not IsExcludedGridProperty(pdc(i)) Then
                        pdArray(cnt) = pdc(i)
                        cnt += 1
                    End If
                Next

                ' A new collection is returned, so the base's list is not modified.
                Return New PropertyDescriptorCollection(pdArray)
            End If

            Return pdc
        End Function

        ''' <summary>
        ''' Matches on DisplayName, the text the property browser shows, against a fixed list of
        ''' names.
        ''' </summary>
        Private Function IsExcludedGridProperty(ByVal pd As PropertyDescriptor) As Boolean
            Select Case pd.DisplayName
                Case "ActiveCardCaptionAppearance", _
                    "ActiveCellAppearance", _
                    "CardAreaAppearance", _
                    "CardCaptionAppearance", _
                    "CellButtonAppearance", _
                    "EditCellAppearance", _
                    "GroupByColumnAppearance", _
                    "GroupByColumnHeaderAppearance", _
                    "GroupByRowAppearance", _
                    "MaskLiteralsAppearance", _
                    "SelectedCardCaptionAppearance", _
                    "SelectedCellAppearance", _
                    "AllowAddNew", _
                    "AllowColMoving", _
                    "AllowColSizing", _
                    "AllowColSwapping", _
                    "AllowDelete", _
                    "AllowGroupBy", _
                    "AllowGroupMoving", _
                    "AllowGroupSwapping", _
                    "AllowUpdate", _
                    "BorderStyleCardArea", _
                    "CardSpacing", _
                    "CellClickAction", _
                    "ExpansionIndicator", _
                    "GroupByColumnsHidden", _
                    "GroupByRowDescriptionMask", _
                    "GroupByRowPadding", _
                    "HeaderClickAction", _
                    "MaxSelectedCells", _
                    "MaxSelectedRows", _
                    "RowSizing", _
                    "SelectTypeCell", _
                    "SelectTypeCol", _
                    "SelectTypeGroupByRow", _
                    "SelectTypeRow", _
                    "TipStyleRowConnector"
                    ' A listed name is removed from the drop-down grid's browser view. The
                    ' property itself keeps working in code and serialization.
                    Return True

                Case Else
                    ' Anything not listed passes through unchanged.
                    Return False

            End Select
        End Function

    End Class 'UltraGridOverrideTypeConverter

#End Region ' Nested Classes

#Region " Enums "

    ' Appearance slots; the members match their indexes into the appearance holder array.
    Friend Enum AppearanceSlot As Integer
        ''' <summary>
        ''' These values are array indexes. Changing a number here changes which holder and which
        ''' appearancePropIds entry a property uses, and saved streams name holders by these
        ''' numbers.
        ''' </summary>
        ActiveRow = 0
        ActiveCell = 1
        Cell = 2
        EditCell = 3
        Header = 4
        Row = 5
        RowAlternate = 6
        ''' <summary>
        ''' SelectedCell at 7 and SelectedRow at 8 pair with the entries at the same positions in
        ''' appearancePropIds.
        ''' </summary>
        SelectedCell = 7
        SelectedRow = 8
        RowSelector = 9
        RowPreview = 10
        ''' <summary>
        ''' The group-by slots 11 to 13 are hidden together by the type converter for drop-down
        ''' grids.
        ''' </summary>
        GroupByColumn = 11
        GroupByColumnHeader = 12
        GroupByRow = 13
        MaskLiterals = 14
        CellButton = 15
        ''' <summary>
        ''' Card-view slots 16 to 19 follow the order CardArea, CardCaption, ActiveCardCaption,
        ''' SelectedCardCaption, which appearancePropIds repeats.
        ''' </summary>
        CardArea = 16
        CardCaption = 17
        ActiveCardCaption = 18
        SelectedCardCaption = 19
        SummaryFooter = 20
        SummaryFooterCaption = 21
        ''' <summary>
        ''' 22 equals DEFAULT_APP_COUNT, the array's last index.
        ''' </summary>
        SummaryValue = 22
        ''' <summary>
        ''' An alias with the same value 22, so either name addresses the same holder. Enum methods
        ''' that map a value back to a name may report either one.
        ''' </summary>
        SummaryValueAppearance = SummaryValue
    End Enum

#End Region ' Enums

End Class

#End Region 'UltraGridOverride
