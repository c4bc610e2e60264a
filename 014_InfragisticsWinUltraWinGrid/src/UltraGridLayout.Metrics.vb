' Routes property-change notifications from the layout's child objects and supplies the
' measurements, scroll-region lookups and keyboard-action handling that the rest of the grid reads
' from the layout. OnSubObjectPropChanged picks a source by reference identity. It then either
' refreshes the whole layout or only dirties one UI element, and passes the change up under the
' matching layout property id. Font heights are cached in _fontHeightCache and
' _pendingScrollExtent, and ResetFontMetrics clears both caches together. ProcessGridAction asks
' GetActionTargetItem for the cell or row an action should reach, then hands that item to the
' grid's selection strategy while _dontUpdateWhenSelecting is set. Scroll versions live in
' _cursorOffsetX and _cursorOffsetY, and each increment makes the value differ from any earlier
' read.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

Partial Public Class UltraGridLayout
    Inherits KeyedSubObjectBase
    Implements IScrollableLayout, ICloneable, ISelectionStrategyProvider, ISerializable, IImageListProvider

#Region "OnSubObjectPropChanged"

    ''' <summary>
    ''' Checks the change source against each child object in turn and handles only the first match.
    ''' Add-new box and group-by box changes either trigger a full refresh or only dirty their own
    ''' UI element. Collection changes are forwarded under their own property id. A source that
    ''' matches nothing, including an unmatched appearance holder, raises no notification at all.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        ' The override is compared with Is and handled first. HandlePropertyChange runs before
        ' NotifyPropChange, so listeners see the layout already updated, and the early Return
        ' keeps the override change out of the later branches.
        If propChange.Source Is _layoutOverride Then
            Me.HandlePropertyChange(propChange, Nothing)

            Me.NotifyPropChange(PropertyIds.Override, propChange)
            Return
        End If

        If Object.ReferenceEquals(propChange.Source, _addNewBox) Then
            ' Chooses between a full layout refresh and simply dirtying the add-new box element. A
            ' full refresh is only needed when the change can alter size or visibility.
            Dim synchronizeVisibleRows As Boolean = False

            ' When PropId is not a PropertyIds value, nothing is refreshed or dirtied here, but
            ' the change is still passed on at the NotifyPropChange call below.
            If TypeOf propChange.PropId Is PropertyIds Then
                Dim id As PropertyIds = CType(propChange.PropId, PropertyIds)

                ' If any of the following props are changed, then the layout
                ' needs to be refreshed.
                Select Case id
                    Case PropertyIds.AddNewBoxStyle, _
                         PropertyIds.Appearance, _
                         PropertyIds.ButtonAppearance, _
                         PropertyIds.Hidden

                        synchronizeVisibleRows = True
                End Select

                If synchronizeVisibleRows Then
                    Me.RefreshLayoutWithFlag(True)
                Else
                    ' Dirty the elements that are holding onto the props
                    ' so that they get resynched prior to the next draw.
                    Dim uie As Infragistics.Win.UIElement = Me.GetUIElement(False)
                    ' When no UI element exists yet, nothing is on screen to resync, so this step
                    ' is skipped.
                    If Not uie Is Nothing Then
                        Dim addNewBoxesElement As Infragistics.Win.UIElement = _
                            uie.GetDescendant(GetType(AddNewBoxUIElement))
                        If Not addNewBoxesElement Is Nothing Then
                            addNewBoxesElement.DirtyChildElements()
                        End If
                    End If
                End If
            End If

            ' Every add-new box change is forwarded under the AddNewBox id, whatever branch ran
            ' above.
            Me.NotifyPropChange(PropertyIds.AddNewBox, propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _groupByBox) Then
            ' Works the same way as the add-new box branch, but with a longer list of properties
            ' that force a refresh.
            Dim synchronizeVisibleRows As Boolean = False

            If TypeOf propChange.PropId Is PropertyIds Then

                Select Case CType(propChange.PropId, PropertyIds)
                    ' This list is a superset of the add-new box list. It adds Prompt,
                    ' ShowBandLabels, BandLabelBorderStyle and GroupByBoxStyle, because these
                    ' change what the group-by box shows or how large it is.
                    Case PropertyIds.AddNewBoxStyle, PropertyIds.Appearance, PropertyIds.ButtonAppearance, PropertyIds.Hidden, PropertyIds.Prompt, PropertyIds.ShowBandLabels, PropertyIds.BandLabelBorderStyle, PropertyIds.GroupByBoxStyle
                        synchronizeVisibleRows = True
                End Select

                If synchronizeVisibleRows Then
                    Me.RefreshLayoutWithFlag(True)
                Else

                    Dim uie As Infragistics.Win.UIElement = Me.GetUIElement(False)
                    If Not uie Is Nothing Then
                        ' If the group-by box element is not found, nothing is dirtied. The change
                        ' still reaches listeners at the NotifyPropChange call below.
                        Dim groupByBoxElement As Infragistics.Win.UIElement = uie.GetDescendant(GetType(GroupByBoxUIElement))

                        If Not groupByBoxElement Is Nothing Then
                            groupByBoxElement.DirtyChildElements()
                        End If
                    End If

                End If
            End If

            Me.NotifyPropChange(PropertyIds.GroupByBox, propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _bands) Then
            ' Collection changes need no refresh or dirtying here. They are only passed up under
            ' the collection's own property id.
            Me.NotifyPropChange(PropertyIds.Bands, propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _colScrollRegions) Then
            Me.NotifyPropChange(PropertyIds.ColScrollRegions, propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _rowScrollRegions) Then
            Me.NotifyPropChange(PropertyIds.RowScrollRegions, propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _valueLists) Then
            Me.NotifyPropChange(PropertyIds.ValueLists, propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _appearances) Then

            ' Changes to the appearances collection are notified under a fixed AppearancePropIds
            ' value rather than a PropertyIds value.
            Me.NotifyPropChange(CType(1000, AppearancePropIds), propChange)

        ElseIf Object.ReferenceEquals(propChange.Source, _scrollBarLook) Then

            Me.NotifyPropChange(PropertyIds.ScrollBarLook, propChange)

        ElseIf Not _appearanceHolders Is Nothing Then
            Dim hasAppearance As Boolean
            Dim hasBorderColor As Boolean
            Dim hasBackColorAlpha As Boolean

            For i As Integer = 0 To _appearanceHolders.Length - 1
                If Not _appearanceHolders(i) Is Nothing AndAlso _
                    _appearanceHolders(i).HasAppearance AndAlso _
                    Object.ReferenceEquals(propChange.Source, _appearanceHolders(i).RootAppearance) Then
                    ' Each of these three checks looks for particular appearance property ids in
                    ' the change. If any one is found, the full refresh below runs instead of only
                    ' clearing caches.
                    hasAppearance = (Not propChange.FindPropId(CType(4, AppearancePropIds)) Is Nothing)
                    hasBorderColor = (Not propChange.FindPropId(CType(9, AppearancePropIds)) Is Nothing)
                    hasBackColorAlpha = (Not propChange.FindPropId(CType(7, AppearancePropIds)) Is Nothing OrElse _
                        Not propChange.FindPropId(CType(8, AppearancePropIds)) Is Nothing)

                    ' Only the first holder affects the font metrics.
                    Select Case i
                        Case 0
                            ' ResetFontMetrics clears both cached font heights and dirties band
                            ' metrics, so the next DefaultFontHeight read remeasures with the new
                            ' appearance.
                            Me.ResetFontMetrics()
                    End Select

                    If (hasAppearance OrElse hasBorderColor OrElse hasBackColorAlpha) Then
                        Me.RefreshLayoutWithFlag(True)
                    End If

                    ' Clears the cached caption height so it is computed again. This is the same
                    ' reset that ResetLayoutStamp performs.
                    _cachedCaptionHeightValue = 0

                    Me.NotifyPropChange(_appearancePropertyIds(i), propChange)
                    ' Stops at the first holder whose root appearance matches, so only one
                    ' property id is notified for each change.
                    Return
                End If
            Next

        End If
    End Sub 'OnSubObjectPropChanged

#End Region ' OnSubObjectPropChanged

    ''' <summary>
    ''' Only clears the cached caption height. Zero is the value the cache is reset to.
    ''' </summary>
    Friend Sub ResetLayoutStamp()
        _cachedCaptionHeightValue = 0
    End Sub

