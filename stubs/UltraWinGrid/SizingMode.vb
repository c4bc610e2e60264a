' Stand-in for the control suite's grid type SizingMode, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum SizingMode
    [Fixed] = 0
    [Sizable] = 1
    [Free] = 2
    [Synchronized] = 3
End Enum
