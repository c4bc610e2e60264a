#Region " Summary calculators"

''' <summary>
''' Adds the source column values of the specified
''' rows.
''' </summary>
Friend Class DecimalSumCalculator
	Implements ICustomSummaryCalculator

	' Decimal since we don't want to lose accuracy.
	Private m_totalSum As Decimal = 0

#Region "ICustomSummaryCalculator Interface"

	Friend Sub New()
	End Sub

	Public Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
		' With no rows aggregated, the result stays 0.
		Me.m_totalSum = 0
	End Sub

	Public Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
		If (row Is Nothing) OrElse (summarySettings Is Nothing) OrElse (summarySettings.SourceColumn Is Nothing) Then
			Return
		End If

		' Rows whose band differs from the source column's band are skipped, because the
		' column does not belong to them.
		If (row.Band IsNot summarySettings.SourceColumn.Band) Then
			Return
		End If

		Dim value As Object = row.GetCellValue(summarySettings.SourceColumn)

		If (value Is Nothing) OrElse (TypeOf (value) Is DBNull) Then
			Return
		End If

		Try
			' Parsing uses the column's FormatInfo. A value that cannot be converted keeps its
			' original type and is excluded by the Decimal test below.
			value = Convert.ToDecimal(value, summarySettings.SourceColumn.FormatInfo)
		Catch
			' Sum can only be calculated on numeric column. If the conversion fails then
			' the value is simply skipped below.
		End Try

		' For example, 1.5, "2", DBNull and "abc" add up to 3.5.
		If TypeOf (value) Is Decimal Then Me.m_totalSum += CType(value, Decimal)
	End Sub 'AggregateCustomSummary

	Public Function EndCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
		Return Me.m_totalSum
	End Function

#End Region

End Class 'DecimalSumCalculator

''' <summary>
''' Calculates the lower value.
''' </summary>
Friend Class MinimumValueCalculator
	Implements ICustomSummaryCalculator

	Private m_currentMin As Object = Nothing
	Private m_firstTime As Boolean = True

#Region "ICustomSummaryCalculator Interface"

	Friend Sub New()
	End Sub

	Public Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
		Me.m_currentMin = Nothing
		' A separate flag is needed because a null can legitimately be the first minimum, so
		' Nothing cannot mean that no value was seen yet.
		Me.m_firstTime = True
	End Sub

	Public Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
		If (row Is Nothing) OrElse (summarySettings Is Nothing) OrElse (summarySettings.SourceColumn Is Nothing) Then
			Return
		End If

		If (row.Band IsNot summarySettings.SourceColumn.Band) Then
			Return
		End If

		Dim value As Object = row.GetCellValue(summarySettings.SourceColumn)

		' Empty strings count as null only for this IgnoreNulls test. When nulls are not
		' ignored, an empty string goes on as an ordinary value, since the null checks below
		' do not match it.
		If (value Is Nothing) OrElse (TypeOf (value) Is DBNull) OrElse ((TypeOf (value) Is String) AndAlso CType(value, String).Length <= 0) Then
			' Check to see if the null values are to be ignored.
			If (summarySettings.IgnoreNulls) Then
				Return
			End If
		End If

		If (Me.m_firstTime) Then
			Me.m_currentMin = value
			Me.m_firstTime = False
		Else
			' Once the minimum is Nothing or DBNull, no later value replaces it.
			If (Me.m_currentMin Is Nothing) OrElse (TypeOf (Me.m_currentMin) Is DBNull) Then
				' A null value is the smallest value.
				' So once it has been reached there is no point going any further.
				Return
			End If

			' A null value becomes the new minimum.
			If (value Is Nothing) OrElse (TypeOf (value) Is DBNull) Then
				Me.m_currentMin = value
				Return
			End If

			' Convert it to the source column's data type.
			If value.[GetType]() IsNot summarySettings.SourceColumn.DataType Then
				Try
					' If the conversion fails, the value keeps its type, so the type test
					' below fails and the string comparison is used.
					value = Convert.ChangeType(value, summarySettings.SourceColumn.DataType, summarySettings.SourceColumn.FormatInfo)
				Catch
				End Try
			End If

			' CompareTo is called only when both values share the exact runtime type. For
			' example, an Integer against a Decimal falls back to strings.
			If (TypeOf (value) Is IComparable AndAlso value.[GetType]() Is Me.m_currentMin.[GetType]()) Then
				If (DirectCast(value, IComparable).CompareTo(Me.m_currentMin) < 0) Then Me.m_currentMin = value
			Else
				Dim currentMinStr As String = Me.m_currentMin.ToString()
				Dim strOtherVal As String = value.ToString()
				' Use string comparison if the value is an unknown type of object, just in case.
				If 0 > String.Compare(strOtherVal, currentMinStr, False, System.Globalization.CultureInfo.CurrentCulture) Then
					Me.m_currentMin = value
				End If
			End If
		End If
	End Sub 'AggregateCustomSummary

	Public Function EndCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
		' This returns Nothing when no row was aggregated.
		Return Me.m_currentMin
	End Function

#End Region

End Class 'MinimumValueCalculator

''' <summary>
''' Calculates the max value.
''' </summary>
Friend Class MaximumValueCalculator
	Implements ICustomSummaryCalculator

	Private m_currentMax As Object = Nothing

