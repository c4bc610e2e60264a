' Stand-in for the control suite's grid type TextProviderBase, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public MustInherit Class TextProviderBase

    Implements IUIElementTextProvider

    Private ReadOnly _element As UIElement

    Protected Sub New(ByVal element As UIElement)
        Me._element = element
    End Sub

    Protected ReadOnly Property Element() As UIElement
        Get
            Return Me._element
        End Get
    End Property

    Public MustOverride Function GetText(ByVal element As DependentTextUIElement) As String Implements IUIElementTextProvider.GetText

    Public Overridable Function IsMultiLine(ByVal element As DependentTextUIElement) As Boolean Implements IUIElementTextProvider.IsMultiLine
        Return False
    End Function

    Public Overridable Function WrapText(ByVal element As DependentTextUIElement) As Boolean Implements IUIElementTextProvider.WrapText
        Return False
    End Function

    Public Overridable Sub GetTextPadding(ByVal element As DependentTextUIElement, ByRef padding As Size) Implements IUIElementTextProvider.GetTextPadding
    End Sub

    Public Overridable Function IsVertical(ByVal element As DependentTextUIElement) As Boolean Implements IUIElementTextProvider.IsVertical
        Return False
    End Function

    Public Overridable Sub AdjustTextDisplayRect(ByVal element As DependentTextUIElement, ByRef rect As Rectangle) Implements IUIElementTextProvider.AdjustTextDisplayRect
    End Sub

    Public Overridable Function HotkeyPrefix(ByVal element As DependentTextUIElement) As System.Drawing.Text.HotkeyPrefix Implements IUIElementTextProvider.HotkeyPrefix
        Return System.Drawing.Text.HotkeyPrefix.None
    End Function

End Class
