' Stand-in for the control suite's grid type ViewStyleBand, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum ViewStyleBand
    [OutlookGroupBy] = 0
    [Vertical] = 1
    [Horizontal] = 2
End Enum