#Region "CloneAndCopy"

    ''' <summary>
    ''' Clones every setting by passing PropertyCategories.All to the overload that takes
    ''' categories.
    ''' </summary>
    Public Function Clone() As UltraGridLayout
        Return Me.Clone(PropertyCategories.All)
    End Function

    ''' <summary>
    ''' Explicit ICloneable implementation. It returns the same full clone as the strongly typed
    ''' Clone.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Me.Clone()
    End Function

    ' Clone that takes in PropertyCategories indicating which settings
    ' to clone.
    '
    Public Function Clone(ByVal propertyCategories As PropertyCategories) As UltraGridLayout
        ' A fresh layout is filled from this one by InitializeFrom. Only the settings in the given
        ' categories are taken, and this layout is left as it was.
        Dim result As New UltraGridLayout
        result.InitializeFrom(Me, propertyCategories)
        Return result
    End Function

    Public Sub CopyFrom(ByVal source As UltraGridLayout)
        Me.CopyFrom(source, PropertyCategories.All)
    End Sub

    Public Sub CopyFrom(ByVal source As UltraGridLayout, ByVal propertyCategories As PropertyCategories)
        ' The key is saved before the copy and restored afterwards. This layout therefore keeps
        ' its own Key even if InitializeFrom carries the source's key over, so its identity in a
        ' keyed collection does not change.
        Dim savedKey As String = Me.Key

        If Not source Is Nothing Then
            ' _copyingFrom is raised only while InitializeFrom runs, so code reached from it can
            ' tell a CopyFrom apart from a Clone. A Nothing source leaves this layout and its key
            ' untouched.
            _copyingFrom = True
            Me.InitializeFrom(source, propertyCategories)
            _copyingFrom = False

            Me.Key = savedKey
        End If

    End Sub 'CopyFrom

#End Region ' CloneAndCopy

#Region "IntersectWithGridBounds"

    ' Helper method used to make sure that the specified rectangle
    ' does not extend beyond the grid control's bounds.
    '
    Friend Sub IntersectWithGridBounds(ByRef rect As Rectangle)
        ' Passes False, so the rectangle is clipped against the control's Bounds as given, without
        ' moving them to the origin.
        Me.IntersectWithDisplayArea(rect, False)
    End Sub

    ' The offsetLocation parameter indicates if the resulting rectangle is to be
    ' adjusted by the grid's location offset.
    '
    Friend Sub IntersectWithDisplayArea(ByRef rect As Rectangle, _
                                        ByVal offsetLocation As Boolean)

        ' Control.Bounds are in the coordinates of the control's parent, so the location may be
        ' non-zero.
        Dim gridControlRect As Rectangle = Me.Grid.ControlForGridDisplay.Bounds

        If offsetLocation Then
            Dim gridControlLocation As Point = Me.Grid.ControlForGridDisplay.Location

            ' Moves the control rectangle to the origin. Example: a control at (10,20) sized
            ' 100x50 becomes (0,0,100,50), and a rect (90,40,30,30) clips to (90,40,10,10).
            ' Without the offset the same rect clips to (90,40,20,30).
            gridControlRect.Offset(-gridControlLocation.X, -gridControlLocation.Y)
        End If

        ' When the two rectangles do not overlap, Rectangle.Intersect gives an empty rectangle.
        rect = Rectangle.Intersect(gridControlRect, rect)
    End Sub

#End Region ' IntersectWithGridBounds

#Region "SynchronizedColListsDirty Property"

    ''' <summary>
    ''' The getter is a plain read. The setter follows fixed rules: while the grid is in
    ''' InitializeLayout, the flag is forced True whatever value is given. Otherwise False is always
    ''' accepted. True is accepted only when the col scroll regions exist and are not initializing
    ''' their metrics, and is ignored in every other case.
    ''' </summary>
    Friend Property SynchronizedColListsDirty() As Boolean
        Get
            Return _colListsDirty
        End Get
        Set(ByVal Value As Boolean)

            If Not _grid Is Nothing AndAlso _grid.InInitializeLayout Then
                _colListsDirty = True

            ElseIf Not Value OrElse (Not _colScrollRegions Is Nothing AndAlso Not _colScrollRegions.InitializingMetrics) Then
                _colListsDirty = Value
            End If
        End Set
    End Property

#End Region ' SynchronizedColListsDirty Property

#Region "ColScrollRegions"

    ' If verify is true and the grid is already created and drawn, the metrics
    ' of the col scroll regions get updated before returning them.
    '
    Friend Function GetColScrollRegionsSynced(ByVal verify As Boolean) As ColScrollRegionsCollection
        ' Metrics are updated only when verify is True and the grid exists, has a window handle,
        ' has finished its first draw and is outside InitializeLayout. In every other case the
        ' collection is returned without updating.
        If verify AndAlso Not _grid Is Nothing AndAlso _
            _grid.IsHandleCreated AndAlso Not _grid.FirstDraw AndAlso _
            Not _grid.InInitializeLayout Then
            Me.ColScrollRegions.UpdateMetrics()
        End If

        Return Me.ColScrollRegions
    End Function

#End Region ' ColScrollRegions

#Region "IScrollableLayout"

    Private ReadOnly Property IScrollableLayout_CanScrollChildRows() As Boolean Implements IScrollableLayout.CanScrollChildRows
        Get

            ' Child rows count as scrollable only when there is at least one band and band zero
            ' does not resolve to hidden.
            Return _bands.Count > 0 AndAlso _
                    Not _bands(0).HiddenResolved
        End Get
    End Property

    Private ReadOnly Property IScrollableLayout_Layout() As UltraGridLayout Implements IScrollableLayout.Layout
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property IScrollableLayout_ScrollableRowCountManager() As ScrollableRowCountManager Implements IScrollableLayout.ScrollableRowCountManager
        Get
            ' The manager is created the first time it is asked for. The parent argument is
            ' Nothing and this layout is passed in, and the root Rows are then attached as its
            ' child managers.
            If _scrollableRowCountManager Is Nothing Then
                _scrollableRowCountManager = New ScrollableRowCountManager(Nothing, Me, True)

                ' This goes back through the interface property, but the field has just been
                ' assigned, so the property returns it at once without building a second manager.
                CType(Me, IScrollableLayout).ScrollableRowCountManager.SetChildManagers(Me.Rows)
            End If

            Return _scrollableRowCountManager
        End Get
    End Property

#End Region ' IScrollableLayout

#Region "ScrollRowPositionVersion"

    ''' <summary>
    ''' The row-position version is kept in _cursorOffsetX. Each increment gives a value that
    ''' differs from any earlier read.
    ''' </summary>
    Friend Sub IncrementScrollRowPositionVersion()
        _cursorOffsetX += 1
    End Sub

    Friend ReadOnly Property ScrollRowPositionVersion() As Integer
        Get
            Return _cursorOffsetX
        End Get
    End Property

    ''' <summary>
    ''' The scrollable-row-count version is kept in _cursorOffsetY.
    ''' </summary>
    Friend ReadOnly Property ScrollableRowCountVersion() As Integer
        Get
            Return _cursorOffsetY
        End Get
    End Property

    Friend Sub IncrementScrollableRowCountVersion()
        ' A change in the row count also bumps the position version, so this one call invalidates
        ' both versions.
        _cursorOffsetY += 1 ' increment the version

        ' Changing the scrollable row count can change the row positions as well.
        '
        Me.IncrementScrollRowPositionVersion()
    End Sub

    Private Sub IScrollableLayout_Synchronize() Implements IScrollableLayout.Synchronize
        ' Synchronizing only bumps the position version. The row-count version is left unchanged.
        Me.IncrementScrollRowPositionVersion()
    End Sub

