''' <summary>
''' Places one grid row, or one card area standing for a collection of card rows, in a
''' RowScrollRegion. It stores the row's position relative to the region, whether a band header sits
''' above it, its tier and its parent visible row. From these it derives offsets, heights and
''' rectangles. AssignRow must run before most members, because they read the row through m_row.
''' AssignRow also subscribes to property changes of non-card rows so they reach the scroll region.
''' Heights add the band header and any summary footers, and a shared border shifts tops and heights
''' by one pixel.
''' </summary>
Public Class VisibleRow
    Inherits Infragistics.Shared.SubObjectBase

#Region "Member Variables"

    ''' <summary>
    ''' Extra spacing after the row, set through PostRowSpacing; this class only stores it.
    ''' </summary>
    Private postRowSpacingBar As Integer

    Private m_row As UltraGridRow = Nothing
    ''' <summary>
    ''' The visible row one level up. AssignRow requires it to be Nothing for rows of the root band.
    ''' </summary>
    Private m_parentVisibleRow As VisibleRow = Nothing
    ''' <summary>
    ''' Reset to 0 by AssignRow. NeedsSharedBorder treats a tier-0 row in a band with a nonzero
    ''' header height as having a boundary above it.
    ''' </summary>
    Private m_tier As Integer = 0

    ''' <summary>
    ''' The value last written by ReplaceTop; SetTopOffset does not update it.
    ''' </summary>
    Private m_origTop As Integer = 0

    ''' <summary>
    ''' Bit flags. Bit 1 (MergeTopBorder) makes NeedsSharedBorder see a boundary above the row.
    ''' </summary>
    Private m_specialFlags As RowSpecialFlags = CType(0, RowSpecialFlags)

    ''' <summary>
    ''' Top relative to the region, measured at the start of any band header. GetOffsetTop adds the
    ''' header height and SetTopOffset subtracts it.
    ''' </summary>
    Private m_top As Integer = 0

    ''' <summary>
    ''' Raw header flag. The HasHeader getter still reports False when the band's header height is
    ''' below 1.
    ''' </summary>
    Private m_hasHeader As Boolean

    ''' <summary>
    ''' True while this object is subscribed to m_row.SubObjectPropChanged. DetachRowChangeHandler
    ''' checks it so the handler is removed only once.
    ''' </summary>
    Private m_fixed As Boolean = False

    ''' <summary>
    ''' Set by AssignRow when the assigned row is a card; this object then stands for the card area
    ''' of that row's collection.
    ''' </summary>
    Private m_bIsCardArea As Boolean = False

    Private m_rowScrollRegion As RowScrollRegion = Nothing

    ''' <summary>
    ''' Neighbour links written by SetPreviousVisibleRow and SetNextVisibleRow.
    ''' </summary>
    Private m_previousVisibleRow As VisibleRow = Nothing
    Private m_nextVisibleRow As VisibleRow = Nothing


#End Region ' Member Variables

#Region "Constructor"

    Public Sub New(ByVal scrollRegion As RowScrollRegion)
        Me.m_rowScrollRegion = scrollRegion
    End Sub

#End Region

    Public ReadOnly Property IsCardArea() As Boolean
        Get
            Return Me.m_bIsCardArea
        End Get
    End Property

#Region "DetachRowChangeHandler"
    ''' <summary>
    ''' Does nothing unless a handler is attached. It clears m_fixed even when m_row is already
    ''' Nothing, so the next AssignRow starts unsubscribed.
    ''' </summary>
    Friend Sub DetachRowChangeHandler()
        If Me.m_fixed Then
            If Not (Me.m_row Is Nothing) Then
                RemoveHandler Me.m_row.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If
            Me.m_fixed = False
        End If
    End Sub
#End Region

