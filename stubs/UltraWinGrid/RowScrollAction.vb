' Stand-in for the control suite's grid type RowScrollAction, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum RowScrollAction
    [LineDown] = 0
    [LineUp] = 1
    [PageUp] = 2
    [PageDown] = 3
End Enum
