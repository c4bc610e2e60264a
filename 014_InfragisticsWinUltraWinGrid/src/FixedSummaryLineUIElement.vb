#If Not WITHPROJECT Then

Option Explicit On

Imports System.Drawing
Imports Infragistics.[Shared]

''' <summary>
''' UI Element that represents one line of fixed summaries.
''' </summary>
Public Class FixedSummaryLineUIElement
    Inherits Infragistics.Win.UIElement

#Region "Private Variables"

    ''' <summary>
    ''' Holds -1 only until SetLevel. The constructor always sets a level of 0 or more.
    ''' </summary>
    Private _levelIndex As Integer = -1

#End Region ' Private Variables

#Region "Constructor"

    ''' <summary>
    ''' Fixed rows area ui element constructor.
    ''' </summary>
    Friend Sub New(ByVal parent As Infragistics.Win.UIElement, ByVal level As Integer)

        ' Call the base class constructor, passing in the parent.
        MyBase.New(parent)

        Me.SetLevel(level)
    End Sub

    Friend Sub SetLevel(ByVal level As Integer)

        ' Negative levels throw. Any non-negative level is accepted, and one without fixed
        ' summaries yields no children.
        If level < 0 Then
            Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_148"), level, StringResources.GetString("LE_ArgumentOutOfRangeException_344"))
        End If

        Me._levelIndex = level
    End Sub

    Private ReadOnly Property Rows() As RowsCollection
        Get
            Return DirectCast(Me.GetContext(GetType(RowsCollection), True), RowsCollection)
        End Get
    End Property

#End Region ' Constructor

#Region "BlockRows Blocks"

''' <summary>
''' Returns the column's horizontal start and width in the scroll region's coordinates
''' through origin and extent.
''' </summary>
Friend Sub GetHeaderXExtents(ByVal column As UltraGridColumn, ByRef origin As System.Int32, ByRef extent As System.Int32)
' get the starting column region
'
Dim scrollRegion As ColScrollRegion = CType(Me.GetContext(GetType(ColScrollRegion), True), ColScrollRegion)

origin = -1
' Both start at -1. The group branch always overwrites them.
extent = -1

' A column inside a group with a header is measured from the group header plus the
' column's place in it. Any other column is measured by its own header.
If Nothing IsNot column.Group AndAlso Nothing IsNot column.Group.Header Then
Dim gheader As HeaderBase = column.Group.Header
Dim gRel As Integer = 0
Dim gOrig As Integer = 0

gheader.CalculateHorizontalBounds(StepKind.VisiblePosition, ColumnPlacement.StyleLineAdjusted, gOrig, gRel, scrollRegion)

' get the starting points of the header
'
Dim headerRectNO As New Rectangle(0, 0, 0, 0)

headerRectNO.X = gheader.GetScrollOriginOffset(scrollRegion, True)

' get the offsets in the header's coordinate system
'
Dim headerAreaRect As New Rectangle(0, 0, 0, 0)
Dim headerAreaRectNO As New Rectangle(0, 0, 0, 0)

' Fills headerAreaRect with the column's cell bounds, whose X and Width are used
' below.
column.GetCellBounds(headerAreaRect, headerAreaRectNO)

' if the header is the first visible header..
'
If gheader.FirstItem Then
	' then subtract the preRowsAreaExtent from the start of the col region
	headerAreaRect.Offset(-gheader.Band.PreRowAreaExtent, 0)
End If

' Example: gOrig 100, cell X 5 and RelativeOrigin 20 give origin 125.
origin = gOrig + headerAreaRect.X + column.RelativeOrigin
extent = headerAreaRect.Width

Else
column.Header.CalculateHorizontalBounds(StepKind.VisiblePosition, ColumnPlacement.StyleLineAdjusted, origin, extent, scrollRegion)
End If
End Sub

#End Region ' BlockRows Blocks

#Region "Base Class Override Methods"

    ''' <summary>
    ''' Only called if the specified elementResolves is true.
    ''' </summary>
    ''' <param name="appearance"></param>
    ''' <param name="requestedProps"></param>
    Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, _
                                           ByRef requestedProps As AppearancePropFlags)
        Return
    End Sub

    ''' <summary>
    ''' BorderStyle for the UIElement.
    ''' </summary>
    Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
        Get
            Return UIElementBorderStyle.None
        End Get
    End Property

    Protected Overrides Sub DrawBackColor(ByRef drawParams As Infragistics.Win.UIElementDrawParams)
        Return
    End Sub

    ''' <summary>
    ''' Override of PositionChildElements.
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' Old value elements are kept for reuse and the rest are cleared at the end.
        Dim oldElementsCollection As UIElementsCollection = Me.childElementsCollection

        ' Set the childElementsCollection 'cache' to null. This will cause a lazy evaluation 
        ' on the child elements collection the next time it is requested. Fault case - if up 
        ' to the first level of child elements does not create new instances for all of the
        ' children, then their remaining child elements will no be reused.
        '
        Me.childElementsCollection = Nothing

        ' Get the fixed row collection for the band.
        Dim rowsCollection As RowsCollection = Me.Rows
        If rowsCollection Is Nothing Then Return

        ' Get the associated band.
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = rowsCollection.Band
        If Not band.HasSummaries Then Return

        Dim summaryValues As Infragistics.Win.UltraWinGrid.SummaryValuesCollection = rowsCollection.SummaryValues
        If summaryValues Is Nothing Then Return

        ' Get the summary settings.
        Dim summaries As SummarySettingsCollection = band.Summaries

        ' Let's fetch the summaries collection for the level first.
        '
        Dim levelSummaries As New ArrayList()
        ' Fills levelSummaries with the fixed summaries of this line's level only.
        summaries.CollectFixedSummaries(Me._levelIndex, levelSummaries)

        ' Calculate the rects to be used when iterating through 
        ' the columns that display the summary.
        '
        Dim areaRect As Rectangle = Me.RectInsideBorders

        ' Get border thickness for the summary values.
        Dim drawBorderAroundSummaryValues As Boolean = band.Layout.HasVisibleBorder(band.BorderStyleSummaryValueResolved)
        ' The thickness is read even without a visible border, but it is only used when
        ' drawBorderAroundSummaryValues is True.
        Dim summaryValueBorderThickness As Integer = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)

        ' At this point, levelSummaries would only contain fixed summaries.
        '
        For i As Integer = 0 To levelSummaries.Count - 1

            Dim summary As SummarySettings = TryCast(levelSummaries(i), SummarySettings)

            If summary IsNot Nothing Then

                ' Get the SummaryValue object identified by the SummarySettings object.
                Dim currentValue As Infragistics.Win.UltraWinGrid.SummaryValue = summaryValues.FindValue(summary)
                If currentValue Is Nothing Then
                    Continue For
                End If

                ' Get the column the summary is positioned in. If this is nothing, we do not display the
                ' the summary value.
                Dim column As UltraGridColumn = summary.SummaryPositionColumnResolved

                ' A summary with no resolved position column is not shown.
                If column IsNot Nothing Then
                    ' Get the left and width for the column.
                    Dim left As Integer
                    Dim extent As Integer
                    GetHeaderXExtents(column, left, extent)

                    ' If the width is positive, then we'll want to place the item's ui element.
                    '
		If extent >= 0 Then
			' account for partial columns
			'
			Dim leftOffset As Integer = 0
			' A column scrolled partly past the left edge is clipped to start
			' there. Example: left 40, areaRect.X 50 and extent 100 give left 50
			' and extent 90.
			If left < areaRect.X Then leftOffset = areaRect.X - left

			left += leftOffset
			extent -= leftOffset
			If extent < 0 Then Continue For

                        ' Calculate the rect for the column.
                        Dim rectColumn As New Rectangle(left, areaRect.Y, extent, areaRect.Height)

                        ' Create an instance of the summary value ui element.
                        Dim childElement As Infragistics.Win.UltraWinGrid.SummaryValueUIElement = DirectCast( _
                            Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, _
                            GetType(SummaryValueUIElement), True), Infragistics.Win.UltraWinGrid.SummaryValueUIElement)

                        If childElement Is Nothing Then
                            ' Otherwise a value element from the previous layout is reused and
                            ' given this summary value.
                            childElement = New Infragistics.Win.UltraWinGrid.SummaryValueUIElement(Me, currentValue)
                        Else
                            childElement.SetSummaryValue(currentValue)
                        End If

                        If drawBorderAroundSummaryValues Then
                            ' If we're the first one, don't push us out of bounds of our parent.
                            If rectColumn.X > Me.Rect.X Then
                                ' Every value not starting at the line's left edge moves left
                                ' one border thickness, so its left border overlaps its
                                ' neighbour's right border.
                                rectColumn.X -= summaryValueBorderThickness
                                rectColumn.Width += summaryValueBorderThickness
                            End If
                        Else
                            ' Don't draw outside our bounds of our row.
                            If rectColumn.Right > areaRect.Right Then
                                ' Without borders, the right edge is clamped to the line.
                                rectColumn.Width = areaRect.Right - rectColumn.Left
                            End If

                            ' Don't draw outside our bounds of our row.
                            If rectColumn.Left < areaRect.Left Then
                                rectColumn.X = areaRect.Left
                            End If
                        End If

                        childElement.Rect = rectColumn
                        Me.ChildElements.Add(childElement)
                    End If ' If extent >= 0

                End If
            End If

        Next i

        If oldElementsCollection IsNot Nothing Then
            ' Discards old value elements that no summary reused.
            oldElementsCollection.Clear()
        End If

        oldElementsCollection = Nothing
    End Sub

#End Region ' Base Class Override Methods

End Class

#End If
