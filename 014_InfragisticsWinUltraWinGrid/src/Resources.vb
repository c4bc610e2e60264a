''' <summary>
''' Exposes the shared ResourceCustomizer held by GridResourceHolder. The private constructor keeps
''' Resources itself from being instantiated.
''' </summary>
Public Class Resources

	Private Sub New()
		MyBase.New()
	End Sub

	Public Shared ReadOnly Property Customizer() As Global.Infragistics.Shared.ResourceCustomizer
		Get
			Return Global.GridResourceHolder.Customizer
		End Get
	End Property
End Class

Namespace Global

Friend Class GridResourceHolder

	Friend Shared ReadOnly Customizer As Global.Infragistics.Shared.ResourceCustomizer = New Global.Infragistics.Shared.ResourceCustomizer

	Public Sub New()
	End Sub

End Class

End Namespace
