' Stand-in for the control suite's grid type HeaderClickAction, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum HeaderClickAction
    [SortSingle] = 0
    [SortMulti] = 1
    [Default] = 2
    [Select] = 3
End Enum
