' Keeps a band's ordered list of sorted and group-by columns, with the group-by columns always
' forming a prefix at the front. Every public edit is made on a temporary copy of cloned columns.
' AddInternal then fires a cancellable BeforeSortChange and commits the copy back onto the real
' columns through CommitSortedColumns, which bumps the sort version and regenerates the row scroll
' regions. Serialization writes one SerializedColumnID per column, and deserialization keeps those
' IDs until AssignBand or LoadFrom resolves them against the band's columns. The file also holds
' an element that draws the sort arrow and a lazily created string lookup used for exception
' messages and localized categories.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization

#Region "SortedColumnsCollection Class"
<Serializable()> _
Public Class SortedColumnsCollection
	Inherits Infragistics.Shared.KeyedSubObjectsCollectionBase
	Implements System.Runtime.Serialization.ISerializable

	''' <summary>
	''' Columns passed to Add, Insert or SortColumnCore must belong to this band, or an
	''' ArgumentException is thrown; the deserialization constructor leaves it Nothing until
	''' AssignBand.
	''' </summary>
	Private _band As UltraGridBand
	''' <summary>
	''' Set only while BeforeSortChange handlers run, so a handler that calls Insert, Clear or
	''' SortColumnCore gets an exception instead of changing the collection in the middle of the
	''' event.
	''' </summary>
	Private inBeforeSortChange As Boolean = False
	''' <summary>
	''' True only on copies made by CreateTempCopy. On such a copy Add, Remove and Clear edit the
	''' list directly, so SortColumnCore's calls like sortedColumns.Remove(index) never recurse into
	''' SortColumnCore or fire events.
	''' </summary>
	Private ignorePropChanges As Boolean = False
	''' <summary>
	''' Raised by IncrementSortVersion on each committed non-group-by change and on every
	''' RefreshSort.
	''' </summary>
	Private _sortVersion As Integer = 0
	''' <summary>
	''' Filled by the deserialization constructor and indexed by the entry names written in
	''' GetObjectData; AssignBand resolves and then clears it, and LoadFrom may read it from another
	''' collection.
	''' </summary>
	Private serializedColumnIDs As SerializedColumnID() = Nothing
	''' <summary>
	''' True while AddInternal commits, and toggled around parts of RefreshScrollRegions; its
	''' earlier value is restored afterward.
	''' </summary>
	Friend _isSortUpdating As Boolean = False
	''' <summary>
	''' Starts at 5 and is only ever raised, to the serialized Count, by the deserialization
	''' constructor.
	''' </summary>
	Private _initialCapacity As Integer = 5

	Public Sub New( ByVal band As UltraGridBand )
		MyBase.New()

		Me._band = band

	End Sub ' New

	Public ReadOnly Property Band() As UltraGridBand
		Get
			Return Me._band
		End Get
	End Property

	' Removes the columns that don't belong to the band's columns collection
	Friend Sub RemoveForeignColumns()
		' After a removal the index steps back, so the column that slid into slot i is checked
		' next; for example, removing slot 1 of 3 rechecks slot 1 rather than skipping the old
		' slot 2.
		Dim i As Integer = 0
		While i < Me.Count
			If Me._band.Columns.IndexOf(Me(i)) < 0 Then
				MyBase.InternalRemove(Me(i))
				i -= 1
			End If
			i += 1
		End While
	End Sub

	Friend ReadOnly Property SortVersion() As Integer
		Get
			Return Me._sortVersion
		End Get
	End Property 

	' This needs to be true if the column collection is being created on
	' deserialization and it has SerializedColumnIDs defined.
	Friend ReadOnly Property HasSerializedColumnIDs() As Boolean
		Get
			' An array sized from a serialized Count of 0 is empty, so it reports False just as
			' Nothing does.
			Return ( Not Me.serializedColumnIDs Is Nothing AndAlso Me.serializedColumnIDs.Length > 0 )
		End Get
	End Property

	Protected Overrides ReadOnly Property InitialCapacity() As Integer
		Get
               Return Me._initialCapacity
		End Get
	End Property

	Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
		Get
               Return DirectCast(MyBase.GetItem(index), UltraGridColumn)
		End Get
	End Property

	Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraGridColumn
		Get
               Return DirectCast(MyBase.GetItem(key), UltraGridColumn)
		End Get
	End Property

       ' Adds the column without firing events and hooks its property changed notifications
       Friend Function AttachAndAdd( ByVal column As UltraGridColumn) As Integer

           ' The handler is hooked before the add, and no band check, sort event or sort-version
           ' change happens here, unlike Add.
           AddHandler column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

           Return MyBase.InternalAdd(column)
       End Function

	Private Sub GetObjectData( ByVal info As System.Runtime.Serialization.SerializationInfo, _
					ByVal context As System.Runtime.Serialization.StreamingContext ) _
		Implements System.Runtime.Serialization.ISerializable.GetObjectData

		' The assembly name is fixed so the stream names the grid assembly, not whichever assembly
		' did the saving.
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		MyBase.SerializeTag( info )

		' If we have serialized columnIDs, we have to take those into consideration
		' when serializing
		If Me.HasSerializedColumnIDs AndAlso Me.Count = 0 Then

			Dim nonNullCount As Integer = 0

			' Figure out the number of valid serializedColumnIDs entries
			For Each colID As SerializedColumnID In Me.serializedColumnIDs

				If Not colID Is Nothing Then
					nonNullCount += 1
				End If

			Next

			' serialize the count
			Utils.SerializeProperty( info, "Count", nonNullCount )

			' Serialize all the valid SerializedColumnIDs
			Dim written As Integer = 0
			For i As Integer = 0 To Me.serializedColumnIDs.Length - 1

				Dim colID As SerializedColumnID = Me.serializedColumnIDs(i)

				If Not colID Is Nothing Then
					Utils.SerializeProperty( info, written.ToString, colID )
					written += 1
				End If

			Next

			Return

		End If

		Utils.SerializeProperty(info, "Count", Me.Count)


		For i As Integer = 0 To Me.Count - 1
			Dim index As Integer = Me(i).Index
			If Not ( Me(i).IsBound ) Then
				' Unbound columns are stored relative to the first unbound column, and
				' InitializeSerializedItems adds the bound count back: with 5 bound columns, index
				' 6 is stored as 1, and reloading with 7 bound columns resolves it to 8.
				index -= Me.Band.Columns.BoundColumnsCount
			End If
			Dim newColID As New SerializedColumnID( index, _
				Me(i).IsBound, _
				Me(i).SortIndicator, _
				Me(i).IsGroupByColumn, _
				Me(i).Key )

			' Entry names are positions "0", "1", …, which the deserialization constructor parses
			' back into array slots.
			Utils.SerializeProperty(info, i.ToString(), newColID)

		Next
	End Sub

	' Constructor for serialization
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
							ByVal context As System.Runtime.Serialization.StreamingContext)

		' Entries are walked as the formatter supplies them: "Count" allocates the ID array, "Tag"
		' restores the tag, and each SerializedColumnID goes into the slot named by its entry.
		' Null IDs and names outside the array bounds are dropped, and any other entry name is
		' ignored.
		Dim oEnum As System.Runtime.Serialization.SerializationInfoEnumerator = info.GetEnumerator()

		While oEnum.MoveNext()

			Dim entry As System.Runtime.Serialization.SerializationEntry = oEnum.Current

			' If the type of the current entry is SerializedColumnID,
			' deserialize it and store the value in the local array
			If entry.ObjectType Is GetType(SerializedColumnID) Then
				
				' The name is the position string written by GetObjectData, so it parses to the
				' slot index.
				Dim index As Integer = Integer.Parse(entry.Name)

				Dim colID As SerializedColumnID = DirectCast( Utils.DeserializeProperty(entry, GetType(SerializedColumnID), Nothing), SerializedColumnID)

				If Not colID Is Nothing AndAlso _
					index >= 0 AndAlso index < Me.serializedColumnIDs.Length Then

					Me.serializedColumnIDs(index) = colID

				End If

				Continue While
			
			End If

			Select Case entry.Name
			
				Case "Count"

					' grab the count
					Dim count As Integer = DirectCast( Utils.DeserializeProperty(entry, GetType(Integer), 0 ), Integer)

					' The capacity never drops below the default: Count 8 gives 8, while Count 2
					' keeps 5.
					Me._initialCapacity = Math.Max( Me._initialCapacity, count )

					' construct an array of serialized column ids
					Me.serializedColumnIDs = New SerializedColumnID( count - 1 ){}

					Exit Select

				Case "Tag"

					MyBase.DeserializeTag( entry )

					Exit Select
			End Select
		End While
	End Sub

       Public Overloads Sub Remove(ByVal column As UltraGridColumn)

           ' On a temporary copy the column is just taken out of the list; otherwise
           ' SortColumnCore runs with None, which drops it from a copy, adds nothing back and
           ' commits with events.
           If Me.ignorePropChanges Then

               MyBase.InternalRemove(column)
               Return

           End If

           Me.SortColumnCore(column, SortIndicator.None, column.IsGroupByColumn, False, True)

       End Sub

	Public Overloads ReadOnly Property IsFixedSize() As Boolean
		Get
			Return False
		End Get
	End Property

	Public Overloads Sub Insert(ByVal insertIndex As Integer, ByVal column As UltraGridColumn, ByVal groupBy As Boolean)
		If column Is Nothing Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_268"))
		End If

		' The target may be anywhere in the group-by prefix or one past its end: with group-by
		' columns at 0 and 1, indexes 0 to 2 are accepted; with none, only 0.
		If insertIndex > 1 + Me.LastGroupByColIndex Then
			Throw New System.ArgumentOutOfRangeException(StringResources.GetString("LER_Exception_334"))
		End If

		If SortIndicator.Disabled = column.SortIndicator Then
			Throw New System.InvalidOperationException(StringResources.GetString("LER_Exception_335"))
		End If

		' If the specified column is not part of this band then throw an exception
		' instead of silently ignoring an invalid column instance.
		'
		If column.Band IsNot Me._band Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_262"))
		End If

		If groupBy AndAlso DefaultableBoolean.False = column.AllowGroupByResolved Then
			Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_263"))
		End If
		
		If Me.inBeforeSortChange Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_264"))
		End If

		' A column with no sort is inserted ascending, while an existing Ascending or Descending
		' indicator is kept.
		Dim indicator As SortIndicator = CType( IIf( column.SortIndicator = SortIndicator.None, SortIndicator.Ascending, column.SortIndicator ), SortIndicator )

		' Copy the collection and make the changes on the copy
		Dim sortedColumns As SortedColumnsCollection = Me.CreateTempCopy()

		' The clone is taken before the copy is edited, and it is what goes into the copy;
		' CommitSortedColumns later maps it back to the real column.
		Dim newColumn As UltraGridColumn = column.CreateMovingClone( PosChanged.None )

		column.TempSortIndicator = indicator

		' When an already sorted column is moved into the group-by prefix, the column before its
		' old slot, or the band when it was first, has its GroupByHierarchyVersion raised.
		If groupBy AndAlso sortedColumns.FindColumnIndex( column ) >= 0 Then
			Dim removeCol As Integer = sortedColumns.FindColumnIndex( column )
			If removeCol - 1 >= 0 Then
				Dim prevColBeforeGroupByNow As UltraGridColumn = Me(removeCol - 1)
				' Increment the GroupByHierarchyVersion so we know what columns to 
				' bother about versioning.
				'
				prevColBeforeGroupByNow.GroupByHierarchyVersion += 1
				If ( Not prevColBeforeGroupByNow.ClonedFromColumn Is Nothing ) Then
					prevColBeforeGroupByNow.ClonedFromColumn.GroupByHierarchyVersion += 1
				End If
			Else
				' If this is the first col then increment the band's GroupByHierarchyVersion
				' because it can affect the band.
				'
				Me.Band.GroupByHierarchyVersion += 1
			End If
		End If


		Try

			' If the column is already sorted, adjust the insert index
			If sortedColumns.FindColumnIndex(column) >= 0 Then
				Dim existingIndex As Integer = sortedColumns.FindColumnIndex(column)
				' Removing an earlier entry shifts later slots down by one: existing at 0 with
				' insertIndex 2 becomes insertIndex 1 after the removal.
				If existingIndex < insertIndex Then
					insertIndex -= 1
				End If

				If existingIndex >= 0 Then
					sortedColumns.Remove(existingIndex)
				End If
			End If
		Catch
			' An exception should never be thrown here. If it is, swallow it.
		End Try


		Select Case indicator
			Case SortIndicator.None, _
						SortIndicator.Disabled
				' Nothing needs to be added to the 
				' copied collection for these cases.
			Case Else
				If Not newColumn Is Nothing Then

					newColumn.SetSortIndicatorRaw( indicator )

					newColumn.TempSortIndicator = indicator
					newColumn.TempIsGroupByColumn = groupBy
					If groupBy Then
						' Group-by columns go to the exact slot, and the column just above it, or
						' the band when the slot is 0, has its hierarchy version raised.
						sortedColumns.InternalInsert(insertIndex, newColumn)

						If insertIndex - 1 >= 0 Then
							sortedColumns(insertIndex - 1).GroupByHierarchyVersion += 1
						Else
							Me.Band.GroupByHierarchyVersion += 1
						End If
					Else
						' In the non-group-by branch the clone is appended after all current
						' entries, whatever insertIndex was.
						sortedColumns.InternalAdd(newColumn)
					End If
				End If
				Exit Select
		End Select


		' Assign the copied sort collection back
		Me.AddInternal(sortedColumns, True, groupBy)
	End Sub

	''' <summary>
	''' The lookup tries, in order, the key, the instance, the column it was cloned from, and then a
	''' column index match within the same band, with clone sources counted too. This lets clones
	''' from CreateTempCopy or CreateMovingClone match their originals. It returns -1 when every
	''' stage fails.
	''' </summary>
	Friend Function FindColumnIndex(ByVal column As UltraGridColumn ) As Integer
		Dim i As Integer
		i = Me.IndexOf(column.Key)

		If i < 0 Then
			i = MyBase.IndexOf(column)
		End If

		If i < 0 AndAlso Not column.ClonedFromColumn Is Nothing Then
			i = MyBase.IndexOf(column.ClonedFromColumn)
		End If

		' Also compare against the column index.
		'
		If i < 0 Then
			Dim colIndex As Integer = column.Index

			If colIndex < 0 AndAlso Not column.ClonedFromColumn Is Nothing Then
				colIndex = column.ClonedFromColumn.Index
			End If

			If colIndex >= 0 Then
				Dim sortedCol As UltraGridColumn
				For j As Integer = 0 To Me.Count - 1
					sortedCol = Me(j)

					If column.Band Is sortedCol.Band Then
						If sortedCol.Index = colIndex OrElse _
							( Not sortedCol.ClonedFromColumn Is Nothing AndAlso _
							  sortedCol.ClonedFromColumn.Index = colIndex ) Then

							i = j
							Exit For
						End If
					End If
				Next

			End If
		End If

		Return i
	End Function

       ''' <summary>
       ''' This low-level insert hooks the handler and places the column without the band, sort
       ''' indicator or BeforeSortChange checks made by the three-argument Insert.
       ''' </summary>
       Public Overloads Sub Insert(ByVal index As Integer, ByVal value As Object)

           If value Is Nothing Then

               Throw New ArgumentException( StringResources.GetString( "LE_ArgumentException_265" ) )

           End If

           Dim column As UltraGridColumn = TryCast(value, UltraGridColumn)

           Dim objIndex As Integer

           If column Is Nothing Then

               Throw New ArgumentException( StringResources.GetFormattedString("LER_Exception_323", value.GetType().Name ) )

           End If

           ' hook property changed notifications
           AddHandler column.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

           ' if index is <= last group by position then
           ' it is a groupBy column
           If index <= Me.LastGroupByColIndex Then
               ' A slot inside the group-by prefix marks the column group-by. Any earlier entry
               ' for it is removed first through Remove(Integer), which fires sort events unless
               ' this is a temporary copy.
               column.SetIsGroupByColumn( True )
               ' make sure we don't already have this item with
               ' some other sort order
               Try
                   objIndex = Me.FindColumnIndex(column)

                   If objIndex >= 0 Then
                       Me.Remove(objIndex)
                   End If
               Catch
               End Try

               MyBase.InternalInsert(index, column)
               Return

           End If

           MyBase.InternalInsert(index, column)

       End Sub

	Public Overrides ReadOnly Property IsReadOnly() As Boolean
		Get
			Return False
		End Get
	End Property

	' Returns -1 when there are no group by columns.
	Friend ReadOnly Property LastGroupByColIndex() As Integer
		Get
			' The scan stops at the first non-group-by column, which relies on group-by columns
			' forming the prefix: [G, G, S] gives 1, [S] gives -1, [G, G] ends the loop at 2 and
			' the check below returns 1, and an empty list returns -1.
			Dim sortedIndex As Integer = 0

			While sortedIndex < Me.Count

				If Not Me(sortedIndex).IsGroupByColumn Then

					Return sortedIndex - 1

				End If

				sortedIndex += 1

			End While

			If sortedIndex - 1 >= 0 AndAlso Me( sortedIndex - 1 ).IsGroupByColumn Then
				Return sortedIndex - 1
			End If

			Return -1
		End Get
	End Property

	Friend ReadOnly Property LastGroupByColumn() As UltraGridColumn
		Get
               Dim idx As Integer = Me.LastGroupByColIndex

			If idx >= 0 Then
				Return Me(idx)
			End If

			Return Nothing
		End Get
	End Property

	Friend Sub RemoveGroupByColumns()
		Dim i As Integer = 0
		Dim sortedCol As UltraGridColumn
		While i < Me.Count
			sortedCol = Me(i)

			If sortedCol.IsGroupByColumn Then
				' The flag is cleared before RemoveAt, so the removal through Remove and
				' SortColumnCore is processed as a non-group-by change; the index then steps back
				' for the shifted column.
				sortedCol.SetIsGroupByRaw(False)
				Me.RemoveAt(i)
				i -= 1
			End If
			i += 1
		End While

		' Called after the loop even when nothing was removed.
		Me.Band.DirtyGroupByColumnCache()
	End Sub

       Public Overloads Function Add(ByVal column As UltraGridColumn, ByVal descending As Boolean, ByVal groupBy As Boolean) As Integer
           If column Is Nothing Then

               Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_266"))

           End If

           ' If the specified column is not part of this band then throw an exception
           ' instead of silently ignoring an invalid column instance.
           '
           If column.Band IsNot Me._band Then
               Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_267"))
           End If

           Dim indicator As SortIndicator = CType(IIf(descending, SortIndicator.Descending, SortIndicator.Ascending), SortIndicator)

           ' On a temporary copy the column is placed directly, with no events. Group-by columns
           ' go at the end of the prefix and others are appended, and the position is returned:
           ' with one group-by column, a new group-by column lands at 1.
           If Me.ignorePropChanges Then
               column.TempSortIndicator = indicator
               column.TempIsGroupByColumn = groupBy

               ' First remove the column from the list since no two 
               ' columns can occupy the same slot in the collection
               If MyBase.Contains(column) Then
                   MyBase.InternalRemove(column)
               End If

               If groupBy Then
                   Dim insertIndex As Integer = 1 + Me.LastGroupByColIndex

                   MyBase.InternalInsert(insertIndex, column)

                   Return insertIndex
               End If

               Return MyBase.InternalAdd(column)
           End If

           ' Existing sorts are kept and events fire; the real column is in the list afterwards
           ' only if the change committed, so a cancelled BeforeSortChange returns -1.
           Me.SortColumnCore(column, indicator, groupBy, False, True)

           If MyBase.Contains(column) Then
               Return MyBase.IndexOf(column)
           End If
           Return -1
       End Function

       Public Overloads Function Add(ByVal column As UltraGridColumn, ByVal descending As Boolean) As Integer
           Return Me.Add(column, descending, False)
       End Function

       ' Overloads that take a key rather than a column
       Public Overloads Function Add(ByVal key As String, ByVal descending As Boolean, ByVal groupBy As Boolean) As Integer
           ' The key is resolved against the band's columns, so only columns of this band can be
           ' added by key.
           Return Me.Add(Me._band.Columns(key), descending, groupBy)
       End Function

       Public Overloads Function Add(ByVal key As String, ByVal descending As Boolean) As Integer
           Return Me.Add(Me._band.Columns(key), descending)
       End Function

       Public Overloads Sub Remove(ByVal index As Integer)
           ' Each index, key and RemoveAt overload resolves the column first and follows the same
           ' path as Remove(column).
           Me.Remove(Me(index))
       End Sub

       Public Overloads Sub Remove(ByVal key As String)
           Me.Remove(Me(key))
       End Sub

       Public Sub RemoveAt(ByVal index As Integer)
           Me.Remove(Me(index))
       End Sub

       ' In the case where the band or layout is being reinitialized, we need
       ' to repopulate the sorted collection based on what was serialized there
       Friend Sub AssignBand(ByVal newBand As UltraGridBand)
           ' The band must be set before InitializeSerializedItems, which reads it; the IDs are
           ' then dropped so later serialization writes the live columns.
           Me._band = newBand

           ' Initialize the serialized items in the collection
           Me.InitializeSerializedItems(Me.serializedColumnIDs)

           ' Clear out the serializedColumnIDs array. 
           Me.serializedColumnIDs = Nothing

           For i As Integer = 0 To Me.Count - 1
               ' Columns restored from IDs are reassigned to the new band and hooked here, since
               ' InitializeSerializedItems adds them without hooking.
               Me(i).AssignBand(Me._band, False)
               ' Hook the property changed notifications of the column
               AddHandler Me(i).SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
           Next

       End Sub

       Private Sub InitializeSerializedItems(ByVal ids() As SerializedColumnID)
           If ids Is Nothing OrElse Me._band Is Nothing Then

               Return

           End If

           Dim column As UltraGridColumn = Nothing

           For i As Integer = 0 To ids.Length - 1
               column = Nothing
               Try
                   ' A key match is tried first, with lookup exceptions swallowed, so a renamed or
                   ' missing key falls back to the stored index.
                   If ids(i).Key.Length > 0 Then
                       column = Me._band.Columns(ids(i).Key)
                   End If
               Catch
               End Try

               If column Is Nothing Then
                   Dim index As Integer = ids(i).RelativeIndex

                   If Not ids(i).Bound Then
                       ' This reverses the offset from GetObjectData: relative index 1 of an
                       ' unbound column becomes 1 plus the current bound column count.
                       index += Me.Band.Columns.BoundColumnsCount
                   End If

                   Try
                       column = Me._band.Columns(index)
                   Catch
                   End Try
               End If

               If Not column Is Nothing Then
                   ' Flags are set raw and the column is added without events, so restoring a
                   ' saved sort fires neither BeforeSortChange nor AfterSortChange; IDs that
                   ' resolve to no column are skipped.
                   column.SetIsGroupByRaw(ids(i).IsGroupByColumn)
                   column.SetSortIndicatorRaw(ids(i).SortIndicator)

                   MyBase.InternalAdd(column)
               End If
           Next

           Me.Band.DirtyGroupByColumnCache()
       End Sub

       ' Syncs the collection with the passed in columns.
       ' This does not fire any property changed notifications.
       Friend Sub SetColumns(ByVal newSortedColumnObjects() As UltraGridColumn)
           ' The list is replaced as given; null entries are skipped and no property changed
           ' handlers are hooked here.
           MyBase.InternalClear()

           For i As Int32 = 0 To newSortedColumnObjects.Length - 1
               If Not newSortedColumnObjects(i) Is Nothing Then
                   MyBase.InternalAdd(newSortedColumnObjects(i))
               End If
           Next i
       End Sub

	Friend Sub ResetSorting()
		Dim i As Integer
		For i = 0 To Me.Count - 1
			Dim col As UltraGridColumn = Me(i)
			If Not col Is Nothing Then
				' Each column's flags are cleared before the list is emptied, so no column left
				' out of the collection keeps a stale group-by flag or indicator.
				col.SetIsGroupByRaw(False)
				col.SetSortIndicatorInternal(SortIndicator.None)
			End If
		Next i

		MyBase.InternalClear()
	End Sub

	Public Overloads Sub Clear()
           ' A temporary copy is cleared directly; this is also what sortedColumns.Clear() does
           ' inside SortColumnCore and CommitSortedColumns.
           If Me.ignorePropChanges Then
               Me.ResetSorting()
               Return
           End If

		If Me.inBeforeSortChange Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_264"))
		End If

		' Only the first entry is checked, because group-by columns sit at the front.
		Dim anyGroupByColumns As Boolean = Me.Count > 0 AndAlso Me(0).IsGroupByColumn

		Try
			Dim sortedColumns As SortedColumnsCollection = Me.CreateTempCopy()

			' The empty copy is committed through AddInternal, so a BeforeSortChange handler can
			' cancel the clear.
			sortedColumns.Clear()

			' perform copy back
			Me.AddInternal(sortedColumns, True, False)
		Finally
			' The group-by cache is dirtied even if the clear was cancelled or threw.
			If anyGroupByColumns Then
				Me.Band.DirtyGroupByColumnCache()
			End If
		End Try
	End Sub

	''' <summary>
	''' This is the shared path for Add, Remove and LoadFrom. It clones the collection, removes any
	''' existing entry for the column, drops the sorts after the group-by prefix when
	''' clearOtherSorts is set, and then adds a clone with the new indicator unless that indicator
	''' is None or Disabled. The copy is committed through AddInternal, which fires events only when
	''' sortVersionChange is True.
	''' </summary>
	Friend Sub SortColumnCore(ByVal column As UltraGridColumn, ByVal indicator As SortIndicator, ByVal groupBy As Boolean, ByVal clearOtherSorts As Boolean, ByVal sortVersionChange As Boolean)

           If column Is Nothing Then

               Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_268"))

           End If

           ' If the specified column is not part of this band then throw an exception
           ' instead of silently ignoring an invalid column instance.
           '
           If column.Band IsNot Me._band Then
               Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_262"))
           End If

           If Me.inBeforeSortChange Then
               Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_264"))
           End If

           ' Copy the collection and make the changes on the copy
           Dim sortedColumns As SortedColumnsCollection = Me.CreateTempCopy()

		Dim newColumn As UltraGridColumn = column.CreateMovingClone(PosChanged.None)

		column.TempSortIndicator = indicator

		' The copy's Remove goes straight to InternalRemove because the copy has ignorePropChanges
		' set.
		If groupBy AndAlso sortedColumns.FindColumnIndex(column) >= 0 Then
			Dim removeCol As Integer = sortedColumns.FindColumnIndex(column)
			If removeCol - 1 >= 0 Then
				Dim prevColBeforeGroupByNow As UltraGridColumn = Me(removeCol - 1)
				' Increment the GroupByHierarchyVersion so we know what columns to 
				' bother about versioning.
				'
				prevColBeforeGroupByNow.GroupByHierarchyVersion += 1
				If Not prevColBeforeGroupByNow.ClonedFromColumn Is Nothing Then
					prevColBeforeGroupByNow.ClonedFromColumn.GroupByHierarchyVersion += 1
				End If
			Else
				' If this is the first col then increment the band's GroupByHierarchyVersion
				' because it can affect the band.
				'
				Me.Band.GroupByHierarchyVersion += 1
			End If
			sortedColumns.Remove(removeCol)
		End If

		If clearOtherSorts Then
			' Only non-group-by sorts are cleared: with [G0, S1, S2], firstSortIndex is 1 and
			' entries are removed at 1 until the copy is [G0].
			If Me.LastGroupByColIndex >= 0 Then
				Dim firstSortIndex As Integer = 1 + Me.LastGroupByColIndex
				While firstSortIndex < sortedColumns.Count
					sortedColumns.RemoveAt(firstSortIndex)
				End While
			Else
				sortedColumns.Clear()
			End If
		Else
			Try

				' Remove the column from the collection if it already exists
				Dim removeIndex As Integer = sortedColumns.FindColumnIndex(column)
				If removeIndex >= 0 Then
					sortedColumns.Remove(removeIndex)
				End If
			Catch
				' An exception should never be thrown here. If it is, swallow it.
			End Try
		End If


		Select Case indicator
			Case SortIndicator.None, _
						SortIndicator.Disabled

				' Nothing needs to be added to the 
				' copied collection for these cases.
			Case Else

				If Not newColumn Is Nothing Then

					newColumn.SetSortIndicatorRaw(indicator)

					newColumn.TempSortIndicator = indicator
					newColumn.TempIsGroupByColumn = groupBy
					If groupBy Then
						If sortedColumns.Contains(newColumn) Then
							sortedColumns.Remove(newColumn)
						End If

						' The position is taken from the copy after removals: a copy [G, G, S]
						' gives 1, so the clone is inserted at 2, just after the prefix.
						Dim lastGroupByIndex As Integer = sortedColumns.LastGroupByColIndex

						' Increment the GroupByHierarchyVersion so we know what columns to 
						' bother about versioning.
						'
						If lastGroupByIndex >= 0 Then
							Me(lastGroupByIndex).GroupByHierarchyVersion += 1
						Else
							' If this is the first col then increment the band's GroupByHierarchyVersion
							' because it can affect the band.
							'
							Me.Band.GroupByHierarchyVersion += 1
						End If

						sortedColumns.InternalInsert(1 + lastGroupByIndex, newColumn)

					Else
						If sortedColumns.Contains(newColumn) Then
							sortedColumns.Remove(newColumn)
						End If

						sortedColumns.InternalAdd(newColumn)

					End If

				End If
				Exit Select

		End Select

		' Assign the copied sort collection back
		If Not Me.AddInternal(sortedColumns, sortVersionChange, groupBy) Then

               ' A removed column is absent from the committed list, so CommitSortedColumns never
               ' writes its indicator; a committed None or Disabled is applied to the real column
               ' here.
               If indicator = SortIndicator.None OrElse _
                  indicator = SortIndicator.Disabled Then

                   column.SetSortIndicatorRaw(indicator)
                   column.TempSortIndicator = indicator
               End If
           End If

	End Sub

       ' Fires the sort change events and commits the copied collection.
       ' Returns true if the change was cancelled.
       Private Function AddInternal(ByVal sortedColumns As SortedColumnsCollection, ByVal sortVersionChange As Boolean, ByVal groupBy As Boolean) As Boolean
           ' Events fire only when the layout's control is an UltraGrid, sortVersionChange was
           ' asked for and InitializeLayout is not running; otherwise the copy is committed
           ' silently. The return value is True only when BeforeSortChange was cancelled.
           Me._isSortUpdating = True

           Dim cancel As Boolean = False
           Try
               Dim grid As GridEventManager = Nothing
               Dim g As UltraGrid = TryCast(Me._band.Layout.Grid, UltraGrid)
               If g IsNot Nothing Then
                   grid = g.EventManager
               End If

               ' if grid is null then don't fire any events
               '
               If grid Is Nothing Then
                   sortVersionChange = False
               End If

               If sortVersionChange Then
                   sortVersionChange = Not grid.InProgress(GridEventIds.InitializeLayout)
               End If

               If sortVersionChange Then

                   Me.inBeforeSortChange = True

                   Dim beforeSortChange As New BeforeSortChangeEventArgs(Me._band, sortedColumns)

                   ' Handlers see the proposed collection of clones, and inBeforeSortChange blocks
                   ' changes to this collection while they run.
                   grid.Grid.FireEvent(GridEventIds.BeforeSortChange, beforeSortChange)

                   If beforeSortChange.Cancel Then
                       cancel = True
                   End If
                   Me.inBeforeSortChange = False
               End If

               If Not cancel Then

                   Me.CommitSortedColumns(sortedColumns, groupBy)
                   ' Cleared before AfterSortChange fires, so its handlers see the update as
                   ' finished.
                   Me._isSortUpdating = False

                   If sortVersionChange Then

                       ' Fire event to indicate that the sort order for this band has changed
                       Dim args As New BandEventArgs(Me._band)

                       grid.Grid.FireEvent(GridEventIds.AfterSortChange, args)
                   End If

               End If
           Finally
               ' Both flags are reset even if a handler or the commit throws.
               Me._isSortUpdating = False
               Me.inBeforeSortChange = False
           End Try

           Return cancel

       End Function

	' Copies the columns of the passed in collection into this collection using the
	' original columns and not their temp clones.
	Friend Sub CommitSortedColumns(ByVal sortedColumns As SortedColumnsCollection, ByVal groupBy As Boolean)
		' ResetSorting clears the flags of every column held until now, so columns missing from
		' the new list lose their sort and group-by state.
		Me.ResetSorting()

		If sortedColumns.Count > 0 Then

               Dim i As Integer = 0

               Dim realCol As UltraGridColumn
               While i < sortedColumns.Count
                   If Not sortedColumns(i) Is Nothing Then
                       ' Get the columns from the original column context
                       realCol = sortedColumns(i).ClonedFromColumn
                       If realCol Is Nothing Then
                           realCol = sortedColumns(i)
                       End If

                       ' List.Add bypasses InternalAdd, so no property changed handler is hooked
                       ' here.
                       Me.List.Add(realCol)
                       realCol.SetIsGroupByRaw(sortedColumns(i).TempIsGroupByColumn)
                       realCol.SetSortIndicatorInternal(sortedColumns(i).TempSortIndicator)

                       ' Make its GroupByHierarchyVersion same as the one of the cloned col.
                       '
                       realCol.GroupByHierarchyVersion = Math.Max(realCol.GroupByHierarchyVersion, sortedColumns(i).GroupByHierarchyVersion)
                   End If
                   i += 1
               End While

               ' Clearing the copy runs ResetSorting on its clones, since the copy has
               ' ignorePropChanges set.
               sortedColumns.Clear()
           End If

           ' Non-group-by commits raise the sort version; group-by commits only refresh the scroll
           ' regions.
           If Not groupBy Then
               Me.IncrementSortVersion()
               Me.RefreshScrollRegions()
               Return
           End If

           Me.RefreshScrollRegions()
       End Sub

       Friend Sub RefreshScrollRegions()
           If Me.Band Is Nothing Then
               Return
           End If

           If Me.Band.Layout Is Nothing Then
               Return
           End If

           Dim regions As RowScrollRegionsCollection = Me.Band.Layout.RowScrollRegions
           If regions Is Nothing OrElse regions.Count <= 0 Then
               Return
           End If

           Dim oldIsSortUpdating As Boolean = Me._isSortUpdating
           Try
               Try
                   ' Every region's scrolled-to-top state is recorded before any region
                   ' regenerates. Only those regions then get their first row reset to the
                   ' layout's first row.
                   Dim resetFirstRows(regions.Count - 1) As Boolean
                   Dim idx As Integer = 0
                   While idx < regions.Count
                       Dim region As RowScrollRegion = regions(idx)
                       Me._isSortUpdating = True
                       resetFirstRows(idx) = region.IsScrolledToTop() AndAlso region.HasScrollableRows()
                       idx += 1
                   End While

                   idx = 0
                   While idx < regions.Count
                       Dim region As RowScrollRegion = regions(idx)
                       Dim resetFirstRow As Boolean = resetFirstRows(idx)
                       region.RegenerateRows(True, resetFirstRow)
                       If resetFirstRow Then
                           ' The flag is cleared just before FirstRow is set and restored from
                           ' oldIsSortUpdating in the Finally block.
                           Me._isSortUpdating = False
                           region.FirstRow = Me.Band.Layout.Rows.GetFirstRow()
                       End If
                       idx += 1
                   End While

                   Me.Band.Layout.ColScrollRegions.DirtyMetrics()
               Catch
               End Try
           Finally
               Me._isSortUpdating = oldIsSortUpdating
           End Try

       End Sub

       Friend Sub IncrementSortVersion()
           Me._sortVersion += 1

       End Sub

	' Causes the band's rows to resort.
	'
	Public Sub RefreshSort(ByVal regroupBy As Boolean)
		' The sort version is raised on every call; regroupBy additionally dirties the group-by
		' cache.
		If regroupBy AndAlso Not Me.Band Is Nothing Then
			' This will cause the band to regroup by.
			'
			Me.Band.DirtyGroupByColumnCache()
		End If

           Me.IncrementSortVersion()
           Me.RefreshScrollRegions()
       End Sub

	' Creates a copy of this collection holding clones of the columns.
	'
	Friend Function CreateTempCopy() As SortedColumnsCollection
		Dim sortedColumns As New SortedColumnsCollection(Me._band)

		' The copy fires no events and edits its list directly, which is how the callers of
		' CreateTempCopy change it freely before committing.
		sortedColumns.ignorePropChanges = True

		Try

			Dim i As Integer = 0
			While i < Me.Count

				Dim cloned As Object = Me(i).CloneColumn()

				sortedColumns.List.Add(cloned)
				' The temp fields are seeded on both the original and its clone from the current
				' values, so CommitSortedColumns can read them for entries that were left
				' unchanged.
				Me(i).TempSortIndicator = Me(i).SortIndicator
				CType(cloned, UltraGridColumn).TempSortIndicator = Me(i).SortIndicator

				Me(i).TempIsGroupByColumn = Me(i).IsGroupByColumn
                   CType(cloned, UltraGridColumn).TempIsGroupByColumn = Me(i).IsGroupByColumn

				i += 1
			End While
		Catch
			' Any failure while cloning makes the method return Nothing instead of a partial copy.
			sortedColumns = Nothing
		End Try

		Return sortedColumns

	End Function


       Friend Sub LoadFrom(ByVal otherCollection As SortedColumnsCollection, ByVal props As PropertyCategories)

           ' Nothing is loaded unless the SortedColumns category is requested.
           If (props And PropertyCategories.SortedColumns) <> PropertyCategories.SortedColumns Then
               Return
           End If

           If otherCollection.ShouldSerializeTag() Then
               Me.tagValue = otherCollection.Tag
           End If

           Dim groupByColumns As ArrayList = New ArrayList(Math.Min(5, otherCollection.Count))
           Dim idx As Integer
           For idx = 0 To otherCollection.Count - 1
               If otherCollection(idx).IsGroupByColumn Then
                   groupByColumns.Add(otherCollection(idx))
               End If
           Next idx

           ' Clear goes through the normal path, so it fires sort events unless this is a
           ' temporary copy.
           Me.Clear()

           Dim groupByIdx As Integer
           For groupByIdx = 0 To groupByColumns.Count - 1
               ' The source's group-by columns were recorded before Clear and are marked group-by
               ' again here.
               CType(groupByColumns(groupByIdx), UltraGridColumn).SetIsGroupByRaw(True)
           Next groupByIdx

           ' When the source still holds unresolved IDs, they are resolved against this band and
           ' used instead of the column matching below.
           If Not otherCollection.serializedColumnIDs Is Nothing Then

               ' try to initialize the new serialized items
               Me.InitializeSerializedItems(otherCollection.serializedColumnIDs)
               Return

           End If

           ' get the new sorted column info off the 
           ' passed in collection
           If otherCollection.Count < 1 Then
               Return
           End If

           ' get new columns collection
           Dim newColumns As ColumnsCollection = Me._band.Columns

           ' make sure its ok
           If newColumns Is Nothing Then
               Return
           End If

           ' loop through the sorted columns on the passed
           ' in collection and if the column is available
           ' in the current collection sort by it
           For i As Int32 = 0 To otherCollection.Count - 1
               For j As Int32 = 0 To newColumns.Count - 1
                   ' Each match is applied with sortVersionChange False, so no events fire.
                   ' Group-by columns are appended to the prefix and the other sorts appended in
                   ' the source's order.
                   If newColumns(j).IsSameColumnAs(otherCollection(i)) Then
                       Me.SortColumnCore(newColumns(j), otherCollection(i).SortIndicator, otherCollection(i).IsGroupByColumn, False, False)
                   End If

               Next j
           Next i
       End Sub

End Class

#End Region

#Region "SortedColumnEnumerator Class"

Public Class SortedColumnEnumerator
	Inherits Infragistics.Shared.DisposableObjectEnumeratorBase
	Public Sub New( ByVal sortedColumns As SortedColumnsCollection )
		MyBase.New( sortedColumns )
	End Sub

	Public Shadows ReadOnly Property Current() As UltraGridColumn
		Get

			' The base enumerator's Current is cast to the column type.
			Return CType(CType(Me, IEnumerator).Current, UltraGridColumn)

		End Get
	End Property
End Class
#End Region


       ''' <summary>
       ''' Draws the ascending/descending sort indicator
       ''' </summary>
       Public Class SortIndicatorUIElement
           Inherits UIElement

