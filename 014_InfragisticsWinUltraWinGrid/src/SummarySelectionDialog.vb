' Lets the user turn the average, count, minimum, maximum and sum summaries of one grid column on
' or off. EditColumnSummaries stores the column, then shows the dialog modally.
' SummarySelectionDialog_VisibleChanged reads that stored column to tick the boxes for summaries
' that already exist and to enable only the kinds that suit the column's data type. The column
' must therefore be set before the dialog becomes visible. After OK, each box's checked state is
' applied through SetSummaryState.
#If Not WITHPROJECT Then

Imports Infragistics.Win
Imports Infragistics.[Shared]

Friend Partial Class SummarySelectionDialog

#Region "Constructor"

	Friend Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Runs after InitializeComponent because it sets Text on the controls that call creates.
		InitializeLocalization()
	End Sub

#End Region	' Constructor

#Region "Private Variables"

	Private _column As UltraGridColumn = Nothing

#End Region

#Region "Methods"
	Private Sub InitializeLocalization()

		Me.averageCheckBox.Text = StringResources.GetString("SummaryDialogAverage")
		Me.countCheckBox.Text = StringResources.GetString("SummaryDialogCount")
		Me.maximumCheckBox.Text = StringResources.GetString("SummaryTypeMaximum")
		Me.minimumCheckBox.Text = StringResources.GetString("SummaryTypeMinimum")
		Me.okButton.Text = StringResources.GetString("LDR_ColumnEditorDialog_OK")
		Me.sumCheckBox.Text = StringResources.GetString("SummaryTypeSum")
		Me.cancelDialogButton.Text = StringResources.GetString("LDR_ColumnEditorDialog_Cancel")
		Me.Text = StringResources.GetString("LDR_SelectSummaries")

	End Sub

#Region "BlockPainting"

	Private Sub checkBox_CheckedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

	End Sub

#End Region ' BlockPainting

#Region "Summary Related"

	Private ReadOnly Property Column() As Infragistics.Win.UltraWinGrid.UltraGridColumn
		Get
			Return Me._column
		End Get
	End Property

	''' <summary>
	''' Brings the band's summaries in line with state for this column and kind: it adds a summary
	''' only when FindSummary finds none, and removes one only when found. Calling it again with the
	''' same state changes nothing. An added summary has no custom calculator and is placed under
	''' this same column.
	''' </summary>
	Private Sub SetSummaryState(ByVal state As Boolean, ByVal summaryKind As SummaryType)
		Dim summaries As SummarySettingsCollection = Me.Column.Band.Summaries
		Dim summarySetting As SummarySettings = summaries.FindSummary(Me.Column, summaryKind, True)
		If state Then
			If Nothing Is summarySetting Then
				summaries.Add(summaryKind, CType(Nothing, ICustomSummaryCalculator), Me.Column, SummaryPosition.UseSummaryPositionColumn, Me.Column)
			End If
		Else
			If Nothing IsNot summarySetting Then
				summaries.Remove(summarySetting)
			End If
		End If
	End Sub

	Friend Sub EditColumnSummaries(ByVal gridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn)
		' DataType is checked here because the visibility handler needs it to decide which boxes
		' to enable.
		If Nothing Is gridColumn OrElse Nothing Is gridColumn.Band OrElse Nothing Is gridColumn.DataType Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_149"), StringResources.GetString("LE_ArgumentNullException_103"))
		End If

		Me._column = gridColumn

		Dim owner As IWin32Window = Nothing
		' If finding the grid's form throws, the error is ignored and the dialog opens with no
		' owner.
		Try
			owner = Me.Column.Layout.Grid.FindForm()
		Catch
		End Try
		Dim result As DialogResult = Me.ShowDialog(owner)
		' Cancel or close leaves all summaries untouched. On OK, disabled boxes are applied too. A
		' disabled box keeps the ticked state it got from an existing summary, so for example an
		' existing Sum on a text column is kept.
		If DialogResult.OK = result Then
			' Get and set which type of summaries should be shown.
			'
			Me.SetSummaryState(Me.averageCheckBox.Checked, SummaryType.Average)
			Me.SetSummaryState(Me.sumCheckBox.Checked, SummaryType.Sum)
			Me.SetSummaryState(Me.minimumCheckBox.Checked, SummaryType.Minimum)
			Me.SetSummaryState(Me.maximumCheckBox.Checked, SummaryType.Maximum)
			Me.SetSummaryState(Me.countCheckBox.Checked, SummaryType.Count)
		End If
	End Sub

	Private Sub SummarySelectionDialog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' Initialize our summary dialog.
		'
		If Me.Visible Then
			' Get the summary dialog's associated column.
			'
			Dim gridColumn As UltraGridColumn = Me.Column
			Dim dataType As Type = If(gridColumn IsNot Nothing, gridColumn.DataType, Nothing)
			If Nothing IsNot gridColumn AndAlso Nothing IsNot dataType Then

				' Shut off all the checkboxes.
				'
				Me.averageCheckBox.Enabled = False
				Me.countCheckBox.Enabled = False
				Me.minimumCheckBox.Enabled = False
				Me.maximumCheckBox.Enabled = False
				Me.sumCheckBox.Enabled = False

				' Get the current state of the summaries.
				'
				Dim summaries As SummarySettingsCollection = Me.Column.Band.Summaries
				If Nothing IsNot summaries Then
					Me.averageCheckBox.Checked = Nothing IsNot summaries.FindSummary(Me.Column, SummaryType.Average, True)
					Me.countCheckBox.Checked = Nothing IsNot summaries.FindSummary(Me.Column, SummaryType.Count, True)
					Me.minimumCheckBox.Checked = Nothing IsNot summaries.FindSummary(Me.Column, SummaryType.Minimum, True)
					Me.maximumCheckBox.Checked = Nothing IsNot summaries.FindSummary(Me.Column, SummaryType.Maximum, True)
					Me.sumCheckBox.Checked = Nothing IsNot summaries.FindSummary(Me.Column, SummaryType.Sum, True)
				End If

				' Show summary information based on column.
				'
				If gridColumn.IsColumnNumeric Then
					Me.averageCheckBox.Enabled = True
					Me.countCheckBox.Enabled = True
					Me.minimumCheckBox.Enabled = True
					Me.maximumCheckBox.Enabled = True
					Me.sumCheckBox.Enabled = True
				ElseIf GetType(DateTime) Is dataType Then
					' DateTime columns allow count, minimum and maximum, but not sum or average.
					Me.countCheckBox.Enabled = True
					Me.minimumCheckBox.Enabled = True
					Me.maximumCheckBox.Enabled = True
				ElseIf GetType(IComparable).IsAssignableFrom(dataType) Then
					' Any other IComparable type gets the same three kinds, since ordering is
					' enough for minimum and maximum.
					Me.countCheckBox.Enabled = True
					Me.minimumCheckBox.Enabled = True
					Me.maximumCheckBox.Enabled = True
				Else
					' Types that cannot be compared allow only count.
					Me.countCheckBox.Enabled = True
				End If

			End If

		End If


	End Sub

#End Region	' Summary Related

#End Region ' Methods

End Class

#End If
