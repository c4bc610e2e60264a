' Stand-in for the control suite's grid type RowConnectorStyle, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum RowConnectorStyle
    [Inset] = 0
    [Raised] = 1
    [Default] = 2
End Enum
