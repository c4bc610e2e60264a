Option Strict On

#Region "Imports"
Imports Infragistics.Win
#End Region

''' <summary>
''' A ui element that represends the connector (line) between sibling 
''' rows.
''' </summary>
Public Class SiblingRowConnectorUIElement
    Inherits Infragistics.Win.UIElement
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="parent"></param>
    Friend Sub New(ByVal parent As Infragistics.Win.UIElement)
        MyBase.New(parent)
    End Sub

''' <summary>
''' Constructor.
''' </summary>
''' <param name="parent"></param>
    Public Sub New(ByVal parent As Infragistics.Win.UIElement, ByVal parentBand As UltraGridBand, ByVal parentRow As UltraGridRow, ByVal firstChildConnector As Boolean)
        Me.New(parent)

        Me.Initialize(parentBand, parentRow, firstChildConnector)
    End Sub


''' <summary>
''' Initializes the line connector.
''' </summary>
''' <param name="parentBand"></param>
''' <param name="parentRow"></param>
''' <param name="firstChildConnector"></param>
    Friend Sub Initialize(ByVal parentBand As UltraGridBand, ByVal parentRow As UltraGridRow, ByVal firstChildConnector As Boolean)
        Me.parentBand = parentBand
        Me.parentRow = parentRow
        Me.isFirstChildConnector = firstChildConnector

        ' Clears the cached target so a reused element does not point at the previous parent's
        ' rows.
        Me.targetShownRow = Nothing
        Me.targetRow = Nothing
        Me.isActive = False
        Me.connectsSiblings = False
    End Sub

''' <summary>
''' Sets whether the connector shows the tip of its parent row.
''' </summary>
''' <param name="active"></param>
    Friend Sub SetActive(ByVal active As Boolean)
        Me.isActive = active
    End Sub

''' <summary>
''' Sets whether the connector leads on to a sibling row.
''' </summary>
''' <param name="connectsSiblings"></param>
    Friend Sub SetConnectsSiblings(ByVal connectsSiblings As Boolean)
        Me.connectsSiblings = connectsSiblings
    End Sub

''' <summary>
''' Internal private variables.
''' </summary>
    Private parentBand As UltraGridBand
    Private parentRow As UltraGridRow
    Private targetShownRow As UltraGridRow
    Private targetRow As UltraGridRow
    Private isFirstChildConnector As Boolean
    Private isActive As Boolean
    Private connectsSiblings As Boolean

    ''' <summary>
    ''' Overrides default (Control element area) appearance.
    ''' </summary>
    ''' <param name="appearance"></param>
    ''' <param name="requestedProps"></param>
    Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        appearance.BorderColor = Me.parentBand.Layout.RowConnectorColor
        appearance.BorderColor3DBase = appearance.BorderColor
    End Sub

    ''' <summary>
    ''' No option exists for drawing color for this element so we are doing 
    ''' nothing here.
    ''' </summary>
    ''' <param name="drawParams"></param>
    Protected Overrides Sub DrawBackColor(ByRef drawParams As Infragistics.Win.UIElementDrawParams)
    End Sub

    ''' <summary>
    ''' No image background is drawn for this element.
    ''' </summary>
    ''' <param name="drawParams"></param>
    Protected Overrides Sub DrawImageBackground(ByRef drawParams As Infragistics.Win.UIElementDrawParams)
    End Sub

''' <summary>
''' Draws the line based on the element rect, row heights, and
''' pen origin.
''' </summary>
''' <param name="drawParams"></param>
    Protected Overrides Sub DrawForeground(ByRef drawParams As Infragistics.Win.UIElementDrawParams)
        ' don't bother drawing the connector if it's not in the part of
        ' the element that was invalidated.
        '
        If (Not drawParams.InvalidRect.IntersectsWith(Me.rectValue)) Then
            Return
        End If

        Dim rect As Rectangle = Me.rectValue

        ' The line sits on the horizontal middle, using integer division. Left 10 and Right 19
        ' give X = 14.
        rect.X = (Me.Rect.Left + Me.Rect.Right) \ 2

        rect.Width = 1
        ' expand the height by 1 pixel so that we continue through the line in 
        ' the next connector, otherwise it stops short by at most 1 pixel and
        ' when the line is shown dotted it looks busted.
        '
        rect.Height += 1

        ' create the enum that holds what borders we are going to draw
        Dim borders As System.Windows.Forms.Border3DSide = System.Windows.Forms.Border3DSide.Left

        ' draw the connector line. Observe the current connector style.
        '
        Dim style As UIElementBorderStyle = Me.parentBand.Layout.RowConnectorBorderStyle

        Select Case style
            Case UIElementBorderStyle.Dotted, UIElementBorderStyle.Dashed

                ' in the dotted style, the pen starts at an offset from the row 
                ' rect edge upon entering each new row.
                '
                Dim penOrigin As Integer = System.Math.Abs((DirectCast(Me.Parent.GetContext(GetType(RowScrollRegion)), RowScrollRegion)).PenOrigin)

                ' The start moves down by penOrigin and the height shrinks by the same amount,
                ' so the bottom edge stays put.
                rect.Y += penOrigin
                rect.Height -= penOrigin

            Case UIElementBorderStyle.InsetSoft
                ' Soft 3D styles need two pixels, one for each of the left and right sides.
                rect.Width += 1
                borders = borders Or System.Windows.Forms.Border3DSide.Right

            Case UIElementBorderStyle.RaisedSoft
                ' Moves one pixel left so that the two-pixel line still straddles the middle.
                rect.X -= 1
                rect.Width += 1
                borders = borders Or System.Windows.Forms.Border3DSide.Right
        End Select

        drawParams.DrawBorders(style, _
            borders, _
            drawParams.AppearanceData.BorderColor, _
            rect, _
            drawParams.InvalidRect)

    End Sub

