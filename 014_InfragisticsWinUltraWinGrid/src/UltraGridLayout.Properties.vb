' Exposes the grid layout's settings and sub-objects, and binds its bands to the grid's data
' source. Sub-objects such as the override, value lists, group-by box and add-new box are created
' on first read and hooked to the base class's sub-object change handler, so their changes bubble
' up through this layout. Most settings follow one pattern: a setter that checks the value and
' raises a change notification, a ShouldSerialize method that compares against the default, and a
' Reset method that assigns the default through the setter. Binding runs from UpdateBindings
' through the first band's InitializeFromBindingManager into InitializeBands. InitializeBands
' applies any band settings held by BandsSerializer, discards the serializer, and then refreshes
' rows, scroll regions and layout. Reading Bands can itself start binding through
' RefreshBandsBinding.
#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Win

#End Region

#Region "UltraGridLayout Class"

Partial Public Class UltraGridLayout
    Inherits KeyedSubObjectBase
    Implements IScrollableLayout, ICloneable, ISelectionStrategyProvider, ISerializable, IImageListProvider

#Region "Member Variables"

    ' Set while the bands are being bound to the data source, to prevent re-entrance.

    ' Set once the bands have been bound to a binding manager.

#End Region 'Member Variables

#Region "Appearances"

    ''' <summary>
    ''' True only when the appearances collection has been created and holds at least one entry, so
    ''' a collection that was never created or is empty is left out of designer code.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Protected Function ShouldSerializeAppearances() As Boolean
        If _appearances IsNot Nothing AndAlso _appearances.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans every slot and returns True at the first holder that exists and reports
    ''' ShouldSerialize. A null array, or slots that are all empty or at their defaults, yields
    ''' False.
    ''' </summary>
    Private Function ShouldSerializeAppearanceHolders() As Boolean
        If _appearanceHolders IsNot Nothing Then
            For i As Integer = 0 To _appearanceHolders.Length - 1
                If _appearanceHolders(i) IsNot Nothing AndAlso _appearanceHolders(i).ShouldSerialize() Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Clears and notifies only when the collection already exists. When it was never created, the
    ''' call does nothing and raises no change notification.
    ''' </summary>
    Public Sub ResetAppearances()
        If _appearances IsNot Nothing Then
            _appearances.Clear()
            MyBase.NotifyPropChange(PropertyIds.Appearances)
        End If
    End Sub

#End Region 'Appearances

#Region "CaptionAppearance"

    ''' <summary>
    ''' The members in this region all work through the shared slot helpers with
    ''' AppearanceSlot.Caption, so the caption appearance is stored, tested, serialized and reset
    ''' the same way as the other appearance slots.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_CaptionAppearance"), LocalizedCategory("LC_Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property CaptionAppearance() As AppearanceBase
        Get
            Return GetAppearanceAt(AppearanceSlot.Caption)
        End Get
        Set(ByVal value As AppearanceBase)
            SetAppearanceAt(AppearanceSlot.Caption, value)
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasCaptionAppearance() As Boolean
        Get
            Return HasAppearanceAt(AppearanceSlot.Caption)
        End Get
    End Property

    Protected Function ShouldSerializeCaptionAppearance() As Boolean
        Return ShouldSerializeAppearanceAt(AppearanceSlot.Caption)
    End Function

    Public Sub ResetCaptionAppearance()
        ResetAppearanceAt(AppearanceSlot.Caption)
    End Sub

#End Region 'CaptionAppearance

