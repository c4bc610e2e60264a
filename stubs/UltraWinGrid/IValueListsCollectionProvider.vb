' Stand-in for the control suite's grid type IValueListsCollectionProvider, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Interface IValueListsCollectionProvider

    ReadOnly Property Control() As Control
    ReadOnly Property ValueLists() As ValueListsCollection
End Interface