''' <summary>
''' Override to add tooltip.
''' </summary>
''' <value></value>
''' <remarks></remarks>
    Protected Overrides ReadOnly Property WantsMouseHoverNotification() As Boolean
        Get
            Return True
        End Get
    End Property

''' <summary>
''' Override to add tooltip.
''' </summary>
''' <remarks></remarks>
    Protected Overrides Sub OnMouseHover()

        Dim layout As UltraGridLayout = DirectCast(Me.Parent.GetContext(GetType(UltraGridLayout), True), UltraGridLayout)
        Dim grid As UltraGrid = TryCast(layout.Grid, UltraGrid)

        If grid Is Nothing Then
            Return
        End If

        ' get the current position of the mouse
        Dim pt As System.Drawing.Point = grid.PointToClient(System.Windows.Forms.Control.MousePosition)

        ' get the row the connector leads to.
        Dim targetShownRow As UltraGridRow = Me.GetConnectedRow()

        ' render the hover tip
        ' 
        If Not targetShownRow Is Nothing AndAlso layout.Grid.IsHandleCreated Then
            Dim toolTip As ToolTip = grid.TooltipTool

            If Not toolTip Is Nothing Then
                Dim point As System.Drawing.Point = pt
                point = layout.Grid.PointToScreen(point)
                ' The tip is placed 20 pixels below the mouse, in screen coordinates.
                point.Y = point.Y + 20

                Dim topMargin As Integer = 0
                Dim text As String = targetShownRow.BuildScrollTip(topMargin)

                toolTip.SetMargin(3, 3, 0, 0)

                toolTip.ToolTipText = text

                Dim rect As System.Drawing.Rectangle = Me.Rect

                ' The connector's rectangle is widened 6 pixels on each side before it is
                ' turned into screen coordinates and passed to Show.
                rect.Inflate(6, 0)

                rect = layout.Grid.RectangleToScreen(rect)

                toolTip.Show(point, _
                            0, _
                            True, _
                            True, _
                            True, _
                            rect, _
                            True, _
                            False)

                ' set this member variable with the row for which we've
                ' rendered the tiptool.
                ' 
                Me.targetRow = targetShownRow
            End If
        End If

    End Sub

''' <summary>
''' Returns the line cursor for the current row
''' </summary>
''' <value></value>
''' <remarks>If null cursor is returned then old style mouse cursor processing is used.</remarks>
    Private ReadOnly Property LineCursor() As System.Windows.Forms.Cursor
        Get
            If Not Me.Disposed Then
                Dim targetShownRow As UltraGridRow = Me.GetConnectedRow()

                If Not targetShownRow Is Nothing Then
                    ' The up cursor means the connector points back at its parent row. The
                    ' down cursor means it points on to a following row.
                    If targetShownRow Is Me.parentRow Then
                        Return targetShownRow.Layout.LineUpCursor
                    Else
                        Return targetShownRow.Layout.LineDownCursor
                    End If
                End If

            End If
Return Nothing
End Get
    End Property

    Private cachedCursor As System.Windows.Forms.Cursor = Nothing