#Region "Bands"

    ''' <summary>
    ''' Hidden from designer serialization because band settings are written through BandsSerializer
    ''' instead. The collection is created on first read, its change events are forwarded through
    ''' the layout, and it starts with one band from CreateCHBand. Every read, not only the first,
    ''' calls RefreshBandsBinding, so reading Bands can make the grid bind to its data source.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), LocalizedCategory("LC_Data"), LocalizedDescription("LD_UltraGridLayout_P_Bands")> _
    Public ReadOnly Property Bands() As BandsCollection
        Get
            If _bands Is Nothing Then
                _bands = New BandsCollection(Me)
                AddHandler _bands.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                _bands.CreateCHBand(Nothing, Nothing, Nothing)
            End If
            RefreshBandsBinding()
            Return _bands
        End Get
    End Property

    ''' <summary>
    ''' Tries to bind the bands once, lazily. The condition below reads Me.Bands, and that getter
    ''' calls back into this method. The _bandsRefreshing flag turns the nested call into an
    ''' immediate return, and the Finally block clears the flag even when EnsureBound throws.
    ''' </summary>
    Private Sub RefreshBandsBinding()
        If _bandsBound OrElse _bandsRefreshing Then
            Return
        End If
        _bandsRefreshing = True
        Try
            ' Counts as bound when a first band exists and already has a binding manager, for
            ' example after UpdateBindings has run.
            _bandsBound = _bands IsNot Nothing AndAlso _bands.Count > 0 AndAlso _bands(0).BindingManager IsNot Nothing
            ' Binding is attempted only when all of these hold: a grid is attached, the grid is
            ' not initializing, the layout is not disposed, the grid has both a DataSource and a
            ' BindingContext, and there is exactly one band with no binding manager. After
            ' EnsureBound returns, the flag is set, so later Bands reads stop at the first check.
            If Not _bandsBound AndAlso _grid IsNot Nothing AndAlso Not _grid.Initializing AndAlso Not MyBase.Disposed AndAlso _grid.DataSource IsNot Nothing AndAlso _grid.BindingContext IsNot Nothing AndAlso 1 = Me.Bands.Count AndAlso Me.Bands(0).BindingManager Is Nothing Then
                _grid.EnsureBound()
                _bandsBound = True
            End If
        Finally
            _bandsRefreshing = False
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors _isRefreshing, which InitializeBands sets once it has run with at least one band.
    ''' UpdateBindings reads it to decide whether to fire InitializeLayout and resync rows.
    ''' </summary>
    Private ReadOnly Property LoadedBandsApplied() As Boolean
        Get
            Return _isRefreshing
        End Get
    End Property

    ''' <summary>
    ''' Returns early when no grid or binding context is present, when there is no data source
    ''' outside design mode, or when an UltraGrid has Printing_DontInitializeRows set. With bands
    ''' present, it applies the serialized band settings, fires InitializeLayout and resyncs rows if
    ''' the first band has columns, and then invalidates and refreshes the scroll regions and
    ''' layout.
    ''' </summary>
    Friend Sub InitializeBands()
        If Me.Grid Is Nothing OrElse Me.Grid.BindingContext Is Nothing Then
            Return
        End If
        If Me.Grid.DataSource Is Nothing AndAlso Not Me.Grid.DesignMode Then
            Return
        End If
        Dim gridControl As UltraGrid = TryCast(Me.Grid, UltraGrid)
        If gridControl IsNot Nothing AndAlso gridControl.Printing_DontInitializeRows Then
            Return
        End If
        If Me.Bands.Count > 0 Then
            ' Marks that loaded band settings have been applied. LoadedBandsApplied reports this
            ' flag to UpdateBindings.
            _isRefreshing = True
            If _bandsSerializer IsNot Nothing Then
                ' Copies from the serializer when it is empty or when its first entry is not the
                ' live first band. In design mode, the BandsSerializer getter fills the serializer
                ' with the live band objects themselves, so the ReferenceEquals test skips copying
                ' the bands onto themselves.
                If _bandsSerializer.Count <= 0 OrElse Not Object.ReferenceEquals(_bandsSerializer(0), Me.Bands(0)) Then
                    Me.Bands.InitializeFrom(_bandsSerializer, PropertyCategories.All)
                End If
            End If
            Me.Bands.qd()
            ' Dropping the serializer makes the loaded settings apply once. The next
            ' BandsSerializer read creates a new, empty serializer.
            _bandsSerializer = Nothing
            ' InitializeLayout is raised only when the root band has columns, and not at all when
            ' the grid reports it has already fired.
            If Me.Bands(0).Columns.Count > 0 Then
                If Not _grid.InitializeLayoutFired Then
                    _grid.FireInitializeLayout(New InitializeLayoutEventArgs(Me))
                End If
                If _rows IsNot Nothing Then
                    _rows.ResyncRows()
                End If
            End If
            ' Band origins and both kinds of scroll region are invalidated, and column metrics are
            ' recomputed, before the final forced layout refresh so the refresh works from the new
            ' band structure.
            Me.Bands.DirtyOrigins()
            Me.RowScrollRegions.ResetAllRegions()
            Me.ColScrollRegions.InvalidateAll(True)
            Me.ColScrollRegions.UpdateMetrics()
            RefreshLayoutWithFlag(True)
        End If
    End Sub

    ''' <summary>
    ''' True as soon as any band reports a non-default state. No bands, or bands all at their
    ''' defaults, give False.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Protected Function ShouldSerializeBands() As Boolean
        If _bands IsNot Nothing Then
            For Each band As UltraGridBand In _bands
                If band.ShouldSerialize() Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

#End Region 'Bands

