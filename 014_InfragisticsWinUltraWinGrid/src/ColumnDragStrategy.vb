#Region "ColumnDragStrategy "

#Region "HeaderLevels"

''' <summary>
'''  Helper class to hold a list of colheaders, one for each level of a band
''' </summary>
Friend Class HeaderLevels

#Region "private members"

	''' <summary>
	''' Holds one ArrayList of ColumnHeaders per band level, indexed by level.
	''' </summary>
	Private levelList As System.Collections.ArrayList = Nothing
	Private levelTotal As Int32 = -1

#End Region 'private members

#Region "constructor"

	Friend Sub New(ByVal colHeaderList As System.Collections.ArrayList, ByVal numberOfLevels As Int32)
		Me.levelTotal = numberOfLevels

		Me.BuildLevels(colHeaderList)
	End Sub


#End Region 'constructor

#Region "internal Methods"


	''' <summary>
	''' clear all level values
	''' </summary>
	Friend Sub ClearLevels()
		If Me.levelList Is Nothing Then
			Return
		End If

           Me.Levels.Clear()
	End Sub

	''' <summary>
	''' An out-of-range level returns Nothing instead of throwing, and callers check for it.
	''' </summary>
	Friend Function GetLevel(ByVal level As Int32) As System.Collections.ArrayList
           If level < 0 OrElse level >= Me.Levels.Count Then
               Return Nothing
           End If
           Return DirectCast(Me.Levels.Item(level), System.Collections.ArrayList)
	End Function


#End Region 'internal Methods

#Region "internal Properties"


	Friend ReadOnly Property Levels() As System.Collections.ArrayList
		Get
			If Me.levelList Is Nothing Then
				Me.levelList = New ArrayList
			End If

			Return Me.levelList
		End Get
	End Property


	Friend ReadOnly Property LevelCount() As Int32
		Get
			Return Me.levelTotal
		End Get
	End Property

#End Region 'internal Properties

#Region "level Methods"


	''' <summary>
	'''  return the columnheaders from the levels collection in flat array form
	''' </summary>
	Friend Function Flatten() As System.Collections.ArrayList
		' Levels are read from 0 upward, so the result is ordered by ascending level, the
		' order BuildLevels consumes.
		Dim columnHeaderList As ArrayList = New ArrayList
		Dim level As Int32
		Dim i As Int32

		For level = 0 To Me.LevelCount - 1
			Dim levelArray As System.Collections.ArrayList = Me.GetLevel(level)
			If Not levelArray Is Nothing Then
				For i = 0 To levelArray.Count - 1
					Try
						columnHeaderList.Add(levelArray.Item(i))

					Catch
						' If any Add throws, the whole result is discarded and Nothing is
						' returned.
						columnHeaderList.Clear()
						columnHeaderList = Nothing

						Return Nothing
					End Try
				Next i
			End If
		Next level


		Return columnHeaderList
	End Function

	''' <summary>
	'''  clear all level lists
	''' </summary>
	Friend Function ResetLevels() As Boolean
		Dim i As Int32
		' Each inner list is emptied before the outer list is cleared.
		For i = 0 To Me.Levels.Count - 1
			Dim levelArray As System.Collections.ArrayList = TryCast(Me.Levels.Item(i), System.Collections.ArrayList)
			If Not levelArray Is Nothing Then
				Me.ClearLevel(levelArray)
				levelArray.Clear()

				levelArray = Nothing
			End If
		Next i

		Me.Levels.Clear()

		Return True
	End Function


	''' <summary>
	''' clear a given level list
	''' </summary>
	''' <param name="levelArray"></param>
	''' <returns></returns>
	Friend Function ClearLevel(ByVal levelArray As System.Collections.ArrayList) As Boolean
		If levelArray Is Nothing Then
			Return False
		End If

		levelArray.Clear()

		Return True
	End Function

	''' <summary>
	''' Generate the level list from the given columnheader list
	''' </summary>
	''' <param name="colHeaderList"></param>
	''' <returns></returns>
	Friend Function BuildLevels(ByVal colHeaderList As System.Collections.ArrayList) As Boolean
		Me.ResetLevels()

		Me.BuildLevel(colHeaderList, 0, 0)

		Return True
	End Function


       ''' <summary>
       ''' Expects headers ordered by ascending Column.Level. Each call adds one level list, takes
       ''' headers while they match that level, and then recurses into the next level from the
       ''' first header that does not match. Skipped levels get empty lists. For example, with
       ''' header levels 0, 0, 2 and LevelCount 3, the result is level 0 = [h0, h1], level 1 = [],
       ''' level 2 = [h2].
       ''' </summary>
       Friend Function BuildLevel(ByVal colHeaderList As System.Collections.ArrayList, ByVal startIndex As Int32, ByVal level As Int32) As Boolean
           Dim initialLevel As Int32 = level
           Dim succeeded As Boolean = True
           Dim levelArray As New ArrayList

           ' An empty list still yields LevelCount empty level lists, so GetLevel finds a list
           ' for every level.
           If Not colHeaderList Is Nothing AndAlso colHeaderList.Count = 0 Then
               'initialize the whole (empty) level
               Try
                   Me.Levels.Add(levelArray)
               Catch
                   succeeded = False
               End Try

               If initialLevel < Me.LevelCount - 1 Then
                   'initialize the next level
                   Me.BuildLevel(colHeaderList, 0, (initialLevel + 1))

                   Return True
               End If
           Else
			'loop through colheaderlist, splitting each colheader to its level,
			'generating the levels list
			Try
                   Me.Levels.Add(levelArray)

                   Dim i As Int32
                   For i = startIndex To colHeaderList.Count - 1
                       ' Items that are not ColumnHeaders are skipped.
                       Dim colhead As ColumnHeader = TryCast(colHeaderList.Item(i), ColumnHeader)

                       If Not colhead Is Nothing Then
                           If initialLevel <> colhead.Column.Level Then
                               'initialize the level
                               Me.BuildLevel(colHeaderList, i, (initialLevel + 1))

                               Return True
                           Else
                               levelArray.Add(colhead)
                           End If
                       End If
                   Next i

                   ' A completed For leaves i at Count, so trailing levels are still added as
                   ' empty lists up to LevelCount.
                   If i >= colHeaderList.Count AndAlso initialLevel < Me.LevelCount - 1 Then
                       'initialize the level
                       Me.BuildLevel(colHeaderList, i, (initialLevel + 1))

                       Return True
                   End If

               Catch
                   succeeded = False
               End Try
           End If

           Return succeeded
       End Function

#End Region 'level Methods

End Class

#End Region

#Region "ColumnDropPlan"

''' <summary>
'''  Helper class to represent a column (ColumnHeader) drag operation
''' </summary>
Friend Class ColumnDropPlan

