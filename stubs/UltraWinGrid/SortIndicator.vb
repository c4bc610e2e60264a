' Stand-in for the control suite's grid type SortIndicator, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum SortIndicator
    [None] = 0
    [Disabled] = 1
    [Ascending] = 2
    [Descending] = 3
End Enum
