' Stand-in for the control suite's grid type Scrollbars, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum Scrollbars
    [Vertical] = 0
    [Both] = 1
    [Horizontal] = 2
    [Automatic] = 3
    [None] = 4
End Enum
