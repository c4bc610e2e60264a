' Lays out the rows and band headers of a hierarchical grid in several display styles, each a
' scroll-engine subclass that overrides how rows are stacked and where headers start.
' VisibleHeader pairs a header with a horizontal origin and passes that header's property changes
' on to its column scroll region. RowFetchState is passed ByRef through each PositionNextRow or
' PositionPreviousRow call, and each call places visRow relative to args.PreviousRow, which is
' Nothing for the first row placed. Tiers count up when fetching forward and count down from 5000
' when fetching backward. PositionHeader chains each header off prevAdjacentHeader's origin plus
' extent, so headers must be positioned left to right. GetBandOffset and ApplyBandOffset work out
' band origins from parent bands, and the group-by styles add a group-by indent to them.
#Region "Imports section..."

Imports System.Windows.Forms
Imports System.Drawing

Imports Infragistics.Win
Imports Infragistics.Shared

#End Region ' Imports section


#Region "VisibleHeader Class"

''' <summary>
''' Class used to describe a band header
''' </summary>
Public NotInheritable Class VisibleHeader
    Inherits SubObjectBase

#Region "Private Members"

    ''' <summary>
    ''' Stays as passed to AssignHeader. Extent, unlike this value, is read live from the header.
    ''' </summary>
    Private _origin As Integer = 0
    Private _header As HeaderBase = Nothing
    ''' <summary>
    ''' Fixed at construction; every property change of the watched header is reported to this
    ''' region.
    ''' </summary>
    Private _colScrollRegion As ColScrollRegion = Nothing

#End Region ' Private Members

#Region "Constructor"

    Friend Sub New(ByVal colScrollRegion As ColScrollRegion)
        Me._colScrollRegion = colScrollRegion
    End Sub

#End Region ' Constructor

#Region "Friend Methods"

    ''' <summary>
    ''' Removes the handler from the old header before hooking the new one, so a replaced header no
    ''' longer forwards changes here. Passing Nothing leaves the object detached but still stores
    ''' the new origin.
    ''' </summary>
    Friend Sub AssignHeader(ByVal header As HeaderBase, ByVal origin As Integer)
        If Not Me._header Is Nothing Then
            RemoveHandler Me._header.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
        End If

        Me._header = header
        Me._origin = origin

        If Not Me._header Is Nothing Then
            AddHandler Me._header.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
        End If
    End Sub

#End Region ' Friend Methods

#Region "Properties"


#Region "Origin"

    '/// <summary>
    '/// Indicates the screen origin of band 
    '/// </summary>
    '/// <remarks>
    '/// <para class="body">
    '/// The <b>Origin </b>property indicates the horizontal screen coordinate of the header.
    '/// </para>
    '/// <seealso cref="UltraGrid.VisibleHeaders"/>
    '/// <seealso cref="VisibleHeader.Extent"/>
    '/// </remarks>
    Public ReadOnly Property Origin() As Integer
        Get
            Return Me._origin
        End Get
    End Property

#End Region ' Origin

#Region "Extent"

    '/// <summary>
    '/// Indicates the extent of the band header 
    '/// </summary>
    '/// <remarks>
    '/// <para class="body">
    '/// The <b>Extent </b>property indicates the extent of the header.
    '/// </para>
    '/// <seealso cref="UltraGrid.VisibleHeaders"/>
    '/// <seealso cref="VisibleHeader.Origin"/>
    '/// </remarks>
    Public ReadOnly Property Extent() As Integer
        Get
            ' Not cached, so the value follows later resizing of the header. It requires a header
            ' to have been assigned through AssignHeader.
            Return Me._header.Extent
        End Get
    End Property

#End Region ' Extent

#Region "Header"

    ''' <summary>
    ''' The header described by this VisibleHeader object. 
    ''' </summary>
    Public ReadOnly Property Header() As HeaderBase
        Get
            Return Me._header
        End Get
    End Property

#End Region ' Header

#End Region ' Properties

#Region "Base Class Overrides"

    '        /// <summary>
    ' /// Called when a SubOBject has had a property change.
    ' /// </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        ' Passes itself along with the change, so the region knows which visible header's
        ' underlying header changed.
        Me._colScrollRegion.OnVisibleHeaderChanged(Me, propChange)
    End Sub

#End Region 'Base Class Overrides

End Class

#End Region ' VisibleHeader Class

#Region "ScrollState"

''' <summary>
''' Collects the parameters of one scroll operation on a row scroll region. Only the constructor
''' sets the values shown here.
''' </summary>
Friend Structure ScrollState

#Region "Private Members"

    ' The following variable defines type of scrolling to be
    ' performed.
    '
    Friend ScrollType As System.Windows.Forms.ScrollEventType

    ' Vertical region to scroll.
    '
    Friend ScrollRegion As RowScrollRegion

    ' Scroll track position.
    '
    Friend ScrollTrackPos As Integer

    ' Scroll min and max.
    '      
    Friend ScrollMin As Integer
    ''' <summary>
    ''' ScrollMin and ScrollMax are copied unchanged from the caller; nothing here checks that min
    ''' is not above max.
    ''' </summary>
    Friend ScrollMax As Integer

    ' Rectangle of the scroll region on the screen.
    '
    Friend RegionRect As Rectangle
    ''' <summary>
    ''' Starts as a copy of RegionRect, so it keeps the starting rectangle even if RegionRect is
    ''' later reassigned.
    ''' </summary>
    Friend BaseRegionRect As Rectangle

    ''' <summary>
    ''' PendingOffset, IsPending and IsComplete always start at 0 and False; the constructor takes
    ''' no arguments for them.
    ''' </summary>
    Friend PendingOffset As Integer
    Friend IsPending As Boolean
    Friend IsComplete As Boolean

#End Region ' Private Members

#Region "Constructor"

    Friend Sub New(ByVal scrollType As System.Windows.Forms.ScrollEventType, ByVal rowScrollRegion As RowScrollRegion, ByVal scrollTrackPos As Integer, ByVal scrollMin As Integer, ByVal scrollMax As Integer, ByVal regionRect As Rectangle)
        Me.ScrollType = scrollType
        Me.ScrollRegion = rowScrollRegion
        Me.ScrollTrackPos = scrollTrackPos
        Me.ScrollMin = scrollMin
        Me.ScrollMax = scrollMax
        Me.RegionRect = regionRect
        ' Both rectangles receive the same value here. Being a structure, each field holds its own
        ' Rectangle value.
        Me.BaseRegionRect = regionRect

        Me.PendingOffset = 0
        Me.IsPending = False
        Me.IsComplete = False
    End Sub

#End Region ' Constructor

End Structure

#End Region ' ScrollState

#Region "RowFetchState"

''' <summary>
''' RowFetchState holds the state used while the visible rows of a row
''' scroll region are positioned one after another.
''' </summary>
Friend Structure RowFetchState

