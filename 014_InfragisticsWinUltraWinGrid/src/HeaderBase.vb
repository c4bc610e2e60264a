' Holds the shared state and geometry of grid headers: caption, appearance, enabled flag, visible
' position, exclusive column scroll region, origin and first/last-in-group flags, with copy, reset
' and serialization support for each persisted setting. Derived headers supply extent, height,
' hidden state and column navigation through the abstract and overridable members. The base turns
' these into rectangles by taking an origin chosen per ColumnPlacement and shrinking it through
' ApplyPositionStages, one inset per stage. Setters raise NotifyPropChange, and appearance
' sub-object changes come back through OnSubObjectPropChanged. The class is also the
' IValueListOwner of the grid's swap dropdown: ShowSwapDropDown activates and drops the list, and
' OnSelectionChangeCommitted passes the chosen header to OnSwapTargetSelected before deactivating
' the list.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports Infragistics.Shared
Imports Infragistics.Win

''' <summary>
''' Abstract base class for Band Headers (BandHeader and ColumnHeader)
''' </summary>
<TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public MustInherit Class HeaderBase
	Inherits GridItemBase
	Implements IValueListOwner

	''' <summary>
	''' Hidden headers get a zero origin from OverallOrigin and a zero offset from
	''' GetScrollOriginOffset, and GetHeadersInRange skips them.
	''' </summary>
	Friend MustOverride ReadOnly Property Hidden() As Boolean

	Friend MustOverride Function HitTestHeader( _
		ByVal target As DropTargetItem, _
		ByVal point As Point _
		) As Boolean

	''' <summary>
	''' Caption falls back to this value whenever no non-empty caption is stored, and
	''' ShouldSerializeCaption compares against it, so a caption equal to the default is not
	''' persisted.
	''' </summary>
	Friend MustOverride ReadOnly Property DefaultHeaderCaption() As String

	' This property is not the same as Width, which excludes pre-row area and row selector.
	Friend MustOverride ReadOnly Property Extent() As Integer

	''' <summary>
	''' The height, in pixels, of the header.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public MustOverride ReadOnly Property Height() As Integer

	''' <summary>
	''' GetHeightInternal calls this with False.
	''' </summary>
	Friend MustOverride Function ComputeHeight( _
		ByVal asTallAsWide As Boolean _
		) As Integer

	''' <summary>
	''' Offset of the header inside the band, without the band's row-selector origin; written only
	''' through SetOrigin, and OverallOrigin and GetScrollOriginOffset add further origins to it.
	''' </summary>
	Private originValue As Integer = 0

	''' <summary>
	''' When True, the pre-row area and row selector belong to this header: OverallExtent adds the
	''' pre-row area, RowSelectorExtent returns the band's value, and the AdjustFor methods inset
	''' past them.
	''' </summary>
	Private firstItemInGroup As Boolean = False

	''' <summary>
	''' When True, AdjustForBorder also takes the right border off the rectangle.
	''' </summary>
	Private lastItemInGroup As Boolean = False

	''' <summary>
	''' Nothing or an empty string both mean that DefaultHeaderCaption is shown.
	''' </summary>
	Private captionValue As String = Nothing

	''' <summary>
	''' Created lazily by the Appearance getter or setter, which also wire its SubObjectPropChanged
	''' event; OnDispose unwires it and clears the field.
	''' </summary>
	Private appHolder As AppearanceHolder = Nothing

	''' <summary>
	''' IsDisabled returns the inverse; the default True is not serialized.
	''' </summary>
	Private enabledValue As Boolean = True

	''' <summary>
	''' Stored region; the public getter hides it while the band is in card view or the layout
	''' auto-fits columns, but the field keeps its value.
	''' </summary>
	Private exclusiveColScrollRegionValue As ColScrollRegion = Nothing

	''' <summary>
	''' Written only by SetPositionLocked among the members shown here.
	''' </summary>
	Private positionLocked As Boolean = False

	''' <summary>
	'''	Represents the visible position of the header
	''' </summary>
	Protected visiblePos As Integer = 0

	''' <summary>
	''' Friend, so headers can only be constructed inside this assembly.
	''' </summary>
	Friend Sub New()
	End Sub

	Friend Overridable Sub Resize()
	End Sub

	Friend Overridable Sub Resize2(ByRef runningOrigin As Integer, ByRef runningWidth As Integer)
	End Sub

	Friend Overridable Function GetColSpan(ByVal column As UltraGridColumn) As Integer
		Return -1
	End Function

	Friend Overridable Function GetExclusiveSpan(ByVal csr As ColScrollRegion) As Integer
		Return 0
	End Function

	Friend Overridable Sub SetExtent(ByVal extent As Integer, ByVal fromUserAction As Boolean)
	End Sub

	''' <summary>
	''' The base imposes no limit: any extent from 0 up to Integer.MaxValue.
	''' </summary>
	Friend Overridable Sub GetResizeRange(ByRef minExtent As Integer, ByRef maxExtent As Integer)
		minExtent = 0
		maxExtent = Integer.MaxValue
	End Sub

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides ReadOnly Property IsTabStop() As Boolean
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' True when any persisted setting, including the inherited tag, differs from its default.
	''' </summary>
	Protected Friend Function ShouldSerialize() As Boolean
		Return Me.ShouldSerializeAppearance() OrElse _
				MyBase.ShouldSerializeTag() OrElse _
				Me.ShouldSerializeCaption() OrElse _
				Me.ShouldSerializeEnabled() OrElse _
				Me.ShouldSerializeVisiblePosition() OrElse _
				Me.ShouldSerializeExclusiveColScrollRegion()
	End Function

	''' <summary>
	''' Resets the property values of this object back to their default values.
	''' </summary>
	Public Sub Reset()
		' Visible position and tag are left as they are; the four resetters each raise their own
		' change notification under their own conditions.
		Me.ResetAppearance()
		Me.ResetCaption()
		Me.ResetEnabled()
		Me.ResetExclusiveColScrollRegion()
	End Sub

	''' <summary>
	''' Flags header position
	''' </summary>
	Friend Overridable Property FirstItem() As Boolean
		Get
			Return Me.firstItemInGroup
		End Get
		Set(ByVal Value As Boolean)
			Me.firstItemInGroup = Value
		End Set
	End Property

	Friend Sub CopyFrom(ByVal source As HeaderBase, ByVal categories As PropertyCategories)
		' Copies nothing unless categories includes Bands; a group header additionally needs both
		' bits of the mask 12 set. For example, with Bands and only one of those two bits, a group
		' header returns without copying.
		Dim copy As Boolean = Not ((categories And PropertyCategories.Bands) = 0)
		If copy AndAlso Me.IsGroup Then
			copy = 12 = (CInt(categories) And 12)
		End If
		If Not copy Then
			Return
		End If
		' Enabled is written to the field, so no change notification is raised for it.
		Me.enabledValue = source.enabledValue

		If Not source.appHolder Is Nothing Then
			' The holder is cloned so the two headers do not share one; a source without a holder
			' resets this header's appearance instead.
			Me.appHolder = source.appHolder.Clone()
		Else
			Me.ResetAppearance()
		End If

		' Goes through the setter, so a caption notification is always raised, and a Nothing or
		' empty source caption leaves this header showing its own default.
		Me.Caption = source.captionValue

		' The region is matched by index in this header's layout, since source may belong to
		' another layout; an index out of range, or a source without a region, leaves this
		' header's region unchanged.
		If Not source.exclusiveColScrollRegionValue Is Nothing AndAlso Not Me.Band.Layout.ColScrollRegions Is Nothing Then
			Dim scrollRegionIndex As Integer = source.exclusiveColScrollRegionValue.Index
			If scrollRegionIndex >= 0 AndAlso scrollRegionIndex < Me.Band.Layout.ColScrollRegions.Count Then
				Me.exclusiveColScrollRegionValue = Me.Band.Layout.ColScrollRegions(scrollRegionIndex)
			End If
		End If

		' Visible position and tag are copied only when the source would persist them; otherwise
		' this header keeps its own values.
		If source.ShouldSerializeVisiblePosition() Then
			Me.visiblePos = source.visiblePos
		End If

		If source.ShouldSerializeTag() Then
			Me.tagValue = source.Tag
		End If

	End Sub

	Friend Overridable Property LastItem() As Boolean
		Get
			Return Me.lastItemInGroup
		End Get
		Set(ByVal Value As Boolean)
			Me.lastItemInGroup = Value
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public ReadOnly Property Column() As UltraGridColumn
		Get
			Return Me.GetColumn()
		End Get
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
	Public Overridable ReadOnly Property [Group]() As UltraGridGroup
		Get
			' The base header belongs to no group.
			Return Nothing
		End Get
	End Property

	Friend Overridable Sub OnHeaderStateChanged()
	End Sub

	<Localizable(True), LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_HeaderBase_P_Caption")> _
	Public Property Caption() As String
		Get
			' An empty string counts as unset, so after setting Caption to String.Empty the getter
			' returns DefaultHeaderCaption.
			If Me.captionValue Is Nothing OrElse Me.captionValue.Length < 1 Then
				Return Me.DefaultHeaderCaption
			End If
			Return Me.captionValue
		End Get
		Set(ByVal value As String)
			' The value is stored as given, including Nothing, and the notification fires even
			' when the caption is unchanged.
			Me.captionValue = value
			MyBase.NotifyPropChange(PropertyIds.Caption, Nothing)
		End Set
	End Property

	Protected Overridable Function ShouldSerializeCaption() As Boolean
		If Me.captionValue Is Nothing OrElse Me.captionValue.Length < 1 Then
			Return False
		End If
		' A caption equal to the default is treated as unset: explicitly setting it to the default
		' text still yields False.
		Return Me.captionValue <> Me.DefaultHeaderCaption
	End Function

	Public Sub ResetCaption()
		' Setting Nothing clears the stored caption, so the getter falls back to
		' DefaultHeaderCaption.
		Me.Caption = Nothing
	End Sub

	Friend ReadOnly Property Origin() As Integer
		Get
			Return Me.originValue
		End Get
	End Property

	Friend Sub SetPositionLocked(ByVal locked As Boolean)
		Me.positionLocked = locked
	End Sub

	''' <summary>
	''' Sets the position of the header's origin
	''' </summary>
	Friend Overridable Sub SetOrigin(ByVal value As Integer)
		Me.originValue = value
	End Sub

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property Selected() As Boolean
		Get
			Return Me.selectedValue
		End Get
		Set(ByVal Value As Boolean)
			' With an UltraGrid present, selection is handed to SelectHeader and selectedValue is
			' not written here; the flag is stored directly, with a notification, only when there
			' is no grid.
			If Me.selectedValue <> Value Then
				Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)
				If Not grid Is Nothing Then
					' True unless this is a column header whose band provides a column selection
					' strategy, in which case it takes that strategy's IsSingleSelect.
					Dim newSelectCell As Boolean = True
					If TypeOf Me Is ColumnHeader Then
						Dim colHeaderSelectionStrategy As SelectionStrategyBase = CType(Me.Band, ISelectionStrategyProvider).SelectionStrategyColumn
						If Not colHeaderSelectionStrategy Is Nothing Then
							newSelectCell = colHeaderSelectionStrategy.IsSingleSelect
						End If
					End If
					grid.SelectHeader(Me, newSelectCell, Value)
					Return
				End If
				Me.selectedValue = Value
				MyBase.NotifyPropChange(PropertyIds.Selected, Nothing)
			End If
		End Set
	End Property

	Friend Sub SetSelectedInternal(ByVal newVal As Boolean)
		' Writes the flag without notification and without involving the grid.
		Me.selectedValue = newVal
	End Sub

	Friend Sub RefreshAppearanceCollection()
		' Only rebinds an existing holder; it never creates one.
		If Not Me.Band Is Nothing AndAlso Not Me.appHolder Is Nothing Then
			Me.appHolder.Collection = Me.Band.Layout.Appearances
		End If
	End Sub

	''' <summary>
	''' Returns or sets the appearance object used to determine the formatting of the header.
	''' </summary>
	<LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_HeaderBase_P_Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
	Public Property Appearance() As AppearanceBase
		Get
			' The first read creates the holder; HasAppearance tests for an appearance without
			' creating it.
			If Me.appHolder Is Nothing Then
				Me.appHolder = New AppearanceHolder
				AddHandler Me.appHolder.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
			End If

			' The holder's collection is pointed at the layout's appearances on every read, so it
			' follows the current layout.
			If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then
				Me.appHolder.Collection = Me.Band.Layout.Appearances
			End If
			Return Me.appHolder.Appearance
		End Get

		Set(ByVal Value As AppearanceBase)
			' Work is skipped only when a holder exists, already has an appearance, and that
			' appearance is the same object as Value.
			If Me.appHolder Is Nothing OrElse (Not Me.appHolder.HasAppearance) OrElse Me.appHolder.Appearance IsNot Value Then
				If Me.appHolder Is Nothing Then
					Me.appHolder = New AppearanceHolder
					AddHandler Me.appHolder.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
				End If

				If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then
					Me.appHolder.Collection = Me.Band.Layout.Appearances
				End If

				Me.appHolder.Appearance = Value
				' Pass 'Appearance' Property Id so we know what was changed
				MyBase.NotifyPropChange(PropertyIds.Appearance, Nothing)
			End If
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property HasAppearance() As Boolean
		Get
			Return Not Me.appHolder Is Nothing AndAlso Me.appHolder.HasAppearance
		End Get
	End Property

	Protected Function ShouldSerializeAppearance() As Boolean
		' Requires an appearance and leaves the final decision to the holder.
		Return Me.HasAppearance AndAlso Me.appHolder.ShouldSerialize()
	End Function

	Public Sub ResetAppearance()
		' With no appearance set this does nothing and raises no notification.
		If Me.HasAppearance Then
			Me.appHolder.Reset()

			'Pass 'Appearance' Property Id so we know what was changed
			MyBase.NotifyPropChange(PropertyIds.Appearance)
		End If
	End Sub

	Friend Overrides ReadOnly Property IsDisabled() As Boolean
		Get
			Return Not Me.enabledValue
		End Get
	End Property

	''' <summary>
	''' Determines whether the Header is Enabled.
	''' </summary>
	<LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_HeaderBase_P_Enabled")> _
	Public Property Enabled() As Boolean
		Get
			Return Me.enabledValue
		End Get
		Set(ByVal value As Boolean)
			' Notifies only on an actual change.
			If Me.enabledValue <> value Then
				Me.enabledValue = value
				MyBase.NotifyPropChange(PropertyIds.Enabled, Nothing)
			End If
		End Set
	End Property

	Protected Function ShouldSerializeEnabled() As Boolean
		Return Me.enabledValue <> True
	End Function

	Public Sub ResetEnabled()
		Me.Enabled = True
	End Sub

	''' <summary>
	''' Column navigation defaults all return Nothing; GetAdjacentColumn dispatches to them, so a
	''' header type that does not override them reports no adjacent column.
	''' </summary>
	Friend Overridable Function GetFirstColumn(ByVal acrossGroups As Boolean) As UltraGridColumn
		Return Nothing
	End Function

	Friend Overridable Function GetNextColumn(ByVal col As UltraGridColumn, ByVal acrossGroups As Boolean) As UltraGridColumn
		Return Nothing
	End Function

	Friend Overridable Function GetPreviousColumn(ByVal col As UltraGridColumn, ByVal acrossGroups As Boolean) As UltraGridColumn
		Return Nothing
	End Function

	Friend Overridable Function GetLastColumn(ByVal acrossGroups As Boolean) As UltraGridColumn
		Return Nothing
	End Function

	Friend Overridable Function GetNextColumnScoped(ByVal col As UltraGridColumn, ByVal withinGroup As Boolean, ByVal acrossGroups As Boolean) As UltraGridColumn
		Return Nothing
	End Function

	Friend Overridable Function GetPreviousColumnScoped(ByVal col As UltraGridColumn, ByVal withinGroup As Boolean, ByVal acrossGroups As Boolean) As UltraGridColumn
		Return Nothing
	End Function

	''' <summary>
	''' True alters CopyFrom's category test, stops ApplyPositionStages after the row border,
	''' anchors the swap dropdown at the right edge, and makes swap selections be read as groups.
	''' </summary>
	Friend Overridable ReadOnly Property IsGroup() As Boolean
		Get
			Return False
		End Get
	End Property

	Friend Overridable Sub AdjustRowBounds(ByRef rect As Rectangle, ByVal rowIfRowAutoFit As UltraGridRow)

	End Sub

	Friend Overridable Function ApplyAppearanceInset(ByRef rect As Rectangle, ByRef borderThickness As Rectangle, ByRef appData As AppearanceData) As Boolean
		' The base leaves rect unchanged and reports False.
		Return False
	End Function

	' If the header is a column header participating in a group, the
	' ColScrollRegion of the group is used.
	Friend ReadOnly Property ExclusiveColScrollRegionResolved() As ColScrollRegion
		Get
			' For a column in a group, the group header's region replaces the column's own, even
			' when the group's region is Nothing.
			Dim retValue As ColScrollRegion = Me.ExclusiveColScrollRegion

			Dim colHeader As ColumnHeader = TryCast(Me, ColumnHeader)
			If Not colHeader Is Nothing AndAlso Not colHeader.Column.Group Is Nothing Then
				retValue = colHeader.Column.Group.Header.ExclusiveColScrollRegion
			End If

			Return retValue
		End Get
	End Property

	''' <summary>
	''' Gets or sets the ColScrollRegion exclusively for this Header.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property ExclusiveColScrollRegion() As ColScrollRegion
		Get
			' Card view or auto-fit columns hide any stored region;
			' ShouldSerializeExclusiveColScrollRegion checks the field, not this getter.
			If Me.Band.CardView OrElse Me.Band.Layout.AutoFitColumns Then
				Return Nothing
			End If
			Return Me.exclusiveColScrollRegionValue
		End Get
		Set(ByVal value As ColScrollRegion)
			If Me.exclusiveColScrollRegionValue IsNot value Then
				' A region from another layout raises ArgumentException; the check is skipped when
				' Band is Nothing.
				If Not value Is Nothing AndAlso Not Me.Band Is Nothing AndAlso value.Layout IsNot Me.Band.Layout Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_160"))
				End If

				Me.exclusiveColScrollRegionValue = value

				MyBase.NotifyPropChange(PropertyIds.ExclusiveColScrollRegion, Nothing)
			End If
		End Set
	End Property

	Protected Function ShouldSerializeExclusiveColScrollRegion() As Boolean
		' Checks the stored field, so a region hidden by card view or auto-fit still counts.
		Return Not Me.exclusiveColScrollRegionValue Is Nothing
	End Function

	Public Sub ResetExclusiveColScrollRegion()
		Me.ExclusiveColScrollRegion = Nothing
	End Sub

	Friend Function GetHeightInternal() As Integer
		Return Me.ComputeHeight(False)
	End Function

	''' <summary>
	''' Gets the visible position, initialized from the default visible position if not yet set
	''' </summary>
	Friend ReadOnly Property SerializedVisiblePosition() As Integer
		Get
			' A negative stored position is replaced by DefaultVisiblePosition and written back,
			' so reading this can change visiblePos; the base default is 0.
			If Me.visiblePos < 0 Then
				Me.visiblePos = Me.DefaultVisiblePosition
			End If

			Return Me.visiblePos
		End Get
	End Property

	''' <summary>
	''' This is the position that will be used if the visible position is negative
	''' </summary>
	Friend Overridable ReadOnly Property DefaultVisiblePosition() As Integer
		Get
			Return 0
		End Get
	End Property

	''' <summary>
	''' Gets or sets the visible position of the header
	''' </summary>
	<LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_HeaderBase_P_VisiblePosition"), MergableProperty(False)> _
	Public Overridable Property VisiblePosition() As Integer
		Get
			Return Me.visiblePos
		End Get
		Set(ByVal value As Integer)
			' Notifies only on change; the value is not range-checked here.
			If Me.visiblePos <> value Then
				Me.visiblePos = value
				MyBase.NotifyPropChange(PropertyIds.VisiblePosition, Nothing)
			End If
		End Set
	End Property

	Protected Overridable Function ShouldSerializeVisiblePosition() As Boolean
		' With a negative default, persists whenever SerializedVisiblePosition is non-negative,
		' which may also fill in visiblePos; otherwise persists when the position differs from the
		' default. With the base default 0, a position of 3 is persisted and 0 is not.
		Dim defaultVisPos As Integer = Me.DefaultVisiblePosition
		If defaultVisPos < 0 Then
			Return Me.SerializedVisiblePosition >= 0
		End If

		Return Me.VisiblePosition <> defaultVisPos
	End Function

	Public Overrides Function ToString() As String
		' The base header converts to an empty string.
		Return String.Empty
	End Function

	Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
		' Only changes coming from the holder's root appearance are handled, and nothing is passed
		' to the base here. If property id 4 or 9 appears among the changes, the band's
		' header-heights version is bumped first; the change is then forwarded as an Appearance
		' change carrying the original info.
		If Me.HasAppearance AndAlso propChange.Source Is Me.appHolder.RootAppearance Then
			If Not (propChange.FindPropId(CType(4, AppearancePropIds)) Is Nothing) _
				OrElse Not (propChange.FindPropId(CType(9, AppearancePropIds)) Is Nothing) Then
				Me.Band.BumpHeaderHeightsVersion()
			End If

			' No need to pass 'Appearance' Property Id since
			' the subobject propChange contains that info
			MyBase.NotifyPropChange(PropertyIds.Appearance, propChange)
			Return
		End If
	End Sub

	''' <summary>
	''' Release all resources used by this object
	''' </summary>
	Protected Overrides Sub OnDispose()
		' The handler is removed and the reference cleared, so this header stops receiving the
		' holder's change events once disposed.
		If Not Me.appHolder Is Nothing Then

			' Unwire from appearance subobject prop change notifications
			RemoveHandler Me.appHolder.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

			Me.appHolder.Reset()
			Me.appHolder = Nothing
		End If

		MyBase.OnDispose()
	End Sub

	''' <summary>
	''' Resolves the appearance based on the settings of the HeaderBase
	''' </summary>
	''' <param name="appData">Structure to fill with data</param>
	Public Sub ResolveAppearance(ByRef appData As AppearanceData)
		' Passes a fixed AppearancePropFlags mask to the two-argument overload.
		Me.ResolveAppearance(appData, CType(77309411327L, AppearancePropFlags))
	End Sub

	''' <summary>
	''' Resolves the appearance based on the settings of the HeaderBase
	''' </summary>
	''' <param name="appData">Structure to fill with data</param>
	''' <param name="requestedProps">Flags indicating which properties are being requested.</param>
	Public Sub ResolveAppearance(ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags)
		' The context is tagged with HeaderBase and carries the requested flags; the header's own
		' appearance is merged before the band's resolution runs with the same context.
		Dim context As New AppearanceMergeRequest(GetType(HeaderBase), requestedProps)

		' Flag 12 is set for a group-by column in the OutlookGroupBy view style, and flag 6 for
		' any header other than a BandHeader in a card-view band.
		If Not Me.Column Is Nothing AndAlso Me.Column.IsGroupByColumn AndAlso ViewStyleBand.OutlookGroupBy = Me.Band.Layout.ViewStyleBand Then
			context.ResolveFlag12 = True
		End If
		If Me.GetType() IsNot GetType(BandHeader) AndAlso Not Me.Band Is Nothing AndAlso Me.Band.CardView Then
			context.ResolveFlag6 = True
		End If

		If Me.HasAppearance Then
			' Merges only the properties still requested in the context.
			Me.appHolder.Appearance.MergeData(appData, context.RequestedProps)
		End If

		If Not Me.Band Is Nothing Then
			Me.Band.ResolveGridItemAppearanceImpl(appData, context)
		End If

	End Sub

	Public Overloads Overrides Function GetUIElement( _
		ByVal rsr As RowScrollRegion, _
		ByVal csr As ColScrollRegion, _
		ByVal verifyElements As Boolean) As UIElement
		' Both regions are required. The element is searched for under the layout's row element
		' using this header and both regions as context, falling back to a card label element; the
		' result is Nothing when neither is found or there is no row element.
		If rsr Is Nothing Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_146"))
		End If

		If csr Is Nothing Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_41"))
		End If

		Dim rowUI As UIElement = Me.Band.Layout.GetRowUIElement(verifyElements)
		Dim hdrUI As UIElement = Nothing

		If rowUI IsNot Nothing Then
			Dim context() As Object = New Object() {Me, rsr, csr}
			hdrUI = rowUI.GetDescendant(GetType(HeaderUIElement), context)
			If hdrUI Is Nothing Then
				hdrUI = rowUI.GetDescendant(GetType(CardLabelUIElement), context)
			End If
		End If

		Return hdrUI
	End Function

	Friend Overridable Function GetAdjacentColumn(ByVal col As UltraGridColumn, ByVal kind As SlotKind, ByVal acrossGroups As Boolean) As UltraGridColumn

		' Each SlotKind maps to one navigation override: the InBand kinds pass withinGroup False
		' and the InGroup kinds pass True. col is ignored for First and Last, and an unlisted kind
		' returns Nothing.
		Dim colRet As UltraGridColumn = Nothing

		Select Case kind
			Case SlotKind.First
				colRet = Me.GetFirstColumn(acrossGroups)

			Case SlotKind.Last
				colRet = Me.GetLastColumn(acrossGroups)

			Case SlotKind.Next
				colRet = Me.GetNextColumn(col, acrossGroups)

			Case SlotKind.Previous
				colRet = Me.GetPreviousColumn(col, acrossGroups)

			Case SlotKind.NextInBand
				colRet = Me.GetNextColumnScoped(col, False, acrossGroups)

			Case SlotKind.PreviousInBand
				colRet = Me.GetPreviousColumnScoped(col, False, acrossGroups)

			Case SlotKind.NextInGroup
				colRet = Me.GetNextColumnScoped(col, True, acrossGroups)

			Case SlotKind.PreviousInGroup
				colRet = Me.GetPreviousColumnScoped(col, True, acrossGroups)
		End Select

		Return colRet
	End Function

	Private Sub ApplyPositionStages(ByVal fromStep As StepKind, ByVal toStep As StepKind, ByRef rect As Rectangle, _
		ByVal row As UltraGridRow, ByRef appData As AppearanceData, _
		ByRef borderThickness As Rectangle)

		' Applies each inset whose stage number lies above fromStep and at most toStep: 1 pre-row
		' area, 2 row selector, 3 row border, 4 cell spacing, 5 cell border, 6 cell padding, 7
		' appearance border inset. A stage runs only if toStep reaches all earlier stages, and
		' group headers stop after stage 3. For example, fromStep below 1 with toStep 3 applies
		' pre-row, row selector and border, in that order.
		If toStep >= 1 Then
			If fromStep < 1 Then
				Me.AdjustForPreRowArea(rect)
			End If

			If toStep >= 2 Then
				If fromStep < 2 Then
					Me.AdjustForRowSelector(rect)
				End If

				If toStep >= 3 Then
					If fromStep < 3 Then
						Me.AdjustForBorder(rect)
					End If

					If toStep >= 4 AndAlso Not Me.IsGroup Then
						If fromStep < 4 Then
							Me.AdjustForCellSpacing(rect)
						End If

						If toStep >= 5 Then
							If fromStep < 5 Then
								Me.AdjustForCellBorder(rect)
							End If

							If toStep >= 6 Then
								If fromStep < 6 Then
									Me.AdjustForCellPadding(rect)
								End If

								' Take header's borders into account. If the border
								' thickness is empty, don't bother applying the offsets.
								If toStep >= 7 AndAlso fromStep < 7 AndAlso Not borderThickness.IsEmpty Then
									' ApplyRectangleStage passes an empty border rectangle, so
									' that path never reaches this inset.
									Me.ApplyAppearanceInset(rect, borderThickness, appData)
								End If
							End If
						End If
					End If
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Overload that assumes everything is visible
	''' </summary>
	Friend Sub GetHorizontalBounds( _
		ByVal steps As StepKind, _
		ByVal placement As ColumnPlacement, _
		ByRef originNoRowSelector As Integer, _
		ByRef extentNoRowSelector As Integer _
		)

		' With no region, the SplitArea and AbsoluteWithOffsets placements leave X at 0.
		Me.CalculateHorizontalBounds(steps, placement, originNoRowSelector, extentNoRowSelector, Nothing)
	End Sub

	Friend Sub CalculateHorizontalBounds( _
		ByVal steps As StepKind, _
		ByVal placement As ColumnPlacement, _
		ByRef originNoRowSelector As Integer, _
		ByRef extentNoRowSelector As Integer, _
		ByVal csrOfInterest As ColScrollRegion _
		)

		' Outputs are zeroed first, so a header with an extent below 1 reports 0 and 0.
		originNoRowSelector = 0
		extentNoRowSelector = 0

		' If the extent is 0 then simply return.
		If Me.Extent < 1 Then
			Return
		End If

		Dim rect As New Rectangle(0, 0, 0, 0)

		' SplitArea uses the offset inside csrOfInterest with the row selector included, Absolute
		' uses OverallOrigin, and AbsoluteWithOffsets subtracts the region's scroll position from
		' it; without a region, the two region cases leave X at 0.
		Select Case placement
			Case ColumnPlacement.HorizontalScroll
				rect.X = 0

			Case ColumnPlacement.SplitArea
				If Not csrOfInterest Is Nothing Then
					rect.X = Me.GetScrollOriginOffset(csrOfInterest, True)
				End If

			Case ColumnPlacement.Absolute
				' origin is the relative offset from the 
				' left edge of the band
				rect.X = Me.OverallOrigin

			Case ColumnPlacement.AbsoluteWithOffsets
				If Not csrOfInterest Is Nothing Then
					rect.X = Me.OverallOrigin - csrOfInterest.Position
				End If

		End Select

		' use the extent of the header - this will include the row selector
		' considerations
		rect.Width = Me.Extent

		rect.Y = 0
		' Only Left and Width are read back, and every horizontal inset depends only on X and
		' Width, so these vertical values do not affect the result.
		rect.Height = 1000 - rect.Y

		Me.ApplyRectangleStage(StepKind.None, steps, rect)

		originNoRowSelector = rect.Left
		extentNoRowSelector = rect.Width

	End Sub

	Friend Sub GetVisibleRectangle( _
		ByVal visibleRow As VisibleRow, _
		ByVal steps As StepKind, _
		ByVal placement As ColumnPlacement, _
		<Out()> ByRef rect As Rectangle, _
		ByVal csrOfInterest As ColScrollRegion, _
		ByRef appData As AppearanceData, _
		ByRef borderThickness As Rectangle _
		)
		' Uses OverallExtent, which adds the pre-row area for the first item, whereas
		' CalculateHorizontalBounds uses Extent; an overall extent below 1 returns
		' Rectangle.Empty.
		rect = Rectangle.Empty

		If Me.OverallExtent < 1 Then
			Return
		End If

		' HorizontalScroll places the rectangle at 0,0; SplitArea takes the row's client top with
		' header; the two Absolute placements take the row's adjusted top.
		Select Case placement
			Case ColumnPlacement.HorizontalScroll
				rect.X = 0
				rect.Y = 0

			Case ColumnPlacement.SplitArea
				If Not csrOfInterest Is Nothing Then
					rect.X = Me.GetScrollOriginOffset(csrOfInterest, True)
				End If
				rect.Y = visibleRow.GetClientTopWithHeader()

			Case ColumnPlacement.Absolute
				rect.X = Me.OverallOrigin
				rect.Y = visibleRow.GetAdjustedTop()

			Case ColumnPlacement.AbsoluteWithOffsets
				If Not csrOfInterest Is Nothing Then
					' Offset by the col scroll offset also.
					rect.X = Me.OverallOrigin - csrOfInterest.Position
				End If
				rect.Y = visibleRow.GetAdjustedTop()
		End Select

		rect.Width = Me.OverallExtent

		' The height comes from the row's base height.
		rect.Height = visibleRow.Row.BaseHeight

		' Unlike ApplyRectangleStage, the caller's appData and borderThickness can reach stage 7
		' here.
		Me.ApplyPositionStages(StepKind.None, steps, rect, visibleRow.Row, appData, borderThickness)
	End Sub

	''' <summary>
	''' Calculates the offset of this header relative to the left edge of the ColScrollRegion
	''' </summary> 
	''' <param name="csr">ColScrollRegion being used</param>
	''' <param name="includeRowSelectorExtent">Determines whether the row selector extent is included in the returned
	''' offset</param>
	Friend Function GetScrollOriginOffset(ByVal csr As ColScrollRegion, ByVal includeRowSelectorExtent As Boolean) As Integer

		If Me.Hidden Then
			Return 0
		End If

		' When headers belong to a scroll region exclusively,
		' don't allow them in any other scroll regions.
		Dim exclusiveCr As ColScrollRegion = Me.ExclusiveColScrollRegionResolved
		' A header bound to a different region, or a header other than a BandHeader in an
		' exclusive region it is not bound to, gets -100000 instead of a computed offset.
		If Not exclusiveCr Is Nothing Then
			If exclusiveCr IsNot csr Then
				Return -100000
			End If
		ElseIf csr.IsExclusive AndAlso Not TypeOf Me Is BandHeader Then
			Return -100000
		End If

		' Starts from the region's horizontal adjustment. A band header adds the band's origin and
		' pre-row area only in an exclusive region; other headers add their own origin; a shared
		' region also adds the band's row-selector origin. For example, adjustment 5, origin 40
		' and row-selector origin 20 in a shared region give 65 when includeRowSelectorExtent is
		' True.
		Dim retValue As Integer = csr.HorizontalAdjustment

		If TypeOf Me Is BandHeader Then
			If csr.IsExclusive Then
				retValue += csr.GetBandOrigin(Me.Band) + Me.Band.PreRowAreaExtent
			End If
		Else
			retValue += Me.originValue
		End If

		If Not csr.IsExclusive Then
			retValue += Me.Band.GetOrigin(BandOrigin.RowSelector)
		End If

		' When the flag is False, RowSelectorExtent is added, and it is nonzero only for the first
		' item.
		If Not includeRowSelectorExtent Then
			retValue += Me.RowSelectorExtent
		End If

		Return retValue
	End Function

	Friend Overridable ReadOnly Property RowSelectorExtent() As Integer
		Get
			If Not Me.FirstItem Then
				Return 0
			End If
			Return Me.Band.RowSelectorExtent
		End Get
	End Property

	''' <summary>
	''' Calculates the inside rect(contents rect) in terms of the band content area.
	''' </summary>
	Friend Sub ApplyRectangleStage( _
		ByVal fromStep As StepKind, _
		ByVal toStep As StepKind, _
		ByRef rect As Rectangle _
		)
		' Uses a fresh AppearanceData and an empty border rectangle and passes no row.
		Dim data As AppearanceData
		data = New AppearanceData()
		Dim borderThickness As New Rectangle(0, 0, 0, 0)
		Me.ApplyPositionStages(fromStep, toStep, rect, Nothing, data, borderThickness)
	End Sub

	''' <summary>
	''' Removes the space of the pre-row area from the rectangle if this is the first item.
	''' </summary>
	''' <param name="rect">the rectangle to remove space for</param>
	Friend Overridable Sub AdjustForPreRowArea(ByRef rect As Rectangle)
		' Only the first item carries the pre-row area, so other headers are unchanged.
		If Me.FirstItem Then
			Dim preRowAreaExtent As Integer = Me.Band.PreRowAreaExtent

			rect.X += preRowAreaExtent
			rect.Width -= preRowAreaExtent
		End If
	End Sub

	Friend Overridable Sub AdjustForRowSelector(ByRef rect As Rectangle)
		If Me.FirstItem Then

			Dim rowSelectorExtent As Integer = Me.Band.RowSelectorExtent

			rect.X += rowSelectorExtent
			rect.Width -= rowSelectorExtent

		End If

	End Sub

	Friend Overridable Sub AdjustForBorder(ByRef rect As Rectangle)
		' Each side's inset is limited to half the dimension minus one more than the thickness,
		' and never goes below 0. For example, with thickness 2 and height 10, heightExcess is
		' 10\2-3=2, so 2 comes off top and bottom; with height 6 the excess is 0 and nothing is
		' removed vertically.
		Dim borderThickness As Integer = Me.Band.Layout.GetBorderThickness(Me.Band.BorderStyleRowResolved)

		If borderThickness < 1 Then
			Return
		End If

		Dim widthExcess As Integer = rect.Width \ 2 - (1 + borderThickness)
		Dim heightExcess As Integer = rect.Height \ 2 - (1 + borderThickness)

		' Reduce the borderThickness to number of dots we can draw the top and 
		' bottom borders with (that is the largest integer that is less than
		' heightExcess and less than or equal to borderThickness).
		Dim verticalBorderThickness As Integer = Math.Max(0, Math.Min(borderThickness, heightExcess))
		' ...and same with horiz.
		Dim horizontalBorderThickness As Integer = Math.Max(0, Math.Min(borderThickness, widthExcess))

		rect.Y += verticalBorderThickness
		rect.Height -= (verticalBorderThickness + verticalBorderThickness)		' + top and bottom border

		If Me.FirstItem Then

			' The left border is removed for the first item unless the layout puts the pre-row
			' area at the band's left edge and the band has a row selector.
			If Not Me.Band.Layout.PreRowAreaAtLeftEdgeOfBand(Me.Band.BorderStyleRowResolved) OrElse Me.Band.RowSelectorExtent < 1 Then
				' subtract the sides
				rect.X += horizontalBorderThickness
				rect.Width -= horizontalBorderThickness
			End If
		End If

		' Only the width shrinks, which removes the right border.
		If Me.LastItem Then
			rect.Width -= horizontalBorderThickness
		End If

	End Sub

	''' <summary>
	''' Spacing is limited the same way as the row border but against the cell border thickness, and
	''' it comes off all four sides. For example, spacing 3, cell border 1 and width 8 give
	''' widthExcess 8\2-2=2, so only 2 is removed from left and right.
	''' </summary>
	Friend Overridable Sub AdjustForCellSpacing(ByRef rect As Rectangle)

		Dim cellSpacing As Integer = Me.Band.CellSpacingResolved

		If cellSpacing < 1 Then
			Return
		End If

		Dim cellBorderExtent As Integer = Me.Band.Layout.GetBorderThickness(Me.Band.BorderStyleCellResolved)

		Dim iWidthExcess As Integer = rect.Width \ 2 - (1 + cellBorderExtent)
		Dim iHeightExcess As Integer = rect.Height \ 2 - (1 + cellBorderExtent)

		' take necessary offsets based on the overall Height and Width
		' and the cellSpacing
		Dim adjustForTopAndBottom As Integer = Math.Max(0, Math.Min(cellSpacing, iHeightExcess))
		' ...and same with horiz.
		Dim adjustForLeftAndRight As Integer = Math.Max(0, Math.Min(cellSpacing, iWidthExcess))

		' always inset in all directions
		rect.Inflate(-adjustForLeftAndRight, -adjustForTopAndBottom)

	End Sub

	Friend Overridable Sub AdjustForCellBorder(ByRef rect As Rectangle)

		' Removes the full cell border thickness from every side, without the limit that border
		' and spacing apply.
		Dim thickness As Integer = Me.Band.Layout.GetBorderThickness(Me.Band.BorderStyleCellResolved)

		If thickness < 1 Then
			Return
		End If

		rect.Inflate(-thickness, -thickness)
	End Sub

	Friend Overridable Sub AdjustForCellPadding(ByRef rect As Rectangle)

		' Removes the full padding from every side; a padding below 1 leaves rect alone.
		Dim padding As Integer = Me.Band.CellPaddingResolved

		If padding < 1 Then
			Return
		End If

		rect.Inflate(-padding, -padding)
	End Sub

	''' <summary>
	'''  overall origin relative to the left edge of the band
	'''  including row selector
	''' </summary>
	Friend Overridable ReadOnly Property OverallOrigin() As Integer
		Get
			' Hidden headers report 0. The band's row-selector origin is added only when the
			' ExclusiveColScrollRegion getter returns Nothing, which includes the card-view and
			' auto-fit cases.
			If Me.Hidden Then
				Return 0
			End If

			Dim retOrigin As Integer = Me.originValue

			If Nothing Is Me.ExclusiveColScrollRegion Then
				retOrigin += Me.Band.GetOrigin(BandOrigin.RowSelector)
			End If

			Return retOrigin
		End Get
	End Property

	''' <summary>
	''' Flag used to determine whether or not this header's borders
	''' can be used to resize a column 
	''' </summary>
	Friend Overridable ReadOnly Property AllowSizing() As Boolean
		Get
			Return False
		End Get
	End Property

	Friend Overridable ReadOnly Property AllowRowSummaries() As Boolean
		Get
			Return False
		End Get
	End Property

	Friend Overridable Sub InitializeUIElement(ByVal element As HeaderUIElement)
	End Sub

	''' <summary>
	''' Flag used to determine whether or not this header's row filter block
	''' should be displayed and support row filtering by the UI
	''' </summary>
	Friend Overridable ReadOnly Property AllowRowFiltering() As Boolean
		Get
			Return False
		End Get
	End Property

	Friend Overridable Sub SetUIElementState( _
		ByVal element As HeaderUIElement, _
		ByVal onHeaderElement As Boolean _
		)

	End Sub

	Friend Overridable Sub GetScrollData(ByRef maximum As Integer, ByRef minimum As Integer)
	End Sub

	Friend Overridable Sub ResetGroupRange()

	End Sub

	Friend Overridable Function GetExtentFirstScrollVisibleColumn(ByVal col As UltraGridColumn) As Integer
		Return -1
	End Function

	Friend Overridable Function GetHeaderExtent(ByVal csr As ColScrollRegion) As Integer
		Return 0
	End Function

	Friend Overridable Sub ScrollHeader(ByVal extent As Integer, ByVal useLastColHint As Boolean)

	End Sub

	Friend ReadOnly Property OverallExtent() As Integer
		Get
			' The first item includes the band's pre-row area; other headers report their bare
			' extent.
			If Me.FirstItem Then
				Return Me.Extent + Me.Band.PreRowAreaExtent
			End If
			Return Me.Extent
		End Get
	End Property

	''' <summary>
	''' Flag used to determine whether or not this element can be
	''' repositioned in the band
	''' </summary>
	Friend Overridable ReadOnly Property AllowSwapping() As Boolean
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' Activates the value list for this header and clears its items
	''' </summary>
	Friend Sub ActivateSwapDropDown(ByVal valueList As ValueList)

		' The list is activated with this header as owner before its items are cleared, so it is
		' empty until a later step adds items.
		CType(valueList, IValueList).Activate(Me)

		valueList.ValueListItems.Clear()
	End Sub

	''' <summary>
	''' Invalidates the swap button of the header
	''' </summary>
	Friend Sub InvalidateSwapButton()

		Dim uiElement As UIElement = Me.GetUIElement()

		If Not uiElement Is Nothing Then
			' Only the swap button element under this header's element is invalidated, and only
			' when both elements exist.
			Dim swapUIElement As UIElement = uiElement.GetDescendant(GetType(SwapButtonUIElement))

			If Not swapUIElement Is Nothing Then
				swapUIElement.Invalidate()
			End If
		End If
	End Sub

	Friend Sub ShowSwapDropDown(ByVal r As Rectangle)

		' Works as a toggle: when the swap list is already dropped down it is closed and nothing
		' else happens.
		Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

		If grid Is Nothing Then
			Return
		End If

		If grid.SwapDropDown Is Nothing Then
			Return
		End If

		' When a cell is in edit mode, prepare it for leaving edit mode
		' before bringing up the dropdown.
		If Not Me.Band.Layout.ActiveCell Is Nothing AndAlso Me.Band.Layout.ActiveCell.IsInEditMode Then
			Me.Band.Layout.ActiveCell.PrepareForEditModeExit()
		End If

		If CType(grid.SwapDropDown, IValueList).IsDroppedDown Then
			CType(grid.SwapDropDown, IValueList).CloseUp()
			Return
		End If

		Dim rectAdjust As Rectangle = r

		' For a group, the anchor becomes a zero-width rectangle at the right edge of r.
		If Me.IsGroup Then
			rectAdjust.X = rectAdjust.Right
			rectAdjust.Width = 0
		End If

		' activate the swap list
		Me.ActivateSwapDropDown(grid.SwapDropDown)

		' Order matters: activate and clear, bump the contents version, let PrepareSwapDropDown
		' configure the list, then drop it down.
		grid.SwapDropDown.BumpContentsVersion()

		Me.PrepareSwapDropDown(grid.SwapDropDown)

		' The anchor is moved up one pixel before conversion to screen coordinates.
		rectAdjust.Offset(0, -1)

		' convert the rect to screen coords for the dropdown call
		rectAdjust = grid.RectangleToScreen(rectAdjust)

		CType(grid.SwapDropDown, IValueList).DropDown(rectAdjust, 0, Nothing)

	End Sub

	''' <summary>
	''' Classes should override this method if additional configuration needs to occur to the 
	''' ValueList after it is activated and loaded with items.
	''' </summary>
	''' <param name="valueList">The ValueList that is being shown.</param>
	Friend Overridable Sub PrepareSwapDropDown(ByVal valueList As ValueList)

	End Sub

	Friend Overridable Sub OnSwapTargetSelected(ByVal header As HeaderBase)

	End Sub

	Friend Overridable Sub AcceptVisitor(ByVal synchedBand As SynchedBand)

	End Sub

	''' <summary>
	'''  Used to get the column under the cursor during mouse swapping
	''' </summary>
	Friend Overridable Function GetColumnAtPoint(ByVal x As Integer, ByVal y As Integer, ByVal mouseX As Integer, ByVal csr As ColScrollRegion) As UltraGridColumn
		Return Nothing
	End Function

	Friend Overridable ReadOnly Property SortIndicator() As SortIndicator
		Get
			Return Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
		End Get
	End Property

	''' <summary>
	''' Looks for a UI element to picture: the group-by button when a group-by button is being
	''' dragged and the layout has a group-by box, otherwise this header's element, and on a drop
	''' with no element the first selected column header that has one. Returns False when there is
	''' no UltraGrid or no element is found.
	''' </summary>
	Friend Function TryCaptureDragImage(ByVal dragOperation As DragOperation, ByVal isDrop As Boolean) As Boolean

		Dim grid As UltraGrid = TryCast(Me.Band.Layout.Grid, UltraGrid)

		If grid Is Nothing Then
			Return False
		End If

		Dim elementToDrag As UIElement = Nothing

		' When moving or copying a column to the group-by area, get the
		' element in the group-by box.
		If dragOperation.DragStrategy IsNot Nothing AndAlso TypeOf CObj(dragOperation.DragStrategy) Is DragSelectionContext AndAlso DirectCast(CObj(dragOperation.DragStrategy), DragSelectionContext).IsDraggingGroupByButton AndAlso Me.Column.Layout.HasGroupByBox Then
			elementToDrag = Me.Column.Layout.GetRowUIElement(False)
			elementToDrag = elementToDrag.GetDescendant(GetType(GroupByBoxUIElement), Me.Column.Layout.GroupByBox)
			If elementToDrag IsNot Nothing Then
				elementToDrag = elementToDrag.GetDescendant(GetType(GroupByButtonUIElement), Me)
			End If
		End If

		' First try to get the element from the layout rows and cards.
		If elementToDrag Is Nothing Then
			elementToDrag = Me.GetUIElement()
		End If

		' These initial sizes are overwritten from the element's rect once an element is found.
		Dim dragWidth As Integer = Me.GetHeightInternal()
		Dim dragHeight As Integer = Me.Height

		Dim selectedColumns As SelectedColsCollection
		Dim col As UltraGridColumn
		Dim selectedHeader As ColumnHeader
		Dim index As Integer
		Dim itemHeader As ColumnHeader

		If elementToDrag Is Nothing Then
			' If drawing a drop image when the header has no element,
			' attempt to get the header elements of the selected columns.
			If isDrop AndAlso grid IsNot Nothing AndAlso grid.Selected IsNot Nothing AndAlso grid.Selected.Columns IsNot Nothing AndAlso grid.Selected.Columns.Count > 0 Then
				selectedColumns = grid.Selected.Columns
				col = Nothing
				selectedHeader = Nothing

				index = 0
				' Stops at the first selected column header that yields an element.
				Do While index < selectedColumns.Count AndAlso elementToDrag Is Nothing
					col = Nothing

					itemHeader = TryCast(selectedColumns.GetItem(index), ColumnHeader)

					If Not itemHeader Is Nothing Then
						col = itemHeader.Column
					End If

					If Not col Is Nothing Then
						selectedHeader = Nothing
						selectedHeader = col.Header

						If Not selectedHeader Is Nothing Then
							elementToDrag = selectedHeader.GetUIElement()
						End If
					End If

					index += 1
				Loop
			End If
		End If

		If elementToDrag Is Nothing Then
			Return False
		End If

		dragWidth = elementToDrag.Rect.Width
		dragHeight = elementToDrag.Rect.Height

		Dim bounds As New Rectangle(0, 0, dragWidth, dragHeight)
		Dim sourceBounds As Rectangle = elementToDrag.Rect

		sourceBounds.Width = dragWidth
		sourceBounds.Height = dragHeight

		Dim dragImage As Bitmap = Nothing
		Dim dragRegion As Region = Nothing

		Dim g As Graphics = CType(Me.Band.Layout.Grid, System.Windows.Forms.Control).CreateGraphics()

		dragImage = New Bitmap(dragWidth, dragHeight, g)
		Dim g2 As Graphics = Graphics.FromImage(dragImage)

		Dim m As Drawing2D.Matrix = Nothing

		' The translation moves the element's rect to the bitmap's origin, so a bitmap of the
		' element's own size holds the whole drawing.
		m = New Drawing2D.Matrix(1, 0, 0, 1, -sourceBounds.X, -sourceBounds.Y)
		g2.Transform = m

		elementToDrag.Draw(g2, sourceBounds, False, CType(0, AlphaBlendMode))

		If g2 IsNot Nothing Then
			g2.Dispose()
		End If
		g2 = Nothing

		If m IsNot Nothing Then
			m.Dispose()
		End If
		m = Nothing

		Dim tempDragImage As Bitmap
		Dim gr As Graphics

		' For a drop, the image is drawn three times, offset by 0, 2 and 4 pixels, into a bitmap 4
		' pixels larger each way, and dragRegion is the union of the three rectangles; otherwise
		' dragRegion stays Nothing. A 100x20 element therefore gives a 104x24 image.
		If isDrop AndAlso dragImage IsNot Nothing Then
			dragWidth += 4
			dragHeight += 4

			' Create a 3D drop image
			tempDragImage = New Bitmap(dragWidth, dragHeight, g)
			gr = Graphics.FromImage(tempDragImage)

			gr.DrawImageUnscaled(dragImage, bounds)
			dragRegion = New Region(bounds)
			bounds.Offset(2, 2)

			gr.DrawImageUnscaled(dragImage, bounds)
			dragRegion.Union(bounds)

			bounds.Offset(2, 2)

			gr.DrawImageUnscaled(dragImage, bounds)
			dragRegion.Union(bounds)

			gr.Dispose()
			gr = Nothing
			dragImage.Dispose()

			dragImage = tempDragImage
		End If

		If g IsNot Nothing Then
			g.Dispose()
		End If
		g = Nothing

		' The final image, its size and its region go to the drag operation; the method returns
		' True whenever an element was drawn.
		dragOperation.UpdateDragImage(dragImage, dragWidth, dragHeight, dragRegion)
		Return True
	End Function

	Protected Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Only settings that differ from their defaults are written, using the same
		' ShouldSerialize checks; ShouldSerializeVisiblePosition may fill in visiblePos as a side
		' effect. The region is written through its public getter, so in card view or auto-fit the
		' written value is Nothing.
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		If Me.ShouldSerializeAppearance() Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "AppearanceHolder", Me.appHolder)
		End If

		If Me.ShouldSerializeCaption() Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Caption", Me.Caption)
		End If

		If Me.ShouldSerializeEnabled() Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Enabled", Me.Enabled)
		End If

		If Me.ShouldSerializeExclusiveColScrollRegion() Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "ExclusiveColScrollRegion", Me.ExclusiveColScrollRegion)
		End If

		MyBase.SerializeTag(info)

		If Me.ShouldSerializeVisiblePosition() Then
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "VisiblePosition", Me.VisiblePosition)
		End If
	End Sub

	Protected Sub DeserializeHelper(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		Dim entry As SerializationEntry
		' Entries are matched by name and unknown names are ignored. Caption, Enabled and
		' ExclusiveColScrollRegion go through their setters, so they raise notifications and the
		' region is checked against this band's layout; the appearance holder and the visible
		' position are assigned directly.
		Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()

		While enumerator.MoveNext()
			entry = enumerator.Current

			Select Case entry.Name
				Case "AppearanceHolder"
					Me.appHolder = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)

				Case "Caption"
					Me.Caption = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(String), Me.captionValue), String)

				Case "Enabled"
					Me.Enabled = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Boolean), Me.Enabled), Boolean)

				Case "ExclusiveColScrollRegion"
					Me.ExclusiveColScrollRegion = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(ColScrollRegion), Nothing), ColScrollRegion)

				Case "Tag"
					MyBase.DeserializeTag(entry)

				Case "VisiblePosition"
					Me.visiblePos = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Integer), Me.visiblePos), Integer)
			End Select
		End While
	End Sub

	Friend Function GetHeadersInRange(ByVal includeRange As Boolean, ByVal otherHeader As HeaderBase) As HeadersCollection
		' Collects enabled, visible headers between this header and otherHeader, inclusive, that
		' share this header's exclusive region. A Nothing otherHeader, or a column header paired
		' with a non-column header, gives an empty collection. For example, positions 5 and 2 scan
		' positions 2 through 5.
		Dim headers As New HeadersCollection(10)

		If otherHeader Is Nothing Then
			Return headers
		End If

		Dim thisPos, otherPos As Integer

		' Column headers are compared by VisiblePositionWithinBand, all other headers by
		' VisiblePosition.
		If TypeOf otherHeader Is ColumnHeader Then
			If Not TypeOf Me Is ColumnHeader Then
				Return headers
			End If
			thisPos = CType(Me, ColumnHeader).VisiblePositionWithinBand
			otherPos = CType(otherHeader, ColumnHeader).VisiblePositionWithinBand
		Else
			thisPos = Me.VisiblePosition
			otherPos = otherHeader.VisiblePosition
		End If

		' With includeRange False the collection stays empty; when both positions are equal, only
		' otherHeader is added, without the hidden, disabled or region filter.
		If includeRange Then
			If thisPos <> otherPos Then
				Dim firstPos As Integer = Math.Min(otherPos, thisPos)
				Dim lastPos As Integer = Math.Max(otherPos, thisPos)
				Dim header As HeaderBase = Nothing

				For position As Integer = firstPos To lastPos
					header = Nothing
					' Tests the exact type of otherHeader: a column header looks up columns by
					' visible position in the band, and anything else indexes OrderedGroupHeaders.
					If otherHeader.GetType() Is GetType(ColumnHeader) Then
						Dim col As UltraGridColumn = Me.Band.GetColumnFromVisiblePosition(position)
						If col IsNot Nothing Then
							header = col.Header
						End If
					Else
						header = Me.Band.OrderedGroupHeaders(position)
					End If

					If header IsNot Nothing AndAlso Not header.Hidden AndAlso Not header.IsDisabled AndAlso header.ExclusiveColScrollRegion Is Me.ExclusiveColScrollRegion Then
						headers.AddHeader(header)
					End If
				Next
			Else
				headers.AddHeader(otherHeader)
			End If
		End If

		Return headers
	End Function

#Region "IValueListOwner Members"

	Private ReadOnly Property IValueListOwner_Control() As System.Windows.Forms.Control Implements IValueListOwner.Control
		Get
			' The owning control of the swap list is the layout's grid.
			Return Me.Band.Layout.Grid
		End Get
	End Property

	Private ReadOnly Property IValueListOwner_EditControl() As System.Windows.Forms.Control Implements IValueListOwner.EditControl
		Get
			Return Nothing
		End Get
	End Property

	Private ReadOnly Property IValueListOwner_ImageList() As System.Windows.Forms.ImageList Implements IValueListOwner.ImageList
		Get
			Return Nothing
		End Get
	End Property

	Private ReadOnly Property IValueListOwner_ValueLists() As ValueListsCollection Implements IValueListOwner.ValueLists
		Get
			Return Nothing
		End Get
	End Property

	Private Sub IValueListOwner_OnListGotFocus() Implements IValueListOwner.OnListGotFocus
	End Sub

	Private Sub IValueListOwner_ResolveValueListAppearance(ByRef appData As AppearanceData, ByVal requestedProps As AppearancePropFlags) Implements IValueListOwner.ResolveValueListAppearance
		' Value list appearance is resolved exactly as this header's own appearance.
		Me.ResolveAppearance(appData, requestedProps)
	End Sub

	''' <summary>
	''' Returns the size of any pictures that may be 
	''' associated with the ValueList.ValueListItems collection.
	''' </summary>
	Private ReadOnly Property IValueListOwner_SizeOfImages() As Size Implements IValueListOwner.SizeOfImages
		Get
			Return New Size(0, 0)
		End Get
	End Property

	Private ReadOnly Property IValueListOwner_IsDropDownList() As Boolean Implements IValueListOwner.IsDropDownList
		Get
			Return True
		End Get
	End Property

	Private Sub IValueListOwner_OnCloseUp() Implements IValueListOwner.OnCloseUp

		' Focus goes back to the grid, with the UI permission asserted only when HasSamePublicKey
		' matches the grid type; any exception from this is swallowed, and the active regions are
		' invalidated either way.
		Dim grid As UltraGrid = TryCast(CType(Me, IValueListOwner).Control, UltraGrid)

		If Not grid Is Nothing Then
			Try
				If DisposableObject.HasSamePublicKey(grid.GetType()) Then
					Dim uiPermission As New UIPermission(UIPermissionWindow.AllWindows)
					uiPermission.Assert()
				End If

				grid.Focus()
			Catch
			End Try
		End If

		Me.InvalidateActiveRegions()
	End Sub

	Private Sub IValueListOwner_OnSelectedItemChanged() Implements IValueListOwner.OnSelectedItemChanged

	End Sub

	Private Sub IValueListOwner_OnSelectionChangeCommitted() Implements IValueListOwner.OnSelectionChangeCommitted

		Dim grid As UltraGrid = TryCast(CType(Me, IValueListOwner).Control, UltraGrid)

		If grid Is Nothing Then
			Return
		End If

		' The selected value is cast to a group for group headers and to a column otherwise, and
		' its header goes to OnSwapTargetSelected; a Nothing value skips that step, but the list
		' is still deactivated once a grid exists.
		Dim index As Integer = CType(grid.SwapDropDown, IValueList).SelectedItemIndex
		Dim v As Object = CType(grid.SwapDropDown, IValueList).GetValue(index)

		If Not v Is Nothing Then
			If Me.IsGroup Then
				Dim targetGroup As UltraGridGroup = DirectCast(v, UltraGridGroup)
				Me.OnSwapTargetSelected(targetGroup.Header)
			Else
				Dim targetColumn As UltraGridColumn = DirectCast(v, UltraGridColumn)
				Me.OnSwapTargetSelected(targetColumn.Header)
			End If
		End If

		CType(grid.SwapDropDown, IValueList).DeActivate(Me)
	End Sub

#End Region ' IValueListOwner Members

End Class ' HeaderBase
