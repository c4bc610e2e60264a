' Stand-in for the control suite's grid type UltraCombo, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraCombo
    Inherits UltraDropDownBase

    Protected Friend Overrides Function GetKeyActionMappings() As KeyActionMappingsBase
        Return Nothing
    End Function

    Protected Friend Overrides Function GetCurrentState() As Long
        Return 0
    End Function

    Protected Friend Overrides Function PerformKeyAction(ByVal actionCode As [Enum], ByVal shiftKeyDown As Boolean, ByVal ctlKeyDown As Boolean) As Boolean
        Return False
    End Function

    Protected Friend Overrides Function OnActiveRowChange(ByVal newActiveRow As UltraGridRow, ByVal scrollIntoView As Boolean) As Boolean
        Return True
    End Function

    Protected Friend Overrides Function OnActiveRowCleared(ByVal update As Boolean) As Boolean
        Return True
    End Function

    Protected Friend Overrides Sub FireInitializeRow(ByVal e As InitializeRowEventArgs)
    End Sub

    Protected Friend Overrides ReadOnly Property InInitializeLayout() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Friend Overrides Function IsEventInProgress(ByVal eventId As [Enum]) As Boolean
        Return False
    End Function

    Protected Overrides Function FireBeforeDropDown() As Boolean
        Return False
    End Function

    Protected Overrides Sub FireAfterCloseUp()
    End Sub

    Protected Overrides Sub FireAfterDropDown()
    End Sub

    Public Property AlphaBlendMode As Object

    Public Property AutoEdit As Object

    Public Property BorderStyle As Object

    Public Property CurrentState As Object

    Public Property DropDownStyle As Object

    Public Function GetMatch(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property KeyActionMappings As Object

    Public Function ResolveAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property TextHeight As Integer

    Public Function ToggleDropdown() As Object
        Return Nothing
    End Function

    Public Function UpdateComboText(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function cno() As Object
        Return Nothing
    End Function

    Friend suppressExitEditModeInCombo As Boolean
    Public Shadows Property [Padding] As Size
End Class
