#Region "Using directives"

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

#End Region

#Region "CardCaptionUIElement class"

''' <summary>
''' Base class for card element determining the appearance of a card caption
''' </summary>
Public Class CardCaptionUIElement
	Inherits UIElement


	''' <summary>
	''' Conctructor for <see cref="CardCaptionUIElement"/>
	''' </summary>
	''' <param name="parent">Parent of this new card caption element</param>
	Public Sub New(ByVal parent As UIElement)
		' The row is found through ancestor elements, so it is Nothing until this element sits
		' under a RowUIElement.
		MyBase.New(parent)
	End Sub

#Region "InitAppearance"

	''' <summary>
	'''	Resolves the properties.
	''' </summary>
	''' <param name="appearance">Passed by reference structure that contains the <b>Appearance</b> </param>
	''' <param name="requestedProps">Flags passed in indicating what properties are being requested.</param>
	Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
		' BR21746
		' Set the ForeColor of the caption on a compressed card when themes are used.
		' 
		' BR16323
		' Clear the ForeColor flag once it is set here so that it is not resolved again.
		' 
		If (AppearancePropFlags.ForeColor And requestedProps) <> 0 AndAlso Not Me.Row Is Nothing Then
			If Me.Row.IsCardStyleCompressed _
				AndAlso Me.Row.Layout.ThemesBeingUsed Then

				' Hover is read from the live cursor position rather than tracked from mouse
				' events, so the colour is right whenever the appearance is resolved.
				Dim isMouseOver As Boolean = False
				Dim pt As Point = System.Windows.Forms.Control.MousePosition
				Dim grid As UltraGridBase = Me.Row.Layout.Grid

				Dim clientPoint As Point
				If Nothing IsNot grid Then
					' MousePosition is in screen coordinates and Rect is in grid client
					' coordinates, so the point is converted before the hit test. With no grid
					' the caption is treated as not hovered.
					clientPoint = grid.PointToClient(pt)
					If Me.Rect.Contains(clientPoint) Then
						isMouseOver = True
					End If
				End If

				' There are four themed colours: selected or not, each with a hovered variant.
				If False = Me.Row.Selected Then
					If False = isMouseOver Then
						appearance.ForeColor = XPThemes.Explorer.GroupHeaderColor
					Else
						appearance.ForeColor = XPThemes.Explorer.ActiveGroupHeaderColor
					End If
				Else
					If False = isMouseOver Then
						appearance.ForeColor = XPThemes.Explorer.SpecialGroupHeaderColor
					Else
						appearance.ForeColor = XPThemes.Explorer.ActiveSpecialGroupHeaderColor
					End If
				End If

				' requestedProps is ByRef, so the caller also sees ForeColor as already
				' resolved. When the themed colour is not applied, ForeColor is still resolved
				' through the band below.
				requestedProps = requestedProps And Not AppearancePropFlags.ForeColor
			End If
		End If

		' The band is asked up to three times with the same request. Each extra pass switches
		' one flag on and resets it afterwards, so the flag does not carry into the later
		' passes.
		Dim resolutionOrder As AppearanceMergeRequest = New AppearanceMergeRequest( _
			Me.GetType(), requestedProps)

		resolutionOrder.ResolveFlag6 = True

		If Me.Row.IsActiveRow Then
			' Resolve the active row appearance through the band.
			resolutionOrder.ResolveFlag3 = True
			Me.Row.Band.InitAppearanceHelper(appearance, resolutionOrder)
			resolutionOrder.ResolveFlag3 = False
		End If


		' Support for selected appearance
		If Me.Row.Selected Then
			' Resolve the selected appearance through the band.
			resolutionOrder.ResolveFlag2 = True
			Me.Row.Band.InitAppearanceHelper(appearance, resolutionOrder)
			resolutionOrder.ResolveFlag2 = False
		End If

		Me.Row.Band.InitAppearanceHelper(appearance, resolutionOrder)
	End Sub

