' Supplies the grid's row-level drawing elements and the bookkeeping behind row scrolling.
' RowSummariesButtonUIElement paints the layout's summary button image inside a header: it fits
' and centers the image, and it recolors the built-in image from the header's resolved appearance.
' RowUIElement rebuilds its children on each positioning pass and reuses existing child elements.
' A plain row gets a pre-row area, a row selector and a cell area from left to right; a card row
' gets a caption, a label area and a cell area, and its right border can be dragged to change the
' band's card width. ScrollableRowCountManager objects form a tree over rows and bands: each
' caches how many scroll units it spans, pushes count differences and invalidations up to its
' ancestors, and maps a scroll index back to a row. A manager trusts its cached count only while
' its dirty flag is clear and the layout's two version counters still match the snapshots taken at
' its last recount.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Shared

#Region "RowSummariesButtonUIElement Class"

''' <summary>
''' Draws only an image and an optional soft raised border: back color, image background and focus
''' painting are suppressed. Mouse enter and leave trigger repaints so the border follows the
''' pointer.
''' </summary>
Public Class RowSummariesButtonUIElement
    Inherits UIElement

#Region "Constructor"

    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

#End Region ' Constructor

#Region "Private Methods/Properties"

    ''' <summary>
    ''' Resolves the header through the element context lookup. The DirectCast yields Nothing when
    ''' no header is found, which is why every caller checks for Nothing before using it.
    ''' </summary>
    Private ReadOnly Property Header() As HeaderBase
        Get
            Return DirectCast(Me.GetContext(GetType(HeaderBase), True), HeaderBase)
        End Get
    End Property

#End Region ' Private Methods/Properties

#Region "Overrides"

    Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
        Get
            Dim header As HeaderBase = Me.Header
            ' Stays Nothing when there is no header, and the designer check below then returns no
            ' border.
            Dim grid As UltraGrid = Nothing
            If header IsNot Nothing Then
                grid = TryCast(header.Band.Layout.Grid, UltraGrid)
            End If

            ' For the designer
            If grid Is Nothing OrElse grid.DesignMode Then
                Return UIElementBorderStyle.None
            End If

            Dim _pointInElement As Boolean = False
            Dim _inEditMode As Boolean = False

            Dim _borderStyle As UIElementBorderStyle = UIElementBorderStyle.None

            ' Check if we have the mouse over this button
            Dim _point As Point = Me.Control.PointToClient(System.Windows.Forms.Control.MousePosition)

            ' MousePosition is in screen coordinates, so it is converted to the hosting control's
            ' client coordinates before the hit test against this element's Rect. The value is
            ' computed at every read, so the hover border depends on the invalidation in
            ' OnMouseEnter and OnMouseLeave.
            If Me.PointInElement(_point) Then
                _pointInElement = True
            End If

            If _inEditMode Then
                _borderStyle = UIElementBorderStyle.InsetSoft
            ElseIf _pointInElement Then
                _borderStyle = UIElementBorderStyle.RaisedSoft
            End If

            Return _borderStyle
        End Get
    End Property

    ''' <summary>
    ''' Draws the summary image scaled down to fit and centered in the element. It returns quietly
    ''' when the header, the layout or the image is missing. The built-in resource image is drawn
    ''' through a color remap, and any other image is drawn unchanged.
    ''' </summary>
    Protected Overrides Sub DrawForeground(ByRef drawParams As UIElementDrawParams)
        Dim header As HeaderBase = Me.Header
        If header Is Nothing Then
            Return
        End If

        Dim layout As UltraGridLayout = header.Band.Layout
        If layout Is Nothing Then
            Return
        End If

        Dim button As Image = layout.SummaryButtonImage
        If button Is Nothing Then
            Return
        End If

        Dim rect As Rectangle = Me.Rect

        ' The rectangle is shrunk on every side by the RaisedSoft border width, so the image never
        ' covers the border that BorderStyle may draw on hover.
        Dim offset As Integer = layout.GetBorderWidth(UIElementBorderStyle.RaisedSoft)

        rect.Inflate(-offset, -offset)

        Dim width As Integer = button.Width
        Dim height As Integer = button.Height

        ' Scales only when the image is too large, keeping the aspect ratio by using the smaller
        ' ratio. For example, with an inner rect of 10x20 and a 16x12 image, the ratios are 0.625
        ' and about 1.67, so 0.625 is used. The result is 10 by 7.5, and Fix truncates it to 10x7,
        ' so the image never overflows the rect.
        If width > rect.Width OrElse height > rect.Height Then

            Dim adjustment As Double = Math.Min( _
                        CDbl(rect.Width) / CDbl(width), _
                        CDbl(rect.Height) / CDbl(height) _
            )

            width = CInt(Fix(adjustment * CDbl(width)))
            height = CInt(Fix(adjustment * CDbl(height)))
        End If

        ' Integer division centers the image. Continuing the example, X is offset by (10-10)\2 = 0
        ' and Y by (20-7)\2 = 6.
        Dim buttonRect As New Rectangle( _
                rect.X + ((rect.Width - width) \ 2), _
                rect.Y + ((rect.Height - height) \ 2), _
                width, _
                height _
        )

        ' This is a reference comparison, so only the exact built-in image object is recolored. A
        ' user-supplied image falls through to the plain DrawImage call at the end.
        If button Is layout.SummaryButtonImageFromResource Then
            Dim appDataSummaryButton As AppearanceData = New AppearanceData()
            Dim select_pflags As AppearancePropFlags = AppearancePropFlags.BackColor Or _
                                    AppearancePropFlags.ForeColor Or _
                                    AppearancePropFlags.BackColorDisabled Or _
                                    AppearancePropFlags.ForeColorDisabled

            ' Only these four appearance properties are resolved from the header; the loop below
            ' fills in any that stay unset.
            header.ResolveAppearance(appDataSummaryButton, select_pflags)

            ' Any color the header appearance leaves unresolved falls back to a system color, so
            ' the remap below always has a defined target color.
            If (Not appDataSummaryButton.HasPropertyBeenSet(AppearancePropFlags.BackColor)) Then

                appDataSummaryButton.BackColor = SystemColors.Control
            End If

            If (Not appDataSummaryButton.HasPropertyBeenSet(AppearancePropFlags.ForeColor)) Then

                appDataSummaryButton.ForeColor = SystemColors.WindowText

            End If

            If (Not appDataSummaryButton.HasPropertyBeenSet(AppearancePropFlags.BackColorDisabled)) Then
                appDataSummaryButton.BackColorDisabled = SystemColors.Control

            End If

            If (Not appDataSummaryButton.HasPropertyBeenSet(AppearancePropFlags.ForeColorDisabled)) Then
                appDataSummaryButton.ForeColorDisabled = SystemColors.WindowText

            End If

            Dim column As ColumnHeader = TryCast(header, ColumnHeader)

            Dim imageAttributes As ImageAttributes = New System.Drawing.Imaging.ImageAttributes()
            Dim colorMap As ColorMap
            ' In VB the bound 2 is the upper index, so the array holds exactly the three maps that
            ' are filled below.
            Dim colorMapModified(2) As ColorMap

            ' Initialize our index 
            Dim i As Integer = 0

            ' The first entry replaces one fixed color of the resource image with the resolved
            ' fore color.
            colorMap = New System.Drawing.Imaging.ColorMap()
            colorMap.OldColor = Color.FromArgb(21, 29, 43)
            colorMap.NewColor = appDataSummaryButton.ForeColor

            colorMapModified(i) = colorMap
            i += 1

            colorMap = New System.Drawing.Imaging.ColorMap()
            colorMap.OldColor = Color.FromArgb(141, 146, 156)
            ' The second entry maps another fixed image color to the fore color after adjustment
            ' by UltraGridLayout.AdjustColor.
            colorMap.NewColor = UltraGridLayout.AdjustColor(appDataSummaryButton.ForeColor, 80)

            colorMapModified(i) = colorMap
            i += 1

            colorMap = New System.Drawing.Imaging.ColorMap()
            colorMap.OldColor = Color.FromArgb(204, 204, 204)
            ' The third entry derives its target from the back color rather than the fore color.
            colorMap.NewColor = UltraGridLayout.AdjustColor(appDataSummaryButton.BackColor, 40)

            colorMapModified(i) = colorMap
            i += 1

            ' Low and high keys are equal, so only that one exact color is drawn transparent.
            imageAttributes.SetColorKey(Color.FromArgb(255, 255, 255), Color.FromArgb(255, 255, 255))
            imageAttributes.SetRemapTable(colorMapModified)

            ' The whole source image is drawn into the possibly smaller buttonRect, so the scaling
            ' happens here.
            drawParams.DrawImage(button, buttonRect, New Rectangle(0, 0, button.Width, button.Height), imageAttributes)

            ' ImageAttributes holds GDI+ resources, so it is disposed right after its single use
            ' instead of waiting for finalization.
            If (imageAttributes IsNot Nothing) Then
                imageAttributes.Dispose()
            End If
            imageAttributes = Nothing

            Return
        End If

        drawParams.DrawImage(button, buttonRect, New Rectangle(0, 0, button.Width, button.Height), Nothing)

    End Sub

    ''' <summary>
    ''' The three empty overrides keep the base element from painting over the header, so only the
    ''' image and the hover border appear.
    ''' </summary>
    Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
        ' Do not draw the background
    End Sub

    Protected Overrides Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)
        ' Do not draw the image background
    End Sub

    Protected Overrides Sub DrawFocus(ByRef drawParams As UIElementDrawParams)
        ' Do not draw the focus rect
    End Sub

    ''' <summary>
    ''' Invalidating forces a repaint, and the repaint rereads BorderStyle so the hover border
    ''' appears or disappears.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter()
        MyBase.OnMouseEnter()
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave()
        MyBase.OnMouseLeave()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The method always returns True and never captures the mouse. If the active cell is in edit
    ''' mode and ExitEditModeInternal returns True, the click ends there. Otherwise an enabled
    ''' button reinitializes its ancestor HeaderUIElement from the header and repaints.
    ''' </summary>
    Protected Overrides Function OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal adjustableArea As Boolean, ByRef captureMouseForElement As UIElement) As Boolean
        Dim header As HeaderBase = Me.Header

        If header Is Nothing Then
            Return False
        End If

        ' The call to ExitEditModeInternal runs only when a cell is active and in edit mode,
        ' because AndAlso short-circuits.
        If (header.Band.Layout.ActiveCell IsNot Nothing AndAlso Me.Header.Band.Layout.ActiveCell.IsInEditMode AndAlso header.Band.Layout.ActiveCell.ExitEditModeInternal()) Then
            Return True
        End If

        If (Me.Enabled) Then

            Dim headerElement As HeaderUIElement = DirectCast(Me.GetAncestor(GetType(HeaderUIElement)), HeaderUIElement)

            If (headerElement IsNot Nothing) Then
                Dim rect As Rectangle = headerElement.Rect
                ' This reinitializes the enclosing header element from the header object, so the
                ' header's visuals are refreshed after the click.
                header.InitializeUIElement(headerElement)

            End If
        End If
        captureMouseForElement = Nothing

        Me.Invalidate()

        Return True
    End Function

