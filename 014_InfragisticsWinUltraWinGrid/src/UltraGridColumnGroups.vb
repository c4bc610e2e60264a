Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization

#Region "GroupColumnsCollection Class"
''' <summary>
''' A collection class that manages the columns of a column group.
''' </summary>
<Serializable(), ListBindable(False)> _
Public Class GroupColumnsCollection
	Inherits KeyedSubObjectsCollectionBase
	Implements ISerializable

	Private ownerGroup As UltraGridGroup
	Private readOnlyValue As Boolean = False
	Private serializedColIDs() As SerializedColumnID = Nothing
	Private capacityValue As Integer = 5

	Public Sub New(ByVal group As UltraGridGroup)
		Me.ownerGroup = group
	End Sub

	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		Dim propCats As PropertyCategories = If(TypeOf context.Context Is PropertyCategories, _
			DirectCast(context.Context, PropertyCategories), PropertyCategories.All)

		' Without the Groups category nothing is read, which leaves no owner group and no
		' stored IDs.
		If (propCats And PropertyCategories.Groups) = 0 Then Return

		Me.ownerGroup = Nothing

		For Each entry As SerializationEntry In info
			If entry.ObjectType Is GetType(SerializedColumnID) Then
				Dim scID As SerializedColumnID = DirectCast(Utils.DeserializeProperty(entry, GetType(SerializedColumnID), Nothing), SerializedColumnID)
				' Entry names are the decimal indices written by GetObjectData. The array
				' exists only after the "Count" entry has been read, and GetObjectData writes
				' it before the indexed entries.
				Me.serializedColIDs(Integer.Parse(entry.Name)) = scID
			Else
				Select Case entry.Name
					Case "Count" ' reference number for each column
						Dim countFromSerInfo As Integer = _
							CInt(Utils.DeserializeProperty(entry, GetType(Integer), 0))
						' The initial capacity grows to hold the saved columns.
						Me.capacityValue = Math.Max(Me.capacityValue, countFromSerInfo)
						Me.serializedColIDs = New SerializedColumnID(countFromSerInfo - 1) {}
					Case "Tag"
						MyBase.DeserializeTag(entry)
				End Select
			End If
		Next entry

	End Sub

	Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		If Me.Count > 0 Then
			Utils.SerializeProperty(info, "Count", Me.Count)
			For i As Integer = 0 To Me.Count - 1
				Dim nIndex As Integer = Me.Item(i).Index
				If Not Me.Item(i).IsBound Then
					' Unbound columns are saved by their position after the bound columns, and
					' DeserializeColumns adds BoundColumnsCount back. Example: with 4 bound
					' columns, an unbound column at band index 6 is saved as 2.
					nIndex = nIndex - Me.ownerGroup.Band.Columns.BoundColumnsCount
				End If
				Dim serializedColID As SerializedColumnID = New SerializedColumnID(nIndex, Me.Item(i).IsBound, SortIndicator.None, False, Me.Item(i).Key)
				' serialize off each column
				Utils.SerializeProperty(info, i.ToString(), serializedColID)
			Next
		ElseIf Not Me.serializedColIDs Is Nothing AndAlso Me.serializedColIDs.Length > 0 Then
			Utils.SerializeProperty(info, "Count", Me.serializedColIDs.Length)
			For j As Integer = 0 To Me.serializedColIDs.Length - 1
				Utils.SerializeProperty(info, j.ToString(), Me.serializedColIDs(j))
			Next
		End If

		MyBase.SerializeTag(info)
	End Sub

	Private Sub DeserializeColumns(ByVal serializedColIDs As SerializedColumnID())
		If serializedColIDs Is Nothing OrElse Me.ownerGroup.Band Is Nothing Then
			Return
		End If

		Dim column As UltraGridColumn = Nothing
		For idx As Integer = 0 To serializedColIDs.Length - 1

			column = Nothing

			' Lookup by key comes first. A failed lookup is swallowed and the saved index is
			' tried next.
			Try
				If serializedColIDs(idx).Key.Length > 0 Then
					column = Me.ownerGroup.Band.Columns(serializedColIDs(idx).Key)
				End If
			Catch ex As Exception
			End Try

			If column Is Nothing Then
				Dim index As Integer = serializedColIDs(idx).RelativeIndex
				If Not serializedColIDs(idx).Bound Then
					index += Me.ownerGroup.Band.Columns.BoundColumnsCount
				End If

				' A failed lookup by index is swallowed too, and that entry is then skipped.
				Try
					column = Me.ownerGroup.Band.Columns(index)
				Catch ex As Exception
				End Try
			End If
			If Not column Is Nothing Then
				column.Group = Me.ownerGroup
				' The handler passes the column's property changes on through this collection.
				AddHandler column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
			End If

		Next idx
	End Sub

	Friend Sub CopyFrom(ByVal source As GroupColumnsCollection, ByVal propertyCategories As PropertyCategories)
		' Every Groups bit must be requested, not just some of them.
		If (propertyCategories And PropertyCategories.Groups) <> PropertyCategories.Groups Then Return

		If source.ShouldSerializeTag() Then
			Me.tagValue = source.Tag
		End If

		' Clear throws if this collection is read-only.
		Me.Clear()

		' Unresolved IDs on the source take precedence over its live columns.
		If Not source.serializedColIDs Is Nothing Then
			' take the columns from the source's serialized array
			Me.DeserializeColumns(source.serializedColIDs)
			Return
		ElseIf source.Count < 1 Then
			Return
		End If

		' otherwise, match the columns based on the source's collection
		Dim bandCols As ColumnsCollection = Me.ownerGroup.Band.Columns
		If bandCols Is Nothing Then Return
		For i As Integer = 0 To source.Count - 1
			For n As Integer = 0 To bandCols.Count - 1
				' Source columns are matched by IsSameColumnAs, so the source may belong to
				' another band; each source column takes the first match.
				If bandCols(n).IsSameColumnAs(source(i)) Then
					bandCols(n).Level = source(i).Level
					bandCols(n).Group = Me.ownerGroup
					bandCols(n).Header.VisiblePosition = source(i).Header.VisiblePosition
					Exit For
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Overrides OnDispose method of DisposableObjectCollectionBase which is called when Dispose() is called.
	''' </summary>
	Protected Overrides Sub OnDispose()
		MyBase.InternalClear()
	End Sub

	''' <summary>Returns true if the collection is read-only</summary>
	Public Overrides ReadOnly Property IsReadOnly() As Boolean
		Get
			Return Me.readOnlyValue
		End Get
	End Property


	Friend Sub SetReadOnly(ByVal value As Boolean)
		Me.readOnlyValue = value
	End Sub

	''' <summary>
	''' Returns the <see cref="UltraGridGroup"/> object that this collection object belongs to.
	''' </summary>
	Public ReadOnly Property Group() As UltraGridGroup
		Get
			Return Me.ownerGroup
		End Get
	End Property


	''' <summary>
	''' Gets the column at the specified index.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
		Get
			Return CType(MyBase.GetItem(index), UltraGridColumn)
		End Get
	End Property


	''' <summary>
	''' Gets the column that has the specified key.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal key As String) As UltraGridColumn
		Get
			Return CType(MyBase.GetItem(key), UltraGridColumn)
		End Get
	End Property


	''' <summary>
	''' Uses collection order, not visible position. Returns Nothing when every column is hidden
	''' or disabled.
	''' </summary>
	Friend ReadOnly Property FirstSelectableColumn() As UltraGridColumn
		Get

			For i As Integer = 0 To Me.Count - 1

				' Get out if this column can be selected
				'
				If Not Me.Item(i).Header.Hidden AndAlso _
					Me.Item(i).Header.Enabled Then

					Return Me.Item(i)

				End If

			Next i

			Return Nothing

		End Get
	End Property

	Friend ReadOnly Property LastSelectableColumn() As UltraGridColumn
		Get

			For i As Integer = Me.Count - 1 To 0 Step -1

				' Get out if this column can be selected
				'
				If Not Me.Item(i).Header.Hidden AndAlso _
					Me.Item(i).Header.Enabled Then

					Return Me.Item(i)

				End If

			Next i

			Return Nothing

		End Get
	End Property

	''' <summary>
	''' Returns the default capacity of the collection.
	''' </summary>
	Protected Overrides ReadOnly Property InitialCapacity() As Integer
		Get
			Return Me.capacityValue
		End Get
	End Property

#Region "All"

	''' <summary>
	''' Returns all of the elements in an array. Setting this property is not supported.
	''' </summary>
	Public Overrides Property All() As Object()
		Get
			Return MyBase.All
		End Get

		Set(ByVal Value As Object())
			' All cannot be replaced as a whole.
			Throw New System.NotSupportedException
		End Set
	End Property