#Region "Class Variables"

           ''' <summary>
           ''' This flag chooses between the ascending and descending point sets in DrawForeground.
           ''' </summary>
           Private isAscending As Boolean

           ''' <summary>
           ''' The arrow size drives the centering in DrawForeground; the point tables stay within
           ''' an 8 by 8 box.
           ''' </summary>
           Friend Shared ArrowHeight As Int32 = 8
           Friend Shared ArrowWidth As Int32 = 8

#End Region 'Class Variables

           Public Sub New(ByVal parent As UIElement, ByVal ascending As Boolean)
               MyBase.New(parent)
               Me.isAscending = ascending
           End Sub

#Region "Methods"
           Friend Sub SetAscending(ByVal value As Boolean)
               Me.isAscending = value
           End Sub 'SetAscending

           ''' <summary>
           ''' Border, focus, back color and image background drawing are all overridden empty, so
           ''' only the arrow outline is drawn.
           ''' </summary>
           Protected Overrides Sub DrawBorders(ByRef drawParams As UIElementDrawParams)
           End Sub

           Protected Overrides Sub DrawFocus(ByRef drawParams As UIElementDrawParams)
           End Sub

           Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
           End Sub

           Protected Overrides Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)
           End Sub

           Protected Overrides Sub DrawForeground(ByRef drawParams As UIElementDrawParams)
               Dim rect As System.Drawing.Rectangle = Me.rectValue
               ' The box is centered in the element: a rectangle at left 10 with width 20 gives
               ' offsetX 10 + (20 - 8) \ 2 = 16.
               Dim offsetY As Integer = rect.Top + (rect.Height - ArrowHeight) \ 2
               Dim offsetX As Integer = rect.Left + (rect.Width - ArrowWidth) \ 2
               Dim darkPoints As System.Drawing.Point() = Nothing
               Dim lightPoints As System.Drawing.Point() = Nothing
               Dim ascendingDark As System.Drawing.Point()
               Dim descendingDark As System.Drawing.Point()
               Dim ascendingLight As System.Drawing.Point()
               Dim descendingLight As System.Drawing.Point()
               Dim j As Integer
               Dim k As Integer
               Dim pen As System.Drawing.Pen

               ' Coordinates are relative to the box's top-left corner. The arrays are rebuilt on
               ' each call, so shifting them in place below never adds the offset twice.
               ascendingDark = New System.Drawing.Point() { _
                   New System.Drawing.Point(0, 5), _
                   New System.Drawing.Point(1, 5), _
                   New System.Drawing.Point(1, 3), _
                   New System.Drawing.Point(2, 3), _
                   New System.Drawing.Point(2, 1), _
                   New System.Drawing.Point(3, 1), _
                   New System.Drawing.Point(3, 0), _
                   New System.Drawing.Point(3, 1)}

               descendingDark = New System.Drawing.Point() { _
                   New System.Drawing.Point(7, 0), _
                   New System.Drawing.Point(0, 0), _
                   New System.Drawing.Point(0, 1), _
                   New System.Drawing.Point(1, 1), _
                   New System.Drawing.Point(1, 3), _
                   New System.Drawing.Point(2, 3), _
                   New System.Drawing.Point(2, 5), _
                   New System.Drawing.Point(3, 5), _
                   New System.Drawing.Point(3, 6), _
                   New System.Drawing.Point(3, 5)}

               ascendingLight = New System.Drawing.Point() { _
                   New System.Drawing.Point(0, 6), _
                   New System.Drawing.Point(7, 6), _
                   New System.Drawing.Point(7, 5), _
                   New System.Drawing.Point(6, 5), _
                   New System.Drawing.Point(6, 3), _
                   New System.Drawing.Point(5, 3), _
                   New System.Drawing.Point(5, 1), _
                   New System.Drawing.Point(4, 1), _
                   New System.Drawing.Point(4, 0), _
                   New System.Drawing.Point(4, 1)}

               descendingLight = New System.Drawing.Point() { _
                   New System.Drawing.Point(4, 6), _
                   New System.Drawing.Point(4, 5), _
                   New System.Drawing.Point(5, 5), _
                   New System.Drawing.Point(5, 3), _
                   New System.Drawing.Point(6, 3), _
                   New System.Drawing.Point(6, 1), _
                   New System.Drawing.Point(7, 1), _
                   New System.Drawing.Point(6, 1)}

               If Me.isAscending Then
                   darkPoints = ascendingDark
                   lightPoints = ascendingLight
               Else
                   darkPoints = descendingDark
                   lightPoints = descendingLight
               End If

               For j = 0 To darkPoints.Length - 1
                   ' Point is a structure, so indexing the array element changes the stored point
                   ' rather than a copy.
                   darkPoints(j).X += offsetX
                   darkPoints(j).Y += offsetY
               Next j

               For k = 0 To lightPoints.Length - 1
                   lightPoints(k).X += offsetX
                   lightPoints(k).Y += offsetY
               Next k

               ' The dark outline is drawn first, and the light outline is drawn over it where the
               ' two meet.
               pen = drawParams.GetPen(DrawCache.PenType.Solid, System.Drawing.SystemColors.ControlDark)
               drawParams.Graphics.DrawPolygon(pen, darkPoints)
               pen = drawParams.GetPen(DrawCache.PenType.Solid, System.Drawing.SystemColors.ControlLightLight)
               drawParams.Graphics.DrawPolygon(pen, lightPoints)
           End Sub
#End Region 'Methods

       End Class

Namespace Global.Infragistics.Shared

    ''' <summary>
    ''' One shared instance wraps a ResourceManager for this assembly's string table; callers use
    ''' only the shared methods.
    ''' </summary>
    Friend NotInheritable Class StringResources

#Region "Private Members"

        Private m_resourceMgr As System.Resources.ResourceManager = Nothing

        Private Shared s_manager As StringResources = Nothing

#End Region ' Private Members

#Region "Constructors"

        ' Private constructor because all public methods are
        ' shared and we don't want any other instances of this
        ' class.
        Private Sub New()
            ' Resources are read from the assembly that defines this class, under this base name.
            Dim baseName As String = "Infragistics.Win.UltraWinGrid.strings"
            m_resourceMgr = New System.Resources.ResourceManager( _
                baseName, _
                Me.GetType().Assembly)
        End Sub

#End Region ' Constructors

		Private Shared Function GetManager() As StringResources
			' Double-checked locking on the type object: the second check inside the lock lets
			' only one thread create the instance when several make the first call at once.
			If StringResources.s_manager Is Nothing Then
				Dim t As Type = GetType(StringResources)
				System.Threading.Monitor.Enter(t)
				Try
					If StringResources.s_manager Is Nothing Then
						StringResources.s_manager = New StringResources()
					End If
				Finally
					System.Threading.Monitor.Exit(t)
				End Try
			End If

			Return StringResources.s_manager
		End Function


#Region "Public string access methods"
		Public Shared Function GetString(ByVal name As String) As String

			' A Nothing culture makes ResourceManager use the current UI culture.
			Return StringResources.GetString(Nothing, name)

		End Function

		Public Shared Function GetFormattedString(ByVal name As String, ByVal ParamArray args() As Object) As String

			Return StringResources.GetFormattedString(Nothing, name, args)

		End Function

		Public Shared Function GetString(ByVal culture As System.Globalization.CultureInfo, _
			ByVal name As String) As String

			Return StringResources.GetFormattedString(culture, name, Nothing)

		End Function

		Public Shared Function GetFormattedString(ByVal culture As System.Globalization.CultureInfo, _
			ByVal name As String, ByVal ParamArray args As Object()) As String

			Return StringResources.GetStringCore(True, culture, name, args)

		End Function

		Private Shared Function GetStringCore(ByVal ensureCustomized As Boolean, ByVal culture As System.Globalization.CultureInfo, _
			ByVal name As String, ByVal ParamArray args As Object()) As String
			Dim str As String = Nothing

			If ensureCustomized Then
				' A customized string, when one is returned, takes precedence over the resource
				' string.
				str = Global.GridResourceHolder.Customizer.GetCustomizedString(name)
			End If

			If str Is Nothing Then
				Dim manager As StringResources = StringResources.GetManager()

				If manager Is Nothing Then
					Return Nothing
				End If

				str = manager.m_resourceMgr.GetString(name, culture)
			End If

			' The string is formatted only when arguments are given, so GetString with no
			' arguments returns the text unchanged, braces and all.
			If args IsNot Nothing AndAlso args.Length > 0 Then
				str = String.Format(str, args)
			End If

			Return str
		End Function

		Public Shared Function GetResourceString(ByVal name As String) As String
			Return StringResources.GetResourceString(Nothing, name)
		End Function

		Public Shared Function GetResourceFormattedString(ByVal name As String, ByVal ParamArray args() As Object) As String
			Return StringResources.GetResourceFormattedString(Nothing, name, args)
		End Function

		Public Shared Function GetResourceString(ByVal culture As System.Globalization.CultureInfo, _
			ByVal name As String) As String
			Return StringResources.GetResourceFormattedString(culture, name, Nothing)
		End Function

		' Gets the string without looking for a customized one.
		'
		Public Shared Function GetResourceFormattedString(ByVal culture As System.Globalization.CultureInfo, _
			ByVal name As String, ByVal ParamArray args As Object()) As String
			' The resource-only variants pass False, skipping the customizer.
			Return StringResources.GetStringCore(False, culture, name, args)
		End Function

		Public Shared Function GetResourceObject(ByVal name As String) As Object
			Return StringResources.GetResourceObject(Nothing, name)
		End Function

		Public Shared Function GetResourceObject(ByVal culture As System.Globalization.CultureInfo, _
			ByVal name As String) As Object
			Dim manager As StringResources = StringResources.GetManager()
			If manager Is Nothing Then
				Return Nothing
			End If

			' Non-string resources are returned as stored, with no customizer lookup.
			Return manager.m_resourceMgr.GetObject(name, culture)
		End Function

#End Region ' Public string access methods

    End Class

    <AttributeUsage(AttributeTargets.All, AllowMultiple:=False, Inherited:=True)> _
    Friend NotInheritable Class LocalizedCategoryAttribute
        Inherits System.ComponentModel.CategoryAttribute
        Public Sub New(ByVal category As String)
            MyBase.New(category)
        End Sub

        ''' <summary>
        ''' The category passed to the constructor is a resource name. CategoryAttribute calls this
        ''' to get the display text and keeps the raw name when the lookup returns Nothing.
        ''' </summary>
        Protected Overrides Function GetLocalizedString(ByVal value As String) As String
            Return StringResources.GetResourceString(value)
        End Function
    End Class

End Namespace
