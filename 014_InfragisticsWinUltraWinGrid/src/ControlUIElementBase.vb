' Builds the visual element tree for a combo control: a root element that owns a drop-down button
' and a text area laid out inside its borders. Both children are created lazily on first access
' and kept. PositionChildElements clears and re-adds them on each layout pass, putting the button
' at the right edge and the text area in the remaining width. Appearance, cursor, key mappings,
' state and key actions are all resolved by delegating to the owning UltraCombo. A mouse down
' tries to focus the combo and, in DropDownList style, toggles the drop-down; a small button
' subclass fixes the combo button style.
Imports Infragistics.Win

#Region "UltraComboUIElement Class"
Public Class UltraComboUIElement
    Inherits ControlUIElementBase

#Region "Member Variables"

    ''' <summary>
    ''' Created lazily by DropDownButtonElement and then reused, so its click handler is attached
    ''' only once.
    ''' </summary>
    Private cachedDropDownButtonElement As DropDownButtonUIElement = Nothing
    Private cachedTextElement As ComboTextUIElement = Nothing

#End Region

#Region "Constructor"
    Friend Sub New(ByVal combo As UltraCombo)
        MyBase.New(combo, combo)

        MyBase.PrimaryContext = combo
    End Sub
#End Region

#Region "Combo"
    Public ReadOnly Property Combo() As UltraCombo
        Get
            ' The only constructor takes an UltraCombo and hands it to the base, so this cast gets
            ' back that same combo.
            Return CType(Me.Control, UltraCombo)
        End Get
    End Property
#End Region

#Region "DropDownButtonElement"
    Public ReadOnly Property DropDownButtonElement() As DropDownButtonUIElement
        Get
            ' First access builds the button and wires its ElementClick to OnDropDownButtonClick.
            ' Later accesses return the same instance, so the handler is never added twice.
            If cachedDropDownButtonElement Is Nothing Then
                cachedDropDownButtonElement = New UltraComboDropDownButtonUIElement(Me)
                AddHandler cachedDropDownButtonElement.ElementClick, AddressOf Me.OnDropDownButtonClick
            End If
            Return cachedDropDownButtonElement
        End Get
    End Property

    Private Sub OnDropDownButtonClick(ByVal sender As Object, ByVal e As UIElementEventArgs)
        ' Each click on the button flips the drop-down between open and closed.
        Me.Combo.ToggleDropdown()
    End Sub
#End Region ' DropDownButtonElement

#Region "TextElement"
    Public ReadOnly Property TextElement() As ComboTextUIElement
        Get
            ' Built on first access and reused on every later layout pass.
            If Me.cachedTextElement Is Nothing Then
                Me.cachedTextElement = New ComboTextUIElement(Me)
            End If
            Return Me.cachedTextElement
        End Get
    End Property
#End Region

#Region "InitAppearance"

    Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
        ' Resolves the combo's appearance into the requested slots, then overwrites the vertical
        ' text alignment with Middle whatever the combo resolved.
        Me.Combo.ResolveAppearance(appearance, requestedProps)

        appearance.TextVAlign = VAlign.Middle
    End Sub

#End Region

#Region "BorderStyle"

    Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
        Get
            ' Default maps to Inset; any other style set on the combo is returned unchanged.
            If Infragistics.Win.UIElementBorderStyle.Default = Me.Combo.BorderStyle Then
                Return Infragistics.Win.UIElementBorderStyle.Inset
            End If
            Return Me.Combo.BorderStyle
        End Get
    End Property

    Public Overrides ReadOnly Property BorderSides() As System.Windows.Forms.Border3DSide
        Get

            ' Draws all four edges plus Middle.
            Return CType(System.Windows.Forms.Border3DSide.Right Or _
                         System.Windows.Forms.Border3DSide.Bottom Or _
                         System.Windows.Forms.Border3DSide.Left Or _
                         System.Windows.Forms.Border3DSide.Top Or _
                         System.Windows.Forms.Border3DSide.Middle, _
                         System.Windows.Forms.Border3DSide)
        End Get
    End Property

#End Region ' BorderStyle

#Region "ClipChildren"
    Protected Overrides ReadOnly Property ClipChildren() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region ' ClipChildren

#Region "PositionChildElements"
    Protected Overrides Sub PositionChildElements()
        ' Cleared and rebuilt on every layout pass; both children are cached, so the same
        ' instances are re-added rather than recreated.
        Me.ChildElements.Clear()

        Dim borderArea As Rectangle = Me.RectInsideBorders
        Dim primary As Rectangle = borderArea
        Dim secondary As Rectangle = borderArea

        ' Start with the assumption that the button is one scrollbar width wide.
        primary.X = primary.Right - SystemInformation.VerticalScrollBarWidth
        primary.Width = SystemInformation.VerticalScrollBarWidth

        ' Position the button element.
        Me.DropDownButtonElement.Rect = primary
        Me.ChildElements.Add(Me.DropDownButtonElement)

        ' Now make room for the text area.
        secondary.Width = Math.Max(0, primary.Left - secondary.Left)

        ' Take the padding into consideration and shrink the height of the text area rect.
        Dim desiredHeight As Integer = Me.Combo.TextHeight + 2 * Me.Combo.Padding.Height + 1

        ' Only a taller area is shrunk and aligned. Example: area Y=2, Height=30, TextHeight 13
        ' and Padding.Height 2 give desiredHeight 13+4+1=18; Middle gives Y=2+(30-18)\2=8, Bottom
        ' gives Y=32-18=14, Top keeps Y=2, and Height becomes 18.
        If secondary.Height > desiredHeight Then
            Dim appData As AppearanceData = New AppearanceData()
            Dim flags As AppearancePropFlags = AppearancePropFlags.TextVAlign
            ' Only the vertical text alignment is resolved, so the alignment set on the combo's
            ' appearance decides where the text area sits.
            Me.Combo.ResolveAppearance(appData, flags)

            Select Case appData.TextVAlign
                Case VAlign.Top
                    ' Stay put where we are.
                    Exit Select
                Case VAlign.Bottom
                    secondary.Y = secondary.Bottom - desiredHeight
                    Exit Select
                Case Else
                    ' Middle and any other value center the area; integer division drops an odd
                    ' leftover pixel.
                    secondary.Y = secondary.Y + (secondary.Height - desiredHeight) \ 2
            End Select

            secondary.Height = desiredHeight
        End If

        Me.TextElement.Rect = secondary
        Me.ChildElements.Add(Me.TextElement)
    End Sub
