' Draws a small button inside a column header that opens the header's swap drop-down. Its border
' is inset while pressed or while the grid's swap drop-down is open for this header, raised while
' the mouse is over it, and absent otherwise. Mouse enter and leave repaint it so the hover border
' follows the pointer. A mouse press shows the drop-down positioned on the enclosing header
' element's rectangle.
Option Strict On
Option Explicit On

#Region "Imports"

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Infragistics.Shared
Imports Infragistics.Win


#End Region

Public Class SwapButtonUIElement
    Inherits UIElement

#Region "Private Vars"

    ''' <summary>
    ''' Refreshed from the grid each time BorderStyle is read, not kept in step by events.
    ''' </summary>
    Private _isDroppedDown As Boolean = False
    Private _isPressed As Boolean = False

#End Region

#Region "Constants"

    Friend Shared ReadOnly ButtonSize As Integer = 9

#End Region

#Region "Constructor"
    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

#End Region

#Region "Overridden BorderStyle Properties"

    Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
        Get
            ' The header comes from the parent's context; without one, or without an UltraGrid,
            ' the dropped-down flag keeps its previous value.
            Dim header As HeaderBase = CType(Me.Parent.GetContext(GetType(HeaderBase)), HeaderBase)

            Dim grid As UltraGrid = Nothing

            If Not header Is Nothing Then
                grid = TryCast(header.Band.Layout.Grid, UltraGrid)
            End If

            If Not grid Is Nothing Then
                ' Counts as dropped down only when the swap drop-down is open and owned by this
                ' header, not by another header.
                _isDroppedDown = CType(grid.SwapDropDown, IValueList).IsDroppedDown AndAlso grid.SwapDropDown.Owner Is header
            End If

            Dim style As UIElementBorderStyle = UIElementBorderStyle.None
            Dim mouseIsOverThis As Boolean = False
            Dim mousePointOnClient As Point = Me.Control.PointToClient(System.Windows.Forms.Control.MousePosition)

            If Me.PointInElement(mousePointOnClient) Then
                mouseIsOverThis = True
            End If

            ' Pressed or dropped down takes priority over hover.
            If Me._isDroppedDown OrElse Me._isPressed Then
                style = UIElementBorderStyle.InsetSoft
            ElseIf mouseIsOverThis Then
                style = UIElementBorderStyle.RaisedSoft
            End If

            Return style
        End Get
    End Property

#End Region

#Region "Overridden Methods"

#Region "DrawXXXX"

    ''' <summary>
    ''' Back color, image background and focus are not painted by this element.
    ''' </summary>
    Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
        ' do nothing
    End Sub

    Protected Overrides Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)
        ' do nothing
    End Sub

    Protected Overrides Sub DrawFocus(ByRef drawParams As UIElementDrawParams)
        ' do nothing
    End Sub

#End Region

#Region "Mouse Enter/Leave/Up/Down"

    ''' <summary>
    ''' Repaints so BorderStyle is read again with the mouse now over the button.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter()
        MyBase.OnMouseEnter()
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave()
        MyBase.OnMouseLeave()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Marks the button pressed and repaints it, then asks the header to show its swap drop-down on
    ''' the header element's rectangle. A disabled button, or one with no header element, shows
    ''' nothing.
    ''' </summary>
    Protected Overrides Function OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal adjustableArea As Boolean, ByRef captureMouseForElement As UIElement) As Boolean
        Me._isPressed = True

        Try
            Me.Invalidate(True)

            If Me.Enabled Then
                Dim header As HeaderBase = CType(Me.Parent.GetContext(GetType(HeaderBase)), HeaderBase)

                If header Is Nothing Then
                    Return True
                End If

                Dim header_ui As UIElement = Me.GetAncestor(GetType(HeaderUIElement))
                Dim rctHeaderUI As Rectangle

                If Not header_ui Is Nothing Then
                    rctHeaderUI = header_ui.Rect
                    header.ShowSwapDropDown(rctHeaderUI)
                End If
            End If

            ' No element captures the mouse, and the press is reported as handled on every path.
            captureMouseForElement = Nothing
        Finally
            ' Runs even on the early return, so the pressed look lasts only for this call.
            Me._isPressed = False
        End Try

        Return True
    End Function

#End Region

#End Region

End Class
