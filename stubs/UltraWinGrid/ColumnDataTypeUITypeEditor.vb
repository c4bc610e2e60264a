' Stand-in for the control suite's grid type ColumnDataTypeUITypeEditor, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class ColumnDataTypeUITypeEditor
    Inherits System.Drawing.Design.UITypeEditor

End Class
