' Holds the shared state and behavior of grid scroll regions that scroll rows or columns, plus a
' scrollbar element that is bound to a column region. ColScrollbarUIElement is pointed at a region
' and its scroll info through SetRegion. ScrollRegionBase creates its ScrollBarInfo on first
' access and subscribes to its Scroll event. Scroll events pass through OnScrollBarScroll and
' HandleScrollEvent into the derived ProcessScroll, and the value that results is written back to
' the event. Changes to origin, extent and the scrollbar rectangle go to the derived
' MarkScrollbarDirty, and a clone takes its visible-region and scrollbar answers from the region
' it was cloned from.
Imports System.ComponentModel
Imports System.Runtime.Serialization

#Region "ColScrollbarUIElement Help Class"

''' <summary>
''' A scrollbar UIElement derived class that is bounded to an associated <b>ColScrollRegion</b>.
''' </summary>
Public Class ColScrollbarUIElement
	Inherits Infragistics.Win.UltraWinScrollBar.ScrollBarUIElement

	''' <summary>
	''' Assigned only by SetRegion, so ColScrollRegion returns Nothing for an element that was
	''' constructed but never given a region.
	''' </summary>
	Private colScrollRegionValue As ColScrollRegion

	Friend Sub New(ByVal parent As UIElement, ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo)
		MyBase.New(parent, scrollInfo)
	End Sub

	''' <summary>
	''' Resets the colscrollbar element for use by another colscrollregion and scrollinfo object.
	''' </summary>
	''' <param name="colScrollRegion"></param>
	''' <param name="scrollInfo"></param>
	Friend Sub SetRegion(ByVal colScrollRegion As ColScrollRegion, ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo)
		' The field and PrimaryContext are both updated before Reset runs, so the element already
		' refers to the new region when the new scroll info is applied.
		Me.colScrollRegionValue = colScrollRegion
		Me.PrimaryContext = colScrollRegion
		Me.Reset(scrollInfo)
	End Sub

	''' <summary>
	''' The col scroll region to which this element is associated.
	''' </summary>
	Public ReadOnly Property ColScrollRegion() As ColScrollRegion
		Get
			Return colScrollRegionValue
		End Get
	End Property
End Class

#End Region 'ColScrollbarUIElement Help Class

#Region "ScrollRegionBase Class"

''' <summary>
''' Represents a logical region of rows or columns within a layout. 
''' </summary>
Public MustInherit Class ScrollRegionBase
	Inherits Infragistics.Shared.SubObjectBase

	Friend LastScrollEvent As System.Windows.Forms.ScrollEventType
	Private scrollbarValue As Scrollbar
	Private sizingModeValue As SizingMode

	''' <summary>
	''' <b>ScrollRegion</b> scrollbar rect.
	''' </summary>
	Protected scrollbarRectValue As Rectangle

	''' <summary>
	''' Read by CachedScrollOrigin, which subtracts OriginOffset from it, and by BrushOrigin and
	''' PenOrigin, which take its remainder modulo 8 and 2; this class never assigns it.
	''' </summary>
	Protected cachedScrollOriginValue As Int32
	Protected extentLastResize As Int32

#Region "Abstract members"

	Protected MustOverride ReadOnly Property IsVerticalScrollbar() As Boolean
	''' <summary>
	''' HandleScroll passes its own canScroll value, HandleScrollEvent always passes True, and both
	''' pass False for resetIncludeOrigin.
	''' </summary>
	Friend MustOverride Function ProcessScroll(ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo, ByVal type As System.Windows.Forms.ScrollEventType, ByVal canScroll As Boolean, ByVal resetIncludeOrigin As Boolean) As Boolean

	''' <summary>
	''' Returns the bounding rectangle of this <b>ScrollRegion</b> relative to the <b>Grid's</b> client area.
	''' </summary>
	Public MustOverride ReadOnly Property Rect() As System.Drawing.Rectangle

	''' <summary>
	''' Resets the origin, extents, and scroll info.
	''' </summary>
	Protected MustOverride Sub ResetScrollInfo()
	Friend MustOverride Sub ApplyScrollState()
	Friend MustOverride Function FixOriginEx(ByVal canScroll As Boolean) As Boolean
	Friend MustOverride Sub MarkScrollbarDirty(ByVal resetScrollInfo As Boolean)

#End Region

	''' <summary>
	''' True only while OnScrollBarScroll is inside HandleScrollEvent, so code reached from
	''' ProcessScroll can tell whether it is running inside a scrollbar Scroll event.
	''' </summary>
	Friend ReadOnly Property InOnScroll() As Boolean
		Get
			Return Me.inOnScrollValue
		End Get
	End Property

#Region "Members"

	Protected collectionValue As ScrollRegionsCollectionBase = Nothing
	Private hiddenValue As Boolean = False
	Private originValue As Int32 = 0
	Private extentValue As Int32 = 0
	Private exclusiveItemsValue As HeadersCollection = Nothing
	Protected scrollbarRectSet As Boolean = False
	Protected scrollbarPositionDirty As Boolean = False
	Protected regenerating As Boolean = False
	Protected originCached As Boolean = False
	Protected scrolling As Boolean = False
	Protected regeneratedDuringScrolling As Boolean = False
	Protected eventInterrupted As Boolean = False
	Protected dirtyGridElement As Boolean = False

	''' <summary>
	''' <b>ScrollRegion's</b> scrollbar info.
	''' </summary>
	Protected scrollBarInfoValue As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo = Nothing
	''' <summary>
	''' When this is set, IsClone is True and IsFirstVisibleRegion, IsLastVisibleRegion and
	''' ScrollbarResolved all return the answers of that source region.
	''' </summary>
	Protected clonedFromRegion As ScrollRegionBase = Nothing
	Private inOnScrollValue As Boolean = False