''' <summary>
''' Returns the appropriate cursor for the current position based
''' on the state of the element.
''' </summary>
''' <value></value>
''' <remarks>The line cursor is used when there is one; otherwise the
''' base cursor is returned.</remarks>
Public Overrides ReadOnly Property Cursor() As System.Windows.Forms.Cursor
        Get
            ' first attempt to get the line cursor for the row.
            '
            Me.cachedCursor = Me.LineCursor
            If Me.cachedCursor Is Nothing = False Then
	Return Me.cachedCursor
End If
Return MyBase.Cursor
End Get
    End Property

    Friend Sub RefreshCursor()
        ' Runs only after Cursor last returned a line cursor. The property is read again
        ' because a change in the Ctrl key or in the active state can switch between the up
        ' and down cursors.
        If Me.cachedCursor Is Nothing = False Then
            ' Call the ppty directly otherwise the cursor ppty of the base class will reset it to
            ' null and we won't revalidate.
            '
            Dim c As System.Windows.Forms.Cursor = Me.LineCursor

            If Not c Is Nothing AndAlso Not (Me.cachedCursor = c) Then
                ' Non-trusted sites cannot set the cursor position, so assert the
                ' permission first.
                ' 
                Dim uiPermission As New System.Security.Permissions.UIPermission(System.Security.Permissions.UIPermissionWindow.AllWindows)

                ' A failed assert is swallowed, and setting the position below is then
                ' attempted anyway.
                Try
                    uiPermission.Assert()

                Catch
                End Try

                Try
                    ' Setting the position to itself forces a hit test.
                    System.Windows.Forms.Cursor.Position = System.Windows.Forms.Cursor.Position

                Catch
                End Try

                ' Re-shows the tip so it matches the new target row.
                Me.OnMouseHover()

            End If
        End If

    End Sub

    Friend Function GetConnectedRow() As UltraGridRow
        If Me.parentRow Is Nothing Then
            Return Nothing
        End If

        ' Holding Ctrl on an active connector points at the parent row, even for a connector
        ' that leads to a sibling. This flips the cursor to the up arrow and the tip to the
        ' parent.
        If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Control) <> 0 AndAlso Me.isActive AndAlso TipStyle.Hide <> Me.parentRow.Band.TipStyleRowConnectorResolved Then
            Return Me.parentRow
        End If

' A connector that does not link siblings only ever leads to its own parent row, and
' only while active.
If Not Me.connectsSiblings Then
If Me.isActive AndAlso TipStyle.Hide <> Me.parentRow.Band.TipStyleRowConnectorResolved Then
	Return Me.parentRow
End If
Return Nothing
End If

' We will not always find the target row at the time this call is made. In
' that case we'll just try again the next time, hence the reason why we
' are holding onto the targetShownRow member. This is so we don't reattempt to 
' find it each time, because once we find it, we hold onto it.
'
        If Not Me.targetShownRow Is Nothing Then
            If TipStyle.Hide = Me.targetShownRow.Band.TipStyleRowConnectorResolved Then
                Return Nothing
            End If
            Return Me.targetShownRow
        End If

Dim shownRow As UltraGridRow = Nothing

' A first-child connector leads to the parent's first child, or to the next visible
' row when that child is hidden. Any other connector leads to the next visible row
' after the parent.
If Me.isFirstChildConnector Then
shownRow = Me.parentRow.GetChild(ChildRow.First, Nothing)

If shownRow Is Nothing Then
	Return Nothing
End If

If shownRow.HiddenResolved Then
	shownRow = shownRow.FindNextVisibleRow(True, True, False)
End If

Else
shownRow = Me.parentRow.FindNextVisibleRow(True, True, False)
End If

' A failed search leaves the cache empty, so the next call searches again.
If Not shownRow Is Nothing Then
Me.targetShownRow = shownRow
End If

        If Not Me.targetShownRow Is Nothing Then
If TipStyle.Hide = Me.targetShownRow.Band.TipStyleRowConnectorResolved Then
	Return Nothing
End If
Return Me.targetShownRow
End If

' Row was not found
'
Return Nothing
End Function

''' <summary>
''' Override to perform tooltip processing.
''' </summary>
''' <remarks></remarks>
    Protected Overrides Sub OnMouseLeave()
        Dim layout As UltraGridLayout = DirectCast(Me.Parent.GetContext(GetType(UltraGridLayout), True), UltraGridLayout)
        Dim grid As UltraGrid = TryCast(layout.Grid, UltraGrid)

        If Not (grid Is Nothing) AndAlso grid.HasTooltipTool Then
            grid.TooltipTool.Hide()

        End If

        MyBase.OnMouseLeave()
    End Sub

''' <summary>
''' Activates the target row, or scrolls it into view when it is already active.
''' </summary>
''' <remarks></remarks>
    Protected Overrides Sub OnDoubleClick(ByVal adjustableArea As Boolean)
        Dim layout As UltraGridLayout = DirectCast(Me.Parent.GetContext(GetType(UltraGridLayout), True), UltraGridLayout)
        Dim grid As UltraGrid = TryCast(layout.Grid, UltraGrid)

If Not (grid Is Nothing) AndAlso grid.HasTooltipTool Then
' The tip is hidden before the active row changes.
grid.TooltipTool.Hide()

End If

If Not layout Is Nothing AndAlso Not layout.Grid Is Nothing Then

Dim row As UltraGridRow = Me.GetConnectedRow()

If Not row Is Nothing Then
	' A double-click on a row that is already active scrolls it into view.
	' Otherwise the row is made active.
	If row Is layout.ActiveRow Then
		layout.ActiveRowScrollRegion.ScrollRowIntoView(row)
	Else
		layout.Grid.ActiveRow = row
	End If
End If
End If
End Sub


End Class
