' Stand-in for the control suite's grid type EditorOwnerContext, which the repo's part 014 uses but does not hold:
' the owner a column gives its embeddable editor, and the per-element context it passes with it.
' Only the members that 014's files call.

Public Class EditorOwnerContext
    Inherits EmbeddableEditorOwnerBase

    Private ReadOnly _owner As Object

    Public Sub New(ByVal owner As Object)
        Me._owner = owner
    End Sub

    Public ReadOnly Property Owner() As Object
        Get
            Return Me._owner
        End Get
    End Property

    Public Shared Function Create(ByVal element As UIElement) As EditorOwnerContext
        Return New EditorOwnerContext(element)
    End Function

End Class
