Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit

#Region "UltraGridLayout Class"
Partial Public Class UltraGridLayout
    Inherits KeyedSubObjectBase

#Region "Private Member Variables"

    ' editors used by the grid...

    ' Backing store of the PriorityScrolling property.

    ' Filter drop down button images (explicitly set and the active one).
    ' Active filter drop down button image built from the resource image.
    ' Summary button image explicitly set.
    ' Images loaded from the resources.
    ' Card expansion images.

    ' The last row, column and cell appearance resolved, so it can be reused
    ' when the same cell appearance is asked for again.

    Private Shared ReadOnly _appearancePropertyIds As PropertyIds() = New PropertyIds() {PropertyIds.Appearance, PropertyIds.CaptionAppearance}
#End Region ' Private Member Variables

#Region "Event Handlers"

    ' fires on the layout when the grid is about to exit edit mode
    '
    Friend Sub OnBeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.BeforeExitEditModeEventArgs)
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)
        ' With no UltraGrid, or no cell in edit mode, the event is not fired, but the cell
        ' update below still runs.
        If gridControl IsNot Nothing AndAlso Me.CellInEditMode IsNot Nothing Then
            Dim args1 As BeforeExitEditModeEventArgs = New BeforeExitEditModeEventArgs(Me.ForceExitEditOperationFlag, Me.CancellingEditOperationFlag)

            ' fire event
            gridControl.FireEvent(GridEventIds.BeforeExitEditMode, args1)

            ' When the exit is forced, a handler's Cancel is ignored. The event still fires so
            ' handlers are notified.
            If Not Me.ForceExitEditOperationFlag Then
                e.Cancel = args1.Cancel
            End If

            ' A cancel that is not forced returns before the cell is asked to exit edit mode,
            ' so the cell stays in edit mode with its pending changes.
            If e.Cancel AndAlso Not Me.ForceExitEditOperationFlag Then
                Return
            End If
        End If

        ' If CancellingEditOperationFlag is set to true, then the 
        ' cell will already have been set to Active, so there is
        ' no need for the layout to ask itself if the cell can be updated.
        If Not Me.CancellingEditOperationFlag Then
            Dim cell As UltraGridCell = Me.CellInEditMode
            If cell IsNot Nothing Then
                ' ExitEditMode sets this flag when it fails. Only such a failure cancels the
                ' exit, and only when the exit is not forced.
                Dim changingToEditMode As Boolean = False
                ' call the update method to process any changes
                '
                If Not cell.ExitEditMode(changingToEditMode, True) Then
                    If changingToEditMode AndAlso Not Me.ForceExitEditOperationFlag Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    ' handles the AfterExitEditMode event on the grid
    '
    Friend Sub OnAfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs)
        ' clear out the embeddable editor reference
        '
        Me.EmbeddableElementBeingEdited = Nothing

        ' The drawing flags and auto-size arguments are reset before AfterExitEditMode fires,
        ' so handlers already see the layout as out of edit mode.
        Me._isDrawingFlagB = False
        Me._isDrawingFlagA = False
        Me._autoSizeEditArgs = Nothing

        ' fire the event
        ' When the cells are dragged then the layout doesn't have a grid.
        ' Check for null on grid.
        '
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)
        ' When cells are dragged the layout has no grid, so no event is fired.
        If gridControl IsNot Nothing Then
            gridControl.FireEvent(GridEventIds.AfterExitEditMode, e)
        End If
    End Sub

#End Region ' Event Handlers

#Region "Editors"

    Friend ReadOnly Property EditorWithMask() As EditorWithMask
        Get
            If Me._editorWithMask Is Nothing Then
                Me._editorWithMask = New EditorWithMask()
                ' The handlers are attached once, when the shared editor is created, so
                ' repeated reads do not attach them again.
                AddHandler Me._editorWithMask.InvalidChar, AddressOf Me.OnEditorInvalidChar
                AddHandler Me._editorWithMask.InvalidOperation, AddressOf Me.OnEditorInvalidOperation
            End If

            Return Me._editorWithMask
        End Get
    End Property

    Private Sub OnEditorInvalidChar(ByVal sender As Object, ByVal e As InvalidCharEventArgs)
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)
        If gridControl Is Nothing Then
            Return
        End If

        Dim editor As EditorWithMask = TryCast(Me.EditorInEditMode, EditorWithMask)
        ' The Error event is only fired while an EditorWithMask is the editor in edit mode.
        If editor IsNot Nothing AndAlso editor.IsInEditMode Then
            ' The position is the index of the display character in the mask's display
            ' characters, or 0 when there are none. IndexOf gives -1 when the character is not
            ' found.
            Dim errorInfo As MaskErrorInfo = New MaskErrorInfo(e.Char.ToString(), If(Me.EditorWithMask.DisplayChars IsNot Nothing, Me.EditorWithMask.DisplayChars.IndexOf(e.DisplayChar), 0))
            Dim errorArgs As ErrorEventArgs = New ErrorEventArgs(errorInfo, "Invalid character typed.")
            gridControl.FireEvent(GridEventIds.Error, errorArgs)
            ' A handler of the Error event suppresses the beep by setting CancelBeep.
            e.Beep = Not errorArgs.MaskErrorInfo.CancelBeep
        End If
    End Sub

    Private Sub OnEditorInvalidOperation(ByVal sender As Object, ByVal e As InvalidOperationEventArgs)
        ' Invalid operations are never reported and never beep.
        e.Beep = False
    End Sub

    ''' <summary>
    ''' Each editor is created on first use and then shared by every cell of this layout that
    ''' uses it.
    ''' </summary>
    Friend ReadOnly Property EditorWithText() As EditorWithText
        Get
            If Me._editorWithText Is Nothing Then
                Me._editorWithText = New EditorWithText()
            End If

            Return Me._editorWithText
        End Get
    End Property

    Friend ReadOnly Property ColorPickerEditor() As ColorPickerEditor
        Get
            If Me._colorPickerEditor Is Nothing Then
                Me._colorPickerEditor = New ColorPickerEditor()
            End If

            Return Me._colorPickerEditor
        End Get
    End Property

    Friend ReadOnly Property CheckEditorTriState() As CheckEditor
        Get
            ' This is a separate instance from CheckEditor, so its ThreeState setting does not
            ' affect two-state check cells.
            If Me._checkEditorAltStore Is Nothing Then
                Me._checkEditorAltStore = New CheckEditor()
                Me._checkEditorAltStore.ThreeState = True
                Me._checkEditorAltStore.CheckAlign = ContentAlignment.MiddleCenter
            End If

            Return Me._checkEditorAltStore
        End Get
    End Property

    Friend ReadOnly Property CheckEditor() As CheckEditor
        Get
            If Me._checkEditor Is Nothing Then
                Me._checkEditor = New CheckEditor()
                Me._checkEditor.CheckAlign = ContentAlignment.MiddleCenter
            End If

            Return Me._checkEditor
        End Get
    End Property

    Friend ReadOnly Property DateTimeEditor() As DateTimeEditor
        Get
            If Me._dateTimeEditor Is Nothing Then
                Me._dateTimeEditor = New DateTimeEditor()
            End If

            Return Me._dateTimeEditor
        End Get
    End Property