#Region "AssignRow"

    ''' <summary>
    ''' Binds this object to a row. A root-band row needs a Nothing parent. Any other row needs a
    ''' parent whose band is the row's parent band, unless the parent is a group-by row. When these
    ''' rules fail, an ArgumentException is raised before any state changes. newRow is read in these
    ''' checks, so it must be set.
    ''' </summary>
    Friend Sub AssignRow(ByVal parent As VisibleRow, ByVal newRow As UltraGridRow)
        If parent Is Nothing Then
            If Not newRow.Band.ParentBand Is Nothing Then
                Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_303"))
            End If
        Else
            If Not TypeOf parent.Row Is UltraGridGroupByRow AndAlso parent.Band IsNot newRow.Band.ParentBand Then
                Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_304"))
            End If
        End If

        ' Release the old row first.
        '
        If Me.m_fixed Then
            ' Unsubscribes from the previous row before m_row is replaced. Doing it afterwards
            ' would leave the old row's event pointing at this object.
            Me.DetachRowChangeHandler()
        End If

        Me.m_parentVisibleRow = parent

        ' See if the row being passed in should be treated like a card area row.
        '
        If (Not newRow Is Nothing) AndAlso newRow.IsCard Then
            ' A card row is replaced by the row its collection uses for the card area, falling
            ' back to newRow when the collection returns none. A card area always gets a header.
            Me.m_row = newRow.ParentCollection.GetRowForCardArea()
            If Me.m_row Is Nothing Then
                Me.m_row = newRow
            End If

            Me.m_bIsCardArea = True

            Me.m_hasHeader = True
        Else

            Me.m_row = newRow
            Me.m_bIsCardArea = False
        End If

        ' Position and tier are reset so no values from the previous row carry over.
        Me.m_top = 0

        Me.m_tier = 0

        ' Subscribe to the prop change event only for rows that are not cards.
        '
        If (Not Me.m_row Is Nothing) AndAlso (Not newRow.IsCard) Then

            ' The test above uses newRow.IsCard, so a card area never subscribes, even when m_row
            ' is a different row of the collection.
            AddHandler Me.m_row.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            Me.m_fixed = True
        Else

            Me.m_fixed = False
        End If

    End Sub

#End Region

