#Region "Imports"

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Drawing

Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization

#End Region

#Region "RowScrollRegionsCollection"

''' <summary>
''' Represents a collection of <see cref="RowScrollRegion">RowScrollRegion</see> objects.
''' </summary>
<Serializable()>
Public NotInheritable Class RowScrollRegionsCollection
	Inherits ScrollRegionsCollectionBase
	Implements System.Runtime.Serialization.ISerializable

#Region "Fields"

	Private m_bMetricsDirty As Boolean
	Private m_bInitializingMetrics As Boolean

	' capacity only retained for deserialization compatibility
	Private capacity As Int32

#End Region 'Fields

#Region "RowScrollRegionsCollection Constructor"

	Public Sub New(layout As UltraGridLayout)
		MyBase.New(layout)
	End Sub

#End Region 'RowScrollRegionsCollection Constructor

#Region "Add Method"

	''' <summary>
	''' Hidden.
	''' </summary>
	''' <param name="obj">A RowScrollRegion</param>
	<EditorBrowsableAttribute(EditorBrowsableState.Never), Browsable(False)>
	Public Function Add(obj As Object) As Integer
		If obj Is Nothing Then
			Throw New ArgumentNullException()
		End If

		If Not (TypeOf obj Is RowScrollRegion) Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_254"))
		End If

		' A region that already belongs to a collection cannot be added again.
		If DirectCast(obj, RowScrollRegion).Collection IsNot Nothing Then
			Throw New NotSupportedException()
		End If

		' The layout must be set before the region is wired up and stored.
		DirectCast(obj, RowScrollRegion).InitLayout(Me)

		Return AddHelper(DirectCast(obj, RowScrollRegion))
	End Function

#End Region 'Add Method

	''' <summary>
	''' Indicates whether or not this collection is read only.
	''' </summary>
	''' <value>Returns True.</value>
	Public Overrides ReadOnly Property IsReadOnly() As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>
	''' Gets the <see cref="RowScrollRegion">RowScrollRegion</see> with the specifed index.
	''' </summary>
	Default Public ReadOnly Property Item(index As Int32) As _
	 RowScrollRegion
		Get
			Return DirectCast(Me.List(index), RowScrollRegion)
		End Get
	End Property

#Region "GetObjectData Method"

	''' <summary>
	''' ISerializable interface member.
	''' Exposed to implement ISerializable interface. Not intended to be called
	''' by user code.
	''' </summary>
	Private Sub ISerializable_GetObjectData(info As SerializationInfo, context As StreamingContext) Implements _
	 ISerializable.GetObjectData

		' Fixed assembly name written into the stream, so readers resolve the type under this
		' name and not the name of whatever assembly does the writing.
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		Utils.SerializeProperty(info, "Count", Me.Count)

		For i As Integer = 0 To Me.Count - 1
			Dim subObj As SubObjectBase = Me.Item(i)

			' Regions are keyed by their index. The deserializing constructor ignores these
			' names and takes regions in stream order by entry type.
			Utils.SerializeProperty(info, i.ToString(), subObj)
		Next

		MyBase.SerializeTag(info)

	End Sub 'ISerializable_GetObjectData

#End Region 'GetObjectData Method