#End Region ' Overrides

    Friend Shared SummaryButtonSize As Integer = 13

End Class

#End Region ' RowSummariesButtonUIElement Class    

#Region "RowUIElement Class"

''' <summary>
''' The row UI element.
''' </summary>
Public Class RowUIElement
    Inherits AdjustableUIElement

#Region "Member Variables"
    ''' <summary>
    ''' Set through SetRowSelectorInset. When True, PositionChildElements moves the selector down
    ''' one pixel and shortens it by one.
    ''' </summary>
    Private m_rowSelectorInset As Boolean
    ''' <summary>
    ''' Snapshot of the parent's size taken in AssignRow, exposed through OrigParentSize.
    ''' </summary>
    Private m_origParentSize As Size
    ''' <summary>
    ''' True only while the handler is attached to the current row, so UnhookRowEvents removes it at
    ''' most once and only when it was added.
    ''' </summary>
    Private m_hookedRowEvents As Boolean = False
    ''' <summary>
    ''' Stored and exposed through InFirstCardAreaCol. The card layout here passes on only the
    ''' first-row and last-column flags.
    ''' </summary>
    Private m_inFirstCardAreaCol As Boolean = False
    Private m_inFirstCardAreaRow As Boolean = False
    Private m_inLastCardAreaCol As Boolean = False
    ''' <summary>
    ''' Created lazily and cached, so AddHandler and RemoveHandler receive the same delegate
    ''' instance.
    ''' </summary>
    Private m_subObjectPropChangeHandler As SubObjectPropChangeEventHandler = Nothing
