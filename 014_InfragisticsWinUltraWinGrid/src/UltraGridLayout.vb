' Holds the settings and cached state of one grid layout (appearance slots, scroll regions, bands,
' value lists, editors, cursors) and turns them into the sizes used when the grid is laid out and
' drawn. Most child objects are created lazily by their property getters, which also subscribe
' this layout to their SubObjectPropChanged events; OnDispose removes those handlers before
' disposing the children. Reset runs every Reset method while a flag is set, and
' InitializingAllSubItems exposes that flag; ShouldSerialize reports whether any part differs from
' its default. Colors come from MergeLayoutAppearance and ApplyAppearanceColors, while caption and
' add-new box heights are derived from resolved appearances and border widths.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports Infragistics.Shared

#Region "UltraGridLayout Class"

<Serializable(), _
TypeConverter(GetType(UltraGridLayout.LayoutTypeConverter))> _
Partial Public Class UltraGridLayout
	Inherits Infragistics.Shared.KeyedSubObjectBase
	Implements IScrollableLayout, ICloneable, ISelectionStrategyProvider, ISerializable, IImageListProvider

#Region "Constants"

	''' <summary>
	''' Margin shared with other types in the assembly through Friend access.
	''' </summary>
	Friend Const _defaultMargin As Integer = 20
	Private Const _defaultBorderWidth As Integer = 1

#End Region ' Constants

#Region "Member Variables"

	''' <summary>
	''' Backing fields for the layout's serializable settings; their Reset methods give them their
	''' default values from the constructor.
	''' </summary>
	Private _scrollbarMode As Scrollbars
	Private _viewStyleSetting As ViewStyle
	Private _viewStyleBandSetting As ViewStyleBand
	Private _borderStyleSetting As UIElementBorderStyle
	Private _bandSpacingValue As Integer
	Private _interBandSpacingValue As Integer
	Private _connectorWidth As Integer
	Private _rowConnectorColorValue As System.Drawing.Color
	Private _rowConnectorStyleSetting As RowConnectorStyle
	Private _tabNavigationSetting As TabNavigation
	Private _borderStyleCaptionSetting As UIElementBorderStyle
	Private _bandsOverallExtentValue As Integer
	''' <summary>
	''' True when band column lists must be rebuilt; InitializeBandLayout does nothing while it is
	''' False.
	''' </summary>
	Private _colListsDirty As Boolean
	''' <summary>
	''' Zero means the caption height has not been computed yet, so a computed height of zero is
	''' recalculated on each read of CachedCaptionHeight.
	''' </summary>
	Private _cachedCaptionHeightValue As Integer

	''' <summary>
	''' Indexed by AppearanceSlot; stays Nothing until AppearanceHolders or GetAppearanceAt first
	''' needs it, so a layout with no appearances keeps no holders.
	''' </summary>
	Private _appearanceHolders As AppearanceHolder() = Nothing
	Private _grid As UltraGridBase = Nothing
	Private _layoutOverride As UltraGridOverride = Nothing
	Private _bands As BandsCollection = Nothing
	Private _bandsSerializer As BandsSerializer = Nothing
	Private _rows As RowsCollection = Nothing
	Private _groupByStyleVersionCounter As Integer = 0
	Private _bandCardViewVersionCounter As Integer = 0
	Private _colScrollRegions As ColScrollRegionsCollection = Nothing
	Private _rowScrollRegions As RowScrollRegionsCollection = Nothing
	Private _valueLists As ValueListsCollection = Nothing
	Private _appearances As AppearancesCollection = Nothing
	Private _cellSelectionStrategy As SelectionStrategyBase = Nothing
	Private _cellSelectionStrategy2 As SelectionStrategyBase = Nothing
	Private _columnSelectionStrategy As SelectionStrategyBase = Nothing
	Private _columnSelectionStrategy2 As SelectionStrategyBase = Nothing
	Private _uiElementStore As UltraGridUIElement = Nothing
	Private _autoFitColumnsEnabled As Boolean = False
	Private _rowTiers As GridScrollEngine = Nothing
	Private _isCardNavigation As Boolean = False
	Private _fontHeightCache As Integer = 0
	Private _pendingScrollExtent As Integer = 0
	''' <summary>
	''' Set only while Reset runs; InitializingAllSubItems exposes it so other code can tell a full
	''' reset from a single property change.
	''' </summary>
	Private _copyingFrom As Boolean = False
	Private _scrollingColumns As Boolean = False
	Private _hasPendingRefresh As Boolean = False
	Private _isRefreshing As Boolean = False
	Private _addNewBox As AddNewBox = Nothing
	Private _groupByBox As GroupByBox = Nothing
	Private _scrollableRowCountManager As ScrollableRowCountManager = Nothing
	Private _isResettingAppearances As Boolean = False
	Private _gettingFirstCellFlag As Boolean = False
	Private _isSettingColumns As Boolean = False
	Private _ignoreDataSourcePositionChange As Boolean = False
	Private _cursorOffsetX As Integer = 0
	Private _cursorOffsetY As Integer = 0
	Private _scrollBarLook As Infragistics.Win.UltraWinScrollBar.ScrollBarLook = Nothing
	''' <summary>
	''' Cursors loaded on first use from embedded resources and kept until OnDispose disposes them.
	''' </summary>
	Private _autoSizeCursorStore As Cursor = Nothing
	Private _lineUpCursorStore As Cursor = Nothing
	Private _lineDownCursorStore As Cursor = Nothing
	Private _cellChildElementsVersion As Integer = 0
	Private _scrollStyleSetting As ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred
	Private _isScrollingRows As Boolean = False
	Private _maxBandDepth As Integer = UltraGridBand.DefaultMaxBandDepth
	Private _maxBandDepthEnforced As Integer = UltraGridBand.DefaultMaxBandDepth
	Private _editorWithMask As EditorWithMask = Nothing
	Private _editorWithText As EditorWithText = Nothing
	Private _colorPickerEditor As ColorPickerEditor = Nothing
	Private _checkEditor As CheckEditor = Nothing
	Private _checkEditorAltStore As CheckEditor = Nothing
	Private _dateTimeEditor As DateTimeEditor = Nothing
	Private _embeddableUIElementStore As EmbeddableUIElementBase = Nothing
	Private _rowScrollRegionStore As RowScrollRegion = Nothing
	Private _colScrollRegionStore As ColScrollRegion = Nothing
	Private _isDrawingFlagA As Boolean = False
	Private _isDrawingFlagB As Boolean = False
	Private _embeddableEditorStore As EmbeddableEditorBase = Nothing
	Private _cancelEventHandlerA As System.ComponentModel.CancelEventHandler = Nothing
	Private _eventHandlerA As EventHandler = Nothing
	Private _beforeExitEditModeHandler As Infragistics.Win.BeforeExitEditModeEventHandler = Nothing
	Private _eventHandlerB As EventHandler = Nothing
	Private _cancelEventHandlerB As System.ComponentModel.CancelEventHandler = Nothing
	Private _eventHandlerC As EventHandler = Nothing
	Private _keyEventHandlerA As KeyEventHandler = Nothing
	Private _keyEventHandlerB As KeyEventHandler = Nothing
	Private _keyPressEventHandler As KeyPressEventHandler = Nothing
	Private _eventHandlerD As EventHandler = Nothing
	Private _isLayoutDirty As Boolean = False
	Private _backgroundImageA As Image = Nothing
	Private _backgroundImageB As Image = Nothing
	Private _backgroundImageC As Image = Nothing
	Private _backgroundImageD As Image = Nothing
	Private _backgroundImageE As Image = Nothing
	Private _backgroundImageF As Image = Nothing
	Private _backgroundImageG As Image = Nothing
	Private _backgroundImageH As Image = Nothing
	Private _pendingEditCount As Integer = 0
	Private _dontUpdateWhenSelecting As Boolean = False
	Private _autoSizeEditArgs As CancelableAutoSizeEditEventArgs = Nothing
	Private _activeRowStore As UltraGridRow = Nothing
	Private _activeColumnStore As UltraGridColumn = Nothing
	Private _cachedAppearance As AppearanceData = Nothing
	Private _appearancePropFlagsStore As AppearancePropFlags = 0
	Private _bandsRefreshing As Boolean = False
	Private _bandsBound As Boolean = False
	Private _retainedRowPropertyCategories As RowPropertyCategories = RowPropertyCategories.None
	''' <summary>
	''' Starts at 1 and is incremented on every SetIsDrawing call, so a value saved during one draw
	''' pass differs from the value seen in the next.
	''' </summary>
	Private _drawSequence As Integer = 1
	Private _isDrawing As Boolean = False