#End Region ' Editors

#Region "MaxBandDepth"

    ''' <summary>
    ''' Maximum number of levels of bands for this layout.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_MaxBandDepth"), _
     LocalizedCategory("LC_Behavior")> _
    Public Property MaxBandDepth() As Integer
        Get
            Return Me._maxBandDepth
        End Get
        Set(ByVal value As Integer)
            ' The valid range is 1 through UltraGridBand.MaxBandDepthAllowed inclusive. For
            ' example, setting 0 throws and leaves the current value unchanged.
            If value < 1 OrElse value > UltraGridBand.MaxBandDepthAllowed Then
                Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_184"), StringResources.GetString("LE_ArgumentNullException_335"))
            End If

            Me._maxBandDepth = value
        End Set
    End Property

    ''' <summary>
    ''' Returns true if the property is not set to its default value.
    ''' </summary>
    Protected Function ShouldSerializeMaxBandDepth() As Boolean
        ' The default is UltraGridBand.MaxBandDepthAllowed, so only a lower depth is
        ' serialized.
        Return UltraGridBand.MaxBandDepthAllowed <> Me.MaxBandDepth
    End Function

    ''' <summary>
    ''' Resets the property to its default value.
    ''' </summary>
    Public Sub ResetMaxBandDepth()
        Me.MaxBandDepth = UltraGridBand.MaxBandDepthAllowed
    End Sub

    ''' <summary>
    ''' The actual maximum band depth allowed by this layout.
    ''' </summary>
    Friend ReadOnly Property MaxBandDepthEnforced() As Integer
        Get
            ' This is a separate value from MaxBandDepth and can differ from it.
            Return Me._maxBandDepthEnforced
        End Get
    End Property

#End Region ' MaxBandDepth

#Region "PriorityScrolling"

    ''' <summary>
    ''' Set to true to indicate display in a UI mode that associates a scroll bar with a specific column.
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), _
     LocalizedDescription("LD_DisplayLayoutTypeConverter_P_PriorityScrolling")> _
    Public Property PriorityScrolling() As Boolean
        Get
            Return Me._isLayoutDirty
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the current value does nothing, so the scroll regions are not walked
            ' again and no change notification is raised.
            If value <> Me._isLayoutDirty Then
                Me._isLayoutDirty = value

                ' Go through all the scroll regions and their scroll info objects and
                ' set the PriorityScrolling on those as well.
                ' 
                Me.ApplyPriorityScrollingToRegions()

                Me.NotifyPropChange(PropertyIds.PriorityScrolling)
            End If
        End Set
    End Property

    Private Sub ApplyPriorityScrollingToRegions()
        If Me._rowScrollRegions IsNot Nothing Then
            For i As Integer = 0 To Me._rowScrollRegions.Count - 1
                Dim currRowScrollRegion As ScrollRegionBase = Me._rowScrollRegions(i)
                ' Regions without scroll bar info are skipped. Only regions that already have
                ' it are updated here.
                If currRowScrollRegion IsNot Nothing AndAlso currRowScrollRegion.HasScrollBarInfo Then
                    currRowScrollRegion.ScrollBarInfo.PriorityScrolling = Me.PriorityScrolling
                End If
            Next
        End If

        If Me._colScrollRegions IsNot Nothing Then
            For i As Integer = 0 To Me._colScrollRegions.Count - 1
                Dim currColScrollRegion As ScrollRegionBase = Me._colScrollRegions(i)
                If currColScrollRegion IsNot Nothing AndAlso currColScrollRegion.HasScrollBarInfo Then
                    currColScrollRegion.ScrollBarInfo.PriorityScrolling = Me.PriorityScrolling
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Used by windows forms designer.
    ''' </summary>
    Protected Function ShouldSerializePriorityScrolling() As Boolean
        ' The default is False, so only True is serialized.
        Return Me._isLayoutDirty
    End Function

    ''' <summary>
    ''' Resets the PriorityScrolling to its default value.
    ''' </summary>
    Public Sub ResetPriorityScrolling()
        Me.PriorityScrolling = False
    End Sub

#End Region ' PriorityScrolling

#Region "FilterDropDownButtonImage"

    ''' <summary>
    ''' Gets or sets the filter icon shown in the filter dropdown button.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">
    ''' Setting this property to <b>null</b> will show the default filter image.
    ''' </p>
    ''' <seealso cref="UltraGridLayout.FilterDropDownButtonImageActive"/>
    ''' </remarks>
    <LocalizedCategory("LC_Appearance"), _
     LocalizedDescription("LDR_FilterDropDownButtonImage")> _
    Public Property FilterDropDownButtonImage() As System.Drawing.Image
        Get
            ' The getter only returns Nothing when no image was set and the resource cannot be
            ' loaded.
            If Me._backgroundImageA IsNot Nothing Then
                Return Me._backgroundImageA
            End If

            Return Me.FilterDropDownButtonImageFromResource
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value IsNot Me._backgroundImageA Then
                Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)

                ' Don't store the default image from the resources so that it
                ' doesn't get serialized.
                ' 
                If gridControl IsNot Nothing AndAlso Me.FilterDropDownButtonImageFromResource Is value Then
                    ' Storing Nothing instead of the resource image keeps the default out of
                    ' serialization. The getter then falls back to the resource image, so the
                    ' visible result is the same. This only happens when the layout belongs to
                    ' an UltraGrid.
                    Me._backgroundImageA = Nothing
                Else
                    Me._backgroundImageA = value
                End If

                ' Existing elements have to be refreshed so the new image is drawn.
                Me.RefreshLayoutElements(False, True)

                Me.NotifyPropChange(PropertyIds.FilterDropDownButtonImage)
            End If
        End Set
    End Property

    Friend ReadOnly Property FilterDropDownButtonImageFromResource() As System.Drawing.Image
        Get
            If Me._backgroundImageE Is Nothing Then
                ' The resource is loaded on the first request and cached. If it is missing,
                ' the property returns Nothing and looks it up again on the next call.
                Dim stream As System.IO.Stream = GetType(UltraGrid).Module.Assembly.GetManifestResourceStream(GetType(UltraGrid), "filter.bmp")
                If stream IsNot Nothing Then
                    ' Image.FromStream needs the stream to stay open for as long as the image
                    ' is in use, so the stream is not closed here.
                    Me._backgroundImageE = System.Drawing.Image.FromStream(stream)
                End If
            End If

            Return Me._backgroundImageE
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the active filter icon shown in the filter dropdown button.
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="UltraGridLayout.FilterDropDownButtonImage"/>
    ''' </remarks>
    <LocalizedDescription("LDR_FilterDropDownButtonImageActive"), _
     LocalizedCategory("LC_Appearance")> _
    Public Property FilterDropDownButtonImageActive() As System.Drawing.Image
        Get
            If Me._backgroundImageB IsNot Nothing Then
                Return Me._backgroundImageB
            End If

            Return Me.FilterDropDownButtonImageFromResourceActive
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value IsNot Me._backgroundImageB Then
                ' Don't store the default image so that it doesn't get serialized.
                ' 
                If Me.FilterDropDownButtonImageFromResourceActive Is value Then
                    Me._backgroundImageB = Nothing ' null means use default resource image
                Else
                    Me._backgroundImageB = value
                End If

                Me.RefreshLayoutElements(False, True)

                Me.NotifyPropChange(PropertyIds.FilterDropDownButtonImageActive)
            End If
        End Set
    End Property

    Friend ReadOnly Property FilterDropDownButtonImageFromResourceActive() As System.Drawing.Image
        Get
            If Me._backgroundImageC Is Nothing Then
                ' Recoloring is only done when the resource image is a Bitmap. Otherwise this
                ' property returns Nothing and tries again on every call.
                Dim nonActiveImage As Bitmap = TryCast(Me.FilterDropDownButtonImageFromResource, Bitmap)

                If nonActiveImage IsNot Nothing Then
                    ' The recoloring is done on a copy so the cached inactive image, which
                    ' FilterDropDownButtonImage still returns, is left unchanged.
                    Dim activeImage As Bitmap = New Bitmap(nonActiveImage)

                    For y As Integer = 0 To nonActiveImage.Height - 1
                        For x As Integer = 0 To nonActiveImage.Width - 1
                            Dim clr As Color = nonActiveImage.GetPixel(x, y)
                            ' Pixels in exactly these three grays (120, 220 and 240 on every
                            ' channel) are recolored to RGB (0, 0, 240). For example, a (220,
                            ' 220, 220) pixel becomes (0, 0, 240), while a (255, 255, 255)
                            ' pixel is copied unchanged.
                            If (clr.R = 120 AndAlso clr.G = 120 AndAlso clr.B = 120) _
                                OrElse (clr.R = 220 AndAlso clr.G = 220 AndAlso clr.B = 220) _
                                OrElse (clr.R = 240 AndAlso clr.G = 240 AndAlso clr.B = 240) Then
                                clr = Color.FromArgb(0, 0, 240)
                            End If
                            ' Every pixel is written, including unchanged ones, so the copy
                            ' matches the source apart from the recolored grays.
                            activeImage.SetPixel(x, y, clr)
                        Next
                    Next

                    ' The active image is built once and cached, so the per-pixel loop does
                    ' not run again.
                    Me._backgroundImageC = activeImage
                End If
            End If

            Return Me._backgroundImageC
        End Get
    End Property

    Friend ReadOnly Property SummaryButtonImageFromResource() As Image
        Get
            If Me._backgroundImageF Is Nothing Then
                ' Same lazy, cached load as the filter image. A missing resource yields
                ' Nothing.
                Dim stream As System.IO.Stream = GetType(UltraGrid).Module.Assembly.GetManifestResourceStream(GetType(UltraGrid), "sigma.bmp")
                If stream IsNot Nothing Then
                    Me._backgroundImageF = System.Drawing.Image.FromStream(stream)
                End If
            End If

            Return Me._backgroundImageF
        End Get
    End Property

    ''' <summary>
    ''' Returns true if the FilterDropDownButtonImage is not set to its default value.
    ''' </summary>
    Protected Function ShouldSerializeFilterDropDownButtonImage() As Boolean
        Return Me._backgroundImageA IsNot Nothing
    End Function

    ''' <summary>
    ''' Resets the FilterDropDownButtonImage to its default value.
    ''' </summary>
    Public Sub ResetFilterDropDownButtonImage()
        Me.FilterDropDownButtonImage = Nothing
    End Sub

    ''' <summary>
    ''' Returns true if the FilterDropDownButtonImageActive is not set to its default value.
    ''' </summary>
    Protected Function ShouldSerializeFilterDropDownButtonImageActive() As Boolean
        Return Me._backgroundImageB IsNot Nothing
    End Function

    ''' <summary>
    ''' Resets the FilterDropDownButtonImageActive to its default value.
    ''' </summary>
    Public Sub ResetFilterDropDownButtonImageActive()
        Me.FilterDropDownButtonImageActive = Nothing
    End Sub

    ''' <summary>
    ''' Gets or sets the sum button image that's displayed in the summary footer.
    ''' </summary>
    <LocalizedCategory("LC_Appearance"), _
     LocalizedDescription("LDR_SummaryButtonImage")> _
    Public Property SummaryButtonImage() As System.Drawing.Image
        Get
            If Me._backgroundImageD IsNot Nothing Then
                Return Me._backgroundImageD
            End If

            Return Me.SummaryButtonImageFromResource
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value IsNot Me._backgroundImageD Then
                ' Passing the resource image is stored as Nothing, so only an image that
                ' differs from the default is serialized.
                If Me.SummaryButtonImageFromResource Is value Then
                    Me._backgroundImageD = Nothing ' null means use default resource image
                Else
                    Me._backgroundImageD = value
                End If

                Me.RefreshLayoutElements(False, True)

                Me.NotifyPropChange(PropertyIds.SummaryButtonImage)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns true if the SummaryButtonImage is not set to its default value which is a null reference.
    ''' </summary>
    Protected Function ShouldSerializeSummaryButtonImage() As Boolean
        Return Me._backgroundImageD IsNot Nothing
    End Function

    ''' <summary>
    ''' Resets the SummaryButtonImage to its default value which is a null reference.
    ''' </summary>
    Public Sub ResetSummaryButtonImage()
        Me.SummaryButtonImage = Nothing
    End Sub

    Friend ReadOnly Property CardExpansionImage() As Image
        Get
            If Me._backgroundImageG Is Nothing Then
                Dim stream As System.IO.Stream = GetType(UltraGrid).Module.Assembly.GetManifestResourceStream(GetType(UltraGrid), "cardcompress.bmp")
                If stream IsNot Nothing Then
                    Me._backgroundImageG = System.Drawing.Image.FromStream(stream)
                End If
            End If

            Return Me._backgroundImageG
        End Get
    End Property

    Friend ReadOnly Property CardExpansionImageInverse() As Image
        Get
            If Me._backgroundImageH Is Nothing Then
                Dim image As Image = Me.CardExpansionImage
                If image IsNot Nothing Then
                    ' The rotation is done on a copy so the cached CardExpansionImage keeps
                    ' its orientation.
                    Dim bmp As Bitmap = New Bitmap(image)
                    bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)

                    Me._backgroundImageH = bmp
                End If
            End If

            Return Me._backgroundImageH
        End Get
    End Property

#End Region ' FilterDropDownButtonImage

#Region "ThemesBeingUsed"

    ' Returns true if visual styles are to be used.
    '
    Friend ReadOnly Property ThemesBeingUsed() As Boolean
        Get
            ' All conditions must hold. A layout without a grid never uses themes.
            Return Me.Grid IsNot Nothing _
                AndAlso Me.Grid.SupportThemes _
                AndAlso XPThemes.ThemesSupported _
                AndAlso XPThemes.IsThemeActive _
                AndAlso XPThemes.AppControlsThemeThemed
        End Get
    End Property

#End Region ' ThemesBeingUsed

#Region "RefreshFilters"

    ''' <summary>
    ''' All row filters are reapplied. For instance, this method is useful if you want to re-execute a user custom filter.
    ''' </summary>
    Public Sub RefreshFilters()
        ' The versions are incremented before the refresh so that filter results, scrollable
        ' row counts and scroll positions cached under the old versions are treated as out of
        ' date during the refresh.
        Me.IncrementRowFiltersVersion()
        Me.IncrementScrollableRowCountVersion()
        Me.IncrementScrollRowPositionVersion()

        Me.RefreshLayoutWithFlag(True)
    End Sub

