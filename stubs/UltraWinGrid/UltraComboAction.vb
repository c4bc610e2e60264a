' Stand-in for the control suite's grid type UltraComboAction, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum UltraComboAction
    [PrevRow] = 0
    [NextRow] = 1
    [FirstRow] = 2
    [LastRow] = 3
    [PageUp] = 4
    [PageDown] = 5
    [CloseDropdown] = 6
    [ToggleDropdown] = 7
End Enum
