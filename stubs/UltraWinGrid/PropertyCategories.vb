' Stand-in for the control suite's grid type PropertyCategories, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

<Flags()>
Public Enum PropertyCategories
    None = 0
    [ValueLists] = &H1
    [General] = &H2
    [Bands] = &H4
    [All] = &H8
    [Groups] = &H10
    [SortedColumns] = &H20
    [Summaries] = &H40
    [AppearanceCollection] = &H80
    [ColScrollRegions] = &H100
    [RowScrollRegions] = &H200
End Enum