#End Region ' ScrollRowPositionVersion

#Region "GetUIElement"

    ''' <summary>
    ''' Same as the two-argument overload, but never resets the element's rectangle.
    ''' </summary>
    Friend Function GetUIElement(ByVal verify As Boolean) As Infragistics.Win.UIElement
        Return Me.GetUIElement(verify, False)
    End Function

    Friend Function GetUIElement(ByVal verify As Boolean, ByVal resetRect As Boolean) As Infragistics.Win.UIElement
        ' Returns the layout's own UIElement. Callers get the same object whatever the flags are.
        Dim element As Infragistics.Win.UIElement = Me.UIElement

        If resetRect AndAlso Not _grid Is Nothing AndAlso Not _grid.ControlForGridDisplay Is Nothing Then
            ' Sets the element to the display control's size with its origin at (0,0), so it
            ' covers the control in client coordinates.
            element.Rect = New Rectangle(New Point(0, 0), _grid.ControlForGridDisplay.Size)
        End If

        If verify Then
            ' With verify, the child elements are built or brought up to date before the element
            ' is returned.
            element.VerifyChildElements(True)
        End If

        Return element
    End Function

#End Region ' GetUIElement

#Region "ActiveColScrollRegion, ActiveRowScrollRegion"

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property ActiveColScrollRegion() As ColScrollRegion
        Get
            ' When there is a grid, its active region is used. Without a grid, the collection's
            ' DefaultActiveRegion is used, or Nothing if the collection is missing or empty.
            If Not _grid Is Nothing Then
                Return _grid.ActiveColScrollRegion
            End If

            Dim regions As ColScrollRegionsCollection = Me.ColScrollRegions
            If regions Is Nothing Then
                Return Nothing
            End If

            If regions.Count < 1 Then
                Return Nothing
            End If

            Return regions.DefaultActiveRegion
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property ActiveRowScrollRegion() As RowScrollRegion
        Get
            ' Follows the same lookup as ActiveColScrollRegion, but for row scroll regions.
            If Not _grid Is Nothing Then
                Return _grid.ActiveRowScrollRegion
            End If

            Dim regions As RowScrollRegionsCollection = Me.RowScrollRegions
            If regions Is Nothing Then
                Return Nothing
            End If

            If regions.Count < 1 Then
                Return Nothing
            End If

            Return regions.DefaultActiveRegion
        End Get
    End Property

    ''' <summary>
    ''' Never returns Nothing. A region that is passed in must belong to this layout, and the col
    ''' scroll regions are then synced. With no region, the active one is resolved with verify.
    ''' Either way, a missing region raises InvalidOperationException.
    ''' </summary>
    Friend Function ValidateColScrollRegion(ByVal value As ColScrollRegion) As ColScrollRegion
        Dim returnVal As ColScrollRegion = Nothing
        ' if a parameter is passed in then use that value otherwise
        ' use the active scroll region
        If Not value Is Nothing Then

            returnVal = value

            ' Ensure that the region parameter passed in
            ' is one of the grids regions
            '
            If returnVal.Layout IsNot Me Then
                Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_175"))
            End If

            ' Verify that the col scroll regions have been created.
            '
            Me.GetColScrollRegionsSynced(True)
        Else
            returnVal = Me.ResolveActiveColScrollRegion(True)
        End If

        ' must have a scroll region
        '
        If returnVal Is Nothing Then
            Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_176"))
        End If
        Return returnVal

    End Function

    ''' <summary>
    ''' Works like ValidateColScrollRegion, with some differences. A region from another layout
    ''' raises ArgumentException rather than InvalidOperationException. With no region, the grid's
    ''' active row region is read straight from _grid, and no metrics are synced.
    ''' </summary>
    Friend Function ValidateRowScrollRegion(ByVal value As RowScrollRegion) As RowScrollRegion
        Dim returnVal As RowScrollRegion = Nothing
        ' if a parameter is passed in then use that value otherwise
        ' use the active scroll region
        '
        If Not value Is Nothing Then
            returnVal = value

            ' Ensure that the region parameter passed in
            ' is one of the grids regions
            '
            If returnVal.Layout IsNot Me Then
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_177"))
            End If

        Else
            returnVal = _grid.ActiveRowScrollRegion

        End If

        ' must have a scroll region
        '
        If returnVal Is Nothing Then
            Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_178"))
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' A plain flag kept in _hasPendingRefresh. Nothing else happens when it is set.
    ''' </summary>
    Friend Property ScrollColIntoViewPending() As Boolean
        Get
            Return _hasPendingRefresh
        End Get
        Set(ByVal value As Boolean)
            _hasPendingRefresh = value
        End Set
    End Property

#End Region ' ActiveColScrollRegion, ActiveRowScrollRegion