#End Region ' All


	Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
		' Any column property change is raised as a Column change of this collection.
		MyBase.NotifyPropChange(PropertyIds.Column, propChange)
	End Sub

	''' <summary>
	''' Adds a <see cref="UltraGridColumn"/> to the collection.
	''' </summary>
	''' <param name="column"><see cref="UltraGridColumn"/> to be added</param>
	''' <returns>Index of new <see cref="UltraGridColumn"/></returns>
	Public Function Add(ByVal column As UltraGridColumn) As Integer
		Return Me.Add(column, -1, 0)
	End Function

	''' <summary>
	''' Adds a <see cref="UltraGridColumn"/> to the collection at the specified visible position.
	''' </summary>
	''' <param name="column"><see cref="UltraGridColumn"/> to be added</param>
	''' <param name="visiblePosition">Proposed position of added <see cref="UltraGridColumn"/></param>
	''' <returns>Index of new <see cref="UltraGridColumn"/></returns>
	Public Function Add(ByVal column As UltraGridColumn, ByVal visiblePosition As Integer) As Integer
		Return Me.Add(column, visiblePosition, 0)
	End Function

	''' <summary>
	''' Adds a <see cref="UltraGridColumn"/> to the collection at the specified level.
	''' </summary>
	''' <param name="column"><see cref="UltraGridColumn"/> to be added</param>
	''' <param name="level">Proposed level of added <see cref="UltraGridColumn"/></param>
	''' <returns>Index of new <see cref="UltraGridColumn"/></returns>
	Public Function Add(ByVal column As UltraGridColumn, ByVal level As Short) As Integer
		' This overload needs a Short level; a plain Integer argument picks the
		' visiblePosition overload instead.
		Return Me.Add(column, -1, level)
	End Function

	''' <summary>
	''' Adds a <see cref="UltraGridColumn"/> to the collection at the specified visible position and level
	''' </summary>
	''' <param name="column"><see cref="UltraGridColumn"/> to be added</param>
	''' <param name="visiblePosition">Proposed position of added <see cref="UltraGridColumn"/></param>
	''' <param name="level">Proposed level of added <see cref="UltraGridColumn"/></param>
	''' <returns>Index of new <see cref="UltraGridColumn"/></returns>
	Public Function Add(ByVal column As UltraGridColumn, ByVal visiblePosition As Integer, ByVal level As Short) As Integer
		' Level must be in the range 0 to LevelCount - 1.
		If level < 0 OrElse level >= Me.Group.Band.LevelCount Then Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_148"), level, StringResources.GetString("LE_ArgumentOutOfRangeException_311"))
		If column Is Nothing Then Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_149"))
		If Not Me.ownerGroup.Band Is column.Band Then Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_153"))

		column.SetGroupAndLevel(Me.Group, visiblePosition, level)

		Return MyBase.IndexOf(column)
	End Function


	''' <summary>
	''' Removes the <see cref="UltraGridColumn"/> at the specified index.
	''' </summary>
	''' <param name="index">Index to remove the column from</param>
	Public Sub RemoveAt(ByVal index As Integer)
		Me.Remove(Me.Item(index))
	End Sub

	''' <summary>
	''' Removes the <see cref="UltraGridColumn"/> from the collection.
	''' </summary>
	''' <param name="key">Remove this key value</param>
	Public Sub Remove(ByVal key As String)
		Me.Remove(Me.Item(key))
	End Sub

	''' <summary>
	''' Removes the <see cref="UltraGridColumn"/> from the collection.
	''' </summary>
	''' <param name="column">Remove this UltraGridColumn</param>
	Public Sub Remove(ByVal column As UltraGridColumn)

		If Me.readOnlyValue Then
			Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		End If

		If MyBase.IndexOf(column) >= 0 Then

			' The handler is removed first; DetachColumn then clears the column's group,
			' refreshes the column lists and updates the width.
			RemoveHandler column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

			Me.DetachColumn(column)
		End If
	End Sub

	''' <summary>
	''' Removes all elements from the collection.
	''' </summary>
	Public Sub Clear()
		If Me.readOnlyValue Then
			Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		End If
		Dim col As UltraGridColumn
		Dim iter As GroupColumnEnumerator = Me.GetEnumerator()
		While iter.MoveNext
			col = iter.Current
			RemoveHandler col.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
			' Unlike Remove, this runs no column-list refresh and no width update for each
			' column.
			col.SetGroupRaw(Nothing)
		End While

		MyBase.InternalClear()
	End Sub

	''' <summary>
	''' Gets an enumerator that enumerates all the elements in the collection.
	''' </summary>
	Public Function GetEnumerator() As GroupColumnEnumerator
		Return New GroupColumnEnumerator(Me)
	End Function

	''' <summary>
	''' Returns a cloned list of objects.
	''' </summary>
	''' <returns>The cloned collection of <see cref="UltraGridColumn"/>'s</returns>
	Public Function Clone() As GroupColumnsCollection

		Dim newColGroup As New GroupColumnsCollection(Me.ownerGroup)
		' The clone is read-only. AttachColumn does not check that flag, so the clone can
		' still be filled below.
		newColGroup.SetReadOnly(True)

		If Not newColGroup Is Nothing Then

			Dim i As Integer
			For i = 0 To Me.Count - 1
				' Each column gains one more property-change handler, this one from the clone.
				newColGroup.AttachColumn(Me.Item(i))
			Next i

		End If

		Return newColGroup


	End Function


	' <summary>
	' Adjusts the width range of the group by the width range of one level.
	' </summary>
	Protected Sub AdjustWidthRangeByLevel( _
		ByVal level As Short, _
		ByVal levelWidth As Integer, _
		ByVal levelMinWidth As Integer, _
		ByVal levelMaxWidth As Integer, _
		ByRef maxActualWidth As Integer, _
		ByRef minWidth As Integer, _
		ByRef maxWidth As Integer)

		' Update the maximum possible actual width
		'
		maxActualWidth = Math.Max(maxActualWidth, levelWidth)

		' update the minwidth if necessary
		'
		If levelMinWidth > 0 Then
			' The group must fit the minimum of every level, so the largest minimum wins; 0
			' adds no constraint.
			minWidth = Math.Max(minWidth, levelMinWidth)
		End If

		' update the maxwidth if necessary
		'
		If levelMaxWidth > 0 Then
			If maxWidth = 0 Then
				' A maximum of 0 means unlimited. Once the group is unlimited, a later limited
				' level keeps it unlimited. Example: level 0 with no maximum and level 1 with
				' a maximum of 200 leave the group maximum at 0. Level 0 at 300 and level 1 at
				' 200 give 200.
				maxWidth = If(level > 0, 0, levelMaxWidth)
			Else
				maxWidth = Math.Min(maxWidth, levelMaxWidth)
			End If
		Else
			If levelMaxWidth = 0 Then
				' A level with no maximum makes the group unlimited.
				maxWidth = 0
			End If
		End If

	End Sub

	Friend Sub GetColumnWidthRange(ByVal byMouse As Boolean, ByVal groupResize As Boolean, ByVal column As UltraGridColumn, ByRef minWidth As Integer, ByRef maxWidth As Integer)
		Dim level As Integer = column.Level

		Dim groupWidth As Integer = 0

		Dim visibleColWidth As Integer = 0
		Dim visibleColMinWidth As Integer = 0
		Dim visibleColMaxWidth As Integer = 0

		Dim mouseInColGroup As Boolean = False

		' A locked width fixes the range at the current width.
		If column.LockedWidth Then
			maxWidth = column.GetVisibleWidth(False)
			minWidth = maxWidth
			Return
		End If

		Dim indexColGroup As Integer
		For indexColGroup = 0 To Me.Count - 1
			' This relies on the collection being ordered by level: lower levels are skipped
			' and the scan stops at the first higher level.
			If Me.Item(indexColGroup).Level < level Then Continue For
			If Me.Item(indexColGroup).Level > level Then Exit For

			' Only columns to the right of the given column on its level feed the neighbour
			' totals; groupWidth counts the whole level.
			If column Is Me.Item(indexColGroup) Then
				mouseInColGroup = True
			ElseIf mouseInColGroup Then
				visibleColWidth += Me.Item(indexColGroup).GetVisibleWidth(False)
				If Me.Item(indexColGroup).ShouldSkipResize(byMouse, False, Nothing) Then
					' A column that skips resize counts its current width as both its minimum
					' and its maximum, so it gives up nothing.
					visibleColMinWidth += Me.Item(indexColGroup).GetVisibleWidth(False)
					visibleColMaxWidth += Me.Item(indexColGroup).GetVisibleWidth(False)
				Else
					visibleColMinWidth += Me.Item(indexColGroup).MinWidth
					If Me.Item(indexColGroup).MaxWidth <> 0 Then
						visibleColMaxWidth += Me.Item(indexColGroup).MaxWidth
					End If
				End If
			End If

			groupWidth += Me.Item(indexColGroup).GetVisibleWidth(False)
		Next indexColGroup

		If mouseInColGroup Then

			minWidth = column.MinWidth

			If groupResize Then
				Dim groupMaxActualWidth As Integer = 0
				Dim groupMinWidth As Integer = 0
				Dim groupMaxWidth As Integer = 0
				Me.GetGroupWidthRange(byMouse, False, groupMinWidth, groupMaxWidth, groupMaxActualWidth)

				If groupMaxWidth = 0 Then
					maxWidth = column.MaxWidth
				ElseIf column.MaxWidth = 0 Then
					' On a group resize, the column can take the group's spare width up to the
					' group maximum. Example: width 100, group maximum 500, level total 350:
					' 100 + 150 = 250.
					maxWidth = column.GetVisibleWidth(False) + groupMaxWidth - groupWidth
				Else
					maxWidth = Math.Min(column.GetVisibleWidth(False) + groupMaxWidth - groupWidth, column.MaxWidth)
				End If
			Else
				Dim maxColGroupLeftoverWidth As Integer = Me.ownerGroup.GetEffectiveWidth(False)
				Dim colGroupAdjustment As Integer = If(maxColGroupLeftoverWidth > groupWidth, maxColGroupLeftoverWidth - groupWidth, 0)

				' Without a group resize, the column can grow into the group's unused width
				' plus what the columns to its right on the same level can give up above their
				' minimums. Example: width 100, effective group width 400, level total 350,
				' right-hand columns 150 wide with minimums of 60: 100 + 50 + 90 = 240.
				maxWidth = column.GetVisibleWidth(False) + colGroupAdjustment + visibleColWidth - visibleColMinWidth

				' The visible col width may be larger than the max width so
				' we should not clip it in this scenario.
				'
				If column.MaxWidth > 0 Then
					maxWidth = Math.Min(maxWidth, column.MaxWidth)
				End If
			End If
		Else
			' A column not found on its level here keeps its own limits.
			minWidth = column.MinWidth
			maxWidth = column.MaxWidth
		End If

	End Sub

	Friend Sub GetGroupWidthRange(ByVal byMouse As Boolean, ByVal groupResize As Boolean, ByRef newMinColGroupWidth As Integer, ByRef newMaxColGroupWidth As Integer, ByRef newMaxActualColGroupWidth As Integer)
		Dim currentLevel As Short
		Dim level As Short = -1
		Dim levelWidth As Integer = 0
		Dim levelMinWidth As Integer = 0
		Dim levelMaxWidth As Integer = 0
		Dim foundUnlimitedColumn As Boolean = False

		newMaxActualColGroupWidth = 0
		newMinColGroupWidth = 0
		newMaxColGroupWidth = 0

		' iterate through the column group and find the
		' minimum and maximum group width that each column
		' in the group can be resized to
		'
		For indexColGroup As Integer = 0 To Me.Count - 1

			currentLevel = CShort(Me.Item(indexColGroup).Level)

			Dim column As UltraGridColumn = Me.Item(indexColGroup)

			' A run of consecutive columns on the same level forms one level. It is merged
			' into the totals when the level changes, and once more after the loop.
			If level < 0 Then
				level = currentLevel
			ElseIf level <> currentLevel Then

				' reset the maxWidth if we found a column without max width
				If foundUnlimitedColumn Then levelMaxWidth = 0

				' end of previous level
				'
				Me.AdjustWidthRangeByLevel(level, levelWidth, levelMinWidth, levelMaxWidth, newMaxActualColGroupWidth, newMinColGroupWidth, newMaxColGroupWidth)

				' next level
				level = currentLevel

				levelWidth = 0
				levelMinWidth = 0
				levelMaxWidth = 0
			End If

			' accumulate the column width and minwidth for the level
			levelWidth += column.GetCurrentWidth()

			If column.ShouldSkipResize(byMouse, groupResize, Nothing) Then
				' A column that skips resize adds its current width to both the level minimum
				' and the level maximum.
				levelMinWidth += column.GetVisibleWidth(False)
				levelMaxWidth += column.GetVisibleWidth(False)
			Else
				' otherwise constrain the group by the
				' column's minwidth and maxwidth
				levelMinWidth += column.MinWidth
				' If the column constraint is 0 then no max restriction
				' applies
				If column.MaxWidth = 0 Then
					' Once set, this flag stays set for every level closed afterwards, making
					' their maximum 0 (unlimited).
					foundUnlimitedColumn = True
				Else
					levelMaxWidth += column.MaxWidth
				End If
			End If
		Next indexColGroup

		' reset the maxWidth if we found a column without max width
		If foundUnlimitedColumn Then levelMaxWidth = 0

		' level stays -1 only for an empty collection, which leaves all three outputs at 0.
		If level > -1 Then
			Me.AdjustWidthRangeByLevel(level, levelWidth, levelMinWidth, levelMaxWidth, newMaxActualColGroupWidth, newMinColGroupWidth, newMaxColGroupWidth)
		End If

		If groupResize Then
			Dim groupExtent As Integer = Me.ownerGroup.GetEffectiveWidth(False)

			If newMinColGroupWidth > 0 Then
				newMaxActualColGroupWidth = Math.Max(newMinColGroupWidth, groupExtent)
			End If

			If newMaxColGroupWidth > 0 Then
				' When a maximum exists, this result replaces the one computed just above.
				newMaxActualColGroupWidth = Math.Min(newMaxColGroupWidth, groupExtent)
			End If
		End If
	End Sub

	Protected Sub AdjustLevelWidths(ByVal indexStart As Integer, ByVal byMouse As Boolean, ByVal groupResize As Boolean, ByVal duringDrag As Boolean, ByVal groupWidth As Integer, ByVal columnAdded As Boolean, ByVal column As UltraGridColumn)
		Dim lastVisibleColIndex As Integer = 0
		Dim proportionalColCount As Short = 0
		Dim propColCountNoMaxWidth As Short = 0
		Dim skipColumn As Boolean
		Dim totalColGroupMeasurement As Integer = 0
		Dim totalLeftoverToDistribute As Integer
		Dim visibleColWidth As Integer = 0
		Dim visibleColMinWidth As Integer = 0
		Dim visibleColMaxWidth As Integer = 0
		Dim fixedColMeasurement As Integer = 0
		Dim unlockedColMeasurement As Integer = 0
		Dim unlockedColMinWidth As Integer = 0
		Dim unlockedColMaxWidth As Integer = 0
		Dim propColMeasurement As Integer = 0
		Dim propColMinWidth As Integer = 0
		Dim anUnLimitedUnLocked As Boolean = False
		Dim columnInLevel As Boolean = False
		' indexStart must be the first column of a level; ResizeGroupColumns passes the first
		' index of each level.
		Dim level As Integer = Me.Item(indexStart).Level

		Dim i As Integer
		For i = indexStart To Me.Count - 1
			If Me.Item(i).Hidden Then
				Continue For
			End If

			' Columns must be in level order. The scan ends at the first visible column of
			' another level, and hidden columns are not counted anywhere.
			If level <> Me.Item(i).Level Then Exit For

			visibleColWidth = Me.Item(i).GetVisibleWidth(True)
			visibleColMinWidth = Me.Item(i).MinWidth
			visibleColMaxWidth = Me.Item(i).MaxWidth

			skipColumn = Me.Item(i).ShouldSkipResize(byMouse, groupResize, Nothing)

			If Not column Is Nothing AndAlso column Is Me.Item(i) Then
				columnInLevel = True
			End If

			' Columns that skip resize count only as fixed width and are never resized below.
			If skipColumn Then
				fixedColMeasurement += visibleColWidth
			ElseIf column Is Nothing OrElse Not column Is Me.Item(i) Then
				If Me.Item(i).ProportionalResizeResolved Then
					proportionalColCount += 1S
					propColMeasurement += visibleColWidth
					propColMinWidth += visibleColMinWidth
					If visibleColMaxWidth = 0 Then
						propColCountNoMaxWidth += 1S
					End If
				Else
					unlockedColMeasurement += visibleColWidth
					unlockedColMinWidth += visibleColMinWidth
					unlockedColMaxWidth += visibleColMaxWidth
					If visibleColMaxWidth = 0 Then
						anUnLimitedUnLocked = True
					End If
				End If
			End If

			totalColGroupMeasurement += Me.Item(i).GetVisibleWidth(True)
			lastVisibleColIndex = i
		Next i

		If totalColGroupMeasurement = 0 Then
			Return
		End If

		' A level that holds the given column is left unchanged.
		If columnInLevel Then
			Return
		End If

		' measure difference and get out if no difference
		'
		totalLeftoverToDistribute = groupWidth - totalColGroupMeasurement

		If totalLeftoverToDistribute = 0 Then
			Return
		End If

		If anUnLimitedUnLocked Then
			unlockedColMaxWidth = 0
		End If

		' Handle proportional columns
		'
		Dim totalToDistributeProp As Integer = totalLeftoverToDistribute
		Dim amountAvailableProportional As Integer = 0
		Dim amountToAdd As Integer
		Dim totalAmountDistributed As Integer = 0

		If proportionalColCount > 0 Then
			Dim unresolvedPropColCount As Integer = proportionalColCount

			If totalLeftoverToDistribute < 0 Then
				' Shrinking is limited to what the proportional columns can give up above
				' their minimums. Example: widths summing to 200, minimums summing to 120 and
				' a shortfall of 100 give Max(-100, -80) = -80.
				totalToDistributeProp = Math.Max(totalLeftoverToDistribute, propColMinWidth - propColMeasurement)
				amountAvailableProportional = totalToDistributeProp
			Else
				totalToDistributeProp = groupWidth - totalColGroupMeasurement
				amountAvailableProportional = totalToDistributeProp
			End If

			Dim amountToShare As Integer = amountAvailableProportional

			' iterate and resize columns
			'
			For index As Integer = indexStart To Me.Count - 1
				If totalToDistributeProp = 0 OrElse level <> Me.Item(index).Level Then
					Exit For
				End If

				' only resize those tagged proportional
				skipColumn = Me.Item(index).ShouldSkipResize(byMouse, groupResize, Nothing)

				If Not skipColumn Then
					If column Is Nothing OrElse Not column Is Me.Item(index) Then
						If Me.Item(index).ProportionalResizeResolved Then

							' calculate amount to add
							'
							visibleColWidth = Me.Item(index).GetVisibleWidth(True)

							' The count drops before the test below, so it reaches 0 on the
							' last proportional column of the level.
							unresolvedPropColCount -= 1

							visibleColMinWidth = Me.Item(index).MinWidth
							visibleColMaxWidth = Me.Item(index).MaxWidth

							If amountAvailableProportional < 0 Then
								If unresolvedPropColCount > 0 Then
									' Each proportional column gets a share of the total in
									' proportion to its width, using integer division. The
									' last one gets whatever is left. Example: 90 to share
									' over widths 100 and 200 (300 in all): the first gets
									' 90*100\300 = 30 and the last gets the remaining 60,
									' within its maximum.
									amountToAdd = amountToShare * visibleColWidth \ propColMeasurement
								Else
									amountToAdd = Math.Max(totalToDistributeProp, visibleColMinWidth - visibleColWidth)
								End If

								' Amounts are negative here; this keeps one column's share
								' from going past what is still left to take away.
								amountToAdd = Math.Max(totalToDistributeProp, amountToAdd)
							Else
								If unresolvedPropColCount > 0 Then
									amountToAdd = amountToShare * visibleColWidth \ propColMeasurement
								ElseIf visibleColMaxWidth > 0 Then
									amountToAdd = Math.Min(totalToDistributeProp, visibleColMaxWidth - visibleColWidth)
								Else
									amountToAdd = totalToDistributeProp
								End If

								' Keeps one column's share from going past what is still left
								' to give.
								amountToAdd = Math.Min(totalToDistributeProp, amountToAdd)
							End If

							If amountToAdd <> 0 Then
								Dim newColWidth As Integer = visibleColWidth + amountToAdd
								' If column has MaxWidth, total width of column can't exceed MaxWidth
								If visibleColMaxWidth > 0 AndAlso newColWidth > visibleColMaxWidth Then
									newColWidth = visibleColMaxWidth
								End If
								' If column has MinWidth, total width of column can't be below MinWidth
								If visibleColMinWidth > 0 AndAlso newColWidth < visibleColMinWidth Then
									newColWidth = visibleColMinWidth
								End If
								' Clamping to MinWidth and MaxWidth can make the actual change
								' smaller than the share. Only the actual change is deducted,
								' and the rest goes to the non-proportional pass.
								amountToAdd = newColWidth - visibleColWidth

								totalToDistributeProp -= amountToAdd
								' During a drag the width is only overridden; otherwise
								' SetWidthCore commits it.
								If duringDrag Then
									Me.Item(index).SetWidthOverride(visibleColWidth + amountToAdd)
								Else
									Me.Item(index).SetWidthCore(visibleColWidth + amountToAdd, byMouse, False, False, False, groupResize, True)
								End If
								totalAmountDistributed += amountToAdd
							End If
						End If
					End If
				End If
			Next index
		End If

		' update the amount of leftover
		totalToDistributeProp = totalLeftoverToDistribute - totalAmountDistributed

		' Handle non-proportional columns
		'
		If totalToDistributeProp <> 0 Then

			' start with the last visible column and resize each one
			' going left; the first visible column found is only
			' resized when the group is resized
			'
			Dim firstVisibleColumn As Boolean = True

			For index As Integer = lastVisibleColIndex To 0 Step -1
				If level <> Me.Item(index).Level Then
					' Only columns of this level are touched; the walk ends at the first
					' column of another level.
					Return
				End If

				If Not Me.Item(index).Hidden Then
					skipColumn = Me.Item(index).ShouldSkipResize(byMouse, groupResize, Nothing)

					If Not skipColumn Then
						If column Is Nothing OrElse Not column Is Me.Item(index) Then
							If Not Me.Item(index).ProportionalResizeResolved Then
								visibleColWidth = Me.Item(index).GetVisibleWidth(True)

								If totalLeftoverToDistribute < 0 Then
									visibleColMinWidth = Me.Item(index).MinWidth
									amountToAdd = Math.Max(totalToDistributeProp, visibleColMinWidth - visibleColWidth)
								Else
									visibleColMaxWidth = Me.Item(index).MaxWidth
									' A column with no maximum takes the whole remainder.
									If visibleColMaxWidth = 0 Then
										amountToAdd = totalToDistributeProp
									Else
										amountToAdd = Math.Min(totalToDistributeProp, visibleColMaxWidth - visibleColWidth)
									End If
								End If

								If amountToAdd <> 0 Then
									totalToDistributeProp -= amountToAdd

									' When this column is not resized, its amount is still
									' deducted from the remainder, so columns further left do
									' not receive it.
									If Not firstVisibleColumn OrElse groupResize Then
										If duringDrag Then
											Me.Item(index).SetWidthOverride(visibleColWidth + amountToAdd)
										Else
											Me.Item(index).SetWidthCore(visibleColWidth + amountToAdd, byMouse, False, False, False, groupResize, True)
										End If
									End If

									If totalToDistributeProp = 0 Then
										Return
									End If
								End If
							End If
						End If
					End If

					firstVisibleColumn = False
				End If

				If Me.Item(index) Is Me.Item(0) Then
					Return
				End If
			Next index
		End If
	End Sub 'AdjustLevelWidths

	Friend Sub UpdateGroupWidth(ByVal byMouse As Boolean, ByVal groupResize As Boolean, ByVal duringDrag As Boolean)
		Dim newMinColGroupWidth As Integer = 0
		Dim newMaxColGroupWidth As Integer = 0
		Dim newMaxActualColGroupWidth As Integer = 0

		Me.GetGroupWidthRange(byMouse, groupResize, newMinColGroupWidth, newMaxColGroupWidth, newMaxActualColGroupWidth)

		' the max actual width is passed in as the group width
		If duringDrag Then
			' During a drag the width is overridden instead of applied.
			Me.ownerGroup.SetWidthOverride(newMaxActualColGroupWidth)
			Return
		End If

		Me.ownerGroup.ApplyWidth(newMaxActualColGroupWidth, byMouse, False, False, True)

	End Sub

	Friend Sub ResizeGroupColumns(ByVal byMouse As Boolean, ByVal groupResize As Boolean, ByVal duringDrag As Boolean, ByVal broadcastToLinkedGroups As Boolean, ByVal columnAdded As Boolean, ByVal column As UltraGridColumn)
		Dim currentLevel As Short
		Dim level As Short = -1
		Dim newMinColGroupWidth As Integer = 0
		Dim newMaxColGroupWidth As Integer = 0
		Dim newMaxActualColGroupWidth As Integer = 0

		Me.GetGroupWidthRange(byMouse, groupResize, newMinColGroupWidth, newMaxColGroupWidth, newMaxActualColGroupWidth)

		' The target width is the widest level clamped into the group's range. Example:
		' minimum 150, widest level 120, maximum 400 gives 150. A maximum of 0 means no upper
		' clamp.
		Dim groupWidth As Integer = Math.Max(newMinColGroupWidth, newMaxActualColGroupWidth)
		If newMaxColGroupWidth > 0 Then
			groupWidth = Math.Min(groupWidth, newMaxColGroupWidth)
		End If

		' Start with the left most column
		'
		For i As Integer = 0 To Me.Count - 1

			' IMPORTANT NOTE: column drawing/order and selection
			' is based on the order of the group / collection, not the visible positions
			currentLevel = CShort(Me.Item(i).Level)

			' AdjustLevelWidths runs once at the start of each run of same-level columns.
			If level < 0 Then
				level = currentLevel
				Me.AdjustLevelWidths(i, byMouse, groupResize, duringDrag, groupWidth, columnAdded, column)
			ElseIf level <> currentLevel Then
				' start of next level
				level = currentLevel
				Me.AdjustLevelWidths(i, byMouse, groupResize, duringDrag, groupWidth, columnAdded, column)
			End If

		Next i

		' set the group's extent
		If duringDrag Then
			' During a drag the group width is only overridden. ApplyWidth commits it and may
			' pass it on to linked groups.
			Me.ownerGroup.SetWidthOverride(groupWidth)
			Return
		End If

		Me.ownerGroup.ApplyWidth(groupWidth, byMouse, broadcastToLinkedGroups, False, False)

	End Sub 'ResizeGroupColumns