#Region "BandsSerializer"

    ''' <summary>
    ''' The designer writes band settings through this property, and InitializeBands reads it back
    ''' at load. In design mode, when the grid is not initializing, the serializer is rebuilt from
    ''' the live bands if the grid has a binding manager or the serializer is empty, unless the grid
    ''' is in the middle of setting its list manager. Otherwise the stored contents are returned
    ''' unchanged.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Browsable(False)> _
    Public ReadOnly Property BandsSerializer() As BandsSerializer
        Get
            If _bandsSerializer Is Nothing Then
                _bandsSerializer = New BandsSerializer(Me)
            End If
            If _grid IsNot Nothing AndAlso Not _grid.Initializing AndAlso _grid.DesignMode Then
                If Me.Grid.BindingManager IsNot Nothing OrElse _bandsSerializer.Count <= 0 Then
                    If Not _grid.InternalInSet_ListManager Then
                        ' Clearing first and then re-adding in collection order makes the
                        ' serializer hold exactly the live bands, in the same order.
                        _bandsSerializer.Clear()
                        For Each band As UltraGridBand In Me.Bands
                            _bandsSerializer.Add(band)
                        Next
                    End If
                End If
            End If
            Return _bandsSerializer
        End Get
    End Property

    ''' <summary>
    ''' Tied to ShouldSerializeBands, so the designer writes serializer content exactly when at
    ''' least one band differs from its defaults.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Protected Function ShouldSerializeBandsSerializer() As Boolean
        Return ShouldSerializeBands()
    End Function

#End Region 'BandsSerializer

#Region "ResetBands"

    ''' <summary>
    ''' Resets each existing band in place. It neither removes bands nor touches the serializer, and
    ''' a collection that was never created is left alone.
    ''' </summary>
    Public Sub ResetBands()
        If _bands IsNot Nothing Then
            For Each band As UltraGridBand In _bands
                band.Reset()
            Next
        End If
    End Sub

#End Region 'ResetBands

#Region "UpdateBindings"

    ''' <summary>
    ''' Rebuilds the band structure from the grid's current binding manager. Without a grid, it does
    ''' nothing. It records MaxBandDepth first, so the value in force during this rebuild is kept in
    ''' _maxBandDepthEnforced.
    ''' </summary>
    Friend Sub UpdateBindings()
        If _grid Is Nothing Then
            Return
        End If
        _maxBandDepthEnforced = Me.MaxBandDepth
        Dim bindingManager As BindingManagerBase = _grid.BindingManager
        ' With no binding manager, the layout is emptied: active row, rows and bands are cleared
        ' and released, and both scroll-region sets are reset. Setting _bands to Nothing means the
        ' next Bands read creates a new collection with a fresh first band.
        If bindingManager Is Nothing Then
            If _grid IsNot Nothing Then
                _grid.ClearActiveRow()
            End If
            If _rows IsNot Nothing Then
                _rows.ClearRows()
                _rows = Nothing
                ' The scrollable row count manager is released together with the rows, and only
                ' when rows had been created.
                _scrollableRowCountManager = Nothing
            End If
            If _bands IsNot Nothing Then
                _bands.Clear()
                _bands = Nothing
            End If
            If _colScrollRegions IsNot Nothing Then
                ' Column lists are flagged dirty before the regions are invalidated, so the
                ' invalidation runs with the lists marked for rebuilding.
                _colListsDirty = True
                Me.ColScrollRegions.InvalidateAll(True)
            End If
            If _rowScrollRegions IsNot Nothing Then
                Me.RowScrollRegions.ResetRegions(True)
            End If
            RefreshLayoutWithFlag(True)
            Return
        End If

        ' The existing bands are captured only when there is more than one, and are passed to
        ' InitializeFromBindingManager. A single band passes Nothing. An existing but empty
        ' collection receives a band from CreateCHBand, so _bands(0) exists further down.
        Dim oldBands As UltraGridBand() = Nothing
        If Me.Bands.Count < 1 Then
            Me.Bands.CreateCHBand(Nothing, Nothing, Nothing)
        ElseIf Me.Bands.Count > 1 Then
            oldBands = Me.Bands.ToArray()
        End If

        Dim dataMember As String = _grid.DataMember
        If bindingManager IsNot Nothing Then
            ' Drills into a child list when the item's properties, read in order up to the first
            ' non-list one, are all lists. The loop stops at the first property that is not an
            ' IList, or that is an Array. For example, with DataMember "Orders" and item
            ' properties "Lines" and "Notes", both IList, dataMember becomes "Orders.Lines". If a
            ' string property came first, nothing would change.
            Dim properties As PropertyDescriptorCollection = bindingManager.GetItemProperties()
            Dim hasNonListProperty As Boolean = False
            Dim firstListName As String = Nothing
            For Each prop As PropertyDescriptor In properties
                If GetType(IList).IsAssignableFrom(prop.PropertyType) AndAlso Not GetType(Array).IsAssignableFrom(prop.PropertyType) Then
                    If firstListName Is Nothing Then
                        firstListName = prop.Name
                    End If
                Else
                    hasNonListProperty = True
                    Exit For
                End If
            Next
            If Not hasNonListProperty AndAlso firstListName IsNot Nothing Then
                If dataMember IsNot Nothing AndAlso dataMember.Length > 0 Then
                    dataMember = dataMember & "." & firstListName
                Else
                    dataMember = firstListName
                End If
                ' The binding manager is replaced with the BindingContext entry for the drilled
                ' path on the same data source, so the first band binds to the child list.
                bindingManager = Me.Grid.BindingContext(Me.Grid.DataSource, dataMember)
            End If
        End If

        ' The first band is built from the binding manager, which may be the drilled one, and from
        ' the matching data member. InitializeBands then applies any serialized settings on top of
        ' it.
        _bands(0).InitializeFromBindingManager(bindingManager, dataMember, oldBands)
        InitializeBands()

        ' Runs only after InitializeBands has applied band settings. The InitializeLayoutFired
        ' check stops a second InitializeLayout when InitializeBands already raised it. For an
        ' UltraCombo host, cno is also called.
        If LoadedBandsApplied Then
            If Not _grid.InitializeLayoutFired Then
                _grid.FireInitializeLayout(New InitializeLayoutEventArgs(Me))
            End If
            If _rows IsNot Nothing Then
                _rows.ResyncRows()
            End If
            Dim combo As UltraCombo = TryCast(_grid, UltraCombo)
            If combo IsNot Nothing Then
                combo.cno()
            End If
        End If
    End Sub

#End Region 'UpdateBindings

