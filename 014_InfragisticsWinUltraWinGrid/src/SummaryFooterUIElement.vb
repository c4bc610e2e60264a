#If Not WITHPROJECT Then

Option Explicit On

Imports System.Drawing
Imports Infragistics.[Shared]

''' <summary>
''' The ui element for a summary footer.
''' </summary>
Public Class SummaryFooterUIElement
    Inherits UIElement

#Region "Constructor"

    ''' <summary>
    ''' Summary footer ui element constructor.
    ''' </summary>
    Public Sub New(ByVal parent As UIElement, ByVal rows As RowsCollection)
        MyBase.New(parent)
        ' Rows are required here. SetRows may later clear them with Nothing, so the members
        ' below check for that.
        If Nothing Is rows Then Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_342"), StringResources.GetString("LE_ArgumentNullException_343"))
        Me.SetRows(rows)
    End Sub

    Friend Sub SetRows(ByVal value As RowsCollection)
        ' The rows are stored as the primary context, which is how child elements find them
        ' through GetContext.
        MyBase.PrimaryContext = value ' value may be nothing
    End Sub

#End Region  ' Constructor

#Region "BlockRows Blocks"

    Friend ReadOnly Property Rows() As RowsCollection
        Get
            Return CType(MyBase.PrimaryContext, RowsCollection)
        End Get
    End Property

    Friend ReadOnly Property SummaryValues() As SummaryValuesCollection
        Get
            ' RowsCollection has the summary values associated with the rows.
            Dim rowsCollection As RowsCollection = Me.Rows
            ' Returns Nothing while no rows are set.
            Return If(rowsCollection Is Nothing, Nothing, rowsCollection.SummaryValues)
        End Get
    End Property

    Public Overrides Function GetContext(ByVal type As Type, _
                                         ByVal checkParentElementContexts As Boolean) As Object

        ' Return the summary values of the rows if they are requested.
        '
        If GetType(SummaryValuesCollection) Is type Then
            Dim rowsCollection As RowsCollection = Me.Rows
            ' Descendants asking for a SummaryValuesCollection get the one belonging to this
            ' footer's rows. Other requests fall through to the base lookup.
            Return If(Nothing Is rowsCollection, Nothing, rowsCollection.SummaryValues)
        End If

        Return MyBase.GetContext(type, checkParentElementContexts)
    End Function