#End Region
	''' <summary>
	''' A double-click on the caption of a compressed card toggles the card and skips base
	''' handling. Double-clicks on an expanded card, or on the adjustable area, go to the base.
	''' </summary>
	Protected Overrides Sub OnDoubleClick(ByVal adjustableArea As Boolean)
		If Not adjustableArea AndAlso _
			Nothing IsNot Me.Row AndAlso _
			Me.Row.IsCardStyleCompressed Then

			Me.Row.ToggleCardCompressed()

			Return
		End If

		MyBase.OnDoubleClick(adjustableArea)
	End Sub

	''' <summary>
	''' Only a compressed, themed caption changes colour on hover, so only then do the children
	''' need redrawing.
	''' </summary>
	Protected Overrides Sub OnMouseEnter()
		If Me.Row.IsCardStyleCompressed _
			AndAlso Me.Row.Layout.ThemesBeingUsed Then

			Me.DirtyChildElements()
		End If
	End Sub

	Protected Overrides Sub OnMouseLeave()
		If Me.Row.IsCardStyleCompressed _
			AndAlso Me.Row.Layout.ThemesBeingUsed Then

			Me.DirtyChildElements()
		End If
	End Sub

	Protected Overrides Function DrawTheme(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean

		' Only compressed cards get a themed caption background. Otherwise False is returned
		' and nothing themed is drawn here.
		If Me.Row.IsCardStyleCompressed Then

			Dim result As Boolean = XPThemes.Explorer.DrawBackground( _
				If(Nothing IsNot Me.Row AndAlso Me.Row.Selected, ThemedExplorer.BackgroundType.ActiveSelected, ThemedExplorer.BackgroundType.ActiveSelectedNoFocus), _
					drawParams, _
					Me.Rect, _
					Me.ClipRect)

			Return result
		Else
			Return False
		End If
	End Function
	Protected Overrides Sub PositionChildElements()
		' Get our rect
		'
		Dim rectThis As Rectangle = Me.RectInsideBorders

		' Get our children control elements
		'
		Dim oldChildElements As UIElementsCollection = Me.ChildElements

		' The old children are kept in oldChildElements so that elements can be reused.
		' Clearing the collection makes ChildElements start empty for this layout pass.
		childElementsCollection = Nothing

		Dim expansionUIElement As CardExpansionUIElement
		Dim rectControlElement As Rectangle
		Dim rowExpansionRectControlElement As Rectangle

		If Me.Row.IsCardStyleCompressed Then
			expansionUIElement = DirectCast(UIElement.ExtractExistingElement(oldChildElements, GetType(CardExpansionUIElement), True), CardExpansionUIElement)

			If expansionUIElement Is Nothing Then
				expansionUIElement = New CardExpansionUIElement(Me)
			End If

			rectControlElement = rectThis
			' Now calculate the rect, shrinking rectThis as we go.
			'
			Dim constraint As Size = Me.Row.Band.ResolvedRowExpansionSize()
			' The expansion button takes the resolved width at the right edge, and the caption
			' text loses that width. Example: right edge 200 and width 16 give X 184. A
			' caption 20 high with a button height of 12 is centred at Y + 4.
			rowExpansionRectControlElement = rectControlElement
			rowExpansionRectControlElement.Width = constraint.Width

			rowExpansionRectControlElement.X = rectControlElement.Right - rowExpansionRectControlElement.Width

			rectThis.Width -= rowExpansionRectControlElement.Width

			If rowExpansionRectControlElement.Height > constraint.Height Then
				rowExpansionRectControlElement.Y += (rowExpansionRectControlElement.Height - constraint.Height) \ 2

				rowExpansionRectControlElement.Height = constraint.Height
			End If

			expansionUIElement.Rect = rowExpansionRectControlElement

			Me.ChildElements.Add(expansionUIElement)
		End If

		' First, if the caption has an image, add the imageUIElement for it
		'
		Dim appearance As AppearanceData = New AppearanceData
		' Only image properties are requested, so the themed ForeColor branch and its mouse
		' hit test are not run here.
		Dim appearanceFlags As AppearancePropFlags = AppearancePropFlags.Image Or AppearancePropFlags.ImageHAlign Or AppearancePropFlags.ImageVAlign

		Me.InitAppearance(appearance, appearanceFlags)

		If Not appearance.Image Is Nothing Then
			Dim cardImage As Image = appearance.GetImage(CType(Me.Control, UltraGridBase).ImageList)

			' If the appearance does not yield an image, no image element is added and the
			' text keeps the full width.
			If Not cardImage Is Nothing Then
				Dim imageElement As ImageUIElement = DirectCast(UIElement.ExtractExistingElement(oldChildElements, GetType(ImageUIElement), True), ImageUIElement)

				If imageElement Is Nothing Then
					imageElement = New ImageUIElement(Me, cardImage)
				Else
					imageElement.Image = cardImage
				End If

				imageElement.Scaled = True

				' check for a valid image size - this shouldn't be an issue
				' considering the previous checks, but there was some report
				' of the grid dieing in this are, so...
				'
				Dim imageSize As Size = cardImage.Size

				' The image is scaled to leave one pixel above and below, keeping its aspect
				' ratio. Example: a 32x16 image in an inner height of 10 becomes 16x8. Without
				' the greater-than-2 guards the target size could be zero or negative.
				If Me.RectInsideBorders.Height > 2 Then
					If imageSize.Height > Me.RectInsideBorders.Height - 2 Then
						imageSize.Width = CInt(Fix(imageSize.Width * ((Me.RectInsideBorders.Height - 2) / imageSize.Height)))
						imageSize.Height = Me.RectInsideBorders.Height - 2
					End If
				End If
				' Clamping the width does not change the height, so a very narrow caption can
				' distort the image.
				If Me.RectInsideBorders.Width > 2 Then
					If imageSize.Width > Me.RectInsideBorders.Width - 2 Then
						imageSize.Width = Me.RectInsideBorders.Width - 2
					End If
				End If

				Dim imageRectControlElement As Rectangle = Me.RectInsideBorders
				imageRectControlElement.Width = imageSize.Width
				imageRectControlElement.Height = imageSize.Height

				DrawUtility.AdjustHAlign(appearance.ImageHAlign, imageRectControlElement, Me.RectInsideBorders)

				'  Adjust the image element's rect accordingly.
				'
				DrawUtility.AdjustVAlign(appearance.ImageVAlign, imageRectControlElement, Me.RectInsideBorders)

				' After alignment, an image touching the top or bottom edge is moved one pixel
				' inward.
				If imageRectControlElement.Top = Me.RectInsideBorders.Top Then
					imageRectControlElement.Y += 1
				ElseIf imageRectControlElement.Bottom = Me.RectInsideBorders.Bottom Then
					imageRectControlElement.Y -= 1
				End If

				imageElement.Rect = imageRectControlElement

				Me.ChildElements.Add(imageElement)

				' now shrink the available text width by the amount used by
				' the image
				'
				Select Case appearance.ImageHAlign

					Case HAlign.Right
						imageRectControlElement.X -= 1
						rectThis.Width -= imageRectControlElement.Width + 1

					Case HAlign.Center

					Case Else
						imageRectControlElement.X += 1

						'  Decrease the width of the header rect by the amount of space used
						'  by the image.
						'
						rectThis.Width -= imageRectControlElement.Width + 1

						' Also, adjust the x location of the text
						'
						rectThis.X += imageRectControlElement.Width + 1
				End Select
			End If
		End If

		' Now add a text element
		'
		Dim textElement As TextUIElement = DirectCast(UIElement.ExtractExistingElement(oldChildElements, GetType(TextUIElement), True), TextUIElement)

		If textElement Is Nothing Then
			textElement = New TextUIElement(Me, Me.Row.CardCaption)
		Else
			' A reused text element may carry old alignment, so it is reset to the defaults
			' along with the caption text.
			textElement.TextHAlign = HAlign.Default
			textElement.TextVAlign = VAlign.Default
			textElement.Text = Me.Row.CardCaption
		End If

		textElement.Rect = rectThis

		Me.ChildElements.Add(textElement)

	End Sub

#Region "Public Instance Properties"

	Friend ReadOnly Property Row() As UltraGridRow
		Get
			Dim rowElement As RowUIElement = TryCast(Me.GetAncestor(GetType(RowUIElement)), RowUIElement)

			If Not rowElement Is Nothing Then
				Return rowElement.Row
			End If

			Return Nothing
		End Get
	End Property

#End Region

End Class

#End Region

#Region "CardExpansionUIElement Class"

''' <summary>
''' UIElement-derived object responsible for displaying 
''' the expand/collapse expanders on under the card captions
''' </summary>
Public Class CardExpansionUIElement
	Inherits Infragistics.Win.ImageUIElementBase

	''' <summary>
	''' Remembers a left press on this element, so a mouse up toggles the card only when the
	''' press started here.
	''' </summary>
	Private pressedButton As MouseButtons = System.Windows.Forms.MouseButtons.None

	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent)
		Me.CenterImage = True
	End Sub

	Friend ReadOnly Property Row() As UltraGridRow
		Get
			Return DirectCast(Me.GetContext(GetType(UltraGridRow), True), UltraGridRow)
		End Get
	End Property

	''' <summary>
	''' Polls the cursor position and converts it from screen to client coordinates. The result
	''' is False when the element has no control.
	''' </summary>
	Private ReadOnly Property IsMouseOver() As Boolean
		Get
			Dim pt As Point = System.Windows.Forms.Control.MousePosition
			Dim ctrl As System.Windows.Forms.Control = Me.Control

			If ctrl IsNot Nothing AndAlso _
				Me.Rect.Contains(ctrl.PointToClient(pt)) Then

				Return True
			End If

			Return False
		End Get
	End Property

