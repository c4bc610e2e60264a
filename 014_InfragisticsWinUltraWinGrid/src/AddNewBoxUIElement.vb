' Lays out the add-new box: an optional prompt text on the left followed by one add-row button per
' visible band, with connector elements linking each button to the one before it. The box is found
' through the parent grid element's layout, and its style decides between a stacked tree layout
' (Full) and a single horizontal row of buttons. Child elements from the previous layout pass are
' kept in a cached list and reused by type before new ones are created. A per-level array of the
' buttons placed so far lets each band position itself relative to its parent level or to a
' sibling at the same level.
#Region "Imports"

Imports Infragistics.Shared
Imports Infragistics.Win

Imports System.Drawing
Imports System.Windows.Forms
#End Region

''' <summary>
''' The add new box UI element.
''' </summary>
''' <seealso cref="AddNewBoxUIElement"/>
''' <seealso cref="UIElement"/>
Public Class AddNewBoxUIElement
    Inherits UIElement

#Region "Private Members"

    ' Provides the prompt text to the text element.
    '
    Private messageProvider As PromptTextProvider

#End Region

#Region "Constructor"

    Friend Sub New(ByVal parent As UIElement)
        MyBase.New(parent)
        Me.messageProvider = New PromptTextProvider(Me)
    End Sub

    Public Sub New(ByVal parent As UIElement, ByVal addNewBox As AddNewBox)
        Me.New(parent)
        Me.SetAddNewBox(addNewBox)
    End Sub

#End Region

#Region "Overrides"

    ' We shouldn't let the AddNewBox draw into a GroupByBox or DataArea, or in another row...
    '
    Protected Overrides Function ContinueDescendantSearch(ByVal type As System.Type, ByVal contexts() As Object) As Boolean
        If GetType(DataAreaUIElement) Is type OrElse GetType(GroupByBoxUIElement) Is type Then
            Return False
        End If

        If Not contexts Is Nothing Then
            For i As Integer = 0 To contexts.Length - 1
                Dim context As Object = contexts(i)

                If Not context Is Nothing Then
                    If TypeOf context Is UltraGridRow OrElse TypeOf context Is UltraGridCell OrElse TypeOf context Is RowScrollRegion OrElse TypeOf context Is ColScrollRegion OrElse TypeOf context Is GroupByBox Then
                        Return False
                    End If
                End If
            Next
        End If

        Return True
    End Function

    Public ReadOnly Property AddNewBox() As AddNewBox
        Get
            Return CType(Me.Parent, UltraGridUIElement).Layout.AddNewBox
        End Get
    End Property


    Friend Sub SetAddNewBox(ByVal box As AddNewBox)
        ' Stored as PrimaryContext so GetContext can return it for AddNewBox and SpecialBoxBase
        ' lookups.
        Me.PrimaryContext = box
    End Sub


    Public Overrides Function GetContext(ByVal type As Type, ByVal checkParentElementContexts As Boolean) As Object
        If GetType(AddNewBox) Is type Then
            Return MyBase.PrimaryContext
        End If

        If GetType(SpecialBoxBase) Is type Then
            Return MyBase.PrimaryContext
        End If

        Return MyBase.GetContext(type, checkParentElementContexts)
    End Function

    Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
        Get
            ' Inset is used both when there is no box and when the box leaves its border style at
            ' Default.
            If Me.AddNewBox Is Nothing OrElse Me.AddNewBox.BorderStyle = UIElementBorderStyle.Default Then
                Return UIElementBorderStyle.Inset
            End If

            Return Me.AddNewBox.BorderStyle
        End Get
    End Property

    Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        Me.AddNewBox.ResolveAppearance(appearance, requestedProps)
    End Sub

    Protected Overrides Sub PositionChildElements()
        ' The old children are kept aside as a pool; clearing the collection lets the layout add
        ' elements back in order, reusing pooled ones by type through ExtractExistingElement.
        Dim cachedChildElements As UIElementsCollection = Me.ChildElements

        Me.childElementsCollection = Nothing

        Dim box As AddNewBox = Me.AddNewBox

        If Not box Is Nothing Then

            Dim elementRect As Rectangle = Me.RectInsideBorders

            Dim promptSize As Size = box.PromptSize

            ' The width of this sample caption is the minimum button width; wider captions widen
            ' the button at the width step below.
            Dim buttonSize As New Size(Me.AddNewBox.GetButtonWidth("WWWWy"), box.ButtonHeight)

            Dim addNewBoxPadding As Integer = Me.AddNewBox.Layout.GetBorderThickness(Me.AddNewBox.ButtonStyleResolved)

            ' Button height plus 3 plus the border on both sides, e.g. height 20 with padding 2
            ' gives 20 + 3 + 4 = 27.
            Dim addNewBoxPaddedHeight As Integer = buttonSize.Height + 3 + 2 * addNewBoxPadding

            Dim availableRect As Rectangle = Me.ClipRectChildren

            If promptSize.Height > 0 AndAlso promptSize.Width > 0 Then
                Dim gridStringRect As New Rectangle(0, 0, 0, 0)

                gridStringRect.X = availableRect.Left + 4

                If Me.AddNewBox IsNot Nothing AndAlso Me.AddNewBox.Style = AddNewBoxStyle.Full Then
                    gridStringRect.Y = availableRect.Top + 4
                Else
                    gridStringRect.Y = availableRect.Top + 2
                End If

                gridStringRect.Width = promptSize.Width + 2
                gridStringRect.Height = promptSize.Height + 2

                ' Shifts the prompt down so its bottom lines up with the padded button height,
                ' e.g. padded height 27 and prompt height 15 move it down 12 pixels.
                If addNewBoxPaddedHeight > promptSize.Height Then
                    gridStringRect.Offset(0, addNewBoxPaddedHeight - promptSize.Height)
                End If

                Dim stringElement As DependentTextUIElement = DirectCast(UIElement.ExtractExistingElement(cachedChildElements, GetType(DependentTextUIElement), True), DependentTextUIElement)

                If stringElement Is Nothing Then
                    stringElement = New DependentTextUIElement(Me, Me.messageProvider)
                End If

                Me.messageProvider.Text = Me.AddNewBox.Prompt

                stringElement.Rect = gridStringRect

                Me.ChildElements.Add(stringElement)

                ' Buttons start 4 pixels to the right of the prompt.
                availableRect.X = gridStringRect.Right + 4
            End If

            If Not Me.AddNewBox.Layout.Bands Is Nothing Then

                Dim prevButtonRect As Rectangle = availableRect

                Dim lastButtonUsed As Rectangle = New Rectangle(0, 0, 0, 0)

                Dim connectorRect As Rectangle = New Rectangle(0, 0, 0, 0)

                Dim lastBand As UltraGridBand = Nothing

                ' Holds the last button placed at each hierarchical level; a band's parent button
                ' is read from the slot one level up.
                Dim UIElements As UIElement() = New UIElement((Me.AddNewBox.Layout.MaxBandDepthEnforced) - 1) {}
                Dim lastLevelUsed As Integer = 0

                If Me.AddNewBox IsNot Nothing AndAlso Me.AddNewBox.Style = AddNewBoxStyle.Full Then
                    ' The first button row starts at least a fixed margin down, or lower when the
                    ' prompt is taller than a padded button.
                    prevButtonRect.Offset(0, Math.Max(Infragistics.Win.UltraWinGrid.AddNewBox.ButtonOuterMargin, promptSize.Height - addNewBoxPaddedHeight))
                Else
                    prevButtonRect.Offset(0, Math.Max(Infragistics.Win.UltraWinGrid.AddNewBox.ButtonFocusInset, promptSize.Height - addNewBoxPaddedHeight))
                End If

                For i As Integer = 0 To (Me.AddNewBox.Layout.Bands.Count) - 1
                    Dim band As UltraGridBand = Me.AddNewBox.Layout.Bands(i)
                    If Not band.HiddenResolved Then
                        ' Set the bounds for the new button.
                        '
                        Dim buttonWidth As Integer

                        Dim addButtonCaption As String = band.AddButtonCaptionResolved

                        If addButtonCaption.Length > 0 Then
                            buttonWidth = Me.AddNewBox.GetButtonWidth(addButtonCaption)
                        Else
                            buttonWidth = buttonSize.Width
                        End If

                        ' Pad the button width with 8 pixels and the border thickness on each side
                        '
                        prevButtonRect.Width = Math.Max(buttonWidth, buttonSize.Width) + 8 + 2 * addNewBoxPadding
                        prevButtonRect.Height = addNewBoxPaddedHeight

                        lastLevelUsed = band.HierarchicalLevel

                        If Not lastBand Is Nothing Then

                            Dim prevButtonBounds As Rectangle

                            ' With no button recorded at the parent level, this band is skipped
                            ' entirely: no connector and no button, and lastBand keeps its old
                            ' value.
                            If UIElements(lastLevelUsed - 1) Is Nothing Then
                                Continue For
                            End If

                            prevButtonBounds = UIElements(lastLevelUsed - 1).Rect

                            ' A sibling of the previous band: in Full style it is stacked below
                            ' the previous button at the left edge of this level's last button;
                            ' otherwise it moves right past the previous button.
                            If lastBand.ParentBand Is band.ParentBand Then
                                Dim currentLevelRect As Rectangle = UIElements(lastLevelUsed).Rect

                                ' Offset this button next to the last one
                                '
                                If Me.AddNewBox IsNot Nothing AndAlso Me.AddNewBox.Style = AddNewBoxStyle.Full Then
                                    prevButtonRect.Offset(currentLevelRect.Left - prevButtonRect.Left, lastButtonUsed.Bottom + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonGapSize - prevButtonRect.Top)
                                Else
                                    prevButtonRect.Offset(lastButtonUsed.Width + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonMinHeight, 0)
                                End If

                            ElseIf lastLevelUsed < lastBand.HierarchicalLevel Then

                                ' The previous one was nested deeper, so go back to this level
                                '
                                Dim prevButtonBoundsNest As Rectangle = UIElements(lastLevelUsed).Rect
                                If Me.AddNewBox IsNot Nothing AndAlso Me.AddNewBox.Style = AddNewBoxStyle.Full Then
                                    prevButtonRect.Offset(prevButtonBoundsNest.Left - prevButtonRect.Left, lastButtonUsed.Bottom + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonGapSize - prevButtonRect.Top)
                                Else
                                    prevButtonRect.Offset(lastButtonUsed.Width + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonMinHeight, 0)
                                End If

                            Else
                                ' Next one is a child so add Margins to offsets
                                '
                                If Me.AddNewBox IsNot Nothing AndAlso Me.AddNewBox.Style = AddNewBoxStyle.Full Then
                                    ' A child band: in Full style it is indented right of the
                                    ' previous button and dropped by the outer margin.
                                    prevButtonRect.Offset(lastButtonUsed.Width + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonMinWidth, Infragistics.Win.UltraWinGrid.AddNewBox.ButtonOuterMargin)
                                Else
                                    prevButtonRect.Offset(lastButtonUsed.Width + Infragistics.Win.UltraWinGrid.AddNewBox.ButtonMinHeight, 0)
                                End If
                            End If

                            ' Now calculate the dimensions of the connector line
                            If Me.AddNewBox IsNot Nothing AndAlso Me.AddNewBox.Style = AddNewBoxStyle.Full Then
                                ' In Full style the connector spans from just inside the parent
                                ' button's right edge, below it, across to the new button's left
                                ' and down to near its bottom edge.
                                connectorRect.Y = prevButtonBounds.Bottom
                                connectorRect.X = prevButtonBounds.Right - Infragistics.Win.UltraWinGrid.AddNewBox.ButtonInnerMargin
                                connectorRect.Width = prevButtonRect.Left - connectorRect.Left
                                connectorRect.Height = (prevButtonRect.Bottom - Infragistics.Win.UltraWinGrid.AddNewBox.ButtonBorderWidth) - connectorRect.Top
                            Else
                                ' In the compact style the connector is a one-pixel horizontal
                                ' line at the button's vertical middle, filling the gap after the
                                ' previously placed button.
                                connectorRect.Y = (prevButtonRect.Top + (prevButtonRect.Height \ 2)) - 1
                                connectorRect.X = lastButtonUsed.Right
                                connectorRect.Width = prevButtonRect.Left - connectorRect.Left
                                connectorRect.Height = 1
                            End If

                            Dim connector As ButtonConnectorUIElement = DirectCast(UIElement.ExtractExistingElement(cachedChildElements, GetType(ButtonConnectorUIElement), True), ButtonConnectorUIElement)

                            If connector Is Nothing Then
                                connector = New ButtonConnectorUIElement(Me)
                            End If

                            connector.Rect = connectorRect

                            ' An element that straddles the box's right edge is trimmed to end
                            ' there; one lying wholly to the right keeps its full rectangle.
                            If connectorRect.Right > elementRect.Right AndAlso connectorRect.Left < elementRect.Right Then
                                Dim newrect As Rectangle = connectorRect
                                newrect.Width = elementRect.Right - connectorRect.Left
                                connector.Rect = newrect
                            End If

                            Me.ChildElements.Add(connector)
                        End If

                        ' Get the next button from the pool or create one if one is not available
                        '
                        Dim addNewRowButton As AddNewRowButtonUIElement = DirectCast(UIElement.ExtractExistingElement(cachedChildElements, GetType(AddNewRowButtonUIElement), True), AddNewRowButtonUIElement)

                        If addNewRowButton Is Nothing Then
                            addNewRowButton = New AddNewRowButtonUIElement(Me, band)
                        Else
                            ' A pooled button is pointed at the current band, since it may have
                            ' been laid out for a different band before.
                            addNewRowButton.SetBand(band)
                        End If

                        addNewRowButton.Rect = prevButtonRect

                        If prevButtonRect.Right > elementRect.Right AndAlso prevButtonRect.Left < elementRect.Right Then
                            Dim newclipedRect As Rectangle = prevButtonRect
                            newclipedRect.Width = elementRect.Right - prevButtonRect.Left
                            addNewRowButton.Rect = newclipedRect
                        End If

                        addNewRowButton.Text = band.AddButtonCaptionResolved

                        Me.ChildElements.Add(addNewRowButton)

                        ' Overwrites this level's slot so later siblings and children position
                        ' themselves against the newest button at this level.
                        UIElements.SetValue(addNewRowButton, lastLevelUsed)

                        'Track the last band used
                        lastBand = band

                        'Track the last button position used
                        lastButtonUsed = prevButtonRect

                    End If
                Next
            End If
        End If
    End Sub

#End Region

End Class