#Region "FindColumnPosition"

	''<summary>FindColumnPosition - this method gets you the column's level and position within
	''  the level. The position is -1 if the column is not in the group.</summary>
	Friend Function FindColumnPosition(ByVal column As UltraGridColumn, ByRef position As Integer, ByRef level As Short) As Boolean
		Dim colIndex As Integer = -1
		Dim currentLevel As Short = -1
		Dim prevLevel As Short = -1
		Dim itemCount As Integer = 0

		For index As Integer = 0 To Me.Count - 1

			currentLevel = CShort(Me.Item(index).Level)

			' IMPORTANT NOTE: column drawing/order and selection
			' is based on the order of the group / collection, not the visible positions
			If prevLevel < 0 Then
				prevLevel = currentLevel
			ElseIf currentLevel <> prevLevel Then
				prevLevel = currentLevel
				itemCount = 0
			Else
				' Hidden columns are counted too. Example: with levels 0,0,1,1,1, the column
				' at index 3 gives position 1 and level 1.
				itemCount += 1
			End If

			If Me.Item(index) Is column Then
				colIndex = itemCount
				Exit For
			End If
		Next index

		position = colIndex
		level = currentLevel

		' Always True. A missing column shows up as position -1, and level then holds the
		' level of the last column.
		Return True
	End Function 'FindColumnPosition