#Region "private members"


	''' <summary>
	'''  a flag, for whether the drag operation is currently valid
	''' </summary>
	Private isValid As Boolean

	''' <summary>
	'''  the drop location of the current drop information details
	''' </summary>
	Private dropLocation As ActivityState

	''' <summary>
	'''  a reference to the current groupheader on which the columnheaders are being dragged
	''' </summary>
	Private targetGroupHeader As GroupHeader = Nothing

	''' <summary>
	'''  a reference to the dragitems list (usually the columnheader list)
	''' </summary>
	Private dragItems As System.Collections.ArrayList = Nothing

	''' <summary>
	'''  a reference to the columnheaders list stored in levels for sorting
	''' </summary>
	Private levels As HeaderLevels = Nothing

#End Region

#Region "constructor"

	''' <summary>
	''' The plan is computed right away, and Valid must be True before Initialize so that only a
	''' failed placement clears it.
	''' </summary>
	Friend Sub New(ByVal dropLocationInfo As DropTargetItem, ByVal dragItems As System.Collections.ArrayList)
		Me.dropLocation = dropLocationInfo.DropLocation
		Me.dragItems = dragItems
		Me.targetGroupHeader = dropLocationInfo.GroupHeader
		Me.levels = Nothing

		' Initialize sets this False only when no placement is found; its earlier False
		' returns leave it True.
		Me.Valid = True 'assume valid to start with

		'get the level columnheaders list
           Me.Initialize(dropLocationInfo)

	End Sub

#End Region 'constructor

#Region "internal methods"


	Friend Sub ReleaseLevels()
		If Not Me.levels Is Nothing Then
			Me.levels.ClearLevels()
			Me.levels = Nothing
		End If
	End Sub

	Friend Function GetFlattenedHeaders() As System.Collections.ArrayList
		If Not Me.levels Is Nothing Then
			Return Me.levels.Flatten()
		End If

		Return Nothing
	End Function

	''' <summary>
	''' VisiblePos is the index within the level list after the dragged headers were removed.
	''' When the header is not found in any level, including when it was itself one of the
	''' dragged headers, the result is Nothing.
	''' </summary>
	Friend Function FindPosition(ByVal header As ColumnHeader) As GroupPlacement
		Dim dragInfo As GroupPlacement = New GroupPlacement

		If Me.levels Is Nothing Then
			Return Nothing
		End If

		dragInfo.Level = -1
		dragInfo.VisiblePos = -1
		dragInfo.Group = Nothing

		Dim i As Int32
		For i = 0 To Me.levels.LevelCount - 1
			Dim levelArray As System.Collections.ArrayList = Me.levels.GetLevel(i)
			If Not levelArray Is Nothing Then

				Dim j As Int32 = 0
				Dim k As Int32
				For k = 0 To levelArray.Count - 1
					If header Is levelArray.Item(k) Then
						dragInfo.Level = CShort(i)
						dragInfo.VisiblePos = CShort(j)
						dragInfo.Group = Me.targetGroupHeader.Group

						Return dragInfo
					End If

					j = j + 1
				Next k
			End If
		Next i


		'can not have gotten here unless there's a problem
		Return Nothing
	End Function

#End Region

#Region "Internal Properties"

	Friend Property Valid() As Boolean
		Get
			Return Me.isValid
		End Get
		Set(ByVal Value As Boolean)
			Me.isValid = Value
		End Set
	End Property

