' Stand-in for the control suite's grid type IGroupByEvaluator, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Interface IGroupByEvaluator

    Function GetGroupByValue(ByVal groupByRow As UltraGridGroupByRow, ByVal row As UltraGridRow) As Object
End Interface