#End Region ' RefreshFilters

    ''' <summary>
    ''' Resolves the cell appearance, reusing the appearance resolved for the last row and column.
    ''' </summary>
    Friend Sub ResolveAppearance(ByVal row As UltraGridRow, ByVal column As UltraGridColumn, ByRef appData As AppearanceData, ByRef flags As AppearancePropFlags)
        ' if flags other than the appearance properties are asked for, don't use the cached values.
        If (8589934591L And CLng(flags)) <> CLng(flags) Then
            ' The cache only covers the flags inside this mask. If the caller asks for any
            ' flag outside it, the appearance is resolved directly and the cache is neither
            ' read nor updated.
            row.ResolveCellAppearanceCore(column, appData, flags, False, False)
            Return
        End If

        ' reset the cached values if the column or row changed.
        If Me._activeColumnStore IsNot column OrElse Me._activeRowStore IsNot row Then
            ' The cache is keyed only on the identity of the row and column.
            ' ClearAppearanceCache must be called whenever an appearance changes; otherwise
            ' the same row and column will keep getting the stale values.
            Me._appearancePropFlagsStore = CType(8589934591L, AppearancePropFlags)

            Me._cachedAppearance = New AppearanceData()
            ' Every property in the mask is resolved once into the cache, so later requests
            ' for any subset of them on the same cell can be answered without resolving again.
            row.ResolveCellAppearanceCore(column, Me._cachedAppearance, Me._appearancePropFlagsStore, False, False)

            Me._activeColumnStore = column
            Me._activeRowStore = row
        End If

        ' now if we're resolving all of the properties we've cached,
        ' copy the cached values into the appdata and flags.
        If 8589934591L = CLng(flags) Then
            ' A request for exactly the full mask takes the cached data as a whole, and its
            ' flags are intersected with the flags left in the store by the cached resolve.
            ' Any smaller subset is merged property by property into the caller's data,
            ' limited to the requested flags.
            appData = Me._cachedAppearance
            flags = flags And Me._appearancePropFlagsStore
        Else
            ' Only resolve the props they're asking for.
            AppearanceData.Merge(appData, Me._cachedAppearance, flags)
        End If
    End Sub

    ' Clears the cached cell appearance.
    Friend Sub ClearAppearanceCache()
        Me._activeRowStore = Nothing
        Me._activeColumnStore = Nothing
    End Sub

    Friend Property RetainRowPropertyCategories() As RowPropertyCategories
        Get
            Return Me._retainedRowPropertyCategories
        End Get
        Set(ByVal value As RowPropertyCategories)
            Me._retainedRowPropertyCategories = value
        End Set
    End Property

#Region "RowIndexComparer Class"
    ''' <summary>
    ''' A row comparer based on ListIndex
    ''' </summary>
    Friend Class RowIndexComparer
        Implements IComparer

        Private Function CompareRows(ByVal row1 As UltraGridRow, ByVal row2 As UltraGridRow) As Integer
            Dim result As Integer

            ' Compare the parent rows first.
            ' 
            If row1.ParentRow IsNot Nothing AndAlso row2.ParentRow IsNot Nothing Then
                ' Parents are compared first only when both rows have a parent, so rows under
                ' earlier parents sort first. For example, child 5 of parent 0 sorts before
                ' child 0 of parent 1.
                result = Me.CompareRows(row1.ParentRow, row2.ParentRow)
                If result <> 0 Then
                    Return result
                End If
            End If

            ' Rows are compared by ListIndex, so sibling rows with equal list indexes compare
            ' as equal.
            Dim listIndex1 As Integer = row1.ListIndex
            Dim listIndex2 As Integer = row2.ListIndex

            If listIndex1 < listIndex2 Then
                Return -1
            End If

            If listIndex1 > listIndex2 Then
                Return 1
            End If

            Return 0
        End Function

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim row1 As UltraGridRow = TryCast(x, UltraGridRow)
            Dim row2 As UltraGridRow = TryCast(y, UltraGridRow)

            If row1 IsNot Nothing AndAlso row2 IsNot Nothing Then
                Return Me.CompareRows(row1, row2)
            End If

            Return -1
        End Function

    End Class