#End Region 'Member Variables

#Region "Constructor"
    ''' <summary>
    ''' Initializes a new instance of <see cref="RowUIElement"/>
    ''' </summary>
    ''' <param name="parent">The UIElement to parent the new element</param>
    Public Sub New(ByVal parent As UIElement)
        MyBase.New(parent, True, False)
    End Sub
#End Region 'Constructor

#Region "Protected Methods/Properties"

#Region "Subscribe to the row's property changes"

    ''' <summary>
    ''' Any property change reported by a card row marks the children dirty, so they are
    ''' repositioned on the next layout pass. Derived elements may override this.
    ''' </summary>
    Protected Overridable Sub OnSubObjectPropChanged(ByVal propChangeInfo As PropChangeInfo)
        Me.DirtyChildElements()
    End Sub

    Protected ReadOnly Property SubObjectPropChangeHandler() As SubObjectPropChangeEventHandler
        Get
            If m_subObjectPropChangeHandler Is Nothing Then
                m_subObjectPropChangeHandler = New SubObjectPropChangeEventHandler(AddressOf OnSubObjectPropChanged)
            End If

            Return m_subObjectPropChangeHandler
        End Get
    End Property

    ''' <summary>
    ''' Detaches from the row before base disposal, so the row's event no longer refers to a
    ''' disposed element.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        Me.UnhookRowEvents()

        MyBase.OnDispose()
    End Sub

    ''' <summary>
    ''' Me.Row must still be the row that was hooked, which is why AssignRow calls this before
    ''' replacing PrimaryContext.
    ''' </summary>
    Private Sub UnhookRowEvents()
        If m_hookedRowEvents Then
            m_hookedRowEvents = False
            RemoveHandler Me.Row.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If
    End Sub

#End Region ' Subscribe to the row's property changes

    ''' <summary>
    ''' A row request returns this row. A cell request returns the cell whose element contains the
    ''' point, or else the nearest cell by horizontal plus vertical gap. For example, point (5,50)
    ''' against a cell with Left 10, Top 0, Right 30, Bottom 20 gives 5 + 30 = 35. A tie keeps the
    ''' earlier child because the comparison is strict. Any other item type, a missing cell area or
    ''' a cell area without cells yields Nothing.
    ''' </summary>
    Friend Function GetSelectableItemAt(ByVal point As Point, ByVal siCell As Infragistics.Shared.ISelectableItem) As Infragistics.Shared.ISelectableItem

        If TypeOf siCell Is UltraGridRow Then
            Return Me.Row
        End If

        If Not (TypeOf siCell Is UltraGridCell) Then
            Return Nothing
        End If

        Dim cellAreaElement As RowCellAreaUIElement = TryCast(Me.GetDescendant(GetType(RowCellAreaUIElement)), RowCellAreaUIElement)

        If cellAreaElement Is Nothing Then
            Return Nothing
        End If

        Dim cellElement As CellUIElement
        Dim bestMatch As CellUIElement = Nothing
        Dim bestDistance As Integer = 0
        Dim distance As Integer = 0

        For i As Integer = 0 To cellAreaElement.ChildElements.Count - 1
            cellElement = TryCast(cellAreaElement.ChildElements(i), CellUIElement)

            If Not cellElement Is Nothing Then
                Dim rect As Rectangle = cellElement.Rect
                ' Rectangle.Contains excludes the Right and Bottom edges. A point exactly on those
                ' edges therefore gets distance 0 below, which still wins unless an earlier cell
                ' also has distance 0.
                If rect.Contains(point) Then
                    Return cellElement.Cell
                End If

                ' No match so far
                ' 
                distance = 0

                ' Find out how far this element is from the point passed in
                If point.X < rect.Left Then
                    distance += (rect.Left - point.X)
                ElseIf point.X > rect.Right Then
                    distance += (point.X - rect.Right)
                End If

                If point.Y < rect.Top Then
                    distance += (rect.Top - point.Y)
                ElseIf point.Y > rect.Bottom Then
                    distance += (point.Y - rect.Bottom)
                End If

                ' If no matches so far or if this is a cell closest to the point then
                ' make note of it
                If bestMatch Is Nothing OrElse distance < bestDistance Then
                    bestMatch = cellElement
                    bestDistance = distance
                End If

            End If
        Next

        If Not bestMatch Is Nothing Then
            Return bestMatch.Cell
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The order matters. The old row is unhooked while Me.Row still returns it, then the new
    ''' context and parent size are recorded, and the handler is attached only for card rows.
    ''' </summary>
    Friend Sub AssignRow(ByVal row As UltraGridRow)
        Me.UnhookRowEvents()

        Me.PrimaryContext = row

        Me.m_origParentSize = Me.Parent.Rect.Size

        ' If the row is a card then listen to its property changes
        If row.IsCard Then
            m_hookedRowEvents = True
            AddHandler row.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If
    End Sub

    ''' <summary>
    ''' The first non-null context that is a row, a cell or a header decides the result. A row
    ''' continues the search only if it is this row, a cell only if it belongs to this row, and a
    ''' header never does. When contexts is Nothing or nothing in it decides, the search continues.
    ''' </summary>
    Protected Overrides Function ContinueDescendantSearch(ByVal type As Type, ByVal contexts As Object()) As Boolean
        If Not contexts Is Nothing Then
            Dim row As UltraGridRow = Me.Row
            For Each obj As Object In contexts
                If Not obj Is Nothing Then
                    If TypeOf obj Is UltraGridRow Then
                        Return obj Is row
                    End If
                    If TypeOf obj Is UltraGridCell Then
                        Return DirectCast(obj, UltraGridCell).Row Is row
                    End If
                    If TypeOf obj Is HeaderBase Then
                        Return False
                    End If
                End If
            Next obj
        End If
        Return True
    End Function

    Friend Sub SetRowSelectorInset(ByVal inset As Boolean)
        m_rowSelectorInset = inset
    End Sub

#Region "Card area flags"

    Friend Property InFirstCardAreaCol() As Boolean
        Get
            Return m_inFirstCardAreaCol
        End Get
        Set(ByVal value As Boolean)
            m_inFirstCardAreaCol = value
        End Set
    End Property

    Friend Property InFirstCardAreaRow() As Boolean
        Get
            Return m_inFirstCardAreaRow
        End Get
        Set(ByVal value As Boolean)
            m_inFirstCardAreaRow = value
        End Set
    End Property

    Friend Property InLastCardAreaCol() As Boolean
        Get
            Return m_inLastCardAreaCol
        End Get
        Set(ByVal value As Boolean)
            m_inLastCardAreaCol = value
        End Set
    End Property

#End Region ' Card area flags

    ''' <summary>
    ''' Decides whether the row selector is stretched up one pixel to share a border with the
    ''' element above. A row never found in the visible rows, or one without a scroll region, keeps
    ''' the default of True.
    ''' </summary>
    Private ReadOnly Property MergeRowSelectorTop() As Boolean
        Get
            Dim row As UltraGridRow = Me.Row
            Dim merge As Boolean = True
            ' TypeOf on a Nothing ParentRow is False, so a top-level row takes the spacing branch
            ' below.
            If TypeOf row.ParentRow Is UltraGridGroupByRow Then
                If row.ParentRow IsNot Nothing Then
                    Dim region As RowScrollRegion = DirectCast(Me.GetContext(GetType(RowScrollRegion), True), RowScrollRegion)
                    ' Only the first child of a group-by row is checked. Merging is refused when
                    ' the group-by row appears among the visible rows above this row, and the loop
                    ' stops at the row itself so rows below are never considered.
                    If row.Index = 0 AndAlso region IsNot Nothing Then

                        Dim rows As VisibleRowsCollection = region.VisibleRows
                        For i As Integer = 0 To rows.Count - 1
                            If rows(i).Row Is row.ParentRow Then
                                merge = False
                                Exit For
                            End If
                            If row Is rows(i).Row Then
                                Exit For
                            End If
                        Next i
                    End If
                End If
            Else
                ' See if this is a row following a spaced row.
                Dim _scrollRegion As RowScrollRegion = DirectCast(Me.GetContext(GetType(RowScrollRegion), True), RowScrollRegion)

                If _scrollRegion IsNot Nothing Then
                    Dim _rowsList As VisibleRowsCollection = _scrollRegion.VisibleRows

                    Dim _rowItem As VisibleRow = Nothing

                    For _ItemIndex As Integer = 0 To _rowsList.Count - 1

                        If _rowsList(_ItemIndex).Row Is row Then

                            ' Spacing before this row, or spacing after the visible row just above
                            ' it, separates the two, so the borders are not merged.
                            If (row.RowSpacingBeforeResolved > 0) OrElse (_rowItem IsNot Nothing _
                              AndAlso (_rowItem.Row.RowSpacingAfterResolved > 0)) Then
                                merge = False
                                Exit For
                            End If

                            ' Only merge with the row above if a band is displayed nested.
                            If _rowItem Is Nothing OrElse _rowItem.Band Is row.Band _
                              OrElse _rowsList(_ItemIndex).Tier <= 0 OrElse _rowsList(_ItemIndex).HasHeader _
                              OrElse Not row.Layout.ViewStyleImpl.HasMultiRowTiers Then
                                Exit For
                            End If

                            merge = False
                            Exit For
                        End If

                        ' _rowItem trails the loop, holding the visible row just before the
                        ' current index.
                        _rowItem = _rowsList(_ItemIndex)
                    Next _ItemIndex
                End If
            End If

            Return merge
        End Get
    End Property

