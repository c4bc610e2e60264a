' Stand-in for the control suite's grid type PosChanged, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum PosChanged
    [Sized] = 0
    [Swapped] = 1
    [None] = 2
    [Moved] = 3
End Enum