#Region "SynchronizeWith"

	''' <summary>
	''' Makes this collection a copy of source. Surplus regions are disposed and removed from
	''' the end; missing ones are appended; then every slot copies the source region at the same
	''' index.
	''' </summary>
	Friend Sub SynchronizeWith(source As RowScrollRegionsCollection, flags As PropertyCategories)
		' Source may have custom data. Get it first
		If source.ShouldSerializeTag() Then
			Me.tagValue = source.Tag
		End If

		' make sure we have the same number of elements
		'
		Dim delta As Int32 = Me.Count - source.Count

		Dim i As Int32

		' Let's remove stuff if necessary
		'
		If delta > 0 Then
			' Example: 5 here and 3 in source removes indices 4 then 3. Going downward keeps
			' the remaining indices valid while removing.
			For i = Me.Count To source.Count + 1 Step -1
				DirectCast(Me(i - 1), SubObjectBase).Dispose()
				MyBase.InternalRemove(i - 1)
			Next
		End If

		' Let's add stuff if necessary
		'
		If delta < 0 Then
			' Example: 1 here and 3 in source appends 2 regions before the copy loop.
			For i = Me.Count To source.Count - 1
				Dim ti As New RowScrollRegion(Me)

				Me.AddHelper(ti)
			Next
		End If

		' Time to copy!
		'
		For i = 0 To Me.Count - 1
			Me(i).Copy(source(i))
		Next i
	End Sub 'SynchronizeWith

#End Region 'SynchronizeWith

	Friend Function Clone() As RowScrollRegionsCollection
		Dim ret As New RowScrollRegionsCollection(Me.Layout)

		Dim i As Int32, ti As RowScrollRegion

		' Time to copy!
		For i = 0 To Me.Count - 1
			ti = New RowScrollRegion(ret)
			ti.Copy(Me(i))

			ret.AddHelper(ti)
		Next i
		Return ret
	End Function

#Region "AddHelper Method"

	Private Function AddHelper(regionScroll As RowScrollRegion) As Int32
		' Every stored region forwards its property changes to this collection. Code that
		' removes a region must also remove this handler.
		AddHandler regionScroll.SubObjectPropChanged, Me.SubObjectPropChangeHandler

		Dim index As Int32 = MyBase.InternalAdd(regionScroll)
		Return index
	End Function

#End Region 'AddHelper Method

#Region "ClearRegions Method"

	''' <summary>
	''' Clears the collection
	''' </summary>
	Friend Sub ClearRegions()
		Dim scrollRegion As RowScrollRegion
		Dim e As RowScrollRegionsCollection.RowScrollRegionEnumerator

		e = Me.GetEnumerator()

		Do While e.MoveNext()
			scrollRegion = e.Current

			' Unhook before disposing so a disposing region raises nothing into this
			' collection.
			RemoveHandler scrollRegion.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			scrollRegion.Dispose()
		Loop

		MyBase.InternalClear()
		' Forces the next InitializeMetrics call to run again after the regions change.
		Me.m_bMetricsDirty = True

	End Sub 'ClearRegions

#End Region 'ClearRegions Method

#Region "Constructors"

#Region "Private ISerializable implementation"

	''' <summary>
	''' (Private) constructor used by ISerializable implementation
	''' </summary>
	Private Sub New(info As SerializationInfo, _
	 context As StreamingContext)

		' Entries of type RowScrollRegion are appended in the order they are met. Regions
		' added here have no layout and no change handler until SetLayout runs.
		For Each entry As SerializationEntry In info

			If entry.ObjectType Is GetType(RowScrollRegion) Then

				Dim obj As RowScrollRegion = DirectCast(Utils.DeserializeProperty(entry, GetType(RowScrollRegion), Nothing), RowScrollRegion)

				' Make sure the item isn't Nothing before adding it to the list
				'
				If Not (obj Is Nothing) Then

					MyBase.InternalAdd(obj)

				End If

			Else

				Select Case entry.Name

					Case "Count"
						' Count is used only to presize the list through InitialCapacity. The
						' region count comes from the entries actually read.
						Me.capacity = Math.Max( _
						 Me.capacity, _
						 DirectCast(Utils.DeserializeProperty(entry, GetType(Int32), Me.capacity), Int32))

					Case "Tag"
						MyBase.DeserializeTag(entry)

				End Select

			End If

		Next

	End Sub 'ISerializable constructor

	''' <summary>
	''' Initialize the Layout for all of the RowScrollRegions
	''' </summary>
	Friend Sub SetLayout(layout As UltraGridLayout)
		'Set the layout Property
		Me.Layout = layout

		'Now go initialize the layout of each RowScrollRegion in the collection
		For i As Int32 = 0 To Me.Count - 1
			' Regions restored from a stream get their layout and change handler only here.
			Me(i).InitLayout(Me)

			AddHandler Me(i).SubObjectPropChanged, Me.SubObjectPropChangeHandler
		Next
	End Sub

