Imports System.Security.Permissions
Imports Infragistics.Shared

#Region "UltraGridUIElement Class"

''' <summary>
''' The main <b>UIElement</b> for the UltraGrid.
''' </summary>
''' <remarks>
''' <p class="body">The main UltraGridUIElement for the UltraGrid. It contains a <see cref="DataAreaUIElement"/> and, depending on the layout, caption, group-by box, add-new box and printed page header and footer elements.</p>
''' </remarks>
Public Class UltraGridUIElement
	Inherits ControlUIElementBase

	Private m_layout As UltraGridLayout
	Private m_captionArea As CaptionAreaUIElement = Nothing
	Private m_dataArea As DataAreaUIElement = Nothing
	Private m_addNewBox As AddNewBoxUIElement = Nothing
	Private m_groupByBox As GroupByBoxUIElement = Nothing
	Private m_pageFooter As PageFooterUIElement = Nothing
	Private m_pageHeader As PageHeaderUIElement = Nothing

	Friend Sub New(ByVal grid As UltraGridBase, ByVal gridLayout As UltraGridLayout, ByVal hookEvents As Boolean)

		MyBase.New(grid.ControlForGridDisplay, CType(grid, IUltraControl), hookEvents)

		Me.m_layout = gridLayout

		' The layout is the primary context, so GetContext lookups from child elements can
		' reach it.
		Me.PrimaryContext = gridLayout

	End Sub

	Friend ReadOnly Property DataAreaElement() As DataAreaUIElement
		Get
			Return Me.m_dataArea
		End Get
	End Property

	Public ReadOnly Property Layout() As UltraGridLayout
		Get
			Return Me.m_layout
		End Get
	End Property

	Public Overrides ReadOnly Property IsPrint() As Boolean
		Get
			Return Me.Layout.IsPrintLayout
		End Get
	End Property

	Protected Overrides Overloads Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)

		' Resolve UltraGridLayout object's Appearance into this appearance object.
		Dim request As New AppearanceMergeRequest(GetType(UltraGridLayout), requestedProps)
		' The layout's appearance is resolved first. The base then sees only the
		' RequestedProps the request still holds afterwards.
		Me.Layout.ResolveLayoutAppearance(appearance, request)

		MyBase.InitAppearance(appearance, request.RequestedProps)

	End Sub


	''' <summary>
	''' Returns the border style used to draw the border on this element.
	''' </summary>
	''' <remarks>
	''' <p class="body">The BorderStyle property specifies the style of the border which should be drawn. This property can only be one of the BorderStyle enumerations.</p>
	''' <seealso cref="UIElement.Draw"/>
	''' <seealso cref="UIElement.BorderSides"/>
	''' </remarks>
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			Return Me.Layout.BorderStyleResolved
		End Get
	End Property

	''' <summary>
	''' Returns the border sides for the element. 
	''' </summary>
	''' <remarks>
	''' <p class="body">Returns each of the four sides on which a border is drawn. A Border3DSide enumeration is used to specify which of the four sides to return. A border may span two borders though. The BorderSide enumeration values can be OR'd (Or) together to return two sides.</p>
	''' <seealso cref="UIElement.Draw"/>
	''' <seealso cref="UIElement.BorderStyle"/>
	''' </remarks>
	Public Overrides ReadOnly Property BorderSides() As System.Windows.Forms.Border3DSide
		Get
			Return CType(Border3DSide.Left Or Border3DSide.Right Or Border3DSide.Top Or Border3DSide.Bottom Or Border3DSide.Middle, Border3DSide)
		End Get
	End Property

	''' <summary>
	''' Returns or sets the <b>Rect</b> of this UIElement. The area enclosed by the rect may be clipped by the bounds of the parent element.
	''' </summary>
	''' <remarks>
	''' <p class="body">
	''' The <see cref="UIElement.Rect">Rect</see> property and its derived properties together set the bounds of the element. The element may be clipped by the bounds of the parent, which is essentially setting the clipping region for drawing purposes.<br></br>Note: any properties derived from the rect, such as Left and Bottom, that are set behave identical to setting the Rect directly. For example if the Left property is set to a given integer value only the Left side of the rect is modified. 
	''' </p>
	'''
	''' <p class="body">The UltraGridUIElement verifies its child elements when the rect is changed.
	''' <seealso cref="UIElement.RectInsideBorders"/>
	''' </p>
	''' </remarks>
	Public Overrides Property Rect() As System.Drawing.Rectangle
		Get
			Return Me.rectValue
		End Get
		Set(ByVal Value As System.Drawing.Rectangle)
			MyBase.Rect = Value

			' Setting the rect re-verifies the children, so a size change lays them out again
			' at once.
			Me.VerifyChildElements(Me.ControlElement, False)
		End Set
	End Property

	Protected Overrides Sub PositionChildElements()
		' Children are rebuilt on every layout pass. Element instances are reused until they
		' are disposed.
		Me.ChildElements.Clear()

		If Me.m_dataArea Is Nothing OrElse Me.m_dataArea.Disposed Then
			Me.m_dataArea = New DataAreaUIElement(Me)
		End If

		Dim remainingRect As Rectangle = Me.RectInsideBorders

		Dim displayGrid As UltraGrid = TryCast(Me.Grid, UltraGrid)
		If displayGrid IsNot Nothing AndAlso displayGrid.IsPrinting Then

			' Header and footer heights come from the page segment of the panel currently
			' being printed.
			Dim pageInfo As PageSegment = displayGrid.PrintManager.GetPageInfo(displayGrid.PrintManager.CurrentPrintingPage.CurrentPanelIndex)
			Dim footerRect As Rectangle = remainingRect
			Dim headerRect As Rectangle = remainingRect
			If pageInfo Is Nothing Then
				footerRect.Height = 0
				headerRect.Height = 0

				' Without page info the header and footer are only as tall as their two
				' borders. A border style with width still adds both elements; a zero-width
				' border leaves both out.
				headerRect.Height += 2 * displayGrid.PrintLayout.GetBorderWidth(Me.BorderStyle)
				footerRect.Height += 2 * displayGrid.PrintLayout.GetBorderWidth(Me.BorderStyle)
			Else
				footerRect.Height = pageInfo.LogicalPageLayoutInfo.PageFooterHeight
				headerRect.Height = pageInfo.LogicalPageLayoutInfo.PageHeaderHeight

				' Factor in the border thickness
				headerRect.Height += 2 * displayGrid.PrintLayout.GetBorderWidth(pageInfo.LogicalPageLayoutInfo.PageHeaderBorderStyle)
				footerRect.Height += 2 * displayGrid.PrintLayout.GetBorderWidth(pageInfo.LogicalPageLayoutInfo.PageFooterBorderStyle)

			End If

			' Fix empty rects so code below doesn't break
			If (footerRect.Height = -1) Then
				footerRect.Height = 0
			End If

			If (headerRect.Height = -1) Then
				headerRect.Height = 0
			End If

			If headerRect.Height > 0 Then
				If Me.m_pageHeader Is Nothing OrElse Me.m_pageHeader.Disposed Then
					Me.m_pageHeader = New PageHeaderUIElement(Me)
				End If

				remainingRect.Height -= headerRect.Height


				remainingRect.Offset(0, CInt(headerRect.Height))
				Me.ChildElements.Add(Me.m_pageHeader)
				Me.m_pageHeader.Rect = headerRect
			End If

			If footerRect.Height > 0 Then
				If Me.m_pageFooter Is Nothing OrElse Me.m_pageFooter.Disposed Then
					Me.m_pageFooter = New PageFooterUIElement(Me)
				End If

				remainingRect.Height -= footerRect.Height

				' The footer rect still starts at the top of the area inside the borders, so
				' it is pushed down past the header and the data area. For example, with Y=0
				' and H=500, a 40 header and a 30 footer: the remaining area becomes Y=40,
				' H=430, and the footer lands at Y=0+40+430=470, ending at 500.
				footerRect.Offset(0, CInt(headerRect.Height + remainingRect.Height))
				Me.ChildElements.Add(Me.m_pageFooter)
				Me.m_pageFooter.Rect = footerRect
			End If

		ElseIf displayGrid IsNot Nothing Then

			Dim headerCaptionRect As Rectangle = remainingRect
			Dim addNewBoxRect As Rectangle = remainingRect

			headerCaptionRect.Height = Me.Layout.CachedCaptionHeight

			' Create an uninitialized caption element
			If Me.m_captionArea Is Nothing OrElse Me.m_captionArea.Disposed Then
				Me.m_captionArea = New CaptionAreaUIElement(Me)
			End If

			If Me.m_addNewBox Is Nothing OrElse Me.m_addNewBox.Disposed Then
				' The add-new box element is created only when it is shown. The later Hidden
				' checks in this pass use the same condition, so m_addNewBox is never Nothing
				' where it is used.
				If Not Me.Layout.AddNewBox.Hidden Then
					Me.m_addNewBox = New AddNewBoxUIElement(Me)
					Me.m_addNewBox.SetAddNewBox(Me.Layout.AddNewBox)
				End If
			End If

			If Me.m_groupByBox Is Nothing OrElse Me.m_groupByBox.Disposed Then
				' The same rule holds for the group-by box, keyed on HiddenResolved.
				If Not Me.Layout.GroupByBox.HiddenResolved Then
					Me.m_groupByBox = New GroupByBoxUIElement(Me)
					Me.m_groupByBox.SetGroupByBox(Me.Layout.GroupByBox)
				End If
			End If

			' make room for the caption element
			If displayGrid.HasCaption Then

				' The caption takes the top of the area; everything placed after it starts
				' below it.
				remainingRect.Height -= headerCaptionRect.Height

				remainingRect.Offset(0, CInt(headerCaptionRect.Height))
			End If

			If Not Me.Layout.GroupByBox.HiddenResolved Then
				Dim groupByRect As Rectangle = remainingRect
				' The group-by box gets at most half of the remaining height. With 300 left
				' and an ideal height of 40 it gets 40; with 60 left it gets 30.
				groupByRect.Height = System.Math.Min(remainingRect.Height \ 2, Me.Layout.GroupByBox.IdealHeight)
				Me.m_groupByBox.Rect = groupByRect
				remainingRect.Y += groupByRect.Height
				remainingRect.Height -= groupByRect.Height
				Me.ChildElements.Add(Me.m_groupByBox)
			End If

			If Not Me.Layout.AddNewBox.Hidden Then
				addNewBoxRect = remainingRect
				addNewBoxRect.Height = Me.m_layout.AddNewBoxMaxHeight
				remainingRect.Height -= addNewBoxRect.Height
				' The add-new box is docked at the bottom. With the remaining area at Y=60,
				' H=400 and a max height of 50, the remaining height drops to 350 and the box
				' sits at Y=410.
				addNewBoxRect.Offset(0, CInt(remainingRect.Height))
			End If

			If displayGrid.HasCaption Then
				If Me.Layout.IsBorderStyleDrawable(Me.Grid.DisplayLayout.BorderStyleHeaderDefault) Then
					If Not Me.Layout.Grid.SupportThemes OrElse Me.Layout.IsPrintLayout Then
						' With themes off or when printing, the caption grows one pixel up and
						' one pixel out on each side, into the border area outside
						' RectInsideBorders.
						headerCaptionRect.Y -= 1
						headerCaptionRect.Height += 1
						headerCaptionRect.X -= 1
						headerCaptionRect.Width += 2
					End If
				End If
				Me.ChildElements.Add(Me.m_captionArea)
				Me.m_captionArea.Rect = headerCaptionRect
			End If

			If Not Me.Layout.AddNewBox.Hidden Then
				Me.ChildElements.Add(Me.m_addNewBox)
				Me.m_addNewBox.Rect = addNewBoxRect
			End If

		End If


		' The data area is always added and takes whatever height is left after the other
		' elements.
		Me.ChildElements.Add(Me.m_dataArea)
		Me.m_dataArea.Rect = remainingRect

	End Sub

	''' <summary>
	''' <b>Grid</b> is a read-only property that navigates to the <b>Grid</b> displaying this element. It will return null, however, if the element is currently not associated with a control.
	''' </summary>
	Public ReadOnly Property Grid() As UltraGridBase
		Get
			Return Me.Layout.Grid
		End Get
	End Property

	Protected Overrides Function OnPreMouseDown(ByRef msgInfo As MouseMessageInfo) As Boolean
		' Only an UltraGrid activates scroll regions or takes focus here; any other grid
		' leaves the message unhandled.
		If Not (TypeOf Me.Grid Is UltraGrid) Then
			Return False
		End If

		'Get the region that was clicked on
		Dim elemClicked As UIElement = Me.ElementFromPoint(New Point(msgInfo.X, msgInfo.Y))

		If Not (elemClicked Is Nothing) Then

			' Active scroll regions change only for clicks on a row/column region intersection
			' or on something inside one.
			If TypeOf elemClicked Is RowColRegionIntersectionUIElement OrElse _
				Not (elemClicked.GetAncestor(GetType(RowColRegionIntersectionUIElement))) Is Nothing Then

				'set the active region to the one clicked on
				Dim scroll_region As RowScrollRegion = CType(elemClicked.GetContext(GetType(RowScrollRegion)), RowScrollRegion)
				Dim cscroll_region As ColScrollRegion = CType(elemClicked.GetContext(GetType(ColScrollRegion)), ColScrollRegion)

				If Not scroll_region Is Nothing Then
					Me.Grid.ActiveRowScrollRegion = scroll_region
				End If

				If Not cscroll_region Is Nothing Then
					Me.Grid.ActiveColScrollRegion = cscroll_region
				End If

			End If

			'If the grid is enabled and no control contained by the grid is focused
			If msgInfo.Buttons <> MouseButtons.Right AndAlso Me.Grid.Enabled AndAlso Not Me.Grid.ContainsFocus Then

				' in the designer don't focus
				If Not Me.Grid.DesignMode Then
					'If the focus is not within the grid, attempt to set it there
					'and return true so the click no longer tries to activate the
					'app as well, because if the grid gets the focus that should
					'be enough
					Try

						' The window permission is asserted only for grid types that share
						' this assembly's public key. Any exception from the assert or from
						' Focus is ignored, and the check below decides the result.
						If DisposableObject.HasSamePublicKey(Me.Grid.GetType()) Then
							Dim windowPermission As New UIPermission(UIPermissionWindow.AllWindows)
							windowPermission.Assert()
						End If

						'Force focus to the control
						Me.Grid.Focus()
					Catch
					End Try
				End If

				' Returns True only when, outside the designer, focus did not end up inside
				' the grid.
				If Not Me.Grid.ContainsFocus AndAlso Not Me.Grid.DesignMode Then
					Return True
				End If
			End If
		End If

		Return False
	End Function

	Public Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal invalidRectangle As System.Drawing.Rectangle, ByVal doubleBuffer As Boolean, ByVal alphaBlendMode As Infragistics.Win.AlphaBlendMode)
		' Scroll state is applied before the base draw, so the children draw at the current
		' scroll positions, columns before rows.
		Me.Layout.ColScrollRegions.ApplyScrollState()
		Me.Layout.RowScrollRegions.ApplyScrollState()

		MyBase.Draw(graphics, invalidRectangle, doubleBuffer, alphaBlendMode)
	End Sub

#Region "Base Class Overrides"

#Region "Key Action Methods"

	Protected Overrides ReadOnly Property KeyActionMappings() As KeyActionMappingsBase
		Get
			Return Me.Grid.GetKeyActionMappings()
		End Get
	End Property

	Protected Overrides ReadOnly Property CurrentState() As Long
		Get
			Return Me.Grid.GetCurrentState()
		End Get
	End Property


	Protected Overrides Function PerformKeyAction(ByVal actionCode As [Enum], ByVal shiftKeyDown As Boolean, ByVal ctlKeyDown As Boolean) As Boolean

		Return Me.Grid.PerformKeyAction(actionCode, shiftKeyDown, ctlKeyDown)

	End Function


#End Region 


	Protected Overrides Overloads Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)


		' Outside print layouts, or with no layout, the base draws the background as usual.
		If Me.Layout Is Nothing OrElse Not Me.Layout.IsPrintLayout Then
			MyBase.DrawImageBackground(drawParams)
			Return
		End If

		'Since we make printlayout transparent, we can't let the 
		'regular imagebackground stretch as wide as the element.
		'Show the imagebackground only within the visible area 
		'of the element. 
		If ImageBackgroundOrigin.WorkArea <> drawParams.AppearanceData.ImageBackgroundOrigin AndAlso _
					ImageBackgroundOrigin.ClientArea <> drawParams.AppearanceData.ImageBackgroundOrigin Then

			' Only the WorkArea and ClientArea origins are limited to the area inside the
			' borders; every other origin is left to the base.
			MyBase.DrawImageBackground(drawParams)
			Return

		End If

		If drawParams.AppearanceData.ImageBackground Is Nothing Then
			Return
		End If


		Dim rectInsideBorder As Rectangle = Me.RectInsideBorders

		'we now have the rect. that is not under the borders
		'must have this otherwise you could potentially draw using old values
		If Not rectInsideBorder.IntersectsWith(drawParams.InvalidRect) Then
			Return
		End If

		Dim drawRect As Rectangle = rectInsideBorder

		Dim newOrigin As New Rectangle(0, 0, 0, 0)

		' Only WorkArea and ClientArea reach this point, and both use the area inside the
		' borders.
		Select Case drawParams.AppearanceData.ImageBackgroundOrigin
			Case ImageBackgroundOrigin.WorkArea
				newOrigin = rectInsideBorder
			Case ImageBackgroundOrigin.ClientArea
				newOrigin = rectInsideBorder
		End Select


		'we need to set the clip region since imagebackground won't
		'honor the invalid rect
		Dim savedClipRegion As System.Drawing.Region = drawParams.Graphics.Clip

		'intersect the clip with the area inside the borders
		Dim cliprect As New System.Drawing.Region(drawRect)
		' The region can be disposed at once. Graphics.Clip returns a copy, so savedClipRegion
		' is owned here and disposed after it is restored.
		drawParams.Graphics.IntersectClip(cliprect)
		cliprect.Dispose()


		'Determine the imagebackground style
		Select Case drawParams.AppearanceData.ImageBackgroundStyle
			Case ImageBackgroundStyle.Tiled
				Dim r As New Rectangle(0, 0, drawParams.AppearanceData.ImageBackground.Width, drawParams.AppearanceData.ImageBackground.Height)
				Dim i As Int32 = newOrigin.Top
				' Tiles start at the top-left of the origin and are drawn at the image's own
				' size. With a 64-pixel-high image, origin top 10 and draw bottom 200, rows
				' are drawn at 10, 74, 138 and 202.
				Do While i < newOrigin.Bottom
					If i > drawRect.Bottom Then
						Exit Do
					End If

					If i + r.Height >= drawRect.Top Then 'This tile row would be visible
						Dim j As Int32 = newOrigin.Left
						Do While j < newOrigin.Right
							If j > drawRect.Right Then
								'If this set of tiles is off the area we want to draw, there's no reason to continue
								Exit Do
							End If

							If j + r.Width >= drawRect.Left Then 'This tile would be visible
								drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, j, i, r.Width, r.Height)
							End If

							j = j + r.Width
						Loop

					End If

					i = i + r.Height
				Loop

			Case ImageBackgroundStyle.Centered
				Dim r As New Rectangle(0, 0, drawParams.AppearanceData.ImageBackground.Width, drawParams.AppearanceData.ImageBackground.Height)
				DrawUtility.AdjustHAlign(HAlign.Center, r, newOrigin)
				DrawUtility.AdjustVAlign(VAlign.Middle, r, newOrigin)

				' A centered image is drawn only if it touches the invalid rect.
				If r.IntersectsWith(drawParams.InvalidRect) Then
					drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, r)
				End If

			Case ImageBackgroundStyle.Stretched
				drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, newOrigin)
			Case Else
				' Stretched and any other style fill the whole area inside the borders.
				drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, newOrigin)

		End Select

		'Reset the cliprect in case other code does further drawing
		If (savedClipRegion IsNot Nothing) Then
			drawParams.Graphics.Clip = savedClipRegion
			savedClipRegion.Dispose()
		End If

	End Sub

#End Region 'Base Class Overrides

End Class

#End Region

<AttributeUsage(System.AttributeTargets.Class)> _
Friend NotInheritable Class ProductLicenseAttribute
	Inherits Infragistics.Shared.UltraLicenseBaseAttribute

	Public Sub New(ByVal componentName As String)
		MyBase.New(componentName)

	End Sub

	''' <summary>
	''' GetLicensedWithProducts hands out this one shared array.
	''' </summary>
	Private Shared licProducts As UltraProductInfoBase() = New UltraProductInfoBase() {New UltraProductInfo("UltraWinGrid", "Infragistics.UltraWinGrid.NET", "3301", New Guid("{9908AACF-EEC4-4D89-951D-8D8DE6339A6C}"), True), New UltraProductInfo("UltraWinSuite", "Infragistics.UltraWinSuite.NET", "8101", New Guid("{45D15D75-8828-4224-B4BB-15C6F3144D34}"), True), New UltraProductInfo("NetAdvantage Suite", "Infragistics.NET.Advantage", "8401", New Guid("{2353EDA0-6995-4113-807F-9EB2D7E31649}"), True)}

	Public Overrides Function GetLicensedWithProducts() As UltraProductInfoBase()
		Return ProductLicenseAttribute.licProducts
	End Function

