' Manages the grid layout's column scroll regions as an ordered, owned collection, with the
' splitter elements that split and resize them. ScrollRegionsCollectionBase holds the behaviour
' shared with other region collections: the owning layout, visible-region lookup and serialization
' checks. ColScrollRegionsCollection hooks each region's property-change event so that edits set a
' shared dirty flag, and UpdateMetrics later clears that flag by regenerating every region.
' Splitting, resizing and removing regions go through this collection and raise cancelable grid
' events that can veto or roll back the change. The two splitter elements turn mouse drags into
' calls to SplitAt and ResizeRegion.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

#Region " ScrollRegionsCollectionBase "
''' <summary>
''' Abstract base for scroll-region collections; subclasses supply how regions are refreshed, how an
''' empty collection is filled, and how a region is asked to accept something.
''' </summary>
Public MustInherit Class ScrollRegionsCollectionBase
	Inherits Infragistics.Shared.SubObjectsCollectionBase

#Region " Member vars "

	Private m_layout As UltraGridLayout

#End Region

#Region " Abstract members "

	''' <summary>
	''' Pushes each region's current scroll state back onto it.
	''' </summary>
	Friend MustOverride Sub RefreshRegions()

	''' <summary>
	''' Must leave the collection holding at least one region; FirstVisibleRegion and
	''' LastVisibleRegion rely on that before they index item 0.
	''' </summary>
	Friend MustOverride Sub EnsureRegion()

	Friend MustOverride Function AnyRegionAccepts(value As Boolean) As Boolean

#End Region

#Region " Constructors "

	Friend Sub New(owningLayout As UltraGridLayout)
		Me.m_layout = owningLayout

	End Sub

	Friend Sub New()

	End Sub

#End Region

#Region " Properties - public "

#Region " Layout "
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(False)> _
	Public Property Layout() As UltraGridLayout
		Get
			Return Me.m_layout
		End Get
		Set(Value As UltraGridLayout)
			Me.m_layout = Value
		End Set
	End Property
#End Region ' Layout

	''' <summary>
	''' Base capacity used when the list is created; ColScrollRegionsCollection replaces it with a
	''' value that deserialization can raise.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Protected Overrides ReadOnly Property InitialCapacity() As Integer
		Get
			Return 3
		End Get
	End Property

	''' <summary>
	''' Gets the first visible region 
	''' </summary>
	Friend ReadOnly Property FirstVisibleRegion() As ScrollRegionBase
		Get

			' Guarantees item 0 exists, so the fallback after the loop cannot index an empty list.
			Me.EnsureRegion()

			For i As Integer = 0 To Me.Count - 1
				If Not DirectCast(Me.GetItem(i), ScrollRegionBase).Hidden Then
					Return DirectCast(Me.GetItem(i), ScrollRegionBase)
				End If
			Next i

			' Default to returning the first one when there 
			' are no visible regions.
			Return DirectCast(Me.GetItem(0), ScrollRegionBase)
		End Get
	End Property

	''' <summary>
	''' Gets the last visible region. If the collection is a ColScrollRegionsCollection and AutoFitColumns is true, returns the first visible region
	''' </summary>
	Friend ReadOnly Property LastVisibleRegion() As ScrollRegionBase
		Get

			' In AutoFitColumns mode the column collection treats its first visible region as the
			' last one as well.
			If TypeOf Me Is ColScrollRegionsCollection Then
				If Me.Layout.AutoFitColumns Then
					Return Me.FirstVisibleRegion
				End If
			End If

			Me.EnsureRegion()

			For i As Integer = Me.Count - 1 To 0 Step -1
				If Not DirectCast(Me.GetItem(i), ScrollRegionBase).Hidden Then
					Return DirectCast(Me.GetItem(i), ScrollRegionBase)
				End If
			Next i

			' just return the first region
			Return DirectCast(Me.GetItem(0), ScrollRegionBase)
		End Get
	End Property

#End Region