#Region "Private Members"

    ''' <summary>
    ''' The region whose visible rows are being positioned; the backward-placement code reads its
    ''' ScrollOffset, Extent and VisibleRows.
    ''' </summary>
    Friend RowRegion As RowScrollRegion
    Friend FetchBackward As Boolean
    ''' <summary>
    ''' Taken once when the state is built, so a later change to the region's extent is not seen
    ''' during the fetch. MultiRowTierLayout uses it to start a backward fetch at the bottom.
    ''' </summary>
    Friend RegionExtent As Integer
    ''' <summary>
    ''' CurrentTier starts at -1 and TierCount at 0 in both constructors.
    ''' </summary>
    Friend CurrentTier As Integer
    Friend ProcessedCount As Integer
    Friend TierCount As Integer

    ''' <summary>
    ''' The row placed just before visRow in the current fetch direction. Every positioning override
    ''' tests it for Nothing to detect the first row.
    ''' </summary>
    Friend PreviousRow As VisibleRow
    Friend FirstRow As VisibleRow
    Friend LastRow As VisibleRow

    Friend AnchorRow As UltraGridRow
    Friend NextRow As VisibleRow

    ' Indexed by hierarchical level, the value is the band for that level.
    Friend BandsByLevel() As UltraGridBand

#End Region 'Private Members

#Region "Constructor"

    ''' <summary>
    ''' Forward-fetch constructor: identical to the two-argument form with fetchBackward False.
    ''' </summary>
    Friend Sub New(ByVal rowScrollRegion As RowScrollRegion)
        Me.RowRegion = rowScrollRegion
        Me.RegionExtent = rowScrollRegion.Extent

        Me.FetchBackward = False

        Me.TierCount = 0
        Me.CurrentTier = -1
        Me.ProcessedCount = 0

        Me.PreviousRow = Nothing
        Me.FirstRow = Nothing
        Me.LastRow = Nothing
        Me.AnchorRow = Nothing
        Me.NextRow = Nothing

        ' Uses the layout's enforced maximum band depth, or the band default when the region has
        ' no layout.
        Dim maxBandDepth As Integer = If(Not rowScrollRegion.Layout Is Nothing, rowScrollRegion.Layout.MaxBandDepthEnforced, UltraGridBand.MaxBandDepthDefault)

        ' A VB array bound is the upper index, so depth minus one gives exactly one slot per
        ' level, 0 through depth-1. A band whose hierarchical level reaches the depth cannot be
        ' recorded.
        Me.BandsByLevel = New UltraGridBand(maxBandDepth - 1) {}
    End Sub 'New

    ''' <summary>
    ''' Same initialisation as the other constructor, except that FetchBackward comes from the
    ''' argument.
    ''' </summary>
    Friend Sub New(ByVal rowScrollRegion As RowScrollRegion, ByVal fetchBackward As Boolean)
        Me.RowRegion = rowScrollRegion
        Me.RegionExtent = rowScrollRegion.Extent

        Me.FetchBackward = fetchBackward

        Me.TierCount = 0
        Me.CurrentTier = -1
        Me.ProcessedCount = 0

        Me.PreviousRow = Nothing
        Me.FirstRow = Nothing
        Me.LastRow = Nothing
        Me.AnchorRow = Nothing
        Me.NextRow = Nothing

        Dim maxBandDepth As Integer = If(Not rowScrollRegion.Layout Is Nothing, rowScrollRegion.Layout.MaxBandDepthEnforced, UltraGridBand.MaxBandDepthDefault)

        Me.BandsByLevel = New UltraGridBand(maxBandDepth - 1) {}
    End Sub
#End Region 'Constructor

End Structure 'RowFetchState

#End Region 'RowFetchState

#Region "class MultiBandLayout"

''' <summary>
''' MultiBandLayout class is the base of the layouts that display the bands
''' by descending the band hierarchy.
''' </summary>
Friend MustInherit Class MultiBandLayout
    Inherits GridScrollEngine

#Region "Constructor"

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)

    End Sub

#End Region 'Constructor

#Region "Overrides"

#Region "IsMultiBandDisplay"

    Friend Overrides ReadOnly Property IsMultiBandDisplay() As Boolean
        Get
            ' Every subclass of this base, whether tier or flat, reports a multi-band display.
            Return True
        End Get
    End Property 'IsMultiBandDisplay

#End Region 'IsMultiBandDisplay

#Region "IsLastSibling"

    ' Returns true if neither the specified row nor any of its ancestors has
    ' another row following it.
    '
    Friend Overrides Function IsLastSibling(ByVal row As UltraGridRow) As Boolean
        ' The row has something after it if it has a next sibling, is expanded with a child, or
        ' has a next sibling in another band. Any of these means it is not last.
        Dim b As Boolean = row.HasNextSibling(False, True) OrElse (row.Expanded AndAlso row.HasChild(True)) OrElse row.HasNextSiblingSpanningBands(True)

        If b Then
            Return False
        End If

        ' For ancestors only following siblings matter, not children, because the row itself sits
        ' among those children. For example, a row with no siblings whose parent has a next
        ' sibling returns False.
        Dim tempRow As UltraGridRow = row.ParentRow

        Do While Not tempRow Is Nothing
            b = tempRow.HasNextSibling(False, True) OrElse tempRow.HasNextSiblingSpanningBands(True)
            If b Then
                Return False
            End If

            tempRow = tempRow.ParentRow
        Loop

        Return True
    End Function

#End Region 'IsLastSibling

#End Region 'Overrides

End Class 'MultiBandLayout

#End Region 'MultiBandLayout

#Region "class MultiRowTierLayout"

''' <summary>
''' MultiRowTierLayout class calculates the layout when the rows of the
''' bands are arranged in multiple nested tiers.
''' </summary>
Friend Class MultiRowTierLayout
    Inherits MultiBandLayout

#Region "Constructor"

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)

    End Sub 'New

#End Region 'Constructor

#Region "Base Class Overrides"