#End Region ' RowIndexComparer Class

#Region "LayoutTypeConverter Class"
    ''' <summary>
    ''' Type converter for the UltraGridLayout class.
    ''' </summary>
    Public NotInheritable Class LayoutTypeConverter
        Inherits ExpandableObjectConverter

        ''' <summary>
        ''' Returns whether this converter can convert the object to the specified type, using the specified context.
        ''' </summary>
        ''' <param name="context">The formatter context</param>
        ''' <param name="destinationType">An Type that represents the type to which to convert the value.</param>
        ''' <returns>true if this formatter can convert to the specified type, false otherwise.</returns>
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            If GetType(InstanceDescriptor) Is destinationType Then
                Return True
            End If

            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        ''' <summary>
        ''' Converts the object to the specified type.
        ''' </summary>
        ''' <param name="context">The formatter context</param>
        ''' <param name="culture">The CultureInfo that specifies how values are formatted</param>
        ''' <param name="value">The value to convert</param>
        ''' <param name="destinationType">An Type that represents the type to which to convert the value.</param>
        ''' <returns>Returns the converted value</returns>
        ''' <exception cref="ArgumentNullException">The destinationType parameter is null.</exception>
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is Nothing Then
                Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_20"))
            End If

            If GetType(InstanceDescriptor) Is destinationType AndAlso TypeOf value Is UltraGridLayout Then
                Dim layout As UltraGridLayout = DirectCast(value, UltraGridLayout)
                ' An empty key is treated the same as no key, so the designer writes the
                ' parameterless constructor.
                Dim keyExists As Boolean = layout.Key IsNot Nothing AndAlso layout.Key.Length > 0

                ' The designer generates a call to the constructor chosen here, so the
                ' constructor taking a String must stay public for keyed layouts to be
                ' written.
                Dim ci As ConstructorInfo = If(keyExists, GetType(UltraGridLayout).GetConstructor(New Type() {GetType(String)}), _
                    GetType(UltraGridLayout).GetConstructor(Type.EmptyTypes))

                ' If the constructor is not found, no InstanceDescriptor is returned and the
                ' base converter handles the conversion.
                If ci IsNot Nothing Then
                    Return New InstanceDescriptor(ci, If(keyExists, New Object() {layout.Key}, New Object() {}))
                End If
            End If

            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