#End Region 'Private ISerializable implementation

#End Region ' Constructors

#Region "Overrides"

#Region "(Protected) InitialCapacity"

	Protected Overrides ReadOnly Property InitialCapacity() As Int32
		Get
			Return Me.capacity
		End Get
	End Property

#End Region '(Protected) InitialCapacity

#Region "(Protected) Dispose"

	''' <summary>
	''' Clean up any objects in this collection
	''' </summary>
	Protected Overrides Sub OnDispose()
		Me.ClearRegions()

	End Sub 'OnDispose

#End Region '(Protected) Dispose

#End Region 'Overrides

#Region "AreCardsInView Property"

	Friend ReadOnly Property AreCardsInView() As Boolean
		Get
			Dim nonSynch As Boolean = False
			Dim bnd As Integer = 0

			Dim lg As UltraGridLayout = Me.Layout
			Dim b As UltraGridBand
			Do While bnd < lg.Bands.Count
				b = lg.Bands(bnd)
				' Regions are asked about cards only when some visible band uses card view.
				If Not b.HiddenResolved AndAlso b.CardView Then
					nonSynch = True
					Exit Do
				End If
				bnd += 1
			Loop
			If nonSynch Then
				' If one row scroll region says that cards are in view then return true.
				For i As Integer = 0 To Me.Count - 1
					If Me(i)._CardsInViewHelper(False) Then
						Return True
					End If
				Next
			End If
			Return False
		End Get
	End Property

#End Region 'AreCardsInView Property

#Region "IsSplitBoxVisible Property"

	'''<summary>
	'''Visibility Property denoting if the splitter bar UIElement should be visible 
	'''</summary>
	Public ReadOnly Property IsSplitBoxVisible() As Boolean
		Get
			' Don't allow splitting beyond maximum number of row scroll regions.
			Return Me.Count < Me.Layout.MaxRowScrollRegions
		End Get
	End Property 'IsSplitBoxVisible

#End Region 'IsSplitBoxVisible Property