#End Region ' Member Variables

#Region "Constructor"

	Public Sub New()
		' Marked dirty before Reset so the first InitializeBandLayout call rebuilds the column
		' lists.
		_colListsDirty = True
		Me.Reset()
	End Sub

	Public Sub New(ByVal key As String)
		' Same setup as the parameterless constructor, with the key passed to the keyed base
		' object.
		MyBase.New(key)
		_colListsDirty = True
		Me.Reset()
	End Sub

#End Region ' Constructor

#Region "IsDrawing"

	<Browsable(False)> _
	Public ReadOnly Property IsDrawing() As Boolean
		Get
			Return Me._isDrawing
		End Get
	End Property

	Friend ReadOnly Property DrawSequence() As Integer
		Get
			Return Me._drawSequence
		End Get
	End Property

	''' <summary>
	''' Called with True as drawing starts and False as it ends; both calls advance DrawSequence,
	''' and only the False call lets the bands finish their drawing pass through EndDraw.
	''' </summary>
	Friend Sub SetIsDrawing(ByVal newVal As Boolean)
		Me._drawSequence += 1

		Me._isDrawing = newVal

		If False = newVal Then
			Me.Bands.EndDraw()
		End If
	End Sub

#End Region ' IsDrawing

#Region "Cursors"

	Friend ReadOnly Property AutoSizeCursor() As Cursor
		Get
			' Loaded once from the manifest resource next to this type; the stream is closed after
			' the Cursor is built, and the cached Cursor is disposed in OnDispose.
			If _autoSizeCursorStore Is Nothing Then
				Dim largeCursorStream As System.IO.Stream = GetType(UltraGridLayout). _
					Module.Assembly.GetManifestResourceStream(GetType(UltraGridLayout), "AutoSize.cur")

				_autoSizeCursorStore = New Cursor(largeCursorStream)
				largeCursorStream.Close()
			End If

			Return _autoSizeCursorStore
		End Get
	End Property

	Friend ReadOnly Property LineDownCursor() As Cursor
		Get
			' Same lazy load-and-cache pattern as AutoSizeCursor, using the line-down cursor
			' resource.
			If _lineDownCursorStore Is Nothing Then
				Dim largeCursorStream As System.IO.Stream = GetType(UltraGridLayout). _
					Module.Assembly.GetManifestResourceStream(GetType(UltraGridLayout), "LineDown.cur")

				_lineDownCursorStore = New Cursor(largeCursorStream)
				largeCursorStream.Close()
			End If

			Return _lineDownCursorStore
		End Get
	End Property

	Friend ReadOnly Property LineUpCursor() As Cursor
		Get
			' Same lazy load-and-cache pattern as AutoSizeCursor, using the line-up cursor
			' resource.
			If _lineUpCursorStore Is Nothing Then
				Dim largeCursorStream As System.IO.Stream = GetType(UltraGridLayout). _
					Module.Assembly.GetManifestResourceStream(GetType(UltraGridLayout), "LineUp.cur")

				_lineUpCursorStore = New Cursor(largeCursorStream)
				largeCursorStream.Close()
			End If

			Return _lineUpCursorStore
		End Get
	End Property

#End Region ' Cursors

#Region "IImageListProvider Interface Implementation"

	Private ReadOnly Property IImageListProvider_ImageList() As System.Windows.Forms.ImageList Implements IImageListProvider.ImageList
		Get
			' Before SetGrid has run there is no grid, so the appearances collection gets no image
			' list.
			If Me._grid Is Nothing Then Return Nothing
			Return Me._grid.ImageList
		End Get
	End Property

#End Region ' IImageListProvider Interface Implementation