#Region " Methods "

	''' <summary>
	''' True when there is more than one region, or when the single region has its own state worth
	''' persisting.
	''' </summary>
	Protected Friend Overloads Function ShouldSerialize() As Boolean

		' should if there is more than 1 scroll region
		If Me.Count > 1 Then
			Return True
		End If

		' if there is one, only persist it if it should be persisted
		'
		Dim scrollReg As ScrollRegionBase

		' Reached only with zero or one region, so this loop checks at most one item.
		For Each scrollReg In Me
			If scrollReg.ShouldSerialize() Then
				Return True
			End If
		Next scrollReg

		Return False

	End Function

	''' <summary>
	''' Resets each region in place; removing extra regions is left to overrides such as
	''' ColScrollRegionsCollection.Reset.
	''' </summary>
	Public Overridable Sub Reset()

		Dim scrollReg As ScrollRegionBase

		' call reset on all the scroll regions
		For Each scrollReg In Me
			scrollReg.Reset()
		Next scrollReg

	End Sub

	''' <summary>
	''' Shadows the base enumerator so For Each loops receive typed ScrollRegionBase items.
	''' </summary>
	Public Shadows Function GetEnumerator() As ScrollRegionBaseEnumerator

		Return New ScrollRegionBaseEnumerator(Me)

	End Function

#End Region

#Region " Public Iterators "

#Region " ScrollRegionBaseEnumerator "
	Public Class ScrollRegionBaseEnumerator
		Inherits DisposableObjectEnumeratorBase

		Public Sub New(rowScrollRegions As ScrollRegionsCollectionBase)
			MyBase.New(rowScrollRegions)
		End Sub

		Public ReadOnly Property Current() As ScrollRegionBase
			Get
				' Casts through IEnumerator to reach the base class's untyped Current.
				Return DirectCast(DirectCast(Me, IEnumerator).Current, ScrollRegionBase)
			End Get
		End Property

	End Class
#End Region

#End Region

End Class
#End Region

#Region " ColScrollRegionsCollection "
''' <summary>
''' Collection of column scroll regions for one layout, with binary serialization of its items and
''' tag.
''' </summary>
<Serializable(), _
 TypeConverter(GetType(ExpandableObjectConverter))> _
Public NotInheritable Class ColScrollRegionsCollection
	Inherits ScrollRegionsCollectionBase
	Implements ISerializable

#Region " Member vars "
	''' <summary>
	''' Dirty flag raised by any change to regions or their order; UpdateMetrics clears it, and
	''' MetricsDirty exposes it.
	''' </summary>
	Private m_needToSort As Boolean
	''' <summary>
	''' Re-entrancy guard that is true only while UpdateMetrics is regenerating regions.
	''' </summary>
	Private m_initializingMetrics As Boolean
	''' <summary>
	''' Starts at 5 and can only grow, to the saved "Count" during deserialization.
	''' </summary>
	Private m_initialCapacity As Integer = 5
#End Region

#Region " Constructors "

	Friend Sub New(owningLayout As UltraGridLayout)
		MyBase.New(owningLayout)

	End Sub

#End Region ' Constructors

#Region " Methods public"

#Region " Add "
	''' <summary>
	''' Adopts a region that no collection owns yet: rejects null, rejects other types, and throws
	''' NotSupportedException if the region already belongs to a collection.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Never), _
	 Browsable(False)> _
	Public Function Add(obj As Object) As Integer

		' if the container is null, throw an exception
		If obj Is Nothing Then
			Throw New ArgumentNullException
		End If

		' check type of object
		If Not TypeOf obj Is ColScrollRegion Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_58"))
		End If

		' if for some reason it already has a collection, throw an exception
		'
		If CType(obj, ColScrollRegion).Collection IsNot Nothing Then
			Throw New NotSupportedException
		End If

		' set the collection of the sub object before we add it because
		' they may check for the collection during the add
		'
		CType(obj, ColScrollRegion).SetCollection(Me)

		' call the internal add
		Return Me.AddRegion(CType(obj, ColScrollRegion))
	End Function

	Public Overrides ReadOnly Property IsReadOnly() As Boolean
		Get
			Return True
		End Get
	End Property

