' Lays out and drives the grid's group-by box: a container element that shows either a prompt or a
' row of grouped-column buttons, the prompt element that hosts the prompt text, and one button
' element per grouped column. GroupByBoxUIElement.PositionChildElements reads the visible button
' definitions from its GroupByBox. With none, it places a single prompt element. Otherwise it
' chains buttons left to right, stepping each one down in the Standard style, and puts connector
' elements between them. Each child finds the GroupByBox by calling its parent's GetContext, which
' returns the container's PrimaryContext, so the container needs a GroupByBox set before its
' children resolve appearance. Button elements also show a hover tooltip, toggle sorting on a left
' click, and start, scroll and end header drags through the grid's ISelectionManager.
#Region " GroupByBoxUIElement "

''' <summary>
''' The container element; its PrimaryContext is the GroupByBox supplied through SetGroupByBox, and
''' every child element reaches the box through that context.
''' </summary>
Public Class GroupByBoxUIElement
    Inherits UIElement

    ''' <summary>
    ''' Created on first use by PromptProvider and then kept, so each layout pass hands the same
    ''' provider to the reused prompt element.
    ''' </summary>
    Private m_promptProvider As PromptTextProvider = Nothing

    ''' <summary>
    ''' Leaves PrimaryContext unset, so GroupByBox returns Nothing and BorderStyle reports None
    ''' until SetGroupByBox is called.
    ''' </summary>
    Friend Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
    End Sub

    Public Sub New(ByVal parent As UIElement, ByVal groupByBox As GroupByBox)
        Me.New(parent)

        Me.SetGroupByBox(groupByBox)
    End Sub

    ''' <summary>
    ''' Returns False to prune element searches aimed at data-area or add-new-box elements, or whose
    ''' contexts include a row, cell, scroll region or add-new box, so such searches stop here
    ''' instead of walking every button.
    ''' </summary>
    Protected Overrides Function ContinueDescendantSearch(ByVal type As System.Type, ByVal contexts() As Object) As Boolean

        If GetType(DataAreaUIElement) Is type OrElse _
            GetType(AddNewBoxUIElement) Is type Then
            Return False
        End If

        ' A null contexts array and null entries inside it are ignored, and the search continues.
        If Not contexts Is Nothing Then
            Dim c As Object
            For i As Integer = 0 To contexts.Length - 1
                c = contexts(i)
                If Not c Is Nothing _
                AndAlso (TypeOf c Is UltraGridRow _
                OrElse TypeOf c Is UltraGridCell _
                OrElse TypeOf c Is RowScrollRegion _
                OrElse TypeOf c Is ColScrollRegion _
                OrElse TypeOf c Is AddNewBox) Then
                    Return False
                End If
            Next
        End If

        Return True
    End Function

    Private ReadOnly Property PromptProvider() As TextProviderBase
        Get
            If m_promptProvider Is Nothing Then m_promptProvider = New PromptTextProvider(Me)

            Return m_promptProvider
        End Get
    End Property

    Public ReadOnly Property GroupByBox() As GroupByBox
        Get
            ' CType of Nothing is Nothing, so an element built with the one-argument constructor
            ' yields Nothing here.
            Return CType(Me.PrimaryContext, GroupByBox)
        End Get
    End Property

    Friend Sub SetGroupByBox(ByVal groupByBox As GroupByBox)
        Me.PrimaryContext = groupByBox

    End Sub

    ''' <summary>
    ''' Answers requests for both GroupByBox and its base SpecialBoxBase with the primary context,
    ''' so children asking for either type stop here; any other type goes to the base lookup.
    ''' </summary>
    Public Overrides Function GetContext(ByVal type As System.Type, ByVal checkParentElements As Boolean) As Object
        If type Is GetType(GroupByBox) Then
            Return Me.PrimaryContext
        End If

        If type Is GetType(SpecialBoxBase) Then
            Return Me.PrimaryContext
        End If

        Return MyBase.GetContext(type, checkParentElements)
    End Function

    Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
        Get
            If Me.GroupByBox Is Nothing Then Return UIElementBorderStyle.None
            ' A Default border style maps to None, so the box draws a border only when a concrete
            ' style is set.
            If Me.GroupByBox.BorderStyle = UIElementBorderStyle.Default Then Return UIElementBorderStyle.None
            Return Me.GroupByBox.BorderStyle
        End Get
    End Property

    Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        ' Unlike BorderStyle, this does not check for a missing GroupByBox, so SetGroupByBox must
        ' already have run before appearance is resolved.
        Me.GroupByBox.ResolveAppearance(appearance, requestedProps)
    End Sub

    ''' <summary>
    ''' Rebuilds the children on every layout pass: the previous collection is detached so prompt,
    ''' button and label elements can be pulled from it with ExtractExistingElement and reused, and
    ''' whatever was not reused is cleared at the end.
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' take control of the ElementsCollection
        '
        Dim oldCollection As UIElementsCollection = Me.childElementsCollection
        ' With the field cleared, the Add calls below fill a new set of children, while
        ' oldCollection keeps the previous ones available for extraction.
        Me.childElementsCollection = Nothing

        Dim gbb As GroupByBox = Me.GroupByBox
        Dim promptSize As Size = gbb.PromptSize
        Dim boxes As GroupByBox.ButtonDefinition() = gbb.GetVisibleButtons()

        Dim promptRect As Rectangle = Rectangle.Empty

        ' When there are no visible buttons, only the prompt is shown and the button loop below
        ' does nothing.
        If boxes.Length <= 0 Then
            ' add prompt element
            '
            Dim promptElement As GroupByBoxPromptUIElement = CType(UIElement.ExtractExistingElement(oldCollection, GetType(GroupByBoxPromptUIElement), True), GroupByBoxPromptUIElement)

            If promptElement Is Nothing Then
                promptElement = New GroupByBoxPromptUIElement(Me, Me.PromptProvider)
            End If

            ' Reapplied even to a reused element, so the prompt always uses this box's provider.
            promptElement.SetTextProvider(Me.PromptProvider)

            Dim insideBorders As Rectangle = Me.RectInsideBorders

            ' If the margin were 5 and the inside area were (0,0,w,40), the rect would start as
            ' (5,0,promptWidth,40), and the Inflate below would trim 5 from the top and bottom to
            ' give (5,5,promptWidth,30).
            promptRect = New Rectangle(insideBorders.Left + GroupByBox.GBB_MARGIN_LEFT, _
                insideBorders.Top, promptSize.Width, insideBorders.Height)

            promptRect.Inflate(0, -GroupByBox.GBB_MARGIN_LEFT)

            promptElement.Rect = promptRect

            Me.ChildElements.Add(promptElement)
        Else
            ' With buttons present the prompt takes no width, and its bottom sits at Top + margin
            ' - 2, so the button row computed next starts at Top + margin.
            promptRect = Me.Rect
            promptRect.Width = 0
            promptRect.Height = GroupByBox.GBB_MARGIN_LEFT - 2
        End If

        ' position the button
        '
        Dim prevButtonRect As Rectangle = _
            New Rectangle( _
            Me.Rect.Left + GroupByBox.GBB_MARGIN_LEFT, _
            promptRect.Bottom + 2, _
            2 + promptSize.Width, _
            2 + promptSize.Height)

        ' Reset the width to 0 so that each button rect only occupies
        ' the space it needs.
        ' 
        prevButtonRect.Width = 0

        ' In the Standard style the seed rect moves up by half its height, and each button adds
        ' half the previous height back. The first button therefore lands at the row top, and each
        ' later button sits half a button lower, giving a staircase.
        If gbb.Style = GroupByBoxStyle.Standard Then
            prevButtonRect.Y -= (prevButtonRect.Height \ 2)
        End If

        ' Buttons are gathered here and added only after the loop, so every connector comes before
        ' every button in the child order.
        Dim elements As New UIElementsCollection(boxes.Length)

        If Not boxes Is Nothing AndAlso boxes.Length > 0 Then
            For i As Integer = 0 To boxes.Length - 1
                ' A definition with a null caption is skipped completely: it gets no element and
                ' no connector, and prevButtonRect does not advance.
                If Not boxes(i).Caption Is Nothing Then
                    ' add a button element
                    '
                    Dim buttonElement As UIElement = Nothing

                    ' Column definitions get a GroupByButtonUIElement and band-only definitions
                    ' get a GroupByBandLabelUIElement. Extraction only matches by type, so a
                    ' reused element is always re-initialised with the current definition.
                    If Not boxes(i).Column Is Nothing Then
                        buttonElement = CType(UIElement.ExtractExistingElement( _
                            oldCollection, GetType(GroupByButtonUIElement), True), UIElement)

                        If buttonElement Is Nothing Then
                            buttonElement = New GroupByButtonUIElement(Me, boxes(i))
                        End If

                        CType(buttonElement, GroupByButtonUIElement).SetButtonDefinition(boxes(i))
                    Else
                        buttonElement = _
                            CType(UIElement.ExtractExistingElement(oldCollection, GetType(GroupByBandLabelUIElement), True), GroupByBandLabelUIElement)

                        If buttonElement Is Nothing Then
                            buttonElement = New GroupByBandLabelUIElement(Me, boxes(i))
                        End If

                        CType(buttonElement, GroupByBandLabelUIElement).InitBoxDef(boxes(i))
                    End If

                    Dim buttonSize As Size = gbb.GetColumnCaptionSize(boxes(i))

                    ' add a connector element
                    '
                    Dim buttonRect As Rectangle = New Rectangle( _
                        prevButtonRect.Right + GroupByBox.GBB_MARGIN_RIGHT, _
                        prevButtonRect.Top + If(gbb.Style = GroupByBoxStyle.Standard, prevButtonRect.Height \ 2, 0), _
                        buttonSize.Width, buttonSize.Height)

                    ' Connectors only link consecutive placed buttons, so none is drawn before the
                    ' first one.
                    If elements.Count > 0 Then

                        Dim connectorRect As Rectangle = Rectangle.Empty

                        If gbb.Style = GroupByBoxStyle.Standard Then
                            ' The Standard connector starts at the previous button's bottom,
                            ' GBB_HORZ_OFFSET_STANDARD left of its right edge. It reaches across
                            ' to the new button's left edge and down to GBB_VERT_OFFSET_STANDARD
                            ' above the new button's bottom, bridging the step between them.
                            connectorRect.Y = prevButtonRect.Bottom
                            connectorRect.X = prevButtonRect.Right - GroupByBox.GBB_HORZ_OFFSET_STANDARD
                            connectorRect.Width = buttonRect.Left - connectorRect.Left
                            connectorRect.Height = buttonRect.Bottom - GroupByBox.GBB_VERT_OFFSET_STANDARD - connectorRect.Top
                        Else

                            ' Other styles draw a horizontal strip whose height is the layout's
                            ' border thickness for the connector style, with Default treated as
                            ' Solid; without a layout the strip is 2 pixels high.
                            Dim style As UIElementBorderStyle = gbb.ButtonConnectorStyle

                            If style = UIElementBorderStyle.Default Then
                                style = UIElementBorderStyle.Solid
                            End If

                            ' The strip sits at the previous button's vertical middle; for
                            ' example, top 10 and bottom 30 give Y 20.
                            connectorRect.Y = (prevButtonRect.Top + prevButtonRect.Bottom) \ 2

                            connectorRect.X = prevButtonRect.Right
                            connectorRect.Width = buttonRect.Left - connectorRect.Left

                            If Not gbb.Layout Is Nothing Then
                                connectorRect.Height = gbb.Layout.GetBorderThickness(style)
                            Else
                                connectorRect.Height = 2
                            End If

                        End If

                        ' Connectors are always created new rather than extracted, and they go
                        ' into ChildElements at once, ahead of the buttons.
                        Dim conElem As New ButtonConnectorUIElement(Me)

                        conElem.Rect = connectorRect
                        Me.ChildElements.Add(conElem)

                    End If

                    ' set the rect on the button element
                    '
                    buttonElement.Rect = buttonRect
                    elements.Add(buttonElement)
                    ' The next button is placed from this one, so each gap of GBB_MARGIN_RIGHT
                    ' adds up from left to right.
                    prevButtonRect = buttonRect
                End If
            Next i
        End If

        ' now add each button to the childelements
        '
        For i As Integer = 0 To elements.Count - 1
            Me.ChildElements.Add(elements(i))
        Next

        ' Clearing drops the old elements that were not extracted and reused in this pass.
        If Not oldCollection Is Nothing Then oldCollection.Clear()
        oldCollection = Nothing
    End Sub

    Protected Overrides ReadOnly Property ClipChildren() As Boolean
        Get
            ' Children are clipped to this element, so buttons far down a long Standard staircase
            ' are cut off at the box edge.
            Return True
        End Get
    End Property

End Class

#End Region ' GroupByBoxUIElement

#Region " GroupByBoxPromptUIElement "

''' <summary>
''' Holds one DependentTextUIElement that fills the area inside its borders and draws the text
''' supplied by the container's provider; its appearance comes from the group-by box's prompt
''' appearance.
''' </summary>
Public Class GroupByBoxPromptUIElement
    Inherits UIElement

    Private m_promptProvider As IUIElementTextProvider = Nothing

    Friend Sub New(ByVal parent As GroupByBoxUIElement, ByVal promptProvider As IUIElementTextProvider)
        MyBase.New(parent)

        Me.m_promptProvider = promptProvider
    End Sub

    ''' <summary>
    ''' Also re-points an existing text child, when the first child is a DependentTextUIElement, so
    ''' the new provider takes effect before the next layout pass.
    ''' </summary>
    Friend Sub SetTextProvider(ByVal provider As IUIElementTextProvider)
        Me.m_promptProvider = provider

        If Not Me.childElementsCollection Is Nothing AndAlso Me.childElementsCollection.Count > 0 AndAlso TypeOf Me.childElementsCollection(0) Is DependentTextUIElement Then
            CType(Me.childElementsCollection(0), DependentTextUIElement).InitProvider(provider)
        End If
    End Sub

    Public ReadOnly Property GroupByBox() As GroupByBox
        Get
            ' Resolved through the parent, which for the container is its PrimaryContext.
            Return CType(Me.Parent.GetContext(GetType(GroupByBox), True), GroupByBox)
        End Get
    End Property

    Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
        Get
            Return UIElementBorderStyle.None
        End Get
    End Property

    Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        Me.GroupByBox.ResolvePromptAppearance(appearance, requestedProps)
    End Sub

    ''' <summary>
    ''' Reuses the existing text element when there is one, points it at the current provider, and
    ''' sizes it to the whole inside-border area.
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' take control of the ElementsCollection
        '
        Dim oldCollection As UIElementsCollection = Me.childElementsCollection
        Me.childElementsCollection = Nothing

        Dim textElement As DependentTextUIElement = DirectCast(UIElement.ExtractExistingElement(oldCollection, GetType(DependentTextUIElement), True), DependentTextUIElement)

        If textElement Is Nothing Then
            textElement = New DependentTextUIElement(Me, Me.m_promptProvider)
        End If

        textElement.InitProvider(Me.m_promptProvider)

        Dim insideBorders As Rectangle = Me.RectInsideBorders

        textElement.Rect = insideBorders
        Me.ChildElements.Add(textElement)
    End Sub
End Class

#End Region ' GroupByBoxPromptUIElement

#Region " GroupByButtonUIElement "

''' <summary>
''' One button per grouped column. Its PrimaryContext is the column header. It lays out an optional
''' image, a sort indicator and the caption, and it tracks drag state across mouse events in the
''' fields below.
''' </summary>
Public Class GroupByButtonUIElement
    Inherits UIElement

    Private m_buttonDef As GroupByBox.ButtonDefinition
    ''' <summary>
    ''' Set once TryStartDrag succeeds; cleared by mouse up or by capture abort, each of which ends
    ''' the drag on the grid.
    ''' </summary>
    Private m_draggingInProgress As Boolean = False
    Private m_mouseMovePending As Boolean = False
    ''' <summary>
    ''' Origin used to measure how far the pointer has moved before a drag may start.
    ''' </summary>
    Private m_mouseDownLoc As Point = Point.Empty

    Friend Sub New(ByVal parent As UIElement, ByVal buttonDef As GroupByBox.ButtonDefinition)
        MyBase.New(parent)

        Me.SetButtonDefinition(buttonDef)
    End Sub


    ''' <summary>
    ''' Reads buttonDef.Column.Header, so the definition must have a column; the container only
    ''' creates this element for definitions with a column.
    ''' </summary>
    Friend Sub SetButtonDefinition(ByVal buttonDef As GroupByBox.ButtonDefinition)
        Me.m_buttonDef = buttonDef
        MyBase.PrimaryContext = buttonDef.Column.Header
    End Sub

    Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
        Get
            Return Me.GroupByBox.ButtonBorderStyleResolved
        End Get
    End Property

    ' We now have access to the groupby box object at this level
    ' which we need for drag and drop
    '
    Friend ReadOnly Property GroupByBox() As GroupByBox
        Get
            Return CType(Me.Parent.GetContext(GetType(GroupByBox), True), GroupByBox)
        End Get
    End Property


    ''' <summary>
    ''' A band request is answered from the column's band, or from the definition's band when there
    ''' is no column. Requests for HeaderBase and ColumnHeader both return the column header.
    ''' Anything unanswered goes to the base lookup.
    ''' </summary>
    Public Overrides Function GetContext(ByVal type As System.Type, ByVal recursive As Boolean) As Object
        If type Is GetType(UltraGridBand) Then
            If Not Me.m_buttonDef.Column Is Nothing Then
                Return Me.m_buttonDef.Column.Band
            ElseIf Not m_buttonDef.Band Is Nothing Then
                Return m_buttonDef.Band
            End If
        End If

        If GetType(HeaderBase) Is type AndAlso Not Me.m_buttonDef.Column Is Nothing Then
            Return Me.m_buttonDef.Column.Header
        End If

        If type Is GetType(ColumnHeader) AndAlso Not Me.m_buttonDef.Column Is Nothing Then
            Return Me.m_buttonDef.Column.Header
        End If

        Return MyBase.GetContext(type, recursive)
    End Function

    ''' <summary>
    ''' Stops a search when any context is a different object of exactly the same runtime type as
    ''' this button's header, or a band other than this button's band, so a search for one column's
    ''' element skips the other buttons.
    ''' </summary>
    Protected Overrides Function ContinueDescendantSearch(ByVal type As System.Type, ByVal contexts() As Object) As Boolean

        If Not contexts Is Nothing Then
            Dim primaryContextType As System.Type = Nothing
            Dim primaryContext As Object = Me.PrimaryContext

            If Not primaryContext Is Nothing Then
                primaryContextType = primaryContext.GetType()
            End If

            Dim thisBand As UltraGridBand
            Dim thisContextType As System.Type
            Dim context As Object

            If Not Me.m_buttonDef.Column Is Nothing Then
                thisBand = Me.m_buttonDef.Column.Band
            Else
                thisBand = Me.m_buttonDef.Band
            End If
            For i As Integer = 0 To contexts.Length - 1
                context = contexts(i)

                If Not context Is Nothing Then
                    thisContextType = context.GetType()

                    If thisContextType Is primaryContextType AndAlso _
                        Not context Is primaryContext Then
                        Return False
                    End If

                    If Not thisBand Is Nothing AndAlso TypeOf context Is UltraGridBand AndAlso CType(context, UltraGridBand) IsNot thisBand Then
                        Return False
                    End If

                End If
            Next
        End If

        Return True
    End Function

    Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        Me.GroupByBox.ResolveButtonAppearance(appearance, requestedProps, Me.m_buttonDef)

        ' Don't ask caller to resolve some flags as the flags they requested may not have been
        ' resolved successfully by the appearance resolver (ex. when the settings are specified
        ' higher up in the parent tree).
        '
        requestedProps = requestedProps And CType(-65011721L, AppearancePropFlags)
    End Sub

    Friend ReadOnly Property Header() As HeaderBase
        Get
            If Not Me.m_buttonDef.Column Is Nothing Then
                Return Me.m_buttonDef.Column.Header
            End If

            Return Nothing
        End Get
    End Property

    Protected Overrides Sub PositionChildElements()
        ' take control of the ElementsCollection
        '
        ' We need to check for sort indicator ui element as well as image ui element.
        ' 
        Dim textElem As TextUIElement = Nothing, sortIndElem As SortIndicatorUIElement = Nothing, imageElem As ImageUIElement = Nothing

        If Not Me.childElementsCollection Is Nothing Then
            textElem = CType(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(TextUIElement), True), TextUIElement)
            sortIndElem = CType(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(SortIndicatorUIElement), True), SortIndicatorUIElement)
            imageElem = CType(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(ImageUIElement), True), ImageUIElement)
            Me.childElementsCollection.Clear()
        End If

        Dim appearance As New AppearanceData()
        ' A fresh appearance is resolved here, separately from InitAppearance, to read the image
        ' and alignment settings that drive layout.
        Me.GroupByBox.ResolveButtonAppearance(appearance, CType(8589934591L, AppearancePropFlags), Me.m_buttonDef)

        If textElem Is Nothing Then textElem = New TextUIElement(Me, String.Empty)

        Dim rect As Rectangle = Me.RectInsideBorders
        Dim innerRect As Rectangle = rect

        ' Do not clip the inner rect if we are not going to show the sort
        ' indicator
        '
        Dim showSortIndicator As Boolean = False

        ' The sort indicator is shown only when the inside width exceeds 40 and the header is
        ' sorted. For X 0 and width 60, the indicator gets X 50 and width 9, and the text area
        ' shrinks to width 50.
        If rect.Width > 40 Then
            Select Case Me.Header.SortIndicator
                Case SortIndicator.Ascending, SortIndicator.Descending
                    showSortIndicator = True
                    innerRect = rect
                    innerRect.X = rect.Right - 10
                    innerRect.Width = 9
                    rect.Width = innerRect.Left - rect.Left

            End Select
        End If

        ' Leaves one pixel of padding on the left and right of the content.
        rect.Inflate(-1, 0)

        ' Retrieve the image scaled to the target height keeping the aspect ratio.
        '
        Dim image As Image = Nothing
        Dim imageSize As Size = Size.Empty

        Me.GroupByBox.GetButtonImage(appearance, rect.Height, image, imageSize)

        If Not image Is Nothing Then
            If imageElem Is Nothing Then
                imageElem = New ImageUIElement(Me, image)
            Else
                imageElem.Image = image
            End If

            imageElem.Scaled = True

            ' Dont center the image if it doesn't fit.
            ' 
            ' Adjust it so it fits in case it is closer to the top or bottom.
            '
            If rect.Width > 2 AndAlso imageSize.Width > rect.Width - 2 Then
                ' Clamps a wide image to the available width; for example, rect width 20 and image
                ' width 25 give 18.
                imageSize.Width = rect.Width - 2
            End If

            Dim imageRect As Rectangle = rect
            imageRect.Width = imageSize.Width
            imageRect.Height = imageSize.Height

            DrawUtility.AdjustHAlign(appearance.ImageHAlign, imageRect, rect)
            DrawUtility.AdjustVAlign(appearance.ImageVAlign, imageRect, rect)

            ' Moves an image that touches the top or bottom edge one pixel inward.
            If imageRect.Top = rect.Top Then
                imageRect.Y += 1
            ElseIf imageRect.Bottom = rect.Bottom Then
                imageRect.Y -= 1
            End If

            ' A right-aligned image takes width from the right end of the text area. A centred
            ' image leaves the text area unchanged. Any other alignment moves the text past the
            ' image: a 16-wide image with rect X 1 and width 50 gives text X 18 and width 33.
            Select Case appearance.ImageHAlign
                Case HAlign.Right
                    imageRect.X -= 1
                    rect.Width -= imageRect.Width + 1
                Case HAlign.Center
                Case Else
                    imageRect.X += 1
                    rect.Width -= imageRect.Width + 1
                    rect.X += imageRect.Width + 1
            End Select

            imageElem.Rect = imageRect
            Me.ChildElements.Add(imageElem)
        End If

        Dim headerLines As Integer
        If Not Me.Header.IsGroup Then
            headerLines = Me.Header.Band.ColHeaderLines
        Else
            headerLines = Me.Header.Band.GroupHeaderLines
        End If

        Dim textRect As Rectangle = rect

        If Not Me.Header Is Nothing Then

            If Not Me.Header.Band Is Nothing AndAlso Me.Header.Band.ColHeaderLines > 0 Then
                Dim iHeaderLines As Integer = Me.Header.Band.ColHeaderLines
            End If

            textRect.Intersect(rect)
        End If

        Dim oldHeight As Integer = rect.Height
        Dim textHeight As Integer = textRect.Height

        Select Case appearance.TextVAlign
            Case VAlign.Bottom
                rect.Height = textHeight
                rect.Y = rect.Bottom - textHeight
            Case VAlign.Top
                rect.Height = textHeight
            Case Else
                rect.Y += (oldHeight - textHeight) \ 2
                rect.Height = rect.Top + textHeight - rect.Y
        End Select

        ' The sort indicator takes the text rect's final vertical span, so the two line up.
        innerRect.Y = rect.Top
        innerRect.Height = rect.Height

        If showSortIndicator Then
            innerRect.Height -= 1

            If sortIndElem Is Nothing Then
                ' A reused indicator is updated with SetAscending instead of being recreated, so
                ' it follows sort direction changes.
                sortIndElem = New SortIndicatorUIElement(Me, Me.Header.SortIndicator = SortIndicator.Ascending)
            Else
                sortIndElem.SetAscending(Me.Header.SortIndicator = SortIndicator.Ascending)
            End If

            sortIndElem.Rect = innerRect
            Me.ChildElements.Add(sortIndElem)
        End If

        textElem.Rect = rect
        ' The caption is set on every pass, so a changed caption shows after the next layout.
        textElem.Text = Me.m_buttonDef.Caption
        Me.ChildElements.Add(textElem)

    End Sub

    ''' <summary>
    ''' If capture is lost during a drag, the grid's drag is ended with True, while a normal mouse
    ''' up passes False; if no drag is active, the base handling runs.
    ''' </summary>
    Protected Overrides Sub OnCaptureAborted()
        ' Call the OnDragEnd method
        '
        Dim grid As UltraGrid = Nothing

        m_mouseMovePending = False

        ' The grid is only reached through the header's band layout; when that grid is not an
        ' UltraGrid, TryCast gives Nothing and the base path runs.
        If Not Me.Header Is Nothing AndAlso Not Me.Header.Band.Layout Is Nothing Then grid = TryCast(Me.Header.Band.Layout.Grid, UltraGrid)

        If m_draggingInProgress AndAlso Not grid Is Nothing Then
            m_draggingInProgress = False
            CType(grid, ISelectionManager).OnDragEnd(True)
        Else
            MyBase.OnCaptureAborted()
        End If

    End Sub

    Protected Overrides ReadOnly Property WantsMouseHoverNotification() As Boolean
        Get
            ' Returning True opts into hover notifications, so OnMouseHover runs.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Shows a fixed localised tooltip string rather than the caption; a null caption only stops
    ''' the tooltip from showing.
    ''' </summary>
    Protected Overrides Sub OnMouseHover()

        Dim grid As UltraGrid = TryCast(Me.GroupByBox.Layout.Grid, UltraGrid)

        If grid Is Nothing Then Return

        Dim caption As String = Me.m_buttonDef.Caption

        If Not caption Is Nothing Then
            Dim tooltipTool As ToolTip = grid.TooltipTool

            If Not tooltipTool Is Nothing Then
                tooltipTool.SetMargin(1, 1, 1, 1)
                tooltipTool.ToolTipText = Infragistics.Shared.StringResources.GetString("GroupByButtonToolTip")
                tooltipTool.Show()
            End If
        End If

    End Sub

    ''' <summary>
    ''' While a drag is active, each move may scroll the grid horizontally through ISelectionManager
    ''' and is passed to the grid's DragEffect, skipping the base handler. Otherwise a pending move
    ''' farther than 4 pixels from the mouse-down point tries to start a header drag.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Check if we should start the drag operation
        '
        Dim mousePosition As New Point(e.X, e.Y)

        Dim grid As UltraGrid = Nothing

        If Not Me.Header Is Nothing AndAlso Not Me.Header.Band.Layout Is Nothing Then grid = TryCast(Me.Header.Band.Layout.Grid, UltraGrid)

        If Not grid Is Nothing AndAlso Me.m_draggingInProgress Then
            ' Use the grid's drag scrolling if available
            '
            Dim ism As ISelectionManager = grid
            If Not ism Is Nothing Then
                Dim scrollAmount As Integer = 200

                If ism.DoesDragNeedScrollHorizontal(mousePosition, scrollAmount) Then
                    ism.DoDragScrollHorizontal(scrollAmount)
                End If
            End If

            grid.DragEffect.OnDrag(mousePosition)
            Exit Sub
        End If

        If Me.m_mouseMovePending Then
            Dim deltaX As Integer = mousePosition.X - Me.m_mouseDownLoc.X
            Dim deltaY As Integer = mousePosition.Y - Me.m_mouseDownLoc.Y

            ' Uses straight-line distance: a move of 3 and 3 gives about 4.24 and passes the
            ' threshold, while 2 and 3 gives about 3.61 and does not.
            Dim delta As Double = System.Math.Sqrt((deltaX * deltaX) + _
                (deltaY * deltaY))

            If delta > 4.0 Then
                Dim action As HeaderClickAction = Me.Header.Band.HeaderClickActionResolved

                If Not grid Is Nothing Then
                    Dim dragStarted As Boolean = False

                    ' Only a ColumnHeader can start a drag here; any other header falls through to
                    ' the base handler.
                    If TypeOf Me.Header Is ColumnHeader Then
                        Dim colHeader As ColumnHeader = CType(Me.Header, ColumnHeader)
                        dragStarted = colHeader.TryStartDrag(True)
                    End If

                    If dragStarted Then
                        grid.DragEffect.OnDrag(mousePosition)
                        m_mouseMovePending = False
                        m_draggingInProgress = True
                        Exit Sub
                    End If
                End If

            End If
        End If

        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Ends an active drag with False and returns True so the release is not also treated as a
    ''' click. Otherwise a left click on a column button toggles its sort before the base handler
    ''' runs.
    ''' </summary>
    Protected Overrides Function OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        ' If while dragging call OnDragEnd on the grid
        '
        Dim grid As UltraGrid = Nothing

        Me.m_mouseMovePending = False
        If Not Me.Header Is Nothing AndAlso _
            Not Me.Header.Band.Layout Is Nothing Then

            grid = TryCast(Me.Header.Band.Layout.Grid, UltraGrid)
        End If

        If Me.m_draggingInProgress AndAlso Not grid Is Nothing Then
            Me.m_draggingInProgress = False
            CType(grid, ISelectionManager).OnDragEnd(False)

            ' The drag and drop has processed the mouse down and up,
            ' so just return true here.
            '
            Return True
        End If

        ' A left click on a column button toggles the sort indicator.
        '
        If Not Me.m_buttonDef.Column Is Nothing AndAlso System.Windows.Forms.MouseButtons.Left = e.Button Then
            Dim column As UltraGridColumn = Me.m_buttonDef.Column
            column.ToggleSortIndicator()
        End If

        Return MyBase.OnMouseUp(e)
    End Function

    ''' <summary>
    ''' Hides the tooltip shown on hover, checking HasTooltipTool before reading TooltipTool.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave()
        MyBase.OnMouseLeave()

        Dim grid As UltraGrid = TryCast(Me.GroupByBox.Layout.Grid, UltraGrid)

        If grid Is Nothing Then Return

        If grid.HasTooltipTool Then
            Dim tooltipTool As ToolTip = grid.TooltipTool

            If Not tooltipTool Is Nothing Then
                tooltipTool.Hide()
            End If
        End If
    End Sub

End Class

#End Region ' GroupByButtonUIElement
