#Region "Imports Statements"
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Infragistics.Win
#End Region

#Region "UIElements"
'RowSelectorUIElement
'*****************************************************************
Public Class RowSelectorUIElement
	Inherits AdjustableUIElement

#Region "Constructor"

	'
	' constructor
	'
	Friend Sub New(ByVal parent As UIElement)
		MyBase.New(parent, False, True)
	End Sub 'New

	Protected Overrides Sub PositionChildElements()
	End Sub 'PositionChildElements

#End Region

	Public ReadOnly Property Row() As UltraGridRow
		Get
			Return CType(Me.Parent.GetContext(GetType(UltraGridRow)), UltraGridRow)
		End Get
	End Property 'Row

	Protected Overrides Sub OnClick()
		Dim ultraGrid As UltraGrid = TryCast(Me.Row.Layout.Grid, UltraGrid)
		' Clicking activates the row only when the grid already has focus or is not an
		' UltraGrid.
		If ultraGrid Is Nothing OrElse ultraGrid.HasFocus Then
			Me.Row.Band.Layout.Grid.ActiveRow = Me.Row
			Me.Row.CheckDisabled()
		End If

	End Sub 'OnClick

	Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)

		Me.Row.ResolveRowSelectorAppearance(appearance, requestedProps)

	End Sub 'InitAppearance

	' These read-only properties are used to associate the appropriate style data
	' with the element
	' 
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			Return Me.Row.Band.BorderStyleHeaderResolved
		End Get
	End Property

	Public Overrides ReadOnly Property BorderSides() As Border3DSide
		Get
			Return Border3DSide.All
		End Get
	End Property

	' --------------------------------------------------------------------------------
	' Overrides from AdjustableUIElement base class.
	' --------------------------------------------------------------------------------

#Region "AdjustableUIElement Overrides"

	Public Overrides ReadOnly Property Adjustable() As Boolean
		Get
			' Also check for the FixedHeight property of the row itself.
			'
			Return Not Me.Row.IsFixedHeight AndAlso Me.Row.Band.RowSizingAreaResolved <> RowSizingArea.RowBordersOnly
		End Get
	End Property

	Public Overrides Function GetAdjustableCursor(ByVal point As Point) As Cursor
		If Me.SupportsUpDownAdjustmentsFromPoint(point) Then
			Return Cursors.SizeNS
		End If
		Return Nothing
	End Function 'GetAdjustableCursor

	Public Overrides Sub GetAdjustmentRange( _
	ByVal point As Point, _
	<Out> ByRef range As UIElementAdjustmentRangeParams)
		MyBase.GetAdjustmentRange(point, range)
		If Me.SupportsUpDownAdjustmentsFromPoint(point) Then

			Dim row As UltraGridRow = Me.Row
			Dim band As UltraGridBand = Me.Row.Band

			If Not row Is Nothing AndAlso Not band Is Nothing Then
				' With fixed row sizing only the base range applies.
				If band.IsRowSizingFixed Then
					Return
				End If

				Dim colAreaRect As Rectangle = MyBase.GetAncestor(GetType(DataAreaUIElement)).Rect
				Dim rowRowColRegionIntersectRect As Rectangle = MyBase.GetAncestor(GetType(RowColRegionIntersectionUIElement)).Rect

				Dim minHeight As Integer = row.MinRowHeight

				' Do not let the row be shrunk below the MinHeight.
				'
				If Me.Rect.Height > minHeight Then
					' maxDeltaUp is negative. It is limited by the minimum row height and the
					' space to the region bottom. Example: height 30 and MinRowHeight 18 allow
					' at most 12 pixels upward.
					range.maxDeltaUp = -Math.Min(rowRowColRegionIntersectRect.Bottom - Me.Rect.Top, Me.Rect.Height - minHeight)
				Else
					range.maxDeltaUp = 0
				End If

				' Leaves one pixel at the region bottom and never goes negative.
				range.maxDeltaDown = Math.Max(0, rowRowColRegionIntersectRect.Bottom - Me.Rect.Bottom - 1)

				' The sizing bar spans the whole data area, not just the selector.
				range.upDownAdjustmentBar.X = colAreaRect.Left
				range.upDownAdjustmentBar.Width = colAreaRect.Width
			End If
		End If
	End Sub 'GetAdjustmentRange

	Public Overrides Sub ApplyAdjustment(ByVal delta As Point)

		Dim row As UltraGridRow = Me.Row

		If delta.Y <> 0 Then

			' BaseHeight plus the drag. The band applies it as a hard-set height.
			Dim newHeight As Integer = row.BaseHeight + delta.Y

			If Not Me.Row.Layout.ActiveCell Is Nothing AndAlso Me.Row.Layout.ActiveCell.IsInEditMode Then
				' A True result from ExitEditMode ends the resize and leaves the height
				' unchanged.
				If Me.Row.Layout.ActiveCell.ExitEditMode() Then
					Return
				End If
			End If

			' call from the band with a bool indicating "hard-set"
			row.Band.SetRowHeight(row, newHeight, True)

			Dim regionScroll As RowScrollRegion = _
			  CType(Me.Parent.GetContext(GetType(RowScrollRegion), True), _
			  RowScrollRegion)

			If Not regionScroll Is Nothing Then

				'Make sure the row is fully visible.
				regionScroll.ScrollRowIntoView(row)
			End If

		End If 'delta.Y
	End Sub 'ApplyAdjustment

#End Region 'AdjustableUIElement Overrides