#End Region ' Protected Methods/Properties

#Region "Public Methods/Properties"

    ''' <summary>
    ''' The size of this element's parent element as it was when
    ''' the row was last assigned.
    ''' </summary>
    Friend ReadOnly Property OrigParentSize() As Size
        Get
            Return m_origParentSize
        End Get
    End Property

    ''' <summary>
    ''' The associated row.
    ''' </summary>
    Public ReadOnly Property Row() As UltraGridRow
        Get
            ' Nothing until AssignRow has set PrimaryContext, and most members here dereference it
            ' without checking.
            Return DirectCast(Me.PrimaryContext, UltraGridRow)
        End Get
    End Property

#Region "PositionChildElements"
    ''' <summary>
    ''' Adds/positions child elements
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' Get a ref to our associated row
        Dim row As UltraGridRow = Me.Row

        ' Cards use a different stacked layout, so nothing below applies to them.
        If row.IsCard Then
            Me.PositionCardChildElements()
            Return
        End If

        Dim preRowAreaExtent As Integer = row.Band.PreRowAreaExtent
        Dim rowSelectorExtent As Integer = row.Band.RowSelectorExtent
        Dim remainingRect As Rectangle = Me.Rect

        ' The current children are detached and the collection is cleared, so ChildElements starts
        ' empty. ExtractExistingElement then reuses matching old elements, and any old element not
        ' extracted is not added back.
        Dim oldElements As UIElementsCollection = Me.ChildElements
        Me.childElementsCollection = Nothing

        Dim tempRect As Rectangle = New Rectangle()

        ' Pre Row Area
        If preRowAreaExtent > 0 Then

            tempRect = remainingRect

            tempRect.Width = preRowAreaExtent

            ' Subtract the temp rectangle's width from our remaining rect
            remainingRect.Width -= preRowAreaExtent

            ' Offset the remaining rect
            remainingRect.Offset(preRowAreaExtent, 0)

            ' Parts outside the parent rect create no element, but remainingRect has already been
            ' advanced, so the parts to the right keep their positions.
            If tempRect.IntersectsWith(Me.Parent.Rect) Then
                Dim element As PreRowAreaUIElement = DirectCast(UIElement.ExtractExistingElement(oldElements, GetType(PreRowAreaUIElement), True), PreRowAreaUIElement)

                ' If element wasn't found on the old element list then create a new one
                If element Is Nothing Then
                    element = New PreRowAreaUIElement(Me)
                End If

                element.Rect = tempRect

                ' Add this element to our child elements collections
                Me.ChildElements.Add(element)
            End If
        End If

        ' Is there a non-zero row selector area to draw?
        If rowSelectorExtent > 0 Then

            Dim selectorRect As Rectangle = remainingRect

            selectorRect.Width = rowSelectorExtent

            remainingRect.Width -= rowSelectorExtent

            ' and offset it
            remainingRect.Offset(rowSelectorExtent, 0)

            ' With a drawable row border, the cell area grows one pixel to the left under the
            ' selector. In the example it becomes X 24 with width 176, so adjacent borders overlap
            ' instead of doubling.
            If row.Layout.IsBorderStyleDrawable(row.Band.BorderStyleRowResolved) Then
                remainingRect.X -= 1
                remainingRect.Width += 1
            End If

            ' The inset is applied before the border merges below, so both adjustments can
            ' combine.
            If m_rowSelectorInset Then
                selectorRect.Y += 1
                selectorRect.Height -= 1
            End If

            If selectorRect.IntersectsWith(Me.Parent.Rect) Then

                ' Set up the row selector element
                Dim element As RowSelectorUIElement = DirectCast(UIElement.ExtractExistingElement(oldElements, GetType(RowSelectorUIElement), True), RowSelectorUIElement)

                ' If element wasn't found on the old element list then create a new one
                If element Is Nothing Then
                    element = New RowSelectorUIElement(Me)
                End If

                If row.Layout.IsBorderStyleDrawable(row.Band.BorderStyleHeaderResolved) Then
                    ' The selector widens one pixel to the left only when it sits at the band's
                    ' origin 0 and the grid is not printing.
                    If row.Band.GetOrigin(BandOrigin.RowSelector) = 0 AndAlso Not row.Layout.Grid.IsPrinting Then
                        selectorRect.X -= 1
                        selectorRect.Width += 1
                    End If

                    ' This moves the selector's top edge up onto the border of the element above,
                    ' as decided by MergeRowSelectorTop.
                    If MergeRowSelectorTop Then
                        selectorRect.Y -= 1
                        selectorRect.Height += 1
                    End If
                End If

                element.Rect = selectorRect

                Me.ChildElements.Add(element)

            End If
        End If

        If remainingRect.IntersectsWith(Me.Parent.Rect) Then

            ' Set up the row cell area element
            Dim element As RowCellAreaUIElement = DirectCast(UIElement.ExtractExistingElement(oldElements, GetType(RowCellAreaUIElement), True), RowCellAreaUIElement)

            ' If element wasn't found on the old element list then create a new one
            If element Is Nothing Then
                element = New RowCellAreaUIElement(Me)
            End If

            ' Initialize the element
            element.Rect = remainingRect

            ' Add this element to our child elements collection
            Me.ChildElements.Add(element)
        End If

    End Sub
#End Region 'PositionChildElements    

#Region "PositionCardChildElements"

    ''' <summary>
    ''' A card stacks an optional caption over a label area beside a cell area. For example, with an
    ''' inner rect of (0,0,150,100), caption 18 and label width 50, the caption is (0,0,150,18), the
    ''' labels (0,18,50,82) and the cells (50,18,100,82). With no row border and cell spacing 2, the
    ''' caption becomes (2,0,146,18) and the labels (2,18,48,82), while the cells stay the same.
    ''' </summary>
    Private Sub PositionCardChildElements()

        Dim row As UltraGridRow = Me.Row
        Dim remainingRect As Rectangle

        Dim oldElements As UIElementsCollection = Me.ChildElements
        Me.childElementsCollection = Nothing

        ' Stays 0 without a caption, so the label and cell areas then start at the top of the
        ' card.
        Dim cardCaptionHeight As Integer = 0

        Dim captionElement As CardCaptionUIElement
        If row.Band.CardSettings.ShowCaption Then
            captionElement = DirectCast(UIElement.ExtractExistingElement(oldElements, GetType(CardCaptionUIElement), True), CardCaptionUIElement)

            If captionElement Is Nothing Then
                captionElement = New CardCaptionUIElement(Me)
            End If

            remainingRect = Me.RectInsideBorders
            remainingRect.Height = row.Band.CardCaptionHeight

            ' Without a row border, cell spacing pads the caption on both sides instead.
            If row.Band.BorderStyleRowResolved = UIElementBorderStyle.None Then
                remainingRect.Inflate(-row.Band.CellSpacingResolved, 0)
            End If

            captionElement.Rect = remainingRect
            Me.ChildElements.Add(captionElement)

            cardCaptionHeight = remainingRect.Height
        End If

        Dim element As CardLabelAreaUIElement
        ' The MergedLabels style gets no label area, and the cell area below then takes the full
        ' width.
        If row.Band.CardSettings.Style <> CardStyle.MergedLabels Then

            ' set up the row label area element
            element = DirectCast(UIElement.ExtractExistingElement(oldElements, GetType(CardLabelAreaUIElement), True), CardLabelAreaUIElement)

            If element Is Nothing Then
                element = New CardLabelAreaUIElement(Me)
            End If

            ' Card position flags are copied to the children on every pass, so they follow changes
            ' made through the Friend setters.
            element.InFirstCardAreaRow = Me.InFirstCardAreaRow

            remainingRect = Me.RectInsideBorders
            remainingRect.Y += cardCaptionHeight
            remainingRect.Height -= cardCaptionHeight
            remainingRect.Width = row.Band.CardLabelWidthResolved

            If row.Band.BorderStyleRowResolved = UIElementBorderStyle.None Then

                remainingRect.X += row.Band.CellSpacingResolved
                remainingRect.Width -= row.Band.CellSpacingResolved
            End If

            element.Rect = remainingRect

            Me.ChildElements.Add(element)
        End If

        ' set up the row cell area element
        Dim cellElement As RowCellAreaUIElement = DirectCast(UIElement.ExtractExistingElement(oldElements, GetType(RowCellAreaUIElement), True), RowCellAreaUIElement)
        If cellElement Is Nothing Then
            cellElement = New RowCellAreaUIElement(Me)
        End If

        cellElement.InFirstCardAreaRow = Me.InFirstCardAreaRow
        cellElement.InLastCardAreaCol = Me.InLastCardAreaCol

        remainingRect = Me.RectInsideBorders

        remainingRect.Y += cardCaptionHeight
        remainingRect.Height -= cardCaptionHeight

        ' The cell area starts at the label width on the unpadded X. With no row border, it
        ' therefore meets the padded label area's right edge exactly.
        If row.Band.CardSettings.Style <> CardStyle.MergedLabels Then
            remainingRect.X += row.Band.CardLabelWidthResolved
            remainingRect.Width = remainingRect.Width - row.Band.CardLabelWidthResolved
        End If

        cellElement.Rect = remainingRect
        Me.ChildElements.Add(cellElement)

    End Sub

#End Region ' PositionCardChildElements

#Region "Overrides"

    Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
        ' Do nothing - a row is highlighted if the child cells
        ' are highlighted
    End Sub

    Protected Overrides Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)
        ' Do nothing
    End Sub

    ''' <summary>
    ''' Only cards draw a border, and it follows the band's resolved row border style.
    ''' </summary>
    Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
        Get
            If Me.Row.IsCard Then
                Return Me.Row.Band.BorderStyleRowResolved
            End If

            ' Rows that are not cards have no border
            Return UIElementBorderStyle.None
        End Get
    End Property

    Public Overrides ReadOnly Property BorderSides() As Border3DSide
        Get
            If Me.Row.IsCard Then
                Return Border3DSide.All
            End If

            ' A value of zero selects no sides, matching the None border style of non-card rows.
            Return CType(0, Border3DSide)
        End Get
    End Property

    Protected Overrides ReadOnly Property ClipChildren() As Boolean
        Get
            ' Cards clip their children to the card's bounds; other rows do not.
            Return Me.Row.IsCard
        End Get
    End Property