#End Region

	Default Public ReadOnly Property Item(index As Integer) As ColScrollRegion
		Get
			Return CType(Me.List(index), ColScrollRegion)
		End Get
	End Property

	''' <summary>
	''' Unhooks and disposes every region, then empties the list and marks metrics dirty.
	''' </summary>
	Friend Sub DisposeRegions()

		Dim scrollReg As ColScrollRegion

		For Each scrollReg In Me
			' unhook from prop change notifications
			RemoveHandler scrollReg.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			' dispose the regions
			scrollReg.Dispose()

		Next scrollReg

		MyBase.InternalClear()

		Me.m_needToSort = True

	End Sub

	''' <summary>
	''' Builds a detached copy that shares this collection's layout; each region is a new object
	''' whose state is copied from the region at the same index.
	''' </summary>
	Friend Function Clone() As ColScrollRegionsCollection

		' instantiate the new collection
		'
		Dim newCollection As New ColScrollRegionsCollection(Me.Layout)

		' loop thru the existing collection
		'
		For i As Integer = 0 To Me.Count - 1

			' create a new col scroll region
			'
			Dim newScrollRegion As New ColScrollRegion(newCollection)

			' clone this scroll region into the new one
			'
			newScrollRegion.CopyStateFrom(Me(i))

			' add the new scroll region to the new scroll regions collection.
			'
			newCollection.AddRegion(newScrollRegion)

		Next i

		Return newCollection
	End Function

	''' <summary>
	''' Single path for adding a region with its change notifications hooked; Add, Clone and
	''' CopyFrom all go through it.
	''' </summary>
	Private Function AddRegion(csr As ColScrollRegion) As Integer
		' hook into prop change notifications
		'
		AddHandler csr.SubObjectPropChanged, Me.SubObjectPropChangeHandler

		Dim ret As Integer = MyBase.InternalAdd(CType(csr, SubObjectBase))

		Return ret
	End Function

	''' <summary>
	''' Sets the layout and re-parents and re-hooks each region; the deserialization constructor
	''' adds regions with no layout and no handler hooked, so it leaves both for this method.
	''' </summary>
	Friend Sub SetLayout(newLayout As UltraGridLayout)
		Me.Layout = newLayout

		' Need to set the layout for all the column scroll regions 
		' when the grid initializes layout.
		Dim i As Integer
		For i = 0 To Me.Count - 1
			Me(i).SetCollection(Me)
			AddHandler Me(i).SubObjectPropChanged, Me.SubObjectPropChangeHandler
		Next i

	End Sub

	''' <summary>
	''' Disposal of the collection disposes all of its regions.
	''' </summary>
	Protected Overrides Sub OnDispose()

		Me.DisposeRegions()

	End Sub

	''' <summary>
	''' The split box shows only while more regions can still be added, that is while Count is below
	''' the layout's MaxColScrollRegions.
	''' </summary>
	Public ReadOnly Property IsSplitBoxVisible() As Boolean
		Get
			Return (Me.Count < Me.Layout.MaxColScrollRegions)
		End Get
	End Property

	''' <summary>
	''' Returns the first region whose span from SafeOrigin to SafeOrigin + ClippedExtent contains
	''' x, or Nothing. Both ends are inclusive, so with spans 0-100 and 100-200, x = 100 resolves to
	''' the first region.
	''' </summary>
	Friend Function RegionAt(x As Integer) As ColScrollRegion

		Dim csr As ColScrollRegion = Nothing

		Dim i As Integer = 0
		Do While i < Me.Count AndAlso csr Is Nothing

			Dim temp As ColScrollRegion = Me(i)

			If temp IsNot Nothing AndAlso temp.SafeOrigin <= x AndAlso temp.SafeOrigin + temp.ClippedExtent >= x Then
				csr = temp
			End If

			i += 1
		Loop

		Return csr

	End Function

	''' <summary>
	''' True as soon as one region accepts; an empty collection yields False.
	''' </summary>
	Friend Overrides Function AnyRegionAccepts(isTargetingVisibleCells As Boolean) As Boolean

		For i As Integer = 0 To Me.Count - 1
			Dim colReg As ColScrollRegion = Me(i)

			If colReg IsNot Nothing AndAlso colReg.Accepts(isTargetingVisibleCells) Then
				Return True
			End If
		Next i

		Return False
	End Function

	''' <summary>
	''' Splits the first region whose interior, after excluding a splitter-bar width at each edge,
	''' contains point.X. With splitter width 5 and a region at origin 0 and extent 300, only X
	''' values from 6 through 294 split it, at offset X.
	''' </summary>
	Friend Sub SplitAt(point As Point)

		Dim splitRegionSize As Integer = Me.Layout.SplitterBarWidth

		Dim col As ColScrollRegion
		For Each col In Me
			If point.X > col.Origin + splitRegionSize AndAlso point.X < col.Origin + col.Extent - splitRegionSize Then
				' Any exception thrown by Split is caught and ignored here, and no other region is
				' tried after it.
				Try
					col.Split(point.X - col.Origin)
				Catch
				End Try
				Exit For
			End If
		Next col

	End Sub

	''' <summary>
	''' Applies a drag of delta pixels to region's right edge. A region that shrinks below 2 pixels,
	''' or whose edge reaches the far edge of the next visible region, is removed and its space
	''' merged into a neighbour.
	''' </summary>
	Friend Sub ResizeRegion(region As ColScrollRegion, delta As Integer)

		Dim splitRegionSize As Integer = Me.Layout.SplitterBarWidth
		Dim extent As Integer = region.Extent + delta
		Dim right As Integer = region.Origin + extent
		' GetPreviousVisible with wrap off returns the nearest visible region after region in the
		' collection, or Nothing when none follows.
		Dim oPreviousRegion As ColScrollRegion = Me.GetPreviousVisible(region, False)
		Dim regionToRemove As ColScrollRegion = Nothing
		Dim regionToChange As ColScrollRegion = Nothing

		If extent < 2 Then
			regionToRemove = region
			regionToChange = oPreviousRegion
		Else

			' The edge has reached within a splitter width of the following region's right side; a
			' Fixed follower cannot be absorbed, so the dragged region is removed instead.
			If oPreviousRegion IsNot Nothing AndAlso right >= oPreviousRegion.Origin + oPreviousRegion.Extent - splitRegionSize Then
				If SizingMode.Fixed = oPreviousRegion.SizingMode Then
					regionToRemove = region
				Else
					regionToRemove = oPreviousRegion
					regionToChange = region
				End If
			Else
				regionToChange = region
			End If

		End If

		' Merge case: the surviving region takes the lower origin and both extents plus the
		' splitter gap. With the survivor at origin 0 and extent 300, the removed region at extent
		' 200 and a splitter of 5, the result is origin 0 and extent 505.
		If regionToRemove IsNot Nothing Then

			Dim origin As Integer = regionToRemove.Origin
			If regionToChange IsNot Nothing Then
				If regionToChange.Origin < origin Then
					origin = regionToChange.Origin
				End If
			End If

			If regionToChange IsNot Nothing Then
				extent = regionToChange.Extent + regionToRemove.Extent + splitRegionSize
			End If

			' Remove raises a cancelable event, so the merge happens only if the region is really
			' gone.
			Me.Remove(regionToRemove)

			' A region still present means the removal was cancelled, and nothing is resized.
			Dim index As Integer = Me.IndexOf(regionToRemove)
			If index >= 0 Then
				Return
			End If

			If regionToChange IsNot Nothing Then
				regionToChange.SetOriginAndExtent(origin, extent)
			End If

			Me.Layout.UpdateGridRect()

			Return
		End If

		If regionToChange IsNot Nothing Then
			' Plain resize with no removal; ResizeRegionTo clamps the extent and takes the space
			' from the following region.
			Me.ResizeRegionTo(regionToChange, extent)
		End If

	End Sub

	' Override OnSubObjectPropChanged so we reset the m_needToSort
	' flag before notifying
	'
	Protected Overrides Sub OnSubObjectPropChanged(propChange As PropChangeInfo)
		Me.m_needToSort = True

		MyBase.NotifyPropChange(PropertyIds.ColScrollRegions, propChange)

		' Visibility, removal, scrollbar and position changes alter the grid's geometry, so they
		' force a full layout refresh; other properties only notify.
		If TypeOf propChange.PropId Is PropertyIds Then
			Select Case CType(propChange.PropId, PropertyIds)

				Case PropertyIds.Hidden, _
					 PropertyIds.Remove, _
					 PropertyIds.Scrollbar, _
					 PropertyIds.Position
					Me.Layout.RefreshLayout()

			End Select
		End If

	End Sub

	''' <summary>
	''' Reapplies scroll state to each region in index order.
	''' </summary>
	Friend Overrides Sub RefreshRegions()
		For i As Integer = 0 To Me.Count - 1
			Me(i).ApplyScrollState()
		Next i
	End Sub

#End Region

#Region " Properties Friend "

#Region " MetricsDirty "
	Friend ReadOnly Property MetricsDirty() As Boolean
		Get
			Return Me.m_needToSort
		End Get

	End Property
#End Region

#End Region

#Region " Methods Friend "

	''' <summary>
	''' Shorthand for InvalidateAll when the call does not come from the data view path.
	''' </summary>
	Friend Sub Invalidate()
		Me.InvalidateAll(False)
	End Sub

	''' <summary>
	''' Marks metrics dirty, resets every column region, then dirties the row scroll regions and
	''' refreshes the layout so both axes get recomputed.
	''' </summary>
	Friend Sub InvalidateAll(isCalledFromDV As Boolean)
		Me.m_needToSort = True

		Dim i As Integer
		For i = 0 To Me.Count - 1
			Me(i).SetDirtyAndReset(True, isCalledFromDV)
		Next i

		If Not Me.Layout Is Nothing Then
			Me.Layout.RowScrollRegions.DirtyItems(isCalledFromDV)
			Me.Layout.RefreshLayoutWithFlag(False)
		End If

	End Sub

	Friend ReadOnly Property InitializingMetrics() As Boolean
		Get
			Return Me.m_initializingMetrics
		End Get
	End Property

	''' <summary>
	''' Recomputes region metrics only when dirty and not already running; the guard flag stops
	''' recursion if regeneration calls back in here.
	''' </summary>
	Friend Sub UpdateMetrics()

		If Me.m_initializingMetrics OrElse Not Me.m_needToSort Then
			Return
		End If

		' Cleared before the work, so changes raised during regeneration can mark the collection
		' dirty again.
		Me.m_needToSort = False
		Me.m_initializingMetrics = True

		Try

			Dim i As Integer

			For i = 0 To Me.Count - 1
				' Exclusive widths are reset on every region before the band extent is measured
				' and any region regenerates.
				Me(i).ResetExclusiveWidth()
			Next i

			Me.Layout.BandsOverallExtent = Me.Layout.Bands.GetTotalRelativeWidth()

			For i = 0 To Me.Count - 1
				Me(i).RegenerateIfDirty()
			Next i

		Finally
			Me.m_initializingMetrics = False

			' In AutoFitColumns mode, dirtiness raised during regeneration is discarded so the
			' next call does not redo the work.
			If Me.Layout.AutoFitColumns Then
				Me.m_needToSort = False
			End If
		End Try

		' Region widths may have moved the edited cell, so the editor control must be
		' repositioned.
		If Not Me.Layout.CellInEditMode Is Nothing Then
			Me.Layout.TextControlPositionDirty = True
		End If

	End Sub

	''' <summary>
	''' Gives an empty collection one default region, added straight to the list and hooked for
	''' change notifications.
	''' </summary>
	Friend Overrides Sub EnsureRegion()
		'If this collection is empty then fill it.
		'
		If Me.Count < 1 Then

			Dim csr As New ColScrollRegion(Me)
			Me.List.Add(csr)

			' hook into event notifications
			AddHandler csr.SubObjectPropChanged, Me.SubObjectPropChangeHandler

		End If
	End Sub

	''' <summary>
	''' Inserts at a given index, unlike AddRegion which appends, and marks metrics dirty because
	''' the order changed.
	''' </summary>
	Friend Sub InsertRegion(csr As ColScrollRegion, index As Integer)

		' call the internal insert
		MyBase.InternalInsert(index, CType(csr, SubObjectBase))

		' hook into event notifications
		AddHandler csr.SubObjectPropChanged, Me.SubObjectPropChangeHandler
		Me.m_needToSort = True

	End Sub

	''' <summary>
	''' Scans from the end, so when region is reached, found holds the nearest visible region with a
	''' higher index. If none exists and wrap is True, the scan goes on and returns the lowest-index
	''' visible region, which can be region itself.
	''' </summary>
	Friend Function GetPreviousVisible(region As ColScrollRegion, wrap As Boolean) As ColScrollRegion

		If Me.Count < 1 Then
			Return Nothing
		End If

		Dim found As ColScrollRegion = Nothing

		For i As Integer = Me.Count - 1 To 0 Step -1
			If region Is Me(i) Then
				' With wrap False this returns Nothing when no visible region follows.
				If found IsNot Nothing OrElse Not wrap Then
					Return found
				End If
			End If

			If Not Me(i).Hidden Then
				found = Me(i)
			End If
		Next i

		Return found

	End Function

	''' <summary>
	''' Mirror of GetPreviousVisible: scanning from the start, it returns the nearest visible region
	''' before region; with wrap and none found, it returns the highest-index visible region.
	''' </summary>
	Friend Function GetNextVisible(region As ColScrollRegion, wrap As Boolean) As ColScrollRegion

		If Me.Count <= 0 Then
			Return Nothing
		End If

		Dim found As ColScrollRegion = Nothing

		For i As Integer = 0 To Me.Count - 1
			If region Is Me(i) Then
				If found IsNot Nothing OrElse Not wrap Then
					Return found
				End If
			End If

			If Not Me(i).Hidden Then
				found = Me(i)
			End If
		Next i

		Return found

	End Function

	''' <summary>
	''' Sets region's extent and moves the difference to the following visible region, then lets
	''' BeforeColRegionSize cancel the change. Throws while a size or split event is already
	''' running, when no region follows, or when extent is negative.
	''' </summary>
	Friend Sub ResizeRegionTo(region As ColScrollRegion, extent As Integer)

		Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)
		If grid IsNot Nothing Then
			If grid.EventManager.InProgress(GridEventIds.BeforeColRegionSize) OrElse grid.EventManager.InProgress(GridEventIds.BeforeColRegionSplit) Then
				Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_256"))
			End If
		End If

		Dim nextRegion As ColScrollRegion = Me.GetPreviousVisible(region, False)
		If nextRegion Is Nothing Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_61"))
		End If

		Dim origin As Integer = region.Origin
		Dim oldExtent As Integer = region.Extent
		Dim nextRegionOrigin As Integer = nextRegion.Origin
		Dim nextRegionExtent As Integer = nextRegion.Extent

		If extent < 0 Then
			Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_62"))
		End If

		' Upper bound: both extents combined, minus one vertical scrollbar width. With extents 200
		' and 300 and a scrollbar width of w, a request for 600 is clamped to 500 - w whenever
		' that is positive.
		Dim cleanExtent As Integer = oldExtent + nextRegionExtent - SystemInformation.VerticalScrollBarWidth

		If extent > cleanExtent AndAlso cleanExtent > 0 Then
			extent = cleanExtent
		End If

		If extent < 0 Then
			extent = 0
		End If

		' With oldExtent 200 and extent 250, delta is 50, so the following region's origin moves
		' by +50 and its extent drops by 50.
		Dim delta As Integer = extent - oldExtent

		region.SetOriginAndExtent(origin, extent)
		nextRegion.SetOriginAndExtent(nextRegionOrigin + delta, nextRegionExtent - delta)

		' Return the original origin and extent if the event gets cancelled.
		'
		If Not Me.Layout.Grid Is Nothing Then
			Dim eventArgs As New BeforeColRegionSizeEventArgs(region, nextRegion)

			grid.FireEvent(GridEventIds.BeforeColRegionSize, eventArgs)

			' On cancel both regions return to the origins and extents saved before the change;
			' the refresh and dirtying below still run.
			If eventArgs.Cancel Then
				' Restore the col regions origin and extent
				'
				region.SetOriginAndExtent(origin, oldExtent)
				nextRegion.SetOriginAndExtent(nextRegionOrigin, nextRegionExtent)
			End If
		End If

		' Dirty the layout
		Me.Layout.RefreshLayout()

		' Dirty the items in the regions
		region.MarkScrollbarDirty(True)
		nextRegion.MarkScrollbarDirty(True)

		Me.m_needToSort = True

	End Sub

	''' <summary>
	''' Removes a region from a live grid, never the last one, after BeforeColRegionRemoved allows
	''' it. When csr is not in the collection the event and Dispose are skipped, but InternalRemove
	''' and the Remove notification still run.
	''' </summary>
	Public Sub Remove(csr As ColScrollRegion)

		Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)
		If grid Is Nothing Then
			Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_63"))
		End If

		If Me.Count < 2 Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_258"))
		End If

		Dim index As Integer = Me.IndexOf(csr)
		If index >= 0 Then

			Dim eventArgs As New BeforeColRegionRemovedEventArgs(csr)

			If Me.Layout.Grid IsNot Nothing Then
				grid.FireEvent(GridEventIds.BeforeColRegionRemoved, eventArgs)
			End If

			If eventArgs.Cancel Then
				Return
			End If

			RemoveHandler csr.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			csr.Dispose()

		End If

		MyBase.InternalRemove(CType(csr, SubObjectBase))
		Me.m_needToSort = True

		MyBase.NotifyPropChange(PropertyIds.Remove)

	End Sub

	''' <summary>
	''' The base reset resets every region, then all regions except index 0 are unhooked, disposed
	''' and removed. The loop runs backward so that removals do not shift indices still to be
	''' visited.
	''' </summary>
	Public Overrides Sub Reset()

		MyBase.Reset()

		Dim i As Integer
		For i = Me.List.Count - 1 To 1 Step -1
			Dim csr As ColScrollRegion = CType(Me.List(i), ColScrollRegion)

			RemoveHandler csr.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			csr.Dispose()

			MyBase.InternalRemove(CType(csr, SubObjectBase))
		Next i

		Me.m_needToSort = True

		' notify the Remove
		'
		MyBase.NotifyPropChange(PropertyIds.Remove)
	End Sub

	''' <summary>
	''' Typed enumerator so For Each yields ColScrollRegion items.
	''' </summary>
	Public Shadows Function GetEnumerator() As ColScrollRegionEnumerator

		Return New ColScrollRegionEnumerator(Me)

	End Function

#End Region

#Region " Properties Friend "
	''' <summary>
	''' Returns the lowest-index region that is not hidden; when every region is hidden, or the
	''' collection is empty, the result is Nothing.
	''' </summary>
	Friend ReadOnly Property DefaultActiveRegion() As ColScrollRegion
		Get

			If (Me.Count < 1) Then
				Return Nothing
			End If

			Dim firstVisible As ColScrollRegion = Nothing

			Dim index As Integer

			For index = 0 To Me.Count - 1

				If Not Me(index).Hidden Then

					If firstVisible Is Nothing Then
						firstVisible = Me(index)
					End If

					Return Me(index)

				End If
			Next index

			Return firstVisible

		End Get
	End Property
#End Region

	''' <summary>
	''' Returns the field, so a deserialized "Count" larger than 5 presizes the list.
	''' </summary>
	Protected Overrides ReadOnly Property InitialCapacity() As Integer
		Get
			Return Me.m_initialCapacity
		End Get
	End Property

