' Draws the text part of an UltraCombo. It finds the combo through its parent's context and reads
' the text and padding from it, so the element shows the combo's current values. Layout options a
' combo does not support are fixed: single line, no wrapping, horizontal, and no hotkey prefix.
' Setting any of these throws NotSupportedException. When the combo is focused, in DropDownList
' style and closed, the element paints itself in the system highlight colours and draws a focus
' rectangle.
#Region "ComboTextUIElement Class"

Public Class ComboTextUIElement
    Inherits TextUIElementBase

    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

#Region "Combo"

    Public ReadOnly Property Combo() As UltraCombo
        Get
            ' The combo is looked up from the parent's context on every access. The other members
            ' use the result without a null check, so if no UltraCombo is in the context they
            ' throw NullReferenceException.
            Return TryCast(MyBase.Parent.GetContext(GetType(UltraCombo)), UltraCombo)
        End Get
    End Property

#End Region ' Combo

#Region "Overrides"

#Region "DrawsBackColor"

    Protected Overrides ReadOnly Property DrawsBackColor() As Boolean
        Get
            ' Only a focused combo in DropDownList style paints its own background. This matches
            ' the condition under which InitAppearance sets a highlight BackColor, except that
            ' InitAppearance also requires the list to be closed.
            If Me.Combo.Focused AndAlso Me.Combo.DropDownStyle = UltraComboStyle.DropDownList Then
                Return True
            End If

            Return False
        End Get
    End Property

#End Region ' DrawsBackColor

#Region "Text"

    Public Overrides Property Text() As String
        Get
            ' Text comes only from the combo. The element keeps no text of its own, so writing it
            ' is refused.
            Return Me.Combo.Text
        End Get
        Set(ByVal Value As String)
            Throw New System.NotSupportedException()
        End Set
    End Property

#End Region 'Text

#Region "MultiLine"

    Public Overrides Property MultiLine() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New System.NotSupportedException()
        End Set
    End Property

#End Region ' MultiLine

#Region "WrapText"

    Public Overrides Property WrapText() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New System.NotSupportedException()
        End Set
    End Property

#End Region ' WrapText

#Region "Vertical"

    Public Overrides Property Vertical() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New System.NotSupportedException()
        End Set
    End Property

#End Region ' Vertical

#Region "Padding"

    Public Overrides Property Padding() As Size
        Get
            ' Padding also comes from the combo, so changing it on the combo changes how this text
            ' is laid out.
            Return Me.Combo.Padding
        End Get
        Set(ByVal Value As Size)
            Throw New System.NotSupportedException()
        End Set
    End Property

#End Region ' Padding

#Region "InitAppearance"

	Protected Overrides Sub InitAppearance( ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags )
		' Highlight colours are applied only while the list is closed. Once it drops down, the
		' appearance passed in is left unchanged.
		If Me.Combo.Focused AndAlso Me.Combo.DropDownStyle = UltraComboStyle.DropDownList AndAlso Not Me.Combo.IsDroppedDown Then
			appearance.BackColor = System.Drawing.SystemColors.Highlight
			appearance.ForeColor = System.Drawing.SystemColors.HighlightText
		End If
	End Sub

#End Region 'InitAppearance

#Region "DrawsFocusRect"

	Protected Overrides ReadOnly Property DrawsFocusRect( ) As Boolean
		Get
			' Unlike the two checks above, this one does not test focus. A closed DropDownList
			' combo asks for a focus rectangle whether or not it is focused.
			Return Me.Combo.DropDownStyle = UltraComboStyle.DropDownList AndAlso Not Me.Combo.IsDroppedDown
		End Get
	End Property

#End Region 'DrawsFocusRect

#Region "HotkeyPrefix"

    Public Overrides Property HotkeyPrefix() As System.Drawing.Text.HotkeyPrefix
		Get
			Return System.Drawing.Text.HotkeyPrefix.None
		End Get
		Set(ByVal Value As System.Drawing.Text.HotkeyPrefix)
			Throw New System.NotSupportedException()
		End Set
	End Property

#End Region 'HotkeyPrefix 

#End Region 'Overrides

End Class

#End Region 'ComboTextUIElement Class
