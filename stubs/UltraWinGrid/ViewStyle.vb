' Stand-in for the control suite's grid type ViewStyle, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum ViewStyle
    [SingleBand] = 0
    [MultiBand] = 1
End Enum
