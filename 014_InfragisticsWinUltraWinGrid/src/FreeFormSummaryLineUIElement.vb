#If Not WITHPROJECT Then

Imports Infragistics.[Shared]

''' <summary>
''' UI Element that represents one line of free form summaries.
''' </summary>
Public Class FreeFormSummaryLineUIElement
    Inherits Infragistics.Win.UIElement

#Region "Private Variables"

    ''' <summary>
    ''' Holds -1 only until SetLevel runs. The constructor always calls it with a level of 0 or
    ''' more.
    ''' </summary>
    Private _levelIndex As Integer = -1

#End Region ' Private Variables

#Region "Constructor"

    ''' <summary>
    ''' Free-form rows collection ui element constructor.
    ''' </summary>
    Friend Sub New(ByVal parent As Infragistics.Win.UIElement, ByVal level As Integer)

        ' Call the base class constructor, passing in the parent.
        MyBase.New(parent)

        Me.SetLevel(level)
    End Sub

    Friend Sub SetLevel(ByVal level As Integer)

        ' Negative levels are rejected. A level with no free-form summaries simply produces no
        ' children.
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
        ' Old value elements are kept for reuse. Any left over are cleared at the end.
        Dim oldElementsCollection As UIElementsCollection = Me.childElementsCollection

        ' Set the childElementsCollection 'cache' to null. This will cause a lazy evaluation 
        ' on the child elements collection the next time it is requested. Fault case - if up 
        ' to the first level of child elements does not create new instances for all of the
        ' children, then their remaining child elements will no be reused.
        '
        Me.childElementsCollection = Nothing

        ' Get the free form rows collection.
        Dim rowsCollection As RowsCollection = Me.Rows
        If rowsCollection Is Nothing Then Return

        ' Get the associated band.
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = rowsCollection.Band
        If Not band.HasSummaries Then Return

        ' Get the summary values collection.
        Dim summaryValues As Infragistics.Win.UltraWinGrid.SummaryValuesCollection = rowsCollection.SummaryValues
        If summaryValues Is Nothing Then Return

        ' Get the summary settings. 
        Dim summaries As SummarySettingsCollection = band.Summaries

        ' Let's fetch the summaries collection for the level first.
        '
        Dim levelSummaries As New ArrayList()
        ' Fills levelSummaries with the free-form summaries of this line's level only.
        summaries.CollectFreeFormSummaries(Me._levelIndex, levelSummaries)

        Dim areaRect As Rectangle = Me.RectInsideBorders
        Dim hasBorder As Boolean = band.Layout.HasVisibleBorder(band.BorderStyleSummaryValueResolved)
        ' The thickness is read even without a visible border, but it is only applied when
        ' hasBorder is True.
        Dim borderThickness As Integer = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)

        ' Now walk the free form summaries of this level. Only those summaries
        ' that have a left, center or right position will be shown in this area.
        '
        For i As Integer = 0 To levelSummaries.Count - 1

            ' Entries that are not SummarySettings are skipped.
            Dim summary As Infragistics.Win.UltraWinGrid.SummarySettings = TryCast(levelSummaries(i), Infragistics.Win.UltraWinGrid.SummarySettings)

            If summary IsNot Nothing Then

                ' Get the SummaryValue object identified by the SummarySettings object.
                Dim currentValue As Infragistics.Win.UltraWinGrid.SummaryValue = summaryValues.FindValue(summary)
                ' A summary with no computed value is not shown.
                If currentValue Is Nothing Then
                    Continue For
                End If

                ' Resolve the position based on where the user wants to 
                ' show the summary.
                '
                Dim rectSummary As Rectangle = areaRect
                ' The line is split into three equal thirds, and the remainder of the division
                ' goes to the right third. Example: width 301 gives thirds of 100 with
                ' extraBit 1. Left covers X to X+100, Center X+100 to X+200, and Right X+200
                ' to X+301.
                rectSummary.Width = areaRect.Width \ 3
                Dim extraBit As Integer = areaRect.Width Mod 3

                Select Case summary.SummaryPosition
                    Case Infragistics.Win.UltraWinGrid.SummaryPosition.Left
                        ' the rect is set
                    Case Infragistics.Win.UltraWinGrid.SummaryPosition.Center
                        rectSummary.X += rectSummary.Width
                        If hasBorder Then
                            ' Center and Right move left and widen by one border thickness, so
                            ' their left border overlaps the right border of the slot before
                            ' them.
                            rectSummary.X -= borderThickness
                            rectSummary.Width += borderThickness
                        End If

                    Case Infragistics.Win.UltraWinGrid.SummaryPosition.Right
                        rectSummary.X += (2 * rectSummary.Width)
                        rectSummary.Width += extraBit
                        If hasBorder Then
                            rectSummary.X -= borderThickness
                            rectSummary.Width += borderThickness
                        End If

                    ' Summaries with any other position are not placed in this line.
                    Case Else
                        ' Continue in the for loop.
                        Continue For
                End Select

                ' Reuses a value element from the previous layout when one is left.
                Dim childElement As Infragistics.Win.UltraWinGrid.SummaryValueUIElement = DirectCast( _
                    Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, _
                    GetType(SummaryValueUIElement), True), Infragistics.Win.UltraWinGrid.SummaryValueUIElement)

                If childElement Is Nothing Then
                    childElement = New Infragistics.Win.UltraWinGrid.SummaryValueUIElement(Me, currentValue)
                Else
                    childElement.SetSummaryValue(currentValue)
                End If

                childElement.Rect = rectSummary
                Me.ChildElements.Add(childElement)

            End If

        Next i

        If oldElementsCollection IsNot Nothing Then
            ' Drops old value elements that were not reused.
            oldElementsCollection.Clear()
        End If

        oldElementsCollection = Nothing
    End Sub

#End Region ' Base Class Override Methods

End Class

#End If