#End Region ' FindColumnPosition


#Region "MoveColumnToPositionAndLevel"

	''<summary>MoveColumnToPositionAndLevel - This method sets the column's level and position within
	''  the group - Returns true if it was able to set it, returns false if not.</summary>
	Friend Function MoveColumnToPositionAndLevel(ByVal column As UltraGridColumn, ByVal position As Short, ByVal level As Short, ByRef isLevelIndexChange As Boolean) As Boolean
		If Me.readOnlyValue Then
			Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		End If

		isLevelIndexChange = False

		Dim previousPosition As Integer = -1
		Dim previousLevel As Short = -1

		' figure out if the column is in the group
		'
		If Not Me.FindColumnPosition(column, previousPosition, previousLevel) Then
			Return False
		End If

		' make sure the column is in this group
		If previousPosition < 0 Then
			Return False
		End If

		' if it's exactly the same return success
		'
		If previousPosition = position AndAlso previousLevel = level Then
			Return True
		End If

		' Remove and re-insert the column
		'
		Me.Remove(column)
		column.SetGroupRaw(Me.Group)
		Me.InsertColumnAtLevel(column, position, level)

		isLevelIndexChange = True

		Return True
	End Function 'MoveColumnToPositionAndLevel

	Friend Function MoveColumnToPosition(ByVal column As UltraGridColumn, ByVal position As Short, ByRef isLevelIndexChange As Boolean) As Boolean
		If Me.readOnlyValue Then
			Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		End If

		' retrieve the existing column level
		Dim currentLevel As Short = -1
		' GetColumnLevel always returns True; a column outside this group is caught later
		' through position -1.
		If Not Me.GetColumnLevel(column, currentLevel) Then
			Return False
		End If

		Return Me.MoveColumnToPositionAndLevel(column, position, currentLevel, isLevelIndexChange)
	End Function 'MoveColumnToPosition

	Friend Function TryGetColumnPosition(ByVal column As UltraGridColumn, ByRef position As Integer) As Boolean
		Dim tempLevel As Short = -1
		Return Me.FindColumnPosition(column, position, tempLevel)
	End Function 'TryGetColumnPosition

	Friend Function MoveColumnToLevel(ByVal column As UltraGridColumn, ByVal level As Short, ByRef isLevelIndexChange As Boolean) As Boolean
		If Me.readOnlyValue Then
			Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		End If

		' Position -1 never matches a slot, so the column goes after the last column of that
		' level.
		Return Me.MoveColumnToPositionAndLevel(column, -1, level, isLevelIndexChange)
	End Function 'MoveColumnToLevel

	''<summary>GetColumnLevel - Returns the level a column is in, if it was found.</summary>
	Friend Function GetColumnLevel(ByVal column As UltraGridColumn, ByRef level As Short) As Boolean
		Dim position As Integer = -1
		Return Me.FindColumnPosition(column, position, level)
	End Function

