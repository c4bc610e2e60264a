#Region "Imports"

Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

#End Region ' Imports

#Region "HeaderUIElement class"

''' <summary>
''' A header ui element descendant
''' </summary>
Public Class HeaderUIElement
	Inherits HeaderUIElementBase

	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent, True, False)
	End Sub

#Region "SetHeader"

	Friend Sub SetHeader(ByVal header As HeaderBase)
		Me.PrimaryContext = header
	End Sub

#End Region ' SetHeader

#Region "GetContext"

	Public Overrides Function GetContext(ByVal [type] As Type, ByVal checkParentElementContexts As Boolean) As Object
		If Not [type] Is Nothing Then
			' Return the header directly when a HeaderBase type is requested and the context
			' is of that type. A request for a type the context is not (for example
			' ColumnHeader when it is a GroupHeader) falls through to the base lookup.
			If GetType(HeaderBase) Is [type] OrElse [type].IsSubclassOf(GetType(HeaderBase)) Then
				If Not Me.PrimaryContext Is Nothing Then
					If Me.PrimaryContext.GetType() Is [type] OrElse Me.PrimaryContext.GetType().IsSubclassOf([type]) Then
						Return Me.PrimaryContext
					End If
				End If
			End If
		End If

		Return MyBase.GetContext([type], checkParentElementContexts)
	End Function

#End Region ' GetContext

#Region "Header"
	Public ReadOnly Property Header() As HeaderBase
		Get
			Return DirectCast(Me.GetContext(GetType(HeaderBase)), HeaderBase)
		End Get
	End Property

#End Region

#Region "Positioning Child Elements"


#Region "PositionChildElements"

	Protected Overrides Sub PositionChildElements()

		' The elements currently exiting in the collection are the ones we want to use
		Dim textElem As TextUIElement = Nothing

		Dim sortElem As SortIndicatorUIElement = Nothing

		Dim swapButton As SwapButtonUIElement = Nothing

		Dim imageElem As ImageUIElement = Nothing

		Dim filterElem As FilterDropDownButtonUIElement = Nothing

		Dim summariesBtnElem As RowSummariesButtonUIElement = Nothing


		If Not Me.childElementsCollection Is Nothing Then

			' Pull reusable children out before clearing, so existing instances keep their
			' state. Anything not re-added below drops out of the element tree.
			textElem = DirectCast(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(TextUIElement), True), TextUIElement)

			sortElem = DirectCast(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(SortIndicatorUIElement), True), SortIndicatorUIElement)

			swapButton = DirectCast(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(SwapButtonUIElement), True), SwapButtonUIElement)

			imageElem = DirectCast(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(ImageUIElement), True), ImageUIElement)

			filterElem = DirectCast(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(FilterDropDownButtonUIElement), True), FilterDropDownButtonUIElement)

			' Only the children that are added back after this point stay visible on this
			' layout pass.
			Me.childElementsCollection.Clear()
		End If

		Dim appearance As AppearanceData = New AppearanceData
		If Not Me.Header Is Nothing Then
			Me.Header.ResolveAppearance(appearance, CType(8589934591L, AppearancePropFlags))
		End If

		' create text ui element if needed
		If textElem Is Nothing Then
			' New caption elements allow several lines but never wrap.
			textElem = New TextUIElement(Me, String.Empty)
			textElem.MultiLine = True
			textElem.WrapText = False
		End If


		Dim textRect As Rectangle = Me.RectInsideBorders
		' Position the ui elements at the right most side and
		' adjust all the elements to the left
		'
		Dim r As Rectangle = textRect

		Dim bNeedSortIndicatorRect As Boolean = False

		' need swapping button?
		If Me.Header.AllowSwapping Then
			' Right-side slots are carved in order: swap, then filter, then summaries, then
			' sort indicator, each taking width from what is left. With textRect at X=0 and
			' width 100, the swap slot starts at 90 and the text width drops to 90.
			r.X = textRect.Right - 10
			r.Width = SwapButtonUIElement.ButtonSize
			textRect.Width = r.Left - textRect.Left
		End If
		If Me.Header.AllowRowFiltering Then
			' create filter elem if needed
			If filterElem Is Nothing Then
				filterElem = New FilterDropDownButtonUIElement(Me)
			End If

			Dim filterRect As Rectangle = textRect


			filterRect.X = textRect.Right - FilterDropDownButtonUIElement.DefaultButtonSize
			filterRect.Width = FilterDropDownButtonUIElement.DefaultButtonSize

			textRect.Width -= FilterDropDownButtonUIElement.DefaultButtonSize


			filterElem.Rect = filterRect

			Me.ChildElements.Add(filterElem)
		End If

		If Me.Header.AllowRowSummaries Then
			' create summaries elem if needed
			If summariesBtnElem Is Nothing Then
				summariesBtnElem = New RowSummariesButtonUIElement(Me)
			End If

			Dim summariesRect As Rectangle = textRect


			summariesRect.X = textRect.Right - RowSummariesButtonUIElement.SummaryButtonSize
			summariesRect.Width = RowSummariesButtonUIElement.SummaryButtonSize

			textRect.Width -= RowSummariesButtonUIElement.SummaryButtonSize


			summariesBtnElem.Rect = summariesRect

			Me.ChildElements.Add(summariesBtnElem)
		End If


		Dim sortRect As Rectangle = textRect
		' need sort indicator?
		If textRect.Width > 40 Then
			Select Case Me.Header.SortIndicator
				Case SortIndicator.Ascending, SortIndicator.Descending
					bNeedSortIndicatorRect = True

					sortRect = textRect
					' A 9-pixel indicator placed 10 from the right leaves a 1-pixel gap. For a
					' text width of 60 at X=0, sortRect is 50..59 and the text width becomes
					' 50.
					sortRect.X = textRect.Right - 10
					sortRect.Width = 9
					textRect.Width = sortRect.Left - textRect.Left
			End Select
		End If

		' apply border ( shrink )
		textRect.Inflate(-1, 0)


		' position the ImageUIElement and
		' adjust the text rect


		If Not appearance.Image Is Nothing Then

			Dim ctrl As ImageList = Nothing
			' The image list is used only when the control is a grid. Otherwise the image
			' resolves without one.
			If TypeOf Me.Control Is UltraGridBase Then
				ctrl = DirectCast(Me.Control, UltraGridBase).ImageList
			End If

			Dim headerImage As Image = appearance.GetImage(ctrl)

			If Not headerImage Is Nothing Then

				If imageElem Is Nothing Then
					imageElem = New ImageUIElement(Me, headerImage)
				Else

					imageElem.Image = headerImage
				End If

				imageElem.Scaled = True

				Dim sizeImage As Size = headerImage.Size

				If textRect.Height > 2 AndAlso sizeImage.Height > textRect.Height - 2 Then

					' Change the width proportionately when we change the height
					'
					sizeImage.Width = CInt(Fix(sizeImage.Width * ((textRect.Height - 2) / CDbl(sizeImage.Height))))

					sizeImage.Height = textRect.Height - 2

				End If

				' This width clamp does not rescale the height, so very wide images lose their
				' aspect ratio.
				If textRect.Width > 2 AndAlso sizeImage.Width > textRect.Width - 2 Then
					sizeImage.Width = textRect.Width - 2
				End If

				Dim imageRect As Rectangle = textRect
				imageRect.Width = sizeImage.Width
				imageRect.Height = sizeImage.Height

				DrawUtility.AdjustHAlign(appearance.ImageHAlign, imageRect, textRect)
				DrawUtility.AdjustVAlign(appearance.ImageVAlign, imageRect, textRect)

				' the imageUIElement spans the entire depth of the cells area.
				' since the text is drawn along the border in 2D mode, only reduce
				' the slot by 1 so the text can be overlaid onto the border
				If imageRect.Top = textRect.Top Then
					imageRect.Y += 1
				ElseIf imageRect.Bottom = textRect.Bottom Then
					imageRect.Y -= 1
				End If

				Select Case appearance.ImageHAlign

					' A centered image leaves the text rect alone, so the caption is laid out
					' over the image.
					Case HAlign.Center

					' A right-aligned image only narrows the text. The text keeps its left
					' edge and stops 1 pixel before the image.
					Case HAlign.Right

						imageRect.X -= 1

						' we don't want the text to appear immeidately
						' after the image
						textRect.Width -= imageRect.Width + 1

					Case Else

						' we don't want the text to appear immeidately
						' after the image
						imageRect.X += 1
						' Left and default alignment move the text past the image plus a
						' 1-pixel gap. With a 16-pixel image, X grows by 17 and width shrinks
						' by 17.
						textRect.Width -= imageRect.Width + 1
						textRect.X += imageRect.Width + 1

				End Select

				imageElem.Rect = imageRect

				Me.ChildElements.Add(imageElem)
			End If
		End If
		Dim headerLines As Integer
		If Not Me.Header.IsGroup Then
			headerLines = Me.Header.Band.ColHeaderLines
		Else
			headerLines = Me.Header.Band.GroupHeaderLines
		End If

		Dim rectTextNoBorders As Rectangle = textRect
		If Nothing IsNot Header Then
			If Nothing IsNot Header.Band AndAlso Header.Band.ColHeaderLines > 0 Then
				Dim headerLines2 As Integer
				headerLines2 = Me.Header.Band.ColHeaderLines
			End If
			rectTextNoBorders.Intersect(textRect)
		End If

		Dim textRectHeightBefore As Integer = textRect.Height
		Dim textRectHeightAfter As Integer = rectTextNoBorders.Height
		' Bottom keeps the bottom edge, Top keeps the top edge, and anything else centers. For
		' example, heights 20 before and 14 after give Y += 3 and a height of 14.
		Select Case CType(appearance.TextVAlign, VAlign)
			Case VAlign.Bottom

				textRect.Height = textRectHeightAfter
				textRect.Y = textRect.Bottom - textRectHeightAfter
			Case VAlign.Top

				textRect.Height = textRectHeightAfter
			Case Else

				Dim deltaHeight As Integer = textRectHeightBefore - textRectHeightAfter
				textRect.Y += deltaHeight \ 2
				textRect.Height = textRect.Top + textRectHeightAfter - textRect.Y
		End Select

		' Position the ui elements at the right most side and
		' adjust all the elements to the left
		'
		r.Y = textRect.Top
		' The sort and swap slots take the final vertical extent of the text, so they must be
		' set after the alignment above.
		sortRect.Y = r.Y
		r.Height = textRect.Height
		sortRect.Height = r.Height

		If bNeedSortIndicatorRect Then
			' The sort indicator is one pixel shorter than the text slot.
			sortRect.Height -= 1

			If sortElem Is Nothing Then
				sortElem = New SortIndicatorUIElement( _
					Me, Me.Header.SortIndicator = SortIndicator.Ascending)
			Else
				' Reinitialize the existing sort indicator instead of creating a new one.
				' 
				sortElem.SetAscending(Me.Header.SortIndicator = SortIndicator.Ascending)
			End If
			' set its rect
			sortElem.Rect = sortRect

			' add it to our child elements collection
			Me.ChildElements.Add(sortElem)
		End If

		' position the swap button if necessary
		If Me.Header.AllowSwapping Then
			' The swap button uses the horizontal slot reserved at the start (r), not the text
			' rect.
			If swapButton Is Nothing Then
				swapButton = New SwapButtonUIElement(Me)
			End If

			swapButton.Rect = r
			Me.ChildElements.Add(swapButton)
		End If

		' set the TextUIElement's rect and text
		'  Use rect inside borders, since it takes padding into account
		'
		textElem.Rect = textRect

		' The caption is reassigned on every layout pass so a reused text element shows the
		' current caption.
		textElem.Text = Me.Header.Caption

		' add textElem to our child elements collection
		Me.ChildElements.Add(textElem)
	End Sub

#End Region

#End Region

#Region "HeaderUIElement Properties"
#Region "Enabled"
	Public Overrides ReadOnly Property Enabled() As Boolean
		Get
			' A disabled header disables the element regardless of the base state.
			If Not Me.Header.Enabled Then
				Return False
			End If

			Return MyBase.Enabled
		End Get
	End Property
#End Region

#Region "InitAppearance"
	Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
		Me.Header.ResolveAppearance(appearance, requestedProps)
	End Sub
#End Region


#Region "BorderStyle"
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			Return Me.Header.Band.BorderStyleHeaderResolved
		End Get
	End Property
#End Region ' BorderStyle 

#Region "BorderSides"
	Public Overrides ReadOnly Property BorderSides() As Border3DSide
		Get
			'return the border sides that should be drawn
			' for the element.
			'
			Return Border3DSide.All
		End Get
	End Property
#End Region

#End Region ' HeaderUIElement Properties


#Region "AdjustableUIElement Methods and Properties"

#Region "GetAdjustableCursor"
	Public Overrides Function GetAdjustableCursor(ByVal point As Point) As Cursor
		If Me.SupportsLeftRightAdjustmentsFromPoint(point) Then
			' Provide a way to set the cursor when auto-sizing.
			'
			If Me.SupportsAutoSizing Then
				' Check to see if it's not null before returning it.
				'
				Dim autoSizeCursor As Cursor = Header.Band.Layout.AutoSizeCursor
				If Not autoSizeCursor Is Nothing Then
					Return autoSizeCursor
				End If

			End If

			Return Cursors.SizeWE

		End If

		' Nothing outside the sizing zone lets the default cursor apply.
		Return Nothing
	End Function
#End Region

#Region "Adjustable"
	Public Overrides ReadOnly Property Adjustable() As Boolean
		Get
			Return Not Me.Header Is Nothing AndAlso Me.Header.AllowSizing
		End Get
	End Property

#End Region



#Region "ApplyAdjustment"
	Public Overrides Sub ApplyAdjustment(ByVal delta As Point)
		If Me.Header Is Nothing Then Return

		Dim targetHeader As HeaderBase = Me.Header
		' Dragging the last column in a level of a group resizes the group header instead of
		' the column.
		If Not targetHeader.IsGroup Then
			Dim column As UltraGridColumn = Me.Header.Column
			If Not column.Group Is Nothing AndAlso column.LastItemInLevel Then
				targetHeader = column.Group.Header
			End If
		End If

		' Exit edit mode if in one
		Dim layout As UltraGridLayout = Me.Header.Band.Layout
		' Leave edit mode before the extent changes so the editor does not stay over the old
		' cell bounds.
		If Not layout.ActiveCell Is Nothing AndAlso layout.ActiveCell.IsInEditMode Then
			layout.ActiveCell.ExitEditMode()
		End If

		' The new extent is the old one plus the horizontal drag. For example, 80 + (-15) =
		' 65.
		Dim extent As Integer = targetHeader.Extent
		extent += delta.X
		targetHeader.SetExtent(extent, False)
	End Sub
#End Region

#Region "GetAdjustmentRange"
	Public Overrides Sub GetAdjustmentRange(ByVal point As Point, ByRef range As UIElementAdjustmentRangeParams)
		MyBase.GetAdjustmentRange(point, range)

		If Not Me.SupportsLeftRightAdjustmentsFromPoint(point) Then
			Return
		End If

		Dim rcDataArea As Rectangle = Me.GetAncestor(GetType(DataAreaUIElement)).Rect
		Dim rcRowColIntersection As Rectangle = Me.GetAncestor(GetType(RowColRegionIntersectionUIElement)).Rect

		Dim minExtent As Integer = 0
		Dim maxExtent As Integer = 0

		Me.Header.GetExtentLimits(minExtent, maxExtent)

		If Me.Rect.Width > minExtent Then
			' maxDeltaLeft is negative. It is bounded both by the distance to the region's
			' left edge and by shrinking to minExtent. For width 100, minExtent 20, right edge
			' 300 and region left 250, it is -min(50, 80) = -50.
			range.maxDeltaLeft = -Math.Min(Me.Rect.Right - rcRowColIntersection.Left, Me.Rect.Width - minExtent)
		Else
			range.maxDeltaLeft = 0
		End If

		' A maxExtent of zero means no upper limit, so the drag may reach the right edge of
		' the desktop work area instead.
		If maxExtent > 0 Then
			If rcRowColIntersection.Right > Me.Rect.Right Then
				Dim preFixed As Integer = -1
				Dim rowSelectorExtent As Integer = 0

				preFixed = Me.Header.VisiblePosition
				' At visible position 0 in a band with row selectors, the row-selector extent
				' is left out of the width checked against maxExtent. For maxExtent 200, width
				' 130 and selectors 30, growth is limited to 100 (or less near the region
				' edge).
				If preFixed = 0 AndAlso Me.Header.Band.HasRowSelectors Then
					rowSelectorExtent = Me.Header.Band.RowSelectorExtent
				End If
				range.maxDeltaRight = rcRowColIntersection.Right - Me.Rect.Right
				If maxExtent > 0 Then
					range.maxDeltaRight = Math.Min(rcRowColIntersection.Right - Me.Rect.Right, maxExtent - (Me.Rect.Width - rowSelectorExtent))
				End If
			Else
				range.maxDeltaRight = 0
			End If
		Else
			' A zero-width rect at the header's right edge picks the screen whose work area
			' applies.
			Dim r As Rectangle = New Rectangle(Me.Rect.Right - 1, Me.Rect.Top - 1, 0, 1)
			Dim deskTopWorkArea As Rectangle = UIElement.GetDeskTopWorkArea(r)

			range.maxDeltaRight = deskTopWorkArea.Right - Me.Rect.Right

		End If

		' unless we need to differentiate between data area and labels
		' within our group, always give the entire depth of the largest
		' grouping region
		range.leftRightAdjustmentBar.Y = rcDataArea.Top
		range.leftRightAdjustmentBar.Height = rcDataArea.Height
	End Sub
#End Region

#Region "SupportsLeftRightAdjustmentsFromPoint"
	Public Overrides Function SupportsLeftRightAdjustmentsFromPoint(ByVal point As Point) As Boolean
		If Not MyBase.SupportsLeftRightAdjustmentsFromPoint(point) Then
			Return False
		End If

		If Not Me.Adjustable Then
			Return False
		End If

		Dim hitRect As Rectangle = Me.Rect
		' The sizing zone begins two pixels left of the right edge. Points further left never
		' start a resize.
		hitRect.X = hitRect.Right - 2 : hitRect.Width += 1
		If Not hitRect.Contains(point) Then
			Return False
		End If

		Dim minExtent As Integer = 0
		Dim maxExtent As Integer = 0

		Me.Header.GetExtentLimits(minExtent, maxExtent)

		' A header with a fixed size (min = max) that is already at or below that size offers
		' no resize.
		If minExtent = maxExtent Then
			If Me.Rect.Width <= minExtent Then Return False
		End If

		Return True
	End Function

	Private ReadOnly Property SupportsAutoSizing() As Boolean
		Get
			' Auto-sizing is supported for column headers and card labels,
			' not for band headers.
			'
			If Not (TypeOf Me.Header Is ColumnHeader) Then Return False

			' Auto-size by double-click is off in card view and at design time.
			Return Me.Adjustable AndAlso Not Me.Header.Band.CardView AndAlso Not Me.Header.Band.Layout.Grid.DesignMode

		End Get
	End Property
#End Region ' AdjustableUIElement Methods

#Region " DoubleClick "

	' Handle auto-adust functionality.
	'
	Protected Overrides Sub OnDoubleClick(ByVal adjustableArea As Boolean)
		MyBase.OnDoubleClick(adjustableArea)

		' Double-clicking the sizing zone auto-sizes the column, after the base handler runs.
		If adjustableArea AndAlso Me.SupportsAutoSizing Then
			Me.Header.Column.PerformAutoResize()
		End If
	End Sub

#End Region ' DoubleClick

#End Region ' AdjustableUIElement


#Region " OnMouseMove, OnCaptureAborted, OnMouseUp "

	Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
		Dim mousePoint As Point = New Point(e.X, e.Y)

		Dim grid As UltraGrid = Nothing

		If Not Nothing Is Header AndAlso Not Nothing Is Header.Band.Layout Then
			grid = TryCast(Header.Band.Layout.Grid, UltraGrid)
		End If

		' While dragging, the base mouse-move never runs. The grid may scroll sideways near
		' its edges, and the drag effect always tracks the pointer.
		If Not Nothing Is grid AndAlso m_bDrag Then
			Dim selectMgr As ISelectionManager = grid

			If Not Nothing Is selectMgr Then
				Dim deltaToScroll As Integer = 200

				' Call the DoesDragNeedScrollHorizontal to do the standard bounds checking, etc.
				'
				If selectMgr.DoesDragNeedScrollHorizontal(mousePoint, deltaToScroll) Then
					' If DoesDragNeedScrollHorizontal returns true then scroll one column to the right/left.
					'
					selectMgr.DoDragScrollHorizontal(deltaToScroll)
				End If
			End If

			grid.DragEffect.OnMouseDragOrNavKeyDown(mousePoint)
			Return
		ElseIf m_bMouseCapturedGrouping Then
			Dim changeX As Integer = mousePoint.X - m_mouseDownPosition.X
			Dim changeY As Integer = mousePoint.Y - m_mouseDownPosition.Y
			' Dragging starts only once the pointer is more than 4 pixels (straight-line
			' distance) from the mouse-down point. A move of (3, 3) gives 4.24 and starts a
			' drag; (2, 3) gives 3.6 and does not.
			Dim length As Double = System.Math.Sqrt(changeX * changeX + changeY * changeY)

			If length > 4 Then
				Dim clickAction As HeaderClickAction = Me.Header.Band.HeaderClickActionResolved

				If Not grid Is Nothing AndAlso DirectCast(Me.Header, ISelectableItem).IsDraggable Then
					' Only the sort click actions hand a moved press over to dragging. The
					' click flag is cleared here even if CanStartDrag or BeginDragGroup then
					' refuses, so a refused drag does not also sort on mouse-up.
					If clickAction = HeaderClickAction.SortMulti OrElse clickAction = HeaderClickAction.SortSingle Then
						' set a flag that we don't need to perform an action onClick
						m_bPerformOnClick = False

						Dim dragAllowed As Boolean = False
						If TypeOf Me.Header Is ColumnHeader Then
							Dim tempColumnHeader As ColumnHeader = DirectCast(Me.Header, ColumnHeader)
							dragAllowed = tempColumnHeader.CanStartDrag()

						ElseIf TypeOf Me.Header Is GroupHeader Then
							Dim tempGroupHeader As GroupHeader = DirectCast(Me.Header, GroupHeader)
							dragAllowed = tempGroupHeader.BeginDragGroup()
						End If

						If (dragAllowed) Then
							grid.DragEffect.OnMouseDragOrNavKeyDown(mousePoint)

							' Switch from the pressed state to drag mode, so later moves take
							' the drag branch above and skip the base handler.
							m_bMouseCapturedGrouping = False

							m_bDrag = True

							If Not Me.IsDrawing Then
								Me.Invalidate()
							End If

							Return
						End If
					End If
				End If
			End If
		End If

		MyBase.OnMouseMove(e)
	End Sub

	Protected Overrides Sub OnCaptureAborted()
		Dim grid As UltraGrid = Nothing

		If Not Nothing Is Header AndAlso Not Nothing Is Header.Band.Layout Then
			grid = TryCast(Header.Band.Layout.Grid, UltraGrid)
		End If

		m_bMouseCapturedGrouping = False

		If m_bDrag AndAlso Not Nothing Is grid Then
			m_bDrag = False
			m_bPerformOnClick = False
			Dim selectMgr As ISelectionManager = grid
			' Same teardown as mouse-up, except for the argument passed to OnDragEnd.
			selectMgr.OnDragEnd(True)

			If Not Me.IsDrawing Then
				Me.Invalidate()
			End If
		Else
			MyBase.OnCaptureAborted()
		End If
	End Sub

	Protected Overrides Function OnMouseUp(ByVal e As MouseEventArgs) As Boolean
		Dim grid As UltraGrid = Nothing

		If Not Nothing Is Header AndAlso Not Nothing Is Header.Band.Layout Then
			grid = TryCast(Header.Band.Layout.Grid, UltraGrid)
		End If

		m_bMouseCapturedGrouping = False

		If m_bDrag AndAlso Not Nothing Is grid Then
			m_bDrag = False
			m_bPerformOnClick = False
			Dim selectMgr As ISelectionManager = grid
			selectMgr.OnDragEnd(False)
			If Not Me.IsDrawing Then
				Me.Invalidate()
			End If
			Return True
		Else
			' turn off the flag indicating that we need to perform an onClick
			' type action
			If m_bPerformOnClick Then
				m_bPerformOnClick = False
				Dim column As ColumnHeader = TryCast(Header, ColumnHeader)

				If column IsNot Nothing Then

					column.Column.HandleHeaderClick()
					Me.Invalidate()
				End If
			End If
			Return MyBase.OnMouseUp(e)
		End If


	End Function

#End Region ' OnMouseMove, OnCaptureAborted, OnMouseUp


#Region "RequiresSeparator"
	Protected Overrides ReadOnly Property RequiresSeparator() As Boolean
		Get
			' Band headers get no separator, no theme mouse tracking, and a fixed header
			' state.
			If TypeOf Header Is BandHeader Then
				Return False
			End If
			Return True
		End Get
	End Property

#End Region ' RequiresSeparator


#Region "ActiveThemeMouseTracking"
	Protected Overrides ReadOnly Property ActiveThemeMouseTracking() As Boolean
		Get
			Return Not (TypeOf Header Is BandHeader)
		End Get
	End Property
#End Region

#Region " HeaderState "
	Protected Overrides ReadOnly Property HeaderState() As UIElementButtonState
		Get
			' Determines how to paint the header background.
			'
			If TypeOf Header Is BandHeader Then
				Return CType(0, UIElementButtonState)
			End If

			' Selected or captured takes precedence over any hot-tracking state.
			If Header.Selected OrElse MyBase.HasCapture Then
				Return CType(3, UIElementButtonState)
			End If

			' If another control captured the mouse then don't indicate hot tracking.
			If Me.Control.Capture Then
				Return CType(0, UIElementButtonState)
			End If

			' The grid is obtained from the band's layout property since the
			' control may not be a grid.
			'
			Dim grid As UltraGridBase = Nothing
			If Not Nothing Is Header AndAlso Not Nothing Is Header.Band Then
				If Not Nothing Is Header.Band.Layout Then
					grid = Header.Band.Layout.Grid
				End If
			End If

			' There is no hot-tracking at design time or when no grid can be found.
			If Nothing Is grid OrElse grid.DesignMode Then
				Return CType(0, UIElementButtonState)
			End If

			' State is queried outside mouse events, so the current screen position is
			' converted to client coordinates before the hit test.
			Dim pos As Point = System.Windows.Forms.Control.MousePosition

			pos = Me.Control.PointToClient(pos)

			If Me.Contains(pos) Then
				Return CType(2, UIElementButtonState)
			End If



			Return CType(0, UIElementButtonState)
		End Get
	End Property
#End Region ' HeaderState


#Region "Private Vars"


	' flag that determines whether or not the user clicked the mouse
	' down on this element or if the user clicked and dragged the
	' mouse so that the mouse was captured ( for selection ),
	'
	Private m_bMouseCapturedGrouping As Boolean = False

	' this is used to determine whether or not an action needs to
	' be performed after the user has clicked the mouse up while
	' the mouse had been captured
	'
	Private m_bPerformOnClick As Boolean = False

	Private m_mouseDownPosition As Point = Point.Empty

	Private m_bDrag As Boolean = False

#End Region ' Private Vars

End Class

#End Region ' HeaderUIElement class

''' <summary>
''' Card-view label: never resizable and never theme-drawn. Its children are laid out swap,
''' filter, then sort, with no summaries button.
''' </summary>
Public Class CardLabelUIElement
	Inherits HeaderUIElement


	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' Always reports no theme drawing for card labels.
	''' </summary>
	Protected Overrides Function DrawTheme(ByRef drawParams As UIElementDrawParams) As Boolean
		Return False
	End Function

	Public Overrides Function GetContext(ByVal [type] As Type, ByVal checkParentElementContexts As Boolean) As Object
		If Not [type] Is Nothing Then
			If GetType(HeaderBase) Is [type] OrElse [type].IsSubclassOf(GetType(HeaderBase)) Then
				If Not Me.PrimaryContext Is Nothing Then
					If Me.PrimaryContext.GetType() Is [type] OrElse Me.PrimaryContext.GetType().IsSubclassOf([type]) Then
						Return Me.PrimaryContext
					End If
				End If
			End If
		End If

		Return MyBase.GetContext([type], checkParentElementContexts)
	End Function

	' get the band associated with this element
	'
	Friend ReadOnly Property Band() As UltraGridBand
		Get
			' Nothing when the label is not inside a card area.
			Dim cardAreaElem As CardAreaUIElement = TryCast(Me.GetAncestor(GetType(CardAreaUIElement)), CardAreaUIElement)
			If Not cardAreaElem Is Nothing Then
				Return cardAreaElem.Band
			End If

			Return Nothing
		End Get
	End Property

