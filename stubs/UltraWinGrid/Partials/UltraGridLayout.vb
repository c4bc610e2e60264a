' Members that part 014's own class UltraGridLayout uses but its files do not hold (plain stand-ins).

Partial Class UltraGridLayout

    ''' <summary>Deserialization entry; the layout starts from its defaults.</summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Me.New()
    End Sub

    Friend Sub ResolveAppearance(ByRef appData As AppearanceData, ByRef request As AppearanceMergeRequest)
        Me.MergeLayoutAppearance(appData, request, AppearanceSlot.Appearance)
    End Sub

    Public Function BaseLayoutItemsDelayed(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function CalculateGroupCaptionDimensions(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property CancellingEditOperationFlag As Object

    Public Property CellInEditMode As Object

    Public Function DirtyCachedAppearanceData() As Object
        Return Nothing
    End Function

    Public Function DirtyChildElements(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function DirtyGridElement(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function DirtyMetrics() As Object
        Return Nothing
    End Function

    Public Function DynamicSortVersionIncrement() As Object
        Return Nothing
    End Function

    Public Property EditorInEditMode As Object

    Public Property EmbeddableElementBeingEdited As Object

    Public Property EmbeddableElementBeingEdited_ColScrollRegion As Object

    Public Property EmbeddableElementBeingEdited_RowScrollRegion As Object

    Public Function EnsureAllowedStyle(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property ForceExitEditOperationFlag As Object

    Public Function GenerateElementsAndPositionRowScrollRegions(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    ''' <summary>The active row scroll region, or the given one when there is none.</summary>
    Friend Function GetActiveRowScrollRegion(ByVal fallback As RowScrollRegion) As RowScrollRegion
        Return If(Me.ActiveRowScrollRegion, fallback)
    End Function

    Public Function GetBorderThickness(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetRowUIElement(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function GetSynchronizedColumnLists(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function HasBorder(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function HasVisibleBorder(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InitFrom(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InitializeFrom(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InternalUpdateSummaries() As Object
        Return Nothing
    End Function

    Public Function InvalidateColScrollRegions(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function InvalidateScrollCache(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function PreRowAreaAtLeftEdgeOfBand(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function RecalculateScrollableWidth(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResetCachedAppearance() As Object
        Return Nothing
    End Function

    Public Function ResetScrollBarLook() As Object
        Return Nothing
    End Function

    Public Function ResolveLayoutAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolvePrintAppearances(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolveUIElemAppearance(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ResolveVisualStyleColors(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing, Optional ByVal a4 As Object = Nothing, Optional ByVal a5 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Property ScrollBarLook() As Infragistics.Win.UltraWinScrollBar.ScrollBarLook
        Get
            Return Me._scrollBarLook
        End Get
        Set(ByVal value As Infragistics.Win.UltraWinScrollBar.ScrollBarLook)
            Me._scrollBarLook = value
        End Set
    End Property

    Public Function ShouldDrawBorder(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function ShouldSerializeAutoFitColumns() As Object
        Return Nothing
    End Function

    Public Function ShouldSerializeScrollBarLook() As Object
        Return Nothing
    End Function

    ''' <summary>The layout's main element, created for its grid when first asked for.</summary>
    Public ReadOnly Property UIElement() As UltraGridUIElement
        Get
            If Me._uiElementStore Is Nothing AndAlso Me._grid IsNot Nothing Then
                Me._uiElementStore = New UltraGridUIElement(Me._grid, Me, True)
            End If
            Return Me._uiElementStore
        End Get
    End Property

    Public Function UpdateHeightForMRLRectangle(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Public Function bnh(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
