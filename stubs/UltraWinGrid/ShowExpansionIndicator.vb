' Stand-in for the control suite's grid type ShowExpansionIndicator, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum ShowExpansionIndicator
    [Always] = 0
    [Never] = 1
    [Default] = 2
    [CheckOnExpand] = 3
End Enum