#Region "Border Styles"

    ''' <summary>
    ''' Returns true if both border styles can be drawn.
    ''' </summary>
    Friend Function CanDrawBorderPair(ByVal borderStyle As UIElementBorderStyle, ByVal borderStyleAdjacent As UIElementBorderStyle) As Boolean
        ' The first style must be drawable. The adjacent style must either be equal to it or be
        ' drawable itself. Example outside flat mode and printing: Solid next to Dashed gives
        ' True, Solid next to Inset gives False, and Raised next to Raised gives False because
        ' Raised itself is not drawable.
        Return Me.IsBorderStyleDrawable(borderStyle) AndAlso (borderStyle = borderStyleAdjacent OrElse Me.IsBorderStyleDrawable(borderStyleAdjacent))
    End Function

    Friend Function IsBorderStyleDrawable(ByVal borderStyle As UIElementBorderStyle) As Boolean
        ' Styles not listed here, such as Etched, and the raised or inset styles outside flat mode
        ' and printing, all end at the final Return False.
        Select Case borderStyle

            ' Raised and inset styles only count in flat mode or when printing.
            '
            Case UIElementBorderStyle.Inset, _
                 UIElementBorderStyle.Raised, _
                 UIElementBorderStyle.InsetSoft, _
                 UIElementBorderStyle.RaisedSoft

                If Me.IsPrintLayout OrElse (Not _grid Is Nothing AndAlso _grid.FlatMode) Then
                    Return True
                End If

            Case UIElementBorderStyle.Default, _
                 UIElementBorderStyle.Solid, _
                 UIElementBorderStyle.Dashed, _
                 UIElementBorderStyle.Dotted

                Return True
        End Select
        Return False
    End Function

    Friend Function GetButtonStyleSize(ByVal buttonStyle As UIElementButtonStyle) As Integer
        ' The same size is returned for every button style.
        Return 3
    End Function

    Friend Function GetBorderWidth(ByVal borderStyle As UIElementBorderStyle) As Integer
        ' Any style not listed below keeps the starting width of 0.
        Dim width As Integer = 0

        Select Case borderStyle
            Case UIElementBorderStyle.Default, _
                 UIElementBorderStyle.Solid, _
                 UIElementBorderStyle.Dashed, _
                 UIElementBorderStyle.Dotted, _
                 UIElementBorderStyle.InsetSoft, _
                 UIElementBorderStyle.RaisedSoft

                width = 1

            ' These styles take 2 pixels normally and 1 pixel in flat mode or a print layout. The
            ' soft variants above are always 1 pixel, even though whether they can be drawn
            ' depends on flat mode.
            Case UIElementBorderStyle.Inset, _
                 UIElementBorderStyle.Raised, _
                 UIElementBorderStyle.Etched

                If Me.IsPrintLayout OrElse (Not _grid Is Nothing AndAlso _grid.FlatMode) Then
                    width = 1
                Else
                    width = 2
                End If
        End Select

        Return width
    End Function

#End Region ' Border Styles

#Region "SizeOfImages"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Friend ReadOnly Property SizeOfImages() As Size
        Get
            ' Without a grid there are no images to measure, so an empty size is returned.
            If Not _grid Is Nothing Then
                Return _grid.GetImageSize()
            End If

            Dim emptySize As Size = New Size(0, 0)
            Return emptySize
        End Get
    End Property

#End Region ' SizeOfImages

#Region "RowScrollRange"

    Friend ReadOnly Property RowScrollRange() As Integer
        Get
            ' Reading the count goes through the interface property, which creates the scrollable
            ' row count manager if it does not exist yet.
            Return CType(Me, IScrollableLayout).ScrollableRowCountManager.ScrollableRowCount
        End Get
    End Property

#End Region

#Region "BandZero"

    Friend ReadOnly Property BandZero() As UltraGridBand
        Get
            ' Returns Nothing when the bands collection is missing or empty, so callers must check
            ' the result.
            If _bands Is Nothing OrElse _bands.Count <= 0 Then
                Return Nothing
            End If

            Return _bands(0)
        End Get
    End Property

#End Region ' BandZero

#Region "ResolveActiveColScrollRegion"

    ''' <summary>
    ''' With a grid, the verify argument is passed on to the grid. Without one,
    ''' GetColScrollRegionsSynced(True) updates nothing, because it only updates metrics when a grid
    ''' is present. The lookup then falls back to DefaultActiveRegion or Nothing.
    ''' </summary>
    Friend Function ResolveActiveColScrollRegion(ByVal verify As Boolean) As ColScrollRegion
        If Not _grid Is Nothing Then
            Return _grid.GetActiveColScrollRegion(verify)
        End If

        Dim regions As ColScrollRegionsCollection = Me.GetColScrollRegionsSynced(True)
        If regions Is Nothing Then
            Return Nothing
        End If

        If regions.Count < 1 Then
            Return Nothing
        End If

        Return regions.DefaultActiveRegion
    End Function

#End Region ' ResolveActiveColScrollRegion

#Region "GetScrollableRow"

    Friend Function GetScrollableRow(ByVal index As Integer) As UltraGridRow
        ' The index is a position among the scrollable rows that the row count manager tracks, not
        ' among all rows.
        Return CType(Me, IScrollableLayout).ScrollableRowCountManager.GetRowAtIndex(index)
    End Function

#End Region ' GetScrollableRow

#Region "MinRowHeight"

    Friend ReadOnly Property MinRowHeight() As Integer
        Get
            ' This starting value is returned only when there are no bands.
            Dim minHeight As Integer = 10
            Dim bandList As BandsCollection = _bands

            If bandList.Count > 0 Then
                ' Band zero is always included, even when hidden. The other bands count only when
                ' they do not resolve to hidden. Example: band 0 gives 18, hidden band 1 gives 12
                ' and band 2 gives 16, so the result is 16.
                minHeight = bandList(0).GetMinRowHeight()

                For index As Integer = 1 To bandList.Count - 1
                    If Not bandList(index).HiddenResolved Then
                        minHeight = Math.Min(minHeight, bandList(index).GetMinRowHeight())
                    End If
                Next
            End If

            Return minHeight
        End Get
    End Property

#End Region ' MinRowHeight