#Region "ICustomSummaryCalculator Interface"

	Friend Sub New()
	End Sub

	Public Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
		Me.m_currentMax = Nothing
	End Sub

	Public Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
		If (row Is Nothing) OrElse (summarySettings Is Nothing) OrElse (summarySettings.SourceColumn Is Nothing) Then
			Return
		End If

		If (row.Band IsNot summarySettings.SourceColumn.Band) Then
			Return
		End If

		Dim value As Object = row.GetCellValue(summarySettings.SourceColumn)

		' A Nothing or DBNull maximum is replaced by whatever comes next, even another null.
		' IgnoreNulls is not consulted here, and a null never displaces a non-null maximum.
		If (Me.m_currentMax Is Nothing) OrElse (TypeOf (Me.m_currentMax) Is DBNull) Then
			Me.m_currentMax = value
			Return
		End If

		' It is null and we don't care about it.
		If (value Is Nothing) OrElse (TypeOf (value) Is DBNull) Then
			Return
		End If

		' Convert it to the source column's data type.
		If value.[GetType]() IsNot summarySettings.SourceColumn.DataType Then
			Try
				value = Convert.ChangeType(value, summarySettings.SourceColumn.DataType, summarySettings.SourceColumn.FormatInfo)
			Catch
			End Try
		End If

		' As with the minimum, mismatched or unconvertible types fall back to text ordering,
		' where "9" beats "10".
		If (TypeOf (value) Is IComparable AndAlso value.[GetType]() Is Me.m_currentMax.[GetType]()) Then
			If (DirectCast(value, IComparable).CompareTo(Me.m_currentMax) > 0) Then
				Me.m_currentMax = value
			End If
		Else
			Dim currentMaxStr As String = Me.m_currentMax.ToString()
			Dim strOtherVal As String = value.ToString()
			If String.Compare(strOtherVal, currentMaxStr, False, System.Globalization.CultureInfo.CurrentCulture) > 0 Then Me.m_currentMax = value
		End If
	End Sub 'AggregateCustomSummary

	Public Function EndCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
		Return Me.m_currentMax
	End Function

#End Region

End Class 'MaximumValueCalculator

''' <summary>
''' Calculates the number of values in the source column
''' of the row. Returns an integer.
''' </summary>
Friend Class RowCountCalculator
	Implements ICustomSummaryCalculator

	Private m_totalRowCount As Integer = 0

#Region "ICustomSummaryCalculator Interface"

	Friend Sub New()
	End Sub

	Public Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
		Me.m_totalRowCount = 0
	End Sub 'BeginCustomSummary

	Public Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
		If (row Is Nothing) OrElse (summarySettings Is Nothing) OrElse (summarySettings.SourceColumn Is Nothing) Then
			Return
		End If

		If (row.Band IsNot summarySettings.SourceColumn.Band) Then
			Return
		End If

		' When IgnoreNulls is False, every row of the band counts. Empty strings always count.
		If summarySettings.IgnoreNulls Then
			Dim value As Object = row.GetCellValue(summarySettings.SourceColumn)

			If (value Is Nothing) OrElse (TypeOf (value) Is DBNull) Then
				Return
			End If

		End If

		Me.m_totalRowCount += 1
	End Sub 'AggregateCustomSummary

	Public Function EndCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
		' The count is returned boxed as an Integer.
		Return Me.m_totalRowCount
	End Function

#End Region

End Class 'RowCountCalculator

#End Region 'Summary calculators