#Region "Methods"

	''' <summary>
	''' Disposes each non-null element; a null or empty array is a no-op, and null entries are
	''' skipped rather than raising.
	''' </summary>
	Friend Shared Sub DisposeAll(ByVal arr As IDisposable())
		If arr Is Nothing Then Return
		If arr.Length = 0 Then Return

		Dim index As Int32
		For index = 0 To arr.Length - 1
			If Not arr(index) Is Nothing Then
				arr(index).Dispose()
			End If
		Next

	End Sub

	Friend Property ScrollingColumns() As Boolean
		Get
			Return Me._scrollingColumns
		End Get
		Set(ByVal value As Boolean)
			If Me._scrollingColumns <> value Then
				Me._scrollingColumns = value
			End If
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property InitializingAllSubItems() As Boolean
		Get
			Return Me._copyingFrom
		End Get
	End Property

	Friend Property IgnoreDataSourePositionChange() As Boolean
		Get
			Return Me._ignoreDataSourcePositionChange
		End Get
		Set(ByVal value As Boolean)
			If Me._ignoreDataSourcePositionChange <> value Then
				Me._ignoreDataSourcePositionChange = value
			End If
		End Set
	End Property

	''' <summary>
	''' Subtracts pointNum from each of R, G and B and clamps the result to 0..255, keeping alpha;
	''' with R=10 and pointNum=20 the red channel becomes 0, not -10.
	''' </summary>
	Friend Shared Function AdjustColor(ByVal color As Color, ByVal pointNum As Integer) As Color
		Return System.Drawing.Color.FromArgb(CInt(color.A), Math.Min(255, Math.Max(0, CInt(color.R) - pointNum)), _
											Math.Min(255, Math.Max(0, CInt(color.G) - pointNum)), Math.Min(255, Math.Max(0, CInt(color.B) - pointNum)))
	End Function

	''' <summary>
	''' Passes the negated amount, so each channel grows: DarkenColor of R=250 by 10 calls
	''' AdjustColor with -10, giving 260, which is clamped to 255.
	''' </summary>
	Friend Shared Function DarkenColor(ByVal color As Color, ByVal pointNum As Integer) As Color
		Return AdjustColor(color, -pointNum)
	End Function

	''' <summary>
	''' A color is resolved only when the request asks for it and the merged data has not set it
	''' yet. Unless flagAsDefaultColor is set, fore and border colors first get a chance to come
	''' from the layout's own Appearance slot, and the supplied colors fill whatever is still unset.
	''' Each filled color has its bit removed from request.RequestedProps so later merges skip it.
	''' </summary>
	Friend Sub ApplyAppearanceColors(ByRef appearanceData As AppearanceData, ByRef request As AppearanceMergeRequest, ByVal backColor As System.Drawing.Color, ByVal borderColor As System.Drawing.Color, ByVal foreColor As System.Drawing.Color, ByVal flagAsDefaultColor As Boolean)
		Dim resolveBackColor As Boolean = (request.RequestedProps And AppearancePropFlags.BackColor) <> 0 AndAlso Not appearanceData.HasPropertyBeenSet(AppearancePropFlags.BackColor)
		Dim resolveBorderColor As Boolean = (request.RequestedProps And AppearancePropFlags.BorderColor) <> 0 AndAlso Not appearanceData.HasPropertyBeenSet(AppearancePropFlags.BorderColor)
		Dim resolveForeColor As Boolean = (request.RequestedProps And AppearancePropFlags.ForeColor) <> 0 AndAlso Not appearanceData.HasPropertyBeenSet(AppearancePropFlags.ForeColor)

		' Merges only ForeColor from the layout appearance through a copy of the request, so the
		' caller's requested flags are not narrowed; the flag is then re-read to see whether the
		' merge supplied it.
		If resolveForeColor AndAlso (Not flagAsDefaultColor) Then
			Dim internalRequest As AppearanceMergeRequest = request
			internalRequest.RequestedProps = AppearancePropFlags.ForeColor
			Me.MergeLayoutAppearance(appearanceData, internalRequest, AppearanceSlot.Appearance)
			resolveForeColor = Not appearanceData.HasPropertyBeenSet(AppearancePropFlags.ForeColor)
		End If

		If resolveBorderColor AndAlso (Not flagAsDefaultColor) Then
			Dim internalRequest As AppearanceMergeRequest = request
			internalRequest.RequestedProps = AppearancePropFlags.BorderColor
			Me.MergeLayoutAppearance(appearanceData, internalRequest, AppearanceSlot.Appearance)
			resolveBorderColor = Not appearanceData.HasPropertyBeenSet(AppearancePropFlags.BorderColor)
		End If

		If resolveBackColor Then
			appearanceData.BackColor = backColor
			' Xor clears the bit here because resolveBackColor is True only when BackColor was in
			' RequestedProps; for example, BackColor|ForeColor becomes ForeColor alone.
			request.RequestedProps = request.RequestedProps Xor AppearancePropFlags.BackColor
		End If
		If resolveForeColor Then
			appearanceData.ForeColor = foreColor
			request.RequestedProps = request.RequestedProps Xor AppearancePropFlags.ForeColor
		End If

		' When the colors are flagged as defaults, or the border color needs no resolving, the
		' supplied border color is not applied.
		If flagAsDefaultColor OrElse Not resolveBorderColor Then
			Return
		End If

		' Reached only when the border color is still unset and flagAsDefaultColor is False.
		If resolveBorderColor Then
			appearanceData.BorderColor = borderColor
			request.RequestedProps = request.RequestedProps Xor AppearancePropFlags.BorderColor
		End If
		If resolveBackColor Then
			appearanceData.BackColor = backColor
			' And Not clears the bit whether or not it is still set, since the Xor above may
			' already have removed it.
			request.RequestedProps = request.RequestedProps And Not AppearancePropFlags.BackColor
			Return
		End If
		If resolveForeColor Then
			appearanceData.ForeColor = foreColor
			request.RequestedProps = request.RequestedProps And Not AppearancePropFlags.ForeColor
		End If
	End Sub

	''' <summary>
	''' Merges the requested properties from the layout override's appearance in the given slot;
	''' does nothing if there is no override or the slot has no appearance.
	''' </summary>
	Friend Sub MergeOverrideAppearance(ByRef appearanceData As AppearanceData, ByRef request As AppearanceMergeRequest, ByVal slot As UltraGridOverride.AppearanceSlot)
		If Me.HasOverride AndAlso Me._layoutOverride.HasSlotAppearance(slot) Then
			Dim appearance As AppearanceBase = Me._layoutOverride.GetSlotAppearance(slot)
			If Not appearance Is Nothing Then
				appearance.MergeData(appearanceData, request.RequestedProps)
			End If
		End If
	End Sub

	''' <summary>
	''' HasAppearanceAt is checked first so that merging never creates an appearance holder for an
	''' empty slot.
	''' </summary>
	Friend Sub MergeLayoutAppearance(ByRef appearanceData As AppearanceData, ByRef request As AppearanceMergeRequest, ByVal slot As AppearanceSlot)
		If Me.HasAppearanceAt(slot) Then
			Dim appearance As AppearanceBase = Me.GetAppearanceAt(slot)
			If Not appearance Is Nothing Then
				appearance.MergeData(appearanceData, request.RequestedProps)
			End If
		End If
	End Sub

	Friend Sub ResetAppearanceState()
		Me.ReinitializeAppearances(True)
	End Sub

	''' <summary>
	''' Marks column lists dirty, drops cached appearance data and passes this layout down to value
	''' lists, scroll regions, bands and the scroll bar look so each rebinds to the current
	''' appearances; recursive is passed on to the band objects.
	''' </summary>
	Friend Sub ReinitializeAppearances(ByVal recursive As Boolean)
		Me.SynchronizedColListsDirty = True
		Me.ResetCachedAppearance()

		If Not Me._valueLists Is Nothing Then
			Me._valueLists.InitAppearances(Me._appearances)
		End If

		If Not Me._colScrollRegions Is Nothing Then
			Me._colScrollRegions.SetLayout(Me)
		End If

		If Not Me._rowScrollRegions Is Nothing Then
			Me._rowScrollRegions.SetLayout(Me)
		End If

		If Not Me._bandsSerializer Is Nothing Then
			Me._bandsSerializer.InitLayout(Me, recursive)
		End If

		If Not Me._bands Is Nothing Then
			Me._bands.InitLayout(Me, recursive)
		End If

		If Not Me._scrollBarLook Is Nothing Then
			Me._scrollBarLook.InitializeAppearances(Me.Appearances)
		End If
	End Sub

	''' <summary>
	''' Handlers are removed before each child is disposed so a child's disposal cannot raise change
	''' notifications back into this layout while it is being torn down.
	''' </summary>
	Protected Overrides Sub OnDispose()
		' Detach the sub object prop change handlers from us before disposing
		' the sub objects off.
		'
		If Not Me._layoutOverride Is Nothing Then
			RemoveHandler Me._layoutOverride.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			Me._layoutOverride.Dispose()
			Me._layoutOverride = Nothing
		End If

		If Not Me._bands Is Nothing Then
			RemoveHandler Me._bands.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			Me._bands.Dispose()
			Me._bands = Nothing
		End If

		If Not Me._colScrollRegions Is Nothing Then
			RemoveHandler Me._colScrollRegions.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			Me._colScrollRegions.Dispose()
			Me._colScrollRegions = Nothing
		End If

		If Not Me._rowScrollRegions Is Nothing Then
			RemoveHandler Me._rowScrollRegions.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			Me._rowScrollRegions.Dispose()
			Me._rowScrollRegions = Nothing
		End If

		If Not Me._appearanceHolders Is Nothing Then
			' Appearance holders are reset and released rather than disposed; the appearances
			' collection they point into is disposed near the end of this method.
			Dim i As AppearanceSlot = CType(0, AppearanceSlot)
			While CInt(i) < Me._appearanceHolders.Length
				If Not Me._appearanceHolders(CInt(i)) Is Nothing Then
					RemoveHandler Me._appearanceHolders(CInt(i)).SubObjectPropChanged, Me.SubObjectPropChangeHandler
					Me._appearanceHolders(CInt(i)).Reset()
					Me._appearanceHolders(CInt(i)) = Nothing
				End If
				i = CType(CInt(i) + 1, AppearanceSlot)
			End While
		End If

		If Not Me._scrollBarLook Is Nothing Then
			Me._scrollBarLook.Dispose()
		End If

		If Not Me._uiElementStore Is Nothing Then
			Me._uiElementStore.Dispose()
			Me._uiElementStore = Nothing
		End If

		If Not Me._autoSizeCursorStore Is Nothing Then
			Me._autoSizeCursorStore.Dispose()
			Me._autoSizeCursorStore = Nothing
		End If
		If Not Me._lineUpCursorStore Is Nothing Then
			Me._lineUpCursorStore.Dispose()
			Me._lineUpCursorStore = Nothing
		End If
		If Not Me._lineDownCursorStore Is Nothing Then
			Me._lineDownCursorStore.Dispose()
			Me._lineDownCursorStore = Nothing
		End If

		If Not Me._backgroundImageF Is Nothing Then
			Me._backgroundImageF.Dispose()
			Me._backgroundImageF = Nothing
		End If

		If Not Me._backgroundImageE Is Nothing Then
			Me._backgroundImageE.Dispose()
			Me._backgroundImageE = Nothing
		End If

		If Not Me._backgroundImageC Is Nothing Then
			Me._backgroundImageC.Dispose()
			Me._backgroundImageC = Nothing
		End If

		If Not Me._editorWithMask Is Nothing Then
			Me._editorWithMask.Dispose()
			Me._editorWithMask = Nothing
		End If

		If Not Me._editorWithText Is Nothing Then
			Me._editorWithText.Dispose()
			Me._editorWithText = Nothing
		End If

		If Not Me._colorPickerEditor Is Nothing Then
			Me._colorPickerEditor.Dispose()
			Me._colorPickerEditor = Nothing
		End If

		If Not Me._checkEditor Is Nothing Then
			Me._checkEditor.Dispose()
			Me._checkEditor = Nothing
		End If

		If Not Me._checkEditorAltStore Is Nothing Then
			Me._checkEditorAltStore.Dispose()
			Me._checkEditorAltStore = Nothing
		End If

		If Not Me._dateTimeEditor Is Nothing Then
			Me._dateTimeEditor.Dispose()
			Me._dateTimeEditor = Nothing
		End If

		If Not Me._appearances Is Nothing Then
			Me._appearances.Dispose()
			Me._appearances = Nothing
		End If

		' The base disposal runs last, after all child objects have been released.
		MyBase.OnDispose()
	End Sub

	' Initializes the control reference, needs to be done right after layout
	' object has been instantiated.
	'
	Friend Sub SetGrid(ByVal control As UltraGridBase)
		' The grid reference is used by almost every other member; until it is set, members such
		' as ActiveRow, IsDisplayLayout and UpdateGridRect return early or give Nothing/False.
		Me._grid = control
	End Sub

	Friend Sub UpdateGridRect()
		' Without a grid there is no client rectangle to size the root element to.
		If Me._grid Is Nothing Then Return

		' Sizes the root element to the grid's client area first, so the row and column regions
		' refresh against the new bounds.
		Me.UIElement.Rect = CType(Me._grid, Control).ClientRectangle
		Me.RowScrollRegions.RefreshRegions()
		Me.ColScrollRegions.RefreshRegions()
	End Sub

	Friend Sub RefreshLayout()
		Me.RefreshLayoutElements(True, True)
	End Sub

	Friend Sub RefreshLayoutWithFlag(ByVal dirtyScrollbars As Boolean)
		Me.RefreshLayoutElements(dirtyScrollbars, True)
	End Sub

	''' <summary>
	''' dirtyScrollbars resets all row scroll regions; child elements are dirtied only after the
	''' grid has drawn once, since before that there is nothing laid out to invalidate.
	''' </summary>
	Friend Sub RefreshLayoutElements(ByVal dirtyScrollbars As Boolean, ByVal dirtyChildElements As Boolean)
		If dirtyScrollbars Then
			Me.RowScrollRegions.ResetAllRegions()
		End If

		If Not Me._grid Is Nothing AndAlso Not Me._grid.FirstDraw Then
			Me.UIElement.DirtyChildElements(dirtyChildElements)
		End If
	End Sub

	Friend Property BandsOverallExtent() As Integer
		Get
			' Reading the extent brings the column region metrics up to date, except while metrics
			' are being initialized, when the stored value is returned so the read does not start
			' another metrics pass.
			If Not Me.ColScrollRegions.InitializingMetrics Then
				Me.ColScrollRegions.UpdateMetrics()
			End If

			Return Me._bandsOverallExtentValue
		End Get
		Set(ByVal value As Integer)
			Me._bandsOverallExtentValue = value
		End Set
	End Property

	' Returns the preferred width for the specified ColScrollRegion taking into 
	' account the card size and whether the column widths are auto adjusted.
	'
	Friend Function CalculateCardViewExtent(ByVal csr As ColScrollRegion) As Integer
		' Starts from the bands' overall extent and widens it to fit the widest visible card-view
		' band. MaxCardAreaCols of 0 means 3 columns. With AutoFit the band width is capped at the
		' region extent; without it columns are dropped one at a time until the cards fit or one
		' column is left. Example: 3 columns need 600, the extent is 450, 2 columns need 400, so w
		' = 400 plus the band's pre-row origin.
		Dim width As Integer = Me.BandsOverallExtent

		' A region with no extent yet leaves the result as the bands' overall extent.
		If csr.Extent > 0 Then
			Dim bIndex As Integer
			For bIndex = 0 To Me.Bands.Count - 1
				Dim band As UltraGridBand = Me.Bands(bIndex)

				If band.CardView AndAlso Not band.HiddenResolved Then
					Dim maxVisibleCols As Integer

					If band.CardSettings.MaxCardAreaCols > 0 Then
						maxVisibleCols = band.CardSettings.MaxCardAreaCols
					Else
						maxVisibleCols = 3
					End If

					Dim w As Int32 = band.SizeWidthForUnrestricted(maxVisibleCols)

					If band.CardSettings.AutoFit Then
						w = System.Math.Min(w, csr.Extent)
					Else
						While w > csr.Extent AndAlso maxVisibleCols > 1
							maxVisibleCols -= 1
							w = band.SizeWidthForUnrestricted(maxVisibleCols)
						End While
					End If

					width = Math.Max(width, w + band.GetOrigin(BandOrigin.PreRowArea))
				End If
			Next
		End If

		Return width
	End Function

	''' <summary>
	''' False when there is no grid, so callers treat a detached layout as having no event in
	''' progress.
	''' </summary>
	Private Function IsEventActive(ByVal eventId As System.Enum) As Boolean
		Return Not Me._grid Is Nothing AndAlso Me._grid.IsEventInProgress(eventId)
	End Function

	''' <summary>
	''' Rebuilds band column layout data once per dirty period. It returns early if the lists are
	''' clean or the InitializeLayout event is running, choosing the event id by whether the grid is
	''' an UltraGrid or a drop-down.
	''' </summary>
	Friend Sub InitializeBandLayout()
		If TypeOf Me._grid Is UltraGrid Then
			If Not Me._colListsDirty OrElse Me.IsEventActive(GridEventIds.InitializeLayout) Then
				Return
			End If
		Else
			If Not Me._colListsDirty OrElse Me.IsEventActive(DropDownEventIds.InitializeLayout) Then
				Return
			End If
		End If

		Dim engine As GridScrollEngine = Me.ViewStyleImpl

		' Cleared before the band loop, so a call that re-enters this method during the loop
		' returns at the early check.
		Me._colListsDirty = False

		If Not _bands Is Nothing Then
			Dim cntBandsWithSizingFree As Integer = 0

			Dim i As Integer = 0
			While i < _bands.Count
				Dim band As UltraGridBand = _bands(i)

				If Not band.HiddenResolved Then
					' Counts visible bands whose resolved column sizing is anything other than
					' Free.
					If band.AllowColSizingResolved <> AllowColSizing.Free Then
						cntBandsWithSizingFree += 1
					End If

					If Not band.Columns Is Nothing Then
						Dim iCol As Integer = 0
						While iCol < band.Columns.Count
							band.Columns(iCol).ClearLinkedWidthOverride()
							iCol += 1
						End While
					End If

					' In a single-band display only the first visible band is processed.
					If Not engine.IsMultiBandDisplay Then
						Exit While
					End If
				End If

				i += 1
			End While

			' Any counted band causes band 0 to be initialized again.
			If cntBandsWithSizingFree > 0 AndAlso _bands.Count > 0 AndAlso Not _bands(0) Is Nothing Then
				_bands(0).Initialize(Nothing)
			End If
		End If

	End Sub

