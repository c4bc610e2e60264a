''' <summary>
''' Declares internal contracts and enumerations for the grid. One interface hands out four
''' selection strategies by kind of item. The other exposes a scrollable layout with its row count
''' manager and a Synchronize step. Several enums give more than one name to the same number, so
''' comparisons and Select Case branches match on the value, not the name.
''' </summary>
Friend Interface ISelectionStrategyProvider

    ReadOnly Property SelectionStrategyCell() As SelectionStrategyBase

    ReadOnly Property SelectionStrategyRow() As SelectionStrategyBase

    ReadOnly Property SelectionStrategyColumn() As SelectionStrategyBase

    ReadOnly Property SelectionStrategyGroupByRow() As SelectionStrategyBase

End Interface

Friend Interface IScrollableLayout

    ReadOnly Property ScrollableRowCountManager() As ScrollableRowCountManager

    ReadOnly Property CanScrollChildRows() As Boolean

    Sub Synchronize()

    ReadOnly Property Layout() As UltraGridLayout

End Interface

Friend Enum RowMode
    ''' <summary>
    ''' Default and None share the value 0. Which of the two names ToString returns is not defined.
    ''' </summary>
    [Default] = 0
    None = 0
End Enum

Friend Enum ToggleState
    Off = 0
    [On] = 1
End Enum

Friend Enum ExpandStyle
    Normal = 0
    Alternate = 1
    Extended = 2
End Enum

Friend Enum ActivityState
    Inactive = 0
    Active = 1
    ''' <summary>
    ''' Right is an alias for Active (1), so the two cannot be told apart at run time.
    ''' </summary>
    Right = 1
End Enum

Friend Enum SlotKind
    Option0 = 0
    Option1 = 1
    Option2 = 2
    Option3 = 3
    Option4 = 4
    Option5 = 5
    Option6 = 6
    Option7 = 7
    ''' <summary>
    ''' From here on, the members reuse the numbers 0 to 7 of Option0 to Option7; for example, First
    ''' equals Option0 and Bottom equals Option7. Only NextInGroup (8) and PreviousInGroup (9) add
    ''' new values.
    ''' </summary>
    First = 0
    Last = 1
    ToRight = 1
    [Next] = 2
    Previous = 3
    Prev = 3
    Above = 4
    PreviousInBand = 4
    Below = 5
    NextInBand = 5
    Top = 6
    Bottom = 7
    NextInGroup = 8
    PreviousInGroup = 9
End Enum

<Flags()> _
Friend Enum RowSpecialFlags
    Flag1 = &H1
    Flag2 = &H2
    Flag4 = &H4
    Flag8 = &H8
    ''' <summary>
    ''' Byte.MaxValue gives 255, which covers all eight low bits, not only the four named flags.
    ''' </summary>
    AllFlags = Byte.MaxValue
    None = 0
    ''' <summary>
    ''' These names alias the single-bit flags. VisibleRow.NeedsSharedBorder tests bit 1,
    ''' MergeTopBorder, directly with 1 And CInt(flags).
    ''' </summary>
    MergeTopBorder = Flag1
    ShowConnector = Flag2
    FlatLayout = Flag4
End Enum

''' <summary>
''' The order matters. VisibleRow.GetRowRectangle applies the pre-row area and row selector insets
''' for values &gt;= Cells, and the border inset as well for values &gt;= CellsWithBorder.
''' </summary>
Friend Enum RowRegionPart
    HeaderOnly = 0
    Selector = 1
    Cells = 2
    CellsWithBorder = 3
    ''' <summary>
    ''' This name equals Selector (1), so GetRowRectangle treats it exactly like Selector.
    ''' </summary>
    IncludeFixedHeadersInScrollArea = Selector
End Enum

Friend Enum PhaseKind
    Phase0 = 0
    Phase1 = 1
    Phase2 = 2
    Phase3 = 3
    Phase4 = 4
    Phase5 = 5
    ''' <summary>
    ''' Column and Group reuse 2 and 3, the same numbers as Phase2 and Phase3.
    ''' </summary>
    Column = 2
    Group = 3
End Enum

Friend Enum StepKind
    Step0 = 0
    Step1 = 1
    Step2 = 2
    Step3 = 3
    Step4 = 4
    Step5 = 5
    Step6 = 6
    Step7 = 7
    ''' <summary>
    ''' None, HeaderColumnArea and VisiblePosition are aliases of Step0, Step2 and Step3.
    ''' </summary>
    None = 0
    HeaderColumnArea = 2
    VisiblePosition = 3
End Enum

Friend Enum ColumnPlacement
    Scrolled = 0
    Fixed = 1
    Origin = 2
    Offset = 3
    ''' <summary>
    ''' Each alias below maps onto one of the base values 0 to 3. Enum.IsDefined in
    ''' VisibleRow.GetRowRectangle therefore accepts them, and its Select Case handles SplitArea or
    ''' StyleLineAdjusted exactly as Origin.
    ''' </summary>
    HorizontalScroll = Fixed
    SplitArea = Origin
    Absolute = Scrolled
    AbsoluteWithOffsets = Offset
    ColScrollRegionArea = Origin
    StyleLineAdjusted = Origin
    ExtendBeyondRowColRegionIntersection = Origin
End Enum
