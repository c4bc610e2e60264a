' Stand-in for the control suite's grid type RowSizing, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum RowSizing
    [Default] = 0
    [Sychronized] = 1
    [AutoFixed] = 2
    [AutoFree] = 3
    [Free] = 4
    [Fixed] = 5
End Enum