#Region "AnyRegionAccepts Method"

	''' <summary>
	''' Returns True if any region in the collection accepts the check.
	''' </summary>
	Friend Overrides Function AnyRegionAccepts(triggeringChildElementsCheck As Boolean) As Boolean
		For i As Integer = 0 To Me.Count - 1
			Dim region As RowScrollRegion = Me(i)
			If Not region Is Nothing AndAlso region.Accepts(triggeringChildElementsCheck) Then
				Return True
			End If
		Next i

		Return False
	End Function

#End Region 'AnyRegionAccepts Method

#Region "SplitAt Method"

	''' <summary>
	''' Splits the scroll region that contains the specified point.
	''' </summary>
	''' <param name="point">point</param>
	Friend Sub SplitAt(point As Point)
		Dim splitterBarWidth As Integer = Me.Layout.SplitterBarWidth

		For Each rowScroll As RowScrollRegion In Me
			' make sure the point is within the ScrollRegion

			If point.Y > rowScroll.Origin + splitterBarWidth AndAlso point.Y < rowScroll.Origin + rowScroll.Extent - splitterBarWidth Then
				Try
					' The split offset is relative to the region's top. Exceptions from Split
					' are swallowed, and only the first region containing the point is split.
					rowScroll.Split(point.Y - rowScroll.Origin)
				Catch
				End Try
				Exit For
			End If
		Next
	End Sub 'SplitAt

#End Region 'SplitAt Method

#Region "ResizeRegion Method"

	Friend Sub ResizeRegion(rowScroll As RowScrollRegion, delta As Int32)
		Dim splitterBarWidth As Integer = Me.Layout.SplitterBarWidth
		Dim point As Int32 = rowScroll.Extent + delta
		Dim buddyPoint As Int32 = rowScroll.Origin + point

		' With inverted False this is the nearest visible region after rowScroll in list
		' order, which is the region below it.
		Dim buddy As RowScrollRegion = Me.GetPreviousVisibleRegion(rowScroll, False)
		Dim removedRegion As RowScrollRegion = Nothing
		Dim sizedRegion As RowScrollRegion = Nothing

		' An extent under 2 counts as collapsed. Example: extent 100 and delta -99 gives 1, so
		' rowScroll is removed and its neighbour takes the space.
		If point < 2 Then
			' The sizing region was collapsed, so remove it.
			removedRegion = rowScroll
			sizedRegion = buddy
		ElseIf buddy IsNot Nothing AndAlso buddyPoint >= buddy.Origin + buddy.Extent - splitterBarWidth Then
			' The buddy was collapsed.
			If SizingMode.Fixed = buddy.SizingMode Then
				removedRegion = rowScroll
			Else
				removedRegion = buddy
				sizedRegion = rowScroll
			End If
		Else
			sizedRegion = rowScroll
		End If

		If removedRegion IsNot Nothing Then
			' The remaining region takes the origin of the upper one and the
			' extent of both including the splitter bar.
			Dim newOrigin As Int32 = removedRegion.Origin
			If sizedRegion IsNot Nothing AndAlso sizedRegion.Origin < newOrigin Then
				newOrigin = sizedRegion.Origin
			End If

			If sizedRegion IsNot Nothing Then
				' The merged extent covers both regions and the bar between them. Example: 100
				' + 50 + 3 = 153.
				point = sizedRegion.Extent + removedRegion.Extent + splitterBarWidth
			End If

			Me.Remove(removedRegion)

			' If the region is still in the list, the removal did not happen, so the survivor
			' keeps its old size.
			Dim index As Int32 = Me.IndexOf(removedRegion)
			If index >= 0 Then
				Return
			End If

			If sizedRegion IsNot Nothing Then
				sizedRegion.SetOriginAndExtent(newOrigin, point)
			End If

			Me.Layout.UpdateGridRect()

			Return
		End If

		If sizedRegion IsNot Nothing Then
			Me.ResizeRegionPair(sizedRegion, point)
		End If
	End Sub 'ResizeRegion

#End Region 'ResizeRegion Method

#Region "MetricsDirty property"

	Friend ReadOnly Property MetricsDirty() As Boolean
		Get
			Return m_bMetricsDirty
		End Get
	End Property

#End Region ' MetricsDirty property 

#Region "InitializingMetrics property"

	Friend ReadOnly Property InitializingMetrics() As Boolean
		Get
			Return m_bInitializingMetrics
		End Get
	End Property

#End Region ' InitializingMetrics property 

#Region "InitializeMetrics Method"

	''' <summary>
	''' Makes sure the initial origin and extent of all regions are set.
	''' </summary>
	Friend Sub InitializeMetrics()
		If Not Me.m_bMetricsDirty Then
			Return
		End If

		' Cleared before the loop, so a nested call made while regions initialize returns at
		' once.
		Me.m_bMetricsDirty = False

		Me.m_bInitializingMetrics = True

		Try
			For i As Int32 = 0 To Me.Count - 1

				' Tell the scroll region to init its metrics. We do this
				' because the object model allows you to add Region
				' objects to this collection and then set properties on
				' them before adding the collection to a grid.
				' In these cases we need to finish initializing the
				' regions
				'                
				Me(i).InitMetricsIfNeeded()

			Next i

		Finally

			' Reset in Finally so the flag does not stay set if a region throws.
			Me.m_bInitializingMetrics = False
		End Try

		' Sometimes this method will get called after a row has been
		' deleted. So make sure there is an active cell in edit mode
		' before sending it a message.
		'
		If Not Me.Layout.ActiveCell Is Nothing AndAlso Me.Layout.ActiveCell.IsInEditMode Then
			' Errors from leaving edit mode are swallowed. The cell may belong to a row that
			' was just deleted.
			Try
				If Not Me.Layout.ActiveCell Is Nothing Then
					Me.Layout.ActiveCell.LeaveEditMode()
				End If
			Catch
			End Try
		End If

	End Sub 'InitializeMetrics

