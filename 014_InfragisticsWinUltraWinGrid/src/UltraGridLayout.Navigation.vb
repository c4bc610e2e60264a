' Serializes the layout's settings and handles keyboard-style movement between grid cells and
' rows. It also deletes the selected rows after a confirmation prompt, computes rectangles
' relative to the grid, and cycles the active scroll regions. GetObjectData writes a property only
' when its ShouldSerialize check passes, and writes collections only for the PropertyCategories
' passed in the streaming context. Every navigation method moves between rows through
' GetNavigationTargetRow, which reads the shared _rowTiers scroll engine. Each candidate cell or
' row is then tested with the grid's selection strategy and skipped when disabled or refused,
' while the shared _isCardNavigation flag tracks moves between card and regular rows.
#Region "Using directives"

Imports System.ComponentModel
Imports System.Drawing
Imports System.Collections
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Runtime.Serialization

Imports Infragistics.Shared

Imports Infragistics.Win.UltraWinScrollBar

Imports Infragistics.Shared.Serialization

#End Region ' Using directives

Partial Public Class UltraGridLayout
    Inherits Infragistics.Shared.KeyedSubObjectBase
    Implements IScrollableLayout, ICloneable, ISelectionStrategyProvider, ISerializable, IImageListProvider


#Region "ISerializable Implementation"

    ''' <summary>
    ''' Each entry is written under a fixed name and only when its ShouldSerialize member reports
    ''' something to save. Appearance holders, ScrollBarLook and the collections are further
    ''' filtered by the categories chosen on the next line.
    ''' </summary>
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' The caller can narrow the output by passing a PropertyCategories value as the streaming
        ' context. Any other context object, including Nothing, falls back to All.
        Dim categories As PropertyCategories = _
            If(TypeOf context.Context Is PropertyCategories, _
                    DirectCast(context.Context, PropertyCategories), _
                    PropertyCategories.All)

        ' Records the grid assembly as the assembly name in the serialized data, whichever
        ' assembly the caller runs from.
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"


        If Me.ShouldSerializeBorderStyle Then
            Utils.SerializeProperty(info, "BorderStyle", Me.BorderStyle)
        End If

        If Me.ShouldSerializeKey Then
            Utils.SerializeProperty(info, "Key", Me.Key)
        End If

        ' The base class writes the Tag, between Key and AddNewBox.
        MyBase.SerializeTag(info)


        If Me.ShouldSerializeAddNewBox Then
            Utils.SerializeProperty(info, "AddNewBox", Me.AddNewBox)
        End If

        If Me.ShouldSerializeAutoFitColumns Then
            ' AutoFitColumns is written from its backing field rather than through a property
            ' getter.
            Utils.SerializeProperty(info, "AutoFitColumns", Me._autoFitColumnsEnabled)
        End If

        If Me.ShouldSerializeGroupByBox Then
            Utils.SerializeProperty(info, "GroupByBox", Me.GroupByBox)
        End If

        If Me.ShouldSerializeBorderStyleCaption Then
            Utils.SerializeProperty(info, "BorderStyleCaption", Me.BorderStyleCaption)
        End If

        ' Appearance holders are written only when bit 256 is set in the categories value and the
        ' holder array has been created.
        If (256 And CInt(categories)) <> 0 _
                AndAlso Me._appearanceHolders IsNot Nothing Then
            Dim i As Integer = 0
            Do While i < Me._appearanceHolders.Length
                If Me._appearanceHolders(i) IsNot Nothing AndAlso Me._appearanceHolders(i).ShouldSerialize Then
                    ' Each holder is stored with its array index as the entry name, so the holder
                    ' at index 3 goes under "3". Empty slots and holders with nothing to save
                    ' leave gaps in that numbering.
                    Utils.SerializeProperty(info, i.ToString, Me._appearanceHolders(i))
                End If
                i += 1
            Loop

        End If

        If Me.ShouldSerializeInterBandSpacing Then
            Utils.SerializeProperty(info, "InterBandSpacing", Me.InterBandSpacing)
        End If

        If Me.ShouldSerializeMaxColScrollRegions Then
            Utils.SerializeProperty(info, "MaxColScrollRegions", Me.MaxColScrollRegions)
        End If

        If Me.ShouldSerializeMaxRowScrollRegions Then
            Utils.SerializeProperty(info, "MaxRowScrollRegions", Me.MaxRowScrollRegions)
        End If

        If Me.ShouldSerializeOverride Then
            Utils.SerializeProperty(info, "Override", Me.Override)
        End If

        If Me.ShouldSerializeRowConnectorColor Then
            Utils.SerializeProperty(info, "RowConnectorColor", Me.RowConnectorColor)
        End If

        If Me.ShouldSerializeRowConnectorStyle Then
            Utils.SerializeProperty(info, "RowConnectorStyle", Me.RowConnectorStyle)
        End If


        If Me.ShouldSerializeScrollbars Then
            Utils.SerializeProperty(info, "Scrollbars", Me.Scrollbars)
        End If

        If Me.ShouldSerializeTabNavigation Then
            Utils.SerializeProperty(info, "TabNavigation", Me.TabNavigation)
        End If

        If Me.ShouldSerializeViewStyle Then
            Utils.SerializeProperty(info, "ViewStyle", Me.ViewStyle)
        End If

        If Me.ShouldSerializeViewStyleBand Then
            Utils.SerializeProperty(info, "ViewStyleBand", Me.ViewStyleBand)
        End If

        If Me.ShouldSerializeMaxBandDepth Then
            Utils.SerializeProperty(info, "MaxBandDepth", Me.MaxBandDepth)
        End If

        If Me.ShouldSerializeScrollStyle Then
            Utils.SerializeProperty(info, "ScrollStyle", Me.ScrollStyle)
        End If

        If Me.ShouldSerializePriorityScrolling Then
            Utils.SerializeProperty(info, "PriorityScrolling", Me.PriorityScrolling)
        End If

        ' ScrollBarLook uses the same bit 256 gate as the appearance holders.
        If (256 And CInt(categories)) <> 0 AndAlso _
             Me.ShouldSerializeScrollBarLook Then
            Utils.SerializeProperty(info, "ScrollBarLook", Me.ScrollBarLook)
        End If


        ' Each collection below needs its own category flag and something to save. For example, a
        ' context of Bands alone writes the Bands collection but skips Appearances, scroll regions
        ' and value lists, while the ungated properties above are still written.
        If CInt(categories And PropertyCategories.AppearanceCollection) <> 0 _
                    AndAlso Me.ShouldSerializeAppearances Then
            Utils.SerializeProperty(info, "Appearances", Me.Appearances)
        End If


        If CInt(categories And PropertyCategories.Bands) <> 0 _
                AndAlso Me.ShouldSerializeBands Then
            Utils.SerializeProperty(info, "Bands", Me.Bands)
        End If

        If CInt(categories And PropertyCategories.ColScrollRegions) <> 0 _
                AndAlso Me.ShouldSerializeColScrollRegions Then
            Utils.SerializeProperty(info, "ColScrollRegions", Me.ColScrollRegions)
        End If

        If CInt(categories And PropertyCategories.RowScrollRegions) <> 0 _
                AndAlso Me.ShouldSerializeRowScrollRegions Then
            Utils.SerializeProperty(info, "RowScrollRegions", Me.RowScrollRegions)
        End If


        If CInt(categories And PropertyCategories.ValueLists) <> 0 _
                AndAlso Me.ShouldSerializeValueLists Then
            Utils.SerializeProperty(info, "ValueLists", Me.ValueLists)
        End If


        ' The three images are written with no category check, unlike the collections above.
        If Me.ShouldSerializeSummaryButtonImage Then
            Utils.SerializeProperty(info, "SummaryButtonImage", Me.SummaryButtonImage)
        End If

        If Me.ShouldSerializeFilterDropDownButtonImage Then
            Utils.SerializeProperty(info, "FilterDropDownButtonImage", Me.FilterDropDownButtonImage)
        End If

        If Me.ShouldSerializeFilterDropDownButtonImageActive Then
            Utils.SerializeProperty(info, "FilterDropDownButtonImageActive", Me.FilterDropDownButtonImageActive)
        End If
    End Sub


#End Region ' ISerializable Implementation


#Region "Private Var for Override"

#End Region 'Private Var for Override

#Region "Navigation"

    ''' <summary>
    ''' Finds the cell one column forward or back, wrapping to the next or previous row when
    ''' wrapRows is set. The column comes from the band's Next or Prev column related to cell's
    ''' column. When that runs off the row, rows are stepped with GetNavigationTargetRow until one
    ''' yields an edge column. A disabled or refused cell is replaced through FindAdjacentCell, and
    ''' Nothing is returned when nothing qualifies.
    ''' </summary>
    Friend Function GetNextNavigableCell(ByVal forward As Boolean, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, _
            ByVal shiftKeyDown As Boolean, ByVal ctrlKeyDown As Boolean, ByVal spanBands As Boolean, _
            ByVal wrapRows As Boolean, ByVal spanParents As Boolean, ByVal tabbing As Boolean, _
            ByVal tabRepeat As Boolean) As UltraGridCell
        Dim nextRow As UltraGridRow = Nothing
        Dim result As UltraGridCell = Nothing
        Dim navigation As SlotKind
        If forward Then
            navigation = SlotKind.Next
        Else
            navigation = SlotKind.Prev
        End If

        ' Starting from a card row turns card mode on. Otherwise it is cleared, unless Ctrl and
        ' Shift are both held, in which case the previous value is kept.
        If row IsNot Nothing AndAlso row.IsCard Then
            Me._isCardNavigation = True
        ElseIf Not ctrlKeyDown OrElse Not shiftKeyDown Then
            Me._isCardNavigation = False
        End If

        ' row and cell are dereferenced here, so callers must supply both.
        Dim column As UltraGridColumn = row.Band.GetRelatedColumn(cell.Column, navigation, False)
        If column Is Nothing Then
            If wrapRows Then
                If forward Then
                    ' Tab-repeat applies when Tab leaves the last column of the active cell in an
                    ' add row whose band resolves AllowAddNew to TabRepeat. The pending row is
                    ' committed, a fresh add row is started, and the new ActiveCell is returned
                    ' instead of wrapping.
                    If tabRepeat AndAlso cell IsNot Nothing AndAlso cell Is Me.ActiveCell _
                            AndAlso cell.Band.AllowAddNewResolved = AllowAddNew.TabRepeat _
                            AndAlso cell.Row.IsAddRow Then
                        cell.ExitEditModeInternal()
                        ' If the cell is still in edit mode after the exit attempt, navigation
                        ' stops with Nothing rather than committing a row that is being edited.
                        If cell.IsInEditMode Then
                            Return Nothing
                        End If
                        ' A failed Update leaves the add row uncommitted, so no new row is
                        ' started.
                        If Not cell.Row.Update() Then
                            Return Nothing
                        End If
                        cell.Band.AddNewRowForTabRepeat()
                        ' ActiveCell is read after AddNewRowForTabRepeat, so the result is
                        ' whatever cell that call left active.
                        Return Me.ActiveCell
                    End If
                End If

                ' Group-by rows have no cells, so they are stepped over without trying a column.
                ' For a data row, the First column (forward) or Last column (backward) related to
                ' the original cell's column is tried. The loop ends when a column is found or no
                ' further row exists.
                Do
                    nextRow = Me.GetNavigationTargetRow(row, navigation, spanBands, spanParents, False)
                    If TypeOf nextRow Is UltraGridGroupByRow Then
                        row = nextRow
                    Else
                        If nextRow Is Nothing Then
                            Exit Do
                        End If
                        ' Card mode follows the destination. Entering a card sets it, and landing
                        ' on the first visible row of the active row scroll region (or finding
                        ' none there) clears it. Leaving that first visible row for a non-card row
                        ' sets it, and any other move leaves it unchanged.
                        If nextRow.IsCard Then
                            Me._isCardNavigation = True
                        ElseIf Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow() Is Nothing _
                                OrElse nextRow Is Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow().GetRow() Then
                            Me._isCardNavigation = False
                        ElseIf row Is Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow().GetRow() Then
                            Me._isCardNavigation = True
                        End If
                        row = nextRow
                        Dim edge As SlotKind = If(forward, SlotKind.First, SlotKind.Last)
                        column = row.Band.GetRelatedColumn(cell.Column, edge, False)
                    End If
                Loop While column Is Nothing AndAlso (wrapRows AndAlso nextRow IsNot Nothing)
            End If
        End If

        ' If the loop ended on a group-by row, result stays Nothing.
        If column IsNot Nothing AndAlso row IsNot Nothing AndAlso Not TypeOf row Is UltraGridGroupByRow Then
            result = row.Cells(column)
            ' A disabled cell, or one the selection strategy refuses for the current modifier
            ' keys, is not a valid stop. FindAdjacentCell then searches onward from it with the
            ' same span and wrap options.
            If result.IsDisabled OrElse Not DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, shiftKeyDown, ctrlKeyDown) Then
                result = Me.FindAdjacentCell(forward, row, result, shiftKeyDown, ctrlKeyDown, spanBands, wrapRows, spanParents)
                If result Is Nothing Then
                    If forward Then
                        ' Same tab-repeat handling as above, reached when the onward search from
                        ' an add row's cell finds nothing. This copy also requires the cell to be
                        ' in edit mode.
                        If tabRepeat AndAlso cell IsNot Nothing AndAlso cell Is Me.ActiveCell _
                                AndAlso cell.IsInEditMode _
                                AndAlso cell.Band.AllowAddNewResolved = AllowAddNew.TabRepeat _
                                AndAlso cell.Row.IsAddRow Then
                            cell.ExitEditModeInternal()
                            If cell.IsInEditMode Then
                                Return Nothing
                            End If
                            If Not cell.Row.Update() Then
                                Return Nothing
                            End If
                            cell.Band.AddNewRowForTabRepeat()
                            Return Me.ActiveCell
                        End If
                    End If
                End If
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Finds the cell one row below or above in the same column, passing over rows whose cell is
    ''' disabled or refused. Card rows first try to move inside the card through
    ''' GetNextNavigableCell with no spanning or wrapping. Only then does the search move on to the
    ''' neighbouring card.
    ''' </summary>
    Friend Function GetAdjacentNavigableCell(ByVal forward As Boolean, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, _
            ByVal shiftKeyDown As Boolean, ByVal ctrlKeyDown As Boolean, ByVal spanBands As Boolean, _
            ByVal wrapRows As Boolean, ByVal spanParents As Boolean, ByVal tabbing As Boolean) As UltraGridCell
        Dim result As UltraGridCell = Nothing
        Dim nextRow As UltraGridRow = Nothing
        Dim navigation As SlotKind
        If forward Then
            navigation = SlotKind.Below
        Else
            navigation = SlotKind.Above
        End If

        If row IsNot Nothing AndAlso row.IsCard Then
            Me._isCardNavigation = True
        ElseIf Not ctrlKeyDown OrElse Not shiftKeyDown Then
            Me._isCardNavigation = False
        End If

        ' In a new card, the first or last visible column of the active column scroll region is
        ' taken, depending on direction. When that cell is unusable, the loop retries from the new
        ' card with the original cell.
        If row IsNot Nothing AndAlso row.IsCard Then
            Do
                result = Me.GetNextNavigableCell(forward, row, cell, shiftKeyDown, ctrlKeyDown, False, False, False, tabbing, False)
                If result IsNot Nothing Then
                    Return result
                End If

                nextRow = Me.GetNavigationTargetRow(row, navigation, spanBands, spanParents, False)
                If nextRow IsNot Nothing Then
                    row = nextRow
                    Dim column As UltraGridColumn
                    If forward Then
                        column = row.Band.GetFirstVisibleCol(Me.ActiveColScrollRegion, False)
                    Else
                        column = row.Band.GetLastVisibleCol(Me.ActiveColScrollRegion, False)
                    End If

                    If column IsNot Nothing Then
                        result = row.Cells(column)
                    Else
                        ' Cell 0 is used when no column of the band is visible in the active
                        ' column region.
                        result = row.Cells(0)
                    End If

                    If result IsNot Nothing AndAlso Not result.IsDisabled AndAlso DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, shiftKeyDown, ctrlKeyDown) Then
                        Exit Do
                    End If
                Else
                    result = Nothing
                    Exit Do
                End If
            Loop While result IsNot Nothing
        Else
            ' For regular rows, each step moves one row with Below or Above and takes the cell in
            ' the original column. GetNavigationTargetRow maps Below and Above to Next and Prev
            ' unless rows are in multiple tiers. An unusable cell continues the search from that
            ' row, and running out of rows returns Nothing.
            Do
                nextRow = Me.GetNavigationTargetRow(row, navigation, spanBands, spanParents, False)
                If nextRow IsNot Nothing Then
                    ' In this branch card mode is only ever cleared, and only when the new row is
                    ' the first visible row of the active row scroll region or that region has
                    ' none.
                    If Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow() Is Nothing _
                            OrElse nextRow Is Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow().GetRow() Then
                        Me._isCardNavigation = False
                    End If
                    row = nextRow
                    result = row.Cells(cell.Column)
                    If result IsNot Nothing AndAlso Not result.IsDisabled AndAlso DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, shiftKeyDown, ctrlKeyDown) Then
                        Exit Do
                    End If
                Else
                    result = Nothing
                    Exit Do
                End If
            Loop While result IsNot Nothing
        End If

        Return result
    End Function

    ''' <summary>
    ''' Moves from row in the given direction until it reaches a row that is enabled and accepted by
    ''' the selection strategy. Card mode is updated at each step with the same rules as
    ''' GetNextNavigableCell. Returns Nothing once the movement runs out of rows, since the loop
    ''' stops when nextRow is Nothing.
    ''' </summary>
    Friend Function GetAdjacentNavigableRow(ByVal navigation As SlotKind, ByVal row As UltraGridRow, _
            ByVal shiftKeyDown As Boolean, ByVal ctrlKeyDown As Boolean, ByVal spanBands As Boolean, _
            ByVal spanParents As Boolean, ByVal tabbing As Boolean) As UltraGridRow
        Dim nextRow As UltraGridRow = Nothing
        Do
            nextRow = Me.GetNavigationTargetRow(row, navigation, spanBands, spanParents, False)
            If nextRow IsNot Nothing Then
                If row IsNot Nothing AndAlso row.IsCard Then
                    Me._isCardNavigation = True
                ElseIf Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow() Is Nothing _
                        OrElse nextRow Is Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow().GetRow() Then
                    Me._isCardNavigation = False
                ElseIf row Is Me._grid.ActiveRowScrollRegion.GetFirstVisibleRow().GetRow() Then
                    Me._isCardNavigation = True
                End If
                row = nextRow
            End If
        Loop While nextRow IsNot Nothing AndAlso (row.IsDisabled OrElse Not DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(nextRow).CanItemBeNavigatedTo(row, shiftKeyDown, ctrlKeyDown))

        Return nextRow
    End Function

    ''' <summary>
    ''' Returns the first (first = True) or last usable cell of row. It starts at the band's First
    ''' or Last column related to cell's column and walks inward with FindAdjacentCell, with no band
    ''' spanning, wrapping or parent crossing. The walk stops at a usable cell, at Nothing, or on
    ''' reaching cell itself, so the current cell is returned rather than searched past.
    ''' </summary>
    Friend Function GetNavigableCellInRow(ByVal first As Boolean, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, _
            ByVal shiftKeyDown As Boolean, ByVal ctrlKeyDown As Boolean) As UltraGridCell
        Dim result As UltraGridCell = Nothing
        Dim navigation As SlotKind
        Dim forward As Boolean
        If first Then
            navigation = SlotKind.First
            forward = True
        Else
            navigation = SlotKind.Last
            forward = False
        End If

        Dim column As UltraGridColumn = Nothing
        column = row.Band.GetRelatedColumn(cell.Column, navigation, False)
        If column IsNot Nothing Then
            result = row.Cells(column)
            Do While result IsNot Nothing AndAlso (result.IsDisabled OrElse Not DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, shiftKeyDown, ctrlKeyDown)) AndAlso result IsNot cell
                result = Me.FindAdjacentCell(forward, row, result, shiftKeyDown, ctrlKeyDown, False, False, False)
            Loop
        End If

        Return result
    End Function

    ''' <summary>
    ''' Jumps to the same column in the first or last sibling of row. spanBands is fixed at False,
    ''' so the search stays within row's band.
    ''' </summary>
    Friend Function GetNavigableCellInSiblingRow(ByVal first As Boolean, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, _
            ByVal shiftKeyDown As Boolean, ByVal ctrlKeyDown As Boolean) As UltraGridCell
        Dim result As UltraGridCell = Nothing
        Dim targetRow As UltraGridRow = Nothing
        Dim spanBands As Boolean = False
        Dim hasSibling As Boolean = False

        If first Then
            ' Moving to the first sibling needs some row before this one. The third of five
            ' siblings moves to the first, while the first sibling stays where it is.
            hasSibling = row.HasPrevSibling(spanBands)
            If hasSibling Then
                targetRow = row.GetSibling(SiblingRow.First, spanBands)
            Else
                targetRow = row
            End If
        Else
            hasSibling = row.HasNextSibling(spanBands)
            If hasSibling Then
                targetRow = row.GetSibling(SiblingRow.Last, spanBands)
            Else
                targetRow = row
            End If
        End If

        result = targetRow.Cells(cell.Column)
        Do While result IsNot Nothing AndAlso (result.IsDisabled OrElse Not DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, shiftKeyDown, ctrlKeyDown)) AndAlso result IsNot cell
            ' first doubles as the walk direction: the walk goes forward across columns in the
            ' first sibling and backward in the last.
            result = Me.FindAdjacentCell(first, targetRow, result, shiftKeyDown, ctrlKeyDown, False, False, False)
        Loop

        Return result
    End Function

    ''' <summary>
    ''' Returns the first usable cell of the grid's first row, or the last usable cell of the scroll
    ''' engine's last row, ignoring modifier keys. The last-cell request returns Nothing when there
    ''' is no scroll engine. The edge column is taken with no column region (Nothing is passed).
    ''' Unusable cells are stepped past with FindAdjacentCell until one qualifies or currentCell is
    ''' reached.
    ''' </summary>
    Friend Function GetEdgeNavigableCellInGrid(ByVal first As Boolean, ByVal currentCell As UltraGridCell) As UltraGridCell
        Dim result As UltraGridCell = Nothing
        Dim row As UltraGridRow = Nothing
        Dim column As UltraGridColumn

        If first Then
            row = Me._grid.GetRow(ChildRow.First)
            column = row.Band.GetFirstVisibleCol(Nothing, False)
        Else
            Dim scrollEngine As GridScrollEngine = Me._rowTiers
            If scrollEngine Is Nothing Then
                Return Nothing
            End If
            row = scrollEngine.LastRow
            column = row.Band.GetLastVisibleCol(Nothing, False)
        End If

        result = row.Cells(column)
        Do While result IsNot Nothing AndAlso (result.IsDisabled OrElse Not DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, False, False)) AndAlso result IsNot currentCell
            result = Me.FindAdjacentCell(first, row, result, False, False, False, False, False)
        Loop

        Return result
    End Function

    ''' <summary>
    ''' Returns the first or last sibling of row that is enabled and navigable, searching from that
    ''' end back toward row. The first sibling steps with Next and the last with Prev, through
    ''' GetAdjacentNavigableRow without spanning. The walk stops at row itself, so row is returned
    ''' when no sibling before it qualifies.
    ''' </summary>
    Friend Function GetNavigableSiblingRow(ByVal first As Boolean, ByVal row As UltraGridRow, _
            ByVal shiftKeyDown As Boolean, ByVal ctrlKeyDown As Boolean) As UltraGridRow
        Dim result As UltraGridRow = Nothing
        Dim spanBands As Boolean = False
        Dim hasSibling As Boolean = False
        Dim navigation As SlotKind

        If first Then
            navigation = SlotKind.Next
            hasSibling = row.HasPrevSibling(spanBands)
            If hasSibling Then
                result = row.GetSibling(SiblingRow.First, spanBands)
            Else
                result = row
            End If
        Else
            navigation = SlotKind.Prev
            hasSibling = row.HasNextSibling(spanBands)
            If hasSibling Then
                result = row.GetSibling(SiblingRow.Last, spanBands)
            Else
                result = row
            End If
        End If

        Do While result IsNot Nothing AndAlso (result.IsDisabled OrElse Not DirectCast(Me._grid, ISelectionManager).GetSelectionStrategy(result).CanItemBeNavigatedTo(result, shiftKeyDown, ctrlKeyDown)) AndAlso result IsNot row
            result = Me.GetAdjacentNavigableRow(navigation, result, shiftKeyDown, ctrlKeyDown, False, False, False)
        Loop

        Return result
    End Function

    ''' <summary>
    ''' Same row choice as GetEdgeNavigableCellInGrid, without column or navigability checks; the
    ''' last row needs a scroll engine.
    ''' </summary>
    Friend Function GetFirstOrLastRow(ByVal first As Boolean) As UltraGridRow
        Dim row As UltraGridRow = Nothing
        If first Then
            row = Me._grid.GetRow(ChildRow.First)
        Else
            Dim scrollEngine As GridScrollEngine = Me._rowTiers
            If scrollEngine Is Nothing Then
                Return Nothing
            End If
            row = scrollEngine.LastRow
        End If
        Return row
    End Function

    ''' <summary>
    ''' Central row-movement routine for the navigation methods above. Each pass takes one step of
    ''' the given kind, and a hidden result becomes the start of another step, so hidden rows are
    ''' skipped. For example, Next from row A with a hidden sibling B returns the row after B.
    ''' </summary>
    Friend Function GetNavigationTargetRow(ByVal row As UltraGridRow, ByVal navigation As SlotKind, _
            ByVal spanBands As Boolean, ByVal spanParents As Boolean, ByVal cardFlag As Boolean) As UltraGridRow
        Dim result As UltraGridRow = Nothing

        If row.IsCard Then
            result = row.ParentCollection.HitTestCard(row, navigation, cardFlag)
            If result IsNot Nothing Then
                Return result
            End If
            ' When a card's collection gives no neighbour, moving further needs spanParents or
            ' spanBands; without either, movement stops.
            If Not spanParents AndAlso Not spanBands Then
                Return Nothing
            End If
        End If

        ' Every step below needs the row scroll engine; without _rowTiers no row is returned.
        Dim scrollEngine As GridScrollEngine = Me._rowTiers
        If scrollEngine Is Nothing Then
            Return Nothing
        End If

        ' Above and Below keep their meaning only when rows are laid out in multiple tiers.
        ' Otherwise Below becomes Next, which can descend into an expanded row's children when
        ' spanBands and spanParents are both set.
        If navigation = SlotKind.Above OrElse navigation = SlotKind.Below Then
            If Not scrollEngine.HasMultiRowTiers Then
                navigation = If(navigation = SlotKind.Above, SlotKind.Prev, SlotKind.Next)
            End If
        End If

        While True
            Select Case navigation
                Case SlotKind.Above
                    Dim hasPrev As Boolean = False
                    hasPrev = row.HasPrevSibling(spanBands)
                    If hasPrev Then
                        result = row.GetSibling(SiblingRow.Previous, spanBands)
                    ElseIf spanParents Then
                        Dim adjacentRow As UltraGridRow = Nothing
                        ' Above passes True and Below passes False to FindAdjacentRowWithChildren,
                        ' matching the direction of travel.
                        adjacentRow = row.FindAdjacentRowWithChildren(True, spanBands)
                        If adjacentRow IsNot Nothing Then
                            result = adjacentRow
                        End If
                    End If

                Case SlotKind.Below
                    Dim hasNext As Boolean = False
                    hasNext = row.HasNextSibling(spanBands)
                    If hasNext Then
                        result = row.GetSibling(SiblingRow.Next, spanBands)
                    ElseIf spanParents Then
                        Dim adjacentRow As UltraGridRow = Nothing
                        adjacentRow = row.FindAdjacentRowWithChildren(False, spanBands)
                        If adjacentRow IsNot Nothing Then
                            result = adjacentRow
                        End If
                    End If

                ' Next follows depth-first order. With spanBands and spanParents, an expanded row
                ' goes to its first child; otherwise it goes to the next sibling. Past the last
                ' sibling with spanBands, it climbs ancestors until one has a next sibling, so the
                ' last grandchild of row A reaches A's next sibling.
                Case SlotKind.Next
                    If spanBands Then
                        If spanParents AndAlso row.IsExpanded Then
                            result = row.GetChild(ChildRow.First, DirectCast(Nothing, UltraGridBand))
                        End If
                    End If

                    If result Is Nothing Then
                        Dim hasNext As Boolean = False
                        hasNext = row.HasNextSibling(spanBands)
                        If hasNext Then
                            result = row.GetSibling(SiblingRow.Next, spanBands)
                        ElseIf spanParents Then
                            If spanBands Then
                                Dim parentRow As UltraGridRow = row.ParentRow
                                Do While parentRow IsNot Nothing
                                    result = parentRow.GetSibling(SiblingRow.Next, spanBands)
                                    If result IsNot Nothing Then
                                        Exit Do
                                    End If
                                    parentRow = parentRow.ParentRow
                                Loop
                            Else
                                Dim adjacentRow As UltraGridRow = Nothing
                                adjacentRow = row.FindAdjacentRowWithChildren(False, spanBands)
                                If adjacentRow IsNot Nothing Then
                                    result = adjacentRow
                                End If
                            End If
                        End If
                    End If

                ' Prev mirrors Next. With spanBands, an expanded previous sibling yields its last
                ' visible descendant instead of itself, and with no previous sibling the result is
                ' the parent row.
                Case SlotKind.Prev
                    Dim hasPrev As Boolean = False
                    hasPrev = row.HasPrevSibling(spanBands)
                    If hasPrev Then
                        Dim prevRow As UltraGridRow = Nothing
                        prevRow = row.GetSibling(SiblingRow.Previous, spanBands)
                        If spanBands AndAlso prevRow IsNot Nothing Then
                            If prevRow.IsExpanded Then
                                result = scrollEngine.FindLastVisibleDescendant(prevRow)
                            End If
                            If result Is Nothing Then
                                result = prevRow
                            End If
                        Else
                            result = prevRow
                        End If
                    ElseIf Not spanBands Then
                        If spanParents Then
                            Dim adjacentRow As UltraGridRow = Nothing
                            adjacentRow = row.FindAdjacentRowWithChildren(True, spanBands)
                            If adjacentRow IsNot Nothing Then
                                result = adjacentRow
                            End If
                        End If
                    End If

                    If spanBands AndAlso result Is Nothing Then
                        result = row.GetParentRowInternal()
                    End If

                Case SlotKind.First
                    result = Me._grid.GetRow(ChildRow.First)

                ' Last resolves to the deepest visible descendant of the grid's last row, falling
                ' back to that row itself.
                Case SlotKind.Last
                    Dim lastRow As UltraGridRow = Nothing
                    lastRow = Me._grid.GetRow(ChildRow.Last)
                    If lastRow IsNot Nothing Then
                        result = scrollEngine.FindLastVisibleDescendant(lastRow)
                        If result Is Nothing Then
                            result = lastRow
                        End If
                    End If
            End Select

            ' A missing result or a visible result ends the search; only a hidden result continues
            ' it.
            If result Is Nothing OrElse Not result.HiddenResolved Then
                Exit While
            End If

            ' result is reset because several branches assign it only on success, and the hidden
            ' row would otherwise be returned again.
            row = result
            result = Nothing

            ' First and Last turn into Next and Prev after the first hop, so skipping moves inward
            ' instead of reselecting the same edge row.
            If navigation = SlotKind.First Then
                navigation = SlotKind.Next
            ElseIf SlotKind.Last = navigation Then
                navigation = SlotKind.Prev
            End If
        End While

        Return result
    End Function

