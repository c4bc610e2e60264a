' Stand-in for the control suite's grid type GroupByBox, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class GroupByBox
    Inherits SpecialBoxBase

    Public Class ButtonDefinition
        Public Property Caption As String
        Public Property Column As UltraGridColumn
        Public Property Band As UltraGridBand
    End Class

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)
    End Sub

    Friend Overrides ReadOnly Property DefaultPrompt() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Property ButtonBorderStyleResolved As Object

    Public Property GBB_HORZ_OFFSET_STANDARD As Object

    Public Property GBB_MARGIN_LEFT As Object

    Public Property GBB_MARGIN_RIGHT As Object

    Public Property GBB_VERT_OFFSET_STANDARD As Object

    Public Function GetButtonImage(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetColumnCaptionSize(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetVisibleButtons() As Object
        Return Nothing
    End Function

    Public Property HiddenResolved As Object

    Public Property IdealHeight As Integer

    Public Function ResolveButtonAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolvePromptAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property Style As Object
End Class