#Region "HasMultiRowTiers"

    ''' <summary>
    ''' Marks this engine as the one that arranges bands side by side on shared tiers.
    ''' </summary>
    Friend Overrides ReadOnly Property HasMultiRowTiers() As Boolean
        Get
            Return True
        End Get
    End Property 'HasMultiRowTiers


#End Region 'HasMultiRowTiers

#Region "AutoFitColumnWidths"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Scales the band header extents so that the bands fit the width of the grid.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Overrides Sub AutoFitColumnWidths()
        ' Band pre-row area extents are rescaled so the deepest visible level ends at the usable
        ' right edge of the grid. Card-view bands are counted in the width but are never resized.
        Dim scrollRect As Rectangle

        ' Runs only when auto-fit is on and the grid control exists and has been created. An empty
        ' client rectangle means the control is not sized yet, and nothing is changed.
        If Me.Layout.AutoFitColumns AndAlso Not Me.Layout.Grid Is Nothing AndAlso Me.Layout.Grid.Created Then
            ' Don't attempt to fit the column widths if it's just the very initial load
            ' of grid with an empty grid bag. By scrollRect.IsEmpty check to see if the
            ' control is currently not sized at all.
            '
            scrollRect = Me.Layout.Grid.ClientRectangle

            If Not scrollRect.IsEmpty Then
                ' Usable right edge: client right minus the vertical scroll bar width minus the
                ' border width. For example, 500 - 17 - 2 = 481. A result of zero or less skips
                ' the fit.
                Dim maxRight As Integer = scrollRect.Right - SystemInformation.VerticalScrollBarWidth - Me.Layout.GetBorderWidth(Me.Layout.BorderStyleResolved)

                If maxRight > 0 Then
                    ' One slot per band, indexed by hierarchical level, so each visible band's
                    ' level must be below Bands.Count.
                    Dim widths(Me.Layout.Bands.Count - 1) As Integer
                    Dim maxRight1 As Integer = 0
                    Dim maxLevelIdx1 As Integer = -1
                    Dim maxLevelIdx2 As Integer = -1

                    ' Accumulate the pre-row area extents of the non-card bands at each level
                    ' and find the maximum.
                    Dim i As Integer
                    ' First pass, over visible bands only. maxLevelIdx1 tracks the deepest level
                    ' of any band, and maxLevelIdx2 the deepest level of a non-card band.
                    For i = 0 To Me.Layout.Bands.Count - 1
                        Dim band1 As UltraGridBand = Me.Layout.Bands(i)

                        If band1.HiddenResolved Then
                            Continue For
                        End If

                        Dim h1 As Integer = band1.HierarchicalLevel
                        maxLevelIdx1 = Math.Max(h1, maxLevelIdx1)

                        If (Not band1.CardView) Then
                            maxLevelIdx2 = Math.Max(h1, maxLevelIdx2)

                            ' maxRight1 becomes the furthest right end of any non-card pre-row
                            ' area, and widths(h1) the widest pre-row area found at that level.
                            maxRight1 = Math.Max(maxRight1, band1.GetOrigin(BandOrigin.PreRowArea) + band1.GetExtent(BandOrigin.PreRowArea))
                            widths(h1) = Math.Max(widths(h1), band1.GetExtent(BandOrigin.PreRowArea))
                        End If
                    Next i

                    ' Without any visible non-card band there is nothing to scale, so the bands
                    ' are left as they are.
                    If maxLevelIdx2 < 0 Then
                        Return
                    End If

                    ' If the hierarchical level is different from deepest level (hence card view bands)
                    ' card view band show up as the last hierarchical level. Their pre-row area extent
                    ' we take to be the average of all other the non-card view bands.
                    '
                    If maxLevelIdx1 > maxLevelIdx2 Then
                        Dim avgWidth As Integer = 0
                        Dim idx As Integer

                        For idx = 0 To maxLevelIdx2
                            avgWidth += widths(idx)
                        Next idx

                        ' Integer division truncates; widths of 100 and 61 average to 80.
                        avgWidth = avgWidth \ (maxLevelIdx2 + 1)
                        maxRight1 += avgWidth * (maxLevelIdx1 - maxLevelIdx2)
                    End If

                    ' An exact fit needs no rescaling, so the headers are not touched.
                    If maxRight1 = maxRight Then Return

                    ' Ratio of usable width to current width. For example, 480 / 240 = 2; a value
                    ' below 1 shrinks the bands.
                    Dim scale As Double = CType(maxRight, Double) / CType(maxRight1, Double)

                    For i = 0 To Me.Layout.Bands.Count - 1
                        Dim band1 As UltraGridBand = Me.Layout.Bands(i)

                        ' Second pass; card-view bands were only counted and keep their own
                        ' extents.
                        If band1.HiddenResolved OrElse band1.CardView Then
                            Continue For
                        End If

                        Dim h1 As Integer = band1.HierarchicalLevel
                        Dim w As Integer = 0

                        ' Bands on the deepest level take the full usable width. When card bands
                        ' made maxLevelIdx1 deeper than any non-card level, no band enters this
                        ' branch and all of them are scaled.
                        If h1 = maxLevelIdx1 Then
                            w = maxRight
                        Else
                            Dim width As Integer = 0

                            ' Adds up the widest extents of levels 0 through h1, because a band's
                            ' pre-row area is measured from the left edge through its ancestors.
                            For idx As Integer = 0 To h1
                                width += widths(idx)
                            Next idx

                            ' Fix truncates toward zero. With scale 2, a level-1 band over widths
                            ' 100 + 60 gets 320, and a level-0 band gets 200.
                            w = CInt(Fix(scale * width))
                        End If

                        band1.AdjustAllHeadersExtents(w)
                        ' Headers are marked dirty after their extents change, so they are
                        ' recomputed from the new widths.
                        band1.SetHeadersDirty(True)
                    Next i
                End If
            End If
        End If
    End Sub

#End Region 'AutoFitColumnWidths

#Region "IsColumnRegionVisible"

    ''' <summary>
    ''' Called when the set of headers visible in a region must be determined.
    ''' </summary>
    ''' <param name="colScrollRegion">The region for which the headers are
    ''' to be calculated</param>
    ''' <returns>Boolean flag which indicates whether any headers are
    ''' visible or not </returns>
    Friend Overrides Function IsColumnRegionVisible(ByVal colScrollRegion As ColScrollRegion) As Boolean
        ' Cleared first, so headers from an earlier pass do not survive, even when this returns
        ' False.
        colScrollRegion.VisibleHeaders.InternalClear()

        If colScrollRegion.Layout.Bands.Count < 1 Then
            Return False
        End If

        Dim headersFound As Boolean = False
        Dim scrollPos As Integer = colScrollRegion.Position

        Dim i As Integer

        For i = 0 To colScrollRegion.Layout.Bands.Count - 1
            Dim band As UltraGridBand = colScrollRegion.Layout.Bands(i)

            Dim origin As Integer = colScrollRegion.GetBandOrigin(band)
            Dim extent As Integer = colScrollRegion.GetBandExtent(band)

            ' Skips hidden bands and bands that end left of the scroll position. Unlike
            ' FlatHeaderLayout, it does not stop at bands that start past the right edge of the
            ' region.
            If Not band.HiddenResolved AndAlso origin + extent >= scrollPos Then
                ' BuildVisibleHeaders sits left of OrElse, so it still runs for every qualifying
                ' band after headersFound is already True.
                headersFound = Me.BuildVisibleHeaders(colScrollRegion, band) OrElse headersFound
            End If
        Next i

        Return headersFound
    End Function ''' IsColumnRegionVisible

#End Region  'IsColumnRegionVisible

#Region "RecordBandAtLevel"

    ''' <summary>
    ''' Records visRow's band at its level only when that slot is still empty. It then fills any
    ''' empty slots above it with successive parent bands, stopping at the first slot already
    ''' filled. For example, band C (parent B, grandparent A) at level 2 with all slots empty gives
    ''' [A, B, C]; if slot 0 already held X, the result is [X, B, C].
    ''' </summary>
    Protected Sub RecordBandAtLevel(ByRef args As RowFetchState, ByVal visRow As VisibleRow)

        Dim visRowTier As Integer = visRow.Band.HierarchicalLevel

        If args.BandsByLevel(visRowTier) Is Nothing Then
            'if the visible row starts a new level record its band
            'and move up the chain of parent bands
            args.BandsByLevel(visRowTier) = visRow.Band
            Dim tempTier As Integer = visRowTier
            Do While tempTier > 0 AndAlso args.BandsByLevel(tempTier - 1) Is Nothing
                args.BandsByLevel(tempTier - 1) = args.BandsByLevel(tempTier).ParentBand
                tempTier -= 1
            Loop
        End If
    End Sub

#End Region 'RecordBandAtLevel

#Region "PositionNextRow"

    Protected Overrides Sub PositionNextRow(ByRef args As RowFetchState, ByVal visRow As VisibleRow)
        ' Header and spacing flags are reset because every path below sets them again only when
        ' they apply.
        visRow.HasHeader = False
        visRow.PostRowSpacing = 0

        Dim oldTop As Integer
        Dim delta As Integer
        Dim parentVisRow As VisibleRow

        ' First row of a forward fetch: tier 0, placed just below the header extent, shifted by
        ' the region's scroll offset.
        If args.PreviousRow Is Nothing Then
            oldTop = visRow.GetTopValue()
            visRow.Tier = 0
            visRow.ReplaceTop(Me.GetHeaderExtent(True) + args.RowRegion.ScrollOffset)
            visRow.SpecialFlags = Me.ComputeRowFlags(visRow, args.PreviousRow)
            ' Parent visible rows are moved by the same amount as this row, so they stay level
            ' with it. For example, old top 10 and new top 30 add 20 to each ancestor's top.
            delta = visRow.GetTopValue() - oldTop

            parentVisRow = visRow.ParentVisibleRow
            Do While Not parentVisRow Is Nothing AndAlso delta <> 0
                parentVisRow.ReplaceTop(parentVisRow.GetTopValue() + delta)
                parentVisRow = parentVisRow.ParentVisibleRow
            Loop

            ' Returns early, so the header choice, tier spacing and LinkParentRows steps below do
            ' not run for the first row.
            Me.RecordBandAtLevel(args, visRow)
            Return
        End If

        Dim tier As Integer = args.PreviousRow.Tier
        Dim startsNewTier As Boolean = False
        Dim useSpacing As Boolean = False
        Dim hasSiblingBands As Boolean = False
        Dim row As UltraGridRow = visRow.Row
        Dim prevRow As UltraGridRow = args.PreviousRow.Row

        ' A row of the same band as the previous row starts the next tier, directly under the
        ' previous row's original top plus its height.
        If row.Band Is prevRow.Band Then
            startsNewTier = True
            visRow.ReplaceTop(args.PreviousRow.OrigTop + args.PreviousRow.CalculateHeight(True))
        Else
            ' A band counts as having sibling bands if it says so, or if another visible band
            ' shares its hierarchical level.
            hasSiblingBands = row.Band.HasSiblingBands

            If Not hasSiblingBands Then
                For bandIndex As Integer = 0 To Me.Layout.Bands.Count - 1
                    Dim band As UltraGridBand = Me.Layout.Bands(bandIndex)
                    If Not band.HiddenResolved AndAlso Not band Is row.Band AndAlso band.HierarchicalLevel = row.Band.HierarchicalLevel Then
                        hasSiblingBands = True
                        Exit For
                    End If
                Next bandIndex
            End If

            ' A child of the previous row sits beside it: it uses the parent's original top and
            ' keeps the same tier.
            If visRow.ParentVisibleRow Is args.PreviousRow Then
                visRow.ReplaceTop(visRow.ParentVisibleRow.OrigTop)
            Else
                ' Otherwise the row starts a new tier below the lowest bottom of the previous row
                ' and of its visible ancestors, up to but excluding the common ancestor row.
                startsNewTier = True
                useSpacing = True

                Dim commonAncestor As UltraGridRow = row.FindCommonAncestor(prevRow)
                Dim maxBottom As Integer = args.PreviousRow.GetTopValue() + args.PreviousRow.CalculateHeight(True)
                Dim ancestorVisRow As VisibleRow = args.PreviousRow.ParentVisibleRow

                ' No gap is added when the previous row shares its tier with its own parent and
                ' the new row is deeper in the hierarchy.
                If Not ancestorVisRow Is Nothing AndAlso ancestorVisRow.Tier = args.PreviousRow.Tier AndAlso args.PreviousRow.Band.HierarchicalLevel < visRow.Band.HierarchicalLevel Then
                    useSpacing = False
                End If

                Do While Not ancestorVisRow Is Nothing
                    If commonAncestor Is ancestorVisRow.Row Then
                        Exit Do
                    End If

                    ' Ancestors are measured with CalculateHeight(False), while the previous row
                    ' itself was measured with CalculateHeight(True).
                    maxBottom = Math.Max(maxBottom, ancestorVisRow.GetTopValue() + ancestorVisRow.CalculateHeight(False))
                    ancestorVisRow = ancestorVisRow.ParentVisibleRow
                Loop

                visRow.ReplaceTop(maxBottom + If(useSpacing, Me.Layout.InterBandSpacing, 0))
                ' After the top is placed, useSpacing is forced to True, so the previous row
                ' always gets InterBandSpacing as its post-row spacing on this path, even if the
                ' top did not include it.
                useSpacing = True
            End If
        End If

        If startsNewTier Then
            tier += 1
        End If

        visRow.Tier = tier
        ' The gap under a row is decided when the row after it is placed, so the previous row's
        ' spacing is written here.
        args.PreviousRow.PostRowSpacing = If(useSpacing, Me.Layout.InterBandSpacing, 0)

        Dim showHeader As Boolean = False

        ' A header is considered only for bands that share their level with another band, and only
        ' for rows whose top lies below the fixed header area plus one pixel.
        If hasSiblingBands AndAlso visRow.OrigTop > Me.GetHeaderExtent(False) + 1 Then
            Dim level As Integer = visRow.Band.HierarchicalLevel

            ' When no band is yet recorded for this level, the first visible band at the level is
            ' chosen. Below level 0, a candidate is rejected if it does not descend from the band
            ' of the nearest earlier visible row that sits one level up and is not an ancestor of
            ' this row.
            If args.BandsByLevel(level) Is Nothing Then
                For bandIndex As Integer = 0 To Me.Layout.Bands.Count - 1
                    Dim candidate As UltraGridBand = Me.Layout.Bands(bandIndex)

                    If Not candidate.HiddenResolved AndAlso candidate.HierarchicalLevel = level Then
                        If level > 0 Then
                            Dim precedingBand As UltraGridBand = Nothing

                            ' Searches upward from this level, looking only at visible rows placed
                            ' before visRow, and stops at the first level where such a preceding
                            ' band is found.
                            For searchLevel As Integer = level To 0 Step -1
                                For rowIndex As Integer = 0 To args.RowRegion.VisibleRows.Count - 1
                                    Dim other As VisibleRow = args.RowRegion.VisibleRows(rowIndex)

                                    If other Is visRow Then
                                        Exit For
                                    End If

                                    If Not row.IsDescendantOf(other.Row) AndAlso other.Row.Band.HierarchicalLevel = searchLevel - 1 Then
                                        precedingBand = other.Row.Band
                                        Exit For
                                    End If
                                Next rowIndex

                                If Not precedingBand Is Nothing Then
                                    Exit For
                                End If
                            Next searchLevel

                            If Not precedingBand Is Nothing AndAlso Not candidate.IsDescendantOfBand(precedingBand) Then
                                Continue For
                            End If
                        End If

                        args.BandsByLevel(level) = candidate
                        Exit For
                    End If
                Next bandIndex
            End If

            ' A header is shown when the band recorded for this level differs from this row's
            ' band, and the slot is updated so that following rows of the same band do not repeat
            ' it.
            If Not args.BandsByLevel(level) Is visRow.Band Then
                args.BandsByLevel(level) = visRow.Band
                showHeader = True
            End If
        ElseIf tier = 0 Then
            Me.RecordBandAtLevel(args, visRow)
        End If

        ' The current visible row always shows a header, whatever the checks above decided.
        If visRow Is Me.CurrentVisibleRow Then
            showHeader = True
        End If

        visRow.HasHeader = showHeader
        visRow.SpecialFlags = Me.ComputeRowFlags(visRow, args.PreviousRow)

        If Not args.PreviousRow Is Nothing Then
            Me.AdjustTierSpacing(visRow)
        End If

        ' Runs last, after top, tier, flags and tier spacing are final for this row.
        Me.LinkParentRows(args, visRow)
    End Sub

#End Region 'PositionNextRow

#Region "AdjustTierSpacing"

    ''' <summary>
    ''' Applies only to rows above tier 0 that have no previous sibling, including siblings in other
    ''' bands. The row and its same-tier ancestors all take the largest of their offset tops, so
    ''' rows sharing a tier line up; for example, offsets 4 and 7 both become 7.
    ''' </summary>
    Protected Sub AdjustTierSpacing(ByVal visRow As VisibleRow)
        If visRow.Tier > 0 AndAlso Not visRow.HasPrevSibling AndAlso Not visRow.Row.HasPrevSiblingSpanningBands(True) Then
            Dim tier As Integer = visRow.Tier
            Dim offsetTop As Integer = visRow.GetOffsetTop(False)
            Dim adjusted As Boolean = False

            Dim parentVisRow As VisibleRow = visRow.ParentVisibleRow
            Do While Not parentVisRow Is Nothing AndAlso parentVisRow.Tier = tier
                adjusted = True
                offsetTop = Math.Max(offsetTop, parentVisRow.GetOffsetTop(False))

                ' The first walk gathers the maximum and stops after an ancestor that has a
                ' previous sibling. The second walk checks HasPrevSibling(False, True) instead, so
                ' the two walks may stop at different ancestors.
                If parentVisRow.Row.HasPrevSibling(True) OrElse parentVisRow.Row.HasPrevSiblingSpanningBands(True) Then
                    Exit Do
                End If

                parentVisRow = parentVisRow.ParentVisibleRow
            Loop

            ' Set before the ancestors, so the row itself always gets the maximum even if no
            ' ancestor shares its tier.
            visRow.SetTopOffset(offsetTop, False)

            parentVisRow = visRow.ParentVisibleRow
            Do While Not parentVisRow Is Nothing AndAlso parentVisRow.Tier = tier
                parentVisRow.SetTopOffset(offsetTop, False)

                If parentVisRow.Row.HasPrevSibling(False, True) OrElse parentVisRow.Row.HasPrevSiblingSpanningBands(True) Then
                    Exit Do
                End If

                parentVisRow = parentVisRow.ParentVisibleRow
            Loop

            ' The row's base height is written again only when at least one same-tier ancestor
            ' took part.
            If adjusted Then
                visRow.Row.SetBaseHeightCore(visRow.Row.BaseHeight, False)
            End If
        End If
    End Sub