#Region "DrawImage"
	' ------------------------------------------------------------------------------
	Protected Overrides Sub DrawImage(ByRef drawParams As UIElementDrawParams)
		Dim appearance As AppearanceData = New AppearanceData()
		' We just need the image and the foreground colors.
		'
		Dim flags As AppearancePropFlags = AppearancePropFlags.Image Or AppearancePropFlags.ForeColor Or AppearancePropFlags.ForeColorDisabled

		Me.InitAppearance(appearance, flags)

		' if an image is specified, display the image.
		If appearance.HasPropertyBeenSet(AppearancePropFlags.Image) Then
			Dim img As Image = appearance.GetImage(Me.Row.Layout.Grid.ImageList)

			If Not img Is Nothing Then
				Dim imgSize As Size = img.Size

				Dim rInsideBorders As Rectangle = Me.RectInsideBorders

				Dim destRect As Rectangle = Rectangle.Empty

				' Strictly smaller images are drawn at natural size. An image as large as the
				' area in either direction is scaled, keeping its aspect ratio.
				If imgSize.Width < rInsideBorders.Width AndAlso imgSize.Height < rInsideBorders.Height Then
					destRect = New Rectangle(rInsideBorders.Location, imgSize)
				Else
					Dim factor1 As Double = CDbl(rInsideBorders.Width) / (CDbl(imgSize.Width))
					Dim factor2 As Double = CDbl(rInsideBorders.Height) / (CDbl(imgSize.Height))

					' The smaller factor makes the image fit both ways. Example: a 32x24 image
					' in 16x16 gives 0.5 and 0.667, so it is drawn at 16x12.
					Dim minFactor As Double = Math.Min(factor1, factor2)

					destRect = New Rectangle( _
					  rInsideBorders.X, _
					  rInsideBorders.Y, _
					  CInt(Math.Truncate(minFactor * imgSize.Width)), _
					  CInt(Math.Truncate(minFactor * imgSize.Height)))
				End If

				'Apply the horiz image alignment based on the rect
				'after the image has been resized to fit.
				'
				Select Case appearance.ImageHAlign

					Case HAlign.Right
						destRect.X = rInsideBorders.Right - _
						  destRect.Width

					Case HAlign.Left

					Case Else
						' Any alignment other than Left or Right centres the image
						' horizontally, using integer halves.
						destRect.X += (rInsideBorders.Width - _
						  destRect.Width) \ 2

				End Select

				'Apply the vertical image alignment based on the rect
				'after the image has been resized to fit.
				'
				Select Case appearance.ImageVAlign

					Case VAlign.Bottom
						destRect.Y = rInsideBorders.Bottom - _
						  destRect.Height

					Case VAlign.Top

					Case Else
						destRect.Y += (rInsideBorders.Height - _
						  destRect.Height) \ 2

				End Select

				drawParams.DrawImage(img, _
				  destRect, _
				  New Rectangle(New Point(0, 0), imgSize), _
				  Nothing)
				Return
			End If
		End If

		' Otherwise display the row indicator icon.
		'
		Dim grid As UltraGrid = TryCast(Me.Row.Band.Layout.Grid, UltraGrid)

		' State icons are not drawn for print layouts, for grids that are not UltraGrid, or
		' for disabled grids.
		If grid Is Nothing OrElse Me.Row.Band.Layout.IsPrintLayout Then
			Return
		End If

		Dim row As UltraGridRow = Me.Row
		Dim icon As Icon = Nothing

		If Not row.Band.Layout.Grid.Enabled Then
			Return
		End If

		If row.DataChanged Then
			If row Is row.Band.Layout.Grid.ActiveRow Then
				If row.IsAddRow Then
					icon = grid.ActiveRowAddedIcon
				Else
					icon = grid.ActiveRowModifiedIcon
				End If
			Else
				If row.IsAddRow Then
					icon = grid.RowAddedIcon
				Else
					icon = grid.RowModifiedIcon
				End If
			End If
		Else
			If row Is grid.ActiveRow Then
				icon = grid.ActiveRowIcon
			End If
		End If

		If Not icon Is Nothing Then

			' Replace the red pixels with that of the foreground color (which 
			' we got from resolving the appearance), unless the foreground
			' color is red itself.
			' 
			Dim bmp As Bitmap = icon.ToBitmap

			Dim clr As Color
			Dim fg As Color = drawParams.AppearanceData.ForeColor

			' Red pixels are recoloured to the foreground colour, except when the foreground
			' itself is pure red.
			If fg.R <> 255 OrElse fg.G <> 0 OrElse fg.B <> 0 Then

				For x As Integer = 0 To icon.Width - 1
					For y As Integer = 0 To icon.Height - 1
						clr = bmp.GetPixel(x, y)

						If clr.R = 255 AndAlso clr.G = 0 AndAlso clr.B = 0 Then
							bmp.SetPixel(x, y, fg)
						End If
					Next
				Next

			End If

			' Calculate the origin from where to paint the icon bitmap.
			' 
			Dim rcLogicalSpaceOfImageProper As Rectangle = Me.rectValue

			' The icon is centred in the whole element rectangle, not the area inside the
			' borders.
			Dim pt As New Point( _
			  rcLogicalSpaceOfImageProper.Left + (rcLogicalSpaceOfImageProper.Width - icon.Width) \ 2, _
			  rcLogicalSpaceOfImageProper.Top + (rcLogicalSpaceOfImageProper.Height - icon.Height) \ 2)

			drawParams.DrawImage( _
			  bmp, _
			  New Rectangle(pt, bmp.Size), _
			  New Rectangle(Point.Empty, bmp.Size), _
			  Nothing)

			' Dispose the bitmap after we are done drawing it.
			'
			bmp.Dispose()

		End If

	End Sub 'DrawImage 
#End Region 'DrawImage

End Class 'RowSelectorUIElement 
#End Region 'UIElements