#End Region ' LayoutTypeConverter Class

#Region "DisplayLayoutTypeConverter Class"
    ''' <summary>
    ''' Type converter that shows the display layout as an expandable object.
    ''' </summary>
    Public NotInheritable Class DisplayLayoutTypeConverter
        Inherits ExpandableObjectConverter

        ' Removes certain properties from the expandable object if the layout
        ' belongs to a drop down.
        ''' <summary>
        ''' Returns the properties of this object.
        ''' </summary>
        ''' <param name="context">An ITypeDescriptorContext that provides a format context</param>
        ''' <param name="value">An Object that the value to get the properties for</param>
        ''' <param name="attributes">An array of Attributes of MemberAttributes</param>
        ''' <returns>A PropertyDescriptorCollection containing the properties of this object.</returns>
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, _
            ByVal value As Object, ByVal attributes As System.Attribute()) As PropertyDescriptorCollection
            Dim props As PropertyDescriptorCollection = MyBase.GetProperties(context, value, attributes)
            Dim layout As UltraGridLayout = TryCast(value, UltraGridLayout)

            If props Is Nothing OrElse layout Is Nothing Then
                Return props
            End If

            ' Only layouts whose grid is an UltraDropDownBase have properties removed. For
            ' every other layout, or when there is no grid, the full base set is returned.
            Dim control As Object = layout._grid

            ' If the layout's grid is a drop down then remove certain
            ' properties which don't really apply to dropdowns. 
            '
            If TypeOf control Is UltraDropDownBase Then
                ' Count the number of properties
                ' that won't be removed
                '
                Dim count As Integer = 0
                Dim i As Integer
                For i = 0 To props.Count - 1
                    If Not Me.IsHiddenDisplayProperty(props(i)) Then
                        count += 1
                    End If
                Next

                ' The array is sized from the count taken in the first pass, so both passes
                ' must use the same test. If they differ, the second pass overruns the array
                ' or leaves empty slots.
                Dim filteredProperties As PropertyDescriptor() = New PropertyDescriptor(count - 1) {}
                Dim destIndex As Integer = 0
                For srcIndex As Integer = 0 To props.Count - 1
                    If Not Me.IsHiddenDisplayProperty(props(srcIndex)) Then
                        filteredProperties(destIndex) = props(srcIndex)
                        destIndex += 1
                    End If
                Next

                Return New PropertyDescriptorCollection(filteredProperties)
            End If

            Return props
        End Function

        ''' <summary>
        ''' Determines if the property passed in should be removed from the 
        ''' list of grid properties for a dropdown.
        ''' </summary>
        Private Function IsHiddenDisplayProperty(ByVal prop As PropertyDescriptor) As Boolean
            ' The lookup table is shared and built on the first call. To hide another
            ' property, add its name here and add its number to the Case list below.
            If CacheTables.LookupCache6 Is Nothing Then
                Dim ht As Hashtable = New Hashtable(24, 0.5F)
                ht.Add("AddNewBox", 0)
                ht.Add("GroupByBox", 1)
                ht.Add("InterBandSpacing", 2)
                ht.Add("Key", 3)
                ht.Add("MaxColScrollRegions", 4)
                ht.Add("MaxRowScrollRegions", 5)
                ht.Add("RowConnectorColor", 6)
                ht.Add("RowConnectorStyle", 7)
                ht.Add("TabNavigation", 8)
                ht.Add("ValueLists", 9)
                ht.Add("ViewStyle", 10)
                ht.Add("ViewStyleBand", 11)
                CacheTables.LookupCache6 = ht
            End If

            ' Matching is done on the display name, not the property name, so a property whose
            ' display name differs from these strings is not hidden.
            Dim displayName As String = prop.DisplayName
            If displayName IsNot Nothing Then
                Dim index As Object = CacheTables.LookupCache6(displayName)
                If index IsNot Nothing Then
                    ' Every number in the table is listed here, so any name found in the table
                    ' is hidden.
                    Select Case CInt(index)
                        Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11
                            Return True
                    End Select
                End If
            End If

            Return False
        End Function
    End Class
