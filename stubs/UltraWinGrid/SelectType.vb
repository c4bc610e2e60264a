' Stand-in for the control suite's grid type SelectType, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum SelectType
    [None] = 0
    [Single] = 1
    [SingleAutoDrag] = 2
    [Extended] = 3
    [ExtendedAutoDrag] = 4
    [Default] = 5
End Enum
