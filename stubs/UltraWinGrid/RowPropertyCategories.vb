' Stand-in for the control suite's grid type RowPropertyCategories, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

<Flags()>
Public Enum RowPropertyCategories
    None = 0
End Enum