''' <summary>
''' Overridden. Controls the level to which a particular element is searched for contexts. 
''' </summary>
''' <param name="type">The <see cref="Type"/> of the context being searched for.</param>
''' <param name="contexts">One or more contexts. Could be Nothing or may be an empty array and may contain Nothings in them.</param>
Protected Overrides Function ContinueDescendantSearch(ByVal type As Type, ByVal contexts() As Object) As Boolean
        ' Stop the search through the ui element chain when a foreign context is encountered.
        '
        If contexts IsNot Nothing Then
            ' The type of our own rows collection is used below to recognize a rows collection
            ' supplied by another element.
            Dim context As Object = Me.PrimaryContext
            Dim targetType As Type = If(context Is Nothing, Nothing, context.GetType())

Dim i As Integer
For i = 0 To contexts.Length - 1
                Dim cur As Object = contexts(i)
                If cur IsNot Nothing Then
                    ' A row or cell context belongs to the row elements, not to this footer,
                    ' so the search goes no deeper.
                    If TypeOf cur Is UltraGridRow OrElse TypeOf cur Is UltraGridCell Then
                        Return False
                    End If

                    Dim curType As Type = cur.GetType()

                    ' Stop the search at a SummaryValuesCollection other than the one
                    ' of our rows.
                    '
                    If GetType(SummaryValuesCollection) Is curType AndAlso cur IsNot Me.SummaryValues Then
                        Return False
                    End If

                    ' Stop searching for a RowsCollection as it is currently
                    ' supplied as the primary context by another ui element.
                    '
                    If targetType Is curType AndAlso cur IsNot context Then
                        Return False
                    End If
                End If
            Next
        End If

        ' Nothing, an empty array, or an array holding only Nothing lets the search continue.
        Return True
    End Function

    ''' <summary>
    ''' Only called if the specified elementResolves is true.
    ''' </summary>
    ''' <param name="appearance"></param>
    ''' <param name="requestedProps"></param>
    Protected Overrides Sub InitAppearance(ByRef appearance As Infragistics.Win.AppearanceData, _
                                           ByRef requestedProps As AppearancePropFlags)

        Dim sv As SummaryValuesCollection = Me.SummaryValues
        If sv IsNot Nothing Then
            sv.ResolveSummaryFooterAppearance(appearance, requestedProps)
        End If
    End Sub

    ''' <summary>
    ''' BorderStyle for the UIElement.
    ''' </summary>
    Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
        Get
            ' Falls back to the base border style while no rows are set.
            Dim rowsCollection As RowsCollection = Me.Rows
            If rowsCollection Is Nothing Then Return MyBase.BorderStyle
            Return rowsCollection.Band.BorderStyleSummaryFooterResolved
        End Get
    End Property

#End Region  ' Rows Blocks

#Region "Draw Methods"

    ''' <summary>
    ''' Override of PositionChildElements
    ''' </summary>
    Protected Overrides Sub PositionChildElements()
        ' The previous children are kept so ExtractExistingElement can reuse them below.
        ' Whatever is not reused is cleared at the end.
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
        ' With no rows, no summaries or no values, the footer ends up with no child elements.
        If rowsCollection Is Nothing Then Return

        ' Get the associated band.
        '
        Dim band As UltraGridBand = rowsCollection.Band
        If Not band.HasSummaries Then Return

        Dim valuesCollection As Infragistics.Win.UltraWinGrid.SummaryValuesCollection = rowsCollection.SummaryValues
        If valuesCollection Is Nothing Then Return

        Dim summaries As SummarySettingsCollection = band.Summaries

        ' Check caption visability.
        '
        Dim captionVisible As Boolean = band.SummaryFooterCaptionVisibleResolved

        Dim fixedAvailable As Boolean = summaries.HasFixedSummaries
        Dim freeFormAvailable As Boolean = summaries.HasFreeFormSummaries

        Dim areaRect As Rectangle = Me.RectInsideBorders

        If captionVisible Then

            Dim totalCaptionHeight As Integer = valuesCollection.GetCaptionHeight()

