' Stand-in for the control suite's grid type RowSizingArea, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum RowSizingArea
    [Default] = 0
    [RowBordersOnly] = 1
    [RowSelectorsOnly] = 2
End Enum