#Region "Selection Strategies"

    ''' <summary>
    ''' The four strategy properties share one pattern. Non-UltraGrid hosts get Nothing. When an
    ''' override exists and returns a strategy, that strategy wins. Otherwise a
    ''' SelectionStrategyExtended bound to the grid as its ISelectionManager is created once and
    ''' cached in a field kept for that kind. DirectCast requires the override to implement
    ''' ISelectionStrategyProvider.
    ''' </summary>
    Private ReadOnly Property ISelectionStrategyProvider_SelectionStrategyCell() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyCell
        Get
            Dim gridControl As UltraGrid = TryCast(_grid, UltraGrid)
            If gridControl Is Nothing Then
                Return Nothing
            End If
            Dim strategy As SelectionStrategyBase = Nothing
            If Me.HasOverride Then
                strategy = DirectCast(_layoutOverride, ISelectionStrategyProvider).SelectionStrategyCell
            End If
            If strategy Is Nothing Then
                If _cellSelectionStrategy Is Nothing Then
                    _cellSelectionStrategy = New SelectionStrategyExtended(DirectCast(gridControl, ISelectionManager))
                End If
                strategy = _cellSelectionStrategy
            End If
            Return strategy
        End Get
    End Property

    ''' <summary>
    ''' Row strategy. Its fallback is cached in _cellSelectionStrategy2, separately from the cell
    ''' strategy's field.
    ''' </summary>
    Private ReadOnly Property ISelectionStrategyProvider_SelectionStrategyRow() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyRow
        Get
            Dim gridControl As UltraGrid = TryCast(_grid, UltraGrid)
            If gridControl Is Nothing Then
                Return Nothing
            End If
            Dim strategy As SelectionStrategyBase = Nothing
            If Me.HasOverride Then
                strategy = DirectCast(_layoutOverride, ISelectionStrategyProvider).SelectionStrategyRow
            End If
            If strategy Is Nothing Then
                If _cellSelectionStrategy2 Is Nothing Then
                    _cellSelectionStrategy2 = New SelectionStrategyExtended(DirectCast(gridControl, ISelectionManager))
                End If
                strategy = _cellSelectionStrategy2
            End If
            Return strategy
        End Get
    End Property

    ''' <summary>
    ''' Group-by row strategy. Its fallback is cached in _columnSelectionStrategy.
    ''' </summary>
    Private ReadOnly Property ISelectionStrategyProvider_SelectionStrategyGroupByRow() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyGroupByRow
        Get
            Dim gridControl As UltraGrid = TryCast(_grid, UltraGrid)
            If gridControl Is Nothing Then
                Return Nothing
            End If
            Dim strategy As SelectionStrategyBase = Nothing
            If Me.HasOverride Then
                strategy = DirectCast(_layoutOverride, ISelectionStrategyProvider).SelectionStrategyGroupByRow
            End If
            If strategy Is Nothing Then
                If _columnSelectionStrategy Is Nothing Then
                    _columnSelectionStrategy = New SelectionStrategyExtended(DirectCast(gridControl, ISelectionManager))
                End If
                strategy = _columnSelectionStrategy
            End If
            Return strategy
        End Get
    End Property

    ''' <summary>
    ''' Column strategy. Its fallback is cached in _columnSelectionStrategy2.
    ''' </summary>
    Private ReadOnly Property ISelectionStrategyProvider_SelectionStrategyColumn() As SelectionStrategyBase Implements ISelectionStrategyProvider.SelectionStrategyColumn
        Get
            Dim gridControl As UltraGrid = TryCast(_grid, UltraGrid)
            If gridControl Is Nothing Then
                Return Nothing
            End If
            Dim strategy As SelectionStrategyBase = Nothing
            If Me.HasOverride Then
                strategy = DirectCast(_layoutOverride, ISelectionStrategyProvider).SelectionStrategyColumn
            End If
            If strategy Is Nothing Then
                If _columnSelectionStrategy2 Is Nothing Then
                    _columnSelectionStrategy2 = New SelectionStrategyExtended(DirectCast(gridControl, ISelectionManager))
                End If
                strategy = _columnSelectionStrategy2
            End If
            Return strategy
        End Get
    End Property

#End Region 'Selection Strategies

#Region "Rows"

    ''' <summary>
    ''' The root row collection is built for the first band with no parent row and marked dirty when
    ''' created. Because it reads Bands, the first access can also start data binding.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property Rows() As RowsCollection
        Get
            If _rows Is Nothing Then
                _rows = New RowsCollection(Me.Bands(0), DirectCast(Nothing, UltraGridRow))
                _rows.MarkRowsDirty()
            End If
            Return _rows
        End Get
    End Property

#End Region 'Rows

#Region "ViewStyleImpl"

    ''' <summary>
    ''' The scroll engine is chosen once and cached until ClearViewStyle drops it. Non-UltraGrid
    ''' hosts always get GroupByRowLayout. With MultiBand, Horizontal gives MultiRowTierLayout,
    ''' Vertical gives FlatHeaderLayout, and any other band style gives GroupByHeaderLayout.
    ''' Otherwise OutlookGroupBy gives OutlookGroupByLayout and anything else gives
    ''' GroupByRowLayout. For example, MultiBand with OutlookGroupBy uses GroupByHeaderLayout.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property ViewStyleImpl() As GridScrollEngine
        Get
            If _rowTiers Is Nothing Then
                If TypeOf _grid Is UltraGrid Then
                    If _viewStyleSetting = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand Then
                        If _viewStyleBandSetting = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal Then
                            _rowTiers = New MultiRowTierLayout(Me)
                        ElseIf _viewStyleBandSetting = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical Then
                            _rowTiers = New FlatHeaderLayout(Me)
                        Else
                            _rowTiers = New GroupByHeaderLayout(Me)
                        End If
                    ElseIf Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy = Me.ViewStyleBand Then
                        _rowTiers = New OutlookGroupByLayout(Me)
                    Else
                        _rowTiers = New GroupByRowLayout(Me)
                    End If
                Else
                    _rowTiers = New GroupByRowLayout(Me)
                End If
            End If
            Return _rowTiers
        End Get
    End Property

#End Region 'ViewStyleImpl

#Region "Override"

    ''' <summary>
    ''' The getter creates a default override on first read. The setter moves the change handler
    ''' from the old instance to the new one, so only the current override bubbles changes.
    ''' Assigning the same instance does nothing. Assigning Nothing is accepted, and the next read
    ''' then creates a fresh default override.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridLayout_P_Override")> _
    Public Property Override() As UltraGridOverride
        Get
            If _layoutOverride Is Nothing Then
                _layoutOverride = New UltraGridOverride(Me)
                AddHandler _layoutOverride.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
            Return _layoutOverride
        End Get
        Set(ByVal value As UltraGridOverride)
            If value IsNot _layoutOverride Then
                If _layoutOverride IsNot Nothing Then
                    RemoveHandler _layoutOverride.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If
                _layoutOverride = value
                If _layoutOverride IsNot Nothing Then
                    AddHandler _layoutOverride.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If
                MyBase.NotifyPropChange(PropertyIds.Override, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tests the field without creating the override, so the serialization, reset and default
    ''' checks below never force one into existence.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasOverride() As Boolean
        Get
            Return _layoutOverride IsNot Nothing
        End Get
    End Property

    Protected Function ShouldSerializeOverride() As Boolean
        Return Me.HasOverride AndAlso _layoutOverride.ShouldSerialize()
    End Function

    Public Sub ResetOverride()
        If Me.HasOverride Then
            _layoutOverride.Reset()
        End If
    End Sub

