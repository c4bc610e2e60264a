' Stand-in for the control suite's grid type ICustomSummaryCalculator, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Interface ICustomSummaryCalculator

    Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection)
    Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow)
    Function EndCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object
End Interface
