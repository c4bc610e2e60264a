#If Not WITHPROJECT Then

''' <summary>
''' Holds one FixedSummaryLineUIElement per level of fixed summaries, stacked top to bottom. It
''' resolves no appearance, draws no border and paints no background of its own.
''' </summary>
Public Class FixedSummaryAreaUIElement
    Inherits UIElement

#Region "Constructor"

    Friend Sub New(ByVal parent As UIElement)
        ' Call the base class constructor passing in the parent.
        '
        MyBase.New(parent)
    End Sub

#End Region  ' Constructor

#Region "BlockRows Blocks"

    Private ReadOnly Property Rows() As RowsCollection
        Get
            ' Found through the context chain, which the enclosing SummaryFooterUIElement
            ' supplies as its primary context.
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
        ' No background is painted, so the parent footer's background is left as drawn.
        Return
    End Sub

    ''' <summary>
    ''' Override of PositionChildElements.
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' Old lines are kept for reuse. Those not reused are cleared at the end.
        Dim oldElementsCollection As UIElementsCollection = Me.childElementsCollection
        ' Set the childElementsCollection 'cache' to null. This will cause a lazy evaluation 
        ' on the child elements collection the next time it is requested. Fault case - if up 
        ' to the first level of child elements does not create new instances for all of the
        ' children, then their remaining child elements will no be reused.
        '
        Me.childElementsCollection = Nothing

        ' Get the rows collection.
        '
        Dim rowsCollection As RowsCollection = Me.Rows
        If rowsCollection Is Nothing Then Return

        ' Get the associated band.
        '
        Dim band As UltraGridBand = rowsCollection.Band
        If Not band.HasSummaries Then Return

        Dim summaries As SummarySettingsCollection = band.Summaries

        Dim valuesCollection As Infragistics.Win.UltraWinGrid.SummaryValuesCollection = rowsCollection.SummaryValues
        If valuesCollection Is Nothing Then Return

        ' Check caption visability.
        '
        Dim captionVisible As Boolean = band.SummaryFooterCaptionVisibleResolved
        Dim freeFormRowsAvailable As Boolean = summaries.HasFreeFormSummaries

        Dim areaRect As Rectangle = Me.RectInsideBorders

        ' Create and add a child ui element for the summary values rows.
        ' Account for the vertical offset into the rows.
        '
        Dim levelIndex As Integer = 0
        ' Levels are numbered from 0. The loop stops at the first level whose height is zero
        ' or less, so no later level is shown.
        Do

            Dim totalRowHeight As Integer = valuesCollection.GetFixedSummaryHeight(levelIndex)
            If totalRowHeight <= 0 Then Exit Do

            Dim childElement As FixedSummaryLineUIElement = CType(Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, GetType(FixedSummaryLineUIElement), True), FixedSummaryLineUIElement)
            If childElement Is Nothing Then
                childElement = New FixedSummaryLineUIElement(Me, levelIndex)
            Else
                ' A reused line is pointed at the current level.
                childElement.SetLevel(levelIndex)
            End If

            Dim rectRow As Rectangle = areaRect
            rectRow.Height = totalRowHeight

            Dim isFirstElement As Boolean = (0 = levelIndex)
            Dim summaryValueBorderThickness As Integer

            ' Only apply the border thickness if this is not the first row.
            If Not isFirstElement Then
                ' Lines after the first move up one value border thickness to overlap the
                ' previous line's bottom border. Example: thickness 1 and height 18 give Y - 1
                ' and height 19.
                If band.Layout.HasVisibleBorder(band.BorderStyleSummaryValueResolved) Then
                    summaryValueBorderThickness = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)

                    rectRow.Y -= summaryValueBorderThickness
                    rectRow.Height += summaryValueBorderThickness
                End If
            End If

            ' A line is last when the next level has no height.
            Dim lastElement As Boolean = (0 >= valuesCollection.GetFixedSummaryHeight(1 + levelIndex))

            ' If it's the last row, then ensure that we use all the rect available by
            ' setting the bottom at the bottom of the fixed summary area.
            If lastElement Then
                ' The last line takes any leftover height down to the bottom of the area.
                rectRow.Height = areaRect.Bottom - rectRow.Top

            End If

            ' Height is computed from the old Bottom before Y moves down to the next free
            ' position.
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