#End Region 'Members

	Friend Sub New()

	End Sub

#Region "Layout"

	''' <summary>The layout that contains this object.</summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Layout() As UltraGridLayout
		Get
			' Returns Nothing until SetCollection assigns a collection, so callers reached before
			' that point must allow for a missing layout.
			If Not Me.collectionValue Is Nothing Then
				Return Me.collectionValue.Layout
			Else
				Return Nothing
			End If
		End Get
	End Property

	#End Region

	#Region "Clone"

	Protected ReadOnly Property ClonedFrom() As ScrollRegionBase
		Get
			Return Me.clonedFromRegion
		End Get
	End Property
	Public ReadOnly Property IsClone() As Boolean
		Get
			Return Me.clonedFromRegion IsNot Nothing
		End Get
	End Property

	#End Region

	#Region "ScrollbarInfo"

	Friend Function HandleScroll(ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo, ByVal type As System.Windows.Forms.ScrollEventType, ByVal canScroll As Boolean) As Boolean
		Return Me.ProcessScroll(scrollInfo, type, canScroll, False)
	End Function

	Friend Function HandleScrollEvent(ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo, ByVal type As System.Windows.Forms.ScrollEventType) As Boolean
		Return Me.ProcessScroll(scrollInfo, type, True, False)
	End Function

	''' <summary>
	''' The proposed value is copied into the scroll info before processing, so ProcessScroll works
	''' from the new position. The Finally block clears the in-scroll flag even when processing
	''' throws. Afterwards e.NewValue is replaced with the value the info now holds, so any change
	''' made during processing becomes the position the scrollbar reports.
	''' </summary>
	Friend Sub OnScrollBarScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
		Me.scrollBarInfoValue.Value = e.NewValue
		Me.inOnScrollValue = True
		Try
			HandleScrollEvent(CType(sender, Infragistics.Win.UltraWinScrollBar.ScrollBarInfo), e.Type)
		Finally
			Me.inOnScrollValue = False
		End Try
		e.NewValue = Me.scrollBarInfoValue.Value
	End Sub

	''' <summary>
	''' Scrollbar characteristics.
	''' </summary>
	Friend ReadOnly Property ScrollBarInfo() As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo
		Get
			' The info is created lazily with the orientation given by IsVerticalScrollbar. Its
			' owning control is Nothing when there is no layout yet. ScrollBarLook and
			' PriorityScrolling are copied from the layout only here, at creation time.
			If Me.scrollBarInfoValue Is Nothing Then
				Dim ctl As UltraControlBase = If(Me.Layout Is Nothing, Nothing, Me.Layout.Grid)

				If Me.IsVerticalScrollbar Then
					Me.scrollBarInfoValue = New Infragistics.Win.UltraWinScrollBar.ScrollBarInfo(ctl, System.Windows.Forms.Orientation.Vertical, CType(Nothing, AppearancesCollection))
				Else
					Me.scrollBarInfoValue = New Infragistics.Win.UltraWinScrollBar.ScrollBarInfo(ctl, System.Windows.Forms.Orientation.Horizontal, CType(Nothing, AppearancesCollection))
				End If

                   If Me.Layout IsNot Nothing Then
                       Me.scrollBarInfoValue.ScrollBarLook = Me.Layout.ScrollBarLook
                   End If

                   ' The matching RemoveHandler is in OnDispose.
                   AddHandler Me.scrollBarInfoValue.Scroll, AddressOf OnScrollBarScroll

                   ' The associated scroll region is not directly assigned to the
                   ' scroll bar info, so the scroll bar ui element disables the
                   ' scroll bar automatically.
                   '
                   Me.scrollBarInfoValue.AutoDisable = True

                   If Not Me.Layout Is Nothing Then
                       Me.scrollBarInfoValue.PriorityScrolling = Me.Layout.PriorityScrolling
                   End If

			End If

			Return Me.scrollBarInfoValue
		End Get
	End Property

	''' <summary>
	''' Lets callers test for existing scroll info without triggering the lazy creation in
	''' ScrollBarInfo.
	''' </summary>
	Friend ReadOnly Property HasScrollBarInfo() As Boolean
		Get
			Return Not (Me.scrollBarInfoValue Is Nothing)
		End Get
	End Property

	#End Region

	#Region "Origin"

	''' <summary>
	''' The handler is detached before Dispose so the released info can no longer call back into
	''' this region. The field is then cleared, so any later ScrollBarInfo access builds a new
	''' instance.
	''' </summary>
	Protected Overrides Sub OnDispose()

		If Not Me.scrollBarInfoValue Is Nothing Then
			RemoveHandler Me.scrollBarInfoValue.Scroll, AddressOf OnScrollBarScroll
			Me.scrollBarInfoValue.Dispose()
			Me.scrollBarInfoValue = Nothing
		End If
	End Sub


	''' <summary>
	''' Number of pixels that <b>ScrollRegion</b> is scrolled from the start of the <b>Band</b>.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Origin() As Int32
		Get
			Return Me.originValue
		End Get
		Set(ByVal Value As Int32)
			' Stores the value directly and does not call MarkScrollbarDirty, unlike
			' SetOriginAndExtent.
			Me.originValue = Value
		End Set
	End Property


	#End Region

	#Region "Extent"

	''' <summary>
	''' Hidden, Scrollbar and SizingMode are written only when their ShouldSerialize methods report
	''' a value other than the default. Extent is always written, and the base class then writes
	''' Tag.
	''' </summary>
	Friend Sub SerializeRegion(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		If Me.ShouldSerializeHidden Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Hidden", Me.hiddenValue)
		End If

		If Me.ShouldSerializeScrollbar Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Scrollbar", Me.Scrollbar)
		End If

		If Me.ShouldSerializeSizingMode Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "SizingMode", Me.SizingMode)
		End If

		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Extent", Me.extentValue)
		MyBase.SerializeTag(info)
	End Sub

	Friend Sub SetCollection(ByVal collection As ScrollRegionsCollectionBase)
		Me.collectionValue = collection
	End Sub

	Friend ReadOnly Property Collection() As ScrollRegionsCollectionBase
		Get
			Return Me.collectionValue
		End Get
	End Property

	''' <summary>
	''' Number of pixels in scrollable extent of <b>ScrollRegion</b>.
	''' </summary>
	Friend Property Extent() As Int32
		Get
			Return Me.extentValue
		End Get
		Set(ByVal value As Int32)
			Me.extentValue = value
		End Set
	End Property

	#End Region

	#Region "FirstVisibleRegion, LastVisibleRegion"

	''' <summary>
	''' Indicates that this is the first displayable region in the collection
	''' </summary>
	Public ReadOnly Property IsFirstVisibleRegion() As Boolean
		Get
			If Not Me.clonedFromRegion Is Nothing Then
				Return Me.clonedFromRegion.IsFirstVisibleRegion
			Else
				' A region that is not a clone must belong to a collection here. The test compares
				' identity, so it is True only for the exact instance that the collection reports.
				Return Me Is Me.collectionValue.FirstVisibleRegion
			End If
		End Get
	End Property

	''' <summary>
	''' Indicates that this is the last displayable region in the collection
	''' </summary>
	Public ReadOnly Property IsLastVisibleRegion() As Boolean
		Get
			If Not Me.clonedFromRegion Is Nothing Then
				Return Me.clonedFromRegion.IsLastVisibleRegion
			Else
				Return Me Is Me.collectionValue.LastVisibleRegion
			End If
		End Get
	End Property

	''' <summary>
	''' Height and placement of the <b>ScrollRegion's</b> scrollbar
	''' </summary>
	Friend Property ScrollbarRect() As Rectangle
		Get
			Return Me.scrollbarRectValue
		End Get
		Set(ByVal value As Rectangle)

			' scrollbarRectSet makes the first assignment always go through, even when it equals
			' the initial empty rectangle, while later identical assignments are ignored. An empty
			' rectangle hides a visible scrollbar and skips MarkScrollbarDirty, and any other
			' rectangle marks the scrollbar dirty and asks for its scroll info to be reset.
			If Me.scrollbarRectSet AndAlso Me.ScrollbarRect.Equals(value) Then
				Return
			End If

			Me.scrollbarRectValue = value
			Me.scrollbarRectSet = True

			If Me.scrollbarRectValue.IsEmpty Then
				If Not Me.scrollBarInfoValue Is Nothing AndAlso Me.scrollBarInfoValue.Visible Then
					Me.scrollBarInfoValue.Hide()
				End If

				Return
			End If

			Me.MarkScrollbarDirty(True)
		End Set
	End Property  'ScrollbarRect()

	#End Region

	#Region "SetOriginAndExtent"

	''' <summary>
	''' An unchanged pair still marks the scrollbar dirty but without resetting scroll info. For
	''' example, with origin 0 and extent 500, calling (0, 500) gives MarkScrollbarDirty(False),
	''' while calling (20, 500) stores the new origin and gives MarkScrollbarDirty(True).
	''' </summary>
	Friend Overridable Sub SetOriginAndExtent(ByVal origin As Int32, ByVal extent As Int32)
		If Me.originValue = origin AndAlso Me.extentValue = extent Then
			Me.MarkScrollbarDirty(False)
			Return
		End If

		Me.originValue = origin
		Me.extentValue = extent

		Me.MarkScrollbarDirty(True)
	End Sub

	#End Region

	#Region "Hidden"

	''' <summary>
	''' Controls whether <b>ScrollRegion</b> is displayed or not
	''' </summary>
	Public Property Hidden() As Boolean
		Get
			Return Me.hiddenValue
		End Get
		Set(ByVal Value As Boolean)
			' Setting the same value does nothing. Any real change, hiding or showing, throws
			' ArgumentException when this region is the last visible one.
			If Value <> Me.hiddenValue Then
				If Me.IsLastVisibleRegion Then
					Throw New System.ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_258"))
				End If

				Me.hiddenValue = Value

				Me.NotifyPropChange(PropertyIds.Hidden, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' True only when the region is hidden, matching the False default that ResetHidden restores.
	''' </summary>
	Protected Function ShouldSerializeHidden() As Boolean
		Return Me.hiddenValue
	End Function

	Public Sub ResetHidden()
		Me.Hidden = False
	End Sub

	#End Region

	#Region "Invalidate"

	''' <summary>
	''' Invalidates the portion of the <b>ScrollRegion</b> in the specified rectangle.
	''' </summary>
	Friend Sub InvalidateRect(ByVal invalidRect As Rectangle)
		' Does nothing for a layout that is not the display layout, and it requires Layout to be
		' non-null. The rectangle is clipped to the region before it is invalidated; for example,
		' a region at (0,0,200,100) and a request at (150,50,100,100) invalidate (150,50,50,50).
		' Because Rectangle is a structure passed ByVal, Intersect changes only the local copy.
		If Not Me.Layout.IsDisplayLayout Then Return
		If invalidRect.IntersectsWith(Me.Rect) Then
			invalidRect.Intersect(Me.Rect)

			Me.Layout.Grid.ControlForGridDisplay.Invalidate(invalidRect)
		End If
	End Sub

	''' <summary>
	''' Invalidates the entire <b>ScrollRegion</b>.
	''' </summary>
	Friend Sub InvalidateRegion()
		If Not Me.Layout.IsDisplayLayout Then Return
		Me.Layout.Grid.ControlForGridDisplay.Invalidate(Me.Rect)
	End Sub

	#End Region

	#Region "ShouldSerialize"

       ''' <summary>
       ''' True if any of the three properties or the base Tag differs from its default, which keeps
       ''' it in step with what SerializeRegion writes.
       ''' </summary>
       Public Overridable Function ShouldSerialize() As Boolean
           Return Me.ShouldSerializeHidden OrElse Me.ShouldSerializeScrollbar OrElse Me.ShouldSerializeSizingMode OrElse MyBase.ShouldSerializeTag
       End Function

	#End Region

	#Region "Reset"

	''' <summary>
	''' Each value is reset through its property setter, so every real change raises
	''' NotifyPropChange. Resetting Hidden throws when the region is currently hidden and is also
	''' the last visible region.
	''' </summary>
	Public Overridable Sub Reset()
		Me.ResetHidden()
		Me.ResetScrollbar()
		Me.ResetSizingMode()
		MyBase.ResetTag()
	End Sub

	#End Region

	#Region "Scrollbar"

	Public Property Scrollbar() As Scrollbar
		Get
			Return Me.scrollbarValue
		End Get

		Set(ByVal Value As Scrollbar)
			' Validation runs only for a real change. Enum.IsDefined rejects integers cast to
			' Scrollbar that are not defined members.
			If Value <> Me.scrollbarValue Then
				If Not [Enum].IsDefined(GetType(Scrollbar), Value) Then
					Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_259"))
				End If
				Me.scrollbarValue = Value

				Me.NotifyPropChange(PropertyIds.Scrollbar, Nothing)
			End If
		End Set
	End Property


	Protected Function ShouldSerializeScrollbar() As Boolean
		Return Me.scrollbarValue <> Infragistics.Win.UltraWinGrid.Scrollbar.Default
	End Function

	Public Sub ResetScrollbar()
		Me.Scrollbar = Infragistics.Win.UltraWinGrid.Scrollbar.Default
	End Sub

	#End Region

	#Region "SizingMode"

	Public Property SizingMode() As SizingMode
		Get
			Return Me.sizingModeValue
		End Get
		Set(ByVal Value As SizingMode)
			' Same pattern as Scrollbar: nothing happens for an unchanged value, an undefined enum
			' value throws, and a valid change notifies listeners.
			If Value <> Me.sizingModeValue Then
				If Not [Enum].IsDefined(GetType(SizingMode), Value) Then
					Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_260"))
				End If
				Me.sizingModeValue = Value

				Me.NotifyPropChange(PropertyIds.SizingMode, Nothing)
			End If
		End Set
	End Property

	Protected Function ShouldSerializeSizingMode() As Boolean
		Return Me.sizingModeValue <> Infragistics.Win.UltraWinGrid.SizingMode.Free
	End Function

	Public Sub ResetSizingMode()
		Me.SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Free
	End Sub


	#End Region

	#Region "ShowScrollbar"

	''' <summary>
	''' Going through the ScrollBarInfo property creates the scroll info if it does not exist yet,
	''' even when the call is only hiding the scrollbar.
	''' </summary>
	Protected Sub ShowScrollbar(ByVal show As Boolean, ByVal resetScrollInfo As Boolean)
		If show Then
			Me.ScrollBarInfo.Show()
		Else
			Me.ScrollBarInfo.Hide()
		End If

		If resetScrollInfo Then
			Me.ResetScrollInfo()
		End If
	End Sub

	#End Region

	#Region "ScrollbarResolved"
       ''' <summary>
       ''' Resolved scrollbar property for the region.
       ''' </summary>
       Protected ReadOnly Property ScrollbarResolved() As Scrollbar
           Get
               ' A clone defers to its source region, and an explicit non-Default setting on the
               ' region wins. Otherwise the layout value is mapped: None gives Hide, Vertical or
               ' Horizontal gives Show only for the matching orientation and Hide for the other,
               ' Both gives Show, Automatic gives ShowIfNeeded, and any other value gives Show.
               If Me.IsClone Then
                   Return Me.ClonedFrom.ScrollbarResolved
               End If

               If Me.Scrollbar <> Infragistics.Win.UltraWinGrid.Scrollbar.Default Then
                   Return Me.Scrollbar
               End If

               Select Case Me.Layout.ScrollbarsResolved
                   Case Scrollbars.None
                       Return Infragistics.Win.UltraWinGrid.Scrollbar.Hide
                   Case Scrollbars.Vertical
                       If Me.IsVerticalScrollbar Then
                           Return Infragistics.Win.UltraWinGrid.Scrollbar.Show
                       Else
                           Return Infragistics.Win.UltraWinGrid.Scrollbar.Hide
                       End If
                   Case Scrollbars.Horizontal
                       If Me.IsVerticalScrollbar Then
                           Return Infragistics.Win.UltraWinGrid.Scrollbar.Hide
                       Else
                           Return Infragistics.Win.UltraWinGrid.Scrollbar.Show
                       End If
                   Case Scrollbars.Both
                       Return Infragistics.Win.UltraWinGrid.Scrollbar.Show
                   Case Scrollbars.Automatic
                       Return Infragistics.Win.UltraWinGrid.Scrollbar.ShowIfNeeded
                   Case Else
                       Return Infragistics.Win.UltraWinGrid.Scrollbar.Show
               End Select
           End Get
       End Property

	#End Region

	#Region "ExclusiveItems"

	Friend ReadOnly Property ExclusiveItems() As HeadersCollection
		Get
			If Me.exclusiveItemsValue Is Nothing Then
				' An empty collection is created on first access. HasExclusiveItems reads the
				' field directly so that it does not trigger this creation.
				Me.exclusiveItemsValue = New HeadersCollection(0)
			End If

			Return Me.exclusiveItemsValue
		End Get
	End Property

	Friend ReadOnly Property HasExclusiveItems() As Boolean
		Get
			Return (Not Me.exclusiveItemsValue Is Nothing AndAlso _
				Me.exclusiveItemsValue.Count > 0)
		End Get
	End Property

	#End Region

	#Region "RefreshScrollbarState"

	''' <summary>
	''' Passes canScroll as False to the derived FixOriginEx.
	''' </summary>
	Friend Function RefreshScrollbarState() As Boolean
		Return Me.FixOriginEx(False)
	End Function

	#End Region

	''' <summary>
	''' The base version ignores excludeVSBWidth and simply reports whether the resolved setting
	''' allows a scrollbar.
	''' </summary>
	Friend Overridable Function ShowScrollbarResolved(ByVal excludeVSBWidth As Boolean) As Boolean
		Return Me.CanScrollbarBeShown
	End Function

	#Region "CanScrollbarBeShown"

	Friend ReadOnly Property CanScrollbarBeShown() As Boolean
		Get
			' Only a resolved Hide returns False. Show, ShowIfNeeded and any other value return
			' True.
			Dim resolved As Scrollbar = Me.ScrollbarResolved
			Select Case resolved
				Case Infragistics.Win.UltraWinGrid.Scrollbar.Show, Infragistics.Win.UltraWinGrid.Scrollbar.ShowIfNeeded
					Return True

				Case Infragistics.Win.UltraWinGrid.Scrollbar.Hide
					Return False

				Case Else
					Return True
			End Select
		End Get
	End Property

	#End Region

	#Region "CachedScrollOrigin, BrushOrigin, and PenOrigin"

	Friend ReadOnly Property CachedScrollOrigin() As Int32
		Get
			Return Me.cachedScrollOriginValue - OriginOffset
		End Get
	End Property

	Friend ReadOnly Property BrushOrigin() As Int32
		Get
			' VB's Mod keeps the sign of the dividend, so 19 gives 3 while -3 gives -3. PenOrigin
			' works the same way with 2, so 19 gives 1.
			Return Me.cachedScrollOriginValue Mod 8
		End Get
	End Property

	Friend ReadOnly Property PenOrigin() As Int32
		Get
			Return Me.cachedScrollOriginValue Mod 2
		End Get
	End Property

	Friend Shared ReadOnly OriginOffset As Int32 = 1073741824

	#End Region
End Class

#End Region 'ScrollRegionBase Class
