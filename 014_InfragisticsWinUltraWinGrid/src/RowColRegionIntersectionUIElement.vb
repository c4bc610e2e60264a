''' <summary>
''' Element at the intersection of a <see cref="RowScrollRegion"/> and a <see cref="ColScrollRegion"/>
''' that hosts the visible rows, headers, summary footers and row connectors.
''' </summary>
Public Class RowColRegionIntersectionUIElement
	Inherits UIElement
	''' <summary>
	''' Constructor.
	''' </summary>
	''' <param name="parent">Parent <see cref="UIElement"/>.</param>
	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' Set references to containers for this element.
	''' </summary>
	''' <param name="rowScrollRegion">The <see cref="RowScrollRegion"/> that this element is a part of.</param>
	''' <param name="colScrollRegion">The <see cref="ColScrollRegion"/> that this element is a part of.</param>
	Friend Sub SetScrollRegions(ByVal rowScrollRegion As RowScrollRegion, ByVal colScrollRegion As ColScrollRegion)
		' reference to containers for this element
		Me.rowRegion = rowScrollRegion
		Me.colRegion = colScrollRegion
		' The row region becomes the primary context, so base context lookups find it; only
		' the column region needs the GetContext override.
		Me.PrimaryContext = rowScrollRegion
	End Sub

	''' <summary>
	''' Asks the element whether or not to continue searching its descendants for the specified contexts.
	''' </summary>
	''' <param name="type">The type of element being searched for.</param>
	''' <param name="contexts">The contexts of the element being searched for, or null.</param>
	Protected Overrides Function ContinueDescendantSearch(ByVal type As Type, ByVal contexts As Object()) As Boolean
		' Returns False as soon as a context is a RowScrollRegion or ColScrollRegion other
		' than this element's own, so searches for another region skip this subtree. The type
		' test is exact, so subclass instances do not stop the search, and null contexts are
		' ignored.
		If Not contexts Is Nothing Then
			Dim length As Integer = contexts.Length
			Dim i As Integer = 0
			Do While i < length
				Dim context As Object = contexts(i)
				If Not context Is Nothing Then
					Dim t As System.Type = context.GetType()

					If GetType(RowScrollRegion) Is t AndAlso Not Me.rowRegion Is context Then
						Return False
					End If
					If GetType(ColScrollRegion) Is t AndAlso Not Me.colRegion Is context Then
						Return False
					End If
				End If
				i += 1
			Loop
		End If
		Return True
	End Function

	''' <summary>
	''' Returns the <see cref="RowScrollRegion"/> the element belongs to. May return null.
	''' </summary>
	Public ReadOnly Property RowScrollRegion() As RowScrollRegion
		Get
			Return Me.rowRegion
		End Get
	End Property

	''' <summary>
	''' Returns the <see cref="ColScrollRegion"/> the element belongs to. May return null.
	''' </summary>
	Public ReadOnly Property ColScrollRegion() As ColScrollRegion
		Get
			Return Me.colRegion
		End Get
	End Property

	''' <summary>
	''' Gets the specified context from the element or its parent elements.
	''' </summary>
	''' <param name="type">The type of context.</param>
	''' <param name="checkParentElementContexts">Indicates if the search for the context should include the parent elements.</param>
	''' <returns>An object representing the context.</returns>
	Public Overrides Function GetContext(ByVal type As Type, ByVal checkParentElementContexts As Boolean) As Object
		' Answered here without consulting parent elements, even when
		' checkParentElementContexts is True, and even when colRegion is Nothing.
		If GetType(ColScrollRegion) Is type Then
			Return Me.colRegion
		End If
		Return MyBase.GetContext(type, checkParentElementContexts)
	End Function

	''' <summary>
	''' Indicates that the child elements are clipped to this element.
	''' </summary>
	Protected Overrides ReadOnly Property ClipChildren() As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>
	''' Counts visible ancestors: a root row is 0, and a row whose parent has a parent is 2.
	''' </summary>
	Private Function GetBandLevel(ByVal vr As VisibleRow) As Integer
		Dim level As Integer = 0

		vr = vr.ParentVisibleRow

		Do While Not vr Is Nothing
			level += 1
			vr = vr.ParentVisibleRow
		Loop

		Return level
	End Function

	''' <summary>
	''' Prefers the footer already bound to svc. Failing that, it takes the last footer in the
	''' collection. The returned slot is set to Nothing so the element is neither reused twice
	''' nor disposed at the end of layout.
	''' </summary>
	Private Function GetSummaryBand(ByVal uieColl As UIElementsCollection, ByVal svc As SummaryValuesCollection) As SummaryFooterUIElement
		' Look for a SummaryFooterUIElement bound to the specified summaries.
		Dim last As Integer = -1
		For i As Integer = 0 To uieColl.Count - 1
			Dim uie As SummaryFooterUIElement = TryCast(uieColl(i), SummaryFooterUIElement)

			If Not uie Is Nothing Then
				last = i

				If uie.SummaryValues Is svc Then
					uieColl(i) = Nothing

					Return uie
				End If
			End If
		Next i

		If last >= 0 AndAlso TypeOf uieColl(last) Is SummaryFooterUIElement Then
			Dim footer As SummaryFooterUIElement = CType(uieColl(last), SummaryFooterUIElement)
			uieColl(last) = Nothing

			Return footer
		End If

		' No SummaryFooterUIElement found.
		Return Nothing
	End Function

	''' <summary>
	''' Stacks one footer per summary collection below the row. A hidden row takes no height. A
	''' shown row takes its height plus 1. Example: row Y=100, Height=20 gives a first footer at
	''' 121, or at 125 when the 4 pixel gap applies.
	''' </summary>
	Friend Sub PositionSummaryFooters(ByVal elements As UIElementsCollection, ByVal rowRect As Rectangle, ByVal visibleRow As VisibleRow)
		If Nothing Is visibleRow OrElse Nothing Is visibleRow.Row Then
			Return
		End If

		Dim sumVals As SummaryValuesCollection() = visibleRow.GetSummaryValuesCollections(visibleRow.Row)

		If sumVals Is Nothing OrElse sumVals.Length <= 0 Then
			Return
		End If

		Dim rowHeight As Integer = 0

		If visibleRow.Row.HiddenResolved Then
			rowHeight = 0
		Else
			rowHeight = 1 + rowRect.Height
		End If

		Dim y As Integer = rowRect.Y + rowHeight

		For i As Integer = 0 To sumVals.Length - 1
			Dim sumValues As SummaryValuesCollection = sumVals(i)

			If Not sumValues Is Nothing Then
				sumValues.GetFooterHeight()

				' Try and re-use an existing footer element.
				Dim uie As SummaryFooterUIElement = Me.GetSummaryBand(elements, sumValues)

				If uie Is Nothing Then
					uie = New SummaryFooterUIElement(Me, sumValues.Rows)
				End If

				uie.SetRows(sumValues.Rows)

				Dim vscroll As VisibleRow = visibleRow

				' The footer is aligned to the nearest row in the chain from this row up
				' through its parents whose band is the summary's band. When there is none,
				' the footer is not added.
				Do While Not vscroll Is Nothing AndAlso vscroll.Band IsNot sumValues.Band
					vscroll = vscroll.ParentVisibleRow
				Loop

				If Not vscroll Is Nothing Then
					Dim rowColRect As Rectangle = vscroll.GetRowRectangle(Me.ColScrollRegion, RowRegionPart.IncludeFixedHeadersInScrollArea, ColumnPlacement.ExtendBeyondRowColRegionIntersection)
					Dim dataAreaOrigin As Integer = sumValues.Band.PreRowAreaExtent
					Dim dataAreaLeft As Integer = rowColRect.X + dataAreaOrigin
					Dim dataAreaWidth As Integer = rowColRect.Right - dataAreaLeft
					Dim r As Rectangle = New Rectangle(dataAreaLeft, y, dataAreaWidth, sumValues.GetFooterHeight())

					' If the summary follows another footer or a row of a different band,
					' then leave a gap of 4 pixels.
					'
					If i > 0 OrElse Not visibleRow.Row Is Nothing AndAlso Not visibleRow.Row.Band Is sumValues.Band Then
						r.Y += 4
						y += 4
					End If

					' Increment the y by the height.
					'
					y += r.Height

					uie.Rect = r

					Me.ChildElements.Add(uie)
				End If
			End If
		Next i
	End Sub

	''' <summary>
	''' Arranges and positions its child elements.
	''' </summary>
	Protected Overrides Sub PositionChildElements()

		' Exceptions from both refresh calls are discarded, and layout continues with the
		' regions' current state.
		Try
			Me.colRegion.RegenerateIfDirty()
		Catch ex As Exception
		End Try

		Try
			Me.rowRegion.bzc()
		Catch ex As Exception
		End Try

		' Keep the old child elements so they can be reused; the new ones
		' go into a fresh collection.
		'
		Dim elements As UIElementsCollection = Me.ChildElements
		' Every element left non-null in elements when layout ends is disposed at the bottom,
		' so each helper that reuses an old child must clear its slot or extract it.
		Dim elementCache As UIElementsCollection = Nothing

		Me.childElementsCollection = Nothing

		Dim rowLayout As GridScrollEngine = Me.rowRegion.Layout.ViewStyleImpl
		Dim rowElement As RowUIElement = Nothing
		Dim groupbyRow As GroupByRowUIElement = Nothing
		Dim cardArea As CardAreaUIElement = Nothing
		Dim ancestorRow As VisibleRow = Nothing
		Dim band As UltraGridBand
		Dim previousRow As UltraGridRow = Nothing
		Dim tempRect As Rectangle
		Dim currentRowRect As Rectangle
		Dim clipRect As Rectangle = Me.rectValue
		Dim prevRowRect As Rectangle = New Rectangle(0, 0, 0, 0)
		Dim connectorRect As Rectangle = New Rectangle(0, 0, 0, 0)
		Dim siblingConnectors As SiblingRowConnectorUIElement() = Nothing
		Dim connector As SiblingRowConnectorUIElement = Nothing
		Dim levelIndex As Integer = 0
		Dim currBandLevel As Integer = 0
		Dim prevBandLevel As Integer = 0
		Dim displayConnectors As Boolean = rowLayout.IsMultiBandDisplay
		Dim rowsDisplayed As Boolean = False
		Dim bandZero As UltraGridBand
		' Connectors are shown for multi-band display, or when band zero always shows
		' expansion indicators, but never when the grid is not an UltraGrid.
		If Not displayConnectors Then
			bandZero = Me.rowRegion.Layout.BandZero

			If Not bandZero Is Nothing AndAlso bandZero.ExpansionIndicatorResolved = ShowExpansionIndicator.Always Then
				displayConnectors = True
			End If
		End If
		If Not TypeOf Me.ColScrollRegion.Layout.Grid Is UltraGrid Then
			displayConnectors = False
		End If
		Dim drawSiblingConnectors As Boolean = True

		If displayConnectors Then
			If drawSiblingConnectors Then
				' Indexed by band HierarchicalLevel, one slot per enforced band depth.
				siblingConnectors = New SiblingRowConnectorUIElement(Me.RowScrollRegion.Layout.MaxBandDepthEnforced - 1) {}

				' Capacity of at least 10, or 5 more than the visible row count.
				elementCache = New UIElementsCollection(Math.Max(10, Me.rowRegion.VisibleRows.Count + 5))
			End If
		End If

		Dim groupByConnectors As Rectangle() = Nothing
		Dim groupByConnectorIsExpanded As Boolean() = Nothing
		Dim groupByVisibleRows As VisibleRow() = Nothing
		Dim connectGroupRows As Boolean = False

		If ViewStyleBand.OutlookGroupBy = Me.RowScrollRegion.Layout.ViewStyleBand Then
			connectGroupRows = True
		End If

		' Find the visible row that is nested deepest
		Dim firstVisibleRow As VisibleRow = If(Me.RowScrollRegion.VisibleRows.Count > 0, Me.RowScrollRegion.VisibleRows(0), Nothing)
		Dim maxBandDepth As Integer = If(Nothing IsNot firstVisibleRow, Me.GetBandLevel(firstVisibleRow), 0)
		Dim d As Integer, testMaxBandDepth As Integer

		' Scans from the last row with a strict comparison. Row 0 wins unless a row is nested
		' deeper; among deeper rows of equal depth, the one with the highest index is kept.
		For d = Me.rowRegion.VisibleRows.Count - 1 To 0 Step -1
			testMaxBandDepth = Me.GetBandLevel(Me.rowRegion.VisibleRows(d))

			If testMaxBandDepth > maxBandDepth Then
				maxBandDepth = testMaxBandDepth
				firstVisibleRow = Me.rowRegion.VisibleRows(d)
			End If
		Next d

		Dim groupVisibleRow As VisibleRow
		Dim groupLevel As Integer
		Dim gBandRect As Rectangle

		' The deepest row's ancestor chain seeds one slot per level. Group-by ancestors start
		' a 15 pixel wide line at the top of the inside-border area and count as open. Other
		' levels keep an empty rectangle, which the IsEmpty checks never draw.
		If maxBandDepth > 0 Then
			groupByConnectors = New Rectangle(maxBandDepth - 1) {}
			groupByConnectorIsExpanded = New Boolean(maxBandDepth - 1) {}
			groupByVisibleRows = New VisibleRow(maxBandDepth - 1) {}

			groupVisibleRow = firstVisibleRow.ParentVisibleRow

			Do While groupVisibleRow IsNot Nothing
				groupLevel = Me.GetBandLevel(groupVisibleRow)
				gBandRect = groupVisibleRow.GetRowRectangle(Me.ColScrollRegion, RowRegionPart.IncludeFixedHeadersInScrollArea, ColumnPlacement.ExtendBeyondRowColRegionIntersection)

				groupByVisibleRows(groupLevel) = groupVisibleRow

				If TypeOf groupVisibleRow.Row Is UltraGridGroupByRow Then
					groupByConnectors(groupLevel) = Rectangle.Empty
					groupByConnectors(groupLevel).X = gBandRect.X
					groupByConnectors(groupLevel).Width = 15
					groupByConnectors(groupLevel).Y = Me.RectInsideBorders.Top
					groupByConnectorIsExpanded(groupLevel) = True
				Else
					groupByConnectors(groupLevel) = Rectangle.Empty
					groupByConnectorIsExpanded(groupLevel) = False
				End If

				groupVisibleRow = groupVisibleRow.ParentVisibleRow
			Loop
		End If

		' indicates whether or not we have any group-by rows
		connectGroupRows = (maxBandDepth > 0)

		Dim prevRow As VisibleRow = Nothing
		Dim previousVisibleRow As VisibleRow = Nothing

		Dim previousGroupLevel As Integer = -1
		Dim prevVisibleGroupLevel As Integer = -1

		Dim rowIndex As Integer
		For rowIndex = 0 To Me.rowRegion.VisibleRows.Count - 1
			If rowIndex > 0 Then
				prevRow = Me.rowRegion.VisibleRows(rowIndex - 1)
			End If

			Dim visibleRow As VisibleRow = Me.rowRegion.VisibleRows(rowIndex)

			Dim rect As Rectangle = visibleRow.GetRowRectangle(Me.ColScrollRegion, RowRegionPart.IncludeFixedHeadersInScrollArea, ColumnPlacement.ExtendBeyondRowColRegionIntersection)

			' update these variables with the band level for the previous and previous visible row
			If Not prevRow Is Nothing Then
				previousGroupLevel = Me.GetBandLevel(prevRow)
			End If
			If Not previousVisibleRow Is Nothing Then
				prevVisibleGroupLevel = Me.GetBandLevel(previousVisibleRow)
			End If

			If connectGroupRows Then
				Dim visibleGroupLevel As Integer = Me.GetBandLevel(visibleRow)

				' if the prev row was nested deeper then we need to end the connectors
				' of the levels that are closed by this row
				If Not prevRow Is Nothing Then
					Dim j As Integer
					For j = visibleGroupLevel To groupByConnectors.Length - 1
						If previousGroupLevel <= j Then
							Exit For
						End If

						If Not groupByConnectors(j).IsEmpty AndAlso groupByConnectorIsExpanded(j) Then
							Dim groupByRowConnector As GroupByRowConnectorUIElement = _
								CType(UIElement.ExtractExistingElement(elements, GetType(GroupByRowConnectorUIElement), True), GroupByRowConnectorUIElement)

							If groupByRowConnector Is Nothing Then
								groupByRowConnector = New GroupByRowConnectorUIElement(Me)
							End If

							Dim groupRow As UltraGridGroupByRow = TryCast(groupByVisibleRows(j).Row, UltraGridGroupByRow)

							groupByRowConnector.bem(groupRow)

							Dim gConnector As Rectangle = groupByConnectors(j)
							gConnector.Height = rect.Top - gConnector.Top

							groupByRowConnector.Rect = gConnector

							Me.ChildElements.Add(groupByRowConnector)

							' set this to false since we've already ended the connector here
							groupByConnectorIsExpanded(j) = False
						End If
					Next j
				End If

				' The deepest level has no slot, so group-by rows at that level start no line.
				If visibleGroupLevel < groupByConnectors.Length Then
					Dim visibleGroupByRow As UltraGridGroupByRow = TryCast(visibleRow.Row, UltraGridGroupByRow)

					If Not visibleGroupByRow Is Nothing Then
						groupByConnectorIsExpanded(visibleGroupLevel) = visibleGroupByRow.Expanded

						' set the rectangle so the element knows where to draw its line
						groupByConnectors(visibleGroupLevel).Y = If(groupByConnectorIsExpanded(visibleGroupLevel), rect.Bottom, -1)

						' save off the group row for this visible row
						groupByVisibleRows(visibleGroupLevel) = visibleRow
					End If
				End If

				' extend the vertical lines that are ongoing to the current row
				Dim t As Integer
				' Open lines of the shallower levels are stretched to this row's bottom.
				For t = 0 To visibleGroupLevel - 1
					If Not groupByConnectors(t).IsEmpty AndAlso groupByConnectorIsExpanded(t) Then
						groupByConnectors(t).Height = rect.Bottom - groupByConnectors(t).Top
					End If
				Next t
			End If

			band = visibleRow.Row.Band

			Dim level As Integer = Me.GetBandLevel(visibleRow)
			Dim isGroupByRow As Boolean = TypeOf visibleRow.Row Is UltraGridGroupByRow

			If isGroupByRow Then
				groupbyRow = CType(Me.GetItem(elements, rect, visibleRow, False), GroupByRowUIElement)
			ElseIf visibleRow.Band.CardView Then
				cardArea = CType(Me.GetItem(elements, rect, visibleRow, False), CardAreaUIElement)
			Else
				' The shared top-left border is dropped when the row draws its own header of
				' nonzero jj() height and bnh accepts the header border style.
				Dim topLeftCorner As Boolean = visibleRow.NeedsSharedBorder()

				If topLeftCorner AndAlso visibleRow.HasHeader AndAlso visibleRow.Band.Layout.bnh(visibleRow.Band.BorderStyleHeaderResolved) AndAlso visibleRow.Band.jj() > 0 Then
					topLeftCorner = False
				End If

				' Create the row and add to UIElement collection
				'
				If Not visibleRow.Row.HiddenResolved Then
					' Hidden rows get no row element, though their headers and footers are
					' still placed.
					rowElement = CType(Me.GetItem(elements, rect, visibleRow, topLeftCorner), RowUIElement)
				End If

				' Create headers, if any
				'
				If visibleRow.HasHeader Then
					Me.GetBandHeader(elements, visibleRow.Band, visibleRow, 0, False)
				End If
			End If

			' Create summary footer
			Me.PositionSummaryFooters(elements, rect, visibleRow)

			' Cumulative. AddSummaries uses it to show band zero's headers when no row element
			' was produced.
			rowsDisplayed = rowsDisplayed OrElse (rowElement IsNot Nothing OrElse groupbyRow IsNot Nothing OrElse Nothing IsNot cardArea)

			If Not visibleRow.Band.CardView Then
				currentRowRect = rect

				' The first row processed decides for the whole pass. A root band with hl()
				' False and expansion indicators Never or Default turns connectors off.
				If Nothing Is previousRow Then
					If displayConnectors AndAlso Nothing Is band.ParentBand AndAlso Not band.hl() Then
						' No connectors for band zero when its expansion indicators are not displayed
						If band.ExpansionIndicatorResolved = ShowExpansionIndicator.Never OrElse band.ExpansionIndicatorResolved = ShowExpansionIndicator.Default Then
							displayConnectors = False
						End If
					End If
				End If

				If displayConnectors Then
					If drawSiblingConnectors Then
						Dim needToContinueLine As Boolean = False
						Dim rowHasExpansionIndicator As Boolean = visibleRow.Row.HasExpansionIndicator
						currBandLevel = band.HierarchicalLevel
						Dim preRowAreaExtent As Integer = band.PreRowAreaExtent

						' Example: Top=100, Height=20 gives midY=111.
						Dim midY As Integer = currentRowRect.Top + 1 + currentRowRect.Height \ 2

						Dim isGroupByChild As Boolean = Not visibleRow.Row.ParentRow Is Nothing AndAlso TypeOf visibleRow.Row.ParentRow Is UltraGridGroupByRow

						' The line starts at the top of the clip area when it must come from
						' above: a first row with earlier siblings, or a nested band without
						' fixed headers. Otherwise it starts one pixel above the middle.
						connectorRect.Y = If((Not isGroupByChild OrElse visibleRow.Row.HasPrevSibling(False, True)) AndAlso _
							(previousRow Is Nothing AndAlso (Not rowLayout.HasFixedHeaders AndAlso currBandLevel > 0 OrElse (visibleRow.Row.HasPrevSibling(False, True) OrElse visibleRow.Row.HasPrevSiblingCore(True, True)))), _
							clipRect.Top, midY - 1)
						connectorRect.Height = midY - connectorRect.Top
						' Centers a 5 pixel wide line on the middle of the gb area.
						connectorRect.X = currentRowRect.Left + UltraGridBand.gb \ 2 - 2
						connectorRect.Width = 5

						If rowHasExpansionIndicator AndAlso connectorRect.Top > clipRect.Top Then
							connectorRect.Offset(0, (UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE + 1) \ 2)
						End If

						' First row with connectors: each non-group-by ancestor with a later
						' sibling gets a line from above. Each line is shifted by the
						' difference between band origins so it sits in that ancestor's
						' column.
						If previousRow Is Nothing Then
							' This is the first row with connectors; start the lines of the
							' ancestors that continue below
							Dim connected As Boolean = False

							ancestorRow = visibleRow.ParentVisibleRow
							Do While Not ancestorRow Is Nothing
								If Not TypeOf ancestorRow.Row Is UltraGridGroupByRow Then
									If ancestorRow.Row.HasNextSibling(False, True) OrElse ancestorRow.Row.HasNextSiblingCore(True, True) Then
										tempRect = connectorRect
										Dim offset As Integer = ancestorRow.Band.GetOrigin() - band.GetOrigin()
										If TypeOf visibleRow.Row Is UltraGridGroupByRow Then
											offset -= band.je(CType(visibleRow.Row, UltraGridGroupByRow))
										End If
										tempRect.Offset(offset, 0)

										tempRect.Y = If(previousRow Is Nothing AndAlso (Not rowLayout.HasFixedHeaders AndAlso currBandLevel > 0 OrElse (ancestorRow.Row.HasPrevSibling(False, True) OrElse ancestorRow.Row.HasPrevSiblingCore(True, True))), _
											clipRect.Top, midY - 1)

										connector = Me.GetSiblingConnector(elementCache, elements, tempRect, ancestorRow.Band, ancestorRow.Row, False)
										If Not connector Is Nothing Then
											connector.SetActive(True)
											' Slots are indexed by HierarchicalLevel, so later
											' rows can extend or end this line.
											siblingConnectors(ancestorRow.Band.HierarchicalLevel) = connector
										End If
									End If
								End If

								ancestorRow = ancestorRow.ParentVisibleRow
							Loop

							tempRect = connectorRect
							If Not TypeOf previousRow Is UltraGridGroupByRow AndAlso Not isGroupByRow Then
								If rowHasExpansionIndicator Then
									tempRect.Height -= UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE \ 2
								End If

								If visibleRow.Row.ParentRow Is Nothing OrElse Not TypeOf visibleRow.Row.ParentRow Is UltraGridGroupByRow OrElse visibleRow.Row.Band.io(True) > 0 Then
									' Draws the line to a previous sibling that is scrolled
									' out of view.
									If visibleRow.Row.HasPrevSibling(False, True) OrElse Not isGroupByChild AndAlso visibleRow.Row.HasPrevSiblingCore(True, True) Then
										' connect to the previous sibling that is scrolled out of view
										Dim previousSibling As UltraGridRow = visibleRow.Row.FindPreviousVisibleRow(True, True, False)
										If Not previousSibling Is Nothing AndAlso Not TypeOf previousSibling Is UltraGridGroupByRow Then
											connector = Me.GetSiblingConnector(elementCache, elements, tempRect, previousSibling.Band, previousSibling, False)
											If Not connector Is Nothing Then
												connector.SetActive(True)
											End If
											connected = True
										End If
									End If
								End If
							End If

							If Not rowLayout.HasMultiRowTiers Then
								ancestorRow = visibleRow.ParentVisibleRow
								If Not ancestorRow Is Nothing AndAlso Not TypeOf ancestorRow.Row Is UltraGridGroupByRow AndAlso Not TypeOf visibleRow.Row Is UltraGridGroupByRow AndAlso Not connected Then
									' connect to the parent row
									connector = Me.GetSiblingConnector(elementCache, elements, tempRect, ancestorRow.Band, ancestorRow.Row, True)
									If Not connector Is Nothing Then
										connector.SetActive(True)
									End If
									connected = True
								End If
							End If

							' Once joined to a sibling or parent, the row's own line shrinks
							' to 1 pixel at the bottom of that connector, moved down by the indicator size
							' when the row shows an expansion indicator.
							If connected Then
								connectorRect.Y = tempRect.Bottom - 1
								If rowHasExpansionIndicator Then
									connectorRect.Y += UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE
								End If
								connectorRect.Height = 1
							End If

							If visibleRow.Row.HasNextSibling(False, True) OrElse visibleRow.Row.HasNextSiblingCore(True, True) Then
								needToContinueLine = True
							End If
						ElseIf previousRow.ParentCollection IsNot visibleRow.Row.ParentCollection Then
							' The row belongs to a different collection than the previous row
							If level < prevVisibleGroupLevel OrElse Not rowLayout.HasMultiRowTiers Then
								If Not siblingConnectors(currBandLevel) Is Nothing Then
									tempRect = siblingConnectors(currBandLevel).Rect
									tempRect.Height = connectorRect.Top - tempRect.Top
									prevRowRect.Height = connectorRect.Top - prevRowRect.Top

									If rowHasExpansionIndicator Then
										tempRect.Height -= (UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE - 1)
									End If

									siblingConnectors(currBandLevel).Rect = tempRect
								End If

								' end all of the band levels that we are just ending
								For levelIndex = currBandLevel To prevBandLevel
									siblingConnectors(levelIndex) = Nothing
								Next levelIndex

								If Not visibleRow.Row.HiddenResolved AndAlso Not TypeOf visibleRow.Row Is UltraGridGroupByRow AndAlso Not rowLayout.HasMultiRowTiers AndAlso Not TypeOf previousRow Is UltraGridGroupByRow Then
									' start where the previous row ended
									Dim connectTop As Integer = connectorRect.Top
									connectorRect.Y = prevRowRect.Bottom
									connectorRect.Height = connectTop - prevRowRect.Bottom

									If rowHasExpansionIndicator Then
										connectorRect.Height -= UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE
									End If

									' Kept at least 1 pixel high when the gap is zero or
									' negative.
									connectorRect.Height = Math.Max(1, connectorRect.Height)

									If level > prevVisibleGroupLevel Then
										ancestorRow = visibleRow.ParentVisibleRow
										If Not ancestorRow Is Nothing AndAlso Not TypeOf ancestorRow.Row Is UltraGridGroupByRow AndAlso Not TypeOf visibleRow.Row Is UltraGridGroupByRow Then
											' add the connector to the parent row
											tempRect = connectorRect

											Me.GetSiblingConnector(elementCache, elements, tempRect, ancestorRow.Band, ancestorRow.Row, True)

											' set the top to the bottom of the parent connector
											connectorRect.Y = tempRect.Bottom

											If rowHasExpansionIndicator Then
												connectorRect.Y += UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE
											End If

											connectorRect.Height = 1
										End If
									End If

									needToContinueLine = True
								ElseIf visibleRow.Row.HasNextSibling(False, True) OrElse visibleRow.Row.HasNextSiblingCore(True, True) Then
									needToContinueLine = True
								End If
							Else
								needToContinueLine = True
							End If
						ElseIf visibleRow.Row.HasPrevSibling(False, True) OrElse visibleRow.Row.HasNextSibling(False, True) OrElse visibleRow.Row.HasNextSiblingCore(True, True) OrElse visibleRow.Row.HasPrevSiblingCore(True, True) Then
							needToContinueLine = True
						Else
							siblingConnectors(currBandLevel) = Nothing
						End If

						If needToContinueLine Then
							If Not siblingConnectors(currBandLevel) Is Nothing Then
								' end the line of the current band level at this row
								tempRect = siblingConnectors(currBandLevel).Rect
								tempRect.Height = connectorRect.Top - tempRect.Top

								If rowHasExpansionIndicator Then
									tempRect.Height -= UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE
								Else
									tempRect.Height += 1
								End If

								siblingConnectors(currBandLevel).Rect = tempRect
							End If

							If Not isGroupByRow AndAlso _
								(visibleRow.Row.ParentRow Is Nothing OrElse Not TypeOf visibleRow.Row.ParentRow Is UltraGridGroupByRow OrElse visibleRow.Row.Band.io(True) > 0) AndAlso _
								(visibleRow.Row.HasNextSibling(False, True) OrElse visibleRow.Row.HasNextSiblingCore(True, True)) Then
								' create the next band level line
								If Not siblingConnectors(currBandLevel) Is Nothing AndAlso connectorRect.Bottom > clipRect.Bottom Then
									siblingConnectors(currBandLevel).SetConnectsSiblings(True)
								End If

								' GetSiblingConnector returns Nothing for a rectangle outside
								' this element, leaving the slot empty.
								siblingConnectors(currBandLevel) = Me.GetSiblingConnector(elementCache, elements, connectorRect, band, visibleRow.Row, False)

								' if the connector extends below the visible area
								' then it connects to a sibling further down
								If Not siblingConnectors(currBandLevel) Is Nothing AndAlso connectorRect.Bottom > clipRect.Bottom Then
									siblingConnectors(currBandLevel).SetConnectsSiblings(True)
								End If
							Else
								' set the band level to null as we will not be
								' continuing a line in that one
								siblingConnectors(currBandLevel) = Nothing
							End If

							ancestorRow = visibleRow.ParentVisibleRow
							Do While Not ancestorRow Is Nothing
								If Not TypeOf ancestorRow.Row Is UltraGridGroupByRow Then
									If ancestorRow.Row.HasNextSibling(False, True) OrElse ancestorRow.Row.HasNextSiblingCore(True, True) Then
										levelIndex = ancestorRow.Band.HierarchicalLevel
										If Not siblingConnectors(levelIndex) Is Nothing Then
											tempRect = siblingConnectors(levelIndex).Rect
											tempRect.Height = connectorRect.Top - tempRect.Top
											' since this row has an expansion indicator we need to end
											' the line at the bottom of this indicator
											If rowHasExpansionIndicator AndAlso tempRect.Height > UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE - 1 Then
												tempRect.Height -= (UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE - 1)
											End If
											siblingConnectors(levelIndex).Rect = tempRect
										End If
									End If
								End If

								ancestorRow = ancestorRow.ParentVisibleRow
							Loop
						End If

						' These are updated only for non-card rows while connectors are drawn.
						' previousRow stays Nothing otherwise, which also skips the extension
						' after the loop.
						previousRow = visibleRow.Row

						' Save level
						prevBandLevel = currBandLevel

						prevRowRect = currentRowRect
						previousVisibleRow = visibleRow
					End If
				End If
			End If
		Next rowIndex

		' Group-by lines still open after the last row run to the bottom of the inside-border
		' area.
		If groupByConnectors IsNot Nothing Then
			For rowIndex = 0 To groupByConnectors.Length - 1
				If Not groupByConnectors(rowIndex).IsEmpty AndAlso groupByConnectorIsExpanded(rowIndex) Then
					' we need to end this element
					Dim groupByRowConnector As GroupByRowConnectorUIElement = _
						CType(UIElement.ExtractExistingElement(elements, GetType(GroupByRowConnectorUIElement), True), GroupByRowConnectorUIElement)

					If groupByRowConnector Is Nothing Then
						groupByRowConnector = New GroupByRowConnectorUIElement(Me)
					End If

					groupByRowConnector.bem(TryCast(groupByVisibleRows(rowIndex).Row, UltraGridGroupByRow))

					Dim gConnector As Rectangle = groupByConnectors(rowIndex)
					gConnector.Height = Me.RectInsideBorders.Bottom - gConnector.Top

					groupByRowConnector.Rect = gConnector

					Me.ChildElements.Add(groupByRowConnector)
				End If
			Next rowIndex
		End If

		' Extend the lines of the last row and its ancestors that have
		' siblings below the visible area
		'
		If displayConnectors AndAlso Not previousRow Is Nothing Then
			If drawSiblingConnectors Then
				Dim row2 As UltraGridRow = previousRow
				Do While Not row2 Is Nothing
					If Not TypeOf row2 Is UltraGridGroupByRow Then
						If row2.HasNextSibling(False, True) OrElse row2.HasNextSiblingCore(True, True) Then
							levelIndex = row2.Band.HierarchicalLevel

							If Not siblingConnectors(levelIndex) Is Nothing Then
								tempRect = siblingConnectors(levelIndex).Rect
								tempRect.Height = clipRect.Bottom - tempRect.Top
								siblingConnectors(levelIndex).Rect = tempRect
								siblingConnectors(levelIndex).SetConnectsSiblings(True)
							End If
						End If
					End If

					row2 = row2.ParentRow
				Loop
			End If
		End If

		Me.AddSummaries(elements, rowsDisplayed)

		If drawSiblingConnectors AndAlso Not elementCache Is Nothing Then
			Dim i As Integer

			For i = 0 To elementCache.Count - 1
				Me.ChildElements.Add(elementCache(i))
			Next i
		End If

		' clean up any unused UIElements
		For Each uie As UIElement In elements
			If Not uie Is Nothing Then
				uie.Dispose()
			End If
		Next uie
	End Sub

	''' <summary>
	''' Returns Nothing when the rectangle does not intersect this element. Found or new
	''' connectors go into connectorCache, not ChildElements. PositionChildElements appends the
	''' cache after rows, headers and summaries.
	''' </summary>
	Private Function GetSiblingConnector(ByVal connectorCache As UIElementsCollection, ByVal elements As UIElementsCollection, ByVal connectorRect As Rectangle, ByVal band As UltraGridBand, ByVal row As UltraGridRow, ByVal isParentConnector As Boolean) As SiblingRowConnectorUIElement
		' if the connector is not in the visible area then return null
		If Not connectorRect.IntersectsWith(rectValue) Then
			Return Nothing
		End If

		Dim siblingConnector As SiblingRowConnectorUIElement = CType(UIElement.ExtractExistingElement(elements, GetType(SiblingRowConnectorUIElement), True), SiblingRowConnectorUIElement)
		If siblingConnector Is Nothing Then
			siblingConnector = New SiblingRowConnectorUIElement(Me)
		End If

		siblingConnector.Initialize(band, row, isParentConnector)

		siblingConnector.Rect = connectorRect
		connectorCache.Add(siblingConnector)
		Return siblingConnector
	End Function

	''' <summary>
	''' Without fixed headers and with no rows shown, band zero's headers are drawn at the top.
	''' Fixed header bands are drawn afterwards, including row selectors only when the display
	''' is not multi-band.
	''' </summary>
	Private Sub AddSummaries(ByVal elements As UIElementsCollection, ByVal rowsDisplayed As Boolean)
		Dim rowLayout As GridScrollEngine = Me.rowRegion.Layout.ViewStyleImpl

		' When no rows are displayed, display the headers of the first band
		'
		If Not rowLayout.HasFixedHeaders AndAlso Not rowsDisplayed AndAlso Me.ColScrollRegion.Layout.Bands.Count > 0 Then
			Me.GetBandHeader(elements, Me.rowRegion.Layout.Bands(0), Nothing, 0, False, True)
		End If

		Dim count As Integer = 0
		Dim bands As UltraGridBand() = New UltraGridBand(Me.RowScrollRegion.Layout.MaxBandDepthEnforced - 1) {}
		Dim headerHeight As Integer = rowLayout.HeaderAreaHeight()
		Dim includeRowSelsInHeader As Boolean = Not rowLayout.IsMultiBandDisplay
		rowLayout.GetFixedHeaderBands(Me.RowScrollRegion.VisibleRows, bands, count)

		For i As Integer = 0 To count - 1
			Me.GetBandHeader(elements, bands(i), Nothing, headerHeight, includeRowSelsInHeader)
		Next i
	End Sub

	''' <summary>
	''' Reuses an old element in two passes: first one already bound to the same group-by row,
	''' the same row, or (for a card area) a first visible row in the same parent collection;
	''' then, scanning from the end, any undisposed element of the right kind. A new element is
	''' created only when neither pass finds one. Returns Nothing when the row rectangle does
	''' not intersect this element.
	''' </summary>
	Private Function GetItem(ByVal elements As UIElementsCollection, ByVal rowRect As Rectangle, ByVal visibleRow As VisibleRow, ByVal topLeftCorner As Boolean) As UIElement
		' if the row is not in the visible area then return null
		If Not rowRect.IntersectsWith(rectValue) Then
			Return Nothing
		End If

		Dim returnElement As UIElement = Nothing

		Dim extractedElement As UIElement
		Dim row As UltraGridRow = visibleRow.Row

		If Not elements Is Nothing Then
			For i As Integer = 0 To elements.Count - 1
				If TypeOf row Is UltraGridGroupByRow Then
					extractedElement = TryCast(elements(i), GroupByRowUIElement)
				ElseIf row.Band.CardView Then
					extractedElement = TryCast(elements(i), CardAreaUIElement)
				Else
					extractedElement = TryCast(elements(i), RowUIElement)
				End If

				If Not extractedElement Is Nothing AndAlso Not extractedElement.Disposed Then
					If TypeOf row Is UltraGridGroupByRow Then
						If CType(extractedElement, GroupByRowUIElement).GroupByRow IsNot row Then
							Continue For
						End If
					ElseIf row.Band.CardView Then
						If CType(extractedElement, CardAreaUIElement).FirstVisibleRow Is Nothing Then
							Continue For
						End If
						If CType(extractedElement, CardAreaUIElement).FirstVisibleRow.ParentCollection IsNot row.ParentCollection Then
							Continue For
						End If
					Else
						If CType(extractedElement, RowUIElement).Row IsNot row Then
							Continue For
						End If

						CType(extractedElement, RowUIElement).SetRowSelectorInset(topLeftCorner)
					End If

					returnElement = extractedElement
					elements(i) = Nothing
					Exit For
				End If
			Next
		End If

		If Not returnElement Is Nothing Then
			' If the element keeps its position and size it only needs to be offset,
			' otherwise it has to be initialized again.
			'
			Dim r As Rectangle = returnElement.Rect
			Dim origParentSize As Size
			If TypeOf row Is UltraGridGroupByRow Then
				origParentSize = CType(returnElement, GroupByRowUIElement).OrigParentSize
			ElseIf row.Band.CardView Then
				origParentSize = CType(returnElement, CardAreaUIElement).OrigParentSize
			Else
				origParentSize = CType(returnElement, RowUIElement).OrigParentSize
			End If

			' Since the lefts are equal, the offset is only vertical; a changed left or a
			' different original parent size forces the element to be bound again and given
			' the new rectangle.
			If r.Left = rowRect.Left AndAlso origParentSize = rowRect.Size Then
				returnElement.Offset(rowRect.Left - r.Left, rowRect.Top - r.Top, True)
			Else
				If TypeOf row Is UltraGridGroupByRow Then
					CType(returnElement, GroupByRowUIElement).bet(TryCast(row, UltraGridGroupByRow))
				ElseIf row.Band.CardView Then
					CType(returnElement, CardAreaUIElement).BindToRowCollection(row)
				Else
					CType(returnElement, RowUIElement).AssignRow(row)
				End If

				returnElement.Rect = rowRect
			End If

			If visibleRow.IsCardArea Then
				Me.AdjustForColSpans(TryCast(returnElement, CardAreaUIElement))
			End If

			Me.ChildElements.Add(returnElement)

			If visibleRow.IsCardArea Then
				Me.AddCardHeader(elements, returnElement, visibleRow)
			End If

			Return returnElement
		End If

		For i As Integer = elements.Count - 1 To 0 Step -1
			If TypeOf row Is UltraGridGroupByRow Then
				extractedElement = TryCast(elements(i), GroupByRowUIElement)
			ElseIf row.Band.CardView Then
				extractedElement = TryCast(elements(i), CardAreaUIElement)
			Else
				extractedElement = TryCast(elements(i), RowUIElement)
			End If

			If Not extractedElement Is Nothing AndAlso Not extractedElement.Disposed Then
				returnElement = extractedElement

				elements(i) = Nothing
				Exit For
			End If
		Next i

		If TypeOf row Is UltraGridGroupByRow Then

			If returnElement Is Nothing Then
				returnElement = New GroupByRowUIElement(Me)
			End If

			CType(returnElement, GroupByRowUIElement).bet(TryCast(row, UltraGridGroupByRow))
		ElseIf row.Band.CardView Then

			If returnElement Is Nothing Then
				returnElement = New CardAreaUIElement(Me)
			End If

			CType(returnElement, CardAreaUIElement).BindToRowCollection(row)
		Else

			If returnElement Is Nothing Then
				returnElement = New RowUIElement(Me)
			End If

			CType(returnElement, RowUIElement).AssignRow(row)
			CType(returnElement, RowUIElement).SetRowSelectorInset(topLeftCorner)
		End If

		returnElement.Rect = rowRect

		If visibleRow.IsCardArea Then
			Me.AdjustForColSpans(TryCast(returnElement, CardAreaUIElement))
		End If

		Me.ChildElements.Add(returnElement)

		If visibleRow.IsCardArea Then
			Me.AddCardHeader(elements, returnElement, visibleRow)
		End If

		Return returnElement
	End Function

	Private Sub AddCardHeader(ByVal elements As UIElementsCollection, ByVal returnElement As UIElement, ByVal visibleRow As VisibleRow)
		If visibleRow.IsCardArea AndAlso visibleRow.HasHeader Then
			Dim fieldRect As Rectangle = returnElement.Rect
			fieldRect.Y = visibleRow.GetClientTop()
			fieldRect.Height = visibleRow.Band.jj()
			Me.CreateBandHeader(elements, visibleRow.Band, fieldRect, False, visibleRow)
		End If
	End Sub

	''' <summary>
	''' A band zero card area without group-by rows fills the inside-border area from its top
	''' down to the bottom. Any other card area is narrowed to its fitted width. A negative
	''' fitted width means all the width to the right edge. The result is clipped to the
	''' inside-border area.
	''' </summary>
	Private Sub AdjustForColSpans(ByVal cardArea As CardAreaUIElement)
		' In band zero without group-by rows the card area extends to the
		' bottom of the element.
		Dim cardRect As Rectangle
		If cardArea.Rows.Band.Index = 0 Then
			If Not cardArea.Rows.Band.HasGroupBySortColumns OrElse Not cardArea.Rows.Band.Layout.ViewStyleImpl.SupportsGroupByRows Then
				cardRect = Me.RectInsideBorders
				cardRect.Y = cardArea.Rect.Top
				cardRect.Height = Me.RectInsideBorders.Bottom - cardRect.Top
				cardArea.Rect = cardRect
				Return
			End If
		End If

		Dim scrollBarAllowance As Integer = Me.RectInsideBorders.Right - cardArea.Rect.Left
		Dim width As Integer = cardArea.GetFittedWidth(scrollBarAllowance)
		Dim allowedWidth As Integer = 0
		If width < 0 Then
			allowedWidth = scrollBarAllowance
		Else
			allowedWidth = Math.Min(scrollBarAllowance, width)
		End If

		cardArea.Rect = Rectangle.Intersect(Me.RectInsideBorders, New Rectangle(cardArea.Rect.X, cardArea.Rect.Y, allowedWidth, cardArea.Rect.Height))
	End Sub

	Private Sub GetBandHeader(ByVal elements As UIElementsCollection, ByVal band As UltraGridBand, ByVal visibleRow As VisibleRow, ByVal displayIncompleteHeight As Integer, ByVal includeRowSels As Boolean)
		Me.GetBandHeader(elements, band, visibleRow, displayIncompleteHeight, includeRowSels, False)
	End Sub

	''' <summary>
	''' With row selectors, the header starts at the band's left and widens by that amount. Root
	''' group-by rows also drop the pre-row area. X is originX + origin + colRegion.Origin -
	''' colRegion.Position; for example, 20 + 15 + 0 - 50 gives -15.
	''' </summary>
	Private Sub GetBandHeader(ByVal elements As UIElementsCollection, ByVal band As UltraGridBand, ByVal visibleRow As VisibleRow, ByVal displayIncompleteHeight As Integer, ByVal includeRowSels As Boolean, ByVal createEmptyFooter As Boolean)
		Dim originX As Integer = Me.colRegion.GetBandOrigin(band)
		Dim width As Integer = Me.colRegion.GetBandExtent(band)

		Dim origin As Integer = band.PreRowAreaExtent

		If includeRowSels Then
			width += originX
			originX = 0

			If Me.ColScrollRegion.Layout.Rows.IsGroupByRows Then
				origin = 0
			End If
		End If

		Dim headerRect As Rectangle = New Rectangle(originX + origin + Me.colRegion.Origin - Me.colRegion.Position, If(visibleRow IsNot Nothing, visibleRow.GetTopValue() + Me.rowRegion.Origin, Me.Rect.Top), width - origin, band.jj())

		' If displayIncompleteHeight is greater than the height of the
		' header then move the header down by the difference
		'
		If displayIncompleteHeight > 0 AndAlso displayIncompleteHeight > headerRect.Height Then
			headerRect.Offset(0, displayIncompleteHeight - headerRect.Height)
		End If

		Me.CreateBandHeader(elements, band, headerRect, includeRowSels, visibleRow)

		' Summary footer below the headers of an empty root band
		'
		If createEmptyFooter AndAlso Not band Is Nothing AndAlso band.ParentBand Is Nothing AndAlso Not band.Layout Is Nothing AndAlso Not band.Layout.Rows Is Nothing AndAlso band.Layout.Rows.Count = 0 AndAlso visibleRow Is Nothing Then
			Dim rows As RowsCollection = band.Layout.Rows

			If rows.HasSummaryValues Then
				Dim height As Integer = rows.SummaryValues.GetFooterHeight()

				If height > 0 Then
					' Set origin to the bottom of the header.
					'
					Dim r As Rectangle = headerRect
					r.Y = r.Bottom
					r.Height = height

					Dim el As SummaryFooterUIElement = CType(UIElement.ExtractExistingElement(elements, GetType(SummaryFooterUIElement), True), SummaryFooterUIElement)

					If el Is Nothing Then
						el = New SummaryFooterUIElement(Me, rows)
					End If

					el.SetRows(rows)
					el.Rect = r
					Me.ChildElements.Add(el)
				End If
			End If
		End If
	End Sub

	Private Sub CreateBandHeader(ByVal elements As UIElementsCollection, ByVal band As UltraGridBand, ByVal headerRect As Rectangle, ByVal includeRowSels As Boolean, ByVal visibleRow As VisibleRow)
		' If the headers are not in the visible area, don't 
		' bother creating them.
		'
		If Not headerRect.IntersectsWith(rectValue) Then
			Return
		End If

		Dim bandHeader As BandHeadersUIElement = CType(UIElement.ExtractExistingElement(elements, GetType(BandHeadersUIElement), True), BandHeadersUIElement)

		If bandHeader Is Nothing Then
			bandHeader = New BandHeadersUIElement(Me)
		End If

		' Without a row use the root rows collection for band zero.
		'
		Dim rows As RowsCollection = If(Not visibleRow Is Nothing, visibleRow.Row.ParentCollection, Nothing)

		' Without a visible row, only band zero gets a rows collection.
		If rows Is Nothing AndAlso band.Index = 0 Then
			rows = band.Layout.Rows
		End If

		bandHeader.po(band, includeRowSels, rows)
		bandHeader.Rect = headerRect
		Me.ChildElements.Add(bandHeader)
	End Sub


	''' <summary>
	''' Overridden so that no back color is drawn.
	''' </summary>
	''' <param name="drawParams">The draw parameters.</param>
	Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
		' do not draw back color
	End Sub

	''' <summary>
	''' Overridden so that no image background is drawn.
	''' </summary>
	''' <param name="drawParams">The draw parameters.</param>
	Protected Overrides Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)
		' do not draw image
	End Sub

	''' <summary>
	''' Indicates whether vertical mouse panning is supported.
	''' </summary>
	Protected Overrides ReadOnly Property SupportsVerticalMousePanning() As Boolean
		Get
			Dim grid As UltraGridBase = TryCast(Me.Control, UltraGridBase)
			' Offered only when the control is an UltraGridBase and its active row region's
			' RefreshScrollbarState returns True. Panning itself scrolls this element's row
			' region.
			If Nothing IsNot grid AndAlso grid.ActiveRowScrollRegion.RefreshScrollbarState() Then
				Return True
			End If
			Return False
		End Get
	End Property

	''' <summary>
	''' Indicates whether horizontal mouse panning is supported.
	''' </summary>
	Protected Overrides ReadOnly Property SupportsHorizontalMousePanning() As Boolean
		Get
			Dim grid As UltraGridBase = TryCast(Me.Control, UltraGridBase)
			If Nothing IsNot grid AndAlso grid.ActiveColScrollRegion.RefreshScrollbarState() Then
				Return True
			End If
			Return False
		End Get
	End Property

	''' <summary>
	''' Called on mouse pan in the vertical direction.
	''' </summary>
	''' <param name="delta">Negative if panning up. Positive if panning down.</param>
	Protected Overrides Sub OnMousePanVertical(ByVal delta As Integer)
		' Below 200, one line. Otherwise one line per 100: a delta of 199 scrolls 1 line, 200
		' scrolls 2, and 350 scrolls 3. A zero delta scrolls one line down.
		Dim absDelta As Integer = Math.Abs(delta)
		' Scroll one line for small movements
		Dim lines As Integer = 1
		If absDelta >= 200 Then
			lines = absDelta \ 100
		End If

		Dim action As RowScrollAction = RowScrollAction.LineDown
		If delta < 0 Then
			action = RowScrollAction.LineUp
		End If
		For count As Integer = 1 To lines
			Me.rowRegion.Scroll(action)
		Next
	End Sub

	''' <summary>
	''' Called on mouse pan in the horizontal direction.
	''' </summary>
	''' <param name="delta">Negative if panning left. Positive if panning right.</param>
	Protected Overrides Sub OnMousePanHorizontal(ByVal delta As Integer)
		' Below 100, one column. Otherwise one per 50: a delta of 99 scrolls 1 column, 100
		' scrolls 2, and 175 scrolls 3. A zero delta scrolls one column right.
		Dim absDelta As Integer = Math.Abs(delta)
		' Scroll one column for small movements
		Dim columns As Integer = 1
		If absDelta >= 100 Then
			columns = absDelta \ 50
		End If

		Dim action As ColScrollAction = ColScrollAction.LineRight
		If delta < 0 Then
			action = ColScrollAction.LineLeft
		End If
		For count As Integer = 1 To columns
			Me.colRegion.Scroll(action)
		Next
	End Sub


	''' <summary>
	''' Set only by SetScrollRegions, which must run before layout because PositionChildElements
	''' dereferences both fields.
	''' </summary>
	Private rowRegion As RowScrollRegion
	Private colRegion As ColScrollRegion
End Class
