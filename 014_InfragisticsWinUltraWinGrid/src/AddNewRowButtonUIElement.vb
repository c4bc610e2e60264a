' Draws one band's add-row button in the add-new box, and a click on it puts that band into add
' mode when the button is enabled. The band is held as the element's PrimaryContext, and the
' enabled state, button style and appearance are all resolved through that band and its layout's
' add-new box. The click handler is attached in the constructor and detached on dispose. Hovering
' shows the band's tooltip text through the grid's tooltip tool, and leaving hides it.
Imports Infragistics.Shared
Imports Infragistics.Win

Imports System.Drawing.Text

''' <summary>
''' This is the UIelement that represents the AddNewBox
''' in the clicking it, the band level add button
''' does essentially the same thing as clicking in the 
''' AddNew Cell.
''' </summary>
''' <seealso cref="AddNewRowButtonUIElement">AddNewRowButtonUIElement Members</seealso>
Public Class AddNewRowButtonUIElement
    Inherits ButtonUIElement

#Region "Constructors"

    Public Sub New(ByVal parent As UIElement, ByVal band As UltraGridBand)
        MyBase.New(parent)
        Me.SetBand(band)
        AddHandler MyBase.ElementClick, AddressOf Me.OnElementClick
    End Sub

#End Region ' Constructors

#Region "Methods"

    ''' <summary>
    ''' Used both by the constructor and when the add-new box reuses a pooled button for another
    ''' band.
    ''' </summary>
    Friend Sub SetBand(ByVal newBand As UltraGridBand)
        Me.PrimaryContext = newBand
    End Sub

    Protected Overrides Sub OnDispose()
        ' Pairs with the handler added in the constructor.
        RemoveHandler MyBase.ElementClick, AddressOf Me.OnElementClick
        MyBase.OnDispose()
    End Sub

#End Region ' Methods

#Region "Properties"


    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            ' The button is enabled only if the base element and the band's resolved add-new
            ' setting both allow it.
            Return MyBase.Enabled AndAlso Me.Band.AddNewBoxButtonEnabledResolved
        End Get
    End Property

    Protected ReadOnly Property Band() As UltraGridBand
        Get
            Return DirectCast(Me.PrimaryContext, UltraGridBand)
        End Get
    End Property


    Public Overrides ReadOnly Property ButtonStyle() As UIElementButtonStyle
        Get
            Return Me.Band.Layout.AddNewBox.ButtonStyleResolved
        End Get
    End Property

#End Region ' Properties

#Region "U.I."

    Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        Me.Band.Layout.AddNewBox.ResolveButtonAppearance(appearance, requestedProps)
        ' Removes the font bit from the flags returned to the caller once the button appearance
        ' has been resolved.
        requestedProps = requestedProps And Not AppearancePropFlags.FontData

    End Sub

    Protected Overrides Sub PositionChildElements()
        MyBase.PositionChildElements()

        Dim textElem As TextUIElementBase = Me.textElement

        If textElem Is Nothing Then
            ' Falls back to searching descendants when the base class hasn't set its text element
            ' field.
            textElem = DirectCast(Me.GetDescendant(GetType(TextUIElementBase)), TextUIElementBase)
        End If

        If Not textElem Is Nothing Then
            ' Shows the hotkey prefix, so an ampersand in the band's caption is drawn as an
            ' underlined mnemonic rather than as literal text.
            textElem.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        End If
    End Sub

#End Region ' U.I.

#Region "Private"

    Private Sub OnElementClick(ByVal sender As Object, ByVal e As UIElementEventArgs)
        ' Clicks on a disabled button are ignored, so add mode is entered only when Enabled is
        ' true.
        If Not Me.Enabled Then
            Return
        End If

        Me.Band.EnterAddMode()
    End Sub

#End Region ' Private

#Region "Overrides"

    Protected Overrides ReadOnly Property WantsMouseHoverNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub OnMouseHover()
        Dim origin As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
        ' A tooltip is shown only when the band has tooltip text and the grid is an UltraGrid with
        ' a tooltip tool.
        Dim hasDisplayString As Boolean = Me.Band.AddButtonToolTipText IsNot Nothing
        If hasDisplayString AndAlso origin IsNot Nothing Then
            Dim toolTip As ToolTip = origin.TooltipTool
            If toolTip IsNot Nothing Then
                toolTip.SetMargin(1, 1, 1, 1)
                toolTip.ToolTipText = Me.Band.AddButtonToolTipText
                toolTip.Show()
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave()
        MyBase.OnMouseLeave()

        Dim origin As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

        If origin Is Nothing Then
            Return
        End If

        ' HasTooltipTool is checked before TooltipTool is read, so nothing is hidden when the grid
        ' has no tooltip tool.
        If origin.HasTooltipTool Then
            Dim toolTip As ToolTip = origin.TooltipTool
            If toolTip IsNot Nothing Then
                toolTip.Hide()
            End If
        End If
    End Sub

#End Region ' Overrides
End Class
