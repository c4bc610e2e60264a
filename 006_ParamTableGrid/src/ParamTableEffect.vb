''' <summary>
''' Base for cell effects; each subclass reacts to a cell's text in InvokeEffect.
''' </summary>
Public MustInherit Class ParamTableEffect

    Public MustOverride Sub InvokeEffect(ByVal CellText As String)

    Public Sub New()

    End Sub

End Class
