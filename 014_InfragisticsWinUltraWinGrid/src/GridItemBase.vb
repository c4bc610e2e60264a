Imports System.ComponentModel
Imports Infragistics.Shared

#Region " GridItemBase Class "
''' <summary>
''' Used to reference items which may be selected in the <b>UltraGrid</b>.
''' </summary>
''' <remarks>
''' <p class="body">Objects such as <b>UltraGridCell</b> and <b>UltraGridRow</b> represent different items which may be selected.</p>
''' </remarks>
Public MustInherit Class GridItemBase
    Inherits SubObjectBase
    Implements ISelectableItem

    ''' <summary>
    ''' Band to which the item belongs
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">Object's Underlying <b>UltraGridBand</b> object.</p>
    ''' </remarks>
    Public MustOverride ReadOnly Property Band() As UltraGridBand
    ''' <summary>
    ''' Resolves the element in the grid's active row and column scroll regions. Band, its
    ''' Layout and its Grid must all be set, since each is dereferenced.
    ''' </summary>
    Public Function GetUIElement() As UIElement
        Return Me.GetUIElement(Me.Band.Layout.Grid.ActiveRowScrollRegion)
    End Function
    Public Function GetUIElement(ByVal rsr As RowScrollRegion) As UIElement
        Return Me.GetUIElement(rsr, Me.Band.Layout.Grid.ActiveColScrollRegion)
    End Function
    Public Function GetUIElement(ByVal csr As ColScrollRegion) As UIElement
        Return Me.GetUIElement(Me.Band.Layout.Grid.ActiveRowScrollRegion, csr)
    End Function
    ''' <summary>
    ''' The public overloads always pass True for verifyElements. The invalidation helpers below
    ''' call the abstract overload with False instead.
    ''' </summary>
    Public Function GetUIElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion) As UIElement
        Return Me.GetUIElement(rsr, csr, True)
    End Function
    Public MustOverride Function GetUIElement(ByVal rsr As RowScrollRegion, ByVal csr As ColScrollRegion, ByVal verifyElements As Boolean) As UIElement

    Friend MustOverride ReadOnly Property PivotOnRowScrollRegion() As Boolean

    Friend MustOverride ReadOnly Property PivotOnColScrollRegion() As Boolean

    ''' <summary>
    ''' Invalidates this item's element where one row region meets one column region.
    ''' </summary>
    Friend Sub InvalidateElement( _
        ByVal a As RowScrollRegion, ByVal b As ColScrollRegion)

        ' invalidate this item's element if it already exists
        Me.InvalidateRegionElement(a, b, False)
    End Sub
    Friend Sub InvalidateRowRegion(ByVal a As RowScrollRegion)
        ' invalidate this item's element if it already exists
        Me.InvalidateRegionElement(a, Me.Band.Layout.Grid.ActiveColScrollRegion, False)
    End Sub

    Friend Sub InvalidateColRegion(ByVal a As ColScrollRegion)

        ' invalidate this item's element if it already exists
        Me.InvalidateRegionElement(Me.Band.Layout.Grid.ActiveRowScrollRegion, a, False)

    End Sub
    Friend Sub InvalidateActiveRegions()

        ' invalidate this item's element if it already exists
        Me.InvalidateRegionElement(Me.Band.Layout.Grid.ActiveRowScrollRegion, Me.Band.Layout.Grid.ActiveColScrollRegion, False)
    End Sub
    ''' <summary>
    ''' Same as InvalidateActiveRegions, except that dirtyChildElements makes the found element
    ''' call DirtyChildElements instead of Invalidate.
    ''' </summary>
    Friend Sub InvalidateActive(ByVal dirtyChildElements As Boolean)
        ' invalidate this item's element if it already exists
        Me.InvalidateRegionElement(Me.Band.Layout.Grid.ActiveRowScrollRegion, Me.Band.Layout.Grid.ActiveColScrollRegion, dirtyChildElements)
    End Sub
    Friend Sub InvalidateRegionElement( _
        ByVal rsr As RowScrollRegion, _
        ByVal csr As ColScrollRegion, _
        ByVal dirtyChildElements As Boolean)

        ' Nothing is redrawn while the grid is updating. This guard runs before the argument
        ' checks, so null regions are accepted silently during an update. A missing Band,
        ' Layout or Grid does not trigger the early return; outside an update both regions are
        ' required.
        If Not Me.Band Is Nothing AndAlso _
            Not Me.Band.Layout Is Nothing AndAlso _
                Not Me.Band.Layout.Grid Is Nothing AndAlso _
                Me.Band.Layout.Grid.IsUpdating Then

            Return
        End If


        If rsr Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_132"))
        End If
        If csr Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_133"))
        End If

        ' invalidate this item's element if it already exists
        ' 
        Dim thisElement As UIElement = Me.GetUIElement(rsr, csr, False)

        ' GetUIElement may return Nothing here. In that case nothing is invalidated and no
        ' error is raised.
        If Nothing IsNot thisElement Then
            If dirtyChildElements Then
                thisElement.DirtyChildElements()
            Else
                thisElement.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Invalidates plainly in every visible region pair. Child elements are not dirtied.
    ''' </summary>
    Friend Sub InvalidateAll()
        Me.InvalidateRegions(False)
    End Sub

    ''' <summary>
    ''' Invalidates the elements of this item in all visible row and column scroll regions.
    ''' </summary>
    Friend Sub InvalidateRegions(ByVal dirtyChildElements As Boolean)
        ' Same update guard as InvalidateRegionElement. Each per-region call would return
        ' early anyway; this check also skips the loops.
        If Not Me.Band Is Nothing AndAlso _
            Not Me.Band.Layout Is Nothing AndAlso _
            Not Me.Band.Layout.Grid Is Nothing AndAlso _
            Me.Band.Layout.Grid.IsUpdating Then

            Return
        End If


        ' Outside an update, Band and its Layout must be set, since both are dereferenced
        ' here.
        Dim rowScrollRegions As RowScrollRegionsCollection = Me.Band.Layout.RowScrollRegions
        Dim colScrollRegions As ColScrollRegionsCollection = Me.Band.Layout.ColScrollRegions

        Dim i As Integer
        Dim j As Integer

        ' Every visible row region is paired with every visible column region, so 2 row
        ' regions and 3 column regions give 6 calls. Regions that are Nothing, Hidden or have
        ' an Extent below 1 are skipped, so a zero-size region is never visited.
        For i = 0 To rowScrollRegions.Count - 1
            If Not rowScrollRegions(i) Is Nothing AndAlso _
                    Not rowScrollRegions(i).Hidden AndAlso _
                    rowScrollRegions(i).Extent >= 1 Then

                For j = 0 To colScrollRegions.Count - 1
                    If Not colScrollRegions(j) Is Nothing AndAlso _
                            Not colScrollRegions(j).Hidden AndAlso _
                            colScrollRegions(j).Extent >= 1 Then

                        Me.InvalidateRegionElement(rowScrollRegions(i), colScrollRegions(j), dirtyChildElements)
                    End If
                Next j
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Only Activation.Disabled counts as disabled. Every other resolved activation is treated
    ''' as enabled.
    ''' </summary>
    Friend Overridable ReadOnly Property IsDisabled() As Boolean
        Get
            Return Me.ActivationResolved = Activation.Disabled
        End Get
    End Property

    ''' <summary>
    ''' All CheckDisabled overloads funnel into CheckDisabledFull, with any flag they do not
    ''' take passed as False.
    ''' </summary>
    Friend Overridable Function CheckDisabled() As Boolean
        Return Me.CheckDisabledFull(True, False, False)
    End Function

    Friend Overridable Function CheckDisabledWithFlag(ByVal checkDisabled As Boolean) As Boolean
        Return Me.CheckDisabledFull(checkDisabled, False, False)
    End Function

    Friend Overridable Function CheckDisabledWithFlags(ByVal checkDisabled As Boolean, ByVal checkColumnSkipped As Boolean) As Boolean
        Return Me.CheckDisabledFull(checkDisabled, checkColumnSkipped, False)
    End Function

    ''' <summary>
    ''' The base ignores all three flags and returns IsDisabled. Even checkDisabled = False
    ''' reports a disabled item here; derived classes decide what the flags mean.
    ''' </summary>
    Friend Overridable Function CheckDisabledFull(ByVal checkDisabled As Boolean, _
                                                  ByVal checkColumnSkipped As Boolean, _
                                                  ByVal checkLastVisiblyScrollable As Boolean) As Boolean

        Return Me.IsDisabled
    End Function

    ''' <summary>
    ''' Determines whether the item is active. A true value
    ''' indicates that the item is the active row, column or cell.
    ''' </summary>
    ''' <remarks> 
    ''' <p class="body">When a row is active, the circle will appear at the left end of
    '''    the row. When a column header is active, it will have a thick outline highlighting
    '''    it. When a cell is active, it will have a bold outline.</p>
    ''' </remarks>
    ''' <value>Boolean value</value>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property Activated() As Boolean
        Get
            ' Base items never report themselves active, and the setter discards the value.
            ' Subclasses override both.
            Return False
        End Get

        Set(ByVal Value As Boolean)
            ' no-op
        End Set
    End Property

    ''' <summary>
    ''' Determines whether the item is selected. A true value
    ''' indicates that the item is selected.
    ''' </summary>
    ''' <remarks> 
    ''' <p class="body">Note that the two major subclasses of GridItemBase,
    ''' namely row (UltraGridRow) and column (UltraGridColumn), have a special collection
    ''' (SelectedRows or SelectedColumns) that you can use to access all
    ''' the selected items of those types. This collection can be
    ''' iterated to find all the selected items, rather than iterating
    ''' all the rows and columns as would be necessary with this property.</p>
    ''' </remarks>
    '''  <seealso Cref="Infragistics.Win.UltraWinGrid.SelectedRowsCollection.Add"></seealso>
    '''  <seealso Cref="Infragistics.Win.UltraWinGrid.UltraGridColumn.Selected"></seealso>
    '''<value>Boolean value</value>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public MustOverride Property Selected() As Boolean

    ''' <summary>
    ''' Holds a value indicating whether the item is selected.
    ''' </summary>
    ''' <remarks>
    ''' The SetSelectedValue method updates this field.
    ''' </remarks>
    Protected selectedValue As Boolean = False

    ''' <summary>
    ''' Returns whether the item is active.
    ''' </summary>
    Friend MustOverride ReadOnly Property ActivationResolved() As Activation

    Friend MustOverride ReadOnly Property SelectionStrategyDefault() As ISelectionStrategy

    ''' <summary>
    ''' When using classic selectionstrategy, ensures that any other group elements 
    ''' not part of the passed in group are no longer selected.
    ''' </summary>
    ''' <param name="newSelection"></param>
    Friend MustOverride Sub ApplySelectionChange(ByRef selection As Selected, _
                                                 ByVal ctlDown As Boolean, _
                                                 ByVal shiftDown As Boolean, _
                                                 ByVal newSelection As Selected)

    Friend MustOverride ReadOnly Property SelectChangeType() As PhaseKind

    ''' <summary>
    ''' Determines whether a GridItemBase is selectable.
    ''' </summary>
    Protected Overridable ReadOnly Property Selectable() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Determines whether the object can be dragged and dropped by the user.
    ''' Sets or returns true if the object can be dragged and dropped by the user.
    ''' </summary>
    Protected Friend Overridable ReadOnly Property Draggable() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Determines whether the object can receive focus via tab key or not.
    ''' </summary>
    ''' <remarks>
    ''' <p class="body">
    ''' Setting this property to false prevents a GridItemBase from receiving focus
    ''' via the tab key. It does not prevent the item from being selected.</p>
    ''' </remarks>
    Public Overridable ReadOnly Property IsTabStop() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Called when the selected state of the item changes.
    ''' </summary>
    Friend Overridable Sub SetSelectedValue(ByVal newValue As Boolean)
        ' Notifies only on a real change. Repeated calls with an unchanged value raise no
        ' notification.
        If Me.selectedValue <> newValue Then
            Me.selectedValue = newValue

            Me.NotifyPropChange(PropertyIds.Selected, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns the row if this object represents an UltraGridRow. Returns nothing otherwise.
    ''' </summary>
    Friend Overridable Function GetRow() As UltraGridRow
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the column if this object represents an UltraGridColumn. Returns nothing otherwise.
    ''' </summary>
    Friend Overridable Function GetColumn() As UltraGridColumn
        Return Nothing
    End Function

    Friend Overridable Sub OnSelecting(ByVal selection As Selected)

        'do nothing
    End Sub


    Friend Overridable Sub OnDeselecting(ByVal selection As Selected)
    End Sub
    Friend Overridable Sub OnSelectionChanging(ByVal prevSelection As Selected, _
                                               ByVal selection As Selected)

    End Sub

#Region "ISelectableItem Interface"
    Private ReadOnly Property ISelectableItem_IsSelected() As Boolean Implements ISelectableItem.IsSelected
        Get
            Return Me.Selected
        End Get
    End Property

    Private ReadOnly Property ISelectableItem_IsSelectable() As Boolean Implements ISelectableItem.IsSelectable
        Get
            Return Me.Selectable
        End Get
    End Property

    Private ReadOnly Property ISelectableItem_IsDraggable() As Boolean Implements ISelectableItem.IsDraggable
        Get
            Return Me.Draggable
        End Get
    End Property
#End Region ' ISelectableItem Interface

End Class
#End Region

#Region " ActivateableGridItemBase Class "
''' <summary>
''' Used to reference items which may be both selected and activated in the <b>UltraGrid</b>.
''' </summary>
Public MustInherit Class ActivateableGridItemBase
    Inherits GridItemBase

    ''' <summary>
    ''' The base ignores scrollIntoView and only redraws the item in the active row and column
    ''' regions.
    ''' </summary>
    Friend Overridable Sub OnActivatedChanged(ByVal scrollIntoView As Boolean)
        Me.InvalidateActiveRegions()

    End Sub
End Class
#End Region