#End Region ' InitializeMetrics Method

#Region "RefreshRegions Method"

	Friend Overrides Sub RefreshRegions()
		Dim c As Int32 = 0

		Do While c < Me.Count
			Me(c).RefreshRegions()
			c += 1
		Loop
	End Sub 'RefreshRegions

#End Region ' RefreshRegions Method

#Region "OnSubObjectPropChanged Method"

	Protected Overrides Sub OnSubObjectPropChanged(propChange As PropChangeInfo)
		MyBase.NotifyPropChange(PropertyIds.RowScrollRegion, propChange)

		If TypeOf propChange.PropId Is PropertyIds Then
			Select Case DirectCast(propChange.PropId, PropertyIds)
				' Only these changes alter how many regions show or how space is shared, so
				' only these force a full layout refresh. All changes are still forwarded.
				Case PropertyIds.Hidden, PropertyIds.Remove, PropertyIds.Scrollbar
					Me.Layout.RefreshLayout()

			End Select
		End If
	End Sub 'OnSubObjectPropChanged

#End Region ' OnSubObjectPropChanged Method

#Region "EnsureRegion Method"

	Friend Overrides Sub EnsureRegion()

		'If no scroll regions exist then add one
		'
		If Me.Count < 1 Then
			Dim ti As New RowScrollRegion(Me)

			' Added straight to the list, so the handler is attached here by hand.
			Me.List.Add(ti)

			AddHandler ti.SubObjectPropChanged, Me.SubObjectPropChangeHandler

		End If

	End Sub 'EnsureRegion

#End Region 'EnsureRegion Method

#Region "GetPreviousVisibleRegion Method"

	Friend Function GetPreviousVisibleRegion(region As RowScrollRegion, inverted As Boolean) As RowScrollRegion

		If Me.Count < 1 Then
			Return Nothing
		End If

		Dim result As RowScrollRegion = Nothing

		Dim i As Int32 = Me.Count - 1
		Do While i >= 0

			If region Is Me(i) Then
				' Walking from the end, result at the match is the nearest visible region
				' after region. With inverted True and none after, the walk goes on to index 0
				' and returns the lowest-index visible region, which can be region itself.
				If Not (result Is Nothing) OrElse Not inverted Then
					Return result
				End If
			End If

			If Me(i).Hidden = False Then
				result = Me(i)
			End If
			i -= 1
		Loop

		Return result
	End Function 'GetPreviousVisibleRegion

#End Region ' GetPreviousVisibleRegion Method

#Region "GetNextVisibleRegion Method"

	Friend Function GetNextVisibleRegion(region As RowScrollRegion, inverted As Boolean) As RowScrollRegion

		If Me.Count <= 0 Then
			Return Nothing
		End If

		Dim result As RowScrollRegion = Nothing

		For i As Int32 = 0 To Me.Count - 1

			If region Is Me(i) Then
				' Walking from the start, result at the match is the nearest visible region
				' before region. With inverted True and none before, it returns the last
				' visible region in the list, which can be region itself.
				If Not (result Is Nothing) OrElse Not inverted Then
					Return result
				End If
			End If

			If Me(i).Hidden = False Then
				result = Me(i)
			End If
		Next
		Return result
	End Function 'GetNextVisibleRegion

#End Region 'GetNextVisibleRegion Method

