' Stand-in for the control suite's grid type Scrollbar, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum Scrollbar
    [Default] = 0
    [Hide] = 1
    [Show] = 2
    [ShowIfNeeded] = 3
End Enum
