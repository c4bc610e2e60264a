Imports System.ComponentModel

#Region "ComboTextBox Class"

''' <summary>
''' An inherited <see cref="System.Windows.Forms.TextBox"/> class that allows for AutoEdit.
''' </summary>
<ToolboxItem(False)> _
Public NotInheritable Class ComboTextBox
	Inherits EditBoxBase

	#Region "Constructor"

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="ownerCombo">The UltraCombo that owns this textbox</param>
	''' <remarks>
	''' </remarks>
	Friend Sub New( ownerCombo As UltraCombo )
           MyBase.New( ownerCombo )

		If ownerCombo Is Nothing Then
			Throw New ArgumentNullException( Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_121"), Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_325") )
		End If
	End Sub

       #End Region 'Constructor

#Region "Combo Property"

       ''' <summary>
       ''' Return the UltraCombo that owns this textbox
       ''' </summary>
       Public ReadOnly Property Combo() As UltraCombo
           Get
               Return TryCast(MyBase.gridControl, UltraCombo)
           End Get
       End Property

#End Region 'Combo Property

#Region "Overrides"

#Region "OnTextChanged"

	''' <summary>
	''' Overrides the OnTextChanged going to check for AutoEdit
	''' </summary>
	''' <param name="e"></param>
	Protected Overrides Sub OnTextChanged(e As EventArgs)
		' Only the outermost call clears processingTextChange. Text set inside this handler,
		' as AutoEditHelper does, re-enters with the flag still True, so InAutoEdit stays True
		' until the outer call ends.
		Dim setCombotext As Boolean = False

		If Not Me.processingTextChange Then
			Me.processingTextChange = True
			setCombotext = True
		End If

		Try

			' Text pushed by SetTextSilently skips both the combo update and the matching, so
			' a change that starts in the combo does not loop back into it.
			If Not Me.settingTextSilently Then
				' don't notify the combo if the Text is being set programmatically
				' from the combo itself.
				Me.Combo.Text = Me.Text

				Dim ownerCombo As UltraCombo = TryCast(MyBase.gridControl, UltraCombo)
                   If ownerCombo IsNot Nothing Then
					Dim match As String = Nothing
					Dim testString As String = Me.Text

					If ownerCombo.AutoEdit Then
						' CanEnterAutoEditMode is False after Backspace, Delete, Enter or Tab,
						' so text the user just removed is not completed back again.
						If Me.CanEnterAutoEditMode Then

							Me.InAutoEditMode = True

							match = ownerCombo.GetMatch( testString )

							' A Nothing match leaves the typed text as it is.
							If match IsNot Nothing Then
								Me.AutoEditHelper( match )
							End If

							Me.InAutoEditMode = False

						End If
					Else
						match = ownerCombo.GetMatch( testString )

						' Update the combo text whenever a non-empty match was found.
						' That way we always update our TextUIElement
						'
						If match IsNot Nothing AndAlso match.Length > 0 Then
							ownerCombo.UpdateComboText( match )

							' set the selectionStart to the length of the string in the textBox
							' after it has been updated with a match.
							Me.SelectionStart = Me.Text.Length

						End If
					End If
				End If


			End If

			' The base TextChanged is raised on every path, including silent sets and nested
			' calls.
			MyBase.OnTextChanged( e )
		Finally
			If setCombotext Then
				Me.processingTextChange = False
			End If
		End Try
	End Sub

#End Region 'OnTextChanged

#Region "IsDroppedDown"

	Friend Overrides ReadOnly Property IsDroppedDown() As Boolean
		Get
			Return Me.Combo.IsDroppedDown
		End Get
	End Property

#End Region 'IsDroppedDown

#End Region 'Overrides

#Region "UI Interface"

#Region "InAutoEdit"

	Friend ReadOnly Property InAutoEdit() As Boolean
		Get
			Return Me.processingTextChange
		End Get
	End Property

#End Region '"InAutoEdit"

#End Region 'UI Interface

#Region "Interop"

#Region "SetTextSilently"

	''' <summary>
	''' Set the text of the textbox from the Combo without notifying the Combo
	''' </summary>
	''' <param name="newText"></param>
	Friend Sub SetTextSilently( newText As String )
	
		' Equal text is not assigned again. The Finally reset keeps a throwing assignment from
		' silencing later user edits.
		If newText <> Me.Text Then

			Me.settingTextSilently = True

			Try
				Me.Text = newText
			Finally
				Me.settingTextSilently = False
			End Try
		End If

	End Sub

#End Region 'SetTextSilently

#End Region 'Interop 

#Region "Data" 

	Private settingTextSilently As Boolean = False
	Private processingTextChange As Boolean = False

#End Region 'Data

End Class

#End Region ' ComboTextBox Class 
