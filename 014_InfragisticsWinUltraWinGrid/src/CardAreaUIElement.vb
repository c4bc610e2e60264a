' Displays one rows collection of a grid band as cards arranged in columns, scrolls those columns
' horizontally and lets the user drag the bottom border to change the area's height.
' BindToRowCollection must run first, because it sets the band and the bound collection that
' nearly every other member reads. The first displayed row is held in m_firstRow and mirrored in
' Rows.FirstVisibleCard, and several getters and methods rewrite both. Styles other than
' VariableHeight and Compressed lay cards out by arithmetic on a fixed number of cards per column.
' The other two styles pack columns by walking rows and subtracting card heights from the
' available height. Layout, navigation, scroll-bar state and PositionCards all share these
' column-counting rules.
#Region "Using directives"
Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics.Win

#End Region ' Using directives

Public Class CardAreaUIElement
	Inherits AdjustableUIElement

	''' <summary>
	''' Creates an element that is not yet bound, so m_band and PrimaryContext stay Nothing until
	''' BindToRowCollection runs; Rows, Band and the layout members must not be read before then.
	''' </summary>
	Friend Sub New(ByVal parent As UIElement)
		MyBase.New(parent, False, True)
	End Sub

	' Accepts a param for the first row to display.
	'
	Public Sub New(ByVal parent As UIElement, ByVal firstRow As UltraGridRow)
		Me.New(parent)

		Me.BindToRowCollection(firstRow)
	End Sub

	''' <summary>
	''' The border drawn around the whole card area comes from the band's resolved card-area border
	''' style, and all four sides are drawn.
	''' </summary>
	Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
		Get
			Return Me.Band.BorderStyleCardAreaResolved
		End Get
	End Property

	Public Overrides ReadOnly Property BorderSides() As Border3DSide
		Get
			Return Border3DSide.All
		End Get
	End Property

	''' <summary>
	''' Only a vertical drag of the bottom border is offered. For example, a 120 pixel tall area
	''' gets maxDeltaUp of -119 so that at least one pixel of height remains. The downward limit
	''' stops at the bottom of the enclosing row/column region, or at the parent's bottom when there
	''' is no such region.
	''' </summary>
	Public Overrides Sub GetAdjustmentRange(ByVal point As Point, ByRef range As UIElementAdjustmentRangeParams)
		' We support only highlighting the bottom border that lets
		' the user adjust the height of the card area.
		'
		range = New UIElementAdjustmentRangeParams

		If Me.SupportsUpDownAdjustmentsFromPoint(point) Then
			range.maxDeltaUp = -(Me.Rect.Height - 1)

			Dim rowColRegElem As RowColRegionIntersectionUIElement = TryCast(Me.GetAncestor(GetType(RowColRegionIntersectionUIElement)), RowColRegionIntersectionUIElement)
			If rowColRegElem IsNot Nothing Then
				range.maxDeltaDown = rowColRegElem.Rect.Bottom - Me.Rect.Bottom
			Else
				range.maxDeltaDown = Me.Parent.Rect.Bottom - Me.Rect.Bottom
			End If

			' The adjustment bar is a zero-height line spanning the parent's full width, placed at
			' the area's current bottom edge.
			range.upDownAdjustmentBar.Width = Me.Parent.Rect.Width
			range.upDownAdjustmentBar.Height = 0
			range.upDownAdjustmentBar.Offset(Me.Parent.Rect.Left, Me.Rect.Bottom)
		End If

	End Sub

	''' <summary>
	''' The band resolves the appearance, and the element's own type is passed so the band can tell
	''' which kind of element is asking.
	''' </summary>
	Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
		' Pass in this element's Type along with the requested properties.
		Dim mergeRequest As New AppearanceMergeRequest(Me.GetType(), requestedProps)
		Me.Band.InitAppearance(appearance, mergeRequest)
	End Sub

	''' <summary>
	''' Unhooks the same cached delegate instances that were added, so the scroll bar and the rows
	''' collection stop calling back into this disposed element.
	''' </summary>
	Protected Overrides Sub OnDispose()
		If Me._scrollBarInfo IsNot Nothing Then
			RemoveHandler Me._scrollBarInfo.Scroll, Me.ScrollHandler
			RemoveHandler Me._scrollBarInfo.ValueChanged, Me.ScrollValueChangedHandler
			Me._scrollBarInfo.Dispose()
			Me._scrollBarInfo = Nothing
		End If

		' Remove the PropertyChanged handler from the RowsCollection
		If Me.PrimaryContext IsNot Nothing Then
			RemoveHandler CType(CType(Me.PrimaryContext, RowsCollection), Infragistics.Shared.SubObjectBase).SubObjectPropChanged, Me.SubObjectPropChangeHandler
		End If

		MyBase.OnDispose()
	End Sub

	''' <summary>
	''' Records the height when the drag starts; OnNewDeltaY adds each cumulative delta to this
	''' value rather than to the changing current height. Any cell in edit mode is ended before the
	''' layout changes.
	''' </summary>
	Protected Overrides Sub OnElementAdjustmentStart(ByVal isUpDownAdjustment As Boolean, ByVal initialUpDownAdjustmentPointInBottomBorder As Boolean, ByVal isLeftRightAdjustment As Boolean, ByVal initialLeftRightAdjustmentPointInRightBorder As Boolean)
		Me.m_lastDeltaY = 0

		Me.m_lastValue = Me.Rect.Height

		If Me.Band.Layout.ActiveCell IsNot Nothing Then
			Me.Band.Layout.ActiveCell.ExitEditMode()
		End If
	End Sub

	''' <summary>
	''' For VariableHeight, the rows are regenerated only after the drag moves at least one label
	''' height from the last regeneration. For example, with an 18 pixel label height, a 10 pixel
	''' move is ignored. The new height is the starting height plus the delta, and a second
	''' regeneration runs only when the stored CardAreaHeight actually differs from its previous
	''' value.
	''' </summary>
	Protected Overrides Sub OnNewDeltaY(ByVal newDeltaY As Integer)
		MyBase.OnNewDeltaY(newDeltaY)

		If Me.VariableHeight Then
			' Perform the variable row height handling only if the height
			' has changed by at least a label height's worth of pixels.
			'
			If Math.Abs(Me.m_lastDeltaY - newDeltaY) < Me.Band.CardLabelHeightDefault Then
				Return
			End If

			Me.VariableRowHeightUIHandler()

			Me.m_lastDeltaY = newDeltaY
		End If

		Dim newValue As Integer = Me.m_lastValue + newDeltaY
		Dim height As Integer = Me.Rows.CardAreaHeight

		Me.Rows.CardAreaHeight = newValue

		If Me.Rows.CardAreaHeight <> height Then
			Me.VariableRowHeightUIHandler()
		End If
	End Sub

	''' <summary>
	''' Band 0 without group-by sort columns cannot be resized. VariableHeight can always be
	''' resized. Other styles need more than one card row allowed and at least two visible rows,
	''' because otherwise a taller area would show nothing more.
	''' </summary>
	Protected Overrides ReadOnly Property SupportsUpDownAdjustmentsFromBottomBorder() As Boolean
		Get
			If Me.Band.Index = 0 AndAlso Not Me.Band.HasGroupBySortColumns Then
				Return False
			End If

			If Me.VariableHeight Then
				Return True
			End If

			If Me.Band.CardSettings.MaxCardAreaRows = 1 Then
				Return False
			End If

			If Me.Rows.VisibleRowCount < 2 Then
				Return False
			End If

			Return True
		End Get
	End Property

	' Rows collection we are displaying.
	'
	Public ReadOnly Property Rows() As RowsCollection
		Get
			' The rows collection is the element's PrimaryContext, which BindToRowCollection sets.
			Return TryCast(Me.PrimaryContext, RowsCollection)
		End Get
	End Property

	Private m_origParentSize As Size

	Friend ReadOnly Property AutoFit() As Boolean
		Get
			Return Me.Band.CardSettings.AutoFit
		End Get
	End Property

	Friend ReadOnly Property Band() As UltraGridBand
		Get
			Return Me.m_band
		End Get
	End Property

	Friend ReadOnly Property CardCaptionHeight() As Integer
		Get
			Return Me.Band.CardCaptionHeight
		End Get
	End Property

	Friend ReadOnly Property CardHeight() As Integer
		Get
			Return Me.Band.CardHeight
		End Get
	End Property

	Friend ReadOnly Property CardSpacing() As Integer
		Get
			Return Me.Band.CardSpacingResolved
		End Get
	End Property

	''' <summary>
	''' With AutoFit, the cards share the available width evenly after the spacing gaps are removed.
	''' For example, 620 pixels, 3 columns and 10 pixel spacing give (620 - 2*10) \ 3 = 200. Without
	''' AutoFit, the band's resolved card width is used.
	''' </summary>
	Friend ReadOnly Property CardWidth() As Integer
		Get

			If Not Me.AutoFit Then
				Return Me.Band.CardWidthResolved
			End If

			Dim width As Integer = Me.WidthAvailableForCards

			' remove any width taken up by the spacing between cards
			width -= (Me.TotalColsInCardArea - 1) * Me.Band.CardSpacingHorizontal

			' divide this by the total cols to get the new width.
			Return width \ Me.TotalColsInCardArea
		End Get
	End Property

	''' <summary>
	''' Created on first access through ScrollBarInfo and released in OnDispose.
	''' </summary>
	Friend _scrollBarInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo = Nothing
	''' <summary>
	''' Delta at the last VariableHeight regeneration during a drag, reset to 0 when each drag
	''' starts.
	''' </summary>
	Private m_lastDeltaY As Integer = 0
	''' <summary>
	''' Area height captured when the drag started, the base for every new height computed while
	''' dragging.
	''' </summary>
	Private m_lastValue As Integer = 0

	''' <summary>
	''' Returns the cached first row while it is still visible. Otherwise FirstVisibleRowIndex runs
	''' for its side effect of choosing a replacement, and Nothing comes back only when no visible
	''' row exists.
	''' </summary>
	Friend ReadOnly Property FirstVisibleRow() As UltraGridRow
		Get
			If m_firstRow IsNot Nothing AndAlso m_firstRow.VisibleIndex > -1 Then
				Return m_firstRow
			Else
				' If FirstVisibleRowIndex is less than zero, then return Nothing.
				'
				If Me.FirstVisibleRowIndex < 0 Then
					Return Nothing
				End If
			End If

			Return m_firstRow
		End Get
	End Property ' FirstVisibleRow

	''' <summary>
	''' First row shown in the area, kept in step with Rows.FirstVisibleCard.
	''' </summary>
	Private m_firstRow As UltraGridRow = Nothing
	Private m_band As UltraGridBand = Nothing
	''' <summary>
	''' True while a scroll is in progress (from the first Scroll event until EndScroll); it stops
	''' the Compressed branch of UpdateScrollBar from resetting the scroll bar during the drag.
	''' </summary>
	Private m_inOnScroll As Boolean = False
	''' <summary>
	''' The three handler fields cache delegates so that RemoveHandler receives the very instances
	''' passed to AddHandler.
	''' </summary>
	Private m_scrollHandler As ScrollEventHandler = Nothing
	Private m_scrollValueChangedHandler As EventHandler = Nothing
	Private m_onSubObjectPropChanged As Infragistics.Shared.SubObjectPropChangeEventHandler = Nothing

	''' <summary>
	''' If the cached first row has become hidden, a replacement is chosen: the next visible row,
	''' then the previous one, then the collection's first visible row. The replacement is written
	''' back to m_firstRow and Rows.FirstVisibleCard, so reading this property can change state. It
	''' returns -1 when no visible row is found.
	''' </summary>
	Friend ReadOnly Property FirstVisibleRowIndex() As Integer
		Get
			If Me.m_firstRow IsNot Nothing AndAlso Me.m_firstRow.VisibleIndex > -1 Then
				Return Me.m_firstRow.VisibleIndex
			End If

			Dim row As UltraGridRow = Nothing

			If Me.m_firstRow Is Nothing Then
				row = Me.Rows.GetFirstVisibleRow()
			Else
				' A negative Index is handled by falling back to the collection's first visible
				' row instead of searching next to the old row.
				If Me.m_firstRow.Index < 0 Then
					row = Me.Rows.GetFirstVisibleRow()
				Else
					' Check the next row first, then the previous row if it's not there.
					'
					row = Me.Rows.GetRowAtVisibleIndexOffset(Me.m_firstRow, +1)

					If row Is Nothing Then
						row = Me.Rows.GetRowAtVisibleIndexOffset(Me.m_firstRow, -1)

						If row Is Nothing Then
							row = Me.Rows.GetFirstVisibleRow()
						End If
					End If
				End If
			End If

			If row Is Nothing Then
				Return -1
			Else
				Me.m_firstRow = row
				Me.Rows.FirstVisibleCard = row
				Return row.VisibleIndex
			End If
		End Get
	End Property

	' Whether card has a fixed height.
	'
	Friend ReadOnly Property FixedHeight() As Boolean
		Get
			' True for every style except VariableHeight and Compressed; those styles use the
			' arithmetic layout paths throughout this class.
			Return CardStyle.VariableHeight <> Me.Band.CardSettings.Style AndAlso CardStyle.Compressed <> Me.Band.CardSettings.Style
		End Get
	End Property

	Friend ReadOnly Property Grid() As UltraGrid
		Get
			Return CType(Me.Control, UltraGrid)
		End Get
	End Property

	''' <summary>
	''' Height left for cards after the band removes the vertical margins from the area's height;
	''' each packing walk starts each column with this budget.
	''' </summary>
	Friend ReadOnly Property HeightAvailableForCards() As Integer
		Get
			Return Me.Band.CardVertAreaMarginsTotal(Me.Rect.Height)
		End Get
	End Property

	Friend ReadOnly Property LabelWidth() As Integer
		Get
			Return Me.Band.CardLabelWidthResolved
		End Get
	End Property

	Friend ReadOnly Property MergedLabels() As Boolean
		Get
			Return Me.Band.CardSettings.Style = CardStyle.MergedLabels
		End Get
	End Property

	' Save the original size of the parent in case of auto fit.
	'
	Friend ReadOnly Property OrigParentSize() As System.Drawing.Size
		Get
			Return Me.m_origParentSize
		End Get
	End Property

	''' <summary>
	''' Created lazily as a horizontal scroll bar for the grid; it takes the layout's
	''' priority-scrolling setting when created and is hooked to OnScroll and OnScrollValueChanged.
	''' </summary>
	Friend ReadOnly Property ScrollBarInfo() As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo
		Get
			If Me._scrollBarInfo Is Nothing Then
				Me._scrollBarInfo = New Infragistics.Win.UltraWinScrollBar.ScrollBarInfo(Me.Grid, Orientation.Horizontal, Me.Grid.DisplayLayout.Appearances)
				AddHandler Me._scrollBarInfo.Scroll, Me.ScrollHandler
				AddHandler Me._scrollBarInfo.ValueChanged, Me.ScrollValueChangedHandler

				Me._scrollBarInfo.PriorityScrolling = Me.Grid.DisplayLayout.PriorityScrolling
			End If

			Return Me._scrollBarInfo
		End Get
	End Property

	''' <summary>
	''' In fixed-height styles, the column count is the number of visible rows divided by cards per
	''' column, rounded up, and capped by how many columns fit the width. For example, 10 rows at 3
	''' per column need 4 columns, and if only 3 fit, 3 is returned. In other styles, GetColumnCount
	''' packs columns and may also move the first row back.
	''' </summary>
	Friend ReadOnly Property TotalColsInCardArea() As Integer
		Get
			If Me.FixedHeight Then
				Dim cols As Integer = Me.Rows.VisibleRowCount \ Me.TotalRowsInCardArea

				If Me.Rows.VisibleRowCount Mod Me.TotalRowsInCardArea <> 0 Then
					cols += 1
				End If

				Dim maxCols As Integer = Me.Band.CardAreaColsForWidth(Me.Rect.Width)

				Return Math.Min(maxCols, cols)
			End If

			Return Me.GetColumnCount(Me.FirstVisibleRow, Me.Band.CardAreaColsForWidth(Me.Rect.Width))
		End Get
	End Property

	Friend ReadOnly Property TotalRowsInCardArea() As Integer
		Get
			Return Me.Rows.ClampVisibleCards(Me.Rect.Height)
		End Get
	End Property

	Friend ReadOnly Property TotalVisibleCards() As Integer
		Get
			If Me.FixedHeight Then
				' In fixed-height styles, the count is the full grid of slots, limited by the rows
				' that remain from the first visible one. For example, first index 8 of 10 rows
				' with a 3 by 2 grid gives Min(2, 6) = 2.
				Return Math.Min(Me.Rows.VisibleRowCount - Me.FirstVisibleRowIndex, Me.TotalRowsInCardArea * Me.TotalColsInCardArea)
			End If

			Return Me.CountVisibleCards(Me.TotalColsInCardArea)
		End Get
	End Property

	Friend ReadOnly Property VariableHeight() As Boolean
		Get
			Return Me.Band.CardSettings.Style = CardStyle.VariableHeight
		End Get
	End Property

	Friend ReadOnly Property WidthAvailableForCards() As Integer
		Get
			Return Me.Band.CardHorzAreaMarginsTotal(Me.Rect.Width)
		End Get
	End Property

	' Returns the width the card area needs to fit its cards within the given width.
	'
	Friend Function GetFittedWidth(ByVal width As Integer) As Integer
		If Me.AutoFit Then
			Return width
		End If

		Dim maxCols As Integer = (width - Me.Band.CardMergedLabelAreaWidth - 2 * Me.Band.CardAreaMarginsResolved) \ Me.Band.CardWidthResolved

		If Me.Band.CardSettings.MaxCardAreaCols > 0 Then
			maxCols = Math.Min(Me.Band.CardSettings.MaxCardAreaCols, maxCols)
		End If

		Dim cols As Integer = Me.GetColumnCount(Me.FirstVisibleRow, maxCols)
		cols = Math.Max(cols, 1)

		Dim fittedWidth As Integer = Me.Band.CardAreaWidthForCols(cols)

		While fittedWidth > width AndAlso cols > 1
			cols -= 1
			fittedWidth = Me.Band.CardAreaWidthForCols(cols)
		End While

		Return fittedWidth
	End Function

	' Returns whether the point is outside the card area horizontally and
	' if so, the auto scroll interval depending on the distance.
	'
	Friend Function GetAutoScrollInterval(ByVal point As Point, ByRef interval As Integer) As Boolean
		Dim cardRect As Rectangle = Me.RectInsideBorders
		Dim labelAreaWidth As Integer = Me.Band.CardMergedLabelAreaWidth

		If labelAreaWidth > 0 Then
			cardRect.Width -= labelAreaWidth
			cardRect.X += labelAreaWidth
		End If

		point.Y = cardRect.Top + 1

		If cardRect.Contains(point) Then
			Return False
		End If

		Dim distance As Integer = 0

		If point.X < cardRect.Left Then
			distance = cardRect.Left - point.X
		ElseIf cardRect.Right < point.X Then
			distance = point.X - cardRect.Right
		End If

		If distance > 100 Then
			interval = 40
		ElseIf distance > 80 Then
			interval = 65
		ElseIf distance > 60 Then
			interval = 80
		ElseIf distance > 50 Then
			interval = 100
		ElseIf distance > 40 Then
			interval = 150
		ElseIf distance > 20 Then
			interval = 200
		ElseIf distance > 10 Then
			interval = 300
		ElseIf distance > 6 Then
			interval = 400
		Else
			interval = 500
		End If

		Return True
	End Function

	' Returns the row that is the given number of card columns away from the row.
	'
	Friend Function GetRowByCardOffset(ByVal row As UltraGridRow, ByVal offset As Integer) As UltraGridRow
		' Rows from another collection are not part of this area, so there is no answer for them.
		If row.ParentCollection IsNot Me.Rows Then
			Return Nothing
		End If

		If offset = 0 Then
			Return row
		End If

		' In fixed-height styles, one card column is exactly TotalRowsInCardArea rows, so the
		' offset becomes a plain visible-index offset.
		If Me.FixedHeight Then
			Return Me.Rows.GetRowAtVisibleIndexOffset(row, offset * Me.TotalRowsInCardArea)
		End If

		' Forward steps skip whole packed columns starting at the row, and the result is the row
		' after the last skipped column. Backward steps start from the row before, pack columns
		' upward, and keep the topmost row reached in each column. A forward walk that runs past
		' the last row gives Nothing.
		Dim forward As Boolean = offset > 0
		Dim current As UltraGridRow = Nothing

		If forward Then
			current = row
		Else
			current = Me.Rows.GetRowAtVisibleIndexOffset(row, -1)
		End If

		Dim stepSize As Integer
		If forward Then
			stepSize = 1
		Else
			stepSize = -1
		End If

		Dim remaining As Integer = Math.Abs(offset)
		Dim result As UltraGridRow = Nothing

		While remaining > 0 AndAlso current IsNot Nothing
			Dim columnStart As UltraGridRow = Nothing
			Dim fits As Boolean = True
			Dim available As Integer = Me.HeightAvailableForCards
			Dim count As Integer = 0

			While fits AndAlso current IsNot Nothing
				' Packing rule shared by every walk in this class: a card that does not fit ends
				' the column unless it is the column's first card, so an oversized card still gets
				' a column of its own. The column also closes once the budget drops below 1. For
				' example, a 300 pixel budget with 100 pixel cards and 10 pixel spacing leaves
				' 190, then 80, and the third card starts a new column.
				If current.CardHeight > available AndAlso count >= 1 Then
					fits = False
					Exit While
				End If

				count += 1
				available -= current.CardHeight + Me.Band.CardSpacingVertical

				If available < 1 Then
					fits = False
				End If

				If Not forward Then
					columnStart = current
				End If

				current = Me.Rows.GetRowAtVisibleIndexOffset(current, stepSize)
			End While

			If columnStart IsNot Nothing Then
				result = columnStart
			End If

			remaining -= 1
		End While

		If forward AndAlso current IsNot Nothing Then
			Return current
		End If

		Return result
	End Function

	' Returns the first row of the card column that contains the row.
	'
	Friend Function GetCardStartRow(ByVal row As UltraGridRow) As UltraGridRow
		If row.ParentCollection IsNot Me.Rows Then
			Return Nothing
		End If

		Dim offset As Integer

		' In fixed-height styles, columns begin at multiples of TotalRowsInCardArea by visible
		' index. For example, visible index 7 with 3 per column gives offset 1, so the column
		' starts at index 6.
		If Me.FixedHeight Then
			offset = row.VisibleIndex Mod Me.TotalRowsInCardArea
			Return Me.Rows.GetRowAtVisibleIndexOffset(row, -1 * offset)
		End If

		' In the other styles, columns are packed from the current first row: forward for rows at
		' or after it, and backward from the row just before it for earlier rows. The walk stops
		' at the target row and returns the first row of the column holding it; walking backward,
		' that is the last row reached.
		Dim forward As Boolean = row.Index >= Me.m_firstRow.Index
		Dim start As UltraGridRow = Nothing

		If forward Then
			start = Me.m_firstRow
		Else
			start = Me.Rows.GetRowAtVisibleIndexOffset(Me.m_firstRow, -1)

			If start Is Nothing Then
				Return Nothing
			End If
		End If

		If start Is Nothing Then
			Return Nothing
		End If

		Dim stepSize As Integer
		If forward Then
			stepSize = 1
		Else
			stepSize = -1
		End If

		Dim current As UltraGridRow = start
		Dim found As Boolean = False

		While Not found AndAlso current IsNot Nothing
			Dim columnStart As UltraGridRow = Nothing
			Dim fits As Boolean = True
			Dim available As Integer = Me.HeightAvailableForCards
			Dim count As Integer = 0

			While Not found AndAlso fits AndAlso current IsNot Nothing
				If current.CardHeight > available AndAlso count >= 1 Then
					fits = False
					Exit While
				End If

				count += 1
				available -= current.CardHeight + Me.Band.CardSpacingVertical

				If available < 1 Then
					fits = False
				End If

				If forward Then
					If columnStart Is Nothing Then
						columnStart = current
					End If
				Else
					columnStart = current
				End If

				If current Is row Then
					found = True
					Exit While
				End If

				current = Me.Rows.GetRowAtVisibleIndexOffset(current, stepSize)
			End While

			If found Then
				Return columnStart
			End If
		End While

		Return Nothing
	End Function

	' Returns the selectable item at the point, or the one of the nearest card.
	'
	Friend Function GetSelectableItemAt(ByVal point As Point, ByVal item As Infragistics.Shared.ISelectableItem) As Infragistics.Shared.ISelectableItem
		' Returns the item of the card that contains the point. If no card contains it, the card
		' at the smallest horizontal-plus-vertical distance is used. For example, a point 5 pixels
		' left of and 3 pixels above a card is 8 away. Ties keep the earlier child, and Nothing is
		' returned only when there are no cards.
		Dim rowElement As RowUIElement
		Dim nearest As RowUIElement = Nothing
		Dim nearestDistance As Integer = 0
		Dim distance As Integer = 0

		Dim i As Integer
		For i = 0 To Me.ChildElements.Count - 1
			rowElement = TryCast(Me.ChildElements(i), RowUIElement)

			If rowElement IsNot Nothing Then
				Dim rowRect As Rectangle = rowElement.Rect

				If rowRect.Contains(point) Then
					Return rowElement.GetSelectableItemAt(point, item)
				End If

				distance = 0

				If point.X < rowRect.Left Then
					distance += rowRect.Left - point.X
				ElseIf point.X > rowRect.Right Then
					distance += point.X - rowRect.Right
				End If

				If point.Y < rowRect.Top Then
					distance += rowRect.Top - point.Y
				ElseIf point.Y > rowRect.Bottom Then
					distance += point.Y - rowRect.Bottom
				End If

				If nearest Is Nothing OrElse distance < nearestDistance Then
					nearest = rowElement
					nearestDistance = distance
				End If
			End If
		Next i

		If nearest IsNot Nothing Then
			Return nearest.GetSelectableItemAt(point, item)
		End If

		Return Nothing
	End Function

	' Returns the last row of the card column that contains the row.
	'
	Friend Function GetLastVisibleCardRow(ByVal row As UltraGridRow) As UltraGridRow
		If row.ParentCollection IsNot Me.Rows Then
			Return Nothing
		End If

		Dim startRow As UltraGridRow = Me.GetCardStartRow(row)

		' In fixed-height styles, a column starting too close to the end is cut short, so the
		' collection's last visible row is returned. For example, start index 9 with 3 per column
		' and 10 rows returns row 9.
		If Me.FixedHeight Then
			If startRow.VisibleIndex + Me.TotalRowsInCardArea > Me.Rows.VisibleRowCount Then
				Return Me.Rows.GetLastVisibleRow()
			End If

			Return Me.Rows.GetRowAtVisibleIndexOffset(startRow, Me.TotalRowsInCardArea - 1)
		End If

		' In the other styles, the same packing walk as the rest of the class runs from the
		' column's first row, and the last card that fits is kept.
		Dim current As UltraGridRow = startRow
		Dim lastRow As UltraGridRow = Nothing
		Dim fits As Boolean = True
		Dim available As Integer = Me.HeightAvailableForCards
		Dim count As Integer = 0

		While fits AndAlso current IsNot Nothing
			If current.CardHeight > available AndAlso count >= 1 Then
				fits = False
				Exit While
			End If

			count += 1
			available -= current.CardHeight + Me.Band.CardSpacingVertical

			If available < 1 Then
				fits = False
			End If

			lastRow = current

			current = Me.Rows.GetRowAtVisibleIndexOffset(current, 1)
		End While

		Return lastRow
	End Function

	' Returns the row to navigate to from the row.
	'
	Friend Function GetNavigatedRow(ByVal row As UltraGridRow, ByVal kind As SlotKind, ByVal wrap As Boolean) As UltraGridRow
		' Above and Below return Nothing at the top or bottom of the current card column instead
		' of moving into the next column. Next and Previous move by one visible row across column
		' boundaries.
		Select Case kind
			Case SlotKind.Above
				If Me.GetCardStartRow(row) Is row Then
					Return Nothing
				End If

				Return Me.Rows.GetRowAtVisibleIndexOffset(row, -1)

			Case SlotKind.Below
				If Me.GetLastVisibleCardRow(row) Is row Then
					Return Nothing
				End If

				Return Me.Rows.GetRowAtVisibleIndexOffset(row, 1)

			Case SlotKind.Bottom
				Return Me.GetLastVisibleCardRow(row)

			Case SlotKind.First
				Return Me.Rows.GetFirstVisibleRow()

			Case SlotKind.Last
				Return Me.Rows.GetLastVisibleRow()

			Case SlotKind.Next
				Return Me.Rows.GetRowAtVisibleIndexOffset(row, 1)

			Case SlotKind.Previous
				Return Me.Rows.GetRowAtVisibleIndexOffset(row, -1)

			Case SlotKind.Top
				Return Me.GetCardStartRow(row)

			Case Else
				Return Nothing
		End Select
	End Function

	' Returns how many of the given number of card columns can be filled starting at the row.
	'
	Friend Function CountCardsThatFit(ByVal startRow As UltraGridRow, ByVal maxCols As Integer) As Integer
		Dim cols As Integer

		' In fixed-height styles, maxCols is reduced to the number of columns the rows actually
		' fill, which is the ceiling of VisibleRowCount divided by cards per column. For example,
		' 10 rows, 3 per column and maxCols 5: 15 > 12 and then 12 is not > 12, so the result is
		' 4.
		If Me.FixedHeight Then
			cols = maxCols

			While cols * Me.TotalRowsInCardArea > Me.Rows.VisibleRowCount + Me.TotalRowsInCardArea - 1
				cols -= 1
			End While

			Return cols
		End If

		' In the other styles, columns are packed from startRow until maxCols columns are used or
		' the rows run out, and the number of columns started is returned.
		Dim remaining As Integer = maxCols
		Dim current As UltraGridRow = startRow

		While remaining > 0 AndAlso current IsNot Nothing
			Dim fits As Boolean = True
			Dim available As Integer = Me.HeightAvailableForCards
			Dim count As Integer = 0

			While fits AndAlso current IsNot Nothing
				If current.CardHeight > available AndAlso count >= 1 Then
					fits = False
					Exit While
				End If

				count += 1
				available -= current.CardHeight + Me.Band.CardSpacingVertical

				If available < 1 Then
					fits = False
				End If

				current = Me.Rows.GetRowAtVisibleIndexOffset(current, 1)
			End While

			remaining -= 1
		End While

		Return maxCols - remaining
	End Function

	' Returns the number of card columns displayed, moving the first row back
	' so that the card area is filled.
	'
	Friend Function GetColumnCount(ByVal row As UltraGridRow, ByVal maxCols As Integer) As Integer
		' Starts at the current first row and steps back one row at a time (one column in
		' fixed-height styles), asking whether the rows from there would fill maxCols + 1 columns.
		' The last start that still fits within maxCols becomes the new first row, so a
		' scrolled-to-end area is back-filled instead of leaving empty columns. The row argument
		' is not read.
		Dim cols As Integer = 0
		Dim current As UltraGridRow = Me.FirstVisibleRow
		Dim first As UltraGridRow = Me.FirstVisibleRow

		While current IsNot Nothing AndAlso current.VisibleIndex >= 0 AndAlso cols <= maxCols
			cols = Me.CountCardsThatFit(current, maxCols + 1)

			If cols <= maxCols Then
				first = current

				Dim offset As Integer
				If Me.FixedHeight Then
					offset = -Me.TotalRowsInCardArea
				Else
					offset = -1
				End If

				Dim previous As UltraGridRow = Me.Rows.GetRowAtVisibleIndexOffset(current, offset)

				' When there is no earlier row, the offset call returns the same row, which ends
				' the walk.
				If previous Is current Then
					current = Nothing
				Else
					current = previous
				End If
			End If
		End While

		' The chosen first row is stored only in m_firstRow here; Rows.FirstVisibleCard is left
		' unchanged.
		If Me.m_firstRow IsNot first Then
			Me.m_firstRow = first
		End If

		Return Math.Min(cols, maxCols)
	End Function

	''' <summary>
	''' Switching to a different rows collection unhooks the old collection's change handler before
	''' binding. When the element is newly bound, the first row comes from the collection's
	''' FirstVisibleCard rather than from the row passed in. The parent size is recorded on every
	''' call.
	''' </summary>
	Friend Sub BindToRowCollection(ByVal firstRow As UltraGridRow)

		' We may have different rows collections in the same card area.
		If Me.PrimaryContext IsNot Nothing Then
			Dim rowsCol As RowsCollection = CType(Me.PrimaryContext, RowsCollection)
			If rowsCol IsNot firstRow.ParentCollection Then
				RemoveHandler CType(rowsCol, Infragistics.Shared.SubObjectBase).SubObjectPropChanged, Me.SubObjectPropChangeHandler
				Me.PrimaryContext = Nothing
			End If
		End If

		If Me.PrimaryContext Is Nothing Then
			Me.PrimaryContext = firstRow.ParentCollection

			Me.m_firstRow = firstRow.ParentCollection.FirstVisibleCard
			Me.m_band = firstRow.Band

			AddHandler CType(firstRow.ParentCollection, Infragistics.Shared.SubObjectBase).SubObjectPropChanged, Me.SubObjectPropChangeHandler
		End If

		' Save the original parent size, used in case of auto fit.
		'
		Me.m_origParentSize = Me.Parent.Rect.Size

	End Sub ' BindToRowCollection

	''' <summary>
	''' Rows.FirstVisibleCard is the shared setting. When it differs from the cached row, the cache
	''' is replaced and the child card elements are rebuilt.
	''' </summary>
	Friend Sub SyncFirstVisibleCard()
		If Me.Rows Is Nothing Then
			Return
		End If

		Dim newFirstVsbl As UltraGridRow = Me.Rows.FirstVisibleCard

		If newFirstVsbl IsNot Me.m_firstRow Then
			Me.m_firstRow = newFirstVsbl
			Me.DirtyChildElements()
		End If
	End Sub

	Friend Sub UpdateScrollBar()
		Dim visibleCards, rowCount, scrollPosition, maxPosition As Integer
		Dim atEnd, atStart As Boolean
		Dim firstIndex As Integer

		' Compressed style takes its scroll range from Rows.GetCardIndexAt, which also returns the
		' current scroll position through its last argument. Nothing is updated while a scroll
		' drag is under way.
		If CardStyle.Compressed = Me.Band.CardSettings.Style Then
			If Not Me.m_inOnScroll Then
				If Me.Rows.VisibleRowCount < 1 OrElse Me.FirstVisibleRowIndex < 0 Then
					Me.ScrollBarInfo.Maximum = 0
					Me.ScrollBarInfo.Value = 0
					Me.ScrollBarInfo.Enabled = False
					Return
				End If

				visibleCards = Me.TotalVisibleCards
				rowCount = Me.Rows.VisibleRowCount
				scrollPosition = 0
				maxPosition = Me.Rows.GetCardIndexAt(Me.HeightAvailableForCards, Me.FirstVisibleRowIndex, scrollPosition)

				Me.ScrollBarInfo.Minimum = 0
				Me.ScrollBarInfo.SmallChange = 1
				Me.ScrollBarInfo.LargeChange = Math.Max(1, Me.TotalColsInCardArea)
				Me.ScrollBarInfo.Maximum = Math.Max(Me.ScrollBarInfo.Minimum, Math.Min(maxPosition, rowCount - 1))

				atEnd = False
				atStart = False
				firstIndex = Me.FirstVisibleRow.VisibleIndex

				If firstIndex = 0 Then
					atStart = True
				End If

				' Scrolling is disabled when the first row is index 0 and every remaining row is
				' already visible.
				If firstIndex + visibleCards >= rowCount Then
					atEnd = True
				End If

				If atEnd Then
					If atStart Then
						Me.ScrollBarInfo.Enabled = False
						Return
					End If
				End If

				Me.ScrollBarInfo.Enabled = True

				If atStart Then
					Me.ScrollBarInfo.Value = 0
					Return
				End If

				If atEnd Then
					' At the end, the value is set so the thumb's right edge reaches Maximum.
					Me.ScrollBarInfo.Value = Me.ScrollBarInfo.Maximum - Me.ScrollBarInfo.LargeChange + 1
					Return
				End If

				' The start case has already returned, so a position at or below Minimum is raised
				' to Minimum + 1 and the thumb is not shown at the very start. The position is
				' also capped at Maximum.
				If scrollPosition <= Me.ScrollBarInfo.Minimum Then
					scrollPosition = 1 + Me.ScrollBarInfo.Minimum
				End If

				If scrollPosition > Me.ScrollBarInfo.Maximum Then
					scrollPosition = Me.ScrollBarInfo.Maximum
				End If

				Me.ScrollBarInfo.Value = scrollPosition
			End If

			Return
		End If

		Me.ScrollBarInfo.SmallChange = 1
		Me.ScrollBarInfo.LargeChange = Math.Max(1, Me.TotalColsInCardArea)
		Me.ScrollBarInfo.Minimum = 0

		If Me.Rows.VisibleRowCount < 1 OrElse Me.FirstVisibleRowIndex < 0 Then
			Me.ScrollBarInfo.Maximum = 0
			Me.ScrollBarInfo.Value = 0
			Me.ScrollBarInfo.Enabled = False
			Return
		End If

		Dim position As Integer

		If Me.FixedHeight Then
			' In fixed-height styles, each scroll unit is one card column, so Maximum is the
			' column count minus one. For example, 10 rows at 3 per column give (10 + 2) \ 3 - 1 =
			' 3.
			Me.ScrollBarInfo.Maximum = (Me.Rows.VisibleRowCount + Me.TotalRowsInCardArea - 1) \ Me.TotalRowsInCardArea - 1

			position = Me.FirstVisibleRowIndex

			' If the first row sits beyond the last full page, it is pulled back a column at a
			' time. For example, with Maximum 3 and LargeChange 2 the value limit is 2, so first
			' index 9 (column 3) moves to index 6 (column 2), and m_firstRow follows.
			While position > 0 AndAlso position \ Me.TotalRowsInCardArea > Me.ScrollBarInfo.Maximum + 1 - Me.ScrollBarInfo.LargeChange
				position = Math.Max(0, position - Me.TotalRowsInCardArea)
				Me.m_firstRow = Me.Rows.GetRowAtVisibleIndex(position)
			End While

			Me.ScrollBarInfo.Value = position \ Me.TotalRowsInCardArea

			' Disabled when one page covers every column.
			If Me.ScrollBarInfo.Minimum = Me.ScrollBarInfo.Maximum + 1 - Me.ScrollBarInfo.LargeChange Then
				Me.ScrollBarInfo.Enabled = False
				Return
			End If

			Me.ScrollBarInfo.Enabled = True
			Return
		End If

		Dim totalCards As Integer = Me.TotalVisibleCards

		If Me.FirstVisibleRowIndex = 0 AndAlso totalCards = Me.Rows.VisibleRowCount Then
			Me.ScrollBarInfo.Enabled = False
			Return
		End If

		Me.ScrollBarInfo.Enabled = True

		' In the other styles, columns hold different numbers of cards, so an average per column
		' from the current view sets the range. For example, 8 visible cards in 2 columns give 4
		' per column, and 20 rows then give Maximum (20 + 3) \ 4 - 1 = 4.
		Dim cardsPerColumn As Integer = Math.Max(1, Me.TotalVisibleCards \ Me.TotalColsInCardArea)

		Me.ScrollBarInfo.Maximum = (Me.Rows.VisibleRowCount + cardsPerColumn - 1) \ cardsPerColumn - 1

		Dim atLastPage As Boolean = False

		If Me.FirstVisibleRow.VisibleIndex + Me.TotalVisibleCards >= Me.Rows.VisibleRowCount Then
			atLastPage = True
		End If

		If atLastPage Then
			Me.ScrollBarInfo.Value = Me.ScrollBarInfo.Maximum - Me.ScrollBarInfo.LargeChange + 1
			Return
		End If

		Me.ScrollBarInfo.Value = Me.FirstVisibleRowIndex \ cardsPerColumn
	End Sub

	''' <summary>
	''' Returns at once when the row already has a card element that is not clipped to nothing.
	''' Otherwise the card's column becomes the first displayed column; when scrolling forward with
	''' more than one card displayed, the start moves back TotalColsInCardArea - 1 columns so the
	''' card's column ends up last. The result goes to Rows.FirstVisibleCard and
	''' SyncFirstVisibleCard then rebuilds the cards.
	''' </summary>
	Friend Sub EnsureCardVisible(ByVal row As UltraGridRow, ByVal exitEditMode As Boolean)
		Dim lastFirst As UltraGridRow = Me.m_firstRow
		Dim testRow As RowUIElement = Nothing
		Dim count As Integer = 0

		' Make sure the row being scrolled into card area is part of the same
		' rows collection as the card area.
		'
		If row.ParentCollection IsNot Me.Rows Then
			Return
		End If

		Dim i As Integer

		For i = 0 To Me.ChildElements.Count - 1

			If TypeOf Me.ChildElements(i) Is RowUIElement Then
				testRow = TryCast(Me.ChildElements(i), RowUIElement)

				If testRow.Row Is row Then
					If Not testRow.ClipRect.IsEmpty Then
						Return
					End If
				End If

				' Counts the card elements present so a single-card area is not shifted back.
				count += 1
			End If
		Next i

		If exitEditMode AndAlso Me.Band.Layout.ActiveCell IsNot Nothing Then
			Me.Band.Layout.ActiveCell.ExitEditMode()
		End If

		Dim testFirst As UltraGridRow = Me.GetCardStartRow(row)

		If testFirst Is Nothing Then
			Return
		End If

		Dim shiftedFirst As UltraGridRow

		If count > 1 AndAlso lastFirst.Index < testFirst.Index Then
			shiftedFirst = Me.GetRowByCardOffset(testFirst, -1 * (Me.TotalColsInCardArea - 1))

			If shiftedFirst IsNot Nothing Then
				testFirst = shiftedFirst
			End If
		End If

		Me.Rows.FirstVisibleCard = testFirst
		Me.SyncFirstVisibleCard()
	End Sub

	''' <summary>
	''' Moves the first displayed row by whole card columns. It returns False and changes nothing
	''' when the offset leads past the rows.
	''' </summary>
	Friend Function ScrollByCardCount(ByVal offset As Integer) As Boolean
		Dim row As UltraGridRow = Me.GetRowByCardOffset(Me.m_firstRow, offset)

		If row IsNot Nothing Then
			Me.Rows.FirstVisibleCard = row
			Me.m_firstRow = row
			Me.DirtyChildElements()
			Return True
		End If

		Return False
	End Function

	''' <summary>
	''' A changed card-area height alters how much room the rows below need, so the enclosing row
	''' scroll region regenerates its visible rows and the data area rebuilds its children.
	''' </summary>
	Private Sub VariableRowHeightUIHandler()
		Dim rowColRegElem As RowColRegionIntersectionUIElement = TryCast(Me.GetAncestor(GetType(RowColRegionIntersectionUIElement)), RowColRegionIntersectionUIElement)

		If rowColRegElem IsNot Nothing Then
			rowColRegElem.RowScrollRegion.RegenerateVisibleRows()

			Dim dataArea As DataAreaUIElement = TryCast(Me.GetAncestor(GetType(DataAreaUIElement)), DataAreaUIElement)

			If dataArea IsNot Nothing Then
				dataArea.DirtyChildElements()
			End If
		End If
	End Sub

	' Creates the card elements for the visible rows, column by column.
	'
	Private Sub PositionCards(ByVal cardAreaRect As Rectangle, ByVal oldElements As UIElementsCollection)
		Dim frameRect As Rectangle
		Dim visibleIndex As Integer = Me.FirstVisibleRowIndex
		Dim top As Integer = 0
		Dim rowNum As Integer = 0
		Dim rowCount As Integer = Me.Rows.VisibleRowCount
		Dim curRow As UltraGridRow = Nothing
		Dim overlap As Integer = 0

		Dim colNum As Integer = 0

		While colNum < Me.TotalColsInCardArea
			top = 0
			rowNum = 0
			overlap = 0

			While visibleIndex < rowCount
				curRow = Me.Rows.GetRowAtVisibleIndex(visibleIndex)

				If cardAreaRect.Top + top + curRow.CardHeight > cardAreaRect.Bottom AndAlso rowNum >= 1 Then
					Exit While
				End If

				Dim cardUIElement As RowUIElement = CType(UIElement.ExtractExistingElement(oldElements, GetType(RowUIElement), True), RowUIElement)

				If cardUIElement Is Nothing Then
					cardUIElement = New RowUIElement(Me)
				End If

				cardUIElement.AssignRow(curRow)

				cardUIElement.InFirstCardAreaCol = (colNum = 0)
				cardUIElement.InFirstCardAreaRow = (rowNum = 0)
				cardUIElement.InLastCardAreaCol = (colNum = Me.TotalColsInCardArea - 1)

				frameRect = cardAreaRect
				frameRect.X += colNum * (Me.CardWidth + Me.Band.CardSpacingHorizontal)
				frameRect.Width = Me.CardWidth
				frameRect.Y += top
				frameRect.Height = curRow.CardHeight

				' Clip the height at the bottom of the card area if necessary
				If frameRect.Bottom > cardAreaRect.Bottom Then
					frameRect.Height = cardAreaRect.Bottom - frameRect.Y
				End If

				' When card spacing is zero and the borders can be drawn, cards shift one pixel
				' left and grow one pixel wider, so neighbouring borders share a line instead of
				' doubling.
				If (colNum = 0 AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleCardAreaResolved) AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleRowResolved) AndAlso Me.Band.CardSpacingHorizontal = 0) OrElse _
					(colNum <> 0 AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleRowResolved) AndAlso Me.Band.CardSpacingHorizontal = 0) Then
					frameRect.X -= 1
					frameRect.Width += 1
				End If

				' The vertical overlap adds up down the column, so the nth card moves up n pixels
				' and shares its top border with the card above or the area or header border.
				If (rowNum = 0 AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleCardAreaResolved) AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleRowResolved) AndAlso Me.Band.CardSpacingVertical = 0) OrElse _
					(rowNum = 0 AndAlso Me.Band.HeaderVisible AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleHeaderResolved) AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleRowResolved) AndAlso Me.Band.CardSpacingVertical = 0) OrElse _
					(rowNum <> 0 AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleRowResolved) AndAlso Me.Band.CardSpacingVertical = 0) Then
					overlap += 1
				End If

				' With zero spacing, the last column is widened by one pixel so its right border
				' lands on the card area's border.
				If colNum = Me.TotalColsInCardArea - 1 AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleCardAreaResolved) AndAlso Me.Band.Layout.EnsureAllowedStyle(Me.Band.BorderStyleRowResolved) AndAlso Me.Band.CardSpacingHorizontal = 0 Then
					frameRect.Width += 1
				End If

				frameRect.Y -= overlap

				cardUIElement.Rect = frameRect

				Me.ChildElements.Add(cardUIElement)

				visibleIndex += 1
				rowNum += 1
				' The next top uses the possibly clipped height plus the vertical spacing.
				top += frameRect.Height + Me.Band.CardSpacingVertical
			End While

			colNum += 1
		End While
	End Sub

	' Returns the number of cards that fit in the given number of card columns
	' starting at the first row.
	'
	Private Function CountVisibleCards(ByVal cols As Integer) As Integer
		Dim cards As Integer = 0
		Dim remaining As Integer = cols
		Dim current As UltraGridRow = Me.m_firstRow

		While remaining > 0 AndAlso current IsNot Nothing
			Dim fits As Boolean = True
			Dim available As Integer = Me.HeightAvailableForCards
			Dim count As Integer = 0

			While fits AndAlso current IsNot Nothing
				If current.CardHeight > available AndAlso count >= 1 Then
					fits = False
					Exit While
				End If

				count += 1
				cards += 1
				available -= current.CardHeight + Me.Band.CardSpacingVertical

				If available < 1 Then
					fits = False
				End If

				current = Me.Rows.GetRowAtVisibleIndexOffset(current, 1)
			End While

			remaining -= 1
		End While

		Return cards
	End Function

	Protected ReadOnly Property ScrollHandler() As ScrollEventHandler
		Get
			If Me.m_scrollHandler Is Nothing Then
				Me.m_scrollHandler = New ScrollEventHandler(AddressOf Me.OnScroll)
			End If

			Return Me.m_scrollHandler
		End Get
	End Property

	Protected ReadOnly Property ScrollValueChangedHandler() As EventHandler
		Get
			If Me.m_scrollValueChangedHandler Is Nothing Then
				Me.m_scrollValueChangedHandler = New EventHandler(AddressOf Me.OnScrollValueChanged)
			End If

			Return Me.m_scrollValueChangedHandler
		End Get
	End Property

	Protected Sub OnScrollValueChanged(ByVal sender As System.Object, ByVal args As EventArgs)
	End Sub

	''' <summary>
	''' Any edit in progress is ended first. The scroll bar's value change is applied as a column
	''' offset from the current first row. For example, moving from value 2 to 4 skips two card
	''' columns forward. An exception while finding the row ends the handler before the cards are
	''' rebuilt.
	''' </summary>
	Protected Sub OnScroll(ByVal sender As System.Object, ByVal args As ScrollEventArgs)

		If Me.Band.Layout.ActiveCell IsNot Nothing Then
			Me.Band.Layout.ActiveCell.ExitEditMode()
		End If

		' Stays True until EndScroll so UpdateScrollBar does not overwrite the scroll bar in
		' Compressed style during the drag.
		Me.m_inOnScroll = Not (ScrollEventType.EndScroll = args.Type)

		' Catch in case the scroll operation tries to go to an invalid row index
		'
		Try
			If args.Type <> ScrollEventType.EndScroll Then
				Dim row As UltraGridRow = Me.GetRowByCardOffset(Me.m_firstRow, args.NewValue - Me.ScrollBarInfo.Value)

				If row IsNot Nothing Then
					Me.Rows.FirstVisibleCard = row
					Me.m_firstRow = row
				End If
			End If
		Catch
			Return
		End Try

		Me.DirtyChildElements()

	End Sub

	''' <summary>
	''' Any property change on the bound rows collection rebuilds the card elements.
	''' </summary>
	Protected Overridable Sub OnSubObjectPropChanged(ByVal propChangeInfo As Infragistics.Shared.PropChangeInfo)
		Me.DirtyChildElements()
	End Sub

	Protected ReadOnly Property SubObjectPropChangeHandler() As Infragistics.Shared.SubObjectPropChangeEventHandler
		Get
			If Me.m_onSubObjectPropChanged Is Nothing Then
				Me.m_onSubObjectPropChanged = New Infragistics.Shared.SubObjectPropChangeEventHandler(AddressOf Me.OnSubObjectPropChanged)
			End If

			Return Me.m_onSubObjectPropChanged
		End Get
	End Property

End Class ' CardAreaUIElement
