' Models one horizontally scrolling column region of a grid. It tracks the region's extent, its
' scroll position, its total scrollable width and the headers it shows or owns exclusively, and it
' drives the region's horizontal scrollbar. Scrolling is done on a copy: ScrollCore makes a copy
' with CloneRegion, and ScrollClone moves the copy, regenerates it and raises the before-scroll
' event. ScrollClone then writes the position, width and visible headers back to the original, and
' ScrollCore scrolls or invalidates the screen area and raises the after-scroll event. The
' indexDirty flag is set by SetDirtyState, by extent changes and by scrolling, and
' RegenerateIfDirty consumes it by recomputing the scrollable width and the scrollbar metrics
' through ResetScrollInfo. Split carves a new region off the left of this one, and a nested
' converter lets a designer recreate a region from its extent.
#Region "Infragistics Namespaces"

Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Windows.Forms

Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinScrollBar
#End Region

#Region "Column Scroll Region Class"

''' <summary>
''' Serialization writes data only when the streaming context asks for the column scroll region
''' category. The nested converter gives designers a constructor call that takes only the extent.
''' </summary>
<Serializable, TypeConverter(GetType(ColScrollRegion.ColScrollRegionTypeConverter))> _
Public NotInheritable Class ColScrollRegion
	Inherits ScrollRegionBase
	Implements ISerializable

	''' <summary>
	''' widthPerRow, totalWidth and singleRowGroup form a one-band cache filled by GetBandExtent.
	''' totalWidth is the summed width of the cached band, and widthPerRow is its first visible
	''' exclusive header's origin, which GetBandOrigin returns when originCached is set.
	''' </summary>
	Private widthPerRow As Integer
	Private totalWidth As Integer
	''' <summary>
	''' Created lazily by VisibleHeaders. After a scroll, ScrollClone assigns the copy's collection
	''' back to the original.
	''' </summary>
	Private visibleHeadersValue As VisibleHeadersCollection = Nothing
	''' <summary>
	''' The last header with positive width that AddExclusiveItem added. It is used to position the
	''' next header and to move the FirstItem and LastItem flags within a band.
	''' </summary>
	Private exclusivePrevHeader As HeaderBase = Nothing
	''' <summary>
	''' Stored by SetCurrentGridItem. GetVisibleHeaderAt uses it to find the header it measures hit
	''' tests against.
	''' </summary>
	Private exclusiveItem As GridItemBase = Nothing
	Private cellForCellScreenTip As UltraGridCell = Nothing
	Private singleRowGroup As UltraGridBand = Nothing
	''' <summary>
	''' Starts True so that the first RegenerateIfDirty call computes the scroll width and the
	''' scrollbar.
	''' </summary>
	Private indexDirty As Boolean = True
	''' <summary>
	''' Right edge in pixels of the widest content. UpdateOverallWidth and UpdateCardViewWidth only
	''' grow it through Math.Max, and RegenerateIfDirty recomputes it for non-exclusive regions.
	''' While it is zero, ResetScrollInfo does nothing.
	''' </summary>
	Private totalScrollWidth As Integer = 0
	''' <summary>
	''' Horizontal offset in pixels of the content; 0 means the left edge of the content is at the
	''' region's left edge.
	''' </summary>
	Private scrollPosition As Integer = 0
	''' <summary>
	''' Column whose left-aligned scroll is put off while the layout initializes.
	''' Layout.ScrollColIntoViewPending is raised alongside it.
	''' </summary>
	Private scrollColumnIntoView As UltraGridColumn = Nothing

	''' <summary>
	''' Pixel step used as the scrollbar's SmallChange, as the change passed by ProcessScroll, and
	''' as the base unit for auto-scroll steps.
	''' </summary>
	Private Shared ReadOnly smallIncrement As Integer = 10

	''' <summary>
	''' The public constructor that takes an Int32 is the one the type converter looks up to build
	''' its InstanceDescriptor, so its signature must stay as it is.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Never), Browsable(False)> _
	Public Sub New(ByVal extent As Integer)
		Me.Extent = extent
		Me.indexDirty = True
	End Sub

	''' <summary>
	''' Attaches the region to its owning collection through the base class. Split uses this
	''' constructor for the new region.
	''' </summary>
	Friend Sub New( _
		ByVal colScrollRegions As ColScrollRegionsCollection _
		)
		MyBase.New(colScrollRegions)
		Me.indexDirty = True
	End Sub

#Region "Dirty State"

	''' <summary>
	''' Same as SetDirtyState(True, False, True): it invalidates the layout's scroll cache and marks
	''' the index dirty, keeping the position.
	''' </summary>
	Friend Sub MarkLayoutDirty()
		Me.SetDirty(True)
	End Sub

	Friend Sub SetDirty(ByVal dirty As Boolean)
		Me.SetDirtyAndReset(dirty, False)
	End Sub

	Friend Sub SetDirtyAndReset(ByVal dirty As Boolean, ByVal resetPosition As Boolean)
		Me.SetDirtyState(dirty, resetPosition, True)
	End Sub

	''' <summary>
	''' Every dirty helper in this region ends here. Passing dirty False clears the flag, so a
	''' pending regeneration is dropped. resetPosition moves the content back to the left edge.
	''' </summary>
	Friend Sub SetDirtyState(ByVal dirty As Boolean, ByVal resetPosition As Boolean, ByVal dirtyLayout As Boolean)
		If dirtyLayout AndAlso Not Me.Layout Is Nothing Then
			Me.Layout.InvalidateScrollCache(False)
		End If

		Me.indexDirty = dirty

		If resetPosition Then
			Me.scrollPosition = 0
		End If
	End Sub

#End Region ' Dirty State

#Region "ISerializable Support"

	''' <summary>
	''' Any context object that is not a PropertyCategories value is treated as None, so nothing is
	''' written unless the caller asks for the ColScrollRegions category.
	''' </summary>
	Private Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements ISerializable.GetObjectData
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		' pick up property categories from the context
		'
		Dim categories As PropertyCategories = CType(IIf(TypeOf context.Context Is PropertyCategories, context.Context, PropertyCategories.None), PropertyCategories)

		' if the ColScrollRegion category is not included, we're done
		'
		If (categories And PropertyCategories.ColScrollRegions) = 0 Then
			Return
		End If

		Me.SerializeRegion(info, context)
	End Sub

	''' <summary>
	''' Deserialization constructor; all the state is restored by the base class.
	''' </summary>
	Private Sub New( _
		 ByVal info As System.Runtime.Serialization.SerializationInfo, _
		 ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region ' ISerializable Support

#Region "Clone"

	''' <summary>
	''' Copies the five user-visible settings. CloneRegion calls it with itself as the original, and
	''' CopyStateFrom calls it with itself as the copy.
	''' </summary>
	Friend Sub CopySettings( _
		ByVal copy As ColScrollRegion, _
		ByVal original As ColScrollRegion)

		copy.Width = original.Width
		copy.Origin = original.Origin

		copy.Scrollbar = original.Scrollbar
		copy.SizingMode = original.SizingMode
		copy.Hidden = original.Hidden
	End Sub

	''' <summary>
	''' MemberwiseClone makes a shallow copy, so the copy starts with the same field values and
	''' shares object references, including the visible headers collection. A result of Nothing
	''' makes ScrollCore report that no scroll happened.
	''' </summary>
	Friend Function CloneRegion() As ColScrollRegion
		Dim copy As ColScrollRegion = CType(Me.MemberwiseClone(), ColScrollRegion)

		If copy Is Nothing Then
			Return Nothing
		End If

		' This back link makes IsClone and ClonedFrom route the copy's calls to the original, and
		' it lets ScrollClone write its results back.
		copy.clonedFromRegion = Me

		If copy.VisibleHeaders Is Nothing Then
			Return Nothing
		End If

		copy.extentLastResize = Me.extentLastResize

		copy.totalScrollWidth = Me.totalScrollWidth

		copy.tagValue = MyBase.Tag

		' The copy has already taken these values, so clearing them on the original only makes the
		' original's next GetBandExtent rebuild its band cache and resets its scrolling flags.
		Me.singleRowGroup = Nothing
		Me.totalWidth = 0
		Me.widthPerRow = 0
		Me.originCached = False

		Me.scrolling = False
		Me.regeneratedDuringScrolling = False

		Me.CopySettings(copy, Me)

		Return copy
	End Function

#End Region ' Clone

#Region "Internal Properties"

	''' <summary>
	''' True only when the exclusive collection exists and holds at least one header. GetBandOrigin
	''' and GetBandExtent branch on HasExclusiveItems instead.
	''' </summary>
	Friend ReadOnly Property IsExclusive() As Boolean
		Get
			Return Not Me.ExclusiveItems Is Nothing AndAlso Me.ExclusiveItems.Count > 0
		End Get
	End Property

#End Region ' Internal Properties

#Region "Public Properties"

	''' <summary>
	''' Current scroll position of the col scroll region.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Position() As Integer
		Get
			Return Me.scrollPosition
		End Get
		Set(ByVal Value As Integer)
			' Assigning the same value does nothing. Copies change the position without raising a
			' property-change notification, so moving a copy during a scroll is silent until the
			' value is written back.
			If (Value <> Me.scrollPosition) Then
				Me.scrollPosition = Value

				If Not Me.IsClone Then
					Me.NotifyPropChange(PropertyIds.Position, Nothing)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Returns the col scroll region from which this region was cloned from.
	''' </summary>
	Friend Shadows ReadOnly Property ClonedFrom() As ColScrollRegion
		Get
			' Hides the base member so that callers get a ColScrollRegion without casting.
			Return CType(MyBase.ClonedFrom, ColScrollRegion)
		End Get
	End Property

#End Region ' Public Properties

#Region "Hidden Public Properties"

	''' <summary>
	''' Used as the scrollable width instead of the layout's recalculation whenever the region has
	''' exclusive items, for example in Range and in ShowScrollbarResolved.
	''' </summary>
	Friend ReadOnly Property OverallWidth() As Integer
		Get
			Return Me.totalScrollWidth
		End Get
	End Property

	Friend ReadOnly Property ExclusiveColScrollRegion() As ColScrollRegion
		Get
			' A copy always answers for its original, so exclusivity is judged on the live region.
			If (Me.IsClone) Then
				Return Me.ClonedFrom.ExclusiveColScrollRegion
			End If

			If Me.ExclusiveItems.Count > 0 Then
				Return Me
			Else
				Return Nothing
			End If
		End Get
	End Property

	Friend Function GetCurrentGridItem() As GridItemBase
		Return Me.exclusiveItem
	End Function

	Friend Sub SetCurrentGridItem(ByVal item As GridItemBase)
		Me.exclusiveItem = item
	End Sub

	''' <summary>
	''' The extent is compared before the base call changes it. Only an extent change marks the
	''' index dirty; moving the origin alone does not.
	''' </summary>
	Friend Overrides Sub SetOriginAndExtent(ByVal leftOrigin As Integer, ByVal extent As Integer)
		Dim resetScrollInfo As Boolean = Not (Me.Extent = extent)

		MyBase.SetOriginAndExtent(leftOrigin, extent)

		If resetScrollInfo Then
			Me.indexDirty = True
		End If
	End Sub

	Friend Sub SetActiveCell(ByVal cell As UltraGridCell)
		Me.cellForCellScreenTip = cell
	End Sub

	Friend Function GetActiveCell() As UltraGridCell
		Return Me.cellForCellScreenTip
	End Function

	''' <summary>
	''' Clears everything that AddExclusiveItem built up. Afterwards the region counts as
	''' non-exclusive, and the next regeneration takes its width from the layout's recalculation.
	''' </summary>
	Public Sub ResetExclusiveWidth()
		Me.exclusivePrevHeader = Nothing
		Me.totalScrollWidth = 0

		Me.singleRowGroup = Nothing
		Me.totalWidth = 0
		Me.widthPerRow = 0
		Me.originCached = False

		Me.ExclusiveItems.ClearHeaders()

		If Not Me.visibleHeadersValue Is Nothing Then
			Me.visibleHeadersValue.ClearVisibleHeaders()
		End If

		Me.indexDirty = True
	End Sub

#End Region ' Hidden Public Properties

#Region "Overridden Public Properties"

	''' <summary>
	''' Tells the base class that this region's scrollbar is horizontal.
	''' </summary>
	Protected Overrides ReadOnly Property IsVerticalScrollbar() As Boolean
		Get
			Return False
		End Get
	End Property

#End Region ' Overridden Public Properties

#Region "Public Properties"

	''' <summary>
	''' A collection of visible headers for the column scrollregion.
	''' </summary>
	''' <remarks>
	''' <p class="body">Note: The index property of the VisibleHeader represents the position of the header in the VisibleHeadersCollection.</p>
	''' </remarks>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property VisibleHeaders() As VisibleHeadersCollection
		Get
			' Created on first access, so this property never returns Nothing.
			If (Me.visibleHeadersValue Is Nothing) Then
				Me.visibleHeadersValue = New VisibleHeadersCollection(Me)
			End If

			Return Me.visibleHeadersValue
		End Get
	End Property

	''' <summary>
	''' Converts a visible header property change into layout invalidation. Column, hidden, level
	''' and width changes dirty the grid element. A value-list change resets the bands' synchronized
	''' column lists. A header change does both.
	''' </summary>
	Friend Sub OnVisibleHeaderChanged(ByVal header As VisibleHeader, ByVal info As PropChangeInfo)
		Dim invalidateAllHeaders As Boolean = False
		Dim invalidateAllRows As Boolean = False
		Dim dirtyHeaderRegions As Boolean = False

		' Property ids of any other type fall through, and nothing is invalidated.
		If TypeOf info.PropId Is PropertyIds Then
			Select Case CType(info.PropId, PropertyIds)
				Case PropertyIds.Columns, PropertyIds.Hidden, _
					PropertyIds.Level, PropertyIds.Width
					dirtyHeaderRegions = True

				Case PropertyIds.ValueList
					If Not Me.Layout.Bands Is Nothing Then
						Me.Layout.Bands.ResetSynchronizedColLists()
					End If
					invalidateAllHeaders = True

				Case PropertyIds.Header
					dirtyHeaderRegions = True

					invalidateAllHeaders = True
			End Select
		End If

		' The synchronized lists are flagged dirty and also invalidated right away, so the next
		' access rebuilds them.
		If invalidateAllHeaders Then
			Me.Layout.SynchronizedColListsDirty = True
			Me.Layout.GetSynchronizedColumnLists(False).Invalidate()
		End If

		If dirtyHeaderRegions Then
			Me.Layout.DirtyGridElement()
		End If

		If invalidateAllRows Then
			Me.InvalidateRegion()
		End If
	End Sub

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides ReadOnly Property Rect() As Rectangle
		Get
			' Keeps the data area's vertical span and replaces its horizontal span with this
			' region's. Example: data area left 2, Origin 150, Extent 300 gives an offset of 148,
			' so X is 150 and Width is 300.
			Dim scrollRegionRect As Rectangle = Me.Layout.DataArea

			scrollRegionRect.Width = Me.Extent
			scrollRegionRect.Offset(Me.Origin - scrollRegionRect.Left, 0)

			Return scrollRegionRect
		End Get
	End Property

#End Region ' Public Properties

#Region "Private/Internal Methods"

	Friend Sub AddExclusiveItem(ByVal header As HeaderBase, ByVal viewStyle As GridScrollEngine)

		' The extent is read once. Zero-width headers are positioned and added to the collection,
		' but they never become the previous header and never widen the region.
		Dim hdrWidth As Integer = header.Extent

		' A header is first when it has width and starts a new band run. Example: A and B in band
		' 1, then C in band 2; A is first, B is not, C is first.
		header.FirstItem = hdrWidth <> 0 AndAlso _
			(Me.exclusivePrevHeader Is Nothing OrElse _
			 Not header.Band Is Me.exclusivePrevHeader.Band)

		' Positioning needs the previous header with positive width, so headers must be added in
		' display order.
		viewStyle.PositionHeader( _
			Me, _
			header, _
			Me.exclusivePrevHeader)

		' we can't add an invisible header because the user may want to scroll the invisible hdrs into
		' view... and it would be possible (and probably likely that the Visible property would change 
		' its value later.
		'
		If hdrWidth > 0 Then

			' LastItem moves forward within a band: the previous header of the same band gives it
			' up to the header just added.
			If Not Me.exclusivePrevHeader Is Nothing AndAlso _
				header.Band Is Me.exclusivePrevHeader.Band Then
				Me.exclusivePrevHeader.LastItem = False
			End If

			header.LastItem = True

			Me.exclusivePrevHeader = header

			' Runs after PositionHeader so that the header's Origin is already current when its
			' right edge is taken.
			Me.UpdateOverallWidth(header)
		End If

		' The exclusive set has changed, so the GetBandExtent cache must be rebuilt.
		Me.singleRowGroup = Nothing

		' A failure to add is swallowed. By then the header has already been positioned and
		' counted in the overall width.
		Try
			Me.ExclusiveItems.AddHeader(header)
		Catch
		End Try

	End Sub

	Friend Sub CopyStateFrom(ByVal source As ColScrollRegion)
		Me.CopySettings(Me, source)

		' The Tag is copied only when the source would serialize it, which avoids the Tag getter.
		If source.ShouldSerializeTag() Then ' no need to waste time on the get accessor
			Me.tagValue = source.Tag
		End If
	End Sub

	''' <summary>
	''' Grows the overall width to the header's right edge and never shrinks it. Example: origin 200
	''' and extent 80 give 280; a current width of 300 stays 300.
	''' </summary>
	Friend Sub UpdateOverallWidth(ByVal header As HeaderBase)
		Dim headerTotalOrigin As Integer = header.Origin + header.Extent

		Me.totalScrollWidth = Math.Max(Me.totalScrollWidth, headerTotalOrigin)
	End Sub

	''' <summary>
	''' Only card-view bands with a parent band add width here; root bands and non-card bands leave
	''' the width unchanged.
	''' </summary>
	Friend Sub UpdateCardViewWidth(ByVal band As UltraGridBand)
		If band Is Nothing OrElse Not band.CardView Then
			Return
		End If

		If band.ParentBand Is Nothing Then
			Return
		End If

		Dim headerTotalOrigin As Integer
		' With multi-row tiers, the card area starts after the parent band's origin plus its
		' extent, and the pre-row area is added. Otherwise the band's own origin plus one card
		' area is used.
		If Me.Layout.ViewStyleImpl.HasMultiRowTiers Then
			headerTotalOrigin = Me.GetBandOrigin(band.ParentBand) + Me.GetBandExtent(band.ParentBand) _
				+ band.GetCardAreaExtent(1) + band.PreRowAreaExtent
		Else
			headerTotalOrigin = band.GetOrigin() + band.GetCardAreaExtent(1)
		End If

		Me.totalScrollWidth = Math.Max(Me.totalScrollWidth, headerTotalOrigin)
	End Sub

	''' <summary>
	''' The regenerating guard stops re-entry while this region is being rebuilt.
	''' </summary>
	Friend Sub RegenerateIfDirty()
		If Me.regenerating Then
			Return
		End If

		If Me.indexDirty Then
			' The flag is cleared before the work starts. If ResetScrollInfo sets it again, the
			' change waits for the next call instead of looping here.
			Me.indexDirty = False
			Try
				Me.regenerating = True

				' Exclusive regions keep the width that AddExclusiveItem built up; other regions
				' ask the layout to measure.
				If Not Me.HasExclusiveItems Then
					Me.totalScrollWidth = Me.Layout.RecalculateScrollableWidth(Me)
				End If

				Me.ResetScrollInfo()

				' The scrollbar is refreshed only when the view style reports that this region is
				' visible.
				Dim success As Boolean = Me.Layout.ViewStyleImpl.IsColumnRegionVisible(Me)

				If success Then
					Me.MarkScrollbarDirty(True)
				End If

				Me.regenerating = False
			Catch
				Me.regenerating = False

				Throw
			End Try
		End If
	End Sub

#Region "Implementation of ShouldSerialize and Reset methods"

	''' <summary>
	''' These overrides only delegate to the base class.
	''' </summary>
	Public Overrides Function ShouldSerialize() As Boolean
		Return MyBase.ShouldSerialize()
	End Function

	Public Overrides Sub Reset()
		MyBase.Reset()
	End Sub

#End Region ' Implementation of ShouldSerialize and Reset methods

#End Region ' Private/Internal Methods

#Region "Public Methods"

	''' <summary>
	''' Returns the height of the scroll region not including the scrollbar.
	''' </summary>
	Public Function GetClientHeight(ByVal rsr As RowScrollRegion) As Integer
		' Example: Height 200 with a horizontal scrollbar 17 pixels high gives 183. The result is
		' clamped at zero for very small grids.
		Dim activeRegion As RowScrollRegion = Nothing

		activeRegion = Me.Layout.GetActiveRowScrollRegion(rsr)

		Dim clientHeight As Integer = Me.Height

		' if the region has a scrollbar reduce the height by the scrollbar
		If Me.RefreshScrollbarState() Then

			clientHeight -= System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight

		End If

		If clientHeight < 0 Then
			clientHeight = 0
		End If

		Return clientHeight
	End Function

	''' <summary>
	''' Returns the width of the scroll region not including the scrollbar.
	''' </summary>
	Public Function GetClientWidth(ByVal rsr As RowScrollRegion) As Integer
		' A copy answers with its original's client width.
		If Me.IsClone Then
			Return Me.ClonedFrom.GetClientWidth(rsr)
		End If

		' A missing row region falls back to the grid's active one. If that is missing too, an
		' InvalidOperationException is thrown.
		If rsr Is Nothing Then
			rsr = Me.Layout.Grid.ActiveRowScrollRegion
		End If

		If rsr Is Nothing Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_46"))
		End If

		Dim clientWidth As Integer = Me.ClippedExtent

		' Only the last visible region loses the vertical scrollbar width, and only when the row
		' region shows a scrollbar. This matches ScrollCore, which puts that strip at the right
		' edge of the last visible region.
		If Me.IsLastVisibleRegion AndAlso rsr.RefreshScrollbarState() Then
			clientWidth -= System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
		End If

		If clientWidth < 0 Then
			clientWidth = 0
		End If

		Return clientWidth
	End Function

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Height() As Integer
		Get
			' Starts from the grid's client area and narrows it to the data area's inside-border
			' rectangle when that element exists. The flag passed to GetUIElement is False while
			' scrolling or for a copy.
			Dim rect As Rectangle = Me.Layout.Grid.ClientRectangle

			Dim ri As UIElement = Me.Layout.GetUIElement(Not Me.scrolling AndAlso Not Me.IsClone)

			If Not ri Is Nothing Then

				Dim dataArea As DataAreaUIElement = CType(ri.GetDescendant(GetType(DataAreaUIElement)), DataAreaUIElement)

				If Not dataArea Is Nothing Then
					rect = Rectangle.Intersect(rect, dataArea.RectInsideBorders)
				End If
			End If

			Dim regionHeight As Integer = rect.Height

			Return Math.Max(0, regionHeight)
		End Get
	End Property

	''' <summary>
	''' Current width (in pixels) of the col scroll region.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Width() As Integer
		Get
			' Width is the extent. Unlike Position, the setter notifies even on copies, but only
			' when the value changes.
			Return Me.Extent
		End Get
		Set(ByVal Value As Integer)
			If (Value <> Me.Extent) Then
				Me.Extent = Value

				Me.NotifyPropChange(PropertyIds.Width, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' The origin (in pixels) in reference to the entire grid.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Left() As Integer
		Get
			Return Me.Origin
		End Get
	End Property

	''' <summary>
	''' Returns the scroll region range. Does not take into account the position of the scroll region. Range plus the width of the scroll region
	''' is the total width of the underlying data that the scroll region contains.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Range() As Integer
		Get
			' Range is the scrollable width minus the visible width. Example: scrollable width
			' 1200, Extent 500 and a 17-pixel vertical scrollbar on the last region give 1200 -
			' 483 = 717; any other region gives 700.
			Dim scrollableWidth As Integer

			If Me.ExclusiveItems.Count < 1 Then
				scrollableWidth = Me.Layout.RecalculateScrollableWidth(Me)
			Else
				scrollableWidth = Me.OverallWidth
			End If

			' need to take VSB width into account if this is the last scroll region containing
			' elements
			'
			Dim vSBWidth As Integer = If(Me.IsLastVisibleRegion AndAlso _
				Me.Layout.RowScrollRegions.AnyRegionAccepts(True), System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
			Dim rangeValue As Integer = scrollableWidth - (Me.Extent - vSBWidth)

			' Content that fits gives a negative value, which is clamped to zero.
			Return Math.Max(0, rangeValue)
		End Get
	End Property

	Public Function GetUIElement(ByVal rsr As RowScrollRegion) As RowColRegionIntersectionUIElement
		' The intersection element is found by its two keys, the resolved row scroll region and
		' this column region.
		Dim ri As UIElement = Me.Layout.GetUIElement(Not Me.scrolling AndAlso Not Me.IsClone)

		Dim row As RowScrollRegion = Nothing

		row = Me.Layout.GetActiveRowScrollRegion(rsr)

		Return CType(ri.GetDescendant( _
			GetType(RowColRegionIntersectionUIElement), _
			New Object() {row, Me} _
		), RowColRegionIntersectionUIElement)

	End Function

	''' <summary>
	''' Copies are refused. Each action maps to the scroll event type ScrollClone handles, and an
	''' undefined value throws InvalidEnumArgumentException.
	''' </summary>
	Public Sub Scroll(ByVal action As ColScrollAction)
		If (Me.IsClone) Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_47"))
		End If

		Dim scrollType As ScrollEventType = ScrollEventType.SmallDecrement

		Select Case (action)
			Case ColScrollAction.LineLeft
				scrollType = ScrollEventType.SmallDecrement
			Case ColScrollAction.LineRight
				scrollType = ScrollEventType.SmallIncrement
			Case ColScrollAction.PageLeft
				scrollType = ScrollEventType.LargeDecrement
			Case ColScrollAction.PageRight
				scrollType = ScrollEventType.LargeIncrement
			Case ColScrollAction.Left
				scrollType = ScrollEventType.First
			Case ColScrollAction.Right
				scrollType = ScrollEventType.Last
			Case Else
				Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_48"))
		End Select

		' After the scroll, the last event is recorded as EndScroll, whatever type was requested.
		Me.HandleScrollEvent(Me.ScrollBarInfo, scrollType)

		Me.LastScrollEvent = ScrollEventType.EndScroll
	End Sub

	''' <summary>
	''' Ensures that the cell is visible within the specified row scroll region.
	''' </summary>
	''' <remarks>
	''' <p class="body">Nothing happens if the cell is hidden.</p>
	''' </remarks>
	''' <param name="cell">The <see cref="UltraGridCell"/> that should be scrolled into view.</param>
	''' <param name="rowScrollRegion">The <see cref="RowScrollRegion"/> to be scrolled.</param>
	Public Sub ScrollCellIntoView(ByVal cell As UltraGridCell, ByVal rowScrollRegion As RowScrollRegion)
		Me.ScrollCellIntoView(cell, rowScrollRegion, False)
	End Sub

	''' <summary>
	''' Ensures that the cell is visible within the specified row scroll region.
	''' </summary>
	''' <remarks>
	''' <p class="body">Nothing happens if the cell is hidden.</p>
	''' </remarks>
	''' <param name="cell">The cell that should be scrolled into view.</param>
	''' <param name="rowScrollRegion">The RowScrollRegion to be scrolled.</param>
	''' <param name="leftAlign">If true will scroll the cell so that it is aligned with the left of the scroll region.</param>
	Public Sub ScrollCellIntoView(ByVal cell As UltraGridCell, ByVal rowScrollRegion As RowScrollRegion, ByVal leftAlign As Boolean)
		' A cell from another layout is refused. For a hidden cell nothing happens.
		If Not cell.Layout Is Me.Layout Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_49"))
		End If

		If Not cell.Hidden Then
			Dim activeRegion As RowScrollRegion = Nothing

			' The row is scrolled into view first, in the resolved row region, and then the
			' column.
			activeRegion = Me.Layout.GetActiveRowScrollRegion(rowScrollRegion)

			activeRegion.ScrollRowIntoView(cell.Row)

			Me.ScrollColIntoView(cell.Column, leftAlign)
		End If
	End Sub

	''' <summary>
	''' Ensures that the column is visible within the column scroll region.
	''' </summary>
	''' <param name="column">The <see cref="UltraGridColumn"/> that should be visible within the 
	''' column scroll region.</param>
	Public Sub ScrollColIntoView(ByVal column As UltraGridColumn)
		Me.ScrollColIntoView(column, False)
	End Sub

	''' <summary>
	''' Ensures that the column is visible within the column scroll region.
	''' </summary>
	''' <param name="column"> The column to make visible within the column scroll region</param>
	''' <param name="leftAlign"> If true will scroll the column so that it is aligned with the left of the scroll region.</param>
	Public Sub ScrollColIntoView(ByVal column As UltraGridColumn, ByVal leftAlign As Boolean)

		' While the layout initializes and the band resolves to synchronized column sizing, a
		' left-aligned request is stored and left for the layout to carry out later. Other
		' requests go ahead at once.
		If Me.Layout.Grid.InInitializeLayout AndAlso _
			AllowColSizing.Synchronized = column.Band.AllowColSizingResolved Then

			' while the layout is being initialized, defer a left-aligned scroll
			' until the layout has been set up
			If leftAlign Then
				Me.scrollColumnIntoView = column

				Me.Layout.ScrollColIntoViewPending = True

				Return
			End If

		End If

		Me.ScrollHeaderIntoView(column.Header, leftAlign)

	End Sub

	''' <summary>
	''' Ensures that the group is visible within the column scroll region.
	''' </summary>
	''' <param name="group">
	''' Ensures that a specified Group is visible within the ColScrollRegion scroll area.
	''' </param>
	Public Sub ScrollGroupIntoView(ByVal group As UltraGridGroup)
		Me.ScrollGroupIntoView(group, False)
	End Sub

	''' <summary>
	''' Ensures that the group is visible within the column scroll region.
	''' </summary>
	''' <param name="group">
	''' Ensures that a specified Group is visible within the ColScrollRegion scroll area.
	''' </param>
	''' <param name="leftAlign">If true will scroll the column so that it is aligned with the left of the scroll region.</param>
	Public Sub ScrollGroupIntoView(ByVal group As UltraGridGroup, ByVal leftAlign As Boolean)
		Me.ScrollHeaderIntoView(group.Header, leftAlign)
	End Sub

#End Region ' Public Methods

#Region "Internal Properties"

	''' <summary>
	''' A zero extent makes the layout generate elements and position regions before the extent is
	''' read. The result can still be zero if that did not size the region.
	''' </summary>
	Friend ReadOnly Property SafeExtent() As Integer
		Get
			If Me.Extent = 0 Then
				Me.Layout.GenerateElementsAndPositionRowScrollRegions(False, True)
			End If

			Return Me.Extent
		End Get
	End Property

	''' <summary>
	''' Returns the ClippedExtent of this ColScrollRegion
	''' </summary>
	Friend ReadOnly Property ClippedExtent() As Integer
		Get
			' Limits the extent so that the region does not pass the data area's right edge.
			' Example: Origin 400, extent 500 and inside-border right 800 give a clipped value of
			' 400. If the layout element has no data area, the result is 0.
			Dim clippedValue As Integer = Me.SafeExtent

			If (0 < clippedValue AndAlso Me.Layout.IsDisplayLayout) Then
				Dim clipperElement As UIElement = Me.Layout.GetUIElement(False)

				If (Not clipperElement Is Nothing) Then
					' this is fine since DataAreaUIElement can't be the clipper
					clipperElement = clipperElement.GetDescendant(GetType(DataAreaUIElement))

					If (Not clipperElement Is Nothing) Then
						Dim unclippedRect As Rectangle = clipperElement.RectInsideBorders

						If (clippedValue > (unclippedRect.Right - Me.SafeOrigin)) Then

							clippedValue = unclippedRect.Right - Me.Origin
						End If
					Else
						clippedValue = 0
					End If
				End If
			End If

			' Negative results, for example when the origin lies beyond the data area, are clamped
			' to zero.
			If (clippedValue < 0) Then

				clippedValue = 0
			End If

			Return clippedValue
		End Get
	End Property

	''' <summary>
	''' Uses the same zero-extent trigger as SafeExtent, so the origin is read only after the layout
	''' has been generated.
	''' </summary>
	Friend ReadOnly Property SafeOrigin() As Integer
		Get
			If Me.Extent = 0 Then
				Me.Layout.GenerateElementsAndPositionRowScrollRegions(False, True)
			End If

			Return Me.Origin
		End Get
	End Property

#End Region ' Internal Properties

#Region "Public Properties"

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), MergableProperty(False)> _
	Public ReadOnly Property Index() As Integer
		Get
			' -1 when the region belongs to no collection.
			If Me.collectionValue Is Nothing Then
				Return -1
			Else
				Return CType(Me.collectionValue, ColScrollRegionsCollection).IndexOf(Me)
			End If
		End Get
	End Property

	''' <summary>
	''' Computes the scrollbar's bounds from the total width and the visible width, and clamps the
	''' position into them. It does nothing while the width is zero or before the scrollbar
	''' rectangle has been set.
	''' </summary>
	Protected Overrides Sub ResetScrollInfo()
		If Me.totalScrollWidth = 0 Then
			Return
		End If

		' this method can't do anything if scroll bar rect not yet set
		If Not Me.scrollbarRectSet Then

			Return

		End If

		Dim minPos As Integer
		Dim maxPos As Integer
		Dim minAllowablePos As Integer = 0

		If Me.ExclusiveItems.Count < 1 Then
			Me.Layout.RecalculateScrollableWidth(Me)
		End If

		Dim largeChange As Integer
		' The vertical scrollbar width is taken off only for the last visible region when a row
		' region accepts a scrollbar. This is the same rule that Range uses.
		Dim reduceResult As Integer = If(Me.IsLastVisibleRegion AndAlso Me.Layout.RowScrollRegions.AnyRegionAccepts(True), _
			System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)

		Dim smallChange As Integer = Me.Extent - reduceResult

		' the large change is 90% of the visible extent so that part of the
		' previous viewport stays in view after a page scroll
		' 
		smallChange = CInt(Fix(smallChange * 0.9F))
		largeChange = Math.Max(1, smallChange)

		' Example: total width 1200 and a visible width of 483 give maxPos = 434 + 1200 - 483 - 1
		' = 1150. The last reachable position, 1 + 1150 - 434 = 717, equals Range. A position of
		' 900 first becomes min(900, 766) = 766.
		minPos = Math.Max(0, Math.Min(Me.Position, Me.totalScrollWidth - largeChange))
		maxPos = Math.Max(minPos, (smallChange + (Me.totalScrollWidth - (Me.Extent - reduceResult))) - 1)

		' scroll back to the left when the scrollable area has shrunk so that
		' no empty space is left after the last column
		If minPos > 0 AndAlso minPos > 1 + maxPos - largeChange Then
			minPos = Math.Max(minAllowablePos, 1 + maxPos - largeChange)

			Me.indexDirty = True

		End If

		' A copy has no live scrollbar, so only its position is updated.
		If Me.IsClone Then
			Me.scrollPosition = minPos

			Return
		End If

		' On a disabled grid, both the scrollbar and the stored position are left as they were.
		If Not Me.Layout.Grid.Enabled Then
			Return
		End If

		' The value is set last, after Minimum, Maximum and LargeChange, so it is checked against
		' the new bounds.
		Me.ScrollBarInfo.Minimum = minAllowablePos
		Me.ScrollBarInfo.Maximum = maxPos
		Me.ScrollBarInfo.LargeChange = largeChange
		Me.ScrollBarInfo.SmallChange = smallIncrement
		Me.scrollPosition = minPos
		Me.ScrollBarInfo.Value = minPos
	End Sub

#End Region ' Public Properties

#Region "Private/Internal Methods"

	''' <summary>
	''' Hidden headers and card-view bands are ignored. A header that belongs exclusively to a
	''' different region throws InvalidOperationException.
	''' </summary>
	Public Sub ScrollHeaderIntoView(ByVal header As HeaderBase, ByVal leftAlign As Boolean)
		If header.Hidden Then
			Return
		End If

		If (header.Band.CardView) Then
			Return
		End If

		If Not header.ExclusiveColScrollRegion Is Nothing AndAlso _
			Not Me Is header.ExclusiveColScrollRegion Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_50"))
		End If

		' set the row area rect
		'
		Dim rowArea As New Rectangle(0, 0, 0, 0)
		' The target area is this region against the active row region, cut at the client width so
		' that a header hidden under the vertical scrollbar counts as out of view.
		Me.GetRect(rowArea, Me.Layout.Grid.ActiveRowScrollRegion)

		' the width should not be larger than the client area
		Dim clientRight As Integer = rowArea.Left + Me.GetClientWidth(Me.Layout.Grid.ActiveRowScrollRegion)

		If clientRight < rowArea.Right Then
			rowArea.Width = clientRight - rowArea.Left
		End If

		Dim headerRect As Rectangle = rowArea
		Dim x As Integer = 0
		Dim headerWidth As Integer = 0

		' Horizontal bounds come back relative to the region and are shifted by Origin into the
		' same coordinates as the target area.
		header.CalculateHorizontalBounds(StepKind.HeaderColumnArea, ColumnPlacement.ColScrollRegionArea, x, headerWidth, Me)

		x += Me.Origin
		headerRect.X = x
		headerRect.Width = headerWidth

		' Without left alignment, a header already fully inside the area needs no scroll. With
		' left alignment, the scroll always goes ahead.
		If Not leftAlign Then
			Dim clientIntersect As Rectangle = Rectangle.Intersect(headerRect, rowArea)

			If Not clientIntersect.IsEmpty AndAlso clientIntersect.Equals(headerRect) Then
				Return
			End If
		End If

		Me.ScrollCore(ScrollEventType.EndScroll, 0, headerRect, leftAlign)
	End Sub

	Public Sub ScrollRowIntoView(ByVal row As UltraGridRow)
		Me.ScrollRowIntoView(row, Me.Layout.ActiveRowScrollRegion)
	End Sub

	Public Sub ScrollRowIntoView(ByVal row As UltraGridRow, ByVal rsr As RowScrollRegion)
		' The row region's rectangle is both the comparison area and the starting point for the
		' row's rectangle.
		Dim helperRect As Rectangle = rsr.Rect
		Dim rowRect As Rectangle = helperRect

		' find the col scroll region's first visible column since we want to
		' scroll to the left of the first cell if that would result in the
		' entire cell being visible
		'
		Dim header As HeaderBase = Nothing

		' The first header is the first non-hidden header of the row's band that has a column. It
		' comes from the exclusive items if there are any, otherwise from the band's ordered
		' headers that no region owns exclusively.
		If Me.ExclusiveItems.Count > 0 Then

			For Each tmpHeader As HeaderBase In Me.ExclusiveItems
				If Not tmpHeader.Hidden AndAlso tmpHeader.Band Is row.Band AndAlso _
					Not tmpHeader.GetFirstColumn(True) Is Nothing Then
					header = tmpHeader
					Exit For
				End If
			Next
		Else
			Dim headers As HeadersCollection = row.Band.OrderedHeaders

			If Not headers Is Nothing Then
				For Each tmpHeader As HeaderBase In headers
					If Not tmpHeader.Hidden AndAlso _
						tmpHeader.ExclusiveColScrollRegion Is Nothing AndAlso _
						Not tmpHeader.GetFirstColumn(True) Is Nothing Then
						header = tmpHeader
						Exit For
					End If
				Next
			End If
		End If

		If header Is Nothing Then
			Return
		End If

		Dim column1 As UltraGridColumn = header.GetFirstColumn(True)

		If column1 Is Nothing Then
			Return
		End If

		' The span reaches from the first column to its adjacent column on the right. A column
		' with no such neighbour spans only itself.
		Dim rightMostColumn As UltraGridColumn = column1.Band.Header.GetAdjacentColumn(column1, SlotKind.ToRight, True)

		If rightMostColumn Is Nothing Then
			rightMostColumn = column1
		End If

		' Scroll to the left edge of the first visible unit.
		'
		rowRect.X = column1.Header.OverallOrigin - Me.Position
		rowRect.Width = _
			rightMostColumn.Header.OverallOrigin + _
			rightMostColumn.Extent - Me.Position - _
			rowRect.X

		Dim adjRect As Rectangle = Rectangle.Intersect(rowRect, helperRect)

		' Nothing happens when the row span already lies fully inside the row region.
		If Not adjRect.IsEmpty AndAlso _
			Object.Equals(adjRect, rowRect) Then
			Return
		End If

		Me.ScrollWithRect(ScrollEventType.EndScroll, 0, rowRect)

	End Sub

	''' <summary>
	''' A cell in edit mode must leave it before a scroll, when cancelEditOperation allows that. If
	''' the cell is still editing afterwards, the scrollbar's scroll is cancelled and False is
	''' returned. Without that flag, the scroll goes ahead while the cell keeps editing.
	''' </summary>
	Friend Overrides Function ProcessScroll(ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo, ByVal scrollCode As System.Windows.Forms.ScrollEventType, ByVal cancelEditOperation As Boolean, ByVal invalidateScrollbarMetrics As Boolean) As Boolean

		' exit edit mode first; cancel the scroll if that fails
		If Not Me.Layout.ActiveCell Is Nothing AndAlso Me.Layout.ActiveCell.IsInEditMode Then
			If cancelEditOperation Then
				Me.Layout.ActiveCell.ExitEditMode()

				If (Not Me.Layout.ActiveCell Is Nothing AndAlso Me.Layout.ActiveCell.IsInEditMode) Then
					scrollInfo.CancelScroll(True)
					Return False
				End If
			End If
		End If

		Return Me.ScrollInternal(scrollCode, smallIncrement)
	End Function

	''' <summary>
	''' Scrolls a region and updates the scroll position.
	''' </summary>
	''' <param name="scrollCode"></param>
	''' <param name="change"></param>
	''' <returns>Returns true if region was scrolled.</returns>
	Friend Function ScrollInternal(ByVal scrollCode As ScrollEventType, ByVal change As Integer) As Boolean

		' An empty rectangle tells ScrollClone to move by scroll code instead of bringing a
		' rectangle into view.
		Return Me.ScrollWithRect(scrollCode, change, New Rectangle(0, 0, 0, 0))
	End Function

	Friend Function ScrollWithRect(ByVal scrollCode As ScrollEventType, ByVal change As Integer, ByVal intoViewRect As Rectangle) As Boolean
		Return Me.ScrollCore(scrollCode, change, intoViewRect, False)
	End Function

	Friend Function ScrollCore(ByVal scrollCode As ScrollEventType, ByVal change As Integer, ByVal intoViewRect As Rectangle, ByVal leftAlign As Boolean) As Boolean

		Dim g As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

		' If the before-scroll event is already running, the flag makes ScrollClone dirty the
		' layout's grid element after it raises that event again.
		If Not g Is Nothing AndAlso Not g.EventManager Is Nothing AndAlso g.EventManager.InProgress(GridEventIds.BeforeColRegionScroll) Then
			Me.dirtyGridElement = True
		End If

		' The old position is compared after the copy's write-back to decide whether anything has
		' to be repainted.
		Dim oldPosition As Integer = Me.Position

		Dim cloneColRegion As ColScrollRegion = Me.CloneRegion()

		If cloneColRegion Is Nothing Then
			Return False
		End If

		Me.regeneratedDuringScrolling = False
		' While scrolling is set, UI lookups such as Height and GetUIElement pass False to the
		' layout.
		Me.scrolling = True

		' Pending invalidations are painted at the old position before the copy changes anything,
		' so the pixels that are later copied on screen are current.
		If Not Me.Layout.Grid Is Nothing AndAlso (Me.Layout.Grid.Created) Then
			Me.Layout.Grid.ControlForGridDisplay.Update()
		End If

		cloneColRegion.ScrollClone(scrollCode, change, intoViewRect, leftAlign)

		Me.scrolling = False
		Me.regeneratedDuringScrolling = False

		' An unchanged position only records the event. There is no repaint and no after-scroll
		' event, and False is returned.
		If oldPosition = Me.Position Then

			Me.LastScrollEvent = scrollCode

			Return False
		End If

		' Use the ResetScrollInfo method since it will
		' allow for the min and max scroll positions
		' to be set at the computed values.
		Me.ResetScrollInfo()

		' While the grid is updating, every paint call below is skipped, but the cached origin and
		' the dirty marking still happen.
		Dim skipBottomUpdate As Boolean = Not Me.Layout Is Nothing AndAlso Not Me.Layout.Grid Is Nothing AndAlso Me.Layout.Grid.IsUpdating

		If Not skipBottomUpdate AndAlso Not Me.Layout.Grid Is Nothing AndAlso Me.Layout.Grid.Created Then
			Me.Layout.Grid.ControlForGridDisplay.Update()
		End If

		If Not Me.Layout.Grid Is Nothing AndAlso Me.Layout.Grid.Created Then
			Dim grid As Control = Me.Layout.Grid.ControlForGridDisplay

			Dim rowColRegionIntersectRect As New Rectangle(0, 0, 0, 0)

			' With no row region given, the rectangle covers the whole data area, cut to its
			' inside borders.
			Me.GetScrollRect(rowColRegionIntersectRect, Nothing, False, True)

			Dim colRegions As ColScrollRegionsCollection = Me.Layout.ColScrollRegions
			Dim rowRegions As RowScrollRegionsCollection = Me.Layout.RowScrollRegions

			' invalidate area between any scrollbar
			Dim area As Rectangle

			' On the last visible region, row regions that show a vertical scrollbar narrow the
			' scroll rectangle to leave that strip out. For the others, their part of the strip is
			' invalidated.
			If Not colRegions Is Nothing AndAlso Not rowRegions Is Nothing _
				AndAlso Me.IsLastVisibleRegion Then

				area = rowColRegionIntersectRect
				area.X = rowColRegionIntersectRect.Right - System.Windows.Forms.SystemInformation.VerticalScrollBarWidth

				For Each rsr As RowScrollRegion In rowRegions

					If rsr.RefreshScrollbarState() Then
						rowColRegionIntersectRect.Width = area.Left - rowColRegionIntersectRect.Left
					Else

						area.Y = rsr.Origin
						area.Height = rsr.Extent

						If Not skipBottomUpdate Then
							grid.Invalidate(area, False)
						End If
					End If
				Next
			End If

			Dim scrollOnlyScrollableRegion As Short = 0

			Dim scrollableArea As Rectangle = rowColRegionIntersectRect
			' A positive distance means the content moves right. Example: position 100 to 160
			' gives -60, so the area starts 60 pixels further right and is 60 narrower, and its
			' content shifts left.
			Dim scrollDistance As Integer = oldPosition - Me.Position

			If scrollDistance < 0 Then
				scrollableArea.X -= scrollDistance
				scrollableArea.Width += scrollDistance
			Else
				scrollableArea.Width -= scrollDistance
			End If

			scrollableArea = Rectangle.Intersect(scrollableArea, rowColRegionIntersectRect)

			' only need to scroll if any "background" is visible and no cards are in view
			'
			If Me.Layout.IsBackgroundScrollable AndAlso Not scrollableArea.IsEmpty AndAlso Not Me.Layout.RowScrollRegions.AreCardsInView Then

				Dim destRect As Rectangle = scrollableArea
				Dim srcRect As Rectangle = scrollableArea

				' The destination is the surviving area moved by the distance. The source becomes
				' the exposed strip. Example: area 0–400 with distance -60 gives destination 0–340
				' and exposed strip 340–400.
				destRect.Offset(scrollDistance, 0)

				If scrollDistance < 0 Then
					Dim deltaX As Integer = srcRect.X
					srcRect.X = destRect.Right
					srcRect.Width -= srcRect.X - deltaX
				Else
					' With a positive distance, for example 60, the destination is 60–400 and the
					' exposed strip is 0–60, from the area's left edge to the destination's left
					' edge.
					srcRect.Width = destRect.Left - srcRect.Left
				End If

				destRect = Rectangle.Intersect(destRect, rowColRegionIntersectRect)

				If Not destRect.IsEmpty Then

					srcRect = Rectangle.Intersect(srcRect, rowColRegionIntersectRect)

					' The cached scroll origin follows the blitted pixels. It is reset to
					' OriginOffset whenever the whole area is repainted instead.
					Me.cachedScrollOriginValue -= scrollDistance

					Dim invalRect As Rectangle = System.Drawing.Rectangle.Empty

					If Not skipBottomUpdate Then
						grid.Update()

						If TypeOf grid Is UltraGridBase Then
							' Grid controls scroll through their own routine; any other display
							' control uses DrawUtility. The exposed strip is invalidated
							' afterwards.
							CType(grid, UltraGridBase).ScrollControlWithRegion(scrollDistance, 0, rowColRegionIntersectRect, _
								destRect, invalRect, False, True, True, scrollOnlyScrollableRegion)
						Else
							DrawUtility.ScrollControl(grid, scrollDistance, 0, rowColRegionIntersectRect, destRect, _
								invalRect, False, True, True, scrollOnlyScrollableRegion)
						End If
						grid.Invalidate(srcRect, False)
					End If
				Else
					Me.cachedScrollOriginValue = ScrollRegionBase.OriginOffset

					If Not skipBottomUpdate Then
						' just invalidate the entire area
						grid.Invalidate(rowColRegionIntersectRect, False)
					End If
				End If
			Else
				Me.cachedScrollOriginValue = ScrollRegionBase.OriginOffset

				If Not skipBottomUpdate Then
					' just invalidate the entire area
					grid.Invalidate(rowColRegionIntersectRect, False)
				End If
			End If

			' mark the cell area dirty.
			Dim dataArea As UIElement = CType(Me.Layout.UIElement, UIElement).GetDescendant(GetType(DataAreaUIElement))

			If Not dataArea Is Nothing Then
				dataArea.DirtyChildElements(False)
			End If

			If Not skipBottomUpdate Then

				' ScrollingColumns is raised only while the synchronous repaint runs.
				Me.Layout.ScrollingColumns = True

				grid.Update()

				Me.Layout.ScrollingColumns = False
			End If

			' If we have a cell in edit mode give it a chance to reposition the
			' edit control since we just scrolled
			'
			Dim cell As UltraGridCell = Me.Layout.CellInEditMode

			If Not cell Is Nothing Then
				Try
					cell.PositionEditControl()
				Catch
				End Try
			End If
		End If

		' The last event and the after-scroll event are recorded only after the position has
		' really changed.
		Me.LastScrollEvent = scrollCode

		If Not g Is Nothing Then
			g.InternalSubclassEvent(GridEventIds.AfterColRegionScroll, New ColScrollRegionEventArgs(Me))
		End If

		Return True
	End Function

	''' <summary>
	''' Runs on the copy made by CloneRegion and does nothing on a region that is not a copy.
	''' </summary>
	Friend Sub ScrollClone(ByVal scrollCode As ScrollEventType, ByVal change As Integer, ByVal intoViewRect As Rectangle, ByVal leftAlign As Boolean)
		If Me.ClonedFrom Is Nothing Then
			Return
		End If

		If Not intoViewRect.IsEmpty Then
			Dim rowColRegionIntersectRect As Rectangle = New Rectangle(0, 0, 0, 0)
			Dim movementAmount As Integer = 0

			' Here the rectangle is never empty, so the scrollbar is always excluded from the
			' target area.
			Me.GetScrollRect(rowColRegionIntersectRect, Me.Layout.Grid.ActiveRowScrollRegion, Not intoViewRect.IsEmpty, False)

			' only check against the right edge of the client area of the region
			Dim clientRight As Integer = rowColRegionIntersectRect.Left + Me.GetClientWidth(Me.Layout.Grid.ActiveRowScrollRegion)

			If (clientRight < rowColRegionIntersectRect.Right) Then
				rowColRegionIntersectRect.Width = (clientRight - rowColRegionIntersectRect.Left)
			End If

			' Left alignment moves the rectangle's left edge to the area's left edge. Otherwise
			' the code first scrolls just far enough to show the right edge, then falls back to
			' the left edge if that hid it. Example: area 0–483 and rect 100–700 give a move of
			' 217, then 100.
			If leftAlign Then
				movementAmount = intoViewRect.Left - rowColRegionIntersectRect.Left
			Else
				' determine how far we need to scroll to get the specified rect into view
				'
				If intoViewRect.Right > rowColRegionIntersectRect.Right Then

					movementAmount = intoViewRect.Right - rowColRegionIntersectRect.Right
				End If

				' work backwards to the left if our movement put the left edge
				' out of view
				'
				If intoViewRect.Left < rowColRegionIntersectRect.Left + movementAmount Then
					movementAmount = intoViewRect.Left - rowColRegionIntersectRect.Left
				End If
			End If

			' The result is clamped to the range from 0 to Range.
			Me.Position = Math.Max(0, Me.Position + movementAmount)
			Dim rangeValue As Integer = Me.Range
			Me.Position = Math.Min(Me.Position, rangeValue)
		Else

			' 1 + Maximum - LargeChange is the last position at which a full page still shows; in
			' the ResetScrollInfo example it equals Range, 717.
			Dim finalPositionLimit As Integer = 1 + Me.ScrollBarInfo.Maximum - Me.ScrollBarInfo.LargeChange

			Select Case (scrollCode)

				Case ScrollEventType.SmallDecrement

					Me.Position = Math.Max(0, Me.Position - Me.ScrollBarInfo.SmallChange)

				Case ScrollEventType.SmallIncrement

					Me.Position = Math.Min(finalPositionLimit, Me.Position + Me.ScrollBarInfo.SmallChange)

				Case ScrollEventType.LargeDecrement

					Me.Position = Math.Max(0, Me.Position - Me.ScrollBarInfo.LargeChange)

				Case ScrollEventType.LargeIncrement

					Me.Position = Math.Min(finalPositionLimit, Me.Position + Me.ScrollBarInfo.LargeChange)

				Case ScrollEventType.First

					Me.Position = 0

				Case ScrollEventType.Last

					Me.Position = finalPositionLimit

				' Thumb moves take the value the scrollbar already holds.
				Case ScrollEventType.ThumbPosition, ScrollEventType.ThumbTrack
					Me.Position = Me.ScrollBarInfo.Value

				' EndScroll without a rectangle returns before regenerating or raising events, so
				' ScrollCore sees no change and returns False.
				Case ScrollEventType.EndScroll
					Return
			End Select
		End If

		' On a copy this only clamps scrollPosition to the recomputed bounds, which may mark the
		' index dirty.
		Me.ResetScrollInfo()

		If Me.ClonedFrom.Position = Me.Position Then
			Me.ClonedFrom.LastScrollEvent = scrollCode
		End If

		' Forces the copy's visible headers to be rebuilt for the new position before the event
		' shows them to handlers.
		Me.indexDirty = True
		Me.RegenerateIfDirty()

		' Fire the event and check if it's cancelled.
		Dim appGrid As UltraGridBase = Me.Layout.Grid

		If Not appGrid Is Nothing Then

			' beforePos lets the code see whether an event handler moved the copy's position.
			Dim beforePos As Integer = Me.Position

			Dim args As New BeforeColRegionScrollEventArgs(Me, Me.ClonedFrom)
			appGrid.FireBeforeColRegionScroll(args)
			Dim canceled As Boolean = args.Cancel

			' When ScrollCore flagged the original, the layout's grid element is dirtied after the
			' event has been raised.
			If Me.ClonedFrom.dirtyGridElement Then
				Me.Layout.DirtyGridElement()
				Me.dirtyGridElement = False
			End If

			' A cancel returns before the write-back, so the original keeps its position and
			' ScrollCore reports that no scroll happened.
			If (canceled) Then
				Return
			ElseIf Me.ClonedFrom.regeneratedDuringScrolling Then

				Me.SetDirty(True)

				Me.RegenerateIfDirty()

			ElseIf beforePos <> Me.Position Then

				Me.RegenerateIfDirty()

			End If
		End If

		' The position, width and visible headers are written straight into the fields, so the
		' original raises no Position notification here.
		Me.ClonedFrom.scrollPosition = Me.Position
		Me.ClonedFrom.totalScrollWidth = Me.totalScrollWidth
		Me.ClonedFrom.visibleHeadersValue = Me.visibleHeadersValue
	End Sub

	''' <summary>
	''' The vertical span comes from the given row region. Without one, it comes from the data area
	''' rectangle, or failing that from the first through the last visible row regions. The
	''' horizontal span is always this region's Origin and Extent.
	''' </summary>
	Private Sub GetScrollRect(ByRef rowColRegionIntersectRect As System.Drawing.Rectangle, ByVal rsr As Infragistics.Win.UltraWinGrid.RowScrollRegion, ByVal excludeScrollbar As Boolean, ByVal excludeMargins As Boolean)

		Dim margins As New Rectangle(0, 0, 0, 0)

		Dim dataAreaElement As UIElement = Nothing

		Dim layoutElement As UIElement = Me.Layout.UIElement

		If Not layoutElement Is Nothing Then
			dataAreaElement = layoutElement.GetDescendant(GetType(DataAreaUIElement))

			If Not dataAreaElement Is Nothing Then
				margins = dataAreaElement.RectInsideBorders
			End If
		End If

		If Not rsr Is Nothing Then
			rowColRegionIntersectRect.Y = rsr.Origin
			rowColRegionIntersectRect.Height = rsr.Extent
		ElseIf Not dataAreaElement Is Nothing Then
			rowColRegionIntersectRect = dataAreaElement.Rect
		Else
			rowColRegionIntersectRect.Y = Me.Layout.RowScrollRegions.GetPreviousVisibleRegion(Nothing, False).Origin
			Dim rowScrollRegionLast As RowScrollRegion = CType(Me.Layout.RowScrollRegions.LastVisibleRegion, RowScrollRegion)
			rowColRegionIntersectRect.Height = rowScrollRegionLast.Origin + rowScrollRegionLast.Extent - rowColRegionIntersectRect.Y
		End If

		rowColRegionIntersectRect.X = Me.Origin
		rowColRegionIntersectRect.Width = Me.Extent

		' adjust the rect to prevent it from spilling over borders
		'
		If excludeMargins AndAlso Not dataAreaElement Is Nothing Then

			rowColRegionIntersectRect = System.Drawing.Rectangle.Intersect(rowColRegionIntersectRect, margins)

		End If

		' Scrollbars that are shown take their thickness off the area: the row region's vertical
		' bar narrows it and this region's horizontal bar shortens it.
		If Not rsr Is Nothing AndAlso rsr.RefreshScrollbarState() Then

			rowColRegionIntersectRect.Width -= System.Windows.Forms.SystemInformation.VerticalScrollBarWidth

		End If

		If Me.RefreshScrollbarState() Then

			rowColRegionIntersectRect.Height -= System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight

		End If

		' The height adjustment is left to the layout when the scrollbar is to be excluded.
		If excludeScrollbar Then
			Me.Layout.UpdateHeightForMRLRectangle(rowColRegionIntersectRect, True)
		End If

	End Sub

	''' <summary>
	''' Raises AfterColRegionSize once per change in the clipped width. Nothing is done for grids
	''' that are not UltraGrid, or for hidden regions, invisible grids or a grid not yet drawn.
	''' </summary>
	Friend Overrides Sub ApplyScrollState()
		Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

		If grid Is Nothing Then
			Return
		End If

		' A call that arrives while the size event is running only records that it interrupted,
		' and returns.
		If grid.IsEventInProgress(GridEventIds.AfterColRegionSize) Then
			Me.eventInterrupted = True
			Return
		End If

		If Not grid.Visible OrElse (Me.Hidden) OrElse _
			grid.FirstDraw Then
			Return
		End If

		' get the clipped extent
		'
		Dim newWidth As Integer = Me.ClippedExtent

		' if the width is the same as when the event was last fired,
		' don't fire it again
		'
		If newWidth = Me.extentLastResize Then Return

		' save the size.
		Me.extentLastResize = newWidth

		' fire the events
		'
		Dim newArgs As New ColScrollRegionEventArgs(Me)
		grid.InternalSubclassEvent(GridEventIds.AfterColRegionSize, newArgs)

		' If a nested call came in during the event, the layout's child elements are dirtied so
		' that they reflect any resize made by the handler.
		If Me.eventInterrupted Then
			Me.Layout.DirtyChildElements(False, True)
		End If
	End Sub

#Region "Private Helper Methods"

	''' <summary>
	''' These overloads never exclude margins. The first two exclude the scrollbar.
	''' </summary>
	Private Sub GetRect(ByRef rect As Rectangle)
		Me.GetScrollRect(rect, Nothing, True, False)
	End Sub

	Private Sub GetRect(ByRef rect As Rectangle, ByVal rsr As RowScrollRegion)
		Me.GetScrollRect(rect, rsr, True, False)
	End Sub

	Private Sub GetRect(ByRef rect As Rectangle, ByVal rsr As RowScrollRegion, ByVal excludeScrollbar As Boolean)
		Me.GetScrollRect(rect, rsr, excludeScrollbar, False)
	End Sub

#End Region ' Private Helper Methods

	''' <summary>
	''' Without exclusive items or multi-row tiers, the band reports its own origin. Otherwise the
	''' band's first visible exclusive header decides, and a band with none stacks after its
	''' parent's origin plus extent. A root band with none gives 0.
	''' </summary>
	Friend Function GetBandOrigin(ByVal band As UltraGridBand) As Integer
		If Not Me.HasExclusiveItems Then
			Return band.GetOrigin()
		End If

		Dim viewStyle As GridScrollEngine = Me.Layout.ViewStyleImpl

		If Not viewStyle.HasMultiRowTiers Then
			Return band.GetOrigin()
		End If

		' Fills the one-band cache for this band, which also sets originCached and widthPerRow.
		If Not Me.singleRowGroup Is band Then
			Me.GetBandExtent(band)
		End If

		If Me.originCached Then
			Return Me.widthPerRow
		End If

		If Not band.ParentBand Is Nothing Then
			Return Me.GetBandOrigin(band.ParentBand) + Me.GetBandExtent(band.ParentBand)
		End If

		Return 0
	End Function

	''' <summary>
	''' Without exclusive items the band reports its own extent. Otherwise the result is cached for
	''' one band at a time and rebuilt whenever a different band is asked for.
	''' </summary>
	Friend Function GetBandExtent(ByVal band As UltraGridBand) As Integer
		If Not Me.HasExclusiveItems Then
			Return band.GetExtent()
		End If

		If Me.singleRowGroup Is band Then
			Return Me.totalWidth
		End If

		Me.singleRowGroup = band
		' The total is the pre-row area, plus the row selector, plus each visible exclusive header
		' of the band minus its own selector part. Example: 10 + 15 + 100 + 80 = 205.
		Me.totalWidth = band.PreRowAreaExtent + band.RowSelectorExtent
		Me.widthPerRow = 0
		Me.originCached = False

		Dim header As HeaderBase
		Dim headerIndex As Integer = 0

		While headerIndex < Me.ExclusiveItems.Count

			header = Me.ExclusiveItems(headerIndex)

			If Not header.Hidden AndAlso header.Band Is band Then

				If (Not Me.originCached) Then
					Me.originCached = True
					' The first matching header fixes the band origin, measured back past the
					' pre-row area.
					Me.widthPerRow = header.OverallOrigin - header.Band.PreRowAreaExtent
				End If

				Me.totalWidth += header.Extent - header.RowSelectorExtent

			End If

			headerIndex += 1
		End While

		Return Me.totalWidth
	End Function

#End Region ' Private/Internal Methods

#Region "Public Methods"

	''' <summary>
	''' Splits the col scroll region.
	''' </summary>
	''' <remarks>
	''' Splits a col scroll region. Returns the new one.
	''' </remarks>
	Public Function Split() As ColScrollRegion
		' An extent of 0 asks Split to halve the region.
		Return Me.Split(0)
	End Function

	''' <summary>
	''' Splits the col scroll region.
	''' </summary>
	''' <remarks>
	''' Splits a col scroll region. Returns the new one.
	''' </remarks>
	Public Function Split(ByVal extent As Integer) As ColScrollRegion
		' The split is refused when the grid is not an UltraGrid, when sizing is fixed, when the
		' region is a copy, when the extent is negative, or when the layout's maximum number of
		' regions has been reached.
		Dim g As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

		If g Is Nothing Then
			Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_51"))
		End If

		If Me.SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Fixed Then
			Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_52"))
		End If

		If Not Me.ClonedFrom Is Nothing Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_53"))
		End If

		If extent < 0 Then
			Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_54"))
		End If

		If Me.Layout.MaxColScrollRegions > 0 AndAlso _
			Me.Layout.ColScrollRegions.Count >= Me.Layout.MaxColScrollRegions Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_55"))
		End If

		' Elements are regenerated first so that ClippedExtent reflects the current layout.
		Me.Layout.GenerateElementsAndPositionRowScrollRegions(True, True)

		Dim totalExtent As Integer = Me.ClippedExtent
		Dim newExtent As Integer = extent
		Dim splitterWidth As Integer = Me.Layout.SplitterBarWidth

		' An explicit extent must leave room for the splitter bar, or InvalidOperationException is
		' thrown.
		If extent > 0 AndAlso totalExtent < newExtent + splitterWidth Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_56"))
		End If

		' A zero extent, or one that leaves exactly the splitter width, halves the region.
		' Example: 501 pixels with a 3-pixel splitter keeps 249 and gives 249. An explicit 200 out
		' of 600 keeps 397.
		If newExtent <= 0 OrElse totalExtent - newExtent <= splitterWidth Then
			Dim originalExtent As Integer = totalExtent
			totalExtent = (totalExtent - splitterWidth) \ 2
			newExtent = originalExtent - (totalExtent + splitterWidth)
		ElseIf newExtent < totalExtent Then
			totalExtent -= (newExtent + splitterWidth)
		Else
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_56"))
		End If

		' Regions too small for two positive parts throw InvalidOperationException.
		If totalExtent <= 0 OrElse newExtent <= 0 Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_57"))
		End If

		Dim regionIndex As Integer = Me.Index

		' The new region takes this region's origin and the left part; this region moves right by
		' the new extent plus the splitter.
		Dim newColScrollReg As ColScrollRegion = New ColScrollRegion(CType(Me.collectionValue, ColScrollRegionsCollection))

		newColScrollReg.SetOriginAndExtent(Me.Origin, newExtent)

		If Not Me.Layout.Grid Is Nothing Then
			Dim e As New BeforeColRegionSplitEventArgs(Me, newColScrollReg)
			' BeforeColRegionSplit can cancel the split. In that case Nothing is returned and this
			' region is left unmoved.
			g.InternalSubclassEvent(GridEventIds.BeforeColRegionSplit, e)

			If e.Cancel Then
				Return Nothing
			End If
		End If

		Me.SetOriginAndExtent(Me.Origin + newExtent + splitterWidth, totalExtent)

		' Inserted at this region's old index, so the new region comes before it in the
		' collection.
		Me.Layout.ColScrollRegions.InsertRegion(newColScrollReg, regionIndex)

		Me.Layout.DirtyGridElement()

		Me.NotifyPropChange(PropertyIds.Width)

		Return newColScrollReg
	End Function

#End Region ' Public Methods

	''' <summary>
	''' Adding this to an overall origin gives a screen x. Example: Origin 150, Position 40 and an
	''' overall origin of 300 give 410.
	''' </summary>
	Friend ReadOnly Property HorizontalAdjustment() As Integer
		Get
			Return Me.Origin - Me.Position
		End Get
	End Property

	''' <summary>
	''' Only refreshes the scrollbar without scrolling, and always reports that no fix was made.
	''' </summary>
	Friend Overrides Function FixOriginEx(ByVal canScroll As Boolean) As Boolean
		Me.MarkScrollbarDirty(False)
		Return False
	End Function

	''' <summary>
	''' Auto-fit columns, a layout with no bands, or a first band in card view never show this
	''' scrollbar.
	''' </summary>
	Friend Overrides Function ShowScrollbarResolved(ByVal excludeVSBWidth As Boolean) As Boolean
		If Me.Layout.AutoFitColumns OrElse Me.Layout.Bands.Count < 1 OrElse Me.Layout.Bands(0).CardView Then
			Return False
		End If

		Dim result As Boolean
		Dim vsbWidth As Integer
		Dim reduceResult As Integer
		Dim originalScrollableWidth As Integer

		Select Case (Me.ScrollbarResolved)
			Case Infragistics.Win.UltraWinGrid.Scrollbar.Show

				result = True

			' Example: extent 500 and a 17-pixel scrollbar. Width 490 on the last region, with a
			' row region accepting a scrollbar, compares 490 with 483, so the bar shows. On
			' another region it compares 490 with 500, so the bar is hidden. Width 480 never shows
			' it.
			Case Infragistics.Win.UltraWinGrid.Scrollbar.ShowIfNeeded

				vsbWidth = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth

				reduceResult = 0

				If Me.ExclusiveItems.Count < 1 Then
					originalScrollableWidth = Me.Layout.RecalculateScrollableWidth(Me)
				Else
					originalScrollableWidth = Me.OverallWidth
				End If

				If (originalScrollableWidth > (Me.Extent - vsbWidth) AndAlso Me.IsLastVisibleRegion) Then

					If excludeVSBWidth OrElse Me.Layout.RowScrollRegions.AnyRegionAccepts(True) Then
						reduceResult = vsbWidth
					End If
				End If

				result = (originalScrollableWidth > (Me.Extent - reduceResult))

			Case Infragistics.Win.UltraWinGrid.Scrollbar.Hide

				result = False

			' Values other than Show, ShowIfNeeded and Hide show the scrollbar.
			Case Else

				result = True
		End Select

		Return result
	End Function

	''' <summary>
	''' Nothing changes while the thumb is being dragged or before the scrollbar rectangle is set.
	''' Copies pass the call to their original.
	''' </summary>
	Friend Overrides Sub MarkScrollbarDirty(ByVal scroll As Boolean)
		If (Not Me.scrollBarInfoValue Is Nothing) AndAlso Me.scrollBarInfoValue.IsThumbInDrag Then
			Return
		End If

		If Not Me.scrollbarRectSet Then
			Return
		End If

		If Me.IsClone Then

			Me.ClonedFrom.MarkScrollbarDirty(scroll)

			Return

		End If

		Me.scrollbarPositionDirty = False

		' Passing True counts the vertical scrollbar width whenever it overlaps, whether or not a
		' row region accepts one. Hidden regions always hide the scrollbar.
		Dim showScrollbarNew As Boolean = Not Me.Hidden AndAlso Me.ShowScrollbarResolved(True)

		Me.ShowScrollbar(showScrollbarNew, scroll)

	End Sub

	Friend Sub RefreshExclusiveItems(ByVal colInfo As HeaderBase, ByVal newWidth As Integer)
		Dim headerInfo As HeaderBase
		Dim prevHeader As HeaderBase = Nothing
		Dim visibleHeaderMgr As GridScrollEngine = Me.Layout.ViewStyleImpl

		Dim i As Integer = 0
		' Positions the visible exclusive headers again in collection order, chaining each one to
		' the previous visible header.
		While i < Me.ExclusiveItems.Count
			headerInfo = Me.ExclusiveItems(i)

			If Not headerInfo.Hidden Then
				visibleHeaderMgr.PositionHeader(Me, headerInfo, prevHeader)
				prevHeader = headerInfo
			End If
			i += 1
		End While
	End Sub

	''' <summary>
	''' Finds the visible header of the item's band under the point's x. targetGroupHeader comes
	''' from the stored current item and targetColumnHeader from the given item, each widened to its
	''' group header when its column is in a group.
	''' </summary>
	Friend Function GetVisibleHeaderAt(ByVal tgtPoint As Point, ByVal item As GridItemBase) As VisibleHeader
		Dim vHdrAreaRect As New Rectangle(0, 0, 0, 0)

		Me.GetRect(vHdrAreaRect)

		Dim band As UltraGridBand = item.Band
		Dim itemType As Type = item.GetType()
		Dim targetGroupHeader As HeaderBase = Nothing
		Dim tgtCol As UltraGridColumn = Nothing
		Dim tgtGrp As UltraGridGroup = Nothing
		Dim targetColumnHeader As HeaderBase = Nothing
		Dim tgtExlcCol As UltraGridColumn = Nothing
		Dim tgtExlcGroup As UltraGridGroup = Nothing

		If Not Me.exclusiveItem Is Nothing Then
			If itemType Is GetType(GroupHeader) AndAlso item.GetType() Is GetType(GroupHeader) Then
				' group header case - can occur when clicking on a group header
				' in the header area or clicking on an empty header
				tgtExlcGroup = CType(item, GroupHeader).Group

				If CType(Me.exclusiveItem, GroupHeader).IsGroup Then
					tgtGrp = CType(Me.exclusiveItem, GroupHeader).Group
				End If
			ElseIf itemType Is GetType(ColumnHeader) AndAlso item.GetType() Is GetType(ColumnHeader) Then
				' column header case - can occur when clicking
				' on a column header in the header area
				tgtExlcCol = CType(item, ColumnHeader).Column

				If Not CType(Me.exclusiveItem, ColumnHeader).IsGroup Then
					tgtCol = CType(Me.exclusiveItem, ColumnHeader).Column
				End If
			ElseIf itemType Is GetType(UltraGridCell) Then
				tgtExlcCol = item.GetColumn()
				tgtCol = Me.exclusiveItem.GetColumn()
			End If
		End If

		If Not tgtCol Is Nothing Then
			tgtGrp = tgtCol.Group
		End If

		If Not tgtExlcCol Is Nothing Then
			tgtExlcGroup = tgtExlcCol.Group
		End If

		If Not tgtGrp Is Nothing Then
			targetGroupHeader = tgtGrp.Header
		ElseIf Not tgtCol Is Nothing Then
			targetGroupHeader = tgtCol.Header
		End If

		If Not tgtExlcGroup Is Nothing Then
			targetColumnHeader = tgtExlcGroup.Header
		ElseIf Not tgtExlcCol Is Nothing Then
			targetColumnHeader = tgtExlcCol.Header
		End If

		' A target from another band is ignored, so the scan then runs forward.
		If (Not targetGroupHeader Is Nothing) AndAlso (Not targetGroupHeader.Band Is item.Band) Then
			targetGroupHeader = Nothing
		End If

		Dim groupHeaderLeftOrigin As Integer = 0
		Dim groupHeaderRightEdge As Integer = 0

		If Not targetGroupHeader Is Nothing Then
			' Overall origins are converted to screen x by adding Origin and subtracting Position,
			' as HorizontalAdjustment does.
			groupHeaderLeftOrigin = targetGroupHeader.OverallOrigin + Me.Origin - Me.Position
			groupHeaderRightEdge = groupHeaderLeftOrigin + targetGroupHeader.Extent
		End If

		' Go from left or right based upon what is being tested for 
		' in the hit test.
		Dim firstVisibleHeaderToTheLeft As VisibleHeader = Nothing
		Dim firstVisibleHeaderToTheRight As VisibleHeader = Nothing
		Dim leftEdgeAdjustedOrigin As Integer = 0
		Dim rightEdgeAdjustedOrigin As Integer = 0
		' Points at or left of the target's left edge, or cases with no target, scan from the
		' first header; otherwise the scan runs from the last header backwards.
		Dim scanForward As Boolean = tgtPoint.X <= groupHeaderLeftOrigin OrElse targetGroupHeader Is Nothing
		Dim i As Integer = If(scanForward, 0, Me.VisibleHeaders.Count - 1)

		While ((i >= 0) AndAlso (i < Me.VisibleHeaders.Count))

			Dim currentHeader As VisibleHeader = Me.VisibleHeaders(i)

			If Not currentHeader.Header.Hidden AndAlso currentHeader.Header.Band Is band Then

				leftEdgeAdjustedOrigin = currentHeader.Header.OverallOrigin + Me.Origin - Me.Position
				rightEdgeAdjustedOrigin = leftEdgeAdjustedOrigin + currentHeader.Header.Extent

				' A header that contains the point is returned at once.
				If tgtPoint.X >= leftEdgeAdjustedOrigin Then

					If tgtPoint.X <= rightEdgeAdjustedOrigin Then
						Return currentHeader
					End If

					' Scanning backwards, the scan stops at a header beyond the target's right
					' edge. Scanning forwards, it stops at one left of the target's left edge.
					If Not targetGroupHeader Is Nothing AndAlso Not scanForward AndAlso _
						leftEdgeAdjustedOrigin >= groupHeaderRightEdge Then

						firstVisibleHeaderToTheRight = currentHeader

						Exit While
					End If

				ElseIf Not targetGroupHeader Is Nothing AndAlso scanForward AndAlso _
					leftEdgeAdjustedOrigin <= groupHeaderLeftOrigin Then

					firstVisibleHeaderToTheRight = currentHeader

					Exit While
				End If

				' Remembers the header that matches the given item, which is returned when the
				' scan finds nothing closer.
				If targetColumnHeader Is currentHeader.Header Then
					firstVisibleHeaderToTheLeft = currentHeader
				End If
			End If

			i += If(scanForward, 1, -1)
		End While

		If firstVisibleHeaderToTheRight Is Nothing Then
			Return firstVisibleHeaderToTheLeft
		Else
			Return firstVisibleHeaderToTheRight
		End If
	End Function

	''' <summary>
	''' Returns False while the point is inside the client area. Outside it, the greater the
	''' distance, the shorter the delay. Example: 45 pixels out gives 150 milliseconds, and more
	''' than 100 gives 40.
	''' </summary>
	Friend Function TryGetAutoScrollSpeed(ByVal point As Point, ByRef delay As Integer) As Boolean
		' ClientArea
		Dim area As New Rectangle(0, 0, 0, 0)

		Me.GetRect(area, Me.Layout.Grid.ActiveRowScrollRegion)

		If point.X >= area.Left AndAlso point.X <= area.Right Then
			Return False
		End If

		Dim distance As Integer

		If point.X < area.Left Then
			distance = area.Left - point.X
		Else
			distance = point.X - area.Right
		End If

		If distance > 100 Then
			delay = 40
		ElseIf distance > 80 Then
			delay = 65
		ElseIf distance > 60 Then
			delay = 80
		ElseIf distance > 50 Then
			delay = 100
		ElseIf distance > 40 Then
			delay = 150
		ElseIf distance > 20 Then
			delay = 200
		ElseIf distance > 10 Then
			delay = 300
		ElseIf distance > 6 Then
			delay = 400
		Else
			delay = 500
		End If

		Return True
	End Function

	''' <summary>
	''' Points left of the client area scroll back and points to the right scroll forward. Points
	''' inside do nothing.
	''' </summary>
	Friend Sub AutoScrollAtPoint(ByVal point As Point, ByVal delay As Integer)
		' get the clientArea
		Dim clientArea As New Rectangle(0, 0, 0, 0)

		Me.GetRect(clientArea, Me.Layout.Grid.ActiveRowScrollRegion)

		' determine if the point is to the left or right of the client area
		' and adjust accordingly.
		Dim scrollCode As ScrollEventType = ScrollEventType.SmallDecrement

		If point.X < clientArea.Left Then
			scrollCode = ScrollEventType.SmallDecrement
		ElseIf point.X > clientArea.Right Then
			scrollCode = ScrollEventType.SmallIncrement
		Else
			Return
		End If

		' the shorter the delay, the larger the change
		Dim change As Integer

		' Shorter delays give bigger steps. Example: a delay of 150 gives 8 * 10 = 80 pixels, and
		' more than 400 gives 10.
		If delay > 400 Then
			change = smallIncrement
		ElseIf delay > 300 Then
			change = smallIncrement * 3
		ElseIf delay > 200 Then
			change = smallIncrement * 5
		Else
			change = smallIncrement * 8
		End If

		Dim v As Integer = Me.ScrollBarInfo.Value

		v += If(scrollCode = ScrollEventType.SmallIncrement, change, -change)

		' The value is kept between Minimum and Maximum - 1, and a negative result becomes 0
		' before the scroll runs.
		Me.ScrollBarInfo.Value = Math.Max(Me.ScrollBarInfo.Minimum, Math.Min(Me.ScrollBarInfo.Maximum - 1, If(v >= 0, v, 0)))
		Me.ScrollInternal(scrollCode, change)
	End Sub

#Region "ColScrollRegionTypeConverter"

	''' <summary>
	''' Lets designers emit a constructor call that takes the region's extent. Every other
	''' conversion goes to the expandable base converter.
	''' </summary>
	Public NotInheritable Class ColScrollRegionTypeConverter
		Inherits ExpandableObjectConverter

		Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			If (destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor)) Then
				Return True
			End If
			Return MyBase.CanConvertTo(context, destinationType)
		End Function

		Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
			If (destinationType Is Nothing) Then
				Throw New ArgumentNullException("destinationType")
			End If

			If (destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) AndAlso TypeOf (value) Is ColScrollRegion) Then

				Dim csr As ColScrollRegion = CType(value, ColScrollRegion)

				' The descriptor is marked incomplete, so the designer serializes the other
				' properties separately. Without the Int32 constructor, the base conversion is
				' used.
				Dim ctor As ConstructorInfo = GetType(ColScrollRegion).GetConstructor(New Type() {GetType(Int32)})

				If Not ctor Is Nothing Then

					Return (New System.ComponentModel.Design.Serialization.InstanceDescriptor(ctor, New Object() {csr.Extent}, False))
				End If

			End If

			Return MyBase.ConvertTo(context, culture, value, destinationType)
		End Function

	End Class

#End Region ' ColScrollRegionTypeConverter

End Class

#End Region ' Column Scroll Region Class
