''' <summary>
''' Keeps a row scroll region's list of visible rows in step with the grid layout and moves that
''' list when the user scrolls. PerformScroll refreshes the list, then dispatches on the scroll
''' event type to the first, last, line, page and end-of-scroll handlers. Each handler fills rows
''' through AddSiblingRows, AddRowAndChildren, AddChildRows and AddChildRowOfBand, which recurse
''' down the bands and consult ShouldStopScrolling after each row. The fetch state records the
''' anchor row, the previous row, the tier counters and the fetch direction; forward fetches append
''' rows with PositionNextRow, and backward fetches prepend them with PositionPreviousRow. The
''' scroll state is passed by reference so the pending offset and the region rectangles set here
''' reach the caller. The overridable properties default to a single-band, single-tier display, and
''' derived engines change them.
''' </summary>
Friend MustInherit Class GridScrollEngine

	Private gridLayout As UltraGridLayout

	Friend MustOverride Function IsColumnRegionVisible(ByVal region As ColScrollRegion) As Boolean

	' Set while rows are being added at the bottom of the visible rows area.
	Friend bottomAnchorRow As VisibleRow = Nothing

	Friend Sub New(ByVal layout As UltraGridLayout)
		Me.gridLayout = layout
	End Sub

	Friend ReadOnly Property Layout() As UltraGridLayout
		Get
			Return Me.gridLayout
		End Get
	End Property

	''' <summary>
	''' Runs only when auto-fit is on and the grid control's window exists. Any band that is hidden
	''' or in card view is left at its current widths.
	''' </summary>
	Friend Overridable Sub AutoFitColumnWidths()
		If Me.gridLayout.AutoFitColumns AndAlso Not Me.gridLayout.Grid Is Nothing AndAlso CType(Me.gridLayout.Grid, System.Windows.Forms.Control).Created Then
			Dim rect As System.Drawing.Rectangle = CType(Me.gridLayout.Grid, System.Windows.Forms.Control).ClientRectangle
			If Not rect.IsEmpty Then
				' Usable width is the client right edge minus a vertical scrollbar and the
				' resolved border; e.g. 400 - 17 - 2 gives 381 pixels per band. A result of zero
				' or less fits nothing.
				Dim width As Integer = rect.Right - System.Windows.Forms.SystemInformation.VerticalScrollBarWidth - Me.gridLayout.GetBorderWidth(Me.gridLayout.BorderStyleResolved)
				If width > 0 Then
					For i As Integer = 0 To Me.gridLayout.Bands.Count - 1
						Dim band As UltraGridBand = Me.gridLayout.Bands(i)
						If Not band.HiddenResolved AndAlso Not band.CardView Then
							band.BandAutoFitColumns(width)
						End If
					Next
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' False when there are no bands or when band 0 is shown as cards; otherwise headers sit in a
	''' fixed area above the rows, and row positions start below that area.
	''' </summary>
	Friend Overridable ReadOnly Property HasFixedHeaders() As Boolean
		Get
			If Me.gridLayout.Bands.Count < 1 OrElse Me.gridLayout.Bands(0).CardView Then
				Return False
			End If

			Return True
		End Get
	End Property

	''' <summary>
	''' The base engine behaves as single band. This value gates header extent, child-band fetching,
	''' filtering rules and the group-by indent.
	''' </summary>
	Friend Overridable ReadOnly Property IsMultiBandDisplay() As Boolean
		Get
			Return False
		End Get
	End Property

	Friend Overridable ReadOnly Property IsOutlookGroupBy() As Boolean
		Get
			Return False
		End Get
	End Property

	Friend Overridable ReadOnly Property HasMultiRowTiers() As Boolean
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' Row positioning and offset code calls this repeatedly. It returns the same value as
	''' GetHeaderExtent with reCreate set.
	''' </summary>
	Friend Overridable Function HeaderAreaHeight() As Integer
		Return Me.GetHeaderExtent(True)
	End Function

	''' <summary>
	''' The caller supplies the bands array, which must hold at least one element. The base ignores
	''' visibleRows and reports band 0 only when headers are fixed.
	''' </summary>
	Friend Overridable Sub GetFixedHeaderBands( _
		ByVal visibleRows As VisibleRowsCollection, _
		ByVal bands As UltraGridBand(), _
		ByRef count As Integer)

		count = 0

		If Me.HasFixedHeaders AndAlso (Me.gridLayout.Bands.Count > 0) Then
			count = 1
			bands(0) = Me.gridLayout.Bands(0)
		End If
	End Sub

	''' <summary>
	''' The result is the tallest header among non-hidden bands. In single-band display the loop
	''' stops after index 0 even when band 0 is hidden, so the extent is then 0.
	''' </summary>
	Friend Overridable Function GetHeaderExtent(ByVal reCreate As Boolean) As Integer
		Dim extent As Integer = 0

		If Me.HasFixedHeaders Then
			Dim bands As BandsCollection = Me.gridLayout.Bands
			If bands IsNot Nothing Then
				For i As Integer = 0 To bands.Count - 1
					Dim band As UltraGridBand = bands(i)
					If Not band.Hidden Then
						extent = Math.Max(extent, band.HeaderHeight(reCreate))
					End If

					' Only the first band counts in single band display.
					If Not Me.IsMultiBandDisplay Then
						Exit For
					End If
				Next
			End If
		End If

		Return extent
	End Function

	''' <summary>
	''' Recurses through expanded rows to find the deepest visible row drawn last under the given
	''' row. A group-by row's children belong to its own band; other rows use each band whose parent
	''' band is the row's band. A matching band later in the collection replaces an earlier band's
	''' result. Returns Nothing for a collapsed row or for a row without visible children.
	''' </summary>
	Friend Function FindLastVisibleDescendant(ByVal row As UltraGridRow) As UltraGridRow
		Dim result As UltraGridRow = Nothing

		If row IsNot Nothing AndAlso row.IsExpanded Then
			For i As Integer = 0 To Me.Layout.Bands.Count - 1
				Dim band As UltraGridBand = Me.Layout.Bands(i)
				If Not band.Hidden Then
					If (TypeOf row Is UltraGridGroupByRow AndAlso row.Band Is band) OrElse _
						(Not TypeOf row Is UltraGridGroupByRow AndAlso row.Band Is band.ParentBand) Then
						Dim lastChild As UltraGridRow = Nothing
						lastChild = row.GetChild(ChildRow.Last, band)
						If lastChild IsNot Nothing Then
							Dim visibleChild As UltraGridRow = Nothing
							visibleChild = lastChild.FindPreviousVisibleRow(False, False, True)
							If visibleChild IsNot Nothing Then
								' The visible child may itself be expanded, so its own last
								' descendant is preferred; the child is used only when it has
								' none.
								result = Me.FindLastVisibleDescendant(visibleChild)
								If result Is Nothing Then
									result = visibleChild
								End If
							End If
						End If
					End If
				End If
			Next
		End If

		Return result
	End Function

	''' <summary>
	''' Discards the list and climbs from the region's first row towards a row at which display can
	''' begin, then fetches forward from it. A root row always ends the climb. A row whose parent is
	''' a group-by row also ends it. In multi-band display, a visible row with all ancestors
	''' expanded ends it as well. In the base single-band engine, any other child row climbs to its
	''' root.
	''' </summary>
	Friend Overridable Sub RebuildVisibleRows(ByVal region As RowScrollRegion)
		region.VisibleRows.ClearRows()

		Dim row As UltraGridRow = region.FirstRow
		Do While row IsNot Nothing
			If row.ParentRow Is Nothing Then
				Exit Do
			End If

			Dim hidden As Boolean = row.HiddenResolved
			Dim skipFollowing As Boolean
			' When filtering, a hidden row that ShouldSkipRow keeps (the first row of a collection
			' with no visible rows) counts as visible here.
			If hidden AndAlso Me.IsFilteringRows() AndAlso Not Me.ShouldSkipRow(region, row, skipFollowing) Then
				hidden = False
			End If

			If (Me.IsMultiBandDisplay AndAlso Not hidden AndAlso row.AllAncestorsExpanded AndAlso _
				(Not Me.HasMultiRowTiers OrElse row.ParentRow Is Nothing OrElse row.HasPrevSibling(False, True) OrElse row.HasPrevSiblingSpanningBands(True))) _
				OrElse TypeOf row.ParentRow Is UltraGridGroupByRow Then
				Exit Do
			End If

			row = row.ParentRow
		Loop

		If row IsNot Nothing Then
			' The region's first row is updated only when the row is visible. The fetch below
			' still starts from a hidden placeholder row.
			If Not row.HiddenResolved Then
				region.SetFirstRow(row)
			End If

			' An anchor makes AddSiblingRows descend from the root rows to the anchor's collection
			' before it starts adding rows.
			Dim fetchState As New RowFetchState(region)
			fetchState.AnchorRow = row
			Me.AddSiblingRows(fetchState, Nothing, Nothing)
		End If
	End Sub

	''' <summary>
	''' Validation repositions the rows that remain. When it returns False it has already rebuilt
	''' the list, so no fill is needed.
	''' </summary>
	Friend Overridable Sub RefreshVisibleRows(ByVal region As RowScrollRegion)
		Dim fetchState As New RowFetchState(region)
		If Not Me.ValidateVisibleRows(region, fetchState) Then
			Return
		End If

		Me.FillVisibleRows(region, fetchState)
	End Sub

	''' <summary>
	''' Indents 15 pixels per group-by column; e.g. LastGroupByColIndex 1 gives 30. The parent
	''' band's pre-row area is then added to that.
	''' </summary>
	Friend Function GetGroupByIndent(ByVal band As UltraGridBand) As Integer
		Dim indent As Integer = 0

		If band.HasGroupBySortColumns Then
			indent = (1 + band.SortedColumns.LastGroupByColIndex) * 15

			If band.PreRowAreaExtent > 0 Then
				Dim hasGroupByExpansionIndicator As Boolean = True
				' Never removes the indicator, Default follows multi-band display, and any other
				' value keeps it.
				Select Case band.ExpansionIndicatorResolved
					Case ShowExpansionIndicator.Never
						hasGroupByExpansionIndicator = False
					Case ShowExpansionIndicator.Default
						hasGroupByExpansionIndicator = Me.IsMultiBandDisplay
				End Select

				If hasGroupByExpansionIndicator Then
					' Integer division binds tighter than subtraction, so the two halved widths
					' are computed first and their difference is subtracted from the indent.
					indent -= UltraGridBand.EXPANSION_INDICATOR_WIDTH \ 2 - UltraGridBand.DEFAULT_GROUPBYINDENT_WIDTH \ 2
				End If
			End If

			If band.ParentBand IsNot Nothing Then
				indent += band.ParentBand.PreRowAreaExtent
			End If
		End If

		Return indent
	End Function

	''' <summary>
	''' Walks the band's headers in display order from the band's origin. Each header that overlaps
	''' the window from Position to Position + Extent becomes a visible header. Returns True if at
	''' least one was added.
	''' </summary>
	Protected Function BuildVisibleHeaders( _
		ByVal region As ColScrollRegion, _
		ByVal band As UltraGridBand) As Boolean

		If band.HiddenResolved Then
			Return False
		End If

		Dim hasHeaders As Boolean = False
		Dim pos As Integer = region.Position
		Dim xPos As Integer
		If region.IsExclusive Then
			xPos = region.GetBandOrigin(band)
		Else
			xPos = band.GetOrigin(BandOrigin.RowSelector)
		End If

		Dim header As HeaderBase
		Dim newHeader As VisibleHeader
		Dim e As HeadersCollection.HeaderEnumerator = band.OrderedHeaders.GetEnumerator()
		While e.MoveNext()
			header = e.Current
			If Not header.Hidden Then
				If region.IsExclusive Then
					' Headers owned by another exclusive region are skipped without advancing
					' xPos, so they take no horizontal space in this region.
					If Not header.ExclusiveColScrollRegion Is region.ExclusiveColScrollRegion Then
						Continue While
					End If
				ElseIf Not header.ExclusiveColScrollRegion Is Nothing Then
					Continue While
				End If

				' Headers are in left-to-right order, so the first one that starts past the right
				' edge ends the walk; e.g. Position 100 and Extent 300 stop at x = 410.
				If xPos > pos + region.Extent Then
					Exit While
				End If

				' A header is kept when its right edge reaches the window; e.g. x = 50 with width
				' 60 ends at 110, which is not less than 100, so it is added.
				If xPos + header.Extent >= pos Then
					newHeader = region.VisibleHeaders.AcquireVisibleHeader()
					newHeader.AssignHeader(header, xPos)
					region.VisibleHeaders.AddVisibleHeader(newHeader)

					hasHeaders = True
				End If

				xPos += header.Extent
			End If
		End While

		Return hasHeaders
	End Function

	''' <summary>
	''' The base adds no offset between bands, and ApplyBandOffset below does nothing.
	''' </summary>
	Friend Overridable Sub GetBandOffset( _
		ByVal band As UltraGridBand, _
		ByVal previousBand As UltraGridBand, _
		ByRef offset As Integer)

		offset = 0
	End Sub

	Friend Overridable Sub ApplyBandOffset( _
		ByVal band As UltraGridBand, _
		ByVal offset As Integer)
	End Sub

	''' <summary>
	''' Places a header directly after the previous one; e.g. origin 40 with extent 80 puts the next
	''' header at 120. The first header starts at 0.
	''' </summary>
	Friend Overridable Sub PositionHeader( _
		ByVal region As ColScrollRegion, _
		ByVal currentHeader As HeaderBase, _
		ByVal previousHeader As HeaderBase)

		Dim relativeOrigin As Integer = 0

		If Not previousHeader Is Nothing Then
			relativeOrigin = previousHeader.Extent + previousHeader.Origin
		End If

		Me.SetHeaderOrigin(currentHeader, relativeOrigin)
	End Sub

	Friend Overridable Sub SetHeaderOrigin( _
		ByVal header As HeaderBase, _
		ByVal relativeOrigin As Integer)

		' Offset the first header of an exclusive col region by the pre row area.
		If Not header.ExclusiveColScrollRegion Is Nothing AndAlso header.FirstItem Then
			relativeOrigin += header.Band.PreRowAreaExtent
		End If

		header.SetOrigin(relativeOrigin)
	End Sub

	''' <summary>
	''' A root row with no previous sibling is the top of the grid, so the upward scroll handlers
	''' return early when it heads the list.
	''' </summary>
	Friend Overridable Function IsFirstRootRow(ByVal row As VisibleRow) As Boolean
		Return row.Row.ParentRow Is Nothing AndAlso Not row.Row.HasPrevSibling()
	End Function

	''' <summary>
	''' Does nothing when the list already starts at the first root row. Otherwise it resets the
	''' first row to the grid's edge row, rebuilds, and flags a pending update with no pixel offset.
	''' </summary>
	Private Sub ScrollToFirst(ByRef state As ScrollState)
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		If visibleRows.Count > 0 AndAlso Me.IsFirstRootRow(visibleRows(0)) Then
			Return
		End If

		Dim firstRow As UltraGridRow = Nothing
		If Me.Layout IsNot Nothing Then
			firstRow = Me.Layout.Grid.GetEdgeRow(True)
		End If

		state.ScrollRegion.SetFirstRow(firstRow)
		Me.RebuildVisibleRows(state.ScrollRegion)
		state.IsPending = True
		state.PendingOffset = 0
	End Sub

	''' <summary>
	''' The extent is a throwaway. In the base both the band and the extent are ignored, and the
	''' result is only whether any rows are visible.
	''' </summary>
	Protected Function CanScrollWithBand(ByRef state As ScrollState, ByVal band As UltraGridBand) As Boolean
		Dim extent As Integer = 0
		Return Me.HasAnyVisibleRows(state, band, extent)
	End Function

	''' <summary>
	''' Overridable callers pass a band and extent. The base checks only the row count and leaves
	''' extent unchanged.
	''' </summary>
	Protected Function HasAnyVisibleRows(ByRef state As ScrollState, ByVal band As UltraGridBand, ByRef extent As Integer) As Boolean
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		If visibleRows.Count < 1 Then
			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' Throws InvalidOperationException when the layout has no grid. Otherwise it returns what
	''' GetPreviousVisibleRow gives for the last root row, which may be Nothing.
	''' </summary>
	Friend Overridable ReadOnly Property LastRow() As UltraGridRow
		Get
			Dim result As UltraGridRow = Nothing
			Dim grid As UltraGridBase = Me.Layout.Grid
			If grid Is Nothing Then
				Throw New InvalidOperationException(Infragistics.Shared.StringResources.GetString("LE_InvalidOperationException_302"))
			End If

			Dim lastGridRow As UltraGridRow = grid.GetRow(ChildRow.Last)
			If lastGridRow IsNot Nothing Then
				result = lastGridRow.GetPreviousVisibleRow()
			End If

			Return result
		End Get
	End Property

	Friend Overridable ReadOnly Property SupportsGroupByRows() As Boolean
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' False only in single-band display when band 0 filters all rows in the band. Multi-band
	''' display always counts as filtering, which turns on the hidden-placeholder rules used by the
	''' fetch code.
	''' </summary>
	Friend Function IsFilteringRows() As Boolean
		If Not Me.IsMultiBandDisplay AndAlso Me.Layout IsNot Nothing AndAlso Me.Layout.Bands IsNot Nothing AndAlso _
			Me.Layout.Bands(0) IsNot Nothing AndAlso RowFilterMode.AllRowsInBand = Me.Layout.Bands(0).RowFilterModeResolved Then
			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' Decides whether the fetch has filled enough rows. It never stops before the list holds two
	''' rows. With a tier limit, it stops once that many tier changes of the previous row have been
	''' counted. Going backward, it stops once the previous row reaches the header area plus the
	''' scroll offset. Going forward, it stops once the previous row starts past the region extent.
	''' </summary>
	Protected Function ShouldStopScrolling(ByRef state As RowFetchState) As Boolean
		If state.PreviousRow Is Nothing OrElse state.RowRegion.VisibleRows.Count < 2 Then
			Return False
		End If

		If Me.IsFilteringRows() AndAlso 1 = state.RowRegion.VisibleRows.Count AndAlso state.RowRegion.VisibleRows(0).Row.Hidden Then
			Return False
		End If

		If state.TierCount > 0 Then
			' Each change in the previous row's tier counts as one processed tier. E.g. with
			' TierCount 1 and CurrentTier 3, a previous row in tier 2 raises the count to 1 and
			' stops the fetch.
			If state.CurrentTier <> state.PreviousRow.Tier Then
				state.CurrentTier = state.PreviousRow.Tier
				state.ProcessedCount = state.ProcessedCount + 1
			End If

			If state.ProcessedCount >= state.TierCount Then
				' With multi-row tiers, a stop is allowed only at a row that starts a tier: one
				' with no parent visible row or one that has a previous sibling.
				Return Not Me.HasMultiRowTiers OrElse (state.PreviousRow.ParentVisibleRow Is Nothing OrElse _
					state.PreviousRow.Row.HasPrevSibling() OrElse state.PreviousRow.Row.HasPrevSiblingSpanningBands(True))
			End If
		End If

		If state.FetchBackward Then
			Dim reachedTop As Boolean = If(Me.HasFixedHeaders, _
				state.PreviousRow.OrigTop <= Me.HeaderAreaHeight() + state.RowRegion.ScrollOffset, _
				state.PreviousRow.OrigTop <= state.RowRegion.ScrollOffset)
			If Not reachedTop Then
				Return False
			End If

			Return Not Me.HasMultiRowTiers OrElse (state.PreviousRow.ParentVisibleRow Is Nothing OrElse _
				state.PreviousRow.Row.HasPrevSibling() OrElse state.PreviousRow.Row.HasPrevSiblingSpanningBands(True))
		End If

		' Forward fetch therefore adds one row beyond the bottom; e.g. with an extent of 300, a
		' previous row at top 310 ends it.
		Return state.PreviousRow.OrigTop > state.RegionExtent
	End Function

	''' <summary>
	''' Adds one row and, if it is expanded, its children, in the order the fetch direction needs.
	''' Going forward, the row is inserted and positioned before its children so they stack below
	''' it. Going backward, the children come first and the row is then prepended above them,
	''' becoming the new FirstRow. While an anchor is still set the row is only a step on the path
	''' to it: it is neither inserted nor positioned.
	''' </summary>
	Protected Function AddRowAndChildren(ByRef state As RowFetchState, ByVal row As VisibleRow, ByVal includeChildren As Boolean) As Boolean
		Dim added As Boolean = False
		Dim noAnchor As Boolean = state.AnchorRow Is Nothing
		Dim visible As Boolean = Not row.Row.HiddenResolved

		' When filtering, the hidden first row of a collection with no visible rows is still
		' placed, so that collection keeps a placeholder row.
		If Not visible AndAlso Me.IsFilteringRows() AndAlso row.Row.Index = 0 AndAlso Not row.Row.ParentCollection.HasVisibleRows() Then
			visible = True
		End If

		If Me.ShouldStopScrolling(state) OrElse Not visible Then
			Return False
		End If

		If Not state.FetchBackward Then
			If noAnchor Then
				state.RowRegion.VisibleRows.InsertRowBefore(row, state.FirstRow)
				added = True
			End If
		End If

		If noAnchor AndAlso Not state.FetchBackward Then
			Me.PositionNextRow(state, row)
			state.PreviousRow = row
		End If

		If includeChildren AndAlso row.Row.Expanded AndAlso Not row.Row.HiddenResolved AndAlso Not Me.ShouldStopScrolling(state) Then
			' If(..., True, added) keeps added True once any earlier step added a row.
			added = If(Me.AddChildRows(state, row), True, added)
		End If

		If state.FetchBackward Then
			If Not noAnchor OrElse Me.ShouldStopScrolling(state) Then
				Return added
			End If

			Me.PositionPreviousRow(state, row)
			state.PreviousRow = row
			state.RowRegion.VisibleRows.InsertRowBefore(row, state.FirstRow)
			added = True
			state.FirstRow = row
		End If

		Return added
	End Function

	''' <summary>
	''' Card rows and collapsed rows add nothing. A group-by row expands into its single child
	''' collection. In single-band display, ordinary rows add no child bands here.
	''' </summary>
	Protected Function AddChildRows(ByRef state As RowFetchState, ByVal row As VisibleRow) As Boolean
		If Not row.Row.Expanded OrElse row.Row.IsCard Then
			Return False
		End If

		If TypeOf row.Row Is UltraGridGroupByRow Then
			Return Me.AddChildRowOfBand(state, row, Nothing)
		End If

		If Not Me.IsMultiBandDisplay Then
			Return False
		End If

		Dim isOnAnchorPath As Boolean
		Dim added As Boolean = False
		Dim bands As BandsCollection = Me.gridLayout.Bands
		Dim startIndex, endIndex, stepValue As Integer
		' Going backward, bands are walked in reverse so the last child band's rows are placed
		' nearest the row that is being fetched upward from.
		If state.FetchBackward Then
			startIndex = bands.Count - 1
			endIndex = 0
			stepValue = -1
		Else
			startIndex = 0
			endIndex = bands.Count - 1
			stepValue = 1
		End If

		For i As Integer = startIndex To endIndex Step stepValue
			Dim band As UltraGridBand = bands(i)
			If Not band.HiddenResolved AndAlso band.ParentBand Is row.Band Then
				' While an anchor is pending, only child bands on the anchor's band ancestry are
				' entered, so the descent reaches the anchor without adding rows from unrelated
				' bands.
				If state.AnchorRow IsNot Nothing Then
					Dim ancestorBand As UltraGridBand = state.AnchorRow.Band
					isOnAnchorPath = False
					Do While ancestorBand IsNot Nothing
						If ancestorBand Is band Then
							isOnAnchorPath = True
							Exit Do
						End If
						ancestorBand = ancestorBand.ParentBand
					Loop
				Else
					isOnAnchorPath = True
				End If

				If isOnAnchorPath Then
					added = If(Me.AddChildRowOfBand(state, row, band), True, added)
				End If
			End If
		Next

		Return added
	End Function

	''' <summary>
	''' Starts at the first visible child, or the last one when fetching backward. If every child is
	''' hidden and filtering is on, it falls back to the first child so a placeholder can be shown.
	''' Then the sibling walk takes over.
	''' </summary>
	Protected Overridable Function AddChildRowOfBand(ByRef state As RowFetchState, ByVal row As VisibleRow, ByVal band As UltraGridBand) As Boolean
		Dim child As UltraGridRow = row.Row.GetChild(If(state.FetchBackward, ChildRow.Last, ChildRow.First), band)
		While child IsNot Nothing AndAlso child.HiddenResolved
			child = child.GetSibling(If(state.FetchBackward, SiblingRow.Previous, SiblingRow.Next), False)
		End While

		If child Is Nothing AndAlso Me.IsFilteringRows() Then
			child = row.Row.GetChild(ChildRow.First, band)
		End If

		Dim added As Boolean = False
		If child IsNot Nothing Then
			added = Me.AddSiblingRows(state, row, child)
		End If

		Return added
	End Function

	''' <summary>
	''' Adds a run of sibling rows and their descendants from one collection; a row of Nothing means
	''' the root rows. With an anchor set, it first finds where the anchor or one of its ancestors
	''' lives in this collection. It then starts the walk there, reusing the VisibleRow passed in
	''' NextRow when possible. It stops as soon as ShouldStopScrolling reports the region full.
	''' </summary>
	Protected Function AddSiblingRows(ByRef state As RowFetchState, ByVal parentRow As VisibleRow, ByVal row As UltraGridRow) As Boolean
		Dim current As VisibleRow = Nothing
		Dim rows As RowsCollection = If(row IsNot Nothing, row.ParentCollection, Me.gridLayout.Rows)
		Dim added As Boolean = False
		Dim addAgain As Boolean = False
		Dim includeChildren As Boolean = True

		If Me.ShouldStopScrolling(state) Then
			Return False
		End If

		Dim ancestor As UltraGridRow
		If state.AnchorRow IsNot Nothing Then
			' The anchor is in this collection. Clearing it switches later calls into adding mode,
			' and its VisibleRow is reassigned to refresh it.
			If state.AnchorRow.ParentCollection Is rows Then
				row = state.AnchorRow
				state.AnchorRow = Nothing
				current = state.NextRow
				If current IsNot Nothing Then
					current.AssignRow(current.ParentVisibleRow, current.Row)
				End If

				If state.FetchBackward Then
					' Going backward, the anchor's children lie below it and are already on
					' screen, so they are not fetched again.
					includeChildren = False
				End If
			Else
				ancestor = state.AnchorRow.ParentRow
				If state.NextRow IsNot Nothing Then
					current = state.NextRow.ParentVisibleRow
				End If

				' Climbs the anchor's ancestors and the reused visible row's parents in step, so
				' current ends at the same level as the ancestor found in this collection.
				While ancestor IsNot Nothing
					If ancestor.ParentCollection Is rows Then
						row = ancestor
						If state.FetchBackward Then
							' Going backward, the first pass only descends to the anchor, so the
							' ancestor must be added a second time afterwards to be placed above
							' its children.
							addAgain = True
						End If
						Exit While
					End If

					ancestor = ancestor.ParentRow
					If current IsNot Nothing Then
						current = current.ParentVisibleRow
					End If
				End While
			End If
		End If

		If row Is Nothing Then
			Return False
		End If

		If current Is Nothing Then
			current = state.RowRegion.VisibleRows.VisibleRowFromCache
			current.AssignRow(parentRow, row)
		End If

		' With an anchor still pending, this call only descends towards it; it also returns False
		' when the row is hidden or the region is full.
		If Not Me.AddRowAndChildren(state, current, includeChildren) Then
			Return False
		End If

		If Me.ShouldStopScrolling(state) Then
			Return True
		End If

		added = True

		If addAgain AndAlso Not Me.AddRowAndChildren(state, current, False) Then
			Return added
		End If

		' The sibling walk is skipped for a card row.
		If row.IsCard Then
			Return True
		End If

		Dim sibling As UltraGridRow = row
		While Not Me.ShouldStopScrolling(state)
			' Walks next siblings going forward and previous siblings going backward, one
			' VisibleRow from the cache per visible sibling.
			sibling = sibling.GetSibling(If(state.FetchBackward, SiblingRow.Previous, SiblingRow.Next), False)
			If sibling Is Nothing Then
				Exit While
			End If

			Dim visible As Boolean = Not sibling.HiddenResolved
			If Not visible AndAlso Me.IsFilteringRows() AndAlso sibling.Index = 0 AndAlso Not sibling.ParentCollection.HasVisibleRows() Then
				visible = True
			End If

			If visible Then
				current = state.RowRegion.VisibleRows.VisibleRowFromCache
				current.AssignRow(parentRow, sibling)
				' The walk ends, reporting False, as soon as a sibling is not added.
				If Not Me.AddRowAndChildren(state, current, True) Then
					Return False
				End If
			End If
		End While

		Return added
	End Function

	''' <summary>
	''' Fills the region backward from the grid's last row so it sits at the bottom. It then steps
	''' up one line and down again, and repeats the down step until the last visible row is the same
	''' object at the same top. PendingScrollType is set to EndScroll before each step. Because this
	''' handler runs for Last, that makes the pending type differ from the scroll type, so the steps
	''' move whole rows and not pixels.
	''' </summary>
	Private Sub ScrollToLast(ByRef state As ScrollState)
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		' PerformScroll calls this only with a non-empty list.
		Dim topRow As VisibleRow = visibleRows(0)
		Dim band As UltraGridBand = Nothing
		If topRow IsNot Nothing AndAlso topRow.HasHeader Then
			band = topRow.Band
		End If

		If Not state.IsComplete AndAlso Not Me.CanScrollWithBand(state, band) Then
			Return
		End If

		Dim lastGridRow As UltraGridRow = Me.LastRow
		If lastGridRow Is Nothing Then
			Return
		End If

		state.ScrollRegion.ClearVisibleRows()

		Dim fetchState As New RowFetchState(state.ScrollRegion, True)
		fetchState.AnchorRow = lastGridRow
		Me.AddSiblingRows(fetchState, Nothing, Nothing)

		If visibleRows.Count >= 1 Then
			Me.RefreshVisibleRows(state.ScrollRegion)

			Dim savedRect As System.Drawing.Rectangle = state.BaseRegionRect
			state.ScrollRegion.PendingScrollType = System.Windows.Forms.ScrollEventType.EndScroll
			Me.ScrollLineUp(state)
			Me.ScrollRowsDown(state)

			Dim lastVisible As VisibleRow = visibleRows(visibleRows.Count - 1)
			While visibleRows.Count > 1
				Dim lastTop As Integer = lastVisible.GetTopValue()
				state.ScrollRegion.PendingScrollType = System.Windows.Forms.ScrollEventType.EndScroll
				Me.ScrollRowsDown(state)
				If lastVisible Is visibleRows(visibleRows.Count - 1) AndAlso lastVisible.GetTopValue() = lastTop Then
					Exit While
				End If
				lastVisible = visibleRows(visibleRows.Count - 1)
			End While

			state.ScrollRegion.PendingScrollType = System.Windows.Forms.ScrollEventType.EndScroll
			' The intermediate line scrolls change BaseRegionRect, so the saved rectangle is put
			' back. The caller gets a pending update with no offset.
			state.BaseRegionRect = savedRect
			state.ScrollRegion.SetFirstRow(visibleRows(0).Row)
		End If

		state.IsPending = True
		state.PendingOffset = 0
	End Sub

	Private Sub ApplyLineUpOffset(ByRef state As ScrollState, ByVal row As VisibleRow, ByVal adjustedTop As Integer, ByVal bottom As Integer)
		Me.ApplyLineUpOffset(state, row, adjustedTop, bottom, False)
	End Sub

	''' <summary>
	''' PendingOffset is how far the former top row moved; e.g. a bottom of 60 before the scroll and
	''' 140 after gives 80. The region rectangle is then reduced below the header area by that
	''' amount.
	''' </summary>
	Private Sub ApplyLineUpOffset(ByRef state As ScrollState, ByVal row As VisibleRow, ByVal adjustedTop As Integer, ByVal bottom As Integer, ByVal keepHeader As Boolean)
		state.PendingOffset = row.Bottom - bottom

		If Me.HasFixedHeaders Then
			If Me.HasMultiRowTiers Then
				state.RegionRect.Y += Math.Max(adjustedTop, Me.HeaderAreaHeight()) + 1
				state.BaseRegionRect.Height = row.GetOffsetTop(False)
				state.IsPending = True
			Else
				state.RegionRect.Y += Me.HeaderAreaHeight()
				state.RegionRect.Height -= Me.HeaderAreaHeight()
			End If
		ElseIf Not row.HasHeader Then
			state.RegionRect.Y += adjustedTop + 1
			state.BaseRegionRect.Height = state.RegionRect.Top - state.BaseRegionRect.Top
			state.IsPending = True
		End If

		state.RegionRect.Height -= state.PendingOffset
	End Sub

	''' <summary>
	''' Moves every visible row down by the region's extent and one tier so there is room above. It
	''' removes the old top row and fetches backward with that row as anchor, reusing its VisibleRow
	''' as NextRow. The tier limit lets roughly one more tier come in above.
	''' </summary>
	Private Sub ScrollLineUp(ByRef state As ScrollState)
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		Dim topRow As VisibleRow = visibleRows(0)
		Dim current As VisibleRow = Nothing

		If Me.IsFirstRootRow(topRow) Then
			Return
		End If

		Dim adjustedTop As Integer = topRow.GetAdjustedTop()
		Dim topTier As Integer = topRow.Tier
		Dim bottom As Integer = topRow.Bottom

		Dim i As Integer
		For i = 0 To visibleRows.Count - 1
			current = visibleRows(i)
			current.ReplaceTop(current.GetTopValue() + state.ScrollRegion.Extent)
			current.Tier = current.Tier + 1
		Next

		state.ScrollRegion.RemoveFirstVisibleRow()

		Dim fetchState As New RowFetchState(state.ScrollRegion, True)
		fetchState.AnchorRow = topRow.Row
		fetchState.NextRow = topRow
		fetchState.FirstRow = If(visibleRows.Count > 0, visibleRows(0), Nothing)
		fetchState.PreviousRow = fetchState.FirstRow
		fetchState.CurrentTier = If(fetchState.PreviousRow IsNot Nothing, fetchState.PreviousRow.Tier, topTier)
		' The limit is 1 when a multi-row-tier display keeps the same tier at the top. It is also
		' 1 when nothing is left in the list and the removed row was a last sibling. Otherwise it
		' is 2.
		fetchState.TierCount = If(Me.HasMultiRowTiers AndAlso topTier = fetchState.CurrentTier AndAlso fetchState.PreviousRow IsNot Nothing, 1, 2)
		If fetchState.PreviousRow Is Nothing AndAlso fetchState.NextRow IsNot Nothing AndAlso Me.IsLastSibling(fetchState.NextRow.Row) Then
			fetchState.TierCount = 1
		End If

		Me.AddSiblingRows(fetchState, Nothing, Nothing)
		' Two passes of validate-and-fill run here, and the positions then come from the top down
		' again.
		Me.RefreshVisibleRows(state.ScrollRegion)
		Me.RefreshVisibleRows(state.ScrollRegion)

		If topRow IsNot Nothing Then
			Me.ApplyLineUpOffset(state, topRow, adjustedTop, bottom, False)
		End If

		state.ScrollRegion.SetFirstRow(visibleRows(0).Row)
	End Sub

	Friend Overridable Function IsLastSibling(ByVal row As UltraGridRow) As Boolean
		Return Not row.HasNextSibling()
	End Function

	''' <summary>
	''' Only flat border styles can merge; inset, raised, their soft forms and none never do. A row
	''' merges its top border when it shows a header or sits inside the header area under a band
	''' header. It also merges when the row above is in the same collection with no spacing between
	''' them. The flags are stored on the row as well as returned.
	''' </summary>
	Protected Overridable Function ComputeRowFlags(ByVal row As VisibleRow, ByVal previousRow As VisibleRow) As RowSpecialFlags
		Dim flags As RowSpecialFlags = RowSpecialFlags.None
		Dim borderStyle As UIElementBorderStyle = row.Band.BorderStyleRowResolved

		If borderStyle <> UIElementBorderStyle.Inset AndAlso borderStyle <> UIElementBorderStyle.Raised AndAlso _
			borderStyle <> UIElementBorderStyle.InsetSoft AndAlso borderStyle <> UIElementBorderStyle.RaisedSoft AndAlso _
			borderStyle <> UIElementBorderStyle.None Then
			If row.HasHeader OrElse (row.GetTopValue() <= Me.HeaderAreaHeight() AndAlso row.Band.HeaderExtent() > 0) Then
				flags = flags Or RowSpecialFlags.MergeTopBorder
			ElseIf previousRow IsNot Nothing AndAlso previousRow.Row.ParentCollection Is row.Row.ParentCollection AndAlso _
				previousRow.PostRowSpacing = 0 AndAlso previousRow.Row.RowSpacingAfterResolved = 0 AndAlso row.Row.RowSpacingBeforeResolved = 0 Then
				flags = flags Or RowSpecialFlags.MergeTopBorder
			End If
		End If

		row.SpecialFlags = flags
		Return flags
	End Function

	''' <summary>
	''' Walks from the previous row up its parent chain and links the new row to the visible row at
	''' the same hierarchical level with the same parent. The walk stops at the first level not
	''' deeper than the new row. E.g. a level-1 row after a level-2 grandchild climbs to the level-1
	''' sibling, links it, and returns.
	''' </summary>
	Protected Sub LinkParentRows(ByRef state As RowFetchState, ByVal row As VisibleRow)
		If state.PreviousRow Is Nothing Then
			Return
		End If

		Dim level As Integer
		Dim rowLevel As Integer = row.Band.HierarchicalLevel
		Dim current As VisibleRow = state.PreviousRow
		Do While current IsNot Nothing
			level = current.Band.HierarchicalLevel
			If level = rowLevel AndAlso row.Row.ParentRow Is current.Row.ParentRow Then
				current.SetNextVisibleRow(row)
				row.SetPreviousVisibleRow(current)
			End If

			If level <= rowLevel Then
				Return
			End If

			current = current.ParentVisibleRow
		Loop
	End Sub

	''' <summary>
	''' The first row goes at the header area height plus the pixel offset, in tier 0. Each later
	''' row sits directly under the previous one; e.g. previous top 40 and height 20 give 60. A row
	''' carries its own header only when headers are not fixed, and then only as the first of its
	''' siblings.
	''' </summary>
	Protected Overridable Sub PositionNextRow(ByRef state As RowFetchState, ByVal row As VisibleRow)
		row.PostRowSpacing = 0

		If state.PreviousRow Is Nothing Then
			row.Tier = 0
			row.ReplaceTop(Me.HeaderAreaHeight() + state.RowRegion.PixelOffset)
			row.HasHeader = Not Me.HasFixedHeaders
			row.SpecialFlags = Me.ComputeRowFlags(row, state.PreviousRow)
			Return
		End If

		row.Tier = state.PreviousRow.Tier + 1
		row.ReplaceTop(state.PreviousRow.GetTopValue() + state.PreviousRow.GetHeight())
		row.HasHeader = Not Me.HasFixedHeaders AndAlso Not row.Row.HasPrevSibling()
		row.SpecialFlags = Me.ComputeRowFlags(row, state.PreviousRow)
		Me.LinkParentRows(state, row)
	End Sub

	''' <summary>
	''' The first row fetched backward goes at the bottom, extent minus its height; e.g. 300 - 20
	''' gives 280. It starts at tier 5000 so tiers can count down. Later rows step up by the
	''' previous row's height. Any row that would reach into the header area is pinned just below
	''' it.
	''' </summary>
	Protected Overridable Sub PositionPreviousRow(ByRef state As RowFetchState, ByVal row As VisibleRow)
		row.PostRowSpacing = 0

		If state.PreviousRow Is Nothing Then
			row.Tier = 5000
			row.ReplaceTop(state.RegionExtent - row.GetHeight())
			If row.Band.HeaderExtent() >= row.GetTopValue() + state.RowRegion.ScrollOffset OrElse _
				Me.HeaderAreaHeight() >= row.GetTopValue() + state.RowRegion.ScrollOffset Then
				row.ReplaceTop(Me.HeaderAreaHeight() + state.RowRegion.ScrollOffset)
			End If
			row.HasHeader = Not Me.HasFixedHeaders
			Return
		End If

		row.Tier = state.PreviousRow.Tier - 1
		row.ReplaceTop(state.PreviousRow.GetTopValue() - state.PreviousRow.GetHeight())
		If row.Band.HeaderExtent() >= row.GetTopValue() + state.RowRegion.ScrollOffset OrElse _
			Me.HeaderAreaHeight() >= row.GetTopValue() + state.RowRegion.ScrollOffset Then
			row.ReplaceTop(Me.HeaderAreaHeight() + state.RowRegion.ScrollOffset)
		End If
		row.HasHeader = Not Me.HasFixedHeaders AndAlso Not row.Row.HasPrevSibling()
	End Sub

	''' <summary>
	''' Null or no longer valid rows are skipped. Without filtering, a row is skipped exactly when
	''' it is hidden. When filtering, a hidden row at index 0 is kept only if its collection has no
	''' visible rows. Any other hidden row sets clearAll, telling the caller to discard the whole
	''' list.
	''' </summary>
	Friend Function ShouldSkipRow(ByVal region As RowScrollRegion, ByVal row As UltraGridRow, ByRef clearAll As Boolean) As Boolean
		clearAll = False

		If row Is Nothing OrElse Not row.IsStillValid Then
			Return True
		End If

		Dim hidden As Boolean = row.HiddenResolved
		If hidden AndAlso Me.IsFilteringRows() Then
			If row.Index = 0 Then
				If row.ParentCollection IsNot Nothing AndAlso row.ParentCollection.HasVisibleRows() Then
					Return True
				End If

				Return False
			End If

			clearAll = True
			Return True
		End If

		Return hidden
	End Function

	''' <summary>
	''' Drops hidden leading rows, then repositions every remaining row from the top. Any row that
	''' must go, because it is skipped or its parent is hidden or collapsed, is removed and the pass
	''' restarts with PreviousRow reset so tops are recomputed. Returns False after rebuilding an
	''' empty or cleared list. Otherwise state.PreviousRow and LastRow end on the last row, ready
	''' for FillVisibleRows.
	''' </summary>
	Private Function ValidateVisibleRows(ByVal region As RowScrollRegion, ByRef state As RowFetchState) As Boolean
		Dim visibleRows As VisibleRowsCollection = region.VisibleRows
		Dim removedFirst As Boolean = False
		Dim clearAll As Boolean = False
		Dim restart As Boolean

		Do
			restart = False

			While visibleRows.Count > 0 AndAlso visibleRows(0).Row.HiddenResolved
				Dim skip As Boolean = Me.ShouldSkipRow(region, visibleRows(0).Row, clearAll)
				If clearAll Then
					visibleRows.ClearRows()
					Exit While
				End If

				If Not skip Then
					Exit While
				End If

				region.RemoveFirstVisibleRow()
				removedFirst = True
			End While

			If visibleRows.Count <= 0 Then
				Me.RebuildVisibleRows(region)
				Return False
			End If

			Dim current As VisibleRow = visibleRows(0)
			Dim gridRow, parentRow As UltraGridRow
			Dim remove As Boolean

			' All neighbour links are cleared first, because PositionNextRow relinks each row
			' through LinkParentRows as it goes.
			For k As Integer = 0 To visibleRows.Count - 1
				Dim linked As VisibleRow = visibleRows(k)
				linked.SetPreviousVisibleRow(Nothing)
				linked.SetNextVisibleRow(Nothing)
			Next

			For m As Integer = 0 To visibleRows.Count - 1
				current = visibleRows(m)
				remove = False
				gridRow = current.Row
				parentRow = gridRow.ParentRow

				If gridRow.HiddenResolved Then
					Dim skipRow As Boolean = Me.ShouldSkipRow(region, gridRow, clearAll)
					If clearAll Then
						visibleRows.ClearRows()
						' After a clear, the restart flag is still False, so the outer loop ends
						' and the rebuild below runs.
						Exit For
					End If

					If skipRow Then
						remove = True
					End If
				End If

				If Not remove AndAlso parentRow IsNot Nothing Then
					If parentRow.HiddenResolved OrElse Not parentRow.Expanded Then
						remove = True
					End If
				End If

				If remove Then
					region.RemoveVisibleRow(current)
					state.PreviousRow = Nothing
					restart = True
					Exit For
				End If

				Me.PositionNextRow(state, current)
				state.PreviousRow = current
				state.LastRow = current
			Next
		Loop While restart

		If clearAll Then
			Me.RebuildVisibleRows(region)
			Return False
		End If

		If removedFirst Then
			Me.SyncFirstRow(region)
		End If

		Return True
	End Function

	Private Sub SyncFirstRow(ByVal region As RowScrollRegion)
		Dim visibleRows As VisibleRowsCollection = region.VisibleRows
		If visibleRows.Count <= 0 Then
			Return
		End If

		region.SetFirstRow(visibleRows(0).Row)
	End Sub

	''' <summary>
	''' Needs PreviousRow set to the last row, as ValidateVisibleRows leaves it. If that row already
	''' starts at or past the extent, trailing rows at least one row height beyond the extent are
	''' trimmed, keeping at least one. E.g. extent 300 with a last row at top 330 and height 20
	''' removes it, since 330 is not less than 320.
	''' </summary>
	Private Sub FillVisibleRows(ByVal region As RowScrollRegion, ByRef state As RowFetchState)
		Dim visibleRows As VisibleRowsCollection = region.VisibleRows

		If state.PreviousRow.OrigTop >= state.RegionExtent Then
			While visibleRows.Count > 1 AndAlso visibleRows.LastRow.OrigTop >= state.RegionExtent + visibleRows.LastRow.GetHeight()
				region.RemoveLastVisibleRow()
			End While
			Return
		End If

		Dim lastVisible As VisibleRow = state.PreviousRow
		' Otherwise the last row is removed and used as the anchor, with its VisibleRow reused, so
		' the forward fetch continues below it.
		region.RemoveLastVisibleRow()
		state.AnchorRow = lastVisible.Row
		state.NextRow = lastVisible
		state.LastRow = If(visibleRows.Count > 0, visibleRows.LastRow, Nothing)
		state.PreviousRow = state.LastRow

		If lastVisible IsNot Nothing AndAlso lastVisible.HasHeader Then
			Me.bottomAnchorRow = lastVisible
		End If

		' The Finally clears bottomAnchorRow even when the fetch throws, so the field is set only
		' during this fetch.
		Try
			Me.AddSiblingRows(state, Nothing, Nothing)
		Finally
			Me.bottomAnchorRow = Nothing
		End Try
	End Sub

	Private Sub ApplyLineDownOffset(ByRef state As ScrollState, ByVal row As VisibleRow, ByVal bottom As Integer)
		Me.ApplyLineDownOffset(state, row, bottom, False)
	End Sub

	''' <summary>
	''' PendingOffset is the new bottom minus the old one, which is negative when the row moved up.
	''' With fixed headers the invalid strip starts just under the header area. It is 2 pixels tall,
	''' or header + 2 for pixel scrolling, or 2 + the larger of header and adjusted top for
	''' multi-row tiers.
	''' </summary>
	Private Sub ApplyLineDownOffset(ByRef state As ScrollState, ByVal row As VisibleRow, ByVal bottom As Integer, ByVal isPixelScroll As Boolean)
		state.PendingOffset = row.Bottom - bottom

		If Me.HasFixedHeaders Then
			state.RegionRect.Y += Me.HeaderAreaHeight() - state.PendingOffset
			state.IsPending = True

			If Me.HasMultiRowTiers Then
				state.BaseRegionRect.Height = 2 + Math.Max(Me.HeaderAreaHeight(), row.GetAdjustedTop())
				Return
			End If

			If isPixelScroll Then
				state.BaseRegionRect.Height = Me.HeaderAreaHeight() + 2
				Return
			End If

			state.BaseRegionRect.Y += Me.HeaderAreaHeight()
			state.BaseRegionRect.Height = 2
			Return
		End If

		If row.GetAdjustedTop() > 0 Then
			state.BaseRegionRect.Height = row.GetOffsetTop(False) + 2
			state.IsPending = True
		End If

		state.RegionRect.Y += row.GetAdjustedTop() - state.PendingOffset
	End Sub

	''' <summary>
	''' Scrolls down by one tier, or by a pixel step when the same scroll repeats with fixed
	''' headers. It finds the first row of the next tier, removes the rows ahead of it and sets the
	''' offsets for repaint. If the whole list is one tier, it fetches more rows once and retries. A
	''' second miss rebuilds.
	''' </summary>
	Protected Sub ScrollRowsDown(ByRef state As ScrollState)
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		Dim current As VisibleRow = visibleRows(0)
		Dim topRow As VisibleRow = current
		Dim nextTierRow As VisibleRow = Nothing
		Dim top As Integer = current.GetTopValue()
		current.GetAdjustedTop()
		Dim bottom As Integer = current.Bottom
		Dim topTier As Integer = current.Tier
		Dim tier As Integer = 0
		Dim minTop As Integer = top
		Dim maxBottom As Integer = 0
		Dim band As UltraGridBand = Nothing
		If current.HasHeader Then
			band = current.Band
		End If
		Dim refetched As Boolean = False
		Dim isPixelScroll As Boolean = False

		If Me.HasFixedHeaders AndAlso state.ScrollRegion.PendingScrollType = state.ScrollType Then
			If state.ScrollRegion.PixelStep = 0 Then
				' The step defaults to minus 95 percent of the minimum row height; e.g. (-20 * 19)
				' \ 20 = -19.
				state.ScrollRegion.PixelStep = -Me.Layout.MinRowHeight * 19 \ 20
			End If

			' Pixel scrolling is used only when half the extent exceeds one step; e.g. an extent
			' of 300 gives 150 > 19.
			If state.ScrollRegion.Extent \ 2 > -state.ScrollRegion.PixelStep Then
				isPixelScroll = True
			End If
		Else
			state.ScrollRegion.PixelOffset = 0
			state.ScrollRegion.PixelStep = 0
			isPixelScroll = False
		End If

		Dim scrolled As Boolean
		Dim lastVisible As VisibleRow = visibleRows(visibleRows.Count - 1)
		' At the last sibling the scroll either stops, when CanScrollWithBand says so, or falls
		' back to whole rows with pixel state reset.
		If lastVisible IsNot Nothing AndAlso Me.IsLastSibling(lastVisible.Row) Then
			If Not Me.CanScrollWithBand(state, band) Then
				Return
			End If

			state.ScrollRegion.PixelOffset = 0
			state.ScrollRegion.PixelStep = 0
			isPixelScroll = False
		End If

		Do
			For i As Integer = 0 To visibleRows.Count - 1
				current = visibleRows(i)
				tier = current.Tier
				If tier > topTier Then
					nextTierRow = current
					bottom = current.Bottom
					Exit For
				End If

				minTop = Math.Min(minTop, current.GetTopValue())
				maxBottom = Math.Max(maxBottom, current.GetTopValue() + current.GetHeight() + current.PostRowSpacing)
				' Without pixel scrolling the offset is minus the height of the last row in the
				' top tier.
				state.PendingOffset = -current.GetHeight()
			Next

			If isPixelScroll Then
				state.PendingOffset = state.ScrollRegion.PixelStep
				state.ScrollRegion.PixelOffset += state.ScrollRegion.PixelStep
				' A pixel step scrolls the top tier away only once its bottom would rise above the
				' header area. PixelOffset is then re-based to the leftover amount, corrected for
				' header heights.
				scrolled = maxBottom + state.ScrollRegion.PixelStep < Me.HeaderAreaHeight()
				If scrolled Then
					state.ScrollRegion.PixelOffset = maxBottom - Me.HeaderAreaHeight() + state.ScrollRegion.PixelStep
					If Me.HasFixedHeaders Then
						If nextTierRow IsNot Nothing AndAlso nextTierRow.HasHeader Then
							state.ScrollRegion.PixelOffset += nextTierRow.Band.HeaderExtent()
						End If
					Else
						state.ScrollRegion.PixelOffset -= topRow.Band.HeaderExtent()
						If nextTierRow IsNot Nothing AndAlso nextTierRow.HasHeader Then
							state.ScrollRegion.PixelOffset += nextTierRow.Band.HeaderExtent()
						End If
					End If
				End If
			Else
				scrolled = True
			End If

			If Not scrolled Then
				nextTierRow = topRow
				bottom = topRow.Bottom
				Exit Do
			End If

			If nextTierRow IsNot Nothing Then
				While nextTierRow IsNot visibleRows(0)
					state.ScrollRegion.RemoveFirstVisibleRow()
				End While
				Exit Do
			End If

			If refetched OrElse topRow Is Nothing Then
				Me.RebuildVisibleRows(state.ScrollRegion)
				state.IsPending = True
				state.PendingOffset = 0
				Return
			End If

			refetched = True
			Dim fetchState As New RowFetchState(state.ScrollRegion)
			' The fetch extent is enlarged by the top row's TotalHeight multiple; e.g. 300 + 300 *
			' 2 = 900.
			fetchState.RegionExtent = fetchState.RegionExtent + fetchState.RegionExtent * topRow.Row.TotalHeight
			If Not Me.ValidateVisibleRows(state.ScrollRegion, fetchState) Then
				state.IsPending = True
				state.PendingOffset = 0
				Return
			End If

			Me.FillVisibleRows(state.ScrollRegion, fetchState)
		Loop

		Me.RefreshVisibleRows(state.ScrollRegion)

		If nextTierRow IsNot Nothing Then
			Me.ApplyLineDownOffset(state, nextTierRow, bottom, isPixelScroll)
		End If

		If scrolled Then
			state.ScrollRegion.SetFirstRow(nextTierRow.Row)
		End If
	End Sub

	''' <summary>
	''' Like a line up, but every row is shifted by the larger of the top row's total height and the
	''' space below the top row. E.g. with extent 300, top 20, height 20 and TotalHeight 2 the shift
	''' is 260. Tiers rise by 500, and the backward fetch has no tier limit, so it runs until it
	''' reaches the top.
	''' </summary>
	Private Sub ScrollPageUp(ByRef state As ScrollState)
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		Dim topRow As VisibleRow = visibleRows(0)
		Dim current As VisibleRow = Nothing

		If Me.IsFirstRootRow(topRow) Then
			Return
		End If

		Dim top As Integer = topRow.GetTopValue()
		Dim adjustedTop As Integer = topRow.GetAdjustedTop()
		Dim topTier As Integer = topRow.Tier
		Dim bottom As Integer = topRow.Bottom
		Dim shift As Integer = Math.Max(topRow.Row.TotalHeight, state.ScrollRegion.Extent - (top + topRow.GetHeight()))
		Dim tierCount As Integer = 0
		Dim lastTier As Integer = -1

		Dim i As Integer
		For i = 0 To visibleRows.Count - 1
			current = visibleRows(i)
			If current.Tier <> lastTier Then
				tierCount += 1
				lastTier = current.Tier
			End If

			current.ReplaceTop(current.GetTopValue() + shift)
			current.Tier = current.Tier + 500
		Next

		state.ScrollRegion.RemoveFirstVisibleRow()

		Dim fetchState As New RowFetchState(state.ScrollRegion, True)
		fetchState.AnchorRow = topRow.Row
		fetchState.NextRow = topRow
		fetchState.FirstRow = If(visibleRows.Count > 0, visibleRows(0), Nothing)
		fetchState.PreviousRow = fetchState.FirstRow
		fetchState.CurrentTier = If(fetchState.PreviousRow IsNot Nothing, fetchState.PreviousRow.Tier, topTier)
		Me.AddSiblingRows(fetchState, Nothing, Nothing)
		Me.RefreshVisibleRows(state.ScrollRegion)

		If topRow IsNot Nothing Then
			Me.ApplyLineUpOffset(state, topRow, adjustedTop, bottom)
		End If

		state.ScrollRegion.SetFirstRow(visibleRows(0).Row)
	End Sub

	Private Sub ScrollPageDown(ByRef state As ScrollState)
		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		Dim fetchState As New RowFetchState(state.ScrollRegion)
		' The extent is doubled so validation and fill fetch roughly a second page of rows below
		' the current one.
		fetchState.RegionExtent = fetchState.RegionExtent * 2

		If Not Me.ValidateVisibleRows(state.ScrollRegion, fetchState) Then
			state.IsPending = True
			state.PendingOffset = 0
			Return
		End If

		Me.FillVisibleRows(state.ScrollRegion, fetchState)

		Dim topRow As VisibleRow = visibleRows(0)
		Dim band As UltraGridBand = Nothing
		If topRow IsNot Nothing AndAlso topRow.HasHeader Then
			band = topRow.Band
		End If

		Dim hasScrollbar As Boolean = True
		If Not state.ScrollRegion.IsLastVisibleRegion OrElse _
			(state.ScrollRegion.Layout.ColScrollRegions IsNot Nothing AndAlso _
			state.ScrollRegion.Layout.ColScrollRegions.LastVisibleRegion IsNot Nothing AndAlso _
			Not state.ScrollRegion.Layout.ColScrollRegions.LastVisibleRegion.IsScrollbarShown(True)) Then
			hasScrollbar = False
		End If

		' The usable height subtracts a horizontal scrollbar only for the last row region when the
		' last column region shows one, and is never below 1. E.g. 300 - 17 gives 283.
		Dim extent As Integer = Math.Max(1, state.ScrollRegion.Extent - If(hasScrollbar, System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight, 0))
		If Not Me.HasAnyVisibleRows(state, band, extent) Then
			Return
		End If

		' Rows whose bottom lies within the old page are dropped from the top; e.g. a row at 270
		' with height 20 ends at 290 > 283 and becomes the new top.
		While visibleRows.Count > 1 AndAlso visibleRows(0).OrigTop + visibleRows(0).GetHeight() <= extent
			state.ScrollRegion.RemoveFirstVisibleRow()
		End While

		Dim newTopRow As VisibleRow = visibleRows(0)
		state.ScrollRegion.SetFirstRow(newTopRow.Row)
		Dim bottom As Integer = newTopRow.Bottom
		Me.RefreshVisibleRows(state.ScrollRegion)

		If newTopRow IsNot Nothing Then
			Me.ApplyLineDownOffset(state, newTopRow, bottom)
		End If
	End Sub

	''' <summary>
	''' Completes a pixel scroll left part-way. SmallDecrement finishes with a line up.
	''' SmallIncrement first drops top rows that lie wholly above the header area, then scrolls one
	''' whole row down and restores the base rectangle. Pixel state is always reset at the end.
	''' </summary>
	Private Sub FinishScroll(ByRef state As ScrollState)
		If state.ScrollRegion.PixelOffset <> 0 Then
			Dim savedRect As System.Drawing.Rectangle = state.BaseRegionRect

			Select Case state.ScrollRegion.PendingScrollType
				Case System.Windows.Forms.ScrollEventType.SmallDecrement
					Me.ScrollLineUp(state)

				Case System.Windows.Forms.ScrollEventType.SmallIncrement
					Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
					Dim topRow As VisibleRow = visibleRows(0)
					While topRow IsNot Nothing AndAlso topRow.GetTopValue() + topRow.GetHeight() + topRow.PostRowSpacing < Me.HeaderAreaHeight()
						state.ScrollRegion.RemoveFirstVisibleRow()
						Me.RefreshVisibleRows(state.ScrollRegion)
						topRow = If(visibleRows.Count > 0, visibleRows(0), Nothing)
						state.ScrollRegion.PixelOffset = 0
						state.ScrollRegion.PixelStep = 0
						state.PendingOffset = 0
					End While

					Me.ScrollRowsDown(state)
					state.IsPending = True
					state.BaseRegionRect = savedRect
			End Select
		End If

		state.ScrollRegion.PixelOffset = 0
		state.ScrollRegion.PixelStep = 0
	End Sub

	''' <summary>
	''' Always refreshes first, and rebuilds with a pending update when nothing is visible. Scroll
	''' types without a case here only get that refresh. The scroll type is recorded afterwards.
	''' </summary>
	Friend Overridable Sub PerformScroll(ByRef state As ScrollState)
		Me.RefreshVisibleRows(state.ScrollRegion)

		Dim visibleRows As VisibleRowsCollection = state.ScrollRegion.VisibleRows
		If visibleRows.Count = 0 Then
			Me.RebuildVisibleRows(state.ScrollRegion)
			state.IsPending = True
			state.PendingOffset = 0
			Return
		End If

		Select Case state.ScrollType
			Case System.Windows.Forms.ScrollEventType.First
				Me.ScrollToFirst(state)
			Case System.Windows.Forms.ScrollEventType.Last
				Me.ScrollToLast(state)
			Case System.Windows.Forms.ScrollEventType.SmallDecrement
				Me.ScrollLineUp(state)
			Case System.Windows.Forms.ScrollEventType.SmallIncrement
				Me.ScrollRowsDown(state)
			Case System.Windows.Forms.ScrollEventType.LargeDecrement
				Me.ScrollPageUp(state)
			Case System.Windows.Forms.ScrollEventType.LargeIncrement
				Me.ScrollPageDown(state)
			Case System.Windows.Forms.ScrollEventType.EndScroll
				Me.FinishScroll(state)
		End Select

		state.ScrollRegion.LastScrollType = state.ScrollType
	End Sub

	''' <summary>
	''' Refreshes only when the offset actually changes, so a zero offset costs no revalidation.
	''' </summary>
	Friend Overridable Sub ResetScrollOffset(ByRef state As ScrollState)
		If state.ScrollRegion.ScrollOffset <> 0 Then
			state.ScrollRegion.ScrollOffset = 0
			Me.RefreshVisibleRows(state.ScrollRegion)
		End If
	End Sub

End Class