#End Region ' DisplayLayoutTypeConverter Class

    Friend Enum AppearanceSlot As Integer
        [Default] = 0
        Alternate = 1
        Appearance = [Default]
        Caption = Alternate
    End Enum

End Class
#End Region ' UltraGridLayout Class

#Region "UltraGridDisplayLayout"
''' <summary>
''' The layout used as the display layout of a grid.
''' </summary>
<Serializable(), TypeConverter(GetType(UltraGridLayout.DisplayLayoutTypeConverter))> _
Public Class UltraGridDisplayLayout
    Inherits UltraGridLayout

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Deserialization constructor
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides Function ToString() As String
        ' The empty text keeps the property grid from showing the type name next to the
        ' expandable display layout.
        Return String.Empty
    End Function
End Class
#End Region ' UltraGridDisplayLayout

#Region "LayoutsCollection Class"
''' <summary>
''' A collection of UltraGridLayout objects.
''' </summary>
<Serializable(), ListBindable(False)> _
Public Class LayoutsCollection
    Inherits KeyedSubObjectsCollectionBase
    Implements IList, ICollection, IEnumerable, ICloneable, ISerializable

    ''' <summary>
    ''' The default capacity is 5. The deserialization constructor may raise it to the stored
    ''' count.
    ''' </summary>
    Private _initialCapacity As Integer = 5

    Public Sub New()
    End Sub

    Friend Sub New(ByVal capacity As Integer)
        Me._initialCapacity = capacity
    End Sub

    Friend Function AttachAndAdd(ByVal layout As UltraGridLayout) As Integer
        ' The handler is attached before the layout is added so that property changes on the
        ' layout reach the collection. Remove, RemoveAt and Clear detach it again.
        AddHandler layout.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        Return Me.InternalAdd(layout)
    End Function

    Friend Sub RefreshLayouts()
        For i As Integer = 0 To Me.Count - 1
            Me(i).ResetAppearanceState()
        Next
    End Sub