#Region "Public Properties"

    Public ReadOnly Property RowScrollRegion() As RowScrollRegion
        Get
            Return Me.m_rowScrollRegion
        End Get
    End Property

    Public ReadOnly Property ParentVisibleRow() As VisibleRow
        Get
            Return Me.m_parentVisibleRow
        End Get
    End Property

    Public ReadOnly Property Row() As UltraGridRow
        Get
            Return Me.m_row
        End Get
    End Property

    ''' <summary>
    ''' Same value as Top: the stored top, before any header height is added.
    ''' </summary>
    Public ReadOnly Property Origin() As Integer
        Get
            Return Me.Top
        End Get
    End Property


    ''' <summary>
    ''' True only when the row has no parent row and HasPrevSibling(True) finds no earlier sibling.
    ''' </summary>
    Friend ReadOnly Property IsFirstRow() As Boolean
        Get
            If Not Me.m_row.ParentRow Is Nothing OrElse Me.m_row.HasPrevSibling(True) Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The getter hides the header when the band reports a header height under 1. The setter forces
    ''' True for card areas, whatever value is passed.
    ''' </summary>
    Friend Property HasHeader() As Boolean
        Get
            If Me.m_hasHeader AndAlso Me.m_row.Band.GetHeaderHeight() < 1 Then
                Return False
            End If
            Return Me.m_hasHeader
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsCardArea Then
                Me.m_hasHeader = True
            Else
                Me.m_hasHeader = Value
            End If
        End Set
    End Property

    Friend Function GetAdjustedTop() As Integer
        Return Me.GetOffsetTop(True)
    End Function

	''' <summary>
	''' Adds the band header height when HasHeader is true. When includeSpacing is set and
	''' NeedsSharedBorder holds, it then moves up one pixel. Example: m_top 40, header 20 and a
	''' shared border give 59.
	''' </summary>
	Friend Function GetOffsetTop(ByVal includeSpacing As Boolean) As Integer
		Dim offset As Integer = Me.m_top

		If Me.HasHeader Then
			Dim rowBand As UltraGridBand = Me.m_row.Band
			offset += rowBand.GetHeaderHeight()
		End If

		If includeSpacing AndAlso Me.NeedsSharedBorder() Then
			offset -= 1
		End If
		Return offset
	End Function

    Friend Sub SetTop(ByVal newTop As Integer)
        Me.SetTopOffset(newTop, True)
    End Sub

    ''' <summary>
    ''' Inverse of GetOffsetTop. With a header of 20 and a shared border, SetTopOffset(59, True)
    ''' stores 59 - 20 + 1 = 40, so GetOffsetTop(True) returns 59 again. This only holds if
    ''' HasHeader and NeedsSharedBorder do not change between the two calls.
    ''' </summary>
    Friend Sub SetTopOffset(ByVal newTop As Integer, ByVal includeSpacing As Boolean)
        If Me.HasHeader Then
            Me.m_top = newTop - Me.Band.GetHeaderHeight()
        Else
            Me.m_top = newTop
        End If

        If includeSpacing AndAlso Me.NeedsSharedBorder() Then
            Me.m_top += 1
        End If
    End Sub

    ''' <summary>
    ''' Decides the one-pixel adjustment used by GetOffsetTop, SetTopOffset and CalculateHeight.
    ''' Rows with spacing before them and group-by rows never get it. Otherwise the row needs a
    ''' boundary above it: a header, a tier-0 row in a band with headers, or the MergeTopBorder
    ''' flag. With a boundary, cards follow whether the card area border style is drawable, and
    ''' other rows follow the band's ShareRowBorders.
    ''' </summary>
    Friend Function NeedsSharedBorder() As Boolean
        If Me.m_row.RowSpacingBeforeResolved > 0 Then
            Return False
        End If

        If TypeOf Me.Row Is UltraGridGroupByRow Then
            Return False
        End If

        Dim hasBoundary As Boolean = Me.HasHeader OrElse (Me.m_tier = 0 AndAlso Me.Band.GetHeaderHeight() > 0) OrElse (1 And CInt(Me.m_specialFlags)) <> 0

        If Me.Row.IsCard Then
            Return hasBoundary AndAlso Me.Band.Layout.IsBorderStyleDrawable(Me.Band.BorderStyleCardAreaResolved)
        End If

        Return hasBoundary AndAlso Me.Band.ShareRowBorders
    End Function

    ''' <summary>
    ''' Like IsFirstRow, but the sibling test uses HasPrevSibling(False, True).
    ''' </summary>
    Friend Function IsTopmostSibling() As Boolean
        If Not Me.m_row.ParentRow Is Nothing OrElse Me.m_row.HasPrevSibling(False, True) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' True when nothing follows the row at this level: it has no next sibling and none across
    ''' sibling bands. In addition, the band has no child bands, the row has no child, or the row is
    ''' collapsed and considerExpansion is set.
    ''' </summary>
    Friend Function IsLastRow(ByVal considerExpansion As Boolean) As Boolean
        If Me.m_row.HasNextSibling(False, True) OrElse Me.m_row.HasNextSiblingSpanningBands(True) Then
            Return False
        End If

        If Not Me.Band.HasChildBands() Then
            Return True
        End If

        Return (considerExpansion AndAlso Not Me.m_row.Expanded) OrElse Not Me.m_row.HasChild(True)
    End Function

    Friend ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.m_row.Band
        End Get
    End Property

#End Region

#Region "Bottom"

    ''' <summary>
    ''' A card area measures its full height from the raw top. Other rows end BaseHeight below
    ''' GetAdjustedTop, which already starts below the header.
    ''' </summary>
    Friend ReadOnly Property Bottom() As Integer
        Get
            If Me.IsCardArea Then
                Return Me.m_top + Me.GetHeight()
            End If

            Return Me.GetAdjustedTop() + Me.m_row.BaseHeight
        End Get
    End Property

#End Region 'Bottom

#Region "BottomInClient"

    Friend ReadOnly Property BottomInClient() As Integer
        Get
            ' Adds the region origin to get client coordinates, and the -1 turns the end into the
            ' last pixel inside the row. Example: Bottom 60 with origin 100 gives 159.
            Return Me.Bottom + Me.m_rowScrollRegion.Origin - 1
        End Get
    End Property

#End Region 'BottomInClient

#Region "Top"

	Public ReadOnly Property Top() As Integer
		Get
			Return Me.m_top
		End Get
	End Property

    Friend Function GetTopValue() As Integer
        Return Me.m_top
    End Function

    ''' <summary>
    ''' Also copies the value into m_origTop, the only place that field is set, and returns the
    ''' previous top.
    ''' </summary>
    Friend Function ReplaceTop(ByVal value As Integer) As Integer

        'This is used by the auto sizing of rows.

        Dim oldValue As Integer = Me.m_top
        Me.m_top = value
        Me.m_origTop = Me.m_top
        Return oldValue
    End Function

#End Region 'Top

#Region "Height"

	Friend Function GetHeight() As Integer
		Return Me.CalculateHeight(True)
	End Function

    ''' <summary>
    ''' Collects the summary footer collections shown after sourceRow. It returns Nothing when the
    ''' row has a visible next sibling. It also returns Nothing when the row is expanded, is not a
    ''' card and has child rows under a visible child band. Otherwise it walks up the parents and
    ''' adds each non-group-by collection with visible summaries. The walk stops at the first
    ''' ancestor that has a next sibling or rows in a later child band. An empty result comes back
    ''' as Nothing, not as an empty array.
    ''' </summary>
    Friend Function GetSummaryValuesCollections(ByVal sourceRow As UltraGridRow) As SummaryValuesCollection()
        Dim scrollEngine As GridScrollEngine = Me.Band.Layout.ViewStyleImpl
        Dim showSummaries As Boolean = True

        If showSummaries AndAlso sourceRow.HasNextSibling(False, True) Then
            showSummaries = False
        End If

        If showSummaries AndAlso sourceRow.Expanded AndAlso Not sourceRow.IsCard Then
            Dim hasChildRows As Boolean = False

            If Not sourceRow.ChildBands Is Nothing Then
                For i As Integer = 0 To sourceRow.ChildBands.Count - 1
                    Dim childBand As UltraGridChildBand = sourceRow.ChildBands(i)
                    If Not childBand.Band.HiddenResolved Then
                        hasChildRows = sourceRow.HasChild(childBand.Band, True)
                        ' While rows are being filtered, a band that still holds rows counts as
                        ' having children even when HasChild reports none.
                        If Not hasChildRows AndAlso childBand.Rows.Count > 0 AndAlso scrollEngine.IsFilteringRows() Then
                            hasChildRows = True
                        End If
                        If hasChildRows Then
                            Exit For
                        End If
                    End If
                Next
            End If

            If hasChildRows Then
                showSummaries = False
            End If
        End If

        If showSummaries Then
            Dim list As New ArrayList()

            If Not sourceRow.ParentCollection.IsGroupByRows AndAlso sourceRow.ParentCollection.HasVisibleSummaryValues Then
                list.Add(sourceRow.ParentCollection.SummaryValues)
            End If

            Dim childRow As UltraGridRow = sourceRow
            Dim parentRow As UltraGridRow = childRow.ParentRow

            While Not parentRow Is Nothing
                If parentRow.HasNextSibling(False, True) Then
                    Exit While
                End If

                Dim hasLaterChildRows As Boolean = False

                If Not parentRow.ChildBands Is Nothing Then
                    ' Child bands up to and including childRow's own band are skipped; only later
                    ' bands are checked.
                    For k As Integer = 1 + childRow.ParentChildBand.Index To parentRow.ChildBands.Count - 1
                        Dim childBand As UltraGridChildBand = parentRow.ChildBands(k)
                        If Not childBand.Band.HiddenResolved Then
                            hasLaterChildRows = parentRow.HasChild(childBand.Band, True)
                            If Not hasLaterChildRows AndAlso childBand.Rows.Count > 0 AndAlso scrollEngine.IsFilteringRows() Then
                                hasLaterChildRows = True
                            End If
                            If hasLaterChildRows Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                If hasLaterChildRows Then
                    Exit While
                End If

                If Not parentRow.ParentCollection.IsGroupByRows AndAlso parentRow.ParentCollection.HasVisibleSummaryValues Then
                    list.Add(parentRow.ParentCollection.SummaryValues)
                End If

                childRow = parentRow
                parentRow = childRow.ParentRow
            End While

            If Not list Is Nothing AndAlso list.Count > 0 Then
                Return DirectCast(list.ToArray(GetType(SummaryValuesCollection)), SummaryValuesCollection())
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Total footer height. It adds one pixel once for the first nonzero footer, then each footer's
    ''' height, then 4 for every footer after the first or from another band. Example: an own-band
    ''' footer of 18 followed by a parent footer of 18 gives 1 + 18 + 18 + 4 = 41.
    ''' </summary>
    Friend Function GetSummaryHeight() As Integer
        Dim summaries As SummaryValuesCollection() = Me.GetSummaryValuesCollections(Me.Row)
        Dim height As Integer = 0

        If Not summaries Is Nothing Then
            For i As Integer = 0 To summaries.Length - 1
                Dim footerHeight As Integer = summaries(i).GetFooterHeight()
                If footerHeight > 0 Then
                    If height = 0 Then
                        height += 1
                    End If

                    height += footerHeight

                    If i > 0 OrElse (Not Me.Row Is Nothing AndAlso Me.Row.Band IsNot summaries(i).Band) Then
                        height += 4
                    End If
                End If
            Next
        End If

        Return height
    End Function

	''' <summary>
	''' A hidden non-card row shows only its header and summaries. A card area takes its height from
	''' the space left in the region, and any other row uses TotalHeight. Header and summary heights
	''' are then added, and one pixel is taken off for a shared border when includeSpacing is set.
	''' </summary>
	Friend Function CalculateHeight(ByVal includeSpacing As Boolean) As Integer

		If Not Me.IsCardArea AndAlso Me.m_row IsNot Nothing AndAlso Me.m_row.HiddenResolved Then

			' If the row is hidden, the thing we actually see is its band headers, if displayed
			Dim headerHeight As Integer = If(Me.HasHeader, Me.m_row.Band.GetHeaderHeight(), 0)

			Return headerHeight + Me.GetSummaryHeight()
		End If

		' If we are looking at a card area then the height will
		' vary depending on what region it is in and how much
		' of the view area that region occupies
		'
		Dim rowHeight As Integer = 0

		If Me.IsCardArea Then

			' The space left for cards is the region extent minus the header height and this row's
			' top. The horizontal scrollbar height is also removed when this is the last region
			' and that scrollbar can appear. Example: extent 300, header 20, top 0 and a scrollbar
			' of 17 leave 263.
			Dim ugcr As RowScrollRegion = Me.RowScrollRegion
			Dim extent As Integer = ugcr.Extent
			extent -= Me.m_row.Band.GetHeaderHeight()

			extent -= Me.Top

			If Me.RowScrollRegion.IsLastVisibleRegion AndAlso Not Me.Band.Layout.AutoFitColumns Then
				If Me.Band.Layout.Scrollbars = Scrollbars.Both OrElse Me.Band.Layout.Scrollbars = Scrollbars.Automatic OrElse Me.Band.Layout.Scrollbars = Scrollbars.Horizontal Then
					extent -= SystemInformation.HorizontalScrollBarHeight
				End If
			End If

			Dim fillsRegion As Boolean = False

			' A card area in band 0 that is not grouped fills the whole remaining extent. No
			' shared-border pixel is then taken off.
			If Me.m_row.Band.Index = 0 Then
				If Not (Me.m_row.Band.HasGroupBySortColumns AndAlso Me.m_row.Layout.ViewStyleImpl.SupportsGroupByRows) Then
					fillsRegion = True
				End If
			End If

			If fillsRegion Then
				rowHeight = extent

				includeSpacing = False
			Else
				rowHeight = Me.m_row.ParentCollection.CardAreaHeight
				' When the stored card area height does not fit, variable-height and compressed
				' styles clip to the extent. Other styles shrink to the number of whole card rows
				' that fit and store that height back on the collection.
				If rowHeight > extent Then
					If Me.m_row.Band.CardSettings.Style = CardStyle.VariableHeight OrElse CardStyle.Compressed = Me.m_row.Band.CardSettings.Style Then
						rowHeight = extent
					Else
						Dim cardRows As Integer = Me.Row.ParentCollection.GetNumberOfCardsThatFit(extent)
						rowHeight = Me.Band.ComputeHeightOfNCardRows(cardRows)
						Me.Row.ParentCollection.CardAreaHeight = rowHeight
					End If
				End If
			End If
		Else
			rowHeight = Me.m_row.TotalHeight
		End If

		If Me.HasHeader Then
			rowHeight += Me.m_row.Band.GetHeaderHeight()
		End If

		rowHeight += Me.GetSummaryHeight()

		If includeSpacing AndAlso Me.NeedsSharedBorder() Then
			rowHeight -= 1
		End If

		Return rowHeight

	End Function

#End Region

#Region "Tier"

    Friend Property Tier() As Integer
        Get
            Return Me.m_tier
        End Get
        Set(ByVal Value As Integer)
            Me.m_tier = Value
        End Set
    End Property

#End Region 'Tier

#Region "HasSiblingInNextSiblingBand"

    Friend ReadOnly Property HasSiblingInNextSiblingBand() As Boolean
        Get
            Return Me.m_row.HasNextSiblingSpanningBands(True)
        End Get
    End Property

#End Region 'HasSiblingInNextSiblingBand

#Region "HasChildren"

    Friend ReadOnly Property HasChildren() As Boolean
        Get
            Return Me.m_row.HasChild(True)
        End Get
    End Property

#End Region 'HasChildren

#Region "HasNextSibling"

    Friend ReadOnly Property HasNextSibling() As Boolean
        Get
            Return Me.m_row.HasNextSibling(False, True)
        End Get
    End Property

#End Region 'HasNextSibling

#Region "PostRowSpacing"

    Friend Property PostRowSpacing() As Integer
        Get
            Return Me.postRowSpacingBar
        End Get
        Set(ByVal Value As Integer)
            Me.postRowSpacingBar = Value
        End Set
    End Property

#End Region 'PostRowSpacing

#Region "OrigTop"

    Friend ReadOnly Property OrigTop() As Integer
        Get
            Return Me.m_origTop
        End Get
    End Property

#End Region 'OrigTop

#Region "HasPrevSibling"

    Friend ReadOnly Property HasPrevSibling() As Boolean
        Get
            Return Me.m_row.HasPrevSibling(True)
        End Get
    End Property

#End Region 'HasPrevSibling

#Region "PreviousVisibleRow"
    Friend Sub SetPreviousVisibleRow(ByVal visibleRow As VisibleRow)
        Me.m_previousVisibleRow = visibleRow
    End Sub
#End Region 'PreviousVisibleRow

#Region "NextVisibleRow"
    Friend Sub SetNextVisibleRow(ByVal visibleRow As VisibleRow)
        Me.m_nextVisibleRow = visibleRow
    End Sub
#End Region 'NextVisibleRow

#Region "SpecialFlags"
    ' Special flags that are not scroll independent.
    Friend Property SpecialFlags() As RowSpecialFlags
        Get
            Return Me.m_specialFlags
        End Get
        Set(ByVal Value As RowSpecialFlags)
            Me.m_specialFlags = Value
        End Set
    End Property
#End Region 'SpecialFlags

#Region "Hooks"

#Region "GetClientTop"

    ''' <summary>
    ''' Raw top in client coordinates, so it starts at the header when there is one.
    ''' GetClientTopWithHeader starts below the header instead.
    ''' </summary>
    Friend Function GetClientTop() As Integer
        Return Me.GetTopValue() + Me.RowScrollRegion.Origin
    End Function

#End Region 'GetClientTop

#Region "GetClientTopWithHeader"

    Friend Function GetClientTopWithHeader() As Integer
        Return Me.GetAdjustedTop() + Me.RowScrollRegion.Origin
    End Function

#End Region 'GetClientTopWithHeader

#Region "GetRowRectangle"

    ''' <summary>
    ''' A group-by row stretches from its band origin to the larger of the region's extent and
    ''' overall width. Other rows use the band's extent.
    ''' </summary>
    Friend Function GetRowWidth(ByVal scrollRegion As ColScrollRegion) As Integer
        If TypeOf Me.Row Is UltraGridGroupByRow Then
            Return Math.Max(scrollRegion.Extent, scrollRegion.OverallWidth) - scrollRegion.GetBandOrigin(Me.Band)
        End If

        Return scrollRegion.GetBandExtent(Me.Band)
    End Function

	''' <summary>
	''' Builds the rectangle of one part of the row for a column scroll region. The placement picks
	''' the coordinate space. Fixed pins the rectangle at 0,0, Scrolled uses the band origin and the
	''' region-relative top, and Offset also subtracts the horizontal scroll position. Origin adds
	''' both regions' origins to reach client coordinates. Group-by rows are indented by
	''' CalcGroupByIndent on X and Width. Undefined enum values raise ArgumentException.
	''' </summary>
	Friend Function GetRowRectangle(ByVal gcr As ColScrollRegion, ByVal rect As RowRegionPart, ByVal placement As ColumnPlacement) As Rectangle
		' Pass the group by adjust 
		Dim groupByAdjust As Integer = 0
		Dim tmpRow As UltraGridGroupByRow = TryCast(Me.m_row, UltraGridGroupByRow)

		If Not tmpRow Is Nothing Then
			groupByAdjust = Me.Band.CalcGroupByIndent(tmpRow)
		End If

		If Not System.Enum.IsDefined(GetType(RowRegionPart), rect) Then
			Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_305"))
		End If

		If Not System.Enum.IsDefined(GetType(ColumnPlacement), placement) Then
			Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_306"))
		End If

		' Return Zero sized rect if there is no header
		'
		Dim haveRect As New Rectangle(0, 0, 0, 0)

		Select Case rect
			' The header uses the raw top, where the header begins, and the band header height. A
			' row without a header gets the empty rectangle.
			Case RowRegionPart.HeaderOnly

				If Not Me.HasHeader Then
					Return haveRect
				End If

				Select Case placement
					Case ColumnPlacement.Fixed
						haveRect.X = 0
						haveRect.Y = 0
					Case ColumnPlacement.Origin
						haveRect.X = gcr.GetBandOrigin(Me.Band) + gcr.Origin - gcr.Position
						haveRect.Y = Me.GetTopValue() + Me.RowScrollRegion.Origin
					Case ColumnPlacement.Scrolled
						haveRect.X = gcr.GetBandOrigin(Me.Band)
						haveRect.Y = Me.GetTopValue()
					Case ColumnPlacement.Offset
						haveRect.X = gcr.GetBandOrigin(Me.Band) - gcr.Position
						haveRect.Y = Me.GetTopValue()
				End Select

				' width
				'
				haveRect.Width = Me.GetRowWidth(gcr)

				Me.ApplyPreRowAreaInset(haveRect)

				' height
				'
				haveRect.Height = Me.Band.GetHeaderHeight()

				haveRect.X += groupByAdjust
				haveRect.Width -= groupByAdjust
			Case Else
				' The row body starts at the adjusted top, below the header, and then moves down
				' by the spacing before the row.
				Dim x As Integer = gcr.GetBandOrigin(Me.Band)

				Select Case placement
					Case ColumnPlacement.Fixed
						haveRect.X = 0
						haveRect.Y = 0
					Case ColumnPlacement.Origin
						haveRect.X = x + gcr.Origin - gcr.Position
						haveRect.Y = Me.GetClientTopWithHeader()
					Case ColumnPlacement.Scrolled
						haveRect.X = x
						haveRect.Y = Me.GetAdjustedTop()
					Case ColumnPlacement.Offset
						haveRect.X = x - gcr.Position
						haveRect.Y = Me.GetAdjustedTop()
				End Select

				' A card area starts after the pre-row area and is pushed right to the scroll
				' position when that start would be scrolled out of view. Example in Scrolled
				' placement: band origin 0, pre-row area 10 and position 50 give X = 0 + 10 + 40 =
				' 50.
				If Me.IsCardArea Then
					Dim markerWidthL As Integer = Me.Band.PreRowAreaExtent
					haveRect.X += markerWidthL
					If (x + markerWidthL < gcr.Position) Then
						haveRect.X += (gcr.Position - x - markerWidthL)
					End If

					haveRect.Width = 1
				Else
					haveRect.Width = Me.GetRowWidth(gcr)
				End If

				' height
				'
				haveRect.Y += Me.m_row.RowSpacingBeforeResolved

				If Me.IsCardArea Then
					haveRect.Height = Me.GetHeight() - Me.m_row.Band.GetHeaderHeight() + 1
				Else
					haveRect.Height = Me.m_row.BaseHeight
					' Relies on the RowRegionPart order. Cells applies the pre-row area and row
					' selector insets, and CellsWithBorder adds the border inset on top of them.
					If rect >= RowRegionPart.Cells Then
						Me.ApplyPreRowAreaInset(haveRect)
						Me.ApplyRowSelectorInset(haveRect)
						If rect >= RowRegionPart.CellsWithBorder Then
							Me.ApplyBorderInset(haveRect)
						End If
					End If
				End If

				haveRect.X += groupByAdjust

				haveRect.Width -= groupByAdjust
		End Select
		Return haveRect
	End Function 'GetRowRectangle

	''' <summary>
	''' Moves the left edge right by the pre-row area width and narrows by the same amount, so the
	''' right edge stays where it was.
	''' </summary>
	Friend Sub ApplyPreRowAreaInset(ByRef haveRect As Rectangle)
		Dim groupArea As Integer = Me.Band.PreRowAreaExtent

		haveRect.X += groupArea
		haveRect.Width -= groupArea

	End Sub

	Friend Sub ApplyRowSelectorInset(ByRef haveRect As Rectangle)
		Dim rsAdjust As Integer = Me.Band.RowSelectorExtent
		haveRect.X += rsAdjust
		haveRect.Width -= rsAdjust
	End Sub

	''' <summary>
	''' Shrinks the rectangle by the row border width at top and bottom. It also shrinks both sides
	''' when the border is not drawable or there are no row selectors; otherwise only the right
	''' side. Example: a border of 1 with selectors turns (0,0,100,20) into (0,1,99,18). A border
	''' under 1 pixel leaves the rectangle unchanged.
	''' </summary>
	Friend Sub ApplyBorderInset(ByRef haveRect As Rectangle)
		Dim borderStyle As UIElementBorderStyle = Me.Band.BorderStyleRowResolved
		Dim borderWidth As Integer = Me.Row.Layout.GetBorderWidth(borderStyle)

		If borderWidth < 1 Then
			Return
		End If

		haveRect.Y += borderWidth
		haveRect.Height -= 2 * borderWidth

		If Not Me.Row.Layout.IsBorderStyleDrawable(borderStyle) OrElse Me.Band.RowSelectorExtent < 1 Then
			haveRect.X += borderWidth
			haveRect.Width -= 2 * borderWidth
		Else
			haveRect.Width -= borderWidth
		End If

	End Sub
#End Region 'GetRowRectangle

#Region "OnSubObjectPropChanged(PropChangeInfo propChange)"

    ''' <summary>
    ''' Passes property changes on to the owning scroll region, together with this visible row.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As Infragistics.Shared.PropChangeInfo)
        Me.RowScrollRegion.PropChangeNotification(Me, propChange)
    End Sub

#End Region 'OnSubObjectPropChanged(PropChangeInfo propChange)

#End Region 'Hooks

End Class