#End Region 'AdjustTierSpacing

#Region "PositionPreviousRow"

    ''' <summary>
    ''' Backward fetch: visRow lies above args.PreviousRow. Tiers count down, and the spacing and
    ''' header fields are written on the pair's rows in mirror order to the forward fetch.
    ''' </summary>
    Protected Overrides Sub PositionPreviousRow(ByRef args As RowFetchState, ByVal visRow As VisibleRow)
        visRow.HasHeader = False
        visRow.PostRowSpacing = 0

        ' The first row placed going backward is bottom-aligned in the region. If its top would
        ' reach into the header area, it is pushed down to the top of the row area.
        If args.PreviousRow Is Nothing Then
            ' Later rows going backward take tiers counting down from this value, one per new
            ' tier.
            visRow.Tier = 5000
            visRow.ReplaceTop(args.RegionExtent - visRow.GetHeight())

            If Me.GetHeaderExtent(False) >= visRow.OrigTop + args.RowRegion.ScrollOffset Then
                visRow.ReplaceTop(Me.GetRowAreaTop() + args.RowRegion.ScrollOffset)
            End If

            Return
        End If

        Dim tier As Integer = args.PreviousRow.Tier
        Dim startsNewTier As Boolean = False
        Dim useSpacing As Boolean = False
        Dim hasSiblingBands As Boolean = False
        Dim row As UltraGridRow = visRow.Row
        Dim prevRow As UltraGridRow = args.PreviousRow.Row

        ' A row of the same band sits directly above the previous row, using the same header-area
        ' clamp.
        If row.Band Is prevRow.Band Then
            startsNewTier = True
            visRow.ReplaceTop(args.PreviousRow.GetTopValue() - visRow.GetHeight())

            If Me.GetHeaderExtent(False) >= visRow.GetTopValue() + args.RowRegion.ScrollOffset Then
                visRow.ReplaceTop(Me.GetRowAreaTop() + args.RowRegion.ScrollOffset)
            End If
        Else
            ' The sibling-band test uses the later row's band here, because that row is the one
            ' that may receive a header.
            hasSiblingBands = prevRow.Band.HasSiblingBands

            ' If the later row is a child of this row, both share a top, as on the forward path.
            If args.PreviousRow.ParentVisibleRow Is visRow Then
                visRow.ReplaceTop(args.PreviousRow.GetTopValue())
            Else
                startsNewTier = True
                useSpacing = True
                ' Otherwise this row is placed above the later row, and then the later row is
                ' moved down below the lowest bottom of this row and its ancestors, up to the
                ' common ancestor, plus InterBandSpacing. For example, bottoms 120 and 150 with
                ' spacing 5 put the later row at 155.
                visRow.ReplaceTop(args.PreviousRow.GetTopValue() - visRow.GetHeight())

                If Me.GetHeaderExtent(False) >= visRow.GetTopValue() + args.RowRegion.ScrollOffset Then
                    visRow.ReplaceTop(Me.GetRowAreaTop() + args.RowRegion.ScrollOffset)
                End If

                Dim commonAncestor As UltraGridRow = prevRow.FindCommonAncestor(row)
                Dim maxBottom As Integer = visRow.GetTopValue() + visRow.GetHeight()
                Dim ancestorVisRow As VisibleRow = visRow.ParentVisibleRow

                Do While Not ancestorVisRow Is Nothing
                    If commonAncestor Is ancestorVisRow.Row Then
                        Exit Do
                    End If

                    maxBottom = Math.Max(maxBottom, ancestorVisRow.GetTopValue() + ancestorVisRow.GetHeight())
                    ancestorVisRow = ancestorVisRow.ParentVisibleRow
                Loop

                args.PreviousRow.ReplaceTop(maxBottom + Me.Layout.InterBandSpacing)
            End If
        End If

        If startsNewTier Then
            tier -= 1
        End If

        visRow.Tier = tier
        ' The spacing goes on the upper row of the pair, which is visRow going backward, matching
        ' the forward path where the upper row is args.PreviousRow.
        visRow.PostRowSpacing = If(useSpacing, Me.Layout.InterBandSpacing, 0)
        ' The later row gets a header only if its band has sibling bands and its top lies below
        ' the header area plus one pixel.
        args.PreviousRow.HasHeader = hasSiblingBands AndAlso args.PreviousRow.GetTopValue() > Me.GetHeaderExtent(False) + 1

        If Not args.PreviousRow Is Nothing Then
            ' Tier spacing is applied to the later row, whose position relative to visRow is now
            ' settled.
            Me.AdjustTierSpacing(args.PreviousRow)
        End If
    End Sub

