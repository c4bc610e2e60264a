' Stand-ins for the control suite's grid enumerations GroupByBoxStyle and RowUpdateCancelAction, which part 014 uses
' but does not hold.

Public Enum GroupByBoxStyle
    Standard = 0
    Compact = 1
End Enum

Public Enum RowUpdateCancelAction
    CancelUpdate = 0
    RetainDataAndActivation = 1
End Enum
