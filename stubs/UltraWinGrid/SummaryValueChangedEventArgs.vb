' Stand-in for the control suite's grid event data SummaryValueChangedEventArgs, which part 014 uses but does not hold.

Public Class SummaryValueChangedEventArgs
    Inherits EventArgs

    Private ReadOnly _summaryValue As SummaryValue

    Public Sub New(ByVal summaryValue As SummaryValue)
        Me._summaryValue = summaryValue
    End Sub

    Public ReadOnly Property SummaryValue() As SummaryValue
        Get
            Return Me._summaryValue
        End Get
    End Property

End Class