#End Region ' MoveColumnToPositionAndLevel

	Public Sub Swap(ByVal ColOne As UltraGridColumn, ByVal ColTwo As UltraGridColumn)
		If Me.readOnlyValue Then
			Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		End If

		' declare local vars
		'
		Dim colOneIndex As Integer = -1
		Dim colTwoIndex As Integer = -1
		Dim colGrpOne As UltraGridColumn = Nothing
		Dim colGrpTwo As UltraGridColumn = Nothing
		Dim j As Integer

		' get the indices of the two columns
		'
		For j = 0 To Me.Count - 1
			' Because of the ElseIf, passing the same column twice leaves colTwoIndex at -1,
			' and the call throws.
			If ColOne Is Me.Item(j) Then
				colOneIndex = j
				colGrpOne = Me.Item(j)
			ElseIf ColTwo Is Me.Item(j) Then
				colTwoIndex = j
				colGrpTwo = Me.Item(j)
			End If
		Next j

		If colOneIndex = -1 OrElse colTwoIndex = -1 Then
			Throw New System.ArgumentException(StringResources.GetString("LE_System.ArgumentException_152"))
		End If

		' Get the levels so the swap is complete
		'
		Dim levelOne As Integer = ColOne.Level
		Dim levelTwo As Integer = ColTwo.Level

		' switch the level of the two columns
		'
		colGrpOne.SetLevel(levelTwo, False)
		colGrpTwo.SetLevel(levelOne, False)

		' Both columns stay in the collection, so their handlers need no change.
		Me.List(colOneIndex) = Me.List(colTwoIndex)
		Me.List(colTwoIndex) = colGrpOne

		Me.UpdateGroupWidth(False, False, False)

		MyBase.NotifyPropChange(PropertyIds.Columns, Nothing)
	End Sub


	''' <summary>
	''' Unlike InsertColumnAt, this does not check the read-only flag.
	''' </summary>
	Friend Function AttachColumn(ByVal column As UltraGridColumn) As Integer
		If column Is Nothing OrElse Not Me.ownerGroup.Band Is column.Band Then Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_153"))

		AddHandler column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
		Return MyBase.InternalAdd(column)
	End Function

	Friend Sub InsertColumnAt(ByVal index As Integer, ByVal column As UltraGridColumn)
		If Me.readOnlyValue Then Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_152"))
		If column Is Nothing OrElse Not Me.ownerGroup.Band Is column.Band Then Throw New System.ArgumentException(StringResources.GetString("LE_ArgumentException_153"))

		AddHandler column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
		MyBase.InternalInsert(index, column)
	End Sub

	''<summary>InsertColumnAtLevel - This method enables us to add a column to a place not just the end of the list.
	''   It also sets the column's new level.</summary>
	Friend Sub InsertColumnAtLevel(ByVal column As UltraGridColumn, ByVal position As Integer, ByVal level As Integer)
		' declare local vars
		'
		Dim groupIndex As Integer = 0 ' actual Item index
		Dim groupPosition As Integer = -1 ' index to insert at (or -1 if not found)
		Dim currLevel As Integer ' level of the item currently being compared
		Dim prevLevel As Integer = -1 ' level of the last item compared
		Dim itemCount As Integer = 0 ' number of items in level group

		' find the index position from the position and level
		'
		For j As Integer = 0 To Me.Count - 1

			currLevel = Me.Item(j).Level

			' IMPORTANT NOTE: column drawing/order and selection
			' is based on the order of the group / collection, not the visible positions
			If prevLevel < 0 Then
				prevLevel = currLevel
			ElseIf currLevel <> prevLevel Then
				prevLevel = currLevel
				itemCount = 0
			Else
				itemCount += 1
			End If

			If level = prevLevel Then

				If position = itemCount Then
					groupPosition = groupIndex
					Exit For
				End If

			ElseIf level < prevLevel Then
				' Reaching a higher level first inserts before it, at the end of the target
				' level. Example: with levels 0,0,1, inserting at level 0, position 5 goes to
				' index 2; inserting at level 2 appends.
				groupPosition = groupIndex
				Exit For
			End If

			groupIndex += 1
		Next j

		' add/insert the column to/in the underlying collection
		'
		If groupPosition >= 0 Then
			Me.InsertColumnAt(groupPosition, column)
		Else
			Me.AttachColumn(column)
		End If

		' Initialize the level of the column
		'
		column.SetLevel(level, False)

		Me.Group.RefreshColumnLists()

		Me.UpdateGroupWidth(False, False, False)
	End Sub 'InsertColumnAtLevel

	''<summary>Internal method used to remove a column from the underlying base collection.</summary>
	Friend Sub DetachColumn(ByVal column As UltraGridColumn)
		MyBase.InternalRemove(column)

		' Un-associate the column from this group
		'
		column.SetGroupRaw(Nothing)

		Me.Group.RefreshColumnLists()

		Me.UpdateGroupWidth(False, False, False)

	End Sub

	Friend Sub ReassignGroup(ByVal band As UltraGridBand, ByVal group As UltraGridGroup)
		Me.ownerGroup = group

		' Resolves IDs read during deserialization against the band of the new group.
		Me.DeserializeColumns(Me.serializedColIDs)
	End Sub

	Friend Sub ReplaceColumns(ByVal columns As UltraGridColumn())
		' Columns added here get no handler and keep their group as it is; Nothing entries are
		' skipped.
		MyBase.InternalClear()

		For i As Integer = 0 To columns.Length - 1
			If Not columns(i) Is Nothing Then
				MyBase.InternalAdd(columns(i))
			End If
		Next i
	End Sub

End Class
#End Region ' GroupColumnsCollection Class

#Region "GroupColumnEnumerator Class"

''' <summary>
''' Class used to iterate through a collection of <see cref="UltraGridColumn"/>'s
''' </summary>
Public Class GroupColumnEnumerator
	Inherits DisposableObjectEnumeratorBase

	' Constructors
	'
	Public Sub New(ByVal columns As GroupColumnsCollection)
		MyBase.New(columns)
	End Sub

	Public Shadows ReadOnly Property Current() As UltraGridColumn
		Get
			Return CType(CType(Me, IEnumerator).Current, UltraGridColumn)
		End Get
	End Property
End Class
#End Region