#Region " ISerializable implementation "

	''' <summary>
	''' Writes "Count", then each region under its index as a string key, then the tag. A context
	''' without PropertyCategories is treated as -1, all bits set, so every category is included;
	''' without the ColScrollRegions bit, nothing is written.
	''' </summary>
	Private Sub GetObjectData(info As SerializationInfo, context As StreamingContext) Implements ISerializable.GetObjectData

		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		Dim propCats As PropertyCategories = If(TypeOf context.Context Is PropertyCategories, CType(context.Context, PropertyCategories), CType(-1, PropertyCategories))
		If (0 = (propCats And PropertyCategories.ColScrollRegions)) Then
			Return
		End If

		' first serialize the count
		'
		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Count", Me.Count)

		' loop through each item and let it serialize itself
		'
		Dim index As Integer

		For index = 0 To Me.Count - 1
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, index.ToString(), Me(index))
		Next index

		' Persist the tag value of this object
		'
		MyBase.SerializeTag(info)
	End Sub

	''' <summary>
	''' Rebuilds regions from the saved entries with no layout set; SetLayout must be called
	''' afterwards to supply the layout and hook change handlers.
	''' </summary>
	Private Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(CType(Nothing, UltraGridLayout))

		Dim propCats As PropertyCategories = If(TypeOf context.Context Is PropertyCategories, CType(context.Context, PropertyCategories), CType(-1, PropertyCategories))
		If (0 = (propCats And PropertyCategories.ColScrollRegions)) Then
			Return
		End If

		Dim entry As SerializationEntry
		Dim csr As ColScrollRegion

		For Each entry In info
			' Entries are told apart by type: region objects are appended as they are enumerated,
			' and the other entries are matched by name.
			If entry.ObjectType Is GetType(ColScrollRegion) Then
				csr = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(ColScrollRegion), Nothing), ColScrollRegion)
				If csr IsNot Nothing Then
					MyBase.InternalAdd(CType(csr, SubObjectBase))
				End If
			Else
				Select Case entry.Name
					Case "Count"
						' The saved count only raises the initial capacity; it never lowers it
						' below 5, and it does not create regions itself.
						Me.m_initialCapacity = Math.Max(Me.m_initialCapacity, CInt(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Integer), Me.m_initialCapacity)))

					Case "Tag"
						' Deserialize the tag value of this object
						MyBase.DeserializeTag(entry)
				End Select
			End If

		Next entry

	End Sub

#End Region

#Region " Friend Methods "

#Region " CopyFrom "
	''' <summary>
	''' Makes this collection mirror source: copies the tag when source would persist it, trims or
	''' pads to the same count, then copies state index by index. The categories argument is not
	''' read here.
	''' </summary>
	Friend Sub CopyFrom(source As ColScrollRegionsCollection, categories As PropertyCategories)
		' Copy the tag value of this object
		'
		If source.ShouldSerializeTag() Then
			Me.tagValue = source.Tag
		End If

		' loop thru and add or remove
		' Remove all excess regions.
		Dim diff As Integer = Me.Count - source.Count
		If diff > 0 Then
			Dim i As Integer

			' Disposes and removes surplus regions from the end; with 4 regions and a source of 2,
			' indices 3 and 2 are removed.
			For i = Me.Count To source.Count + 1 Step -1
				Me(i - 1).Dispose()
				MyBase.InternalRemove(i - 1)
			Next i

		End If
		If diff < 0 Then
			Dim j As Integer
			' Pads with new hooked regions; with 1 region and a source of 3, j runs 1 to 2 and
			' adds two.
			For j = Me.Count To source.Count - 1
				Dim region As New ColScrollRegion(Me)
				Me.AddRegion(region)
			Next j
		End If

		Dim ii As Integer

		For ii = 0 To Me.Count - 1

			' Counts now match, so source(ii) is always in range.
			Me(ii).CopyStateFrom(source(ii))

		Next ii

	End Sub
