' Stand-in for the control suite's grid type TabNavigation, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum TabNavigation
    [NextControlOnLastCell] = 0
    [NextControl] = 1
    [NextCell] = 2
End Enum