#Region "SupportsLeftRightAdjustmentsFromPoint"
	Public Overrides Function SupportsLeftRightAdjustmentsFromPoint(ByVal point As Point) As Boolean
		' Card labels can never be resized.
		Return False
	End Function
#End Region

#Region "PositionChildElements"
	Protected Overrides Sub PositionChildElements()
		' get our text rect inside borders, which takes into account
		' any extra padding.
		'
		Dim textRect As Rectangle = Me.RectInsideBorders

		' Keep the old children aside for reuse. Any element not extracted from it below is
		' not added back.
		Dim existingElements As UIElementsCollection = Me.ChildElements

		Me.childElementsCollection = Nothing

		Dim appearance As AppearanceData = New AppearanceData
		Dim appearanceFlags As AppearancePropFlags = CType(448L, AppearancePropFlags)
		Me.InitAppearance(appearance, appearanceFlags)

		If Not appearance.Image Is Nothing Then
			' check to see if we already have one
			Dim labelImage As Image = appearance.GetImage(DirectCast(Me.Control, UltraGridBase).ImageList)
			If Not labelImage Is Nothing Then
				Dim pictureElement As ImageUIElement = DirectCast(UIElement.ExtractExistingElement(existingElements, GetType(ImageUIElement), True), ImageUIElement)

				If pictureElement Is Nothing Then
					' create one 
					pictureElement = New ImageUIElement(Me, labelImage)
				Else
					' set the image property
					pictureElement.Image = labelImage
				End If

				' set the scaled property
				pictureElement.Scaled = True

				' ok, figure out the rect that the image needs to occupy
				Dim sizeImage As System.Drawing.Size = labelImage.Size

				' Fit the image against the full inside-border rect, not the text rect as the
				' column header does.
				If Me.RectInsideBorders.Height > 2 Then

					If sizeImage.Height > Me.RectInsideBorders.Height - 2 Then
						sizeImage.Width = CInt(Fix(sizeImage.Width * ((Me.RectInsideBorders.Height - 2) / CDbl(sizeImage.Height))))
						sizeImage.Height = Me.RectInsideBorders.Height - 2
					End If
				End If

				If Me.RectInsideBorders.Width > 2 Then

					If sizeImage.Width > Me.RectInsideBorders.Width - 2 Then
						sizeImage.Width = Me.RectInsideBorders.Width - 2
					End If
				End If

				Dim imageRect As Rectangle = Me.RectInsideBorders
				imageRect.Width = sizeImage.Width
				imageRect.Height = sizeImage.Height

				' adjust to the proper vertical and horizontal alignment
				DrawUtility.AdjustHAlign(appearance.ImageHAlign, imageRect, Me.RectInsideBorders)
				DrawUtility.AdjustVAlign(appearance.ImageVAlign, imageRect, Me.RectInsideBorders)

				If imageRect.Top = Me.RectInsideBorders.Top Then
					imageRect.Y += 1
				ElseIf imageRect.Bottom = Me.RectInsideBorders.Bottom Then
					imageRect.Y -= 1
				End If

				' set the rect
				pictureElement.Rect = imageRect

				' add it to our child elements collection
				Me.ChildElements.Add(pictureElement)

				Select Case appearance.ImageHAlign
					Case HAlign.Right
						imageRect.X -= 1

						' we don't want the text to appear immeidately
						' after the image
						textRect.Width -= imageRect.Width + 1
					Case HAlign.Center
					Case Else
						' we don't want the text to appear immeidately
						' after the image
						imageRect.X += 1

						textRect.Width -= imageRect.Width + 1

						textRect.X += imageRect.Width + 1
				End Select
			End If
		End If

		' need swapping button?
		If Me.Header.AllowSwapping Then
			' create swap button elem if needed
			Dim swapRect As Rectangle = textRect
			swapRect.X = textRect.Right - 10
			swapRect.Width = SwapButtonUIElement.ButtonSize
			textRect.Width = swapRect.Left - textRect.Left

			Dim swapButton As SwapButtonUIElement = _
				DirectCast(UIElement.ExtractExistingElement(existingElements, _
				GetType(SwapButtonUIElement), True), SwapButtonUIElement)

			If swapButton Is Nothing Then
				swapButton = New SwapButtonUIElement(Me)
			End If

			swapButton.Rect = swapRect
			Me.ChildElements.Add(swapButton)
		End If

		If Me.Header.AllowRowFiltering Then
			' create filter elem if needed
			Dim filterElem As FilterDropDownButtonUIElement = Nothing

			filterElem = DirectCast(UIElement.ExtractExistingElement(existingElements, GetType(FilterDropDownButtonUIElement), True), FilterDropDownButtonUIElement)

			If filterElem Is Nothing Then
				filterElem = New FilterDropDownButtonUIElement(Me)
			End If

			Dim filterRect As Rectangle = textRect


			filterRect.X = textRect.Right - FilterDropDownButtonUIElement.DefaultButtonSize
			filterRect.Width = FilterDropDownButtonUIElement.DefaultButtonSize

			textRect.Width -= FilterDropDownButtonUIElement.DefaultButtonSize


			filterElem.Rect = filterRect

			Me.ChildElements.Add(filterElem)

		End If


		' need sort indicator?
		Select Case Me.Header.SortIndicator
			' Unlike the column header, there is no 40-pixel minimum width for the sort
			' indicator.
			Case SortIndicator.Ascending, SortIndicator.Descending
				' create sort indicator elem if needed
				Dim sortRect As Rectangle = textRect
				sortRect.X = textRect.Right - 10
				sortRect.Width = 9
				textRect.Width = sortRect.Left - textRect.Left

				Dim sortElem As SortIndicatorUIElement = _
				 DirectCast(UIElement.ExtractExistingElement(existingElements, _
				 GetType(SortIndicatorUIElement), True), SortIndicatorUIElement)

				If sortElem Is Nothing Then
					sortElem = New SortIndicatorUIElement( _
					 Me, Me.Header.SortIndicator = SortIndicator.Ascending)
				Else
					' Reinitialize the existing sort indicator instead of creating a new one.
					' 
					sortElem.SetAscending(Me.Header.SortIndicator = SortIndicator.Ascending)
				End If

				' set its rect
				sortElem.Rect = sortRect

				' add it to our child elements collection
				Me.ChildElements.Add(sortElem)
		End Select

		' The elements currently exiting in the collection are the ones we want to use
		Dim textElem As TextUIElement = DirectCast(UIElement.ExtractExistingElement(existingElements, GetType(TextUIElement), True), TextUIElement)

		If textElem Is Nothing Then

			' create a new one 
			textElem = New TextUIElement(Me, DirectCast(Me.PrimaryContext, HeaderBase).Caption)
		Else
			' reset setttings
			textElem.TextHAlign = HAlign.Default
			textElem.TextVAlign = VAlign.Default
			textElem.Text = DirectCast(Me.PrimaryContext, HeaderBase).Caption.Trim()
		End If

		' set the text rect
		textElem.Rect = textRect
		' add the textElem to our child elements collection
		Me.ChildElements.Add(textElem)
	End Sub

#End Region

End Class