#End Region 'internal properties

#Region "Internal Methods"

	Friend Function Initialize(ByVal dropLocationInfo As DropTargetItem) As Boolean

           Dim group As GroupHeader = dropLocationInfo.GroupHeader
           Dim header As ColumnHeader = dropLocationInfo.ColumnHeader

           Dim gotDragInfo As Boolean = False

           ' A fresh level list is built on every call.
           If Not Me.levels Is Nothing Then
               'clear previous thangs!
               Me.levels.ResetLevels()
               Me.levels = Nothing
           End If

		If Me.dragItems Is Nothing OrElse group Is Nothing Then
			Return False
		End If

           Dim colhdrsColl As GroupColumnsCollection = group.Group.Columns

           ' Kept in the group's collection order; BuildLevels relies on that order being
           ' ascending by Column.Level.
           Dim columnHeaderList As ArrayList = New ArrayList(colhdrsColl.Count)

           Dim i As Int32
           For i = 0 To colhdrsColl.Count - 1
               columnHeaderList.Add(colhdrsColl(i).Header)
           Next i

		'get the whole hier colheader list into a level array
           If colhdrsColl Is Nothing Then
               Return False
           End If


           ' Built with the band's level count, so even empty levels get a list to insert into.
           Me.levels = New HeaderLevels(columnHeaderList, group.Band.LevelCount)

           'for each dragitem columnheader, remove the colheader from the current levels list
           Dim j As Int32
           Dim ch As ColumnHeader
           ' Dragged headers are removed before the target position is found, so positions count
           ' only the headers that remain.
           For j = 0 To Me.dragItems.Count - 1
               ch = TryCast(Me.dragItems.Item(j), ColumnHeader)
               If Not ch Is Nothing Then
                   Me.RemoveHeader(ch)

               End If
           Next j


		'get the index in the columnheaders collection that we shall be inserting to
           Dim dragInfo As New GroupPlacement

           If Not header Is Nothing Then
               'ok, get the drag info
               dragInfo = Me.FindPosition(header)

               gotDragInfo = Not (dragInfo Is Nothing)
           ElseIf Not group Is Nothing Then
               dragInfo.Group = group.Group
               dragInfo.VisiblePos = 0

               If dropLocationInfo.IsDropTargetGroup Then
                   dragInfo.Level = 0
               ElseIf dropLocationInfo.IsDropTargetEmptyLevel Then
                   dragInfo.Level = CShort(dropLocationInfo.Level)
               End If

               gotDragInfo = True
           Else
               gotDragInfo = False
           End If

           If Not gotDragInfo Then
               Me.Valid = False
               Return False
           End If

		'insert the new dragItems into the levels list
           If ActivityState.Right = Me.dropLocation Then
               dragInfo.VisiblePos += 1
           End If

           Dim dritem As Int32
           ' Each dragged header is inserted at the same position in reverse order, so the
           ' original order is kept. For example, dragging [A, B] to position 2 inserts B at 2
           ' and then A at 2, giving A, B.
           For dritem = Me.dragItems.Count - 1 To 0 Step -1

               Dim dragHeader As ColumnHeader = TryCast(Me.dragItems.Item(dritem), ColumnHeader)
               If Not dragHeader Is Nothing Then
                   Me.InsertHeader(dragHeader, dragInfo)

               End If
           Next dritem

           Return gotDragInfo
	End Function


	Friend Function InsertHeader(ByVal header As ColumnHeader, ByVal dragInfo As GroupPlacement) As Boolean
		If Me.levels Is Nothing Then
			Return False
		End If

		Dim bOk As Boolean = False

           Dim dragHeaders As System.Collections.ArrayList = Me.levels.GetLevel(dragInfo.Level)

           Try
               If Not dragHeaders Is Nothing Then
                   ' A position past the end is clamped to an append. For example, with Count 3
                   ' and position 5, the header is inserted at 3.
                   dragHeaders.Insert(Math.Min(CInt(dragInfo.VisiblePos), dragHeaders.Count), header)

                   bOk = True
               End If

           Catch
               Return False
           End Try

           Return bOk
	End Function

	Friend Function RemoveHeader(ByVal header As ColumnHeader) As Boolean
           If Me.levels Is Nothing Then
               Return False
           End If

           ' Only the target group's headers are in the levels, so headers from other groups
           ' count as removed without any change.
           If header.Group.Header IsNot Me.targetGroupHeader Then
               Return True
           End If

		Dim bOk As Boolean = False

           Dim dragHeaders As System.Collections.ArrayList = Me.levels.GetLevel(header.Column.Level)

           If Not dragHeaders Is Nothing Then

               Try
                   If dragHeaders.IndexOf(header) >= 0 Then
                       dragHeaders.Remove(header)
                   End If

                   bOk = True

               Catch
                   bOk = False
               End Try
           End If

           Return bOk
       End Function

#End Region 'Internal Methods

End Class

#End Region

#End Region ' ColumnDragStrategy