#End Region 'PositionPreviousRow

#Region "ApplyBandOffset"

    ''' <summary>
    ''' Called when, in the recalculation of band origins, it is determined that
    ''' a new origin must be assigned to all the descendants of a band.
    ''' </summary>
    ''' <param name="band"></param>
    ''' <param name="origin"></param>
    Friend Overrides Sub ApplyBandOffset(ByVal band As UltraGridBand, ByVal origin As Integer)
        ' Relies on the Bands collection order: only visible bands after band in the collection
        ' are checked, and each one gets the new origin if band appears in its parent chain. If
        ' band is hidden or not found, no origin changes. For example, with order A, B, C where C
        ' is a child of B, ApplyBandOffset(B, 300) sets C's origin to 300.
        Dim parentBand As UltraGridBand
        Dim foundBand As Boolean = False
        For bandIndex As Integer = 0 To Me.Layout.Bands.Count - 1
            If Not Me.Layout.Bands(bandIndex).HiddenResolved Then
                If Me.Layout.Bands(bandIndex) Is band Then
                    foundBand = True
                ElseIf foundBand Then
                    ' found a descendant, reset the origin
                    parentBand = Me.Layout.Bands(bandIndex).ParentBand
                    Do While Not parentBand Is Nothing
                        If band Is parentBand Then
                            Me.Layout.Bands(bandIndex).SetOrigin(origin)
                            Exit Do
                        End If
                        parentBand = parentBand.ParentBand
                    Loop
                End If
            End If
        Next bandIndex
    End Sub

#End Region 'ApplyBandOffset

#Region "GetBandOffset"

    ''' <summary>
    ''' Gets the origin of a band header.
    ''' </summary>
    ''' <param name="band">band for which to get parameter</param>
    ''' <param name="origin">out parameter which specifies the band origin 
    ''' within the prerow area top of band origin.
    ''' </param>
    Friend Overrides Sub GetBandOffset(ByVal band As UltraGridBand, ByVal lastBand As UltraGridBand, ByRef origin As Integer)
        ' Defaults to 0. If band's parent is lastBand or an ancestor of lastBand, the origin
        ' starts just after that parent's origin plus extent. For example, with lastBand C under B
        ' under A, a band D whose parent is A gets A's origin plus A's extent; a Nothing lastBand
        ' gives 0.
        origin = 0

        Dim tempBand As UltraGridBand = lastBand

        Do While Not tempBand Is Nothing

            If tempBand Is band.ParentBand Then
                origin = band.ParentBand.GetOrigin() + band.ParentBand.GetExtent()

                Exit Do
            End If

            tempBand = tempBand.ParentBand
        Loop
    End Sub

#End Region 'GetBandOffset

#Region "PositionHeader"

    ''' <summary>
    ''' The first header starts at 0. A header of the same band as the previous one, or of its child
    ''' band, goes straight after it; any other header starts just past the end of its parent band's
    ''' range in this region.
    ''' </summary>
    Friend Overrides Sub PositionHeader(ByVal cRegion As ColScrollRegion, ByVal header As HeaderBase, ByVal prevAdjacentHeader As HeaderBase)
        Dim origin As Integer

        If Not prevAdjacentHeader Is Nothing Then
            'if two headers are in the same level don't fight over spacing
            'simply go back to back
            If header.Band Is prevAdjacentHeader.Band OrElse header.Band.ParentBand Is prevAdjacentHeader.Band Then
                origin = prevAdjacentHeader.Origin + prevAdjacentHeader.Extent
            Else
                Dim offset As Integer
                offset = (cRegion.GetBandOrigin(header.Band.ParentBand) + cRegion.GetBandExtent(header.Band.ParentBand))
                origin = offset
            End If
        Else
            origin = 0
        End If

        Me.SetHeaderOrigin(header, origin)
    End Sub

#End Region 'PositionHeader

