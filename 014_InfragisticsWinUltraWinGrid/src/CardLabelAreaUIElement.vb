#Region "Using directives"

Imports Infragistics.Win
Imports System.Drawing

#End Region

''' <summary>
''' UI Element which contains the card labels and is bound by the left edge of the 
''' card area. The card label area is adjustable when label sizing is allowed.
''' </summary>
Public Class CardLabelAreaUIElement

	Inherits AdjustableUIElement

	''' <summary>
	''' Set by the owner through InFirstCardAreaRow. It selects between several label border
	''' adjustments.
	''' </summary>
	Private isFirstCardAreaRow As Boolean = False

#Region "Constructor"
	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent, True, False)
	End Sub
#End Region

#Region "Adjustments"

	''' <summary>
	''' The new label width is the current width plus the horizontal drag. Example: 100 wide
	''' dragged by 15 gives 115. The vertical part of delta is ignored. The width is stored on
	''' the band's card settings, so it applies to every card of the band.
	''' </summary>
	Public Overrides Sub ApplyAdjustment(ByVal delta As Point)
		' set the label width using the explicit setting on the
		' cardsettings object
		'
		Me.Band.CardSettings.LabelWidth = Me.Rect.Width + delta.X

		' dirty elements will invalidate the control element
		' which will redraw it
		'
		Me.ControlElement.DirtyChildElements()
	End Sub

#End Region ' Adjustments

#Region "Base Class Overrides"

#Region "InitAppearance"
	Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
		' The merge request is keyed on HeaderBase, so the label area resolves header
		' appearances. With no band, nothing is resolved.
		Dim resolutionOrder As AppearanceMergeRequest = _
			New AppearanceMergeRequest(GetType(HeaderBase), requestedProps)

		If Not Me.Band Is Nothing Then
			Me.Band.InitAppearanceHelper(appearance, resolutionOrder)
		End If
	End Sub
#End Region

	' clip the child elements since they may not be available
	' based on the card columns and the band's variable height
	' setting
	'
	Protected Overrides ReadOnly Property ClipChildren() As Boolean
		Get
			Return True
		End Get
	End Property

	Protected Overrides Sub OnElementAdjustmentStart(ByVal isUpDownAdjustment As Boolean, ByVal initialUpDownAdjustmentPointInBottomBorder As Boolean, ByVal isLeftRightAdjustment As Boolean, ByVal initialLeftRightAdjustmentPointInRightBorder As Boolean)
		' take the active cell out of edit mode before the
		' adjustment starts
		'
		If Not Me.CardAreaElement.Band.Layout.ActiveCell Is Nothing Then
			' Edit mode is ended before resizing starts, so the cell editor is not left open
			' while the layout changes.
			Me.CardAreaElement.Band.Layout.ActiveCell.ExitEditModeInternal()
		End If
	End Sub

	Protected Overrides ReadOnly Property SupportsLeftRightAdjustmentsFromRightBorder() As Boolean
		Get
			' only allow left/right adjustments if AllowLabelSizing
			' is true
			'
			If Me.Band.CardSettings.AllowLabelSizing Then
				Return True
			End If
			Return False
		End Get
	End Property

#End Region ' Base Class Overrides

#Region "PositionChildElements"

	''' <summary>
	''' Labels are stacked from the top with no gaps. Each label is CardCellHeight tall, so its
	''' borders meet the card cells. Example: heights 18 and 20 put labels at Top+0 and Top+18,
	''' and the next at Top+38.
	''' </summary>
	Protected Overrides Sub PositionChildElements()

		Dim scrollRegion As ColScrollRegion = DirectCast(Me.GetAncestor(GetType(RowColRegionIntersectionUIElement)), RowColRegionIntersectionUIElement).ColScrollRegion

		Dim labelRect As Rectangle
		Dim oldChildElements As UIElementsCollection = Me.ChildElements

		childElementsCollection = Nothing

		Dim headerBorders As Boolean = Me.Band.Layout.HasBorder(Me.Band.BorderStyleHeaderResolved)

		Dim duplicateHeader As HeaderBase
		' When the row has a frozen header, that header, not the last item, gets the
		' last-label border treatment.
		duplicateHeader = Me.Band.FrozenHeader(If((Me.RowElement Is Nothing), Nothing, Me.RowElement.Row))

		' BR2084
		' First label in the card should always have the left border.
		'
		Dim firstLabel As Boolean = True

		Dim orderedHeaderCount As Integer = Me.Band.OrderedHeaders.Count

		' BR22387
		' Keep track of the card label y positions.
		' 
		Dim currentLabelYPos As Integer = 0

		Dim listHeader As HeaderBase = Nothing
		Dim col As UltraGridColumn = Nothing

		For loop1 As Integer = 0 To orderedHeaderCount - 1

			listHeader = Me.Band.OrderedHeaders(loop1)

			' skip hidden headers
			If listHeader Is Nothing OrElse listHeader.Hidden Then
				Continue For
			End If


			' BR07821
			' Create a label for each column if the header is a group which includes
			' columns in it.
			' 
			If listHeader.IsGroup Then
				' A group yields one label per visible column and no label of its own. The
				' Continue For after this loop keeps the group from also going through the
				' single-column path.
				Dim cols As GroupColumnsCollection = listHeader.Group.Columns
				If Not cols Is Nothing Then
					For j As Integer = 0 To cols.Count - 1
						col = cols(j)
						If col.Header.Hidden Then
							Continue For
						End If

						' Cards with variable height show only columns with visible content
						' for this row, so skipping them here keeps labels aligned with the
						' cells shown.
						If Me.CardAreaElement.VariableHeight AndAlso False = col.HasVisibleCardContent(Me.RowElement.Row) Then
							Continue For
						End If

						labelRect = Me.RectInsideBorders

						' Y is measured from Rect.Top, while X and width come from
						' RectInsideBorders.
						labelRect.Y = Me.Rect.Top + currentLabelYPos

						' Use CardCellHeight so that the labels line up with the cells.
						'
						labelRect.Height = col.CardCellHeight

						currentLabelYPos += labelRect.Height

						' With no frozen header, a column counts as last only when it is last
						' in its group and the group is last among the headers.
						Me.CreateLabel(oldChildElements, labelRect, col.Header, headerBorders, firstLabel, If(duplicateHeader Is Nothing, col.LastItem AndAlso listHeader.LastItem, col.Header.Equals(duplicateHeader)))
						firstLabel = False
					Next j
				End If

				Continue For
			Else
				If Me.CardAreaElement.VariableHeight AndAlso False = listHeader.Column.HasVisibleCardContent(Me.RowElement.Row) Then
					Continue For
				End If
			End If

			labelRect = Me.RectInsideBorders

			labelRect.Y = Me.Rect.Top + currentLabelYPos

			' Use CardCellHeight so that the labels line up with the cells.
			'
			labelRect.Height = listHeader.Column.CardCellHeight

			currentLabelYPos += labelRect.Height

			Me.CreateLabel(oldChildElements, labelRect, listHeader, headerBorders, firstLabel, If(duplicateHeader Is Nothing, listHeader.LastItem, listHeader.Equals(duplicateHeader)))

			firstLabel = False
		Next

	End Sub

	' Factored out from the above PositionChildElements method.
	'
	Private Sub CreateLabel(ByVal oldChildElements As UIElementsCollection, ByVal labelRect As Rectangle, ByVal listHeader As HeaderBase, ByVal headerBorders As Boolean, ByVal firstLabel As Boolean, ByVal isDuplicateHeader As Boolean)

		Dim cardLabel As CardLabelUIElement

		' extract an existing label out of the shared array 
		' lists so that it'll be faster and garbage collected memory
		' allocation will be minimized
		'
		cardLabel = CType(UIElement.ExtractExistingElement(oldChildElements, GetType(CardLabelUIElement), True), CardLabelUIElement)

		' if there were no extra labels hanging around from before,
		' allocate a new label element
		'
		If cardLabel Is Nothing Then
			cardLabel = New CardLabelUIElement(Me)
		End If

		' set the border style appropriate to the card style being used
		' in the grid
		'
		SetBorderStyleForLabel(labelRect, headerBorders, firstLabel, isDuplicateHeader)

		' set the rect 
		cardLabel.Rect = labelRect

		' set the label's header to the appropriate header
		'
		cardLabel.SetHeader(listHeader)

		' add the label to the child control elements collection
		'
		Me.ChildElements.Add(cardLabel)
	End Sub
