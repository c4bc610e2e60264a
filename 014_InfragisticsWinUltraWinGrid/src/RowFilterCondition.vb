''' <summary>
''' Data objects behind the filter dialog's grid. Each RowFilterCondition is one row holding an
''' operator and an operand, and both are reported as DBNull while unset. The three marker classes
''' stand for the blanks, empty-text and DBNull choices and display as the dialog's captions.
''' RowFilterItem carries a pattern or expression string tagged with its kind.
''' </summary>
Friend Class RowFilterCondition
	Private operatorValue As Object = Nothing
	Private operandValue As Object = Nothing

	Friend Sub New( )
	End Sub

	Public Property [Operator]( ) As Object
		Get
			Return If(Me.operatorValue Is Nothing, System.DBNull.Value, operatorValue)
		End Get
		Set
			Me.operatorValue = Value
		End Set
	End Property

	Public Property Operand( ) As Object
		Get
			Return If(Me.operandValue Is Nothing, System.DBNull.Value, operandValue)
		End Get
		Set
			Me.operandValue = Value
		End Set
	End Property
End Class

Friend Class EmptyTextOperand
	Friend Sub New( )
	End Sub

	Public Overrides Function ToString( ) As String
		Return CustomRowFiltersDialog.EmptyTextItemText
	End Function
End Class

Friend Class BlanksOperand
	Friend Sub New( )
	End Sub

	Public Overrides Function ToString( ) As String
		Return CustomRowFiltersDialog.BlanksItemText
	End Function
End Class

Friend Class DBNullOperand
	Friend Sub New( )
	End Sub

	Public Overrides Function ToString( ) As String
		Return CustomRowFiltersDialog.DBNullItemText
	End Function
End Class

Friend Class RowFilterItem
	Private kind As RowFilterItem.OperandKind
	Private displayText As String

	Friend Sub New( kindOfOperand As RowFilterItem.OperandKind, val As String )
		Me.displayText = val
		Me.kind = kindOfOperand
	End Sub

	Friend ReadOnly Property OperandType( ) As RowFilterItem.OperandKind
		Get
			Return Me.kind
		End Get
	End Property

	Public Overrides Function ToString( ) As String
		If Me.displayText Is Nothing Then
			Return ""
		End If
		Return Me.displayText
	End Function

	Friend Enum OperandKind As Integer
		Literal = 0
		ColumnReference = 1
		''' <summary>
		''' Text and Expression are aliases for Literal and ColumnReference, so comparing against
		''' either name gives the same result.
		''' </summary>
		Text = Literal
		Expression = ColumnReference
	End Enum
End Class