#Region "GetFixedHeaderBands"

    ''' <summary>
    ''' Fills bands, indexed by level, with the bands whose headers stay fixed, and sets count to
    ''' the number of slots filled. The caller must supply an array with a slot for every level
    ''' reached.
    ''' </summary>
    Friend Overrides Sub GetFixedHeaderBands(ByVal visibleRows As VisibleRowsCollection, ByVal bands As UltraGridBand(), ByRef count As Integer)
        count = 0

        If Me.Layout.Bands.Count < 1 Then
            Return
        End If

        Dim level As Integer = 0
        ' Finds the last row in the leading run of rows on the first tier, stopping at a card area
        ' or at a tier change.
        Dim lastRow As VisibleRow = If(visibleRows.Count > 0, visibleRows(0), Nothing)
        Dim lastBand As UltraGridBand = Nothing

        If Not lastRow Is Nothing Then
            Dim firstTier As Integer = lastRow.Tier

            For i As Integer = 0 To visibleRows.Count - 1
                If visibleRows(i).IsCardArea OrElse visibleRows(i).Tier <> firstTier Then
                    Exit For
                End If

                lastRow = visibleRows(i)
            Next i
        End If

        If Not lastRow Is Nothing Then
            Dim row As UltraGridRow = lastRow.Row
            lastBand = row.Band
            level = row.Band.HierarchicalLevel
            ' The row's band and each ancestor row's band are written one level shallower at a
            ' time, so slots 0 through level hold that row's band chain.
            count = level + 1

            Do While Not row Is Nothing
                bands(level) = row.Band
                level -= 1
                row = row.ParentRow
            Loop
        End If

        ' With no visible rows, the first band in the collection fills level 0.
        If count < 1 Then
            count = 1
            level = 0
            bands(level) = Me.Layout.Bands(0)
        Else
            level = count - 1
        End If

        Dim maxLevel As Integer = level
        Dim bandLevel As Integer

        ' Extends the chain only while there are more bands than levels. In one pass over the
        ' collection, a visible non-card band whose parent is the deepest recorded band is
        ' appended, so a deeper child is chained only if it comes after its parent in the
        ' collection.
        If maxLevel + 1 < Me.Layout.Bands.Count Then
            For bandIndex As Integer = 0 To Me.Layout.Bands.Count - 1
                Dim band As UltraGridBand = Me.Layout.Bands(bandIndex)

                If Not band.HiddenResolved AndAlso Not band.CardView Then
                    If band.ParentBand Is bands(level) Then
                        level += 1
                        bands(level) = band
                        count = count + 1
                        bandLevel = level
                    Else
                        bandLevel = band.HierarchicalLevel
                    End If

                    maxLevel = Math.Max(maxLevel, bandLevel)
                End If
            Next bandIndex
        End If

        ' maxLevel of at least count means some deeper level was seen without a chained band.
        ' Those empty slots are then filled with visible descendants of lastBand, or with any
        ' visible band when there were no rows; the first band in collection order wins each slot.
        If maxLevel >= count Then
            For bandIndex As Integer = 0 To Me.Layout.Bands.Count - 1
                Dim band As UltraGridBand = Me.Layout.Bands(bandIndex)

                If Not band.HiddenResolved Then
                    If lastBand Is Nothing OrElse band.IsDescendantOfBand(lastBand) Then
                        bandLevel = band.HierarchicalLevel

                        If bands(bandLevel) Is Nothing Then
                            bands(bandLevel) = band
                            count = count + 1
                        End If
                    End If
                End If
            Next bandIndex
        End If
    End Sub

#End Region 'GetFixedHeaderBands

#End Region 'Base Class Overrides

End Class 'MultiRowTierLayout

#End Region 'MultiRowTierLayout

#Region "class FlatHeaderLayout"

''' <summary>
''' FlatHeaderLayout class lays out each row of the bands on its own tier
''' with the headers scrolling along with the rows.
''' </summary>
Friend Class FlatHeaderLayout
    Inherits MultiBandLayout

#Region "Constructor"

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)

    End Sub 'New

#End Region 'Constructor

#Region "Base Class Overrides"

#Region "HasFixedHeaders"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns False.
    ''' </summary>
    ''' <remarks>Returns false indicating that this style has no fixed headers
    ''' and that headers scroll off screen as the user scrolls.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overrides ReadOnly Property HasFixedHeaders() As Boolean
        Get
            ' Headers scroll with their rows in this style, so no header area is fixed at the top.
            Return False
        End Get
    End Property

#End Region 'HasFixedHeaders

#Region "IsColumnRegionVisible"

    ''' <summary>
    ''' Same as the tier version, but it stops at the first visible band whose origin lies past the
    ''' right edge of the view, which assumes band origins increase in collection order. For
    ''' example, with position 100 and extent 400, a band starting at 520 ends the loop.
    ''' </summary>
    Friend Overrides Function IsColumnRegionVisible(ByVal colScrollRegion As ColScrollRegion) As Boolean
        colScrollRegion.VisibleHeaders.InternalClear()

        If colScrollRegion.Layout.Bands.Count < 1 Then
            Return False
        End If

        Dim headersFound As Boolean = False
        Dim screen As Integer = colScrollRegion.Extent
        Dim scrollPos As Integer = colScrollRegion.Position

        Dim i As Integer

        For i = 0 To colScrollRegion.Layout.Bands.Count - 1
            Dim band As UltraGridBand = colScrollRegion.Layout.Bands(i)

            Dim origin As Integer = colScrollRegion.GetBandOrigin(band)
            Dim extent As Integer = colScrollRegion.GetBandExtent(band)

            If Not band.HiddenResolved AndAlso origin + extent >= scrollPos Then
                If origin > scrollPos + screen Then
                    Exit For
                End If

                headersFound = Me.BuildVisibleHeaders(colScrollRegion, band) OrElse headersFound
            End If
        Next i

        Return headersFound
    End Function

#End Region 'IsColumnRegionVisible

#Region "GetBandOffset"

    ''' <summary>
    ''' A child band starts right after its parent's origin plus the parent's pre-row area; a root
    ''' band starts at 0.
    ''' </summary>
    Friend Overrides Sub GetBandOffset(ByVal band As UltraGridBand, ByVal lastBand As UltraGridBand, ByRef origin As Integer)
        If Not band.ParentBand Is Nothing Then
            origin = band.ParentBand.GetOrigin() + band.ParentBand.PreRowAreaExtent
            Return
        End If

        origin = 0
    End Sub

#End Region 'GetBandOffset

#Region "PositionHeader"

    ''' <summary>
    ''' The first header of a child band is indented by half of the parent's pre-row extent plus the
    ''' indentation factor, using integer division. For example, parent origin 10 and a sum of 30
    ''' give 25. Later headers follow prevAdjacentHeader back to back.
    ''' </summary>
    Friend Overrides Sub PositionHeader(ByVal cRegion As ColScrollRegion, ByVal header As HeaderBase, ByVal prevAdjacentHeader As HeaderBase)
        Dim origin As Integer = 0

        If header.FirstItem Then
            If Not header.Band.ParentBand Is Nothing Then
                origin = header.Band.ParentBand.GetOrigin() + (header.Band.ParentBand.PreRowAreaExtent + UltraGridBand.descendantIndentationFactor) \ 2
            Else
                origin = 0
            End If
        ElseIf Not prevAdjacentHeader Is Nothing Then
            origin = prevAdjacentHeader.Extent + prevAdjacentHeader.Origin
        Else
            origin = 0
        End If

        Me.SetHeaderOrigin(header, origin)
    End Sub

#End Region 'PositionHeader

#Region "PositionNextRow"

    Protected Overrides Sub PositionNextRow(ByRef args As RowFetchState, ByVal visRow As VisibleRow)
        ' The first row sits at the region's scroll offset on tier 0 and always carries a header.
        If args.PreviousRow Is Nothing Then
            visRow.Tier = 0
            visRow.ReplaceTop(args.RowRegion.ScrollOffset)
            visRow.HasHeader = True
            visRow.PostRowSpacing = 0
            visRow.SpecialFlags = Me.ComputeRowFlags(visRow, args.PreviousRow)
            Return
        End If

        ' Every row gets its own tier, one above the previous row.
        visRow.Tier = args.PreviousRow.Tier + 1

        Dim sameBand As Boolean = visRow.Band Is args.PreviousRow.Band

        ' A header and a gap below the previous row are added only when the band changes.
        visRow.HasHeader = Not sameBand
        args.PreviousRow.PostRowSpacing = If(sameBand, 0, Me.Layout.InterBandSpacing)
        ' Stacks the row under the previous row's top, height and gap. For example, 40 + 20 + 5 =
        ' 65.
        visRow.ReplaceTop(args.PreviousRow.GetTopValue() + args.PreviousRow.GetHeight() + args.PreviousRow.PostRowSpacing)

        ' Parents are linked before the flags are computed, the reverse of the order used by
        ' MultiRowTierLayout.
        Me.LinkParentRows(args, visRow)
        visRow.SpecialFlags = Me.ComputeRowFlags(visRow, args.PreviousRow)
    End Sub

#End Region 'PositionNextRow