#End Region

#End Region

	''' <summary>
	''' Typed overload that forwards to the untyped base CopyTo.
	''' </summary>
	Public Overloads Sub CopyTo(array As ColScrollRegion(), index As Integer)
		MyBase.CopyTo(CType(array, Array), index)
	End Sub

#Region " ColScrollRegionEnumerator "
	Public Class ColScrollRegionEnumerator
		Inherits DisposableObjectEnumeratorBase

		Public Sub New(colScrollRegions As ColScrollRegionsCollection)
			MyBase.New(colScrollRegions)
		End Sub

		Public ReadOnly Property Current() As ColScrollRegion
			Get
				Return DirectCast(DirectCast(Me, IEnumerator).Current, ColScrollRegion)
			End Get
		End Property

	End Class
#End Region

End Class
#End Region

#Region " ColSplitBoxUIElement "
''' <summary>
''' Split box element that creates a new column region when dragged.
''' </summary>
Public Class ColSplitBoxUIElement
	Inherits SplitterUIElement

	Private m_colScrollRegions As ColScrollRegionsCollection

	Public Sub New(parent As UIElement, colScrollRegions As ColScrollRegionsCollection)
		MyBase.New(parent, True)

		Me.m_colScrollRegions = colScrollRegions
	End Sub

	Public Overrides ReadOnly Property BorderSides() As Border3DSide
		Get

			' Draws a border on every side and the middle.
			Return Border3DSide.Left Or Border3DSide.Right Or _
				Border3DSide.Top Or Border3DSide.Bottom Or _
				Border3DSide.Middle
		End Get
	End Property

	Public Overrides Sub ApplyAdjustment(delta As Point)
		' Splits only once the horizontal drag exceeds the box's own width; the delta is offset by
		' the box's top-left corner to give the point passed to SplitAt.
		If delta.X > Me.Rect.Width Then
			delta.Offset(Me.Rect.Left, Me.Rect.Top)
			Me.m_colScrollRegions.SplitAt(delta)
		End If
	End Sub

	Protected Overrides Function OnMouseDown(e As MouseEventArgs, adjustableArea As Boolean, ByRef captureMouseForElement As UIElement) As Boolean
		Dim ret As Boolean = MyBase.OnMouseDown(e, adjustableArea, captureMouseForElement)

		' The mouse-down handling ends any in-progress cell edit before the split begins.
		If Me.m_colScrollRegions IsNot Nothing AndAlso Not Me.m_colScrollRegions.Layout.ActiveCell Is Nothing Then
			Me.m_colScrollRegions.Layout.ActiveCell.ExitEditMode()
		End If

		Return ret
	End Function