#Region "ICloneable Members"

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Dim newCollection As LayoutsCollection = New LayoutsCollection()

        For i As Integer = 0 To Me.Count - 1
            ' The clone holds new layouts initialized from every property category, so
            ' changing a cloned layout does not touch the original.
            Dim layout As UltraGridLayout = New UltraGridLayout()
            layout.InitFrom(Me(i), PropertyCategories.All)
            newCollection.AttachAndAdd(layout)
        Next

        Return newCollection
    End Function

#End Region

#Region "InitialCapacity Override"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Protected Overrides ReadOnly Property InitialCapacity() As Integer
        Get
            Return Me._initialCapacity
        End Get
    End Property

#End Region

#Region "IsReadOnly Override"

    Public Overrides ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Item, IList"

    Private Property IList_Item(ByVal index As Integer) As Object Implements IList.Item
        Get
            ' Reading by index is allowed, but assigning throws. Items can only be changed by
            ' removing and inserting.
            Return Me.GetItem(index)
        End Get
        Set(ByVal value As Object)
            ' Read Only.
            '
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_186"))
        End Set
    End Property

#End Region ' Item, IList

#Region "Indexers"

    ''' <summary>
    ''' Returns the layout at the specified index.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridLayout
        Get
            Return DirectCast(Me.GetItem(index), UltraGridLayout)
        End Get
    End Property

    ''' <summary>
    ''' Returns the layout whose Key matches the specified string.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal key As String) As UltraGridLayout
        Get
            Return DirectCast(Me.GetItem(key), UltraGridLayout)
        End Get
    End Property

#End Region ' Indexers

#Region "Add Method"

    ''' <summary>
    ''' Adds a layout.
    ''' </summary>
    ''' <returns>The added layout object.</returns>
    Public Function Add() As UltraGridLayout
        Dim layout As UltraGridLayout = New UltraGridLayout()

        Me.AttachAndAdd(layout)

        Return layout
    End Function

#End Region ' Add Method

    Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            Return False
        End Get
    End Property

#Region "ISerializable.GetObjectData implementation"
    ''' <summary>
    ''' ISerializable.GetObjectData implementation.
    ''' </summary>
    ''' <param name="info">A SerializationInfo object.</param>
    ''' <param name="context">A StreamingContext object.</param>
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' A fixed assembly name is written so that deserialization looks for the types in the
        ' grid assembly.
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        ' Serialize the number of items in the collection.
        '
        Utils.SerializeProperty(info, "Count", Me.Count)
        Dim layout As UltraGridLayout

        For i As Integer = 0 To Me.Count - 1
            layout = New UltraGridLayout()
            layout = Me(i)

            ' Each layout is stored under its index as the entry name, for example "0", "1"
            ' and so on.
            Utils.SerializeProperty(info, i.ToString(), layout)
        Next

        ' The tag is written after the layouts, and the deserialization constructor reads it
        ' back under the "Tag" name.
        Me.SerializeTag(info)
    End Sub
#End Region ' ISerializable.GetObjectData implementation

#Region "Deserialization constructor"
    ''' <summary>
    ''' Deserialization constructor
    ''' </summary>
    ''' <param name="info">The SerializationInfo object.</param>
    ''' <param name="context">The StreamingContext object.</param>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim e As SerializationEntry
        Dim layout As UltraGridLayout

        ' Enumerate through the entries in the info object and use the information
        ' to restore pertinent members.
        '
        Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()

        While enumerator.MoveNext()
            e = enumerator.Current

            ' Layouts are recognized by the type of the entry, not by its name, so the index
            ' names written by GetObjectData are not read back. Layouts are added in the order
            ' the entries are enumerated.
            If e.ObjectType Is GetType(UltraGridLayout) Then
                layout = DirectCast(Utils.DeserializeProperty(e, GetType(UltraGridLayout), Nothing), UltraGridLayout)

                ' Add the item to the collection
                '
                If layout IsNot Nothing Then
                    ' A layout that deserializes to Nothing is skipped instead of added.
                    Me.AttachAndAdd(layout)
                End If
            Else
                Select Case e.Name
                    Case "Count"
                        ' The stored count can only raise the initial capacity, never lower it
                        ' below the current value.
                        Me._initialCapacity = Math.Max(Me._initialCapacity, CInt(Utils.DeserializeProperty(e, GetType(Integer), Me._initialCapacity)))

                    Case "Tag"
                        ' Deserialize the tag property.
                        '
                        Me.DeserializeTag(e)
                End Select
            End If
        End While
    End Sub
#End Region ' Deserialization constructor

