' Stand-in for the control suite's grid type SummaryType, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum SummaryType
    [Custom] = 0
    [Average] = 1
    [Count] = 2
    [Maximum] = 3
    [Minimum] = 4
    [Sum] = 5
End Enum