#End Region ' Methods

#Region "Appearance Holders"

	''' <summary>
	''' Resets every allocated slot; slots never created are left as Nothing.
	''' </summary>
	Public Sub ResetAppearanceHolders()
		If _appearanceHolders IsNot Nothing Then
			For i As AppearanceSlot = 0 To CType(_appearanceHolders.Length - 1, AppearanceSlot)
				If _appearanceHolders(CInt(i)) IsNot Nothing Then
					Me.ResetAppearanceAt(i)
				End If
			Next
		End If
	End Sub

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Private ReadOnly Property AppearanceHolders() As AppearanceHolder()
		Get
			If Me._appearanceHolders Is Nothing Then
				' Two slots, indices 0 and 1, one per AppearanceSlot value used by this layout.
				Me._appearanceHolders = New AppearanceHolder(1) {}
			End If

			Return Me._appearanceHolders
		End Get
	End Property

	''' <summary>
	''' Read-only check that never allocates holders, so it can be used without changing
	''' serialization state.
	''' </summary>
	Friend Function HasAppearanceAt(ByVal slot As AppearanceSlot) As Boolean
		Return Not Me._appearanceHolders Is Nothing AndAlso Not Me._appearanceHolders(CInt(slot)) Is Nothing AndAlso Me._appearanceHolders(CInt(slot)).HasAppearance
	End Function

	Private Function ShouldSerializeAppearanceAt(ByVal slot As AppearanceSlot) As Boolean
		Return Me.HasAppearanceAt(slot) AndAlso Me.GetAppearanceAt(slot).ShouldSerialize()
	End Function

	''' <summary>
	''' Resetting the main Appearance slot also clears font metrics, since fonts come from that
	''' appearance; a change notification is raised only if the slot held an appearance.
	''' </summary>
	Private Sub ResetAppearanceAt(ByVal slot As AppearanceSlot)
		If Me.HasAppearanceHolderAt(slot) AndAlso Not Me._appearanceHolders(CInt(slot)) Is Nothing Then
			Me._appearanceHolders(CInt(slot)).Reset()

			If slot = AppearanceSlot.Appearance Then
				Me.ResetFontMetrics()
			End If

			MyBase.NotifyPropChange(PropertyIds.Appearance)
		End If
	End Sub

	Private Function HasAppearanceHolderAt(ByVal slot As AppearanceSlot) As Boolean
		If Not Me._appearanceHolders Is Nothing AndAlso Not Me._appearanceHolders(CInt(slot)) Is Nothing AndAlso Me._appearanceHolders(CInt(slot)).HasAppearance Then
			Return True
		End If

		Return False
	End Function

	''' <summary>
	''' Creates the holder on first access and subscribes to it; the holder's collection is
	''' reassigned on each call so it always points at the current Appearances collection. Calling
	''' this from a getter therefore allocates a holder even when none was set.
	''' </summary>
	Friend Function GetAppearanceAt(ByVal slot As AppearanceSlot) As AppearanceBase
		If Me.AppearanceHolders(CInt(slot)) Is Nothing Then
			Me.AppearanceHolders(CInt(slot)) = New AppearanceHolder()
			AddHandler Me._appearanceHolders(CInt(slot)).SubObjectPropChanged, Me.SubObjectPropChangeHandler
		End If

		Me.AppearanceHolders(CInt(slot)).Collection = Me.Appearances
		Return Me.AppearanceHolders(CInt(slot)).Appearance
	End Function

	Private Sub SetAppearanceAt(ByVal slot As AppearanceSlot, ByVal value As AppearanceBase)
		If Me.AppearanceHolders(CInt(slot)) Is Nothing Then
			Me.AppearanceHolders(CInt(slot)) = New AppearanceHolder()
			AddHandler Me._appearanceHolders(CInt(slot)).SubObjectPropChanged, Me.SubObjectPropChangeHandler
		End If

		' Assigning the same appearance again raises no property change notification.
		If Not value Is Me.AppearanceHolders(CInt(slot)).Appearance Then
			Me.AppearanceHolders(CInt(slot)).Collection = Me.Appearances
			Me.AppearanceHolders(CInt(slot)).Appearance = value
			MyBase.NotifyPropChange(_appearancePropertyIds(CInt(slot)), CType(Nothing, PropChangeInfo))
		End If
	End Sub

