' Stand-in for the control suite's grid type UltraComboState, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

<Flags()>
Public Enum UltraComboState
    None = 0
    [Row] = &H1
    [HasEdit] = &H2
    [IsDroppedDown] = &H4
End Enum
