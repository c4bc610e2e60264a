Imports Infragistics.Win.UltraWinGrid
#If Not WITHPROJECT Then

Namespace Global.Infragistics.Shared

	' The description is translated the first time it is requested, so that
	' it is localized in design time as well.
	<AttributeUsage(AttributeTargets.All, AllowMultiple:=False, Inherited:=True)> _
	Friend NotInheritable Class LocalizedDescriptionAttribute
		Inherits System.ComponentModel.DescriptionAttribute

		''' <summary>
		''' Set before the lookup so the resource string is fetched only once. After that,
		''' DescriptionValue holds the translated text and no further lookup happens.
		''' </summary>
		Dim translated As Boolean = False


		Public Sub New(ByVal descriptionText As String)
			MyBase.New(descriptionText)
		End Sub

		Public Overrides ReadOnly Property Description() As String
			Get
				If Not Me.translated Then
					Me.translated = True
					' The text passed to the constructor acts as a resource key. From here on, the
					' base property returns the translation instead of the key.
					Me.DescriptionValue = StringResources.GetResourceString(MyBase.Description)
				End If

				Return MyBase.Description
			End Get

		End Property
	End Class



	' Localized UltraPropertyPageAttribute. It is the same as the regular one
	' except that it localizes the TabCaption property.
	' 
	<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)> _
	Friend NotInheritable Class LocalizedTabCaptionAttribute
		Inherits UltraPropertyPageAttribute

		Public Sub New(ByVal caption As String, ByVal ultraPropControlType As Type)
			MyBase.New(caption, ultraPropControlType)
		End Sub
		Public Sub New(ByVal caption As String, ByVal ultraPropControlType As String)
			' We are localizing later inside the TabCaption property getter.
			MyBase.New(caption, ultraPropControlType)
		End Sub

		Public Overrides ReadOnly Property TabCaption() As String
			Get
				' Unlike the description, the caption is not cached. It is looked up on every
				' read.
				Return StringResources.GetResourceString(MyBase.TabCaption)
			End Get
		End Property


	End Class


End Namespace
#End If
