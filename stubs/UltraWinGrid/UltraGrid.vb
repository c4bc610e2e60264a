' Stand-in for the control suite's grid type UltraGrid, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraGrid
    Inherits UltraGridBase

    Protected Friend Overrides Function GetKeyActionMappings() As KeyActionMappingsBase
        Return Nothing
    End Function

    Protected Friend Overrides Function GetCurrentState() As Long
        Return 0
    End Function

    Protected Friend Overrides Function PerformKeyAction(ByVal actionCode As [Enum], ByVal shiftKeyDown As Boolean, ByVal ctlKeyDown As Boolean) As Boolean
        Return False
    End Function

    Protected Friend Overrides Function OnActiveRowChange(ByVal newActiveRow As UltraGridRow, ByVal scrollIntoView As Boolean) As Boolean
        Return True
    End Function

    Protected Friend Overrides Function OnActiveRowCleared(ByVal update As Boolean) As Boolean
        Return True
    End Function

    Protected Friend Overrides Sub FireInitializeRow(ByVal e As InitializeRowEventArgs)
    End Sub

    Protected Friend Overrides ReadOnly Property InInitializeLayout() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Friend Overrides Function IsEventInProgress(ByVal eventId As [Enum]) As Boolean
        Return False
    End Function

    Public Property ActiveCell As UltraGridCell

    Public Property ActiveRowAddedIcon As Object

    Public Property ActiveRowIcon As Object

    Public Property ActiveRowModifiedIcon As Object

    Public Event AfterRowInsert As RowEventHandler

    Public Event AfterRowUpdate As RowEventHandler

    Public Event AfterRowsDeleted As EventHandler

    Public Event BeforeCellListDropDown As CancelableCellEventHandler

    Public Event BeforeRowsDeleted As BeforeRowsDeletedEventHandler

    Public Event BeforeSelectChange As BeforeSelectChangeEventHandler

    Public Event CellChange As CellEventHandler

    Public Event CellListSelect As CellEventHandler

    Public Function ClearActiveRowEditCellAndNullifyLastActions() As Object
        Return Nothing
    End Function

    Public Function ClearSelectedCellsInternal() As Boolean
        Return False
    End Function

    Public Function ClearSelectedColumnsInternal() As Boolean
        Return False
    End Function

    Public Function ClearSelectedRowsInternal() As Boolean
        Return False
    End Function

    Public Property CurrentState As Object

    Public Property DragEffect As Object

    Public Property EventManager As Object

    Public Property FilterDropDown As ValueList

    Public Function FireEvent(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property HasCaption As Boolean

    Public Property HasFilterDropDown As Boolean

    Public Property HasFocus As Boolean

    Public Property HasSelectedBeenAllocated As Boolean

    Public Property HasSwapDropDown As Boolean

    Public Property HasTooltipTool As Boolean

    Public Function InternalFireError(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InternalFireEvent(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InternalSelectItem(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InternalSelectSingleRowItem(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InternalSubclassEvent(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property IsUpdating As Boolean

    Public Function IsUpdatingSelection() As Object
        Return Nothing
    End Function

    Public Property KeyActionMappings As Object

    Public Function OnClickHelper(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function OnDoubleClickHelper(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function PerformAutoSizeOperation(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function PerformNextControlAction() As Boolean
        Return False
    End Function

    Public Function PerformPreviousControlAction() As Boolean
        Return False
    End Function

    Public Property PrintManager As Object

    Public Property Printing_DontInitializeRows As Object

    Public Function RaiseDataError(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property RowAddedIcon As Object

    Public Property RowModifiedIcon As Object

    Public Property RowSummariesDialog As Object

    Public Property RowUpdateCancelAction As Object

    Public Function SelectHeader(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property Selected As Selected

    Public Function SetPivotItem(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function SetSelectedObjects(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property SwapDropDown As ValueList

    Public Function UpdateAfterRowsDeleted() As Object
        Return Nothing
    End Function

    Public Property UpdateMode As Object
End Class