#End Region ' Appearance Holders

#Region "Properties"

	''' <summary>
	''' Checks HasAppearance first so testing for an image does not create an appearance holder; an
	''' image whose width or height is zero counts as no image.
	''' </summary>
	Friend ReadOnly Property HasBackgroundImage() As Boolean
		Get
			' If the layout doesn't have an appearance, don't call Appearance since
			' that causes the AppearanceHolder to be initialized which alters
			' the serialization behavior.
			If Me.HasAppearance Then
				Dim backImage As Image = Me.Appearance.Data.ImageBackground
				If Not backImage Is Nothing AndAlso backImage.Height > 0 AndAlso backImage.Width > 0 Then
					Return True
				End If
			End If

			Return False
		End Get
	End Property

	' The background isn't scrollable unless it has only one color.
	' 
	Friend ReadOnly Property IsBackgroundScrollable() As Boolean
		Get
			If Not Me.HasAppearance Then
				Return True
			End If

			If Me.HasBackgroundImage Then
				Return False
			End If

			Select Case Me.Appearance.BackGradientStyle
				Case GradientStyle.Default, GradientStyle.None
					Return True
				Case Else
					If Me.Appearance.BackColor2 <> Color.Empty Then
						Return False
					End If
			End Select

			Return True
		End Get
	End Property

	Friend ReadOnly Property CachedCaptionHeight() As Int32
		Get
			' Computed once and cached; the request flags and resolve option choose which
			' appearance values feed the caption size.
			If 0 = Me._cachedCaptionHeightValue Then
				Dim request As New AppearanceMergeRequest(GetType(UltraGridLayout), CType(65028552, AppearancePropFlags))
				request.ResolveFlag5 = True

				Dim imageSize As Size = New Size(0, 0)
				Dim caption As String = CType(Me._grid, Control).Text

				Dim appData As AppearanceData = Nothing
				Me.ResolveAppearance(appData, request)

				If Not appData.Image Is Nothing Then
					Dim image As Image = appData.GetImage(Grid.ImageList)
					If Not image Is Nothing Then
						imageSize = image.Size
						' One extra pixel is added below the image.
						imageSize.Height += 1
					End If
				End If

				' For an image centered above or below the text, a caption string's text height
				' plus 4 replaces the image height; otherwise the larger of text height plus 4 and
				' image height is used. Example: text 13 gives 17, image 20 gives 21, so 21 is
				' cached.
				If (appData.ImageVAlign = VAlign.Top OrElse appData.ImageVAlign = VAlign.Bottom) AndAlso _
					appData.ImageHAlign = HAlign.Center Then
					Me._cachedCaptionHeightValue = imageSize.Height

					If Not caption Is Nothing Then
						Me._cachedCaptionHeightValue = Me.GetTextSize(appData, caption).Height

						If 0 <> Me._cachedCaptionHeightValue Then
							Me._cachedCaptionHeightValue += 4
						End If
					End If
				Else
					If Not caption Is Nothing Then
						Me._cachedCaptionHeightValue = Me.GetTextSize(appData, caption).Height

						If 0 <> Me._cachedCaptionHeightValue Then
							Me._cachedCaptionHeightValue += 4
						End If
					End If

					If imageSize.Height > Me._cachedCaptionHeightValue Then
						Me._cachedCaptionHeightValue = imageSize.Height
					End If
				End If
			End If

			' The cached value excludes borders; twice the caption border width is added on every
			' read, and an empty caption returns 0 with no border.
			If 0 <> Me._cachedCaptionHeightValue Then
				Return Me._cachedCaptionHeightValue + 2 * Me.GetBorderWidth(Me.BorderStyleCaption)
			End If

			Return 0
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ActiveRow() As UltraGridRow
		Get
			' With no grid attached there is no active row.
			If Me._grid Is Nothing Then
				Return Nothing
			End If

			Return Me._grid.ActiveRow
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Friend ReadOnly Property ActiveCell() As UltraGridCell
		Get
			' Only an UltraGrid has an active cell; other grid types give Nothing.
			Dim grid As UltraGrid = TryCast(Me._grid, UltraGrid)
			If grid Is Nothing Then Return Nothing
			Return grid.ActiveCell
		End Get
	End Property

	''' <summary>
	''' Returns 0 for a hidden box. The height is the larger of the prompt height and the button
	''' height (ButtonHeight + 3 + twice the button style size), and that height is compared with a
	''' width grown band by band; the larger value plus twice the box border width is returned.
	''' </summary>
	Friend ReadOnly Property AddNewBoxMaxHeight() As Int32
		Get
			If Me.AddNewBox.Hidden Then
				Return 0
			End If

			Dim maxHeight As Int32 = Me.AddNewBox.PromptSize.Height
			Dim maxWidth As Int32 = 0

			Dim buttonHeight As Int32 = Me._addNewBox.ButtonHeight + 3 + 2 * Me.GetButtonStyleSize(Me._addNewBox.ButtonStyleResolved)

			If buttonHeight > maxHeight Then
				maxHeight = buttonHeight
			End If

			Dim lastBand As UltraGridBand
			Dim level As Int32
			Dim iBand As Int32

			If Not Me.Bands Is Nothing Then
				lastBand = Nothing

				' Full style lays buttons out across the bands, so the width starts from an outer
				' margin; other styles return here using focus insets only, without walking the
				' bands.
				If Me._addNewBox.Style = AddNewBoxStyle.Full Then
					maxWidth = Math.Max(Infragistics.Win.UltraWinGrid.AddNewBox.ButtonOuterMargin, maxHeight - buttonHeight) + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonOuterMargin
				Else
					maxWidth = Math.Max(Infragistics.Win.UltraWinGrid.AddNewBox.ButtonFocusInset, maxHeight - buttonHeight) + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonFocusInset

					Return Math.Max(maxHeight, maxWidth) + 2 * Me.GetBorderWidth(Me._addNewBox.BorderStyle) + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonFocusInset * 2
				End If

				For iBand = 0 To Me.Bands.Count - 1
					If Not Me._bands(iBand).Hidden Then
						level = Me._bands(iBand).HierarchicalLevel

						' The first visible band adds one button; a band at the same or a
						' shallower level adds a button and a gap; a deeper band adds only an
						' outer margin as an indent.
						If lastBand Is Nothing Then
							maxWidth += buttonHeight
						ElseIf level <= lastBand.HierarchicalLevel Then
							maxWidth += buttonHeight + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonGapSize
						Else
							maxWidth += Infragistics.Win.UltraWinGrid.AddNewBox.ButtonOuterMargin
						End If

						lastBand = Me._bands(iBand)
					End If
				Next iBand
			End If

			Return Math.Max(maxHeight, maxWidth) + 2 * Me.GetBorderWidth(Me._addNewBox.BorderStyle)
		End Get
	End Property

#Region "PrintLayout & IsDisplayLayout Properties"

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public ReadOnly Property IsDisplayLayout() As Boolean
		Get
			' True only when this object is the grid's display layout, not a copy or the print
			' layout.
			Return Not Me._grid Is Nothing AndAlso Me Is Me._grid.DisplayLayout
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property IsPrintLayout() As Boolean
		Get
			Return Not Me._grid Is Nothing AndAlso Me Is Me._grid.PrintLayout
		End Get
	End Property

#End Region ' PrintLayout & IsDisplayLayout Properties

	Friend ReadOnly Property DataArea() As System.Drawing.Rectangle
		Get
			' Returns the data area element's rectangle inside its borders, or Rectangle.Empty
			' when the root element has no data area descendant.
			Dim e As Infragistics.Win.UIElement = Me.GetUIElement(False)

			e = e.GetDescendant(GetType(DataAreaUIElement))

			If Not e Is Nothing Then
				Return e.RectInsideBorders
			End If

			Return Rectangle.Empty
		End Get
	End Property

	Friend ReadOnly Property BorderStyleSplitter() As UIElementBorderStyle
		Get
			Return UIElementBorderStyle.Raised
		End Get
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property SplitterBarWidth() As Integer
		Get
			' A 3-pixel bar plus the raised border width on each side.
			Dim borderWidth As Integer = Me.GetBorderWidth(Me.BorderStyleSplitter)
			Dim barWidth As Integer = 3
			Return barWidth + 2 * borderWidth
		End Get
	End Property

#End Region ' Properties

#Region "ShouldSerialize & Reset methods"

	Protected Friend Function ShouldSerialize() As Boolean
		' True if any part of the layout differs from its default, so the whole layout is written
		' only when something has changed.
		Return Me.ShouldSerializeAddNewBox() OrElse _
			Me.ShouldSerializeAppearance() OrElse Me.ShouldSerializeAppearances() OrElse _
			Me.ShouldSerializeBands() OrElse _
			Me.ShouldSerializeBorderStyleCaption() OrElse _
			Me.ShouldSerializeCaptionAppearance() OrElse _
			Me.ShouldSerializeColScrollRegions() OrElse _
			Me.ShouldSerializeBorderStyle() OrElse _
			Me.ShouldSerializeInterBandSpacing() OrElse _
			Me.ShouldSerializeKey() OrElse _
			Me.ShouldSerializeMaxColScrollRegions() OrElse _
			Me.ShouldSerializeMaxRowScrollRegions() OrElse _
			Me.ShouldSerializeOverride() OrElse _
			Me.ShouldSerializeRowConnectorColor() OrElse _
			Me.ShouldSerializeRowConnectorStyle() OrElse Me.ShouldSerializeRowScrollRegions() OrElse _
			Me.ShouldSerializeScrollbars() OrElse Me.ShouldSerializeTabNavigation() OrElse MyBase.ShouldSerializeTag() OrElse _
			Me.ShouldSerializeValueLists() OrElse _
			Me.ShouldSerializeViewStyle() OrElse _
			Me.ShouldSerializeViewStyleBand() OrElse _
			Me.ShouldSerializeAutoFitColumns() OrElse _
			Me.ShouldSerializeAppearanceHolders() OrElse _
			Me.ShouldSerializeScrollBarLook() OrElse _
			Me.ShouldSerializeScrollStyle() OrElse _
			Me.ShouldSerializeMaxBandDepth() OrElse _
			Me.ShouldSerializePriorityScrolling() OrElse _
			Me.ShouldSerializeFilterDropDownButtonImage() OrElse _
			Me.ShouldSerializeFilterDropDownButtonImageActive() OrElse _
			Me.ShouldSerializeSummaryButtonImage()
	End Function

	Public Sub Reset()
		' Set for the whole reset so InitializingAllSubItems reports True while each part returns
		' to its default.
		Me._copyingFrom = True

		Me.ResetGroupByBox()
		Me.ResetAddNewBox()
		Me.ResetAppearance()
		Me.ResetAppearanceHolders()
		Me.ResetAutoFitColumns()
		Me.ResetBands()
		Me.ResetInterBandSpacing()
		Me.ResetBorderStyle()
		Me.ResetBorderStyleCaption()
		Me.ResetCaptionAppearance()
		Me.ResetColScrollRegions()
		Me.ResetMaxColScrollRegions()
		Me.ResetMaxRowScrollRegions()
		Me.ResetOverride()
		Me.ResetRowConnectorColor()
		Me.ResetRowConnectorStyle()
		Me.ResetRowScrollRegions()
		Me.ResetScrollbars()
		Me.ResetTabNavigation()
		Me.ResetValueLists()
		Me.ResetViewStyle()
		Me.ResetViewStyleBand()
		Me.ResetScrollBarLook()
		Me.ResetScrollStyle()
		Me.ResetMaxBandDepth()
		Me.ResetPriorityScrolling()
		Me.ResetFilterDropDownButtonImage()
		Me.ResetFilterDropDownButtonImageActive()
		Me.ResetSummaryButtonImage()

		Me._copyingFrom = False
	End Sub

#End Region ' ShouldSerialize & Reset methods

#Region "Scroll Regions"

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Browsable(False)> _
	Public ReadOnly Property ColScrollRegions() As ColScrollRegionsCollection
		Get
			' Created on first access and subscribed so region changes reach this layout.
			If Me._colScrollRegions Is Nothing Then
				Me._colScrollRegions = New ColScrollRegionsCollection(Me)
				AddHandler Me._colScrollRegions.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If

			' Makes sure at least one region exists, but only once the grid is running or inside
			' InitializeLayout, so no default region is added while the grid is still being
			' initialized.
			If Me._colScrollRegions.Count < 1 AndAlso Not Me._grid Is Nothing Then
				If Me._grid.InInitializeLayout OrElse Not Me._grid.Initializing Then
					Me._colScrollRegions.EnsureRegion()
				End If
			End If

			Return Me._colScrollRegions
		End Get
	End Property

	<EditorBrowsable(EditorBrowsableState.Advanced)> _
	Protected Function ShouldSerializeColScrollRegions() As Boolean
		Return Not Me._colScrollRegions Is Nothing AndAlso Me._colScrollRegions.ShouldSerialize()
	End Function

	Public Sub ResetColScrollRegions()
		If Not Me._colScrollRegions Is Nothing Then
			Me._colScrollRegions.Reset()
		End If
	End Sub

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Browsable(False)> _
	Public ReadOnly Property RowScrollRegions() As RowScrollRegionsCollection
		Get
			' Same lazy creation and at-least-one-region rule as ColScrollRegions.
			If Me._rowScrollRegions Is Nothing Then
				Me._rowScrollRegions = New RowScrollRegionsCollection(Me)
				AddHandler Me._rowScrollRegions.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If

			If Me._rowScrollRegions.Count < 1 AndAlso Not Me._grid Is Nothing Then
				If Me._grid.InInitializeLayout OrElse Not Me._grid.Initializing Then
					Me._rowScrollRegions.EnsureRegion()
				End If
			End If

			Return Me._rowScrollRegions
		End Get
	End Property

	<EditorBrowsable(EditorBrowsableState.Advanced)> _
	Protected Function ShouldSerializeRowScrollRegions() As Boolean
		Return Not Me._rowScrollRegions Is Nothing AndAlso Me._rowScrollRegions.ShouldSerialize()
	End Function

	Public Sub ResetRowScrollRegions()
		If Not Me._rowScrollRegions Is Nothing Then
			Me._rowScrollRegions.Reset()
		End If
	End Sub

#End Region ' Scroll Regions

#Region "ToString"

	''' <summary>
	''' Shows the key if set; otherwise the index in the owning collection, or the type name when
	''' the layout belongs to no collection.
	''' </summary>
	Public Overrides Function ToString() As String
		If Me.Key Is Nothing OrElse Me.Key.Length = 0 Then
			If Not MyBase.PrimaryCollection Is Nothing Then
				Return MyBase.PrimaryCollection.IndexOf(CType(Me, IKeyedSubObject)).ToString()
			End If

			Return MyBase.GetType().Name
		End If

		Return Me.Key
	End Function

#End Region ' ToString

#Region "Appearance"

	<LocalizedDescription("LD_UltraGridLayout_P_Appearance"), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
	LocalizedCategory("LC_Appearance")> _
	Public Property Appearance() As AppearanceBase
		Get
			' Reading this creates the appearance holder, which is why HasAppearance should be
			' used for checks.
			Return Me.GetAppearanceAt(AppearanceSlot.Appearance)
		End Get
		Set(ByVal value As AppearanceBase)
			Me.SetAppearanceAt(AppearanceSlot.Appearance, value)
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public ReadOnly Property HasAppearance() As Boolean
		Get
			Return Me.HasAppearanceAt(AppearanceSlot.Appearance)
		End Get
	End Property

	Protected Function ShouldSerializeAppearance() As Boolean
		Return Me.ShouldSerializeAppearanceAt(AppearanceSlot.Appearance)
	End Function

	Public Sub ResetAppearance()
		Me.ResetAppearanceAt(AppearanceSlot.Appearance)
	End Sub

	<LocalizedCategory("LC_Appearance"), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
	LocalizedDescription("LD_UltraGridLayout_P_Appearances")> _
	Public ReadOnly Property Appearances() As AppearancesCollection
		Get
			' Created on first access with this layout as the image list provider, so appearances
			' resolve images through the grid's ImageList.
			If Me._appearances Is Nothing Then
				Me._appearances = New AppearancesCollection(CType(Me, IImageListProvider))
				AddHandler Me._appearances.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If

			Return Me._appearances
		End Get
	End Property

#End Region ' Appearance

End Class ' UltraGridLayout

#End Region ' UltraGridLayout Class