#Region "IList methods"

    ''' <summary>
    ''' Adds the specified layout to the collection.
    ''' </summary>
    ''' <param name="layout">The layout to add. The display layout can't be added.</param>
    Public Sub Add(ByVal layout As UltraGridLayout)
        ' The display layout cannot be added. Nothing is passed on, and IList.Add rejects it
        ' with an ArgumentException.
        If layout IsNot Nothing AndAlso layout.IsDisplayLayout Then
            Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_187"))
        End If

        DirectCast(Me, IList).Add(layout)
    End Sub

    ''' <summary>
    ''' Equivalent to calling the Add Method (inherited from IList)
    ''' </summary>
    ''' <param name="value">An UltraGridLayout object</param>
    Private Function IList_Add(ByVal value As Object) As Integer Implements IList.Add
        ' Both Nothing and objects that are not layouts are rejected before any handler is
        ' attached.
        If value Is Nothing Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_188"))
        End If

        Dim layout As UltraGridLayout = TryCast(value, UltraGridLayout)
        If layout Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_320", New Object() {value.GetType().Name}))
        End If

        Return Me.AttachAndAdd(layout)
    End Function

    ''' <summary>
    ''' Equivalent to calling the Insert Method (inherited from IList)
    ''' </summary>
    ''' <param name="index">Index at which to insert the item</param>
    ''' <param name="value">An UltraGridLayout object</param>
    Private Sub IList_Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
        If value Is Nothing Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_188"))
        End If

        Dim layout As UltraGridLayout = TryCast(value, UltraGridLayout)
        If layout Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_320", New Object() {value.GetType().Name}))
        End If

        ' Like AttachAndAdd, the handler is attached before the layout goes into the
        ' collection.
        AddHandler layout.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        Me.InternalInsert(index, layout)
    End Sub

    ''' <summary>
    ''' Inserts the layout at the specified index.
    ''' </summary>
    ''' <param name="index">Index at which to insert the item</param>
    ''' <param name="layout">An UltraGridLayout object</param>
    Public Sub Insert(ByVal index As Integer, ByVal layout As UltraGridLayout)
        DirectCast(Me, IList).Insert(index, layout)
    End Sub

    ''' <summary>
    ''' Removes the specified layout.
    ''' </summary>
    ''' <param name="layout">An UltraGridLayout object</param>
    Public Sub Remove(ByVal layout As UltraGridLayout)
        Me.Remove(DirectCast(layout, Object))
    End Sub

    ''' <summary>
    ''' Removes the specified layout.
    ''' </summary>
    ''' <param name="value">An UltraGridLayout object, passed as an Object since IList.Remove 
    ''' takes an Object by definition</param>
    Public Sub Remove(ByVal value As Object) Implements IList.Remove
        If value Is Nothing Then
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_189"))
        End If

        Dim layout As UltraGridLayout = TryCast(value, UltraGridLayout)

        If layout Is Nothing Then
            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_321", New Object() {value.GetType().Name}))
        End If

        RemoveHandler layout.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        Me.InternalRemove(layout)
    End Sub

    ''' <summary>
    ''' Removes the item at the specified index.
    ''' </summary>
    ''' <param name="index">An integer to specify the position of the item.</param>
    Private Function IList_IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
        Return Me.IndexOf(value)
    End Function

    Public Sub RemoveAt(ByVal index As Integer) Implements IList.RemoveAt
        ' make sure that the index is within the bounds.
        If index >= Me.Count OrElse index < 0 Then
            ' An out-of-range index throws before anything is removed.
            Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_116"))
        End If

        ' The layout is read before removal, because afterwards the index no longer refers to
        ' it and its handler could not be detached.
        Dim layout As UltraGridLayout = Me(index)

        Me.InternalRemoveAt(index)

        If layout IsNot Nothing Then
            RemoveHandler layout.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If
    End Sub

#End Region ' IList methods

    ''' <summary>
    ''' Adds a new layout with the specified key.
    ''' </summary>
    ''' <param name="key">The key for the new layout.</param>
    Public Function Add(ByVal key As String) As UltraGridLayout
        ' The key is checked before the layout is created, so a rejected key leaves the
        ' collection unchanged.
        Me.ValidateKeyDoesNotExist(key)

        Dim layout As UltraGridLayout = New UltraGridLayout(key)

        Me.AttachAndAdd(layout)
        Return layout
    End Function

#Region "Clear Method"

    ''' <summary>
    ''' Clears the collection.
    ''' </summary>
    Public Sub Clear() Implements IList.Clear
        ' Handlers are detached while the items can still be reached. After InternalClear they
        ' no longer can.
        For i As Integer = 0 To Me.Count - 1
            RemoveHandler Me(i).SubObjectPropChanged, Me.SubObjectPropChangeHandler
        Next

        Me.InternalClear()
    End Sub

#End Region ' Clear Method

#Region "GetEnumerator Method"

    ''' <summary>
    ''' Returns a layout enumerator.
    ''' </summary>
    Public Function GetEnumerator() As LayoutEnumerator
        Return New LayoutEnumerator(Me)
    End Function

#End Region ' GetEnumerator Method

#Region "IList.Contains"

    ''' <summary>
    ''' Used by IList.Contains
    ''' </summary>
    Private Function IList_Contains(ByVal value As Object) As Boolean Implements IList.Contains
        Return Me.Contains(value)
    End Function

#End Region ' IList.Contains

End Class
#End Region ' LayoutsCollection Class

#Region "LayoutEnumerator Class"
''' <summary>
''' Strongly typed enumerator for the LayoutsCollection.
''' </summary>
Public Class LayoutEnumerator
    Inherits DisposableObjectEnumeratorBase

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="layouts">LayoutsCollection layouts</param>
    Public Sub New(ByVal layouts As LayoutsCollection)
        MyBase.New(layouts)
    End Sub

    ''' <summary>
    ''' Returns the current layout.
    ''' </summary>
    Public ReadOnly Property Current() As UltraGridLayout
        Get
            ' This casts the untyped current item, so only layouts may be stored in the
            ' collection being enumerated.
            Return DirectCast(DirectCast(Me, IEnumerator).Current, UltraGridLayout)
        End Get
    End Property

End Class
#End Region ' LayoutEnumerator Class

#Region "PageSegment Class"

Friend Class PageSegment

    Private _firstRow As UltraGridRow = Nothing
    Private _logicalPageLayoutInfo As LogicalPageLayoutInfo = Nothing

    ' The layout information is copied since it's mutable and the caller
    ' may change it after making this call.
    ' 
    Friend Sub New(ByVal row As UltraGridRow, ByVal layoutInfo As LogicalPageLayoutInfo)
        ' The row is stored by reference. Only the layout information is copied.
        Me._firstRow = row
        Me._logicalPageLayoutInfo = layoutInfo.CopyLayout()
    End Sub

    Friend ReadOnly Property FirstRow() As UltraGridRow
        Get
            Return Me._firstRow
        End Get
    End Property

    Friend ReadOnly Property LogicalPageLayoutInfo() As LogicalPageLayoutInfo
        Get
            Return Me._logicalPageLayoutInfo
        End Get
    End Property

End Class

#End Region ' PageSegment Class
