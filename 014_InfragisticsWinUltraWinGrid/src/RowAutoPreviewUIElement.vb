' Draws a row's Description text inside a fixed rectangle given at construction. The row comes
' from the parent element's context, and the border style and appearance resolve through that row
' and its band. PositionChildElements reuses an existing TextUIElement child or creates one, and
' sets it to wrap multiline text. It then places the text inside the rectangle, shrunk by the row
' border width and the band's AutoPreviewIndentation.
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

''' <summary>
''' An object deriving from <b>UIElement</b> used to display an UltraGridRow's Description property (AutoPreview)
''' </summary>
Public Class RowAutoPreviewUIElement
	Inherits UIElement

#Region "Constructor"

	Friend Sub New(ByVal parent As UIElement, ByVal rect As Rectangle)
		MyBase.New(parent)
		Me.rectValue = rect
	End Sub

#End Region

#Region "Properties/Methods"

	''' <summary>
	''' Specifies the type of border that is drawn by the UIElement.
	''' </summary>
	''' <remarks>
	''' <p class="body">This property is used to return the applicable border style for this UIElement object.  </p>
	''' </remarks>
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			' Row is read from the parent's context, so the parent must be able to supply an
			' UltraGridRow.
			Return Me.Row.Band.BorderStyleRowResolved
		End Get
	End Property

	Public ReadOnly Property Row() As UltraGridRow
		Get
			Return CType(Me.Parent.GetContext(GetType(UltraGridRow)), UltraGridRow)
		End Get
	End Property

	Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
		Me.Row.ResolveAppearance(appearance, requestedProps, True)
	End Sub

	Protected Overrides Sub PositionChildElements()
		Dim oldChildElements As UIElementsCollection = Me.ChildElements
		' The old children stay in oldChildElements so a TextUIElement can be pulled out and
		' reused. Only that text element is added back.
		childElementsCollection = Nothing

		Dim autoPreviewString As String = Nothing

		autoPreviewString = Me.Row.Description

		Dim textElement As TextUIElement = CType(UIElement.ExtractExistingElement(oldChildElements, GetType(TextUIElement), True), TextUIElement)

		If textElement Is Nothing Then
			textElement = New TextUIElement(Me, autoPreviewString)
		Else
			textElement.Text = autoPreviewString
		End If

		textElement.MultiLine = True
		textElement.WrapText = True

		Dim rectangle As Rectangle = Me.rectValue

		Dim spaceBetweenRowCells As Integer = Me.Row.Layout.GetBorderWidth(Me.Row.Band.BorderStyleRowResolved)

		Dim cellMargin As Int32 = 0

		Dim intercellSpacing As Int32 = 0

		' cellMargin and intercellSpacing are zero, so only the border width moves the text.
		' Example: with border 1 and X=10, Width=200, Y=5, the result is X=11, Width=198, Y=7,
		' with the extra 1 added on Y.
		rectangle.X = rectangle.X + cellMargin + intercellSpacing + spaceBetweenRowCells

		rectangle.Width = rectangle.Width - 2 * (cellMargin + intercellSpacing + spaceBetweenRowCells)

		rectangle.Height -= 2 * spaceBetweenRowCells

		rectangle.Y = rectangle.Y + 1 + cellMargin + spaceBetweenRowCells

		Dim indentation As Int32 = 0

		If Not (Me.Row Is Nothing) Then

			indentation = Me.Row.Band.AutoPreviewIndentation

		End If

		' Indentation applies only if it leaves some width. For example, 20 on width 198 shifts X
		' by 20 and leaves width 178, while an indentation of 198 or more is ignored.
		If indentation > 0 AndAlso indentation < rectangle.Width Then

			rectangle.Offset(indentation, 0)

			rectangle.Width -= indentation

		End If

		textElement.Rect = rectangle

		Dim appearance As AppearanceData = New AppearanceData()

		Dim requestedProps As AppearancePropFlags = CType(48L, AppearancePropFlags)

		Me.InitAppearance(appearance, requestedProps)

		MyBase.ChildElements.Add(textElement)
	End Sub

#End Region

#Region "Private Variables"

	Private rectValue As Rectangle

#End Region

	Public Overrides ReadOnly Property BorderSides() As Border3DSide
		Get
			Return Border3DSide.All
		End Get
	End Property

End Class