#End Region 'Override

#Region "ValueLists"

    ''' <summary>
    ''' The value lists are created on first read, share the layout's Appearances collection, and
    ''' forward their changes through the layout.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_ValueLists"), LocalizedCategory("LC_Data"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ValueLists() As ValueListsCollection
        Get
            If _valueLists Is Nothing Then
                _valueLists = New ValueListsCollection(Me.Appearances)
                AddHandler _valueLists.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
            Return _valueLists
        End Get
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Protected Function ShouldSerializeValueLists() As Boolean
        ' Checks HasValueLists first so that serialization never creates the collection.
        Return Me.HasValueLists AndAlso _valueLists.Count > 0
    End Function

    ''' <summary>
    ''' Clears the existing lists. Unlike ResetAppearances, no change notification is raised here.
    ''' </summary>
    Public Sub ResetValueLists()
        If _valueLists IsNot Nothing Then
            _valueLists.Clear()
        End If
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property HasValueLists() As Boolean
        Get
            Return _valueLists IsNot Nothing
        End Get
    End Property

#End Region 'ValueLists

#Region "GroupByBox"

    ''' <summary>
    ''' The group-by box is created on first read and forwards its changes through the layout.
    ''' </summary>
    <LocalizedCategory("LC_Display"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), LocalizedDescription("LD_UltraGridLayout_P_GroupByBox")> _
    Public ReadOnly Property GroupByBox() As GroupByBox
        Get
            If _groupByBox Is Nothing Then
                _groupByBox = New GroupByBox(Me)
                AddHandler _groupByBox.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
            Return _groupByBox
        End Get
    End Property

    ''' <summary>
    ''' HasGroupByBox is tested first, so reading GroupByBox for ShouldSerialize never creates the
    ''' box.
    ''' </summary>
    Protected Function ShouldSerializeGroupByBox() As Boolean
        Return Me.HasGroupByBox AndAlso Me.GroupByBox.ShouldSerialize()
    End Function

    Public Sub ResetGroupByBox()
        If Me.HasGroupByBox Then
            Me.GroupByBox.Reset()
        End If
    End Sub

    Friend ReadOnly Property HasGroupByBox() As Boolean
        Get
            Return _groupByBox IsNot Nothing
        End Get
    End Property

#End Region 'GroupByBox

#Region "AddNewBox"

    ''' <summary>
    ''' The add-new box is created on first read and forwards its changes through the layout.
    ''' </summary>
    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridLayout_P_AddNewBox"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AddNewBox() As AddNewBox
        Get
            If _addNewBox Is Nothing Then
                _addNewBox = New AddNewBox(Me)
                AddHandler _addNewBox.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
            Return _addNewBox
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasAddNewBox() As Boolean
        Get
            Return _addNewBox IsNot Nothing
        End Get
    End Property

    Protected Function ShouldSerializeAddNewBox() As Boolean
        Return Me.HasAddNewBox AndAlso _addNewBox.ShouldSerialize()
    End Function

    Public Sub ResetAddNewBox()
        If Me.HasAddNewBox Then
            _addNewBox.Reset()
        End If
    End Sub

#End Region 'AddNewBox

#Region "Grid"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Grid() As UltraGridBase
        Get
            Return _grid
        End Get
    End Property

#End Region 'Grid

#Region "BorderStyle"

    ''' <summary>
    ''' An explicit setting passes through unchanged. Default resolves to Solid for a print layout
    ''' and to InsetSoft otherwise.
    ''' </summary>
    Friend ReadOnly Property BorderStyleResolved() As UIElementBorderStyle
        Get
            If _borderStyleSetting = UIElementBorderStyle.Default Then
                If Me.IsPrintLayout Then
                    Return UIElementBorderStyle.Solid
                End If
                Return UIElementBorderStyle.InsetSoft
            End If
            Return _borderStyleSetting
        End Get
    End Property

    ''' <summary>
    ''' The setter checks only values that differ from the current one. An integer cast to an
    ''' undefined member throws ArgumentException. A valid change is stored and raises one
    ''' notification. RowConnectorStyle, TabNavigation, BorderStyleCaption, Scrollbars, ViewStyle
    ''' and ViewStyleBand use the same check.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_BorderStyle"), LocalizedCategory("LC_Display")> _
    Public Property BorderStyle() As UIElementBorderStyle
        Get
            Return _borderStyleSetting
        End Get
        Set(ByVal value As UIElementBorderStyle)
            If value <> _borderStyleSetting Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_163"))
                End If
                _borderStyleSetting = value
                MyBase.NotifyPropChange(PropertyIds.BorderStyle, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeBorderStyle() As Boolean
        Return Not (_borderStyleSetting = UIElementBorderStyle.Default)
    End Function

    ''' <summary>
    ''' Assigns through the setter, so a reset from a non-default value raises the usual change
    ''' notification.
    ''' </summary>
    Public Sub ResetBorderStyle()
        Me.BorderStyle = UIElementBorderStyle.Default
    End Sub

#End Region 'BorderStyle

#Region "InterBandSpacing"

    ''' <summary>
    ''' Negative values are rejected and zero is allowed. The range check runs only when the value
    ''' differs from the current one, so re-assigning the current value never throws.
    ''' </summary>
    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridLayout_P_InterBandSpacing")> _
    Public Property InterBandSpacing() As Integer
        Get
            Return _bandSpacingValue
        End Get
        Set(ByVal value As Integer)
            If value <> _bandSpacingValue Then
                If value < 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_163"), StringResources.GetString("LE_ArgumentOutOfRangeException_332"))
                End If
                _bandSpacingValue = value
                MyBase.NotifyPropChange(PropertyIds.InterBandSpacing, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default is 5, matching ResetInterBandSpacing.
    ''' </summary>
    Protected Function ShouldSerializeInterBandSpacing() As Boolean
        Return Not (_bandSpacingValue = 5)
    End Function

    Public Sub ResetInterBandSpacing()
        Me.InterBandSpacing = 5
    End Sub