#Region "Card width adjustment"

    ''' <summary>
    ''' Writes to the band's CardSettings.Width, so every card in that band takes the new width. For
    ''' example, width 120 with delta.X of -30 sets 90. Dirtying the whole control's children then
    ''' lays out all cards again.
    ''' </summary>
    Public Overrides Sub ApplyAdjustment(ByVal delta As Point)

        Me.Row.Band.CardSettings.Width = Me.Rect.Width + delta.X

        Me.ControlElement.DirtyChildElements()

    End Sub

    ''' <summary>
    ''' The range is reset first, so a point that does not allow left-right sizing leaves an empty
    ''' range. The card may shrink to 20 pixels: width 120 gives maxDeltaLeft -100. It may grow up
    ''' to the enclosing region intersection's right edge, or the parent's when there is none: right
    ''' edges of 500 and 300 give 200.
    ''' </summary>
    Public Overrides Sub GetAdjustmentRange(ByVal point As Point, ByRef range As UIElementAdjustmentRangeParams)
        range = New UIElementAdjustmentRangeParams()

        Dim rc As Rectangle = Me.Rect

        If Me.SupportsLeftRightAdjustmentsFromPoint(point) Then
            ' Maximum allowed decrease in card width will make it 20 pixels wide
            range.maxDeltaLeft = -(rc.Width - 20)

            ' Increase can lead to total width no larger than the region's width
            Dim intersectionElement As RowColRegionIntersectionUIElement = TryCast(Me.GetAncestor(GetType(RowColRegionIntersectionUIElement)), RowColRegionIntersectionUIElement)

            If intersectionElement IsNot Nothing Then
                range.maxDeltaRight = intersectionElement.Rect.Right - rc.Right
            Else
                range.maxDeltaRight = Me.Parent.Rect.Right - rc.Right
            End If

            ' The adjustment bar is a zero-width vertical line as tall as the parent, moved from
            ' the freshly reset origin to the card's right edge, one pixel below the parent's top.
            range.leftRightAdjustmentBar.Height = Me.Parent.Rect.Height
            range.leftRightAdjustmentBar.Width = 0
            range.leftRightAdjustmentBar.Offset(rc.Right, Me.Parent.Rect.Top + 1)
        End If
    End Sub

    Protected Overrides Sub OnElementAdjustmentStart( _
       ByVal isUpDownAdjustment As Boolean, _
       ByVal initialUpDownAdjustmentPointInBottomBorder As Boolean, _
       ByVal isLeftRightAdjustment As Boolean, _
       ByVal initialLeftRightAdjustmentPointInRightBorder As Boolean _
       )
        ' An open editor is closed before resizing starts, because the resize dirties and rebuilds
        ' the elements.
        If Not Me.Row.Band.Layout.ActiveCell Is Nothing Then
            Me.Row.Band.Layout.ActiveCell.ExitEditModeInternal()
        End If
    End Sub

    ' Horizontal adjustment hooks
    Protected Overrides ReadOnly Property SupportsLeftRightAdjustmentsFromRightBorder() As Boolean
        Get
            ' Only bands in card view that allow sizing and do not auto-fit accept a drag on the
            ' right border.
            If Not Me.Row.Band.CardView OrElse Not Me.Row.Band.CardSettings.AllowSizing OrElse Me.Row.Band.CardSettings.AutoFit Then
                Return False
            End If

            Return True
        End Get
    End Property

#End Region ' Card width adjustment

#End Region 'Overrides

#End Region ' Public Methods/Properties

End Class

#End Region ' RowUIElement Class


#Region "ScrollableRowCountManager Class"

''' <summary>
''' Maintains the scrollable row count for a row or band.
''' </summary>
Public Class ScrollableRowCountManager