#Region "ResizeRegionPair Method"

	''' <summary>
	''' Sizes the scroll region to the specified extent and adjusts the previous visible region.
	''' </summary>
	''' <param name="rowScroll"></param>
	''' <param name="extent"></param>
	Friend Sub ResizeRegionPair(rowScroll As RowScrollRegion, extent As Int32)

		' Check for the disabling of sizing while a row scroll region
		' is being sized or split
		'
		Dim grid As UltraGrid = TryCast(Me.Layout.Grid, UltraGrid)

		If Not grid Is Nothing Then
			' Resizing is refused while a size or split event is being handled, which stops a
			' handler from starting a nested resize.
			If grid.EventManager.InProgress(GridEventIds.BeforeRowRegionSize) OrElse _
			 grid.EventManager.InProgress(GridEventIds.BeforeRowRegionSplit) Then
				Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_256"))
			End If
		End If

		' This is the region below rowScroll. It gives up or gains exactly what rowScroll
		' gains or gives up.
		Dim sizingRowScroll As RowScrollRegion = Me.GetPreviousVisibleRegion(rowScroll, False)

		If sizingRowScroll Is Nothing Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_61"))
		End If

		Dim r1PrevOrigin As Int32 = rowScroll.Origin
		Dim r1PrevExtent As Int32 = rowScroll.Extent
		Dim r2PrevOrigin As Int32 = sizingRowScroll.Origin
		Dim r2PrevExtent As Int32 = sizingRowScroll.Extent

		If extent < 0 Then
			Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_256"))
		End If

		' The neighbour keeps at least a horizontal scrollbar's height. Example: 100 + 50 - 17
		' = 133, so a request for 140 becomes 133 and the neighbour moves down 33 to extent
		' 17.
		Dim maxSize As Int32 = r1PrevExtent + r2PrevExtent - System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight

		' No clamp applies when the two regions together are no taller than a scrollbar.
		If extent > maxSize AndAlso maxSize > 0 Then
			extent = maxSize
		End If

		If extent < 0 Then
			extent = 0
		End If

		Dim change As Int32 = extent - r1PrevExtent

		' Sizes are applied before the event fires so handlers see the proposed layout. Cancel
		' restores both regions exactly.
		rowScroll.SetOriginAndExtent(r1PrevOrigin, extent)
		sizingRowScroll.SetOriginAndExtent(r2PrevOrigin + change, r2PrevExtent - change)

		' Check for cancelation of the operation
		'
		If Not grid Is Nothing Then

			Dim e As New BeforeRowRegionSizeEventArgs(rowScroll, sizingRowScroll)

			grid.FireEvent(GridEventIds.BeforeRowRegionSize, e)

			If e.Cancel Then
				rowScroll.SetOriginAndExtent(r1PrevOrigin, r1PrevExtent)
				sizingRowScroll.SetOriginAndExtent(r2PrevOrigin, r2PrevExtent)
			End If
		End If

		Me.Layout.RefreshLayout()

		rowScroll.SetMetricsDirty(True)
		sizingRowScroll.SetMetricsDirty(True)
		m_bMetricsDirty = True
	End Sub 'ResizeRegionPair

#End Region ' ResizeRegionPair Method

#Region "Reset Method"

	''' <summary>
	''' Resets the collection to its default state. For the <b>RowScrollRegionsCollection</b> this method
	''' will remove all regions except the first one.
	''' </summary>
	Public Overrides Sub Reset()
		MyBase.Reset()

		' Removes from the end down to index 1, so the first region always survives and the
		' indices still to visit stay valid.
		For i As Integer = Me.List.Count - 1 To 1 Step -1
			Dim rowScrollRegion As RowScrollRegion = DirectCast(Me.List(i), RowScrollRegion)
			RemoveHandler rowScrollRegion.SubObjectPropChanged, Me.SubObjectPropChangeHandler

			rowScrollRegion.Dispose()
			MyBase.InternalRemove(rowScrollRegion)
		Next
		Me.m_bMetricsDirty = True
		MyBase.NotifyPropChange(PropertyIds.Remove)
	End Sub

#End Region 'Reset Method

#Region "DefaultActiveRegion Property"

	''' <summary>
	''' Returns the default region to make active
	''' </summary>
	Friend ReadOnly Property DefaultActiveRegion() As RowScrollRegion
		Get
			Dim i As Int32 = 0

			If Me.Count < 1 Then
				Return Nothing
			End If

			Dim scrollRegion As RowScrollRegion

			Dim i_max As Int32 = Me.Count - 1

			For i = 0 To i_max
				scrollRegion = Me(i)

				' The first visible region, or Nothing when every region is hidden.
				If scrollRegion.Hidden = False Then
					Return scrollRegion
				End If
			Next

			Return Nothing
		End Get
	End Property 'DefaultActiveRegion

