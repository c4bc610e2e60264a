' Stand-in for the control suite's grid type VisibleRelation, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum VisibleRelation
    [First] = 0
    [Last] = 1
    [Next] = 2
    [Previous] = 3
End Enum