#Region "Member Variables"

    ''' <summary>
    ''' Count differences and invalidations travel up to this parent; it is Nothing at the root of
    ''' the tree.
    ''' </summary>
    Private m_parentManager As ScrollableRowCountManager
    ''' <summary>
    ''' Either a row or a band-like item. It supplies Layout and Synchronize, and when it is a row
    ''' it also supplies the Hidden and IsCard checks.
    ''' </summary>
    Private m_owner As IScrollableLayout
    ''' <summary>
    ''' When False, only the owner's own row counts and the children are not visited.
    ''' </summary>
    Private m_expanded As Boolean
    ''' <summary>
    ''' Each item is cast to IScrollableLayout to reach its own manager, in collection order, and
    ''' this order defines scroll positions.
    ''' </summary>
    Private m_childManagers As SubObjectsCollectionBase = Nothing
    ''' <summary>
    ''' Cached count. It is recomputed when dirty and otherwise adjusted by deltas pushed up from
    ''' descendants.
    ''' </summary>
    Private m_scrollableRowCount As Integer = 0
    Private m_scrollableRowCountDirty As Boolean = True
    ''' <summary>
    ''' Snapshots of the layout's version counters. A mismatch with the current layout values makes
    ''' ScrollableRowCountDirty report True.
    ''' </summary>
    Private m_lastKnownBandCardViewVersion As Integer = 0
    Private m_oldScrollableRowCountVersion As Integer = -1

#End Region ' Member Variables

    Friend Sub New(ByVal parentManager As ScrollableRowCountManager, ByVal owner As IScrollableLayout, ByVal expanded As Boolean)
        Me.m_parentManager = parentManager
        Me.m_owner = owner
        Me.m_expanded = expanded
    End Sub

    Friend Property ParentManager() As ScrollableRowCountManager
        Get
            Return Me.m_parentManager
        End Get
        Set(ByVal value As ScrollableRowCountManager)
            ' Changing the parent marks only this count dirty. Neither the old nor the new parent
            ' is invalidated here.
            If value IsNot Me.m_parentManager Then
                Me.m_parentManager = value

                Me.m_scrollableRowCountDirty = True
            End If
        End Set
    End Property

    Friend ReadOnly Property ChildScrollableRowCountManagers() As SubObjectsCollectionBase
        Get
            Return Me.m_childManagers
        End Get
    End Property

    Friend Sub SetChildManagers(ByVal managers As SubObjectsCollectionBase)
        ' Assigning a different collection invalidates this manager and every ancestor; assigning
        ' the same instance does nothing.
        If Me.m_childManagers IsNot managers Then
            Me.m_childManagers = managers

            Me.InvalidateRowCount()
        End If
    End Sub

    ' This is the recursive method that's used to propagate the change in
    ' scrollableRowCount to the parent
    '
    Private Sub PropagateScrollableRowCountChange(ByVal changeAmount As Integer)
        ' A delta of 0 needs no update along the whole chain.
        If 0 = changeAmount Then
            Return
        End If

        ' A card row's manager neither changes its own cache nor forwards the delta. Its parent
        ' counts a card directly as one unit during the recount.
        If TypeOf Me.m_owner Is UltraGridRow AndAlso DirectCast(Me.m_owner, UltraGridRow).IsCard Then
            ' Do not increment the scrollableRowCount for the card managers as
            ' they will be measured in terms of cards
            Return
        End If

        ' The delta is added here and then at each ancestor, so they stay consistent without
        ' recounting. For example, a child going from 3 to 5 passes +2, so a parent at 10 becomes
        ' 12 and a grandparent at 40 becomes 42.
        Me.m_scrollableRowCount += changeAmount

        If Not Me.m_parentManager Is Nothing Then
            Me.m_parentManager.PropagateScrollableRowCountChange(changeAmount)
        End If
    End Sub

    Friend ReadOnly Property ScrollableRowCount() As Integer
        Get
            ' Never count in hidden rows
            If Me.Hidden Then
                ' A hidden row spans nothing, and its stale cache is neither read nor refreshed.
                Return 0
            End If

            ' Recalculate the scrollableRowCount
            '
            If Me.ScrollableRowCountDirty Then
                ' The flag and the version snapshots are updated before recounting, so reads
                ' during the child recursion below already see this manager as clean.
                Me.m_scrollableRowCountDirty = False

                If Me.Layout IsNot Nothing Then
                    Me.m_lastKnownBandCardViewVersion = Me.Layout.BandCardViewVersion
                End If

                If Me.Layout IsNot Nothing Then
                    Me.m_oldScrollableRowCountVersion = Me.Layout.ScrollableRowCountVersion
                End If

                Dim newScrollableRowCount As Integer = 0

                Dim isCard As Boolean = False

                ' A row owner counts one unit for itself. For example, an expanded row whose
                ' children span 3 and 4 totals 1 + 3 + 4 = 8.
                If TypeOf Me.m_owner Is UltraGridRow Then
                    isCard = DirectCast(Me.m_owner, UltraGridRow).IsCard
                    ' every row counts as one scrollableRowCount unit
                    newScrollableRowCount += 1
                End If

                If Me.m_expanded AndAlso Not isCard Then
                    Dim managers As SubObjectsCollectionBase = Me.ChildScrollableRowCountManagers

                    If managers IsNot Nothing AndAlso managers.Count > 0 Then
                        For i As Integer = 0 To managers.Count - 1
                            Dim mgr As ScrollableRowCountManager = DirectCast(managers.GetItem(i), IScrollableLayout).ScrollableRowCountManager

                            If mgr IsNot Nothing AndAlso Not mgr.Hidden Then
                                If TypeOf mgr.m_owner Is UltraGridRow AndAlso DirectCast(mgr.m_owner, UltraGridRow).IsCard Then
                                    ' a card row counts as one
                                    newScrollableRowCount += 1
                                Else

                                    ' Reading a dirty child's count recomputes it, and that
                                    ' already pushes the child's own delta into this cache.
                                    ' Subtracting the current cache below then keeps ancestors
                                    ' from receiving that part twice.
                                    newScrollableRowCount += mgr.ScrollableRowCount

                                End If
                            End If
                        Next
                    End If
                End If

                ' Propagate the difference between the new and the current
                ' scrollableRowCount up the chain.
                Me.PropagateScrollableRowCountChange(newScrollableRowCount - Me.m_scrollableRowCount)
            End If

            Return Me.m_scrollableRowCount
        End Get
    End Property

    ''' <summary>
    ''' Marks this manager dirty and synchronizes its owner, then does the same for every ancestor
    ''' up to the root. m_owner is used without a null check, so the owner must be set.
    ''' </summary>
    Friend Sub InvalidateRowCount()
        Me.m_scrollableRowCountDirty = True

        Me.m_owner.Synchronize()

        ' Dirty the parent managers as well
        '
        If Not Me.m_parentManager Is Nothing Then
            Me.m_parentManager.InvalidateRowCount()
        End If
    End Sub

    ''' <summary>
    ''' Only a row owner can be hidden; band owners and a missing owner never are.
    ''' </summary>
    Friend ReadOnly Property Hidden() As Boolean
        Get
            Return Me.m_owner IsNot Nothing AndAlso (TypeOf Me.m_owner Is UltraGridRow) AndAlso DirectCast(Me.m_owner, UltraGridRow).Hidden
        End Get
    End Property

    Friend Property Expanded() As Boolean
        Get
            Return Me.m_expanded
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change invalidates, and the invalidation covers this manager and,
            ' through InvalidateRowCount, all its ancestors.
            If value <> Me.m_expanded Then
                Me.m_expanded = value

                If Me.m_expanded Then
                    Me.m_expanded = True
                End If

                Me.InvalidateRowCount()

                If Me.m_parentManager IsNot Nothing Then
                    Me.m_parentManager.InvalidateRowCount()
                End If

            End If
        End Set
    End Property

    ' Returns the number of scrollable rows that come before this item
    Friend Function CountRowsBefore() As Integer
        ' The root has nothing before it. Otherwise the result is the units before this item among
        ' its siblings plus, recursively, the units before the parent.
        If Me.m_parentManager Is Nothing Then
            Return 0
        End If

        Dim count As Integer = 0

        ' A visible card row counts one unit for itself and does not add up its preceding
        ' siblings.
        If TypeOf Me.m_owner Is UltraGridRow AndAlso DirectCast(Me.m_owner, UltraGridRow).IsCard Then

            If Not Me.Hidden Then
                ' If the row is a card row then add one for it.
                '
                count += 1
            End If
        Else
            Dim managers As SubObjectsCollectionBase = Me.m_parentManager.ChildScrollableRowCountManagers

            If Not managers Is Nothing Then
                For i As Integer = 0 To managers.Count - 1

                    ' Siblings before the owner add their full counts. On reaching the owner, a
                    ' child band adds one more unit, while any other owner adds nothing. For
                    ' example, preceding sibling counts of 2 and 3 and a parent result of 4 give 9
                    ' for a row, or 10 for a child band. An owner not found in the collection gets
                    ' the sum of all siblings.
                    If DirectCast(managers.GetItem(i), IScrollableLayout) Is m_owner Then
                        ' A child band counts as one scrollable unit
                        ' in the parent's scrollableRowCount
                        '
                        If Not (TypeOf Me.m_owner Is UltraGridChildBand) Then
                            Exit For
                        End If

                        count += 1
                        Exit For
                    End If

                    ' no match so far, increment by the item's scrollableRowCount
                    Dim mgr As ScrollableRowCountManager = DirectCast( _
                        managers.GetItem(i), IScrollableLayout).ScrollableRowCountManager

                    If Not mgr Is Nothing Then

                        count += mgr.ScrollableRowCount

                    End If

                Next i
            End If
        End If

        Return count + Me.m_parentManager.CountRowsBefore()
    End Function

    ' Given a virtual scroll position, this method returns
    ' the corresponding row
    '
    Friend Function GetRowAtIndex(ByVal index As Integer) As UltraGridRow
        ' Index 0 of a row owner is the row itself, so the row consumes one unit before the
        ' children are searched. A card owner returns Nothing for any later index because its
        ' children are not searched.
        Dim cardArea As Boolean = False

        If Me.Hidden Then
            Return Nothing
        End If

        If TypeOf Me.m_owner Is UltraGridRow Then
            If index = 0 Then
                Return TryCast(Me.m_owner, UltraGridRow)
            End If
            index -= 1
            cardArea = DirectCast(Me.m_owner, UltraGridRow).IsCard
        End If

        ' get the child managers collection
        Dim managers As SubObjectsCollectionBase = Me.ChildScrollableRowCountManagers

        If managers IsNot Nothing AndAlso Not cardArea Then

            Dim subItem As IScrollableLayout = Nothing
            Dim subItemManager As ScrollableRowCountManager = Nothing
            Dim scrollingAmount As Integer

            ' Each child consumes its span: one for a card, 0 for a hidden child, otherwise its
            ' count. The search stops at the first span larger than the remaining index. For
            ' example, index 5 on a row owner becomes 4, children spanning 3 and 4 leave 1, and
            ' the search recurses into the second child with 1.
            For i As Integer = 0 To managers.Count - 1

                subItem = DirectCast(managers.GetItem(i), IScrollableLayout)

                subItemManager = subItem.ScrollableRowCountManager

                If subItemManager IsNot Nothing AndAlso Not subItemManager.Hidden Then
                    If TypeOf subItem Is UltraGridRow AndAlso DirectCast(subItem, UltraGridRow).IsCard Then
                        scrollingAmount = 1
                    Else
                        scrollingAmount = subItemManager.ScrollableRowCount
                    End If
                Else
                    scrollingAmount = 0
                End If

                ' if the item takes no space, set it to null so that it
                ' is skipped over
                If scrollingAmount = 0 Then
                    subItem = Nothing
                End If

                ' if this item contains the position we are looking for, quit searching
                If scrollingAmount > index Then
                    Exit For
                End If

                index -= scrollingAmount
            Next

            If Not subItem Is Nothing AndAlso Not subItemManager Is Nothing Then
                ' A row reached at offset 0 is returned directly, since offset 0 within a row is
                ' the row itself.
                If TypeOf subItem Is UltraGridRow AndAlso index = 0 Then
                    Return TryCast(subItem, UltraGridRow)
                End If

                Return subItem.ScrollableRowCountManager.GetRowAtIndex(index)
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Besides the explicit flag, a change to either layout version makes every manager report
    ''' dirty. Layout-wide changes can therefore invalidate all counts by bumping a counter, without
    ''' visiting each manager. Without a layout only the flag counts.
    ''' </summary>
    Friend ReadOnly Property ScrollableRowCountDirty() As Boolean
        Get
            If Me.m_scrollableRowCountDirty Then
                Return True
            End If

            ' check if we have something out of sync
            If Not Me.Layout Is Nothing AndAlso Me.m_oldScrollableRowCountVersion <> Me.Layout.ScrollableRowCountVersion Then
                Return True
            End If

            Return Not Me.Layout Is Nothing AndAlso Me.Layout.BandCardViewVersion <> Me.m_lastKnownBandCardViewVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing without an owner, and the dirty and version checks then skip their layout
    ''' comparisons.
    ''' </summary>
    Private ReadOnly Property Layout() As UltraGridLayout
        Get
            If Not Me.m_owner Is Nothing Then
                Return Me.m_owner.Layout
            End If

            Return Nothing
        End Get
    End Property

End Class

#End Region 'ScrollableRowCountManager Class