End Class

''' <summary>
''' Holds a current and an original value. Reverting copies original to current; committing
''' copies current to original.
''' </summary>
Friend Class StateHolder
	Private m_current As Object
	Private m_original As Object
	Friend Sub New()
		Me.ClearState()
	End Sub
	Protected Sub ResetState()
		Me.ClearState()
	End Sub
	Friend Sub ClearState()
		Me.m_current = Nothing
		Me.m_original = Nothing
	End Sub
	Friend Property Current() As Object
		Get
			Return Me.m_current
		End Get
		Set(ByVal Value As Object)
			If Me.m_current Is Nothing Then
				Me.m_current = New Object(0) {}
				Me.m_current = Value
			Else
				Me.m_current = Value
			End If
		End Set
	End Property
	Friend Property Original() As Object
		Get
			Return Me.m_original
		End Get
		Set(ByVal Value As Object)
			If Me.m_original Is Nothing Then
				Me.m_original = New Object(0) {}
				Me.m_original = Value
			Else
				Me.m_original = Value
			End If
		End Set
	End Property
	Friend Sub Assign(ByVal newCurrentValue As Object, ByVal newOriginalValue As Object)
		Me.Current = newCurrentValue
		Me.Original = newOriginalValue
	End Sub
	''' <summary>
	''' Reverting copies the original even when it is Nothing.
	''' </summary>
	Friend Sub RevertToOriginal()
		Dim theOriginalValue As Object = Me.Original
		Me.Current = theOriginalValue
	End Sub
	Friend Sub CommitCurrent()
		' A Nothing current value never overwrites the original.
		If Not (Me.m_current Is Nothing) Then
			Me.Original = Me.m_current
		End If
	End Sub
End Class
