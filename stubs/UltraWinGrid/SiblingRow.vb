' Stand-in for the control suite's grid type SiblingRow, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum SiblingRow
    [Previous] = 0
    [Next] = 1
    [First] = 2
    [Last] = 3
End Enum