#Region "Methods"
	Protected Overrides Sub InitAppearance(ByRef appData As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)

		' The hand cursor applies only to themed grids while hovering. Otherwise the cursor is
		' resolved by the base.
		If (AppearancePropFlags.Cursor And requestedProps) <> 0 Then
			' BR21861
			' If themes are enabled, then show hand cursor for expansion images.
			' 
			Dim useThemes As Boolean = Me.Row IsNot Nothing AndAlso _
				Me.Row.Layout.ThemesBeingUsed

			If useThemes AndAlso Me.IsMouseOver Then
				appData.Cursor = Cursors.Hand
				requestedProps = requestedProps And Not AppearancePropFlags.Cursor
			End If
		End If

		MyBase.InitAppearance(appData, requestedProps)
	End Sub

	''' <summary>
	''' Black pixels become transparent and 0xC0C0C0 gray becomes the resolved ForeColor. This
	''' lets one glyph bitmap follow the appearance colour.
	''' </summary>
	Protected Overrides Function GetImageAttributes(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As System.Drawing.Imaging.ImageAttributes
		Dim attr As ImageAttributes = New ImageAttributes
		attr.ClearColorKey()


		Dim maskcolormap As ColorMap = New ColorMap
		maskcolormap.OldColor = Color.FromArgb(0, 0, 0)  ' black
		maskcolormap.NewColor = Color.Transparent

		Dim mapping(0 To 1) As ColorMap

		mapping(0) = maskcolormap

		Dim foremapcolormap As ColorMap = New ColorMap
		foremapcolormap.OldColor = Color.FromArgb(&HC0, &HC0, &HC0) ' 75% gray
		foremapcolormap.NewColor = drawParams.AppearanceData.ForeColor

		mapping(1) = foremapcolormap

		attr.SetRemapTable(mapping)

		Return attr
	End Function

	''' <summary>
	''' A left press outside the adjustable area claims the event but does not toggle the card
	''' yet.
	''' </summary>
	Protected Overrides Function OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal adjustableArea As Boolean, ByRef captureMouseForElement As UIElement) As Boolean

		If Not adjustableArea AndAlso _
			MouseButtons.Left = e.Button Then

			pressedButton = e.Button

			' BR16707
			' The card is toggled in OnMouseUp.

			Return True
		End If

		Return MyBase.OnMouseDown(e, adjustableArea, captureMouseForElement)
	End Function

	Protected Overrides Function OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
		If MouseButtons.Left = Me.pressedButton Then
			' The press state is cleared before toggling, so a later mouse up without a new
			' press does nothing. When there is no row, the event falls through to the base.
			Me.pressedButton = MouseButtons.None

			' BR16707
			' Toggle here rather than in OnMouseDown. Otherwise if you expand
			' the card via a double-click (2 mouse downs)
			' then the click would get sent to the operation of activating
			' the row and the expansion indicator operation would not be called.
			Dim currentRow As UltraGridRow = Me.Row
			If currentRow IsNot Nothing Then
				currentRow.ToggleCardCompressed()
				Return True
			End If
		End If

		Return MyBase.OnMouseUp(e)
	End Function

	Protected Overrides Function DrawTheme(ByRef drawParams As UIElementDrawParams) As Boolean
		' Compressed cards draw the Collapse button types and expanded cards the Expand types.
		' Selected rows use the Sel variants, and hover draws the Hot state.
		Dim added As Boolean = Me.Row.IsCardCompressed

		Dim selected As Boolean = Me.Row.Selected

		Dim result As Boolean = XPThemes.Explorer.DrawButton(
			If(Not selected,
				If(added,
					ThemedExplorer.ExplorerButtonType.CollapseButton,
					ThemedExplorer.ExplorerButtonType.ExpandButton),
				If(added,
					ThemedExplorer.ExplorerButtonType.CollapseSelButton,
					ThemedExplorer.ExplorerButtonType.ExpandSelButton)),
					If(Me.IsMouseOver,
						ThemedExplorer.ExplorerButtonState.Hot,
						ThemedExplorer.ExplorerButtonState.Normal),
					drawParams,
					Me.Rect,
					Me.ClipRect)

		Return result
	End Function

	Protected Overrides Sub OnMouseEnter()
		' BR21861
		' Redraw when the mouse enters or leaves the expansion image so that 
		' it shows the hot state while the mouse is over the image.
		' 
		Me.DirtyChildElements()
	End Sub

	Protected Overrides Sub OnMouseLeave()
		' BR21861
		' Redraw when the mouse enters or leaves the expansion image so that 
		' it shows the hot state while the mouse is over the image.
		' 
		Me.DirtyChildElements()
	End Sub

#End Region

#Region "Properties"

	Public Overrides Property Image() As System.Drawing.Image
		Get
			Dim currentRow As UltraGridRow = Me.Row
			' A compressed card shows CardExpansionImage; an expanded card shows the inverse
			' image.
			If currentRow.IsCardCompressed Then
				Return currentRow.Layout.CardExpansionImage
			End If

			Return currentRow.Layout.CardExpansionImageInverse
		End Get
		Set(ByVal value As System.Drawing.Image)
			' The image always comes from the layout, so setting it always throws.
			Throw New NotSupportedException(StringResources.GetString("LE_V2_NotSupportedException_305"))
		End Set
	End Property

	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			' BorderStyle is read when drawing, and the enter/leave redraws make the raised
			' border follow the mouse.
			If Me.IsMouseOver Then
				Return UIElementBorderStyle.RaisedSoft
			End If

			Return UIElementBorderStyle.None
		End Get
	End Property

#End Region

End Class

#End Region