#Region "PositionPreviousRow"

    ''' <summary>
    ''' The first backward row is bottom-aligned, and pushed up to the scroll offset if the band's
    ''' header height would reach its top. It gets a header only when its top is at or above 0.
    ''' </summary>
    Protected Overrides Sub PositionPreviousRow(ByRef args As RowFetchState, ByVal visRow As VisibleRow)
        If args.PreviousRow Is Nothing Then
            visRow.Tier = 5000
            visRow.ReplaceTop(args.RowRegion.Extent - visRow.GetHeight())

            If visRow.Band.GetTotalHeaderHeight() >= visRow.GetTopValue() + args.RowRegion.ScrollOffset Then
                visRow.ReplaceTop(args.RowRegion.ScrollOffset)
            End If

            visRow.HasHeader = (0 >= visRow.GetTopValue())
            visRow.PostRowSpacing = 0
            Return
        End If

        visRow.Tier = args.PreviousRow.Tier - 1

        Dim sameBand As Boolean = visRow.Band Is args.PreviousRow.Band

        ' When the bands differ, the later row gets a header, and its top moves up by the band's
        ' total header height to make room for it.
        args.PreviousRow.HasHeader = Not sameBand

        If args.PreviousRow.HasHeader Then
            args.PreviousRow.ReplaceTop(args.PreviousRow.GetTopValue() - args.PreviousRow.Band.GetTotalHeaderHeight())
        End If

        visRow.PostRowSpacing = If(sameBand, 0, Me.Layout.InterBandSpacing)
        ' visRow ends its height plus gap above the later row's top.
        visRow.ReplaceTop(args.PreviousRow.GetTopValue() - (visRow.GetHeight() + visRow.PostRowSpacing))

        ' A row that reaches the top is clamped to the scroll offset and given a header, so the
        ' topmost row always shows its headers.
        If 0 >= visRow.GetTopValue() + args.RowRegion.ScrollOffset Then
            visRow.ReplaceTop(args.RowRegion.ScrollOffset)
            visRow.HasHeader = True
            Return
        End If

        visRow.HasHeader = False
    End Sub

#End Region 'PositionPreviousRow

#Region "ComputeRowFlags"

    ''' <summary>
    ''' Keeps the base flags but clears ShowConnector and sets FlatLayout, so flat rows never draw
    ''' connectors.
    ''' </summary>
    Protected Overrides Function ComputeRowFlags(ByVal visRow As VisibleRow, ByVal prevVisRow As VisibleRow) As RowSpecialFlags
        Dim flags As RowSpecialFlags = MyBase.ComputeRowFlags(visRow, prevVisRow)
        flags = flags And Not RowSpecialFlags.ShowConnector
        flags = flags Or RowSpecialFlags.FlatLayout
        Return flags
    End Function

#End Region 'ComputeRowFlags

#End Region 'Base Class Overrides

End Class 'FlatHeaderLayout

#End Region 'FlatHeaderLayout

#Region "class GroupByHeaderLayout"

''' <summary>
''' GroupByHeaderLayout class is the flat header layout that supports
''' group by rows.
''' </summary>
Friend Class GroupByHeaderLayout
    Inherits FlatHeaderLayout

#Region "Constructor"

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)

    End Sub 'New

#End Region 'Constructor

#Region "Base Class Overrides"

#Region "IsOutlookGroupBy"

    Friend Overrides ReadOnly Property IsOutlookGroupBy() As Boolean
        Get
            Return True
        End Get
    End Property 'IsOutlookGroupBy


#End Region 'IsOutlookGroupBy

#Region "GetBandOffset"

    ''' <summary>
    ''' Gets information about where a band header should be drawn
    ''' </summary>
    ''' <param name="band">UltraGridBand object in question.</param>
    ''' <param name="lastBand"></param>
    ''' <param name="origin">Origin information to be returned</param>
    Friend Overrides Sub GetBandOffset(ByVal band As UltraGridBand, ByVal lastBand As UltraGridBand, ByRef origin As Integer)
        ' Same as FlatHeaderLayout's offset, plus the group-by indent, which is added only when
        ' the band has group-by sort columns.
        Dim indenterOffset As Integer

        If Not band.ParentBand Is Nothing Then
            origin = band.ParentBand.GetOrigin() + band.ParentBand.PreRowAreaExtent
        Else
            origin = 0
        End If

        indenterOffset = 0

        ' get indenter offset for outlook group by mode
        If band.HasGroupBySortColumns Then
            indenterOffset = Me.GetGroupByIndent(band)
        End If

        ' add indenterOffset to origin
        origin += indenterOffset
    End Sub

#End Region 'GetBandOffset

#Region "PositionHeader"

    Friend Overrides Sub PositionHeader(ByVal cRegion As ColScrollRegion, ByVal header As HeaderBase, ByVal prevAdjacentHeader As HeaderBase)
        Dim origin As Integer = 0
        Dim indenterOffset As Integer = 0

        ' Only the first header gets the group-by indent, and it gets it whether or not the band
        ' has group-by sort columns. Later headers already inherit the shift through
        ' prevAdjacentHeader's origin.
        If header.FirstItem Then
            ' get indenter offset for outlook group by mode
            indenterOffset = Me.GetGroupByIndent(header.Band)

            If Not header.Band.ParentBand Is Nothing Then
                origin = header.Band.ParentBand.GetOrigin() + (header.Band.ParentBand.PreRowAreaExtent + UltraGridBand.descendantIndentationFactor) \ 2
            Else
                origin = 0
            End If
        ElseIf Not prevAdjacentHeader Is Nothing Then
            origin = prevAdjacentHeader.Extent + prevAdjacentHeader.Origin
        Else
            origin = 0
        End If

        ' adjust origin for group by mode.
        origin += indenterOffset

        Me.SetHeaderOrigin(header, origin)
    End Sub

#End Region 'PositionHeader

#Region "PositionNextRow"

    Protected Overrides Sub PositionNextRow(ByRef args As RowFetchState, ByVal visRow As VisibleRow)
        If args.PreviousRow Is Nothing Then
            visRow.Tier = 0
            visRow.ReplaceTop(args.RowRegion.ScrollOffset)
            ' A group-by row never shows column headers, even as the first row.
            visRow.HasHeader = Not TypeOf visRow.Row Is UltraGridGroupByRow
            visRow.PostRowSpacing = 0
            visRow.SpecialFlags = Me.ComputeRowFlags(visRow, args.PreviousRow)
            Return
        End If

        visRow.Tier = args.PreviousRow.Tier + 1

        Dim sameBand As Boolean = visRow.Band Is args.PreviousRow.Band

        ' A data row shows a header when its band differs from the previous row's or when its
        ' parent row differs, so each new group's data rows start with headers.
        visRow.HasHeader = Not TypeOf visRow.Row Is UltraGridGroupByRow AndAlso (Not sameBand OrElse Not (visRow.Row.ParentRow Is args.PreviousRow.Row.ParentRow))

        Dim spacing As Integer = 0

        ' A headed row gets a gap above it unless the previous row is the group-by row that is its
        ' direct parent. For example, a group row followed by its first data row has no gap, while
        ' a data row after another group's data has one.
        If visRow.HasHeader Then
            If Not TypeOf args.PreviousRow.Row Is UltraGridGroupByRow OrElse Not args.PreviousRow.Row Is visRow.Row.ParentRow Then
                spacing = Me.Layout.InterBandSpacing
            End If
        ElseIf Not TypeOf args.PreviousRow.Row Is UltraGridGroupByRow AndAlso visRow.Row.ParentRow Is args.PreviousRow.Row Then
            spacing = Me.Layout.InterBandSpacing
        End If

        args.PreviousRow.PostRowSpacing = spacing
        visRow.ReplaceTop(args.PreviousRow.GetTopValue() + args.PreviousRow.GetHeight() + args.PreviousRow.PostRowSpacing)

        Me.LinkParentRows(args, visRow)
        visRow.SpecialFlags = Me.ComputeRowFlags(visRow, args.PreviousRow)
    End Sub

#End Region 'PositionNextRow

