' Stand-in for the control suite's grid type RefreshRow, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Enum RefreshRow
    [RefreshDisplay] = 0
    [FireInitializeRow] = 1
    [ReloadData] = 2
End Enum
