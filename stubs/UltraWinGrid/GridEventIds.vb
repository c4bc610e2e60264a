' Stand-in for the control suite's grid type GridEventIds, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum GridEventIds
    [BeforeRowFilterDropDown] = 0
    [BeforeSummaryDialog] = 1
    [BeforeSortChange] = 2
    [AfterSortChange] = 3
    [InitializeLogicalPrintPage] = 4
    [BeforePrint] = 5
    [InitializeLayout] = 6
    [SummaryValueChanged] = 7
    [FilterRow] = 8
    [BeforeRowExpanded] = 9
    [BeforeRowCollapsed] = 10
    [AfterRowExpanded] = 11
    [AfterRowCollapsed] = 12
    [BeforeRowUpdate] = 13
    [AfterRowUpdate] = 14
    [BeforeRowCancelUpdate] = 15
    [AfterRowCancelUpdate] = 16
    [BeforeRowsDeleted] = 17
    [AfterRowsDeleted] = 18
    [InitializeRow] = 19
    [BeforeExitEditMode] = 20
    [AfterExitEditMode] = 21
    [Error] = 22
    [BeforeColRegionScroll] = 23
    [AfterColRegionScroll] = 24
    [AfterColRegionSize] = 25
    [BeforeColRegionSplit] = 26
    [BeforeRowRegionSize] = 27
    [BeforeRowRegionSplit] = 28
    [BeforeColRegionSize] = 29
    [BeforeColRegionRemoved] = 30
End Enum
