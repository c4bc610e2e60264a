' Stand-in for the control suite's grid type UltraGridCell, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class UltraGridCell
    Inherits ActivateableGridItemBase

    Private _selected As Boolean

    Friend Sub New(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
        Me.Row = row
        Me.Column = column
    End Sub

    Public Overrides ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.Column.Band
        End Get
    End Property

    Friend Overrides ReadOnly Property PivotOnRowScrollRegion() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property PivotOnColScrollRegion() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Overrides ReadOnly Property ActivationResolved() As Activation
        Get
            Return Activation.AllowEdit
        End Get
    End Property

    Friend Overrides ReadOnly Property SelectionStrategyDefault() As ISelectionStrategy
        Get
            Return Nothing
        End Get
    End Property

    Friend Overrides Sub ApplySelectionChange(ByRef selection As Selected, ByVal ctlDown As Boolean, ByVal shiftDown As Boolean, ByVal newSelection As Selected)
    End Sub

    Friend Overrides ReadOnly Property SelectChangeType() As PhaseKind
        Get
            Return CType(1, PhaseKind)
        End Get
    End Property

    Public Overrides Function GetUIElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, ByVal verifyElements As Boolean) As UIElement
        Return Nothing
    End Function

    Public Overrides Property Selected() As Boolean
        Get
            Return Me._selected
        End Get
        Set(ByVal value As Boolean)
            Me._selected = value
        End Set
    End Property

    Public Property Appearance As Object

    Public Property CanBeModified As Boolean

    Public Property CanEnterEditMode As Boolean

    Public Function CancelUpdate() As Object
        Return Nothing
    End Function

    Public Function CloseDropDown() As Object
        Return Nothing
    End Function

    Public Property Column As UltraGridColumn

    Public Property DataChanged As Object

    Public Function DropDown() As Object
        Return Nothing
    End Function

    Public Function EndEditImpl(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function EnterEditMode(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function EnterEditModeAndDropDown(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ExitEditMode(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ExitEditModeCore(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ExitEditModeHelper(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ExitEditModeIfApplicable() As Object
        Return Nothing
    End Function

    Public Function ExitEditModeInternal() As Object
        Return Nothing
    End Function

    Public Function ExitEditModeSimpleInternal() As Object
        Return Nothing
    End Function

    Public Property HasAppearance As Boolean

    Public Property Hidden As Boolean

    Public Property InCommitEditValue As Object

    Public Property IsActiveCell As Boolean

    Public Property IsInEditMode As Boolean

    Public Property Layout As UltraGridLayout

    Public Function LeaveEditMode() As Object
        Return Nothing
    End Function

    Public Function PositionEditControl() As Object
        Return Nothing
    End Function

    Public Property Row As UltraGridRow

    Public Function ToggleCheckBox() As Object
        Return Nothing
    End Function

    Public Function ToggleDropDown() As Object
        Return Nothing
    End Function

    Public Function ToggleEditMode() As Object
        Return Nothing
    End Function

    Public Function PrepareForEditModeExit() As Object
        Return Nothing
    End Function

    Public Property [Value] As Object

        Get
            Return Me.Row.GetCellValue(Me.Column)
        End Get
        Set(ByVal value As Object)
            Me.Row.SetCellValue(Me.Column, value)
        End Set
    End Property

    Public Function [ReloadValue]() As Object
        Return Nothing
    End Function

    Public Function [SetDataChanged](Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property [Text] As String

    Public Function [UnloadValue]() As Object
        Return Nothing
    End Function
End Class
