' Stand-in for the control suite's grid design-time converter ColumnEditorControlReferenceConverter,
' which part 014 names in a TypeConverter attribute but does not hold.

Namespace Design

    Public Class ColumnEditorControlReferenceConverter
        Inherits System.ComponentModel.ReferenceConverter

        Public Sub New()
            MyBase.New(GetType(Control))
        End Sub

    End Class

End Namespace