#End Region ' Navigation

#Region "Row Deletion"

    ''' <summary>
    ''' Deletes the grid's selected rows through DeleteRowsWithPrompt and throws
    ''' NotSupportedException when Grid is not an UltraGrid. Nothing happens when no rows are
    ''' selected or the first selected row is a group-by row. With checkAllowDelete, nothing happens
    ''' either when the first row's band disallows deletion. Only the first selected row is
    ''' inspected for these checks.
    ''' </summary>
    Friend Sub DeleteSelectedRows(ByVal checkAllowDelete As Boolean)
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)
        If gridControl Is Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_180"))
        End If

        Dim selection As Selected = gridControl.Selected
        If selection Is Nothing Then
            Return
        End If

        Dim selectedRows As SelectedRowsCollection = selection.Rows
        If selectedRows Is Nothing OrElse selectedRows.Count < 1 Then
            Return
        End If

        If TypeOf selectedRows(0) Is UltraGridGroupByRow Then
            Return
        End If

        If checkAllowDelete Then
            If selectedRows(0) Is Nothing OrElse Not selectedRows(0).Band.AllowDelete Then
                Return
            End If
        End If

        Me.DeleteRowsWithPrompt(selectedRows)
    End Sub

    ''' <summary>
    ''' Raises BeforeRowsDeleted, asks a Yes/No question unless handlers turned the prompt off, then
    ''' removes the rows and refreshes. A removal failure is reported for that row through the data
    ''' error path and does not stop the remaining deletions.
    ''' </summary>
    Friend Sub DeleteRowsWithPrompt(ByVal rows As SelectedRowsCollection)
        If rows.Count < 1 Then
            Return
        End If

        Dim index As Integer
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)
        If gridControl Is Nothing Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_180"))
        End If

        Dim displayPrompt As Boolean = True
        ' The array has exactly rows.Count entries and is the same array handed to
        ' BeforeRowsDeleted handlers.
        Dim rowsToDelete As UltraGridRow() = New UltraGridRow(rows.Count - 1) {}
        For index = 0 To rows.Count - 1
            rowsToDelete(index) = rows(index)
        Next

        Dim beforeArgs As New BeforeRowsDeletedEventArgs(rowsToDelete, displayPrompt)
        gridControl.FireEvent(GridEventIds.BeforeRowsDeleted, beforeArgs)
        If beforeArgs.Cancel Then
            Return
        End If

        ' Handlers can clear DisplayPromptMsg to delete without asking. The row count only picks
        ' the message: 3 rows formats the multiple-row text with 3, while 1 row uses the
        ' single-row text.
        If beforeArgs.DisplayPromptMsg Then
            Dim message As String
            If rows.Count > 1 Then
                message = StringResources.GetFormattedString("DeleteMultipleRowsPrompt", New Object() {rows.Count})
            Else
                message = StringResources.GetString("DeleteSingleRowPrompt")
            End If

            Dim answer As DialogResult = MessageBox.Show(message, StringResources.GetString("DeleteRowsMessageTitle"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Any answer other than Yes abandons the deletion before any row is touched.
            If answer <> DialogResult.Yes Then
                Return
            End If
        End If

        Dim sortedRows As New ArrayList(rowsToDelete.Length)
        For index = 0 To rowsToDelete.Length - 1
            ' Null entries in the array are dropped before sorting, so they are never removed or
            ' reported.
            If rowsToDelete(index) IsNot Nothing Then
                sortedRows.Add(rowsToDelete(index))
            End If
        Next

        ' Rows are ordered by RowIndexComparer and then removed from the end of that order back to
        ' the start.
        sortedRows.Sort(New RowIndexComparer())

        For index = sortedRows.Count - 1 To 0 Step -1
            Dim row As UltraGridRow = CType(sortedRows(index), UltraGridRow)
            Try
                row.RemoveFromList()
            Catch ex As Exception
                ' The exception is wrapped in a DataErrorInfo with the RowDelete source and the
                ' failing row, then raised on the grid. The loop then continues with the next row.
                Dim errorInfo As New DataErrorInfo(ex, Nothing, CType(sortedRows(index), UltraGridRow), Nothing, DataErrorSource.RowDelete, _
                    StringResources.GetFormattedString("DataErrorDeleteRowUnableToDelete", New Object() {ex.Message}))
                Dim errorGrid As UltraGrid = TryCast(Me.Grid, UltraGrid)
                If errorGrid IsNot Nothing Then
                    errorGrid.RaiseDataError(errorInfo)
                End If
            End Try
        Next

        ' These steps run in this order once all removals are done, even if every removal failed.
        ' The grid updates, AfterRowsDeleted fires with no arguments, scroll regions reset, and
        ' the layout refreshes.
        gridControl.UpdateAfterRowsDeleted()
        gridControl.FireEvent(GridEventIds.AfterRowsDeleted, Nothing)
        Me.RowScrollRegions.ResetRegions(False)
        Me.RefreshLayout()
    End Sub

#End Region ' Row Deletion

#Region "Form and Container Rects"

    ''' <summary>
    ''' Returns the containing form's client area relative to the grid. Any exception from the cast
    ''' or FindForm is swallowed, and with no form ContainerRect is returned instead.
    ''' </summary>
    Friend Function GetFormScreenBounds() As Rectangle
        Dim parentForm As System.Windows.Forms.Form = Nothing
        Try
            parentForm = DirectCast(Me.Grid, Control).FindForm()
        Catch ex As Exception
        End Try

        If parentForm Is Nothing Then
            Return Me.ContainerRect
        End If

        Return Me.GetControlRelativeRect(parentForm)
    End Function

    ''' <summary>
    ''' Returns Nothing when no grid is attached or the form lookup throws.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property Form() As System.Windows.Forms.Form
        Get
            If Me._grid Is Nothing Then
                Return Nothing
            End If

            Try
                Return DirectCast(Me.Grid, Control).FindForm()
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Converts targetControl's client area to screen coordinates and subtracts the screen origin
    ''' of the grid's client area. With the grid client at screen (100, 50) and the target at (80,
    ''' 30), the result is (-20, -20) with the target's width and height. With no target, the grid's
    ''' own screen rectangle is returned.
    ''' </summary>
    Friend Function GetControlRelativeRect(ByVal targetControl As Control) As Rectangle
        Dim gridRect As Rectangle = Rectangle.Empty
        Dim controlRect As Rectangle = Rectangle.Empty

        gridRect = DirectCast(Me._grid, Control).RectangleToScreen(DirectCast(Me._grid, Control).ClientRectangle)

        If targetControl Is Nothing Then
            Return gridRect
        End If

        controlRect = targetControl.RectangleToScreen(targetControl.ClientRectangle)
        controlRect.X -= gridRect.X
        controlRect.Y -= gridRect.Y

        Return controlRect
    End Function

    ''' <summary>
    ''' Bounds of the grid's parent relative to the grid; a grid with no parent gets its own screen
    ''' rectangle. Any exception, such as Grid not being a Control, falls back to ClientRect.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property ContainerRect() As Rectangle
        Get
            Try
                Return Me.GetControlRelativeRect(DirectCast(Me.Grid, Control).Parent)
            Catch
                Return Me.ClientRect
            End Try
        End Get
    End Property

#End Region ' Form and Container Rects

#Region "Scroll Region Activation"

    ''' <summary>
    ''' Moves the active column scroll region to the one GetPreviousVisible returns. When there is
    ''' none, the row region moves with GetPreviousVisibleRegion and the column region restarts from
    ''' GetPreviousVisible(Nothing). Column regions therefore cycle inside a row region before the
    ''' row region changes, and a region is only reassigned when it differs from the current one.
    ''' </summary>
    Friend Sub ActivateNextScrollRegions()
        Dim activeColRegion As ColScrollRegion = Me._grid.ActiveColScrollRegion
        Dim activeRowRegion As RowScrollRegion = Me._grid.ActiveRowScrollRegion

        ' Nothing happens when either active region is missing.
        If activeColRegion Is Nothing OrElse activeRowRegion Is Nothing OrElse Me._grid Is Nothing Then
            Return
        End If

        Dim colRegion As ColScrollRegion = Me._colScrollRegions.GetPreviousVisible(activeColRegion, False)
        If colRegion Is Nothing Then
            Dim rowRegion As RowScrollRegion = Me._rowScrollRegions.GetPreviousVisibleRegion(activeRowRegion, True)
            If rowRegion IsNot Nothing AndAlso rowRegion IsNot activeRowRegion Then
                Me._grid.ActiveRowScrollRegion = rowRegion
            End If
            colRegion = Me._colScrollRegions.GetPreviousVisible(Nothing, False)
        End If

        If colRegion IsNot Nothing AndAlso colRegion IsNot activeColRegion Then
            Me._grid.ActiveColScrollRegion = colRegion
        End If
    End Sub

    ''' <summary>
    ''' Mirror of ActivateNextScrollRegions using GetNextVisible and GetNextVisibleRegion. When
    ''' column regions run out, the row region moves and the column region restarts from
    ''' GetNextVisible(Nothing).
    ''' </summary>
    Friend Sub ActivatePreviousScrollRegions()
        Dim activeColRegion As ColScrollRegion = Me._grid.ActiveColScrollRegion
        Dim activeRowRegion As RowScrollRegion = Me._grid.ActiveRowScrollRegion

        If activeColRegion Is Nothing OrElse activeRowRegion Is Nothing OrElse Me._grid Is Nothing Then
            Return
        End If

        Dim colRegion As ColScrollRegion = Me._colScrollRegions.GetNextVisible(activeColRegion, False)
        If colRegion Is Nothing Then
            Dim rowRegion As RowScrollRegion = Me._rowScrollRegions.GetNextVisibleRegion(activeRowRegion, True)
            If rowRegion IsNot Nothing AndAlso rowRegion IsNot activeRowRegion Then
                Me._grid.ActiveRowScrollRegion = rowRegion
            End If
            colRegion = Me._colScrollRegions.GetNextVisible(Nothing, False)
        End If

        If colRegion IsNot Nothing AndAlso colRegion IsNot activeColRegion Then
            Me._grid.ActiveColScrollRegion = colRegion
        End If
    End Sub

#End Region ' Scroll Region Activation

    ''' <summary>
    ''' Read-only view of _gettingFirstCellFlag.
    ''' </summary>
    Friend ReadOnly Property GettingFirstCell() As Boolean
        Get
            Return Me._gettingFirstCellFlag
        End Get
    End Property

    ''' <summary>
    ''' Reports the _isSettingColumns flag and reads no other state.
    ''' </summary>
    Friend ReadOnly Property TogglingByKybd() As Boolean
        Get
            Return Me._isSettingColumns
        End Get
    End Property

End Class