#Region "PositionPreviousRow"

    Protected Overrides Sub PositionPreviousRow(ByRef args As RowFetchState, ByVal visRow As VisibleRow)
        If args.PreviousRow Is Nothing Then
            visRow.Tier = 5000
            visRow.ReplaceTop(args.RowRegion.Extent - visRow.GetHeight())

            If visRow.Band.GetTotalHeaderHeight() >= visRow.GetTopValue() + args.RowRegion.ScrollOffset Then
                visRow.ReplaceTop(args.RowRegion.ScrollOffset)
            End If

            visRow.HasHeader = (0 >= visRow.GetTopValue())
            visRow.PostRowSpacing = 0
            Return
        End If

        visRow.Tier = args.PreviousRow.Tier - 1

        Dim sameBand As Boolean = visRow.Band Is args.PreviousRow.Band

        ' Mirrors the forward rule: the later row is headed unless it is a group-by row, and only
        ' if band or parent differs from visRow. Its top then moves up by the header height.
        args.PreviousRow.HasHeader = Not TypeOf args.PreviousRow.Row Is UltraGridGroupByRow AndAlso (Not sameBand OrElse Not (visRow.Row.ParentRow Is args.PreviousRow.Row.ParentRow))

        If args.PreviousRow.HasHeader Then
            args.PreviousRow.ReplaceTop(args.PreviousRow.GetTopValue() - args.PreviousRow.Band.GetTotalHeaderHeight())
        End If

        Dim spacing As Integer = 0

        ' Mirror of the forward spacing cases, with visRow as the upper row. The gap is stored on
        ' visRow.
        If args.PreviousRow.HasHeader Then
            If Not TypeOf visRow.Row Is UltraGridGroupByRow OrElse Not args.PreviousRow.Row.ParentRow Is visRow.Row Then
                spacing = Me.Layout.InterBandSpacing
            End If
        ElseIf Not TypeOf visRow.Row Is UltraGridGroupByRow AndAlso args.PreviousRow.Row.ParentRow Is visRow.Row Then
            spacing = Me.Layout.InterBandSpacing
        End If

        visRow.PostRowSpacing = spacing
        visRow.ReplaceTop(args.PreviousRow.GetTopValue() - (visRow.GetHeight() + visRow.PostRowSpacing))

        ' As in FlatHeaderLayout, a row that reaches the top is clamped to the scroll offset and
        ' shown with a header.
        If 0 >= visRow.GetTopValue() + args.RowRegion.ScrollOffset Then
            visRow.ReplaceTop(args.RowRegion.ScrollOffset)
            visRow.HasHeader = True
            Return
        End If

        visRow.HasHeader = False
    End Sub

#End Region 'PositionPreviousRow

#Region "ComputeRowFlags"

    ''' <summary>
    ''' Same flag change as FlatHeaderLayout: connectors are cleared and FlatLayout is set.
    ''' </summary>
    Protected Overrides Function ComputeRowFlags(ByVal visRow As VisibleRow, ByVal prevVisRow As VisibleRow) As RowSpecialFlags
        Dim flags As RowSpecialFlags = MyBase.ComputeRowFlags(visRow, prevVisRow)
        flags = flags And Not RowSpecialFlags.ShowConnector
        flags = flags Or RowSpecialFlags.FlatLayout
        Return flags
    End Function

#End Region 'ComputeRowFlags

#Region "SupportsGroupByRows"

    Friend Overrides ReadOnly Property SupportsGroupByRows() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region 'SupportsGroupByRows

#End Region 'Base Class Overrides

End Class 'GroupByHeaderLayout

#End Region 'GroupByHeaderLayout

#Region "class GroupByRowLayout"

''' <summary>
''' GroupByRowLayout class performs the layout in the case of
''' a flat layout scheme that supports group by rows.
''' </summary>
Friend Class GroupByRowLayout
    Inherits GridScrollEngine

#Region "Constructor"

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)
    End Sub 'New
#End Region 'Constructor

#Region "Base Class Overrides"

#Region "AddChildRowOfBand"

    ''' <summary>
    ''' Only group-by rows may add child rows. The band argument is replaced with Nothing, so band
    ''' filtering is left to the base implementation.
    ''' </summary>
    Protected Overrides Function AddChildRowOfBand(ByRef args As RowFetchState, ByVal visRow As VisibleRow, ByVal band As UltraGridBand) As Boolean
        Return TypeOf visRow.Row Is UltraGridGroupByRow AndAlso MyBase.AddChildRowOfBand(args, visRow, Nothing)
    End Function

#End Region 'AddChildRowOfBand

#Region "IsColumnRegionVisible"

    ''' <summary>
    ''' All bands share one tier, so only the first visible band's headers are built. The function
    ''' returns True for that band whatever BuildVisibleHeaders reports.
    ''' </summary>
    Friend Overrides Function IsColumnRegionVisible(ByVal colScrollRegion As ColScrollRegion) As Boolean
        colScrollRegion.VisibleHeaders.InternalClear()
        If colScrollRegion.Layout.Bands.Count < 1 Then
            Return False
        End If

        'all bands are on the same tier so the headers of the first
        'visible band are used
        Dim i As Integer
        For i = 0 To colScrollRegion.Layout.Bands.Count - 1

            If Not colScrollRegion.Layout.Bands(i).HiddenResolved Then
                Me.BuildVisibleHeaders(colScrollRegion, colScrollRegion.Layout.Bands(i))
                Return True
            End If
        Next i

        Return False
    End Function ''' IsColumnRegionVisible

#End Region 'IsColumnRegionVisible

#End Region 'Base Class Overrides

End Class 'GroupByRowLayout

#End Region 'GroupByRowLayout

#Region "class OutlookGroupByLayout"

''' <summary>
''' OutlookGroupByLayout class performs the layout in outlook group by mode.
''' </summary>
Friend Class OutlookGroupByLayout
    Inherits GroupByRowLayout

#Region "Constructor"

    Friend Sub New(ByVal layout As UltraGridLayout)
        MyBase.New(layout)

    End Sub 'New

#End Region 'Constructor


#Region "Base Class Overrides"
#Region "IsOutlookGroupBy"

    Friend Overrides ReadOnly Property IsOutlookGroupBy() As Boolean
        Get
            Return True
        End Get
    End Property 'IsOutlookGroupBy

#End Region 'IsOutlookGroupBy


#Region "IsLastSibling"

    ''' <summary>
    ''' Same as the multi-band check but without the spanning-band tests: a row is last when neither
    ''' it, its expanded children, nor any ancestor has a following sibling.
    ''' </summary>
    Friend Overrides Function IsLastSibling(ByVal row As UltraGridRow) As Boolean
        If row.HasNextSibling(False, True) Then
            Return False
        End If

        If row.Expanded AndAlso row.HasChild(True) Then
            Return False
        End If

        Do While Not row.ParentRow Is Nothing
            If row.ParentRow.HasNextSibling(False, True) Then
                Return False
            End If

            row = row.ParentRow
        Loop

        Return True
    End Function

#End Region 'IsLastSibling


#Region "PositionHeader"

    ''' <summary>
    ''' Only the leftmost header gets the group-by indent, and it gets it whether or not the band
    ''' has group-by sort columns. Each later header follows prevAdjacentHeader back to back, so the
    ''' indent carries along; for example, indent 40 and a first extent of 100 put the second header
    ''' at 140.
    ''' </summary>
    Friend Overrides Sub PositionHeader(ByVal cRegion As ColScrollRegion, ByVal header As HeaderBase, ByVal prevAdjacentHeader As HeaderBase)
        Dim origin As Integer = 0
        Dim indenterOffset As Integer = 0

        If Not prevAdjacentHeader Is Nothing Then
            origin = prevAdjacentHeader.Extent + prevAdjacentHeader.Origin
        Else
            ' get indenter offset for outlook group by mode
            indenterOffset = Me.GetGroupByIndent(header.Band)
        End If

        ' adjust origin for group by mode.
        origin += indenterOffset

        Me.SetHeaderOrigin(header, origin)
    End Sub

#End Region 'PositionHeader

#Region "GetBandOffset"

    ''' <summary>
    ''' Ignores parent bands entirely, because all bands start at 0. The origin is just the group-by
    ''' indent, and only when the band has group-by sort columns.
    ''' </summary>
    Friend Overrides Sub GetBandOffset(ByVal band As UltraGridBand, ByVal lastBand As UltraGridBand, ByRef origin As Integer)
        Dim indenterOffset As Integer

        origin = 0
        indenterOffset = 0

        ' get indenter offset for outlook group by mode
        ' if bands has group by sort columns
        If band.HasGroupBySortColumns Then
            indenterOffset = Me.GetGroupByIndent(band)
        End If

        ' add indenterOffset to origin
        origin = origin + indenterOffset
    End Sub 'GetBandOffset

#End Region 'GetBandOffset

#Region "SupportsGroupByRows"

    Friend Overrides ReadOnly Property SupportsGroupByRows() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region 'SupportsGroupByRows

#End Region 'Base Class Overrides

End Class 'OutlookGroupByLayout

#End Region 'OutlookGroupByLayout