#Region "FontHeight and GetFontHeight"

    ''' <summary>
    ''' Without a grid this is Nothing. The measuring methods then return their fixed fallback sizes
    ''' instead of measuring.
    ''' </summary>
    Private ReadOnly Property FontDefault() As Font
        Get
            Dim defaultFont As Font = Nothing

            If Not _grid Is Nothing Then
                defaultFont = _grid.Font
            End If

            Return defaultFont
        End Get
    End Property

    ''' <summary>
    ''' Both caches are cleared together because MeasureTextSize reads _pendingScrollExtent as the
    ''' cached height of the default font. Band metrics are dirtied because row heights depend on
    ''' the font.
    ''' </summary>
    Friend Sub ResetFontMetrics()
        _fontHeightCache = 0
        _pendingScrollExtent = 0

        Me.Bands.DirtyBandMetrics()
    End Sub

    Friend ReadOnly Property DefaultFontHeight() As Integer
        Get
            ' Any value below 1 counts as not yet measured, so a height of 0 would be measured
            ' again on every read.
            If _fontHeightCache < 1 Then
                If Me.HasAppearance Then
                    Dim resolvedAppData As AppearanceData = Me.Appearance.Data
                    _fontHeightCache = Me.GetFontHeight(resolvedAppData)
                Else
                    ' Measuring with Nothing uses the grid font and can reuse the height already
                    ' cached in _pendingScrollExtent.
                    _fontHeightCache = Me.MeasureFontHeight(Nothing)
                End If
            End If

            Return _fontHeightCache
        End Get

    End Property

    ''' <summary>
    ''' Applies the appearance's font data on top of the grid font and measures the result. Only a
    ''' font created here is disposed, never the grid font. Returns 20 when there is no grid font.
    ''' </summary>
    Friend Function GetFontHeight(ByRef appData As AppearanceData) As Integer

        Dim textFont As Font = Me.FontDefault
        If textFont Is Nothing Then
            Return 20
        End If

        Dim tempFont As Font = Nothing

        If appData.HasFontData Then
            ' If CreateFont returns Nothing, the grid font is measured instead and nothing is
            ' disposed.
            tempFont = appData.CreateFont(textFont)
            If Not tempFont Is Nothing Then
                textFont = tempFont
            End If
        End If

        Dim retValue As Integer = Me.MeasureFontHeight(textFont)

        If Not tempFont Is Nothing Then
            tempFont.Dispose()
        End If

        Return retValue

    End Function

    ''' <summary>
    ''' Resolves the font the same way as GetFontHeight, but measures the given text and returns
    ''' both width and height.
    ''' </summary>
    Friend Function GetTextSize(ByRef appData As AppearanceData, ByVal text As String) As Size

        Dim textFont As Font = Me.FontDefault
        If textFont Is Nothing Then
            Return New Size(20, 20)
        End If

        Dim tempFont As Font = Nothing

        If appData.HasFontData Then
            tempFont = appData.CreateFont(textFont)
            If Not tempFont Is Nothing Then
                textFont = tempFont
            End If
        End If

        Dim retValue As Size = Me.MeasureTextSize(textFont, text)

        If Not tempFont Is Nothing Then
            tempFont.Dispose()
        End If

        Return retValue

    End Function

    Friend Function MeasureFontHeight(ByVal textFont As Font) As Integer
        ' Passing Nothing as the text measures a fixed sample string and lets MeasureTextSize use
        ' or fill its height cache.
        Return Me.MeasureTextSize(textFont, Nothing).Height
    End Function

    Friend Function MeasureTextSize(ByVal textFont As Font, ByVal text As String) As Size

        Dim defaultFont As Font = Me.FontDefault
        ' The cache is used only for the sample measurement with the default font, or with
        ' Nothing, which means the default font. The width is 0 because only the height is cached.
        ' Example: the first call measures and stores 15, and later calls return (0,15) without
        ' measuring.
        If text Is Nothing AndAlso _pendingScrollExtent > 0 AndAlso _
            (Object.ReferenceEquals(textFont, defaultFont) OrElse textFont Is Nothing) Then

            Return New Size(0, _pendingScrollExtent)
        End If

        If textFont Is Nothing Then
            textFont = defaultFont
        End If

        ' Without a grid font there is nothing to measure with, so the same fixed fallback as
        ' GetTextSize is returned.
        If textFont Is Nothing Then
            Return New Size(20, 20)
        End If

        ' A reference Graphics is created for each call and disposed after measuring. Size.Ceiling
        ' rounds each dimension up, so a height of 14.2 becomes 15.
        Dim referenceGraphics As Graphics = DrawUtility.CreateReferenceGraphics(_grid)

        Dim retValue As Size = Size.Ceiling(referenceGraphics.MeasureString(If(text Is Nothing, "lWg", text), textFont))

        referenceGraphics.Dispose()

        ' Only the sample measurement of the default font is stored, so measuring a custom font
        ' never overwrites the cache. A Nothing font was already replaced by the default above, so
        ' it is stored too.
        If text Is Nothing AndAlso Object.ReferenceEquals(textFont, defaultFont) Then
            _pendingScrollExtent = retValue.Height
        End If

        Return retValue
    End Function

#End Region ' FontHeight and GetFontHeight

#Region "ClientRect"

    ' Returns the client rect of the grid control.
    '
    Friend ReadOnly Property ClientRect() As Rectangle
        Get
            ' Throws unless there is a grid that has been created and is visible.
            If _grid Is Nothing OrElse Not _grid.Created OrElse Not _grid.Visible Then
                Throw New InvalidOperationException(StringResources.GetString("LE_InvalidOperationException_179"))
            End If

            Return _grid.ClientRectangle
        End Get
    End Property ' ClientRect

#End Region ' ClientRect

#Region "Snaking"

    ''' <summary>
    ''' Backed by _isCardNavigation. The setter assigns only when the value differs, and raises no
    ''' notification.
    ''' </summary>
    Friend Property Snaking() As Boolean
        Get
            Return _isCardNavigation
        End Get
        Set(ByVal value As Boolean)
            If _isCardNavigation <> value Then
                _isCardNavigation = value
            End If
        End Set
    End Property

#End Region ' Snaking

#Region "TextControlPositionDirty"

    ' Indicates whether the embedded editor control should be positioned.
    '
    Friend Property TextControlPositionDirty() As Boolean
        Get
            Return _isResettingAppearances
        End Get
        Set(ByVal value As Boolean)
            _isResettingAppearances = value
        End Set
    End Property

#End Region ' TextControlPositionDirty

#Region "PerformActionCommand"

    ''' <summary>
    ''' True only while the selection strategy processes a keyboard item inside ProcessGridAction.
    ''' </summary>
    Friend ReadOnly Property DontUpdateWhenSelecting() As Boolean
        Get
            Return _dontUpdateWhenSelecting
        End Get
    End Property

    ''' <summary>
    ''' Simple actions act on the active row or cell and return True even when nothing is active.
    ''' UndoCell and UndoRow with nothing active fall through to the final False. All other actions
    ''' go through GetActionTargetItem and the grid's selection strategy, and the result of that
    ''' strategy is returned.
    ''' </summary>
    Friend Function ProcessGridAction(ByVal aCmd As UltraGridAction, ByVal shift As Boolean, ByVal ctrl As Boolean) As Boolean
        ' Nothing when the grid is not an UltraGrid. DeactivateCell and ActivateCell then return
        ' False.
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)

        Select Case aCmd
            Case UltraGridAction.ExpandRow
                If Not Me.ActiveRow Is Nothing Then
                    Me.ActiveRow.Expanded = True
                End If
                Return True

            Case UltraGridAction.CollapseRow
                If Not Me.ActiveRow Is Nothing Then
                    Me.ActiveRow.Expanded = False
                End If
                Return True

            Case UltraGridAction.DeleteRows
                Me.DeleteSelectedRows(True)
                Return True

            Case UltraGridAction.UndoCell
                If Not Me.ActiveCell Is Nothing Then
                    Me.ActiveCell.CancelUpdate()
                    Return True
                End If

            Case UltraGridAction.UndoRow
                If Not Me.ActiveRow Is Nothing Then
                    Me.ActiveRow.CancelUpdate()
                    Return True
                End If

            Case UltraGridAction.ToggleEditMode
                If Not Me.ActiveCell Is Nothing Then
                    Me.ActiveCell.ToggleEditMode()
                End If

                Return True

            Case UltraGridAction.EnterEditMode
                If Not Me.ActiveCell Is Nothing Then
                    Me.ActiveCell.EnterEditMode(False)
                End If

                Return True

            Case UltraGridAction.ExitEditMode
                If Not Me.ActiveCell Is Nothing Then
                    Me.ActiveCell.ExitEditMode()
                End If

                Return True

            Case UltraGridAction.EnterEditModeAndDropdown
                ' Drop the list down if entering edit mode did not do it already.
                If Not Me.ActiveCell Is Nothing AndAlso Not Me.ActiveCell.EnterEditModeAndDropDown(False, True) Then
                    Me.ActiveCell.DropDown()
                End If

                Return True

            Case UltraGridAction.ToggleDropdown
                If Not Me.ActiveCell Is Nothing Then
                    Me.ActiveCell.ToggleDropDown()
                End If

                Return True

            Case UltraGridAction.CloseDropdown
                If Not Me.ActiveCell Is Nothing Then
                    Me.ActiveCell.CloseDropDown()
                End If

                Return True

            Case UltraGridAction.NextRegion
                Me.ActivateNextScrollRegions()
                Return True

            Case UltraGridAction.PrevRegion
                Me.ActivatePreviousScrollRegions()
                Return True

            Case UltraGridAction.DeactivateCell
                If gridControl Is Nothing Then
                    Return False
                End If

                gridControl.ActiveCell = Nothing

                Return True

            Case UltraGridAction.ActivateCell
                If gridControl Is Nothing Then
                    Return False
                End If

                ' Starts at the first visible column of the active row's band in the active col
                ' scroll region, then steps past disabled cells. The loop ends at Nothing or when
                ' it reaches the active cell, so it cannot go round the row forever.
                If Not Me.ActiveRow Is Nothing Then
                    Dim firstVisibleCell As UltraGridCell = Nothing

                    Dim firstVisibleCol As UltraGridColumn = _
                        Me.ActiveRow.Band.GetFirstVisibleCol(_grid.ActiveColScrollRegion, False)
                    If Not firstVisibleCol Is Nothing Then
                        firstVisibleCell = Me.ActiveRow.Cells(firstVisibleCol)

                        ' Find the first non-disabled cell
                        '
                        While Not firstVisibleCell Is Nothing AndAlso _
                                  firstVisibleCell.IsDisabled AndAlso _
                                  Not firstVisibleCell Is Me.ActiveCell

                            ' The three trailing False arguments keep the search within the active
                            ' row's band, without descendant bands or other rows.
                            firstVisibleCell = Me.FindAdjacentCell(True, Me.ActiveRow, firstVisibleCell, shift, ctrl, False, False, False)
                        End While
                    End If

                    ' Activate the cell
                    '
                    If Not firstVisibleCell Is Nothing Then
                        gridControl.ActiveCell = firstVisibleCell

                        ' If the active cell was reactivated, update the grid control so that it gets drawn.
                        '
                        If firstVisibleCell Is Me.ActiveCell Then
                            _grid.Update()
                        End If

                    End If
                End If
                Return True

            Case UltraGridAction.ToggleCheckbox
                ' Toggles only when the cell can be modified, but reports the action as handled
                ' either way.
                If Not Me.ActiveCell Is Nothing AndAlso Me.ActiveCell.CanBeModified Then
                    Me.ActiveCell.ToggleCheckBox()
                End If
                Return True

            Case Else
                ' These two flags tell the Finally block whether to end a BeginUpdate and whether
                ' to repaint.
                Dim displayModeChanged As Boolean = False
                Dim dispayModeRestored As Boolean = False

                Try

                    ' Suspend painting while paging because the grid may scroll.
                    '
                    If Not gridControl Is Nothing AndAlso Not gridControl.IsUpdating Then
                        ' BeginUpdate is called only if the grid is not already updating. An outer
                        ' update is then never ended by this method, and displayModeChanged
                        ' records that this method owns the call.
                        If aCmd = UltraGridAction.PageUpRow OrElse aCmd = UltraGridAction.PageDownRow OrElse _
                            aCmd = UltraGridAction.PageUpCell OrElse aCmd = UltraGridAction.PageDownCell Then

                            displayModeChanged = True
                            gridControl.BeginUpdate()
                        End If
                    End If

                    ' The edit state and band are read before the strategy moves activation,
                    ' because afterwards ActiveCell may already be the new cell. They are compared
                    ' with the new cell below.
                    Dim editMode As Boolean = Not Me.ActiveCell Is Nothing AndAlso Me.ActiveCell.IsInEditMode

                    Dim activeBand As UltraGridBand = If(Me.ActiveCell Is Nothing, Nothing, Me.ActiveCell.Band)

                    ' For page actions this may scroll the active row region. For tab actions it
                    ' may clear shift through ByRef, and the cleared value is what the strategy
                    ' receives.
                    Dim pickedUpItem As GridItemBase = Me.GetActionTargetItem(aCmd, shift, ctrl)

                    If Not pickedUpItem Is Nothing Then

                        Dim strategy As ISelectionStrategy = _
                            CType(Me.Grid, ISelectionManager).GetSelectionStrategy(pickedUpItem)

                        If Not strategy Is Nothing Then

                            ' Toggling the selection must not move the edit mode.
                            '
                            Dim selectIsTransparent As Boolean = False
                            If aCmd = UltraGridAction.ToggleCellSel OrElse aCmd = UltraGridAction.ToggleRowSel Then
                                selectIsTransparent = True
                            End If

                            ' Reset the flag even if a client event throws.
                            '
                            _dontUpdateWhenSelecting = True
                            Dim success As Boolean = True
                            Try
                                success = strategy.ProcessKeyBoardItem(pickedUpItem, shift, ctrl, selectIsTransparent)
                            Finally
                                _dontUpdateWhenSelecting = False
                            End Try

                            ' A successful selection makes the Finally block call Update, so the
                            ' new state is painted at once.
                            If success Then dispayModeRestored = True

                            If Not selectIsTransparent Then

                                If success AndAlso TypeOf pickedUpItem Is UltraGridCell Then
                                    If UltraGridAction.NextCellByTab = aCmd OrElse UltraGridAction.PrevCellByTab = aCmd Then
                                        Dim newCell As UltraGridCell = DirectCast(pickedUpItem, UltraGridCell)

                                        ' After tabbing onto a cell, CheckDisabledFull runs on the
                                        ' new cell in two cases: the user was editing in the same
                                        ' band, or the new cell's band resolves its click action
                                        ' to Edit.
                                        If (editMode AndAlso activeBand Is newCell.Band) OrElse _
                                            newCell.Band.CellClickActionResolved = CellClickAction.Edit Then

                                            newCell.CheckDisabledFull(False, True, True)
                                        End If

                                    End If
                                End If

                            End If

                            ' The Finally block still runs on this Return, so EndUpdate and Update
                            ' happen before the result reaches the caller.
                            Return success
                        End If
                    End If

                Finally
                    If displayModeChanged Then
                        gridControl.EndUpdate()
                    End If
                    If dispayModeRestored AndAlso Not gridControl Is Nothing Then
                        gridControl.Update()
                    End If
                End Try

                ' Reached when there is no target item or no strategy for it. The result is False,
                ' after the Finally block has ended any update it began.
                Return False
        End Select

        Return False
    End Function ' ProcessGridAction

    ''' <summary>
    ''' Maps an action to the cell or row it should activate, relative to the active row and cell.
    ''' Returns Nothing for actions it does not handle. For tab actions, shift may be changed for
    ''' the caller through ByRef.
    ''' </summary>
    Friend Function GetActionTargetItem(ByVal aCmd As UltraGridAction, ByRef shift As Boolean, ByVal ctrl As Boolean) As GridItemBase

        Dim cell As UltraGridCell = Nothing
        Dim row As UltraGridRow = Nothing

        Select Case aCmd
            Case UltraGridAction.NextCellInBand, UltraGridAction.PrevCellInBand

                Dim forward As Boolean = (aCmd = UltraGridAction.NextCellInBand)

                Dim includeCellsFromAllRows As Boolean = True

                ' Ctrl without Shift passes False for the last argument. Every other key
                ' combination passes True.
                If ctrl AndAlso Not shift Then
                    includeCellsFromAllRows = False
                End If

                cell = Me.FindAdjacentCell(forward, Me.ActiveRow, Me.ActiveCell, _
                    shift, ctrl, False, True, False, includeCellsFromAllRows)

                Return cell

            Case UltraGridAction.NextCell, UltraGridAction.PrevCell

                Dim forward As Boolean = (aCmd = UltraGridAction.NextCell)

                Dim asc As Boolean = True
                ' With a multi-select strategy, Shift or Ctrl passes asc as False. Otherwise asc
                ' stays True.
                If CType(_grid, ISelectionManager).GetSelectionStrategy(Me.ActiveCell).IsMultiSelect Then
                    If shift OrElse ctrl Then
                        asc = False
                    End If
                End If

                Dim includeCellsFromAllRows As Boolean = True
                If ctrl AndAlso Not shift Then
                    includeCellsFromAllRows = False
                End If

                cell = Me.FindAdjacentCell(forward, Me.ActiveRow, Me.ActiveCell, shift, ctrl, asc, True, True, includeCellsFromAllRows)
                Return cell

            Case UltraGridAction.NextCellByTab, UltraGridAction.PrevCellByTab

                Dim forward As Boolean = (aCmd = UltraGridAction.NextCellByTab)

                Dim includeDescendantBands As Boolean = True
                Dim includeCellsFromAllRows As Boolean = True

                If Not forward Then
                    ' if we are navigating backwards, set the shift flag to 
                    ' false so that reverse processing does not come into play 
                    '
                    shift = False
                End If

                ' Tab navigation calls GetNextNavigableCell directly with True as its final
                ' argument. The FindAdjacentCell overloads always pass False there.
                cell = Me.GetNextNavigableCell(forward, Me.ActiveRow, Me.ActiveCell, shift, ctrl, includeDescendantBands, True, True, includeCellsFromAllRows, True)
                Return cell

            Case UltraGridAction.AboveCell, UltraGridAction.BelowCell

                Dim down As Boolean = (aCmd = UltraGridAction.BelowCell)

                Dim includeCellsFromAllRows As Boolean = True
                If ctrl AndAlso Not shift Then
                    includeCellsFromAllRows = False
                End If

                ' Vertical cell moves use the same Ctrl-without-Shift rule as the other cell
                ' actions to pick the last argument.
                cell = Me.GetAdjacentNavigableCell(down, Me.ActiveRow, Me.ActiveCell, shift, ctrl, False, True, True, includeCellsFromAllRows)
                Return cell

            Case UltraGridAction.PageDownCell, UltraGridAction.PageUpCell

                If aCmd = UltraGridAction.PageDownCell Then

                    ' Assumes an active row and cell exist. If the active row is the last viewable
                    ' row and also its last sibling, the active cell is kept. If it is the last
                    ' viewable row but not the last sibling, or no row is viewable, the region
                    ' scrolls by one page and the new last viewable row is used.
                    row = _grid.ActiveRowScrollRegion.GetLastViewableRow(Me.ActiveRow.Band)

                    ' If the active row is already the last row, stay on the active cell.
                    ' Otherwise, if the last viewable row is active or there is none,
                    ' page down to get the next last viewable row.
                    If Not row Is Nothing AndAlso Me.ActiveRow Is row AndAlso Me.ViewStyleImpl.IsLastSibling(row) Then
                        cell = Me.ActiveCell
                    ElseIf row Is Me.ActiveRow OrElse row Is Nothing Then
                        _grid.ActiveRowScrollRegion.Scroll(ScrollEventType.LargeIncrement)
                        row = _grid.ActiveRowScrollRegion.GetLastViewableRow(Me.ActiveRow.Band)
                    End If

                    If Not row Is Nothing Then
                        ' The target keeps the active cell's column. In the last-sibling case this
                        ' picks the active cell again.
                        cell = row.Cells(Me.ActiveCell.Column)
                    End If

                Else

                    ' Page up mirrors page down, except that no first-sibling check is made. Being
                    ' on the first viewable row, or having none, always scrolls up one page first.
                    row = _grid.ActiveRowScrollRegion.GetFirstViewableRow(Me.ActiveRow.Band)

                    If Me.ActiveRow Is row OrElse row Is Nothing Then
                        _grid.ActiveRowScrollRegion.Scroll(ScrollEventType.LargeDecrement)
                        row = _grid.ActiveRowScrollRegion.GetFirstViewableRow(Me.ActiveRow.Band)
                    End If

                    If Not row Is Nothing Then
                        cell = row.Cells(Me.ActiveCell.Column)
                    End If
                End If

                Return cell

            Case UltraGridAction.FirstCellInRow, UltraGridAction.LastCellInRow

                ' Without an active row and an active cell this returns Nothing, as do the band
                ' and grid cases below.
                If Not Me.ActiveRow Is Nothing AndAlso Not Me.ActiveCell Is Nothing Then
                    If aCmd = UltraGridAction.FirstCellInRow Then
                        cell = Me.GetNavigableCellInRow(True, Me.ActiveRow, Me.ActiveCell, shift, ctrl)
                    Else
                        cell = Me.GetNavigableCellInRow(False, Me.ActiveRow, Me.ActiveCell, shift, ctrl)
                    End If
                End If

                Return cell

            Case UltraGridAction.FirstCellInBand, UltraGridAction.LastCellInBand

                If Not Me.ActiveRow Is Nothing AndAlso Not Me.ActiveCell Is Nothing Then
                    If aCmd = UltraGridAction.FirstCellInBand Then
                        cell = Me.GetNavigableCellInSiblingRow(True, Me.ActiveRow, Me.ActiveCell, shift, ctrl)
                    Else
                        cell = Me.GetNavigableCellInSiblingRow(False, Me.ActiveRow, Me.ActiveCell, shift, ctrl)
                    End If
                End If

                Return cell

            Case UltraGridAction.FirstCellInGrid, UltraGridAction.LastCellInGrid

                If Not Me.ActiveRow Is Nothing AndAlso Not Me.ActiveCell Is Nothing Then
                    If aCmd = UltraGridAction.FirstCellInGrid Then
                        cell = Me.GetEdgeNavigableCellInGrid(True, Me.ActiveCell)
                    Else
                        cell = Me.GetEdgeNavigableCellInGrid(False, Me.ActiveCell)
                    End If
                End If

                Return cell

            Case UltraGridAction.FirstRowInBand, UltraGridAction.LastRowInBand
                If aCmd = UltraGridAction.FirstRowInBand Then
                    ' Both directions pass the same shift and ctrl values. Only the first argument
                    ' chooses first or last.
                    row = Me.GetNavigableSiblingRow(True, Me.ActiveRow, shift, ctrl)
                Else
                    row = Me.GetNavigableSiblingRow(False, Me.ActiveRow, shift, ctrl)
                End If
                Return row

            Case UltraGridAction.FirstRowInGrid, UltraGridAction.LastRowInGrid
                If aCmd = UltraGridAction.FirstRowInGrid Then
                    row = Me.GetFirstOrLastRow(True)
                Else
                    row = Me.GetFirstOrLastRow(False)
                End If
                Return row

            Case UltraGridAction.NextRow, UltraGridAction.PrevRow, UltraGridAction.NextRowByTab, UltraGridAction.PrevRowByTab
                Dim difference As SlotKind

                ' Tab and non-tab row moves share the same direction, Next or Previous.
                If aCmd = UltraGridAction.NextRow OrElse aCmd = UltraGridAction.NextRowByTab Then
                    difference = SlotKind.Next
                Else
                    difference = SlotKind.Previous
                End If

                Dim forRowIteration As Boolean = True
                ' Tab row moves and Ctrl without Shift both pass False as the last argument. Tab
                ' moves also clear shift for the caller.
                If aCmd = UltraGridAction.PrevRowByTab OrElse aCmd = UltraGridAction.NextRowByTab Then
                    forRowIteration = False
                    ' reset the shift key so that range selection does not come into play
                    shift = False
                ElseIf ctrl AndAlso Not shift Then
                    forRowIteration = False
                End If

                row = Me.GetAdjacentNavigableRow(difference, Me.ActiveRow, shift, ctrl, True, True, forRowIteration)

                Return row

            Case UltraGridAction.AboveRow, UltraGridAction.BelowRow

                Dim difference As SlotKind

                If aCmd = UltraGridAction.BelowRow Then
                    difference = SlotKind.Below
                Else
                    difference = SlotKind.Above
                End If

                Dim asc As Boolean = True
                ' For vertical row moves, asc is False only with Ctrl without Shift. The fifth
                ' argument is False here, whereas NextRow and PrevRow pass True.
                If ctrl AndAlso Not shift Then
                    asc = False
                End If

                row = Me.GetAdjacentNavigableRow(difference, Me.ActiveRow, shift, ctrl, False, True, asc)

                Return row

            Case UltraGridAction.PageDownRow, UltraGridAction.PageUpRow
                ' If the active row is the last viewable row and its last sibling, the same row is
                ' returned. If it is the last viewable row otherwise, or none is viewable, the
                ' region scrolls one page and the new last viewable row is returned. In all other
                ' cases the current last viewable row is returned.
                If aCmd = UltraGridAction.PageDownRow Then
                    Dim lastRow As UltraGridRow = _grid.ActiveRowScrollRegion.GetLastViewableRow(Me.ActiveRow.Band)

                    ' If the active row is already the last row, Page Down does nothing.
                    ' If the last viewable row is active, or there is no last viewable row at all, 
                    ' then page down to get the next last viewable row.
                    If Not lastRow Is Nothing AndAlso Me.ActiveRow Is lastRow AndAlso Me.ViewStyleImpl.IsLastSibling(lastRow) Then
                        row = lastRow
                    ElseIf Me.ActiveRow Is lastRow OrElse lastRow Is Nothing Then
                        _grid.ActiveRowScrollRegion.Scroll(ScrollEventType.LargeIncrement)
                        row = _grid.ActiveRowScrollRegion.GetLastViewableRow(Me.ActiveRow.Band)
                    Else
                        row = lastRow
                    End If
                Else

                    ' If the active row is the first viewable row, page up first.
                    '
                    Dim firstRow As UltraGridRow = _grid.ActiveRowScrollRegion.GetFirstViewableRow(Me.ActiveRow.Band)

                    If Me.ActiveRow Is firstRow OrElse firstRow Is Nothing Then
                        _grid.ActiveRowScrollRegion.Scroll(ScrollEventType.LargeDecrement)
                        row = _grid.ActiveRowScrollRegion.GetFirstViewableRow(Me.ActiveRow.Band)
                    Else
                        row = firstRow
                    End If
                End If

                Return row

            Case UltraGridAction.ToggleCellSel

                ' The toggle actions target the active item itself. ProcessGridAction marks them
                ' as transparent, so the edit mode does not move.
                Return Me.ActiveCell

            Case UltraGridAction.ToggleRowSel

                Return Me.ActiveRow

            Case Else

                Return Nothing

        End Select

    End Function 'GetActionTargetItem

    ''' <summary>
    ''' Does nothing when the grid is not an UltraGrid. Auto-size and the repaint run only when,
    ''' after the assignment, the grid's active cell is the requested cell.
    ''' </summary>
    Friend Sub SetActiveCell(ByVal cell As UltraGridCell, ByVal returnFocusToGrid As Boolean)
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)

        If gridControl Is Nothing Then
            Return
        End If

        gridControl.ActiveCell = cell

        If cell Is Me.ActiveCell Then
            gridControl.PerformAutoSizeOperation(cell, returnFocusToGrid)

            gridControl.Update()
        End If

    End Sub ' SetActiveCell

    ''' <summary>
    ''' The row is assigned through _grid whatever its type. Auto-size and the repaint run only for
    ''' an UltraGrid whose active row is now the requested row.
    ''' </summary>
    Friend Sub SetActiveRow(ByVal row As UltraGridRow, ByVal returnFocusToGrid As Boolean)
        _grid.ActiveRow = row

        If row Is Me.ActiveRow AndAlso TypeOf _grid Is UltraGrid Then
            CType(_grid, UltraGrid).PerformAutoSizeOperation(row, returnFocusToGrid)
            CType(_grid, UltraGrid).Update()
        End If

    End Sub ' SetActiveRow

    Friend Function FindAdjacentCell(ByVal forward As Boolean, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, ByVal shift As Boolean, ByVal ctrl As Boolean, ByVal asc As Boolean, ByVal includeDescendantBands As Boolean, ByVal includeCellsFromAllRows As Boolean) As UltraGridCell
        ' This overload passes False as its final two arguments to GetNextNavigableCell.
        Return Me.GetNextNavigableCell(forward, row, cell, shift, ctrl, asc, includeDescendantBands, includeCellsFromAllRows, False, False)
    End Function

    Friend Function FindAdjacentCell(ByVal forward As Boolean, ByVal row As UltraGridRow, ByVal cell As UltraGridCell, ByVal shift As Boolean, ByVal ctrl As Boolean, ByVal asc As Boolean, ByVal includeDescendantBands As Boolean, ByVal includeCellsFromAllRows As Boolean, ByVal retainCurrentSortOrder As Boolean) As UltraGridCell
        ' Passes retainCurrentSortOrder through and False as the final argument. The tab path at
        ' GetActionTargetItem passes True there instead.
        Return Me.GetNextNavigableCell(forward, row, cell, shift, ctrl, asc, includeDescendantBands, includeCellsFromAllRows, retainCurrentSortOrder, False)
    End Function

#End Region ' PerformActionCommand

End Class 'UltraGridLayout
