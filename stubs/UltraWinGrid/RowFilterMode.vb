' Stand-in for the control suite's grid type RowFilterMode, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum RowFilterMode
    [AllRowsInBand] = 0
    [SiblingRowsOnly] = 1
    [Default] = 2
End Enum