#End Region ' PositionChildElements

#Region "SetBorderStyleForLabel"
	''' <summary>
	''' Only the first matching vertical branch applies. Most branches grow the label one pixel
	''' upward so its top border overlaps the neighbour's border instead of doubling it.
	''' Example: Y 40, height 20 becomes Y 39, height 21, with the bottom still at 60.
	''' </summary>
	Private Sub SetBorderStyleForLabel(ByRef labelRect As Rectangle, ByVal hasLabelBorders As Boolean, ByVal firstLabel As Boolean, ByVal lastLabel As Boolean)
		Dim rowBorders As Boolean = Me.Band.Layout.HasBorder(Me.Band.BorderStyleRowResolved)
		Dim cardAreaBorders As Boolean = Me.Band.Layout.HasBorder(Me.Band.BorderStyleCardAreaResolved)
		Dim labelAreaBorders As Boolean = Me.Band.Layout.HasBorder(Me.Band.BorderStyleHeaderResolved)

		Dim showCaption As Boolean = Me.Band.CardSettings.ShowCaption
		Dim tmpMerged As Boolean = _
			Me.Band.CardSettings.Style = CardStyle.MergedLabels
		Dim firstCardRow As Boolean = Me.InFirstCardAreaRow
		Dim spacingVertical As Integer = Me.Band.CardSpacingVertical
		Dim spacingHorizontal As Integer = Me.Band.CardSpacingHorizontal


		If hasLabelBorders Then
			If tmpMerged AndAlso Not showCaption AndAlso Not cardAreaBorders AndAlso rowBorders Then
				' scrolled card row top bottom corners missing
				labelRect.Height += 1
			ElseIf tmpMerged AndAlso Not showCaption AndAlso cardAreaBorders AndAlso rowBorders AndAlso spacingVertical <> 0 Then
				' card caption top corners missing in merged card style,
				' caption hidden, non zero spacing vertically and 
				' borders for both row and card area
				labelRect.Height += 1
			ElseIf Not tmpMerged AndAlso Not showCaption AndAlso rowBorders Then
				' seperate card style, caption hidden case, the labels should
				' be shifted up 1 pixel to permit the use of border 
				'
				labelRect.Y -= 1
				labelRect.Height += 1

			ElseIf firstLabel AndAlso firstCardRow AndAlso Not showCaption AndAlso cardAreaBorders AndAlso Not rowBorders AndAlso spacingVertical <> 0 Then
				' no adjustment
			ElseIf firstLabel AndAlso Not firstCardRow AndAlso Not showCaption AndAlso cardAreaBorders AndAlso tmpMerged AndAlso spacingVertical = 0 Then
				labelRect.Y -= 1

				labelRect.Height += 1
			ElseIf Not showCaption AndAlso cardAreaBorders AndAlso (Not firstLabel OrElse firstCardRow) Then
				labelRect.Y -= 1

				labelRect.Height += 1

			ElseIf Not firstLabel AndAlso Not firstCardRow AndAlso Not showCaption AndAlso labelAreaBorders Then
				labelRect.Y -= 1
				labelRect.Height += 1

			ElseIf Not firstCardRow AndAlso tmpMerged AndAlso Not showCaption AndAlso Not cardAreaBorders AndAlso spacingVertical = 0 Then
				labelRect.Y -= 1
				labelRect.Height += 1

			ElseIf Not firstCardRow AndAlso Not tmpMerged AndAlso Not showCaption AndAlso Not rowBorders AndAlso spacingVertical = 0 Then
				labelRect.Y -= 1
				labelRect.Height += 1


			ElseIf Not firstLabel Then
				labelRect.Y -= 1
				labelRect.Height += 1
			ElseIf firstLabel AndAlso Not showCaption AndAlso labelAreaBorders AndAlso Not rowBorders AndAlso Not cardAreaBorders AndAlso firstCardRow _
				AndAlso spacingVertical = 0 AndAlso Me.Band.HeaderVisible Then

				labelRect.Y -= 1
				labelRect.Height += 1
			Else
				' no adjustment
			End If
		End If

		' The last label is extended one pixel down so its bottom border meets the row border.
		If lastLabel Then
			If Not tmpMerged AndAlso labelAreaBorders AndAlso rowBorders Then
				' top corners often missing in seperate style
				labelRect.Height += 1
			ElseIf tmpMerged AndAlso rowBorders Then
				labelRect.Height += 1
			End If
		End If

		' At most one horizontal adjustment applies. It extends the label one pixel left and
		' keeps the right edge fixed.
		If Not tmpMerged AndAlso labelAreaBorders Then
			If rowBorders Then
				labelRect.X -= 1
				labelRect.Width += 1
				Return
			End If
		End If

		If Not tmpMerged AndAlso labelAreaBorders Then
			If cardAreaBorders AndAlso spacingHorizontal = 0 Then
				' left corners often missing in seperate style
				labelRect.X -= 1
				labelRect.Width += 1
				Return
			End If
		End If
	End Sub
#End Region ' SetBorderStyleForLabel

	Friend ReadOnly Property CardAreaElement() As CardAreaUIElement
		Get
			' Band and CardAreaElement are Nothing when this element is not inside a card
			' area.
			Return TryCast(Me.GetAncestor(GetType(CardAreaUIElement)), CardAreaUIElement)
		End Get
	End Property

	Friend ReadOnly Property Band() As UltraGridBand
		Get
			Dim cardArea As CardAreaUIElement = Me.CardAreaElement

			If Not cardArea Is Nothing Then
				Return cardArea.Band
			End If

			Return Nothing
		End Get
	End Property

	Friend Property InFirstCardAreaRow() As Boolean
		Get
			Return Me.isFirstCardAreaRow
		End Get
		Set(ByVal value As Boolean)
			Me.isFirstCardAreaRow = value
		End Set
	End Property

	Friend ReadOnly Property RowElement() As RowUIElement
		Get
			Return TryCast(Me.GetAncestor(GetType(RowUIElement)), RowUIElement)
		End Get
	End Property

End Class