#End Region 'InterBandSpacing

#Region "MaxColScrollRegions"

    ''' <summary>
    ''' While AutoFitColumns is on, the getter reports 1 whatever is stored. The stored value is
    ''' kept and is reported again once AutoFitColumns is turned off. The setter checks the range
    ''' before comparing with the current value, so 0 or a negative value always throws.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_MaxColScrollRegions"), LocalizedCategory("LC_Behavior")> _
    Public Property MaxColScrollRegions() As Integer
        Get
            If _autoFitColumnsEnabled Then
                Return 1
            End If
            Return _interBandSpacingValue
        End Get
        Set(ByVal value As Integer)
            If value <= 0 Then
                Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_165"), StringResources.GetString("LE_ArgumentOutOfRangeException_333"))
            End If
            If value <> _interBandSpacingValue Then
                _interBandSpacingValue = value
                MyBase.NotifyPropChange(PropertyIds.MaxColScrollRegions, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares the stored field, not the getter, so a non-default stored value is still serialized
    ''' while AutoFitColumns forces the getter to 1. The default is 10.
    ''' </summary>
    Protected Function ShouldSerializeMaxColScrollRegions() As Boolean
        Return Not (_interBandSpacingValue = 10)
    End Function

    Public Sub ResetMaxColScrollRegions()
        Me.MaxColScrollRegions = 10
    End Sub

#End Region 'MaxColScrollRegions

#Region "MaxRowScrollRegions"

    ''' <summary>
    ''' The value is stored in _connectorWidth. As with the column limit, it must be at least 1,
    ''' checked before the equality test, and the default is 10.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_MaxRowScrollRegions"), LocalizedCategory("LC_Behavior")> _
    Public Property MaxRowScrollRegions() As Integer
        Get
            Return _connectorWidth
        End Get
        Set(ByVal value As Integer)
            If value <= 0 Then
                Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_167"), StringResources.GetString("LE_ArgumentOutOfRangeException_333"))
            End If
            If value <> _connectorWidth Then
                _connectorWidth = value
                MyBase.NotifyPropChange(PropertyIds.MaxRowScrollRegions, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeMaxRowScrollRegions() As Boolean
        Return Not (_connectorWidth = 10)
    End Function

    Public Sub ResetMaxRowScrollRegions()
        Me.MaxRowScrollRegions = 10
    End Sub

#End Region 'MaxRowScrollRegions

#Region "RowConnectorColor"

    ''' <summary>
    ''' No validation is done. The default is SystemColors.ControlDark. Color equality also compares
    ''' name and known-color state, so a color built with FromArgb that has the same ARGB value as
    ''' ControlDark still counts as a change and is serialized.
    ''' </summary>
    <LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_UltraGridLayout_P_RowConnectorColor")> _
    Public Property RowConnectorColor() As Color
        Get
            Return _rowConnectorColorValue
        End Get
        Set(ByVal value As Color)
            If value <> _rowConnectorColorValue Then
                _rowConnectorColorValue = value
                MyBase.NotifyPropChange(PropertyIds.RowConnectorColor, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeRowConnectorColor() As Boolean
        Return _rowConnectorColorValue <> SystemColors.ControlDark
    End Function

    Public Sub ResetRowConnectorColor()
        Me.RowConnectorColor = SystemColors.ControlDark
    End Sub

#End Region 'RowConnectorColor

#Region "RowConnectorStyle"

    <LocalizedDescription("LD_UltraGridLayout_P_RowConnectorStyle"), LocalizedCategory("LC_Appearance")> _
    Public Property RowConnectorStyle() As RowConnectorStyle
        Get
            Return _rowConnectorStyleSetting
        End Get
        Set(ByVal value As RowConnectorStyle)
            If value <> _rowConnectorStyleSetting Then
                If Not [Enum].IsDefined(GetType(RowConnectorStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_168"))
                End If
                _rowConnectorStyleSetting = value
                MyBase.NotifyPropChange(PropertyIds.RowConnectorStyle, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeRowConnectorStyle() As Boolean
        Return Not (_rowConnectorStyleSetting = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Default)
    End Function

    Public Sub ResetRowConnectorStyle()
        Me.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Default
    End Sub

#End Region 'RowConnectorStyle

#Region "AutoFitColumns"

    ''' <summary>
    ''' Turning this on makes MaxColScrollRegions report 1. The setter notifies only on an actual
    ''' change.
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridLayout_P_AutoFitColumns")> _
    Public Property AutoFitColumns() As Boolean
        Get
            Return _autoFitColumnsEnabled
        End Get
        Set(ByVal value As Boolean)
            If _autoFitColumnsEnabled <> value Then
                _autoFitColumnsEnabled = value
                MyBase.NotifyPropChange(PropertyIds.AutoFitColumns)
            End If
        End Set
    End Property

    Public Sub ResetAutoFitColumns()
        Me.AutoFitColumns = False
    End Sub

#End Region 'AutoFitColumns

#Region "RowConnectorBorderStyle"

    ''' <summary>
    ''' The cast reads each RowConnectorStyle value as the UIElementBorderStyle with the same
    ''' underlying number. Inset and Raised are then softened to InsetSoft and RaisedSoft, Default
    ''' becomes Dotted, and every other value passes through.
    ''' </summary>
    Friend ReadOnly Property RowConnectorBorderStyle() As UIElementBorderStyle
        Get
            Dim connectorBorderStyle As UIElementBorderStyle = CType(_rowConnectorStyleSetting, UIElementBorderStyle)
            Select Case connectorBorderStyle
                Case UIElementBorderStyle.Inset
                    connectorBorderStyle = UIElementBorderStyle.InsetSoft
                Case UIElementBorderStyle.Raised
                    connectorBorderStyle = UIElementBorderStyle.RaisedSoft
                Case UIElementBorderStyle.Default
                    connectorBorderStyle = UIElementBorderStyle.Dotted
            End Select
            Return connectorBorderStyle
        End Get
    End Property

#End Region 'RowConnectorBorderStyle

#Region "TabNavigation"

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridLayout_P_TabNavigation")> _
    Public Property TabNavigation() As TabNavigation
        Get
            Return _tabNavigationSetting
        End Get
        Set(ByVal value As TabNavigation)
            If value <> _tabNavigationSetting Then
                If Not [Enum].IsDefined(GetType(TabNavigation), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_169"))
                End If
                _tabNavigationSetting = value
                MyBase.NotifyPropChange(PropertyIds.TabNavigation, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default is NextCell.
    ''' </summary>
    Protected Function ShouldSerializeTabNavigation() As Boolean
        Return Not (_tabNavigationSetting = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell)
    End Function

    Public Sub ResetTabNavigation()
        Me.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
    End Sub

#End Region 'TabNavigation

#Region "BorderStyleCaption"

    <LocalizedDescription("LD_UltraGridLayout_P_BorderStyleCaption"), LocalizedCategory("LC_Display")> _
    Public Property BorderStyleCaption() As UIElementBorderStyle
        Get
            Return _borderStyleCaptionSetting
        End Get
        Set(ByVal value As UIElementBorderStyle)
            If value <> _borderStyleCaptionSetting Then
                If Not [Enum].IsDefined(GetType(UIElementBorderStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_170"))
                End If
                _borderStyleCaptionSetting = value
                MyBase.NotifyPropChange(PropertyIds.BorderStyleCaption, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A non-Default caption border style is returned as set. Default falls back to
    ''' BorderStyleHeaderDefault.
    ''' </summary>
    Friend ReadOnly Property BorderStyleCaptionResolved() As UIElementBorderStyle
        Get
            If ShouldSerializeBorderStyleCaption() Then
                Return Me.BorderStyleCaption
            End If
            Return Me.BorderStyleHeaderDefault
        End Get
    End Property

    Protected Function ShouldSerializeBorderStyleCaption() As Boolean
        Return Not (_borderStyleCaptionSetting = UIElementBorderStyle.Default)
    End Function

    Public Sub ResetBorderStyleCaption()
        Me.BorderStyleCaption = UIElementBorderStyle.Default
    End Sub

#End Region 'BorderStyleCaption

#Region "Scrollbars"

    ''' <summary>
    ''' Only at run time, with the setting at Automatic and a drop-down host, the result comes from
    ''' the drop-down's include flags. Both flags give Both, horizontal only gives Horizontal,
    ''' vertical only gives Vertical, and neither gives None. In design mode, for other hosts, or
    ''' for explicit settings, the stored value is returned.
    ''' </summary>
    Friend ReadOnly Property ScrollbarsResolved() As Scrollbars
        Get
            If _grid IsNot Nothing AndAlso Not _grid.DesignMode AndAlso _scrollbarMode = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic Then
                Dim dropDown As UltraDropDownBase = TryCast(_grid, UltraDropDownBase)
                If dropDown IsNot Nothing Then
                    If dropDown.IncludeHorizontalScrollbar Then
                        If dropDown.IncludeVerticalScrollbar Then
                            Return Infragistics.Win.UltraWinGrid.Scrollbars.Both
                        End If
                        Return Infragistics.Win.UltraWinGrid.Scrollbars.Horizontal
                    End If
                    If dropDown.IncludeVerticalScrollbar Then
                        Return Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
                    End If
                    Return Infragistics.Win.UltraWinGrid.Scrollbars.None
                End If
            End If
            Return _scrollbarMode
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other setters, this one neither validates nor compares, so every assignment
    ''' raises a notification, even with the same value.
    ''' </summary>
    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridLayout_P_ScrollStyle")> _
    Public Property ScrollStyle() As ScrollStyle
        Get
            Return _scrollStyleSetting
        End Get
        Set(ByVal value As ScrollStyle)
            _scrollStyleSetting = value
            MyBase.NotifyPropChange(PropertyIds.ScrollStyle)
        End Set
    End Property

    ''' <summary>
    ''' The default is Deferred.
    ''' </summary>
    Protected Function ShouldSerializeScrollStyle() As Boolean
        Return Not (Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred = _scrollStyleSetting)
    End Function

    Public Sub ResetScrollStyle()
        Me.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred
    End Sub

    <LocalizedCategory("LC_Behavior"), LocalizedDescription("LD_UltraGridLayout_P_Scrollbars")> _
    Public Property Scrollbars() As Scrollbars
        Get
            Return _scrollbarMode
        End Get
        Set(ByVal value As Scrollbars)
            If value <> _scrollbarMode Then
                If Not [Enum].IsDefined(GetType(Scrollbars), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_171"))
                End If
                _scrollbarMode = value
                MyBase.NotifyPropChange(PropertyIds.Scrollbars, Nothing)
            End If
        End Set
    End Property

    Protected Function ShouldSerializeScrollbars() As Boolean
        Return Not (_scrollbarMode = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic)
    End Function

    Public Sub ResetScrollbars()
        Me.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
    End Sub

#End Region 'Scrollbars

#Region "ViewStyle"

    ''' <summary>
    ''' Releasing the cached engine makes the next ViewStyleImpl read build one that matches the
    ''' current ViewStyle and ViewStyleBand.
    ''' </summary>
    Protected Sub ClearViewStyle()
        _rowTiers = Nothing
        MyBase.NotifyPropChange(PropertyIds.ViewStyle)
    End Sub

    ''' <summary>
    ''' Non-UltraGrid hosts store the value without clearing the engine or notifying. Their engine
    ''' is GroupByRowLayout whatever the view style, so the cache stays correct. On an UltraGrid,
    ''' the change is refused while InitializeRow is in progress.
    ''' </summary>
    <LocalizedCategory("LC_Display"), LocalizedDescription("LD_UltraGridLayout_P_ViewStyle")> _
    Public Property ViewStyle() As ViewStyle
        Get
            Return _viewStyleSetting
        End Get
        Set(ByVal value As ViewStyle)
            If value <> _viewStyleSetting Then
                If Not [Enum].IsDefined(GetType(ViewStyle), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_172"))
                End If
                Dim gridControl As UltraGrid = TryCast(_grid, UltraGrid)
                If gridControl Is Nothing Then
                    _viewStyleSetting = value
                    Return
                End If
                If gridControl.EventManager.InProgress(GridEventIds.InitializeRow) Then
                    Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_173"))
                End If
                ' Switching to SingleBand while a child row is active first moves activation to
                ' its top-level ancestor. If the grid then holds a different, non-null active row,
                ' for example because activation was refused, the setter returns and the view
                ' style stays unchanged.
                If value = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand Then
                    Dim currentRow As UltraGridRow = Me.ActiveRow
                    If currentRow IsNot Nothing AndAlso currentRow.ParentRow IsNot Nothing Then
                        Dim topRow As UltraGridRow = Me.ActiveRow.GetTopLevelAncestor()
                        _grid.ActiveRow = topRow
                        If topRow IsNot _grid.ActiveRow AndAlso _grid.ActiveRow IsNot Nothing Then
                            Return
                        End If
                    End If
                End If
                ' The value is stored before the engine is cleared, so the rebuilt engine sees the
                ' new style. ClearViewStyle also raises the ViewStyle notification.
                _viewStyleSetting = value
                ClearViewStyle()
            End If
        End Set
    End Property

    Protected Function ShouldSerializeViewStyle() As Boolean
        Return Not (_viewStyleSetting = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand)
    End Function

    Public Sub ResetViewStyle()
        Me.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand
    End Sub

#End Region 'ViewStyle

#Region "ViewStyleBand"

    ''' <summary>
    ''' Rejects undefined values, and on an UltraGrid also rejects changes during InitializeRow. A
    ''' valid change bumps the group-by style version, clears the engine, which notifies ViewStyle,
    ''' and then notifies ViewStyleBand as well.
    ''' </summary>
    <LocalizedDescription("LD_UltraGridLayout_P_ViewStyleBand"), LocalizedCategory("LC_Display")> _
    Public Property ViewStyleBand() As ViewStyleBand
        Get
            Return _viewStyleBandSetting
        End Get
        Set(ByVal value As ViewStyleBand)
            If value <> _viewStyleBandSetting Then
                If Not [Enum].IsDefined(GetType(ViewStyleBand), value) Then
                    Throw New ArgumentException(StringResources.GetString("LE_NotSupportedException_175"))
                End If
                Dim gridControl As UltraGrid = TryCast(_grid, UltraGrid)
                If gridControl IsNot Nothing AndAlso gridControl.EventManager.InProgress(GridEventIds.InitializeRow) Then
                    Throw New NotSupportedException(StringResources.GetString("LE_NotSupportedException_173"))
                End If
                _viewStyleBandSetting = value
                _groupByStyleVersionCounter += 1
                ClearViewStyle()
                MyBase.NotifyPropChange(PropertyIds.ViewStyleBand)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Grows by one on each ViewStyleBand change, so a caller that saved an earlier value can
    ''' detect a change by comparing.
    ''' </summary>
    Friend ReadOnly Property GroupByStyleVersion() As Integer
        Get
            Return _groupByStyleVersionCounter
        End Get
    End Property

    ''' <summary>
    ''' Changes only through IncrementBandCardViewVersion, so callers can compare a saved value to
    ''' detect a card-view change.
    ''' </summary>
    Friend ReadOnly Property BandCardViewVersion() As Integer
        Get
            Return _bandCardViewVersionCounter
        End Get
    End Property

    Friend Sub IncrementBandCardViewVersion()
        _bandCardViewVersionCounter += 1
    End Sub

    ''' <summary>
    ''' The default is Vertical.
    ''' </summary>
    Protected Function ShouldSerializeViewStyleBand() As Boolean
        Return Not (_viewStyleBandSetting = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical)
    End Function

    Public Sub ResetViewStyleBand()
        Me.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
    End Sub

#End Region 'ViewStyleBand

#Region "Override Defaults"

    ''' <summary>
    ''' Uses the override's value only when an override exists and its AllowAddNew is explicitly
    ''' set. Otherwise, including when there is no override, the result is Yes.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Friend ReadOnly Property AllowAddNewDefault() As AllowAddNew
        Get
            If Me.HasOverride AndAlso _layoutOverride.ShouldSerializeAllowAddNew() Then
                Return _layoutOverride.AllowAddNew
            End If
            Return AllowAddNew.Yes
        End Get
    End Property

    ''' <summary>
    ''' Same rule as above. An explicitly set override value wins, and otherwise the result is
    ''' WithinBand.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend ReadOnly Property AllowColMovingDefault() As AllowColMoving
        Get
            If Me.HasOverride AndAlso _layoutOverride.ShouldSerializeAllowColMoving() Then
                Return _layoutOverride.AllowColMoving
            End If
            Return AllowColMoving.WithinBand
        End Get
    End Property

#End Region 'Override Defaults

End Class

#End Region 'UltraGridLayout Class