#End Region ' PositionChildElements

#Region "OnPreMouseDown"

    ''' <summary>
    ''' Returns True only in DropDownList style, after toggling; every other style returns False
    ''' after the focus attempt.
    ''' </summary>
    Protected Overrides Function OnPreMouseDown(ByRef msgInfo As MouseMessageInfo) As Boolean
        ' If the user clicks on the combo, then try to grab the focus.
        '
        If Me.Combo.Enabled AndAlso _
            Not (Me.Combo.ContainsFocus) Then
            ' Any exception from the focus attempt is swallowed, so the style check below still
            ' runs.
            Try
                ' If the combo doesn't have focus, then try to set focus to the combo.
                '
                Dim perm As System.Security.Permissions.UIPermission = Nothing
                ' The UI permission is asserted only when the combo's type carries the same public
                ' key as the shared library, and it is reverted after Focus.
                If Infragistics.Shared.DisposableObject.HasSamePublicKey(Me.Combo.GetType()) Then
                    perm = New System.Security.Permissions.UIPermission(System.Security.Permissions.UIPermissionWindow.AllWindows)
                    perm.Assert()
                End If


                Me.Combo.Focus()
                If (Not perm Is Nothing) Then
                    System.Security.CodeAccessPermission.RevertAssert()
                End If


            Catch
            End Try
        End If

        ' If the dropdown style is DropDownList then toggle the dropdown on clicking the element.
        If Me.Combo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList Then
            ' In DropDownList style a click anywhere on the element, not only on the button, opens
            ' or closes the list.
            Me.Combo.ToggleDropdown()
            Return True
        End If

        Return False
    End Function

#End Region ' OnPreMouseDown

#Region "Cursor"

    Public Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
        Get
            Dim appData As AppearanceData = New AppearanceData()
            Dim flags As AppearancePropFlags = AppearancePropFlags.Cursor

            Me.Combo.ResolveAppearance(appData, flags)

            ' Falls back to the base cursor when the combo's appearance resolves none.
            If Not Nothing Is appData.Cursor Then
                Return appData.Cursor
            End If

            Return MyBase.Cursor
        End Get
    End Property

#End Region

#Region "KeyActionMappings"

    ''' <summary>
    ''' Key mappings, state bits and key actions all come from the combo, so the element's keyboard
    ''' behavior follows the control's.
    ''' </summary>
    Protected Overrides ReadOnly Property KeyActionMappings() As Infragistics.Win.KeyActionMappingsBase
        Get
            Return Me.Combo.KeyActionMappings
        End Get
    End Property

#End Region ' KeyActionMappings

#Region "CurrentState"
    Protected Overrides ReadOnly Property CurrentState() As Long
        Get
            Return Me.Combo.CurrentState
        End Get
    End Property
#End Region ' CurrentState

#Region "PerformKeyAction"

    Protected Overrides Function PerformKeyAction(ByVal actionCode As [Enum], ByVal shiftKeyDown As Boolean, ByVal ctlKeyDown As Boolean) As Boolean
        Return Me.Combo.PerformKeyAction(actionCode, shiftKeyDown, ctlKeyDown)
    End Function

#End Region ' PerformKeyAction

End Class

#End Region    'UltraComboUIElement Class

#Region "UltraComboDropDownButtonUIElement Class"
' Summary:  UIElement descendent for the dropping down a combo editor.
Public Class UltraComboDropDownButtonUIElement
    Inherits Infragistics.Win.DropDownButtonUIElement

#Region "Constructors"
    Friend Sub New(ByVal parent As Infragistics.Win.UIElement)
        MyBase.New(parent)
    End Sub 'New
#End Region ' Constructors

#Region "ButtonStyle"
    ' Summary:  We force the style to be a ComboButton.
    Public Overrides ReadOnly Property ButtonStyle() As Infragistics.Win.UIElementButtonStyle
        Get
            ' Always the combo drop-down button style, whatever the owner's settings.
            Return Infragistics.Win.UIElementButtonStyle.ComboDropDownButton
        End Get
    End Property 'ButtonStyle
#End Region ' ButtonStyle

End Class 'UltraComboDropDownButtonUIElement
#End Region    'UltraComboDropDownButtonUIElement Class