End Class
#End Region

#Region " ColSplitterBarUIElement "
''' <summary>
''' Splitter bar between a column region and the one after it; drags resize regions through
''' ResizeRegion.
''' </summary>
Public Class ColSplitterBarUIElement
	Inherits SplitterUIElement

	Private m_colScrollRegion As ColScrollRegion

	Friend Sub New(parent As UIElement)
		MyBase.New(parent, True)
	End Sub

	Public Sub New(parent As UIElement, scrollRegion As ColScrollRegion)
		Me.New(parent)

		Me.SetRegion(scrollRegion)
	End Sub

	''' <summary>
	''' Also sets PrimaryContext, so the element's context resolves to this region.
	''' </summary>
	Friend Sub SetRegion(scrollRegion As ColScrollRegion)
		Me.m_colScrollRegion = scrollRegion

		MyBase.PrimaryContext = scrollRegion
	End Sub

	Public ReadOnly Property ColScrollRegion() As ColScrollRegion
		Get
			Return Me.m_colScrollRegion
		End Get
	End Property

	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			Return Me.ColScrollRegion.Layout.BorderStyleSplitter
		End Get
	End Property

	''' <summary>
	''' Adjustment is refused when this region and the next are both Fixed. Otherwise it is allowed
	''' only when a Synchronized region exists after this one and another exists at or before it.
	''' </summary>
	Public Overrides Function SupportsLeftRightAdjustmentsFromPoint(point As Point) As Boolean

		Dim count As Integer = Me.ColScrollRegion.Layout.ColScrollRegions.Count
		Dim index As Integer = Me.ColScrollRegion.Index

		If Me.ColScrollRegion.SizingMode = SizingMode.Fixed AndAlso Me.ColScrollRegion.Layout.ColScrollRegions(index + 1).SizingMode = SizingMode.Fixed Then
			Return False
		End If

		Dim i As Integer

		For i = index + 1 To count - 1
			If Me.ColScrollRegion.Layout.ColScrollRegions(i).SizingMode = SizingMode.Synchronized Then
				For j As Integer = index To 0 Step -1
					If Me.ColScrollRegion.Layout.ColScrollRegions(j).SizingMode = SizingMode.Synchronized Then
						Return True
					End If
				Next j
			End If
		Next i

		Return False
	End Function

	Public Overrides Sub ApplyAdjustment(delta As Point)
		If delta.X <> 0 Then

			' For a Fixed region, the drag resizes this region and each one before it, down to and
			' including the first Synchronized region found.
			If Me.ColScrollRegion.SizingMode = SizingMode.Fixed Then
				Dim i As Integer
				For i = Me.ColScrollRegion.Index To 0 Step -1
					If Me.ColScrollRegion.Layout.ColScrollRegions(i).SizingMode = SizingMode.Synchronized Then
						Me.ColScrollRegion.Layout.ColScrollRegions.ResizeRegion(Me.ColScrollRegion.Layout.ColScrollRegions(i), delta.X)

						Exit For
					End If
					Me.ColScrollRegion.Layout.ColScrollRegions.ResizeRegion(Me.ColScrollRegion.Layout.ColScrollRegions(i), delta.X)
				Next i

			Else
				Me.ColScrollRegion.Layout.ColScrollRegions.ResizeRegion(Me.ColScrollRegion, delta.X)
			End If

			Dim j As Integer
			' The drag then also resizes each following region up to, but not including, the first
			' Synchronized one.
			For j = Me.ColScrollRegion.Index + 1 To Me.ColScrollRegion.Layout.ColScrollRegions.Count - 1
				If Me.ColScrollRegion.Layout.ColScrollRegions(j).SizingMode = SizingMode.Synchronized Then
					Exit For
				End If
				Me.ColScrollRegion.Layout.ColScrollRegions.ResizeRegion(Me.ColScrollRegion.Layout.ColScrollRegions(j), delta.X)
			Next j
		End If
	End Sub

	Protected Overrides Function OnMouseDown(e As MouseEventArgs, adjustableArea As Boolean, ByRef captureMouseForElement As UIElement) As Boolean
		Dim ret As Boolean = MyBase.OnMouseDown(e, adjustableArea, captureMouseForElement)

		' Ends any active cell edit once the base class has handled the mouse-down.
		If Not Me.ColScrollRegion Is Nothing AndAlso Not Me.ColScrollRegion.Layout.ActiveCell Is Nothing Then
			Me.ColScrollRegion.Layout.ActiveCell.ExitEditMode()
		End If

		Return ret
	End Function

End Class
#End Region
