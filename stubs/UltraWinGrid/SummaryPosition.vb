' Stand-in for the control suite's grid type SummaryPosition, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum SummaryPosition
    [UseSummaryPositionColumn] = 0
    [Left] = 1
    [Center] = 2
    [Right] = 3
End Enum