' Reuses a caption element from the previous layout when there is one.
Dim childElement As SummaryFooterCaptionUIElement = CType(Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, GetType(SummaryFooterCaptionUIElement), True), SummaryFooterCaptionUIElement)
            If childElement Is Nothing Then
                childElement = New SummaryFooterCaptionUIElement(Me)
            End If

            Dim rectCaption As Rectangle = areaRect
            rectCaption.Height = totalCaptionHeight

            ' Use the element layout related methods to determine whether to draw the header borders.
            '
            If band.Layout.HasVisibleBorder(band.BorderStyleSummaryFooterResolved) AndAlso band.Layout.HasVisibleBorder(band.BorderStyleSummaryFooterCaptionResolved) Then

                ' With both footer and caption borders visible, the caption moves up and out
                ' by one border thickness so its borders overlap the footer's. Example:
                ' thickness 1, areaRect (0,10,200,50), caption height 20 gives a caption of
                ' (-1,9,202,21).
                Dim borderThickness As Integer = band.Layout.GetBorderThickness(band.BorderStyleSummaryFooterResolved)

                areaRect.Y -= borderThickness
                areaRect.Height += borderThickness

                totalCaptionHeight += borderThickness

                If Not fixedAvailable AndAlso Not freeFormAvailable Then

                    ' With no fixed or free-form values below it, the caption absorbs a second
                    ' border thickness.
                    totalCaptionHeight += borderThickness
                End If

                rectCaption.Y = areaRect.Y
                rectCaption.Height = totalCaptionHeight
                rectCaption.X -= borderThickness
                rectCaption.Width += (2 * borderThickness)
            End If

            ' Height must be computed before Y moves, since it uses the old Bottom. Continuing
            ' the example: 60 - 30 gives height 30 starting at Y 30.
            areaRect.Height = areaRect.Bottom - rectCaption.Bottom
            areaRect.Y = rectCaption.Bottom

            childElement.Rect = rectCaption
            Me.ChildElements.Add(childElement)
        End If

        ' Stays 0 when value borders are not drawn.
        Dim borderThicknessValue As Integer = 0

        ' The band.BorderStyleSummaryValueResolved can be UIElementBorderResolved so check for the resolved
        ' border style separately.
        '
        If band.Layout.HasVisibleBorder(band.BorderStyleSummaryFooterResolved, band.BorderStyleSummaryValueResolved) Then

            ' The value areas widen by one value border thickness on each side, so the outer
            ' value borders overlap the footer's side borders.
            borderThicknessValue = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)

            areaRect.X -= borderThicknessValue
            areaRect.Width += (2 * borderThicknessValue)

            ' Without a caption, the values also move up over the footer's top border. With a
            ' caption, the next block handles the top edge.
            If Not captionVisible Then
                areaRect.Y -= borderThicknessValue
                areaRect.Height += borderThicknessValue
            End If

            ' Extends the bottom by one value border thickness.
            areaRect.Height += borderThicknessValue

        End If

        If captionVisible AndAlso band.Layout.HasVisibleBorder(band.BorderStyleSummaryFooterCaptionResolved, band.BorderStyleSummaryValueResolved) Then
            Dim borderThickness As Integer = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)

            ' The values move up one value border thickness to share the line at the caption's
            ' bottom.
            areaRect.Y -= borderThickness
            areaRect.Height += borderThickness

        End If

        ' Create and add a child ui element for the fixed summary values.
        '
        If fixedAvailable Then

            Dim totalFixedSummaryHeight As Integer = valuesCollection.GetFixedTotalHeight()

Dim childElement As FixedSummaryAreaUIElement = CType(Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, GetType(FixedSummaryAreaUIElement), True), FixedSummaryAreaUIElement)
            If childElement Is Nothing Then
                childElement = New FixedSummaryAreaUIElement(Me)
            End If

            Dim rectValues As Rectangle = areaRect

            If Not freeFormAvailable Then

                ' With no free-form area below, the fixed area takes all remaining height
                ' instead of its computed total.
                totalFixedSummaryHeight = areaRect.Height

            End If

            rectValues.Height = totalFixedSummaryHeight
            ' Same order as for the caption: shrink using the old Bottom, then move Y.
            areaRect.Height = areaRect.Bottom - rectValues.Bottom
            areaRect.Y = rectValues.Bottom

            childElement.Rect = rectValues

            Me.ChildElements.Add(childElement)
        End If

        ' Create and add a child ui element for the free form summaries.
        '
        If freeFormAvailable Then

Dim childElement As FreeFormSummaryAreaUIElement = CType(Infragistics.Win.UIElement.ExtractExistingElement(oldElementsCollection, GetType(FreeFormSummaryAreaUIElement), True), FreeFormSummaryAreaUIElement)
            If childElement Is Nothing Then
                childElement = New FreeFormSummaryAreaUIElement(Me)
            End If

            If fixedAvailable Then
                ' When a fixed area sits above, the free-form area moves up one value border
                ' thickness so both share one border line.
                If band.Layout.HasVisibleBorder(band.BorderStyleSummaryValueResolved) Then
                    Dim borderThickness As Integer = band.Layout.GetBorderThickness(band.BorderStyleSummaryValueResolved)

                    areaRect.Y -= borderThickness
                    areaRect.Height += borderThickness
                End If
            End If

            ' The free-form area takes everything left below the fixed area.
            childElement.Rect = areaRect

            Me.ChildElements.Add(childElement)
        End If

        If oldElementsCollection IsNot Nothing Then
            ' Discards old children that were not reused above.
            oldElementsCollection.Clear()
        End If
        oldElementsCollection = Nothing
    End Sub

#End Region  ' Draw Methods

End Class

#End If
