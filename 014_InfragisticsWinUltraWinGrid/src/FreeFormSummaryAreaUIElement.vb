#If Not WITHPROJECT Then

''' <summary>
''' Holds one FreeFormSummaryLineUIElement per level of free-form summaries, stacked top to
''' bottom. It resolves no appearance, draws no border and paints no background.
''' </summary>
Public Class FreeFormSummaryAreaUIElement
    Inherits UIElement

#Region "Constructor"

    ''' <summary>
    ''' Free form rows collection ui element constructor.
    ''' </summary>
    Friend Sub New(ByVal parent As UIElement)
        ' Call the base class constructor passing in the parent.
        '
        MyBase.New(parent)
    End Sub

#End Region  ' Constructor

#Region "BlockRows Blocks"

    Private ReadOnly Property Rows() As RowsCollection
        Get
            ' Resolved through the context chain from the enclosing footer's primary context.
            Return DirectCast(Me.GetContext(GetType(RowsCollection), True), RowsCollection)
        End Get
    End Property

    ''' <summary>
    ''' Returns the associated summary values collection.
    ''' </summary>
    Friend ReadOnly Property SummaryValues() As SummaryValuesCollection
        Get
            Return DirectCast(Me.GetContext(GetType(SummaryValuesCollection), True), SummaryValuesCollection)
        End Get
    End Property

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

    Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
        ' Leaves the parent footer's background unpainted over.
        Return
    End Sub

    ''' <summary>
    ''' Override of PositionChildElements.
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' Old lines are kept so ExtractExistingElement can reuse them. The rest are cleared at
        ' the end.
        Dim oldElementsCollection As UIElementsCollection = Me.childElementsCollection
        ' Set the childElementsCollection 'cache' to null. This will cause a lazy evaluation 
        ' on the child elements collection the next time it is requested. Fault case - if up 
        ' to the first level of child elements does not create new instances for all of the
        ' children, then their remaining child elements will no be reused.
        '
        Me.childElementsCollection = Nothing

        ' Get the free form rows collection.
        '
        Dim rowsCollection As RowsCollection = Me.Rows
        If rowsCollection Is Nothing Then Return

        ' Check the associated band.
        '
        Dim band As UltraGridBand = rowsCollection.Band
        If Not band.HasSummaries Then Return

        Dim summaries As SummarySettingsCollection = band.Summaries

        Dim valuesCollection As Infragistics.Win.UltraWinGrid.SummaryValuesCollection = rowsCollection.SummaryValues
        If valuesCollection Is Nothing Then Return

        ' Check caption visability.
        '
        Dim captionVisible As Boolean = band.SummaryFooterCaptionVisibleResolved
        Dim fixedRowsAvailable As Boolean = summaries.HasFixedSummaries

        Dim areaRect As Rectangle = Me.RectInsideBorders

        ' Create and add a child ui element for the free from summary values rows.
        ' Account for the vertical offset into the rows.
        '
        Dim levelIndex As Integer = 0
        ' Walks levels from 0 and stops at the first level with zero or negative height. A
        ' level after such a gap is never laid out.
        Do

            Dim totalRowHeight As Integer = valuesCollection.GetFreeFormSummaryHeight(levelIndex)
            If totalRowHeight <= 0 Then Exit Do

            Dim childElement As FreeFormSummaryLineUIElement = CType(Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, GetType(FreeFormSummaryLineUIElement), True), FreeFormSummaryLineUIElement)
            If childElement Is Nothing Then
                childElement = New FreeFormSummaryLineUIElement(Me, levelIndex)
            Else
                ' A reused line is given this iteration's level.
                childElement.SetLevel(levelIndex)
            End If

            Dim rectRow As Rectangle = areaRect
            rectRow.Height = totalRowHeight

            Dim isFirstElement As Boolean = (0 = levelIndex)
            Dim summaryValueBorderThickness As Integer

            ' Only apply the border thickness if this is not the first row.
            '
            If Not isFirstElement Then

                ' Every line but the first moves up by one value border thickness, so adjacent
                ' lines share a border line.
                If band.Layout.HasVisibleBorder(band.BorderStyleSummaryValueResolved) Then
                    summaryValueBorderThickness = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)
                    rectRow.Y -= summaryValueBorderThickness
                    rectRow.Height += summaryValueBorderThickness
                End If
            End If

            ' A line is last when the following level reports no height.
            Dim lastElement As Boolean = (0 >= valuesCollection.GetFreeFormSummaryHeight(1 + levelIndex))

            ' If it's the last row, then ensure that we use all the rect available by
            ' setting the bottom at the bottom of the free form area.
            '
            If lastElement Then
                ' The last line is stretched to the bottom of the area, so no leftover height
                ' stays empty.
                rectRow.Height = areaRect.Bottom - rectRow.Top
            End If

            ' Uses the old Bottom, so it must come before Y is moved.
            areaRect.Height = areaRect.Bottom - rectRow.Bottom
            areaRect.Y = rectRow.Bottom

            childElement.Rect = rectRow

            Me.ChildElements.Add(childElement)

            levelIndex += 1
        Loop

        If oldElementsCollection IsNot Nothing Then
            oldElementsCollection.Clear()
        End If
        oldElementsCollection = Nothing
    End Sub

#End Region ' Base Class Override Methods

End Class

#End If
