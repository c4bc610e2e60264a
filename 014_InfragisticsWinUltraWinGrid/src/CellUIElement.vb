Imports System.Windows.Forms
Imports System.Drawing

Imports Infragistics.Shared
Imports Infragistics.Win


''' <summary>
''' UI element for <see cref="UltraGridCell"/>s in the <b>UltraGrid</b>.
''' </summary>
''' <seealso cref="CellUIElement"/>
''' <seealso cref="RowsCollection"/>
''' <seealso cref="UltraGridRow"/>
''' <seealso cref="UltraGridCell"/>
''' <seealso cref="UltraGridColumn"/>
''' <seealso cref="UltraGridLayout"/>
Public class CellUIElement
	Inherits UIElement

	''' <summary>
	''' Indicates whether the tooltip has already been shown since the mouse entered the cell.
	''' </summary>
	Private toolTipShown As Boolean = False

	''' <summary>
	''' The last mouseenter value on the cell element.
	''' </summary>
	Private mouseEntered As Boolean = False

	''' <summary>
	''' Indicates whether a tooltip is showing for this cell.
	''' </summary>
	Private toolTipShowing As Boolean = False

	''' <summary>
	''' Font created for the text tooltip of this cell, released when the tooltip is hidden.
	''' </summary>
	Private toolTipFont As Font = Nothing

	''' <summary>
	''' Set by PositionChildElements to the layout's cell child cache version plus the column's,
	''' as they stood when the children were last positioned.
	''' </summary>
	Private m_verifiedCellChildElementsCacheVersion As Integer = 0

	Friend Sub New( parent As UIElement )
		MyBase.New( parent )
	End Sub

	Public Sub New( parent As UIElement, column As UltraGridColumn )
		Me.New( parent )
		Me.SetColumn( column )
	End Sub

	Friend Sub SetColumn( column As UltraGridColumn )
		Me.PrimaryContext = column
	End Sub

	Friend ReadOnly Property VerifiedCellChildElementsCacheVersion As Integer
		Get
			Return Me.m_verifiedCellChildElementsCacheVersion
		End Get
	End Property

	''' <summary>
	''' Returns the <see cref="UltraGridRow"/> object for this element. (Read-only)
	''' </summary>
	Public ReadOnly Property Row As UltraGridRow
		Get
			' The grandparent is normally a RowUIElement; otherwise the row is taken from the
			' parent's context.
			Dim parentRowUIElement As RowUIElement = TryCast( Me.Parent.Parent, RowUIElement )

			If parentRowUIElement IsNot Nothing Then
				Return parentRowUIElement.Row
			End If
                 
			Return DirectCast( Me.Parent.GetContext( GetType(UltraGridRow) ), UltraGridRow )
		End Get
	End Property

	''' <summary>
	''' Returns the <see cref="UltraGridColumn"/> object for this element. (Read-only)
	''' </summary>
	Public ReadOnly Property Column As UltraGridColumn
		Get
			Return TryCast( Me.PrimaryContext, UltraGridColumn )
		End Get
	End Property

	Protected Overrides ReadOnly Property DrawsFocusRect As Boolean
		Get
			' Focus is drawn only for the active cell, never for button-style columns. In edit
			' mode it is drawn only for a drop-down list column whose value list is closed.
			If Not Me.HasCell OrElse Me.Cell Is Nothing OrElse Not Me.Cell.IsActiveCell Then
				Return False
			End If

			If Me.Column.IsColumnStyleButton Then
				Return False
			End If

			If Me.Cell.IsInEditMode Then

				If Me.Column.StyleResolved <> ColumnStyle.DropDownList OrElse _
					Me.Column.ValueList Is Nothing OrElse _
					Me.Column.ValueList.IsDroppedDown Then
					Return False
				End If

			End If

			Dim cell As UltraGridCell = Me.Cell
			Dim rowScrollRegion As RowScrollRegion = TryCast( Me.GetContext( GetType(RowScrollRegion) ), RowScrollRegion )
			Dim colScrollRegion As ColScrollRegion = TryCast( Me.GetContext( GetType(ColScrollRegion) ), ColScrollRegion )
				
			' Only the element in the grid's active row and column scroll regions draws focus,
			' so split views show a single focus rectangle.
			Return rowScrollRegion Is cell.Layout.Grid.ActiveRowScrollRegion AndAlso colScrollRegion Is cell.Layout.Grid.ActiveColScrollRegion
		End Get
	End Property

	''' <summary>
	''' The image background is drawn only for button-style columns, and not when themed drawing
	''' is in use.
	''' </summary>
	Protected Overrides Sub DrawImageBackground( ByRef drawParams As UIElementDrawParams )
		If Not Me.Column.IsColumnStyleButton Then
			Return
		End If

		If Me.Column.IsColumnStyleButton AndAlso drawParams.UsesThemes Then
			Return
		End If

		MyBase.DrawImageBackground( drawParams )
	End Sub

	''' <summary>
	''' Background colour is not painted by this element, because the override skips the base
	''' implementation.
	''' </summary>
	Protected Overrides Sub DrawBackColor( ByRef drawParams As UIElementDrawParams )
		
	End Sub

	''' <summary>
	''' Returns a value indicating whether the element is associated with an existing cell.
	''' </summary>
	Public ReadOnly Property HasCell As Boolean
		Get
			Return Me.Row.HasCellForColumn( Me.Column )
		End Get
	End Property

	''' <summary>
	''' Returns the <see cref="UltraGridCell"/> object for this element. Will return <b>Nothing</b> if the 
	''' element is not associated with a valid cell (i.e. if a row is hidden by a group-by and a cell 
	''' element from a row below is stretched over to occupy the space where the hidden row used 
	''' to be). (Read-only)
	''' </summary>
	Public ReadOnly Property Cell As UltraGridCell
		Get
			' Row.Cells may throw when this element does not map to a valid cell. The
			' exception is swallowed and Nothing is returned, so callers must check for
			' Nothing.
			Try
				Return Me.Row.Cells( Me.Column )
			Catch
				Return Nothing
			End Try
		End Get
	End Property

	''' <summary>
	''' Returns the requested layout item, or specifies the system wide default value for a given property, if the property is supported for the element.
	''' </summary>
	Public Overrides Function GetContext( type As Type, checkParentElementContexts As Boolean ) As Object
		If GetType(UltraGridCell) Is type Then
			Return Me.Cell
		End If

		Return MyBase.GetContext( type, checkParentElementContexts )
	End Function

	''' <summary>
	''' The first non-null cell or column context decides the result; contexts of other types
	''' are skipped. With no contexts, or none of those types, the search continues.
	''' </summary>
	Protected Overrides Function ContinueDescendantSearch( type As Type, ByVal contexts() As Object) As Boolean
		If (contexts Is Nothing) Then
			Return True

		End If

		Dim row As UltraGridRow = Me.Row
		Dim column As UltraGridColumn = Me.Column

		Dim i As Integer
		For i = 0 To contexts.Length - 1 Step 1

			Dim context As Object = contexts(i)

			If (Not context Is Nothing) Then

				If ( TypeOf(context) Is UltraGridCell) Then
					Dim cell As UltraGridCell = DirectCast(context, UltraGridCell)

					' The search continues into this element only when the cell matches both
					' this row and this column.
					Return cell.Row Is row AndAlso cell.Column Is column

				ElseIf ( TypeOf(context) Is UltraGridColumn) Then
					Return column Is context

				End If
                    
			End If
		Next i

		Return True

	End Function

	Friend Function GetEmbeddableElement As EmbeddableUIElementBase
		Return Me.ExtractEmbeddableElement( False )
	End Function

	''' <summary>
	''' Returns the EmbeddableUIElementBase child element, optionally removing it from the collection. Note, may return nothing.
	''' </summary>
	Friend Function ExtractEmbeddableElement( removeFromCollection As Boolean ) As EmbeddableUIElementBase
           
		Dim i As Integer
		If Not Me.ChildElementsCollection Is Nothing Then
			For i = 0 To Me.ChildElementsCollection.Count - 1

				Dim uie As UIElement = Me.ChildElementsCollection( i )

				If TypeOf(uie) Is EmbeddableUIElementBase Then
					If removeFromCollection Then
						Me.ChildElementsCollection( i ) = Nothing
					End If

					Return TryCast( uie, EmbeddableUIElementBase )
				End If
                 
			Next i
		End If

		Return Nothing
	End Function

	''' <summary>
	''' Mouse down coming from the embeddable editor element. Setting EatMessage marks the
	''' message as consumed.
	''' </summary>
	Friend Sub HandleMouseDown( sender As Object, e As EmbeddableMouseDownEventArgs )
           
		Dim cell As UltraGridCell = Me.Cell
		Dim column As UltraGridColumn = Me.Column
		Dim row As UltraGridRow = Me.Row

		If row Is Nothing OrElse column Is Nothing OrElse cell Is Nothing Then
			Return
		End If

		If e.MouseArgs.Button = MouseButtons.Left Then

			' A control-key click is usually a multi-select key combination. 
			' In that case we don't want to handle the click.
			'
			If (System.Windows.Forms.Control.ModifierKeys And Keys.Control) = Keys.Control Then
				Return
			End If

			' Edit mode is entered only for a click on the editor button or with the Edit
			' click action, and only when the cell is not already editing and is able to enter
			' edit mode.
			If (e.IsButton OrElse CellClickAction.Edit = column.Band.CellClickActionResolved) AndAlso
				( Not cell.IsInEditMode AndAlso cell.CanEnterEditMode) Then

				cell.CheckDisabledWithFlags( True, True )
				' Give the focus back to the grid where required, so that tabbing out
				' of the cell moves to the next cell in the grid.
				'
				Me.ShiftFocusToGrid()

				e.EatMessage = True

			End If
		Else

			Dim activeCell As UltraGridCell = Me.Column.Layout.ActiveCell

			' For mouse downs other than LeftMouseDown,
			' shift the focus to the grid if we're keeping this cell in EditMode
			'
			If activeCell Is cell AndAlso
				cell.IsInEditMode Then
				Me.ShiftFocusToGrid()
				e.EatMessage = True

			ElseIf activeCell IsNot Nothing Then

				' When the cell is not in edit mode and the user clicks on the cell,
				' exit the edit mode of the active cell if applicable.
				' 
				activeCell.ExitEditModeIfApplicable()
			End If

		End If

	End Sub

	Protected Overrides Sub PositionChildElements()
		Dim row As UltraGridRow = Me.Row
		Dim column As UltraGridColumn = Me.Column

		' Child elements are pooled. The embeddable, cell button, edit button and image
		' elements are pulled out of the old collection, the collection is cleared, and only
		' the elements this cell still needs are added back. A button-style column gets only
		' the cell button, and an image value gets only the image. Every other cell gets an
		' editor element, plus an edit button where one is wrapped. The recorded version is
		' the sum of the layout and column cache versions, so layout version 3 and column
		' version 2 are stored as 5.
		Me.m_verifiedCellChildElementsCacheVersion = row.Band.Layout.CellChildElementsCacheVersion + column.CellChildElementsCacheVersion

		Dim ceuie As EmbeddableUIElementBase = Nothing
		Dim cbuie As CellButtonUIElement = Nothing
		Dim ebuie As EditButtonUIElement = Nothing
		Dim imageElement As ImageUIElement = Nothing

		If Not Me.ChildElementsCollection Is Nothing Then
			ceuie = Me.ExtractEmbeddableElement( True )
			cbuie = CType( UIElement.ExtractExistingElement( Me.ChildElementsCollection, GetType(CellButtonUIElement), True ), CellButtonUIElement )
			ebuie = CType( UIElement.ExtractExistingElement( Me.ChildElementsCollection, GetType(EditButtonUIElement), True ), EditButtonUIElement )
			imageElement = CType( UIElement.ExtractExistingElement( Me.ChildElementsCollection, GetType(ImageUIElement), True ), ImageUIElement )

			' Cleared only after extraction, so elements that are no longer needed are dropped
			' while reusable ones are held in the locals above.
			Me.ChildElementsCollection.Clear()
		End If


		Dim rowScrollRegion As RowScrollRegion = CType( Me.Parent.GetContext( GetType(RowScrollRegion) ), RowScrollRegion )
		Dim colScrollRegion As ColScrollRegion = CType( Me.Parent.GetContext( GetType(ColScrollRegion) ), ColScrollRegion )

		' Cell buttons, edit buttons and active-cell button logic apply only when the layout's
		' grid is an UltraGrid.
		Dim isGrid As Boolean = TypeOf(column.Layout.Grid) Is UltraGrid
		Dim availableRect As Rectangle = Me.RectInsideBorders

		If isGrid AndAlso column.IsColumnStyleButton AndAlso column.IsButtonVisible( row, rowScrollRegion, colScrollRegion ) Then
			' only display button in the coordinates of the cell
			If cbuie Is Nothing Then

				' Pool the child element.
				'
				cbuie = New CellButtonUIElement( Me )

			End If

			cbuie.Rect = availableRect
			Me.ChildElements.Add( cbuie )
			Return
		End If

		Dim appearanceData As AppearanceData = New AppearanceData()
		Dim flags As AppearancePropFlags = CType( &H1FFFFFFFFL, AppearancePropFlags )
		' The resolved appearance feeds NeedsEditButtonWrap and the image alignment below.
		Me.InitAppearance( appearanceData, flags )

		If isGrid AndAlso column.IsColumnStyleEditButton AndAlso column.NeedsEditButtonWrap( row, appearanceData, rowScrollRegion, colScrollRegion ) AndAlso Not column.Layout.Grid.IsPrinting Then
			' Give the edit button element its own rect at the right side of the cell
			' and set that space aside from the rect available for the embeddable editor element.
			'
			Dim bRect As Rectangle = availableRect

			' The edit button is as wide as the system vertical scrollbar and sits at the
			' right edge, but never starts left of the cell. For a cell spanning 100 to 180
			' with a 17 pixel scrollbar, the button spans 163 to 180 and the editor keeps 63
			' pixels. A cell narrower than the scrollbar gives the whole width to the button
			' and leaves the editor zero width.
			Dim left As Integer = Math.Max( availableRect.Left, bRect.Right - System.Windows.Forms.SystemInformation.VerticalScrollBarWidth )
			bRect.Width -= left - bRect.X
			bRect.X = left

			' The editor loses this space even when IsButtonVisible below returns False and no
			' button is added.
			availableRect.Width = bRect.Left - availableRect.Left
   
			If column.IsButtonVisible( row, rowScrollRegion, colScrollRegion ) Then

				If ebuie Is Nothing Then

					' Pool the child element.
					'
					ebuie = New EditButtonUIElement( Me )

				End If

				ebuie.Rect = bRect
				Me.ChildElements.Add( ebuie )
			End If
		End If

		Dim value As Object = row.GetCellValue( column )
		Dim image As Image = Nothing
           
		' if there's an image don't use embeddable element
		If Not value Is Nothing AndAlso TypeOf(value) Is Image Then

			image = CType( value, Image )

			Dim imageSize As Size = image.Size
			Dim imageAvailSize As Rectangle = availableRect

			If imageSize.Height > 0 AndAlso imageSize.Width > 0 AndAlso
				imageAvailSize.Height > 0 AndAlso imageAvailSize.Width > 0 Then

				' shrink to account for borders
				'
				If imageAvailSize.Height > 4 AndAlso imageAvailSize.Width > 4 Then
					imageAvailSize.Inflate( -1, -1 )
				End If

				' Now determine the scale
				'
				Dim xScale As Double = imageAvailSize.Width / imageSize.Width
				Dim yScale As Double = imageAvailSize.Height / imageSize.Height
				Dim scale As Double = Math.Min( xScale, yScale )

				If scale < 1 Then
					imageSize.Width = Math.Max( 1, CInt( Fix( scale * imageSize.Width ) ) )
					imageSize.Height = Math.Max( 1, CInt( Fix( scale * imageSize.Height ) ) )
				End If

				Dim rect As Rectangle = New Rectangle( imageAvailSize.Location, imageSize )

				Dim hAlign As HAlign = appearanceData.TextHAlign
				Dim vAlign As VAlign = appearanceData.TextVAlign

				If hAlign = Infragistics.Win.HAlign.Default Then
					hAlign = Infragistics.Win.HAlign.Center
				End If

				If vAlign = Infragistics.Win.VAlign.Default Then
					vAlign = Infragistics.Win.VAlign.Middle
				End If

				' Adjust the alignment of the image rect
				'
				DrawUtility.AdjustHAlign( hAlign, rect, imageAvailSize )
				DrawUtility.AdjustVAlign( vAlign, rect, imageAvailSize )

				' Pool the child element.
				'
				If imageElement Is Nothing Then
					imageElement = New ImageUIElement( Me, image )
				Else
					imageElement.Image = image
				End If

				imageElement.Scaled = True
				imageElement.Rect = rect
				Me.ChildElements.Add( imageElement )

				' Returning here means no editor element is created for an image value. If the
				' image or the area has a zero dimension, the code falls through to the editor
				' instead.
				Return
			End If

		End If

		' Get the Editor object for the column from which we will retrieve an appropriate
		' element for the current cell value.
		'
		Dim editor As EmbeddableEditorBase = column.Editor

		' If the editor exists attempt to retrieve the element
		'
		If Not editor Is Nothing Then

			Dim initializeData As Boolean = True
			Dim displayEditorButton As Boolean = False

			If isGrid Then
				' In the active scroll regions, the active cell shows its editor button only
				' if it can be modified, and ButtonDisplayStyle is not consulted. All other
				' cells, including this cell in other regions, go by ButtonDisplayStyle.
				If colScrollRegion Is column.Layout.ActiveColScrollRegion AndAlso
					rowScrollRegion Is column.Layout.ActiveRowScrollRegion AndAlso
					row.HasCellForColumn(column) AndAlso
					row.Cells( column ).IsActiveCell Then

					Dim cell As UltraGridCell = row.Cells( column )

					If cell.IsInEditMode OrElse cell.CanEnterEditMode Then
						displayEditorButton = cell.CanBeModified
						initializeData = True
					End If
				Else
					Select Case column.ButtonDisplayStyle

						Case ButtonDisplayStyle.Always

							displayEditorButton = True
							initializeData = True

						Case ButtonDisplayStyle.OnRowActivate
							If row.IsActiveRow Then
								displayEditorButton = True
								initializeData = True
							End If

						Case ButtonDisplayStyle.OnCellActivate
							If row.HasCellForColumn( column ) AndAlso row.Cells( column ).IsActiveCell Then
								displayEditorButton = True
								initializeData = True
							End If

						Case ButtonDisplayStyle.OnMouseEnter
							' mouseEntered is kept by OnMouseEnter and OnMouseLeave, which
							' both dirty the child elements so this branch is evaluated again.
							If Me.mouseEntered Then
								displayEditorButton = True
								initializeData = True
							End If

					End Select

					' Whatever the display style, the button also needs the column to be
					' editable and modifiable in this row.
					displayEditorButton = displayEditorButton AndAlso column.CanEditInRow( row ) AndAlso column.CanBeModifiedInRow( row )
				End If
			End If


			' Associate the embeddable element being edited with the cell's
			' element when the cell is in edit mode.
			'
			If colScrollRegion Is column.Layout.EmbeddableElementBeingEdited_ColScrollRegion AndAlso
				rowScrollRegion Is column.Layout.EmbeddableElementBeingEdited_RowScrollRegion AndAlso
				row.HasCellForColumn(column)  Then

				Dim cell As UltraGridCell = row.Cells( column )
				Dim aCell As UltraGridCell = column.Layout.ActiveCell

				If aCell Is cell AndAlso cell.IsInEditMode Then
					' Use the embeddable element which is being edited.
					'
					If Not column.Layout.EmbeddableElementBeingEdited Is Nothing Then
						ceuie = column.Layout.EmbeddableElementBeingEdited
					End If

				Else
					' A cell that is not the one being edited releases a pooled reference to
					' the edited element instead of reusing it.
					If (Not column.Layout.EmbeddableElementBeingEdited Is Nothing) AndAlso Not ceuie Is Nothing AndAlso
						ceuie Is column.Layout.EmbeddableElementBeingEdited Then

						ceuie = Nothing
					End If

				End If

			End If

			' A pooled element created by a different editor is discarded, for example after
			' the column's editor changed.
			If Not ceuie Is Nothing AndAlso ceuie.Editor IsNot editor Then
				ceuie = Nothing
			End If

			' The previous element, if any, is passed to the editor; whatever it returns is
			' placed over the space left after the edit button.
			ceuie = editor.GetEmbeddableElement( Me, column.EditorOwnerInfo, EditorOwnerContext.Create( Me ), displayEditorButton, If( displayEditorButton, True, initializeData ), False, ceuie )

			ceuie.Rect = availableRect
			Me.ChildElements.Add( ceuie )

		End If

	End Sub

	Protected Overrides Sub InitAppearance( ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags )
		Me.Column.Layout.ResolveAppearance( Me.Row, Me.Column, appearance, requestedProps )
	End Sub

	''' <summary>
	''' The layout's appearance cache is cleared before and after every draw, so resolved
	''' appearances are shared only within one paint of this element.
	''' </summary>
	Protected Overrides Sub OnBeforeDraw()
		MyBase.OnBeforeDraw()

		If Me.Column IsNot Nothing Then
			Me.Column.Layout.ClearAppearanceCache()
		End If
           
	End Sub

	Protected Overrides Sub OnAfterDraw( ByRef drawParams As UIElementDrawParams )
		MyBase.OnAfterDraw( drawParams )

		If Me.Column IsNot Nothing Then
			Me.Column.Layout.ClearAppearanceCache()
		End If

	End Sub

	Public Overrides ReadOnly Property BorderStyle As UIElementBorderStyle
		Get
			Return Me.Column.Band.BorderStyleCellResolved
		End Get
	End Property

	Public Overrides ReadOnly Property BorderSides As System.Windows.Forms.Border3DSide
		Get

			' Every side starts on. With zero cell spacing and a drawable border, any side
			' lying exactly one pixel inside the row cell area's edge is dropped when that
			' area draws its own border. For example, a cell top of 11 inside a parent top of
			' 10 loses its top border. A column that is not the last item also drops its right
			' side.
			Dim borders As Border3DSide = Border3DSide.Left Or
				Border3DSide.Right Or Border3DSide.Top Or Border3DSide.Bottom Or Border3DSide.Middle

			Dim borderStyle As UIElementBorderStyle = Me.BorderStyle

			If Me.Column.Band.CellSpacingResolved = 0 AndAlso Me.Column.Layout.IsBorderStyleDrawable( borderStyle ) Then

				Dim parentRAUIE As UIElement = Me.GetAncestor( GetType(RowCellAreaUIElement) )

				If Me.Column.Layout.IsBorderStyleDrawable( parentRAUIE.BorderStyle ) Then

					Dim parentRect As Rectangle = parentRAUIE.Rect
					Dim myrect As Rectangle = Me.Rect

					If ( parentRect.Top + 1 = myrect.Top ) Then
						borders = borders Xor Border3DSide.Top
					End If

					If ( parentRect.Bottom - 1 = myrect.Bottom ) Then
						borders = borders Xor Border3DSide.Bottom
					End If

					If ( parentRect.Left + 1 = myrect.Left ) Then
						borders = borders Xor Border3DSide.Left
					End If

					If ( parentRect.Right - 1 = myrect.Right ) Then
						borders = borders Xor Border3DSide.Right
					End If
				End If

				If Not Me.Column.LastItem Then
					borders = borders And Not Border3DSide.Right
				End If
			End If

			Return borders
		End Get
	End Property

	Protected Overrides Function OnMouseUp( e As MouseEventArgs ) As Boolean

		Return MyBase.OnMouseUp( e )

	End Function

	''' <summary>
	''' Only acts while the grid has focus and this cell is the grid's active cell in edit mode.
	''' It then puts focus into the column editor, if that editor can take focus and is editing.
	''' </summary>
	Private Sub ShiftFocusToGrid()
		Dim grid As UltraGrid = TryCast( Me.Column.Layout.Grid, UltraGrid )

		If grid IsNot Nothing AndAlso
			grid.ActiveCell Is Me.Cell AndAlso
			Me.Cell.IsInEditMode AndAlso
			grid.Focused Then

			' Stick the focus back in the embeddable ui element
			' if the element can accept the focus...
			'
			Dim embeddableEditor As EmbeddableEditorBase = Me.Column.Editor

			If Not embeddableEditor Is Nothing AndAlso
				embeddableEditor.CanFocus AndAlso
				embeddableEditor.IsInEditMode Then
				Try
					' UI permission is asserted only for editor types with the same public key
					' as DisposableObject. Any exception while focusing is ignored.
					If DisposableObject.HasSamePublicKey( embeddableEditor.GetType() ) Then
						Dim uip As New System.Security.Permissions.UIPermission( System.Security.Permissions.UIPermissionWindow.AllWindows )
						uip.Assert()
					End If

					embeddableEditor.Focus()
				Catch
				End Try

			End If

		End If
	End Sub

	Protected Overrides Sub OnClick()
		' Clicks are handled in HandleMouseDown which gets called before the UIElement's
		' mouse down.
           
	End Sub

	''' <summary>
	''' The base handler runs first. A left click outside the editor element returns True when
	''' the Edit click action is applied, and False for Ctrl clicks or other actions. Other
	''' cases return the base result.
	''' </summary>
	Protected Overrides Function OnMouseDown( e As MouseEventArgs, adjustableArea As Boolean, ByRef captureMouseForElement As UIElement ) As Boolean

		Dim returnValue As Boolean = MyBase.OnMouseDown( e, adjustableArea, captureMouseForElement )

		Dim cell As UltraGridCell = Me.Cell

		If Not adjustableArea AndAlso e.Button = MouseButtons.Left Then

			' Don't perform the following logic if the mouse down occured in an
			' embeddable ui element; HandleMouseDown handles that case.
			'
			Dim eui As EmbeddableUIElementBase = CType( Me.GetDescendant( GetType(EmbeddableUIElementBase) ), EmbeddableUIElementBase )

			If Not eui Is Nothing Then
				If eui.Rect.Contains( e.X, e.Y ) Then
					Return returnValue
				End If
			End If

			' A control-key click is usually a multi-select key combination. 
			' In that case we don't want to handle the click.
			'
			If (System.Windows.Forms.Control.ModifierKeys And Keys.Control) = Keys.Control Then
				Return False
			End If

			If Me.Column.Band.CellClickActionResolved = CellClickAction.Edit AndAlso cell IsNot Nothing Then

				cell.CheckDisabledWithFlags( True, True )
				' Give the focus back to the grid where required, so that tabbing out
				' of the cell moves to the next cell in the grid.
				'
				Me.ShiftFocusToGrid()

				Return True
			End If

			Return False
		Else

			Dim activeCell As UltraGridCell = Me.Column.Layout.ActiveCell

			' For mouse downs other than LeftMouseDown,
			' shift the focus to the grid if we're keeping this cell in EditMode
			'
			If activeCell Is cell AndAlso
				cell.IsInEditMode Then
				Me.ShiftFocusToGrid()

			ElseIf activeCell IsNot Nothing Then

				' When the cell is not in edit mode and the user clicks on the cell,
				' exit the edit mode of the active cell if applicable.
				' 
				activeCell.ExitEditModeIfApplicable()
			End If

		End If

		Return returnValue
	End Function

	''' <summary>
	''' Measures the cell's display text and returns a rectangle of that size, placed
	''' horizontally within this cell with a 2 pixel inset. For right alignment with a cell
	''' right edge of 200 and text 40 wide, X is 158. For centre alignment with a cell width of
	''' 100 and text 40 wide, X moves by 30. Vertical alignment affects only the measuring
	''' format, not the returned Y. The result is empty when there is no column, no text, or no
	''' inner rectangle.
	''' </summary>
	Private Function PositionDataNodeUIElement( buie As DependentTextUIElement ) As Rectangle
		Dim column As UltraGridColumn = Me.Column

		If column IsNot Nothing Then

			Dim str As String = column.GetCellDisplayText( Me.Row )

			If str Is Nothing Then
				str = String.Empty
			End If

			If str.Length < 1 Then
				Return Rectangle.Empty
			Else


				Dim appearanceData As New AppearanceData()
				Dim dummyRect As Rectangle = Rectangle.Empty

				' Use row's method to get the resolved appearance
				Me.Row.GetCellBounds( Me.Column, dummyRect, appearanceData )

				Dim rect As Rectangle = buie.RectInsideBorders
                   
				If rect.IsEmpty Then
					Return Rectangle.Empty
				End If

				' Assume the grid's font unless modified by the appearance.
				'
				Dim font As Font = Me.Column.Layout.Grid.Font
				Dim gridFont As Font = Nothing

				If appearanceData.HasFontData Then
					' Only a font created from the appearance is disposed later. The grid's
					' own font is used as is and never disposed.
					gridFont = appearanceData.CreateFont( font )
					If Not gridFont Is Nothing Then
						font = gridFont
					End If
				End If

				Dim sf As StringFormat
				' With no flags, text wraps unless the element is single-line.
				Dim sff As StringFormatFlags = CType( 0, StringFormatFlags )
                   
				If Not buie.MultiLine Then
					' This treats the string as a single line of text.
					' This prevents the string from being automatically
					' be broken up into lines at the bounds of the given rect.
					sff = StringFormatFlags.NoWrap
				End If

				If buie.Vertical Then
					sff = sff Or StringFormatFlags.DirectionVertical
				End If

				' Assume TopLeft alignment
				sf = New StringFormat( sff )

				If appearanceData.TextHAlign = HAlign.Left Then
					sf.Alignment = StringAlignment.Near
				ElseIf appearanceData.TextHAlign = HAlign.Right Then
					sf.Alignment = StringAlignment.Far
				ElseIf appearanceData.TextHAlign = HAlign.Center Then
					sf.Alignment = StringAlignment.Center
				End If

				If appearanceData.TextVAlign = VAlign.Top Then
					sf.LineAlignment = StringAlignment.Near
				ElseIf appearanceData.TextVAlign = VAlign.Bottom Then
					sf.LineAlignment = StringAlignment.Far
				ElseIf appearanceData.TextVAlign = VAlign.Middle Then
					sf.LineAlignment = StringAlignment.Center
				End If

				Dim g As Graphics = column.Layout.Grid.CreateGraphics()
				Dim size As Size = g.MeasureString( str, font, rect.Location, sf ).ToSize()
				g.Dispose()
				sf.Dispose()

				' Make sure we cleanup the fonts.
				'
				If Not gridFont Is Nothing Then
					gridFont.Dispose()
				End If
                     
				rect.Size = size

				' Now adjust the position of the dependent ui element so it is within the
				' rect that's set aside for it.
				'
				If appearanceData.TextHAlign = HAlign.Left Then
					rect.Offset( 2, 0 )
				ElseIf appearanceData.TextHAlign = HAlign.Right Then
					rect.X = Me.Rect.Right - rect.Width - 2
				ElseIf appearanceData.TextHAlign = HAlign.Center Then
					Dim rectWidth As Integer = rect.Width
					Dim availRectWidth As Integer = Me.Rect.Width

					rect.X += ( availRectWidth - rectWidth ) \ 2
				End If

				Return rect

			End If

		End If

		Return Rectangle.Empty

	End Function

	Protected Overrides ReadOnly Property WantsMouseHoverNotification As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>
	''' Shows ToolTip of a truncated cell.
	''' </summary>
	''' <remarks>
	''' <para class="body">
	''' This method is invoked when the hover delay time expires. At this point it is time to show the ToolTip if applicable.
	''' If the value of the cell contents is truncated in any way the ToolTip will appear. Otherwise the ToolTip will not be shown.
	''' </para>
	''' </remarks>
	Protected Overrides Sub OnMouseHover()
		' A tooltip is attempted at most once per mouse entry; OnMouseEnter resets
		' toolTipShown.
		If Me.toolTipShown Then
			Return
		End If

		Dim grid As UltraGrid = TryCast( Me.Column.Layout.Grid, UltraGrid )

		If grid Is Nothing Then

			Return
		End If

		Dim pointPos As Point = grid.PointToClient( System.Windows.Forms.Control.MousePosition )
		' For the OnMouseEnter button style, the children are repositioned so the editor
		' button reflects the hover state.
		If Me.Column.ButtonDisplayStyle = ButtonDisplayStyle.OnMouseEnter Then

			Me.DirtyChildElements()
		End If

		Dim showElementToolTip As Boolean = False

		' First check for the scenario that the tooltip displaying style allows showing of
		' tooltips on truncated cells
		If TipStyle.Hide <> Me.Column.Band.TipStyleCellResolved Then

			' Then check that this cell is not currently in edit mode
			If Not Me.HasCell OrElse Me.Cell Is Nothing OrElse Not Me.Cell.IsInEditMode Then

				' An editor element reports truncation itself through IsDataFullyVisible;
				' plain dependent text is measured instead.
				Dim embeddableEditorBaseElement As EmbeddableUIElementBase = DirectCast( Me.GetDescendant( GetType(EmbeddableUIElementBase) ), EmbeddableUIElementBase )

				If embeddableEditorBaseElement IsNot Nothing Then

					' this might be the case if the combo/... display editor button is displayed
					showElementToolTip = Not embeddableEditorBaseElement.IsDataFullyVisible

				Else

					Dim dependentUIE As DependentTextUIElement = DirectCast( Me.GetDescendant( GetType(DependentTextUIElement) ), DependentTextUIElement )
					Dim band As UltraGridBand = Me.Column.Band

					If dependentUIE IsNot Nothing AndAlso band IsNot Nothing Then

						' get the appearance
						Dim appearanceData As New AppearanceData()
						Dim dummyRect As Rectangle = Rectangle.Empty
						Me.Row.GetCellBounds( Me.Column, dummyRect, appearanceData )

						Dim adjustedClipRect As Rectangle

						'get a more accurate ClipRect because the ClipRect from the CellUIE doesn't have it's border deducted from it.
						'see UIElement.ClipChildren
						adjustedClipRect = Me.ClipRect
						adjustedClipRect.Intersect( dependentUIE.Rect )

						Dim oldWidth As Integer = adjustedClipRect.Width
						Dim oldHeight As Integer = adjustedClipRect.Height

						' Get a more accurate new rect for the dependent ui element
						Dim contentRect As Rectangle = PositionDataNodeUIElement( dependentUIE )

						If contentRect.IsEmpty Then
							showElementToolTip = False
						Else
							' Deduct the borders of the dependent element.  (1 on sides, 2 on top/bottom)
							contentRect.Inflate( -1, -2 )

							' remember the contentRect is text bounds rather than the cell bounds.
							' the bounds are drawn from both the cell rect and the dependent rect
							' We assume the cell rect is longer than the dependent rect, hence the +1
							contentRect.Width += 1

							' Text counts as truncated when it runs past either side of the
							' visible clip, or is at least as wide or taller than it.
							If contentRect.Left < adjustedClipRect.Left Or
								contentRect.Right > adjustedClipRect.Right Then
								showElementToolTip = True
							ElseIf contentRect.Width >= oldWidth OrElse contentRect.Height > oldHeight Then
								showElementToolTip = True
							Else
								showElementToolTip = False
							End If

						End If
                          
					End If

				End If
			End If
		End If

		' display the ToolTip if the content is truncated
		If showElementToolTip Then
			Dim t As ToolTip = grid.TooltipTool

			If t IsNot Nothing Then
				' Get the embeddable editor base element, its editor and its owner.
				'
				Dim embeddableEditorBaseElement As EmbeddableUIElementBase = TryCast( Me.GetDescendant( GetType(EmbeddableUIElementBase) ), EmbeddableUIElementBase )

				If embeddableEditorBaseElement IsNot Nothing Then

					Dim activeCellRectInScreenCoords As Rectangle = Me.Rect

					' The editor-driven tooltip covers the whole cell rectangle in screen
					' coordinates.
					t.Show( grid.RectangleToScreen( activeCellRectInScreenCoords ), True, True, True, Rectangle.Empty, False, False, embeddableEditorBaseElement.Editor, embeddableEditorBaseElement.Owner, embeddableEditorBaseElement.OwnerContext )


					Me.toolTipShowing = True
				Else
                       
					Dim dependentUIE As DependentTextUIElement = TryCast( Me.GetDescendant( GetType(DependentTextUIElement) ), DependentTextUIElement )

					If dependentUIE IsNot Nothing Then

						' get the appearance
						Dim appearanceData As New AppearanceData()
						Dim dummyRect As Rectangle = Rectangle.Empty
						Me.Row.GetCellBounds( Me.Column, dummyRect, appearanceData )

						Dim font As Font = Me.Column.Layout.Grid.Font
						Dim gridFont As Font = appearanceData.CreateFont( font )

						If gridFont IsNot Nothing Then
							font = gridFont
						End If

						Dim adjustedClipRect As Rectangle = Me.ClipRect
                           
						Dim contentRect As Rectangle		'is actually the text bounds not the dependent rect, so therefore we shift it
						' The text tooltip is anchored at the cell's clip origin, one pixel
						' higher, and is made at least as tall as the clip.
						contentRect = Me.PositionDataNodeUIElement( dependentUIE )
						contentRect.X = adjustedClipRect.X
						contentRect.Y = adjustedClipRect.Y - 1  'remember there is a 1 pixel UIE border

						If contentRect.Height < adjustedClipRect.Height Then
							contentRect.Height = adjustedClipRect.Height
						End If

						Dim theText As String = Me.Column.GetCellDisplayText( Me.Row )

						contentRect = Me.Column.Layout.Grid.RectangleToScreen( contentRect )

						t.SetMargin( 1, 1, 1, 1 )
						t.ToolTipText = theText
						t.Font = font

						t.Show( contentRect, 0, False, False, True, Rectangle.Empty, False, False )
						Me.toolTipShowing = True

						If Me.toolTipFont IsNot Nothing AndAlso Me.toolTipFont IsNot gridFont Then
							Me.toolTipFont.Dispose()
						End If
						Me.toolTipFont = gridFont
					End If
				End If

			End If

			' Set even if no tooltip tool or element was found, so hovering does not retry
			' until the mouse re-enters.
			Me.toolTipShown = True

		End If

		Return
	End Sub

	Protected Overrides Sub OnMouseEnter()
		Me.mouseEntered = True
         
		Me.DirtyChildElements()
		Me.toolTipShown = False
	End Sub

	Protected Overrides Sub OnMouseLeave()
		' Cleared before the grid check, so it resets even when the grid is not an UltraGrid.
		Me.mouseEntered = False

		Dim grid As UltraGrid = TryCast( Me.Column.Layout.Grid, UltraGrid )
		If grid Is Nothing Then
			Return
		End If

		' Only a tooltip shown by this element is hidden.
		If Me.toolTipShowing AndAlso grid.HasTooltipTool Then
			Me.toolTipShowing = False
			Dim t As ToolTip = grid.TooltipTool

			If t IsNot Nothing Then

				t.Hide()

				If Me.toolTipFont IsNot Nothing Then
					t.Font = grid.Font
				End If

			End If

			If Me.toolTipFont IsNot Nothing Then
				Me.toolTipFont.Dispose()
				Me.toolTipFont = Nothing
			End If
		End If

		' Repositioning on leave removes an editor button that was shown only on mouse enter.
		Me.DirtyChildElements()
	End Sub

	''' <summary>
	''' Returns an <see cref="ISelectableItem"/> for the element that is to be highlighted. (Read-only)
	''' </summary>
	Public Overrides ReadOnly Property SelectableItem As ISelectableItem
		Get
			' With the RowSelect click action, the whole row is highlighted instead of the
			' cell.
			If Me.Column.Band.CellClickActionResolved = CellClickAction.RowSelect Then
				Return Me.Row
			Else
				Return Me.Cell
			End If
		End Get
	End Property

End Class
