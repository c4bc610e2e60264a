Imports Infragistics.Shared
Imports Infragistics.Win

#Region "PageFooterUIElement"

''' <summary>
''' Page Footer UI element
''' </summary>
Public Class PageFooterUIElement
	Inherits UIElement

	Public Sub New( ByVal parent As UIElement )
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' Specifies the style of the border to be drawn around the object
	''' </summary>
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			' Requires Control to be an UltraGrid with a page currently being printed.
			Return DirectCast(Me.Control, UltraGrid).PrintManager.CurrentPrintingLogicalPageInfo.LogicalPageLayoutInfo.PageFooterBorderStyle
		End Get
	End Property


	''' <summary>
	''' Initializes the appearance.
	''' </summary>
	''' <param name="appearance">
	''' Reference to a struct of type AppearanceData. On entry this struct will have been
	''' initialized with the default (concrete) values of those properties
	''' read from the resolved appearance reference
	''' </param>
	''' <param name="requestedProps">
	''' Flags that specify which properties are being resolved. This will always contain
	''' at least one property and should not be modified.
	''' </param>
	''' <remarks>
	''' <para class="body">The base class implementation of this method will initialize
	''' specific properties of the appearance data as specified in the requestProps
	''' parameter to transparent or 'Control' for standard borders. A derived class may
	''' change the values of any appropriate property in this method. Since the properties
	''' are <b>initialized</b> not <b>merged</b>, to preserve existing values the derived
	''' class must add to the <paramref>requestedProps</paramref> flags of each
	''' property it modifies to indicate that their values are being provided.</para>
	''' </remarks>
	Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
		' If we can get a reference to the grid and the grid's printmanager 
		If Not Me.Grid Is Nothing AndAlso Not Me.Grid.PrintManager Is Nothing Then
			' Grid is Nothing when the parent's grid is not an UltraGrid, so both checks are
			' needed.
			Me.Grid.PrintManager.InitializePageFooterAppearance(appearance, requestedProps)
		End If
	End Sub


	' Reference to the grid.
	'
	Friend ReadOnly Property Grid() As UltraGrid
		Get
			' The parent must be an UltraGridUIElement or the cast throws. Returns Nothing
			' when its Grid is not an UltraGrid.
			Return TryCast(DirectCast(Me.Parent, UltraGridUIElement).Grid, UltraGrid)
		End Get
	End Property

	Protected Overrides Sub PositionChildElements()
		Me.ChildElements.Clear()

		If Me.Grid Is Nothing Then Return

		' Get page footer text from the print manager
		Dim footer As String = Me.Grid.PrintManager.CurrentPrintingLogicalPageInfo.LogicalPageLayoutInfo.PageFooter
		Dim pageNumber As String = Me.Grid.PrintManager.CurrentPrintingPageNumber.ToString()

		If Not footer Is Nothing Then
			Dim rectInner As Rectangle = RectInsideBorders

			' Handle the <#> specifier and replace it with the page number.
			'
			footer = footer.Replace("<#>", pageNumber)

			' Split always returns at least one part, so index 0 exists even for an empty
			' footer. Example: "Page <#>", Tab, Tab, "Draft" on page 3 gives "Page 3", "" and
			' "Draft". Parts after the third are ignored.
			Dim footerParts() As String = footer.Split(New Char() {ControlChars.Tab})
			Dim n As Integer = footerParts.Length
			If Not footerParts Is Nothing Then
				LeftTextElement.Text = footerParts(0)
				LeftTextElement.Rect = rectInner
				' With a single part, TextHAlign is not set here, so the left element keeps
				' whatever alignment it already has.
				If 1 <> n Then
					' With more than one part, align each part to its own side.
					'
					Me._leftTextElement.TextHAlign = HAlign.Left
					CenterTextElement.Text = footerParts(1)
					CenterTextElement.Rect = rectInner
					Me._centerTextElement.TextHAlign = HAlign.Center
					If 3 <= n Then
						RightTextElement.Text = footerParts(2)
						RightTextElement.Rect = rectInner
						Me._rightTextElement.TextHAlign = HAlign.Right
						ChildElements.Add(Me._rightTextElement)
					End If

					ChildElements.Add(Me._centerTextElement)
				End If
				ChildElements.Add(Me._leftTextElement)
			End If
		End If
	End Sub

	' Field holding the text element in the left most area of the page footer
	'
	Private _leftTextElement As TextUIElement = Nothing

	Private ReadOnly Property LeftTextElement() As TextUIElement
		Get 
			If Me._leftTextElement Is Nothing Then
				Me._leftTextElement = New TextUIElement( Me, String.Empty )
			End If
			Return Me._leftTextElement
		End Get
	End Property

	' Field holding the text element in the right most area of the page footer
	'
	Private _rightTextElement As TextUIElement = Nothing

	Private ReadOnly Property RightTextElement() As TextUIElement
		Get
			If Me._rightTextElement Is Nothing Then
				Me._rightTextElement = New TextUIElement( Me, String.Empty )
			End If
			Return Me._rightTextElement
		End Get
	End Property

	' Field holding the text element in the center of the page footer
	'
	Private _centerTextElement As TextUIElement = Nothing

	Private ReadOnly Property CenterTextElement() As TextUIElement
		Get
			If Me._centerTextElement Is Nothing Then
				Me._centerTextElement = New TextUIElement( Me, String.Empty )
			End If
			Return Me._centerTextElement
		End Get
	End Property

	''' <summary>
	''' Draws the image background.
	''' </summary>
	''' <param name="drawParams">Params to be used for drawing.</param>
	Protected Overrides Sub DrawImageBackground( ByRef drawParams As Infragistics.Win.UIElementDrawParams ) 

		If ImageBackgroundOrigin.PrintLayout <> drawParams.AppearanceData.ImageBackgroundOrigin AndAlso _
			ImageBackgroundOrigin.PrintableArea <> drawParams.AppearanceData.ImageBackgroundOrigin Then

			' If not printlayout or printable area then just draw the background in the usual manner.
			' 
			MyBase.DrawImageBackground( drawParams )
			Return
		End If

		If drawParams.AppearanceData.ImageBackground Is Nothing Then
			Return
		End If

		Dim innerRect As Rectangle = Me.RectInsideBorders

		If Not innerRect.IntersectsWith( drawParams.InvalidRect ) Then
			Return
		End If

		' Need to limit the clipping of the background image within the element's rect.
		' Otherwise, the image overflows into the borders.
		'
		Dim origRect As Rectangle = innerRect 

		' Now get the origin rect in which the background image is to be drawn.
		' 
		Dim originRect As New Rectangle(0, 0, 0, 0)

		Dim ancestor As UIElement
		Select Case drawParams.AppearanceData.ImageBackgroundOrigin
			Case ImageBackgroundOrigin.PrintLayout, _
				ImageBackgroundOrigin.PrintableArea

				originRect = innerRect
				ancestor = Me.GetAncestor( GetType( UltraGridUIElement ) )

				If Not ancestor Is Nothing Then
					' The grid element's inner rectangle becomes the origin, so a PrintLayout
					' or PrintableArea image is placed relative to the whole page layout
					' rather than to the footer. Without an UltraGridUIElement ancestor, the
					' footer's own inner rectangle is used.
					originRect = ancestor.RectInsideBorders
				End If

		End Select

		' Save the clip region.
		' 
		Dim saveClip As System.Drawing.Region = drawParams.Graphics.Clip

		Dim newClip As New System.Drawing.Region(origRect)

		drawParams.Graphics.IntersectClip(newClip)

		' Disposed right away, since IntersectClip has already combined it into the Graphics
		' clip.
		newClip.Dispose()

		Select Case drawParams.AppearanceData.ImageBackgroundStyle
			Case ImageBackgroundStyle.Tiled
				Dim imageRect As New Rectangle(0, 0, _
					drawParams.AppearanceData.ImageBackground.Width, _
					drawParams.AppearanceData.ImageBackground.Height)

				' Tiles start at the origin rectangle's corner, not this element's, so the
				' pattern lines up across the whole print layout. Tiles wholly above this
				' element are skipped. Example: origin top 0, image height 50, element top
				' 120: the rows at 0 and 50 end before 120 and are skipped, and the row at 100
				' is drawn.
				Dim r As Integer = originRect.Top

				Do While r < originRect.Bottom

					' Once a tile row starts below this element, nothing more can show through
					' the clip.
					If r > origRect.Bottom Then
						Exit Do
					End If

					' Uses >=, so a tile ending exactly on the top edge is still drawn; the
					' clip hides it.
					If r + imageRect.Height >= origRect.Top Then

						Dim c As Integer = originRect.Left

						Do While c < originRect.Right
							If c > origRect.Right Then
								Exit Do
							End If

							If c + imageRect.Width >= origRect.Left Then
								drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, _
									c, r, imageRect.Width, imageRect.Height)
							End If

							c += imageRect.Width
						Loop

					End If

					r += imageRect.Height
				Loop

			Case ImageBackgroundStyle.Centered

				Dim imageRect As New Rectangle(0, 0, _
					drawParams.AppearanceData.ImageBackground.Width, _
					drawParams.AppearanceData.ImageBackground.Height)

				DrawUtility.AdjustHAlign(HAlign.Center, imageRect, originRect)
				DrawUtility.AdjustVAlign(VAlign.Middle, imageRect, originRect)

				' The invalid area is checked only here. Drawing is still confined to the
				' footer by the clip.
				If (imageRect.IntersectsWith(drawParams.InvalidRect)) Then
					drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, imageRect)
				End If

			Case ImageBackgroundStyle.Stretched

				drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, originRect)

			' Any other style draws stretched, the same as Stretched.
			Case Else
				' stretched.
				'
				drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, originRect)
		End Select

		' Restore the clip.
		If Not saveClip Is Nothing Then
			drawParams.Graphics.Clip = saveClip
			saveClip.Dispose()
		End If
	End Sub

End Class

#End Region ' PageFooterUIElement

#Region "PageHeaderUIElement"

''' <summary>
''' Page header element. Its text, border style and appearance come from the print manager's
''' current logical page.
''' </summary>
Public Class PageHeaderUIElement
	Inherits UIElement

	Public Sub New( ByVal parent As UIElement )
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' Specifies the style of the border to be drawn around the object
	''' </summary>
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			' Goes through Grid, so it needs an UltraGridUIElement parent whose grid is an
			' UltraGrid.
			Return Me.Grid.PrintManager.CurrentPrintingLogicalPageInfo.LogicalPageLayoutInfo.PageHeaderBorderStyle
		End Get
	End Property

	' Reference to the grid.
	'
	Friend ReadOnly Property Grid() As UltraGrid
		Get
			Return TryCast(DirectCast(Me.Parent, UltraGridUIElement).Grid, UltraGrid)
		End Get
	End Property

	''' <summary>
	''' Initializes the appearance.
	''' </summary>
	''' <param name="appearance">
	''' Reference to a struct of type AppearanceData. On entry this struct will have been
	''' initialized with the default (concrete) values of those properties
	''' read from the resolved appearance reference
	''' </param>
	''' <param name="requestedProps">
	''' Flags that specify which properties are being resolved. This will always contain
	''' at least one property and should not be modified.
	''' </param>
	''' <remarks>
	''' <para class="body">The base class implementation of this method will initialize
	''' specific properties of the appearance data as specified in the requestProps
	''' parameter to transparent or 'Control' for standard borders. A derived class may
	''' change the values of any appropriate property in this method. Since the properties
	''' are <b>initialized</b> not <b>merged</b>, to preserve existing values the derived
	''' class must add to the <paramref>requestedProps</paramref> flags of each
	''' property it modifies to indicate that their values are being provided.</para>
	''' </remarks>
	Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
		' If the grid has a printmanager 
		If Not Me.Grid.PrintManager Is Nothing Then
			' Assumes Grid is not Nothing.
			Me.Grid.PrintManager.InitializePageHeaderAppearance(appearance, requestedProps)
		End If
	End Sub


	Protected Overrides Sub PositionChildElements()
		Me.ChildElements.Clear()

		If Me.Grid Is Nothing Then Return

		' Get page header text from the print manager
		Dim header As String = Me.Grid.PrintManager.CurrentPrintingLogicalPageInfo.LogicalPageLayoutInfo.PageHeader
		Dim pageNumber As String = Me.Grid.PrintManager.CurrentPrintingPageNumber.ToString()

		If Not header Is Nothing Then
			Dim rectInner As Rectangle = RectInsideBorders

			' Handle the <#> specifier and replace it with the page number.
			'
			header = header.Replace("<#>", pageNumber)

			' Same splitting as the page footer: at least one part always exists, and parts
			' after the third are ignored.
			Dim headerParts() As String = header.Split(New Char() {ControlChars.Tab})
			Dim n As Integer = headerParts.Length
			If Not headerParts Is Nothing Then
				LeftTextElement.Text = headerParts(0)
				LeftTextElement.Rect = rectInner
				If 1 <> n Then
					' With more than one part, align each part to its own side.
					'
					Me._leftTextElement.TextHAlign = HAlign.Left
					CenterTextElement.Text = headerParts(1)
					CenterTextElement.Rect = rectInner
					Me._centerTextElement.TextHAlign = HAlign.Center
					If 3 <= n Then
						RightTextElement.Text = headerParts(2)
						RightTextElement.Rect = rectInner
						Me._rightTextElement.TextHAlign = HAlign.Right
						Me.ChildElements.Add(Me._rightTextElement)
					End If

					Me.ChildElements.Add(Me._centerTextElement)
				End If
				Me.ChildElements.Add(Me._leftTextElement)
			End If
		End If
	End Sub


	' Field holding the text element in the left most area of the page header
	'
	Private _leftTextElement As TextUIElement = Nothing


	Private ReadOnly Property LeftTextElement() As TextUIElement
		Get 
			If Me._leftTextElement Is Nothing Then
				Me._leftTextElement = New TextUIElement( Me, String.Empty )
			End If
			Return Me._leftTextElement
		End Get
	End Property

	' Field holding the text element in the right most area of the page header
	'
	Private _rightTextElement As TextUIElement = Nothing

	Private ReadOnly Property RightTextElement() As TextUIElement
		Get
			If Me._rightTextElement Is Nothing Then
				Me._rightTextElement = New TextUIElement( Me, String.Empty )
			End If
			Return Me._rightTextElement
		End Get
	End Property

	' Field holding the text element in the center of the page header
	'
	Private _centerTextElement As TextUIElement = Nothing

	Private ReadOnly Property CenterTextElement() As TextUIElement
		Get
			If Me._centerTextElement Is Nothing Then
				Me._centerTextElement = New TextUIElement( Me, String.Empty )
			End If
			Return Me._centerTextElement
		End Get
	End Property

	''' <summary>
	''' Draws the image background.
	''' </summary>
	''' <param name="drawParams">Params to be used for drawing.</param>
	Protected Overrides Sub DrawImageBackground( ByRef drawParams As Infragistics.Win.UIElementDrawParams ) 

		If ImageBackgroundOrigin.PrintLayout <> drawParams.AppearanceData.ImageBackgroundOrigin AndAlso _
			ImageBackgroundOrigin.PrintableArea <> drawParams.AppearanceData.ImageBackgroundOrigin Then

			' If not printlayout or printable area then just draw the background in the usual manner.
			' 
			MyBase.DrawImageBackground( drawParams )
			Return
		End If

		If drawParams.AppearanceData.ImageBackground Is Nothing Then
			Return
		End If

		Dim innerRect As Rectangle = Me.RectInsideBorders

		If Not innerRect.IntersectsWith( drawParams.InvalidRect ) Then
			Return
		End If

		' Need to limit the clipping of the background image within the element's rect.
		' Otherwise, the image overflows into the borders.
		'
		Dim origRect As Rectangle = innerRect 

		' Now get the origin rect in which the background image is to be drawn.
		' 
		Dim originRect As New Rectangle(0, 0, 0, 0)

		Dim ancestor As UIElement
		Select Case drawParams.AppearanceData.ImageBackgroundOrigin
			Case ImageBackgroundOrigin.PrintLayout, _
				ImageBackgroundOrigin.PrintableArea

				originRect = innerRect
				ancestor = Me.GetAncestor( GetType( UltraGridUIElement ) )

				If Not ancestor Is Nothing Then
					' The grid element's inner rectangle becomes the origin, so the image is
					' placed relative to the whole page layout. Without that ancestor, the
					' header's own inner rectangle is used.
					originRect = ancestor.RectInsideBorders
				End If

		End Select

		' Save the clip region.
		' 
		Dim saveClip As System.Drawing.Region = drawParams.Graphics.Clip

		Dim newClip As New System.Drawing.Region(origRect)

		drawParams.Graphics.IntersectClip(newClip)

		newClip.Dispose()

		Select Case drawParams.AppearanceData.ImageBackgroundStyle
			Case ImageBackgroundStyle.Tiled
				Dim imageRect As New Rectangle(0, 0, _
					drawParams.AppearanceData.ImageBackground.Width, _
					drawParams.AppearanceData.ImageBackground.Height)

				' Same tiling as the page footer: tiles start at the origin corner, and rows
				' above or below this element are skipped.
				Dim r As Integer = originRect.Top

				Do While r < originRect.Bottom

					If r > origRect.Bottom Then
						Exit Do
					End If

					If r + imageRect.Height >= origRect.Top Then

						Dim c As Integer = originRect.Left

						Do While c < originRect.Right
							If c > origRect.Right Then
								Exit Do
							End If

							If c + imageRect.Width >= origRect.Left Then
								drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, _
									c, r, imageRect.Width, imageRect.Height)
							End If

							c += imageRect.Width
						Loop
					End If
					r += imageRect.Height
				Loop
			Case ImageBackgroundStyle.Centered

				Dim imageRect As New Rectangle(0, 0, _
					drawParams.AppearanceData.ImageBackground.Width, _
					drawParams.AppearanceData.ImageBackground.Height)

				DrawUtility.AdjustHAlign(HAlign.Center, imageRect, originRect)
				DrawUtility.AdjustVAlign(VAlign.Middle, imageRect, originRect)

				If (imageRect.IntersectsWith(drawParams.InvalidRect)) Then
					drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, imageRect)
				End If

			Case ImageBackgroundStyle.Stretched

				drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, originRect)

			Case Else
				' stretched.
				'
				drawParams.Graphics.DrawImage(drawParams.AppearanceData.ImageBackground, originRect)
		End Select

		' Restore the clip.
		If Not saveClip Is Nothing Then
			drawParams.Graphics.Clip = saveClip
			saveClip.Dispose()
		End If
	End Sub

End Class

#End Region ' PageHeaderUIElement

#Region "PreRowAreaUIElement"

   ''' <summary>
   ''' Area before a grid row. It holds the row's expansion indicator and draws the row connector
   ''' line.
   ''' </summary>
   Public Class PreRowAreaUIElement
       Inherits UIElement

       Public Sub New(ByVal parent As UIElement)
           MyBase.New(parent)
       End Sub

       Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, ByRef requestedProps As Infragistics.Win.AppearancePropFlags)
           ' DrawForeground draws the connector with AppearanceData.BorderColor, so the line
           ' takes the layout's RowConnectorColor. The 3D base colour matches so that 3D styles
           ' use the same colour.
           appearance.BorderColor = Me.Row.Band.Layout.RowConnectorColor
           appearance.BorderColor3DBase = appearance.BorderColor
       End Sub

       ' The row associated with the parent element.
       Public ReadOnly Property Row As UltraGridRow
           Get
               ' Every member here dereferences Row, so the parent must supply an UltraGridRow
               ' context.
               Return DirectCast(Me.Parent.GetContext(GetType(UltraGridRow)), UltraGridRow)
           End Get
       End Property

       ''' <summary>
       ''' The associated ISelectableItem, if any.
       ''' </summary>
       Public Overrides ReadOnly Property SelectableItem() As Infragistics.Shared.ISelectableItem
           Get
               ' Returns Nothing, so this area never maps to a selectable item.
               Return Nothing
           End Get
       End Property

       ''' <summary>
       ''' Calculates the positions of the child elements by setting each child
       ''' element's Rect. 
       ''' </summary>
       Protected Overrides Sub PositionChildElements()
           ' Without an indicator, any earlier indicator child is cleared so it no longer shows.
           If Not Me.Row.HasExpansionIndicator Then

               If Not Me.childElementsCollection Is Nothing AndAlso Me.childElementsCollection.Count > 0 Then
                   Me.childElementsCollection.Clear()
               End If

               Return
           End If

           Dim expansionindicatorElement As ExpansionIndicatorUIElement = Nothing
           If Not Me.childElementsCollection Is Nothing AndAlso Me.childElementsCollection.Count > 0 Then
               ' An indicator already among the children is reused and not added again. A new one
               ' is created and added only when none is found.
               expansionindicatorElement = DirectCast(UIElement.ExtractExistingElement(Me.childElementsCollection, GetType(ExpansionIndicatorUIElement), False), ExpansionIndicatorUIElement)
           End If

           If expansionindicatorElement Is Nothing Then
               expansionindicatorElement = New ExpansionIndicatorUIElement(Me)
               Me.ChildElements.Add(expansionindicatorElement)
           End If

           ' Horizontally, the indicator is centred on the middle of the button region.
           ' Vertically, it is centred in the element and shifted down one pixel, with integer
           ' division rounding down.
           expansionindicatorElement.Rect = New Rectangle(Me.Rect.Left + UltraGridBand.BUTTONTURNSDOWN_DEFAULT_REGIONWIDTH \ 2 - UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE \ 2, Me.Rect.Top + 1 + (Me.Rect.Height - UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE) \ 2, UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE, UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE)
       End Sub

       ''' <summary>
       ''' Left empty so the pre-row area paints no back colour; only the connector line is drawn.
       ''' </summary>
       Protected Overrides Sub DrawBackColor(ByRef drawParams As Infragistics.Win.UIElementDrawParams)
       End Sub

       ''' <summary>
       ''' Left empty so no background image is drawn behind the connector line.
       ''' </summary>
       Protected Overrides Sub DrawImageBackground(ByRef drawParams As Infragistics.Win.UIElementDrawParams)
       End Sub

       ''' <summary>
       ''' Draws the element.
       ''' </summary>
       ''' <param name="drawParams">Params to be used for drawing.</param>
       Protected Overrides Sub DrawForeground(ByRef drawParams As Infragistics.Win.UIElementDrawParams)

           Dim gridRow As UltraGridRow = Me.Row

           ' Don't draw the pre row connector line for a row of a group by row
           ' that has no siblings or whose band never shows expansion indicators.
           If TypeOf gridRow.ParentRow Is UltraGridGroupByRow AndAlso
               Not gridRow.HasExpansionIndicator Then

               ' AndAlso binds tighter than OrElse, so this returns when the band never shows
               ' indicators, or when the row has neither a next nor a previous sibling.
               If ShowExpansionIndicator.Never = gridRow.Band.ExpansionIndicatorResolved OrElse
                   Not gridRow.HasNextSibling(False, True) AndAlso Not gridRow.HasPrevSibling(False, True) Then

                   Return
               End If
           End If

           If Not drawParams.InvalidRect.IntersectsWith(Me.rectValue) Then
               Return
           End If

           Dim lineRect As Rectangle = Me.rectValue
           Dim starty As Integer
           ' Example: Top 10, Bottom 30 gives 20; Top 10, Bottom 31 gives 21, rounding up.
           Dim rowmid As Integer = (lineRect.Top + lineRect.Bottom + 1) \ 2

           Dim bandtemp As UltraGridBand = Me.Row.Band

           Dim bMultiBandDisplay As Boolean = bandtemp.Layout.ViewStyleImpl.IsMultiBandDisplay

           ' Besides multi-band views, a band that always shows indicators also gets connector
           ' lines.
           If Not bMultiBandDisplay AndAlso bandtemp.ExpansionIndicatorResolved = ShowExpansionIndicator.Always Then
               bMultiBandDisplay = True
           End If

           ' Connector lines are drawn only when the layout's grid is an UltraGrid.
           If Not TypeOf bandtemp.Layout.Grid Is UltraGrid Then
               bMultiBandDisplay = False
           End If

           ' A root band whose root rows collection is not reallocated draws no line when its
           ' indicator setting is Never or Default.
           If bMultiBandDisplay AndAlso bandtemp.ParentBand Is Nothing AndAlso Not bandtemp.IsRootRowsCollectionReallocated() Then
               If bandtemp.ExpansionIndicatorResolved = ShowExpansionIndicator.Never OrElse bandtemp.ExpansionIndicatorResolved = ShowExpansionIndicator.Default Then
                   bMultiBandDisplay = False
               End If
           End If

           If Not bMultiBandDisplay Then
               Return
           End If

           ' Compute the x coordinate where the row connector line starts.
           If gridRow.Band.Layout.ViewStyleImpl.HasMultiRowTiers AndAlso Not gridRow.ParentRow Is Nothing AndAlso _
               Not gridRow.HasPrevSibling( False, True ) AndAlso Not gridRow.HasPrevSiblingSpanningBands( True ) Then
               starty = lineRect.Left
           ElseIf Not gridRow.ParentRow Is Nothing OrElse _
               gridRow.HasNextSibling( False, True ) OrElse gridRow.HasPrevSibling( False, True ) OrElse _
               gridRow.HasNextSiblingSpanningBands( True ) OrElse gridRow.HasPrevSiblingSpanningBands( True ) OrElse _
               gridRow.HasChild( True ) Then

               starty = lineRect.Left + UltraGridBand.BUTTONTURNSDOWN_DEFAULT_REGIONWIDTH \ 2 + 1
           Else
               Return
           End If

           If gridRow.HasExpansionIndicator Then

               If ViewStyleBand.Vertical = gridRow.Layout.ViewStyleBand Then
                   ' In vertical band view with an indicator, the line begins half an indicator
                   ' size further right.
                   lineRect.X = starty + UltraGridBand.DEFAULT_EXPANSION_INDICATOR_SIZE \ 2
               Else
                   lineRect.X = starty
               End If
           Else

               lineRect.X = starty
           End If

           ' The line runs from the start to the right edge of the element, at the row's middle.
           lineRect.Width = 1 + Me.Rect.Right - lineRect.Left
           lineRect.Y = rowmid
           lineRect.Height = 1

           Dim drawSide As Border3DSide = Border3DSide.Top

           Dim connectorStyle As UIElementBorderStyle = Me.Row.Band.Layout.RowConnectorBorderStyle
           Select Case connectorStyle
               Case UIElementBorderStyle.Dotted, UIElementBorderStyle.Dashed
                   ' Requires the parent to supply a ColScrollRegion context. The start moves
                   ' right by the absolute pen origin and the width shrinks by the same amount,
                   ' so the right end stays put.
                   Dim i As Integer = Math.Abs( DirectCast( Me.Parent.GetContext( GetType( ColScrollRegion ) ), ColScrollRegion ).PenOrigin )
                   lineRect.X += i
                   lineRect.Width -= i
               Case UIElementBorderStyle.InsetSoft
                   ' Two pixels high, with both the top and the bottom side drawn.
                   lineRect.Height += 1
                   drawSide = drawSide Or Border3DSide.Bottom
               Case UIElementBorderStyle.RaisedSoft
                   ' Moved up one pixel so the two-pixel line covers rowmid - 1 and rowmid
                   ' instead of extending below the middle.
                   lineRect.Y -= 1
                   lineRect.Height += 1
                   drawSide = drawSide Or Border3DSide.Bottom
           End Select

           drawParams.DrawBorders( connectorStyle, drawSide, drawParams.AppearanceData.BorderColor, lineRect, drawParams.InvalidRect )

       End Sub

       ''' <summary>
       ''' No border of its own; the connector line is drawn in DrawForeground instead.
       ''' </summary>
       Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
           Get
               Return UIElementBorderStyle.None
           End Get
       End Property


       Public Overrides ReadOnly Property BorderSides() As Border3DSide
           Get
               Return 0
           End Get
       End Property

   End Class

#End Region ' PreRowAreaUIElement