#End Region 'DefaultActiveRegion Property

#Region "ScrollToRow Method"

	Friend Sub ScrollToRow(item As UltraGridRow)
		For i As Int32 = 0 To Me.Count - 1
			If Me(i).FirstRow Is item Then
				Me(i).RefreshFirstVisibleRow(True, True)
			End If
		Next i
	End Sub 'ScrollToRow

#End Region ' ScrollToRow Method

#Region "UpdateRegionsForRows Method"

	Friend Sub UpdateRegionsForRows(rowsColl As RowsCollection)
		Dim rowScrollRegion As RowScrollRegion
		Dim row As UltraGridRow

		For i As Int32 = 0 To Me.Count - 1
			rowScrollRegion = Me(i)
			row = rowScrollRegion.FirstRow

			' Go up each parent row (if any) and see if our parent
			' collection is found. If it is invalidate that collection
			'
			Do While Not (row Is Nothing)
				' A region is refreshed when its first row lies anywhere below rowsColl, not
				' only when it is a direct member.
				If row.ParentCollection Is rowsColl Then
					rowScrollRegion.InvalidateRowScrollRegionRows(rowsColl.GetFirstVisibleRow())
					Exit Do
				End If
				row = row.ParentRow
			Loop
		Next
	End Sub 'UpdateRegionsForRows

#End Region ' UpdateRegionsForRows Method

#Region "ResetRegions Method"

	Friend Sub ResetAllRegions()
		Me.ResetRegions(False)
	End Sub 'ResetAllRegions

	Friend Sub ResetRegions(force As Boolean)
		For i As Int32 = 0 To Me.Count - 1
			Me(i).RefreshFirstVisibleRow(True, force)
		Next i
	End Sub 'ResetRegions

	Friend Sub MarkRegionsDirty()
		For i As Int32 = 0 To Me.Count - 1
			Me(i).SetMetricsDirty(True)
		Next i
	End Sub 'MarkRegionsDirty

#End Region ' ResetRegions Method

#Region "GetEnumerator Method"

	Public Function [GetEnumerator]() As RowScrollRegionsCollection.RowScrollRegionEnumerator
		Return New RowScrollRegionsCollection.RowScrollRegionEnumerator(Me)
	End Function

#End Region 'GetEnumerator Method

#Region "CopyTo Method"

	Public Overloads Sub CopyTo(array As RowScrollRegion(), index As Int32)
		MyBase.CopyTo(DirectCast(array, System.Array), index)
	End Sub 'CopyTo 

#End Region 'CopyTo Method

#Region "RowScrollRegionEnumerator Class"

	''' <summary>
	''' Enumerator for a <see cref="RowScrollRegion">RowScrollRegions</see> collection.
	''' </summary>
	Public Class RowScrollRegionEnumerator
		Inherits DisposableObjectEnumeratorBase

		Public Sub New(rowScrollRegions As RowScrollRegionsCollection)
			MyBase.New(rowScrollRegions)
		End Sub 'New 

		Public Shadows ReadOnly Property Current() As RowScrollRegion
			Get
				Return DirectCast(MyBase.Current, RowScrollRegion)
			End Get
		End Property 'Current 

	End Class 'RowScrollRegionEnumerator 

#End Region 'RowScrollRegionEnumerator Class

End Class 'RowScrollRegionsCollection 

#End Region 'RowScrollRegionsCollection 
