Option Strict On

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Infragistics.Win
Imports Infragistics.Shared

#Region "UltraGridBase Constructor, Events, PropertyChanged, and Dispose"

''' <summary>
''' The base UltraGrid control. You should always use either UltraGrid or UltraCombo. Do not
''' directly instantiate this class.
''' </summary>
<LocalizedTabCaption("PropertyPageCaptionGroupsAndColumns", "Infragistics.Win.UltraWinGrid.Design.UltraGridGroupColumnsPropControl, Infragistics.Win.UltraWinGrid.v2.Design, Version=2.0.5000.32, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")> _
Public MustInherit Class UltraGridBase
	Inherits UltraControlBase
	Implements IUIElementTextProvider, IUIElementProvider, ISupportInitialize

	''' <summary>
	''' Returns the key action mappings of the control.
	''' </summary>
	Protected Friend MustOverride Function GetKeyActionMappings() As KeyActionMappingsBase

	''' <summary>
	''' Returns the current state of the control.
	''' </summary>
	Protected Friend MustOverride Function GetCurrentState() As Long

	''' <summary>
	''' Performs the specified key action.
	''' </summary>
	Protected Friend MustOverride Function PerformKeyAction(ByVal actionCode As [Enum], ByVal shiftKeyDown As Boolean, ByVal ctlKeyDown As Boolean) As Boolean

	''' <summary>
	''' Called when the active row changes.
	''' </summary>
	Protected Friend MustOverride Function OnActiveRowChange(ByVal newActiveRow As UltraGridRow, ByVal scrollIntoView As Boolean) As Boolean

	''' <summary>
	''' Called when the active row is cleared.
	''' </summary>
	Protected Friend MustOverride Function OnActiveRowCleared(ByVal update As Boolean) As Boolean

	''' <summary>
	''' Fires the InitializeRow event.
	''' </summary>
	Protected Friend MustOverride Sub FireInitializeRow(ByVal e As InitializeRowEventArgs)

	''' <summary>
	''' Indicates whether the InitializeLayout event is in progress.
	''' </summary>
	Protected Friend MustOverride ReadOnly Property InInitializeLayout() As Boolean

	''' <summary>
	''' Indicates whether the specified event is in progress.
	''' </summary>
	Protected Friend MustOverride Function IsEventInProgress(ByVal eventId As [Enum]) As Boolean

	<System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
	Friend Shared Function SendMessage(ByVal hwnd As Integer, ByVal msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
	End Function

	''' <summary>
	''' Constructor
	''' </summary>
	Protected Sub New()
		MyBase.New()

		Me.displayLayoutValue = New UltraGridDisplayLayout()
		Me.displayLayoutValue.SetGrid(Me)

		Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
		Me.SetStyle(ControlStyles.ResizeRedraw, True)
		Me.SetStyle(ControlStyles.Selectable, True)
		' The grid paints itself without the framework double buffer. AllPaintingInWmPaint
		' skips a separate background erase.
		Me.SetStyle(ControlStyles.DoubleBuffer, False)
		Me.SetStyle(ControlStyles.StandardClick, True)
		Me.SetStyle(ControlStyles.StandardDoubleClick, True)

		' Layout changes are forwarded as DisplayLayout property changes. The handler is
		' removed in Dispose.
		AddHandler Me.displayLayoutValue.SubObjectPropChanged, New Infragistics.Shared.SubObjectPropChangeEventHandler(AddressOf Me.OnSubObjectPropChanged)
	End Sub

	''' <summary>
	''' Not applicable to grid control.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	<Browsable(False)> _
	<EditorBrowsable(EditorBrowsableState.Never)> _
	Public Overrides Property BackColor() As Color
		Get
			Return MyBase.BackColor
		End Get
		Set(ByVal Value As Color)
			MyBase.BackColor = Value
		End Set
	End Property

	''' <summary>
	''' Foreground color of the control
	''' </summary>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	<EditorBrowsable(EditorBrowsableState.Never)> _
	Public Overrides Property ForeColor() As Color
		Get
			Return MyBase.ForeColor
		End Get
		Set(ByVal Value As Color)
			MyBase.ForeColor = Value
		End Set
	End Property

	''' <summary>
	''' Not applicable to grid control.
	''' </summary>
	<Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
	Public Overrides Property BackgroundImage() As Image
		Get
			Return MyBase.BackgroundImage
		End Get
		Set(ByVal Value As Image)
			MyBase.BackgroundImage = Value
		End Set
	End Property

#End Region ' UltraGridBase Constructor, Events, PropertyChanged, and Dispose

#Region "Private Members"

	Private displayLayoutValue As UltraGridDisplayLayout = Nothing
	Private layoutsValue As LayoutsCollection = Nothing

	' Set until the first drawing has been done.
	Private firstDrawValue As Boolean = True

	' Set between BeginInit and EndInit.
	Private initializingValue As Boolean = False

	' Indicates whether InitializeLayout has been fired.
	Private initializeLayoutFiredValue As Boolean = False

	''' <summary>
	''' Indicates whether the grid is drawing.
	''' </summary>
	Protected drawingValue As Boolean = False

	Private dataSourceValue As Object = Nothing
	Private dataMemberValue As String = String.Empty
	Private bindingManagerValue As System.Windows.Forms.BindingManagerBase = Nothing
	Private inInternalSetDataSource As Boolean = False
	Private activeColScrollRegionValue As ColScrollRegion = Nothing
	Private activeRowScrollRegionValue As RowScrollRegion = Nothing

	''' <summary>
	''' The current active row.
	''' </summary>
	Protected currentActiveRow As UltraGridRow = Nothing

	Private tempActiveRowValue As UltraGridRow = Nothing
	Private tempActiveRowTimer As System.Windows.Forms.Timer = Nothing
	Private imageListValue As System.Windows.Forms.ImageList = Nothing
	Private propChangeHandler As Infragistics.Shared.SubObjectPropChangeEventHandler = Nothing
	Private verifyingActiveRow As Boolean = False
	Private inEnsureBound As Boolean = False
	Friend _layoutCounter As Integer = 0
	Private supressPropChanged As Boolean = False

#End Region ' Private Members

	''' <summary>
	''' Indicates whether the grid is drawing.
	''' </summary>
	Friend ReadOnly Property Drawing() As Boolean
		Get
			Return Me.drawingValue
		End Get
	End Property

	''' <summary>
	''' Indicates whether the first drawing is still pending.
	''' </summary>
	Friend ReadOnly Property FirstDraw() As Boolean
		Get
			Return Me.firstDrawValue
		End Get
	End Property

	''' <summary>
	''' Clears the first draw flag.
	''' </summary>
	Protected Sub ResetFirstDrawFlag()
		Me.firstDrawValue = False
	End Sub

	''' <summary>
	''' The binding manager of the data source.
	''' </summary>
	Friend ReadOnly Property BindingManager() As System.Windows.Forms.BindingManagerBase
		Get
			Return Me.bindingManagerValue
		End Get
	End Property

#Region "Underlying Data Related Events"

	Private Sub OnCurrencyManagerListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
		Dim errorTag As Object = UltraGridBand.WRONG_DATASOURCE_ERROR_TAG

		Try
			' A Reset rebinds the whole list. Item adds, deletes and moves are not handled
			' here.
			Select Case e.ListChangedType
				Case System.ComponentModel.ListChangedType.Reset
					Me.InternalSetDataSource(Me.DataSource, Me.DataMember)

				Case ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorDeleted, ListChangedType.PropertyDescriptorChanged
					' In design mode, a schema change on the list the root band is bound to
					' goes to that band in place. In every other case the InitializeLayout
					' flag is cleared and the grid rebinds from scratch.
					If Me.DesignMode AndAlso Me.displayLayoutValue IsNot Nothing _
						AndAlso Me.displayLayoutValue.Bands.Count > 0 _
						AndAlso Me.BindingManager Is Me.displayLayoutValue.Bands(0).BindingManager Then
						Me.displayLayoutValue.Bands(0).OnListChanged(e)
					Else
						Me.ClearInitializeLayoutFired()
						Me.InternalSetDataSource(Me.DataSource, Me.DataMember)
					End If
			End Select
		Catch ex As System.Exception
			' Exceptions raised while rebinding are ignored.
		End Try
	End Sub

#End Region ' Underlying Data Related Events

#Region "ActiveColScrollRegion"

	''' <summary>
	''' Returns the active <see cref="ColScrollRegion"/>
	''' </summary>
	''' <value>A reference to the active column scroll region.</value>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	<Browsable(False)> _
	Public Property ActiveColScrollRegion() As ColScrollRegion
		Get
			' get the first visible col scroll region
			'
			If Me.activeColScrollRegionValue Is Nothing OrElse _
				Me.activeColScrollRegionValue.Disposed Then
				' Picks the first visible region lazily whenever none is cached or the cached
				' one was disposed.
				Me.activeColScrollRegionValue = DirectCast(Me.DisplayLayout.ColScrollRegions.FirstVisibleRegion, ColScrollRegion)
			End If

			Return Me.activeColScrollRegionValue
		End Get
		Set(ByVal Value As ColScrollRegion)
			' If it is not the same then set the new value
			'
			If Not Me.activeColScrollRegionValue Is Value Then

				' The region must belong to this grid's display layout.
				If Value.Layout IsNot Me.displayLayoutValue Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_293"))
				End If
				Me.activeColScrollRegionValue = Value

				' The active row is repainted only while the grid holds focus. Reading
				' ActiveRow runs its validity check first.
				If Not Me.currentActiveRow Is Nothing Then
					If Me.ContainsFocus Then
						If Not Me.ActiveRow Is Nothing Then
							Me.ActiveRow.InvalidateAll()
						End If
					End If
				End If

			End If
		End Set
	End Property

#End Region ' ActiveColScrollRegion

#Region "custom code"

	''' <summary>
	''' Helper property.
	''' </summary>
	Protected Friend Overridable ReadOnly Property TooltipTool() As ToolTip
		Get
			Return Nothing
		End Get
	End Property

	Friend Function ScrollControlWithRegion(ByVal dx As Integer, ByVal dy As Integer, ByVal scrollRect As Rectangle, ByVal clipRect As Rectangle, ByRef invalidRect As Rectangle, ByVal invalidateChildren As Boolean, ByVal allowDirtyChildren As Boolean, ByVal useFastMethod As Boolean, ByVal smoothScrollBitBlt As Short) As Integer
		' Exposes the protected ScrollControl to code in the same assembly.
		Return MyBase.ScrollControl(dx, dy, scrollRect, clipRect, invalidRect, invalidateChildren, allowDirtyChildren, useFastMethod, smoothScrollBitBlt)
	End Function

#End Region ' custom code

#Region "ActiveRowScrollRegion"

	''' <summary>
	''' Returns the active <see cref="RowScrollRegion"/>
	''' </summary>
	''' <value>A reference to the active row scroll region.</value>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property ActiveRowScrollRegion() As RowScrollRegion
		Get
			' get the first visible row scroll region
			'
			If Me.activeRowScrollRegionValue Is Nothing OrElse _
				Me.activeRowScrollRegionValue.Disposed Then
				Me.activeRowScrollRegionValue = DirectCast(Me.DisplayLayout.RowScrollRegions.FirstVisibleRegion, RowScrollRegion)
			End If

			Return Me.activeRowScrollRegionValue
		End Get
		Set(ByVal Value As RowScrollRegion)
			' If it is not the same then set the new value
			'
			If Not Me.activeRowScrollRegionValue Is Value Then

				If Value.Layout IsNot Me.displayLayoutValue Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_293"))
				End If

				Me.activeRowScrollRegionValue = Value

				If Not Me.currentActiveRow Is Nothing Then
					If Me.ContainsFocus Then
						If Not Me.ActiveRow Is Nothing Then
							Me.ActiveRow.InvalidateAll()
						End If
					End If
				End If
			End If
		End Set
	End Property

	Friend Sub OnTempActiveRowTimerTick(ByVal sender As Object, ByVal e As System.EventArgs)
		' A tick that arrives after the layout is gone does nothing.
		If Me.DisplayLayout Is Nothing OrElse Me.DisplayLayout.Disposed Then
			Return
		End If

		If Not Me.tempActiveRowTimer Is Nothing Then
			' The timer is one-shot. It disables itself, so each assignment activates at most
			' once.
			Me.tempActiveRowTimer.Enabled = False
		End If

		' if it is not the same then set the new value
		'
		If Not Me.TempActiveRow Is Nothing Then
			If Not Me.ActiveRow Is Me.TempActiveRow Then
				Me.ActiveRow = Me.TempActiveRow
			End If
		End If
	End Sub

	' The row that becomes the active row when the timer goes off.
	'
	Friend Property TempActiveRow() As UltraGridRow
		Get
			Return Me.tempActiveRowValue
		End Get
		Set(ByVal value As UltraGridRow)

			' Assigning the row that is already pending does nothing and does not restart the
			' countdown. The timer is created only when a first non-null row arrives.
			' Assigning Nothing stops it without restarting it.
			If Me.tempActiveRowValue IsNot value Then

				Me.tempActiveRowValue = value

				If Me.tempActiveRowTimer Is Nothing AndAlso Me.tempActiveRowValue IsNot Nothing Then
					Me.tempActiveRowTimer = Utilities.CreateTimer()
					AddHandler Me.tempActiveRowTimer.Tick, AddressOf Me.OnTempActiveRowTimerTick
				End If

				If Me.tempActiveRowTimer IsNot Nothing Then

					' Stop the timer
					'
					Me.tempActiveRowTimer.Stop()

					' restart the timer for one second
					'
					If Me.tempActiveRowValue IsNot Nothing Then
						' The countdown restarts on every change. The row is activated one
						' second (1000 ms) after the last assignment.
						Me.tempActiveRowTimer.Interval = 1000
						Me.tempActiveRowTimer.Start()
					End If

				End If
			End If
		End Set
	End Property

#End Region ' ActiveRowScrollRegion

#Region "ActiveRow"

	''' <summary>
	''' The active <see cref="UltraGridRow"/>. Only one row may be active at once.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	<Browsable(False)> _
	Public Property ActiveRow() As UltraGridRow
		Get
			' If the active row is no longer valid, exit edit mode and clear it.
			' A flag keeps the following code from being reentered.
			'
			If Me.currentActiveRow IsNot Nothing AndAlso Not Me.verifyingActiveRow AndAlso Not Me.currentActiveRow.IsStillValid Then
				Me.verifyingActiveRow = True
				Try
					Dim grid As UltraGrid = TryCast(Me, UltraGrid)

					If Not grid Is Nothing AndAlso Not grid.ActiveCell Is Nothing AndAlso grid.ActiveCell.IsInEditMode Then
						grid.ActiveCell.ExitEditMode(True, True)
					End If
				Catch ex As System.Exception
					' Ignore exceptions.
				End Try

				' The row is cleared even if leaving edit mode threw.
				Me.ClearActiveRow()
				Me.verifyingActiveRow = False
			End If

			Return Me.currentActiveRow
		End Get
		Set(ByVal Value As UltraGridRow)
			If Not Me.currentActiveRow Is Value Then
				Me.SetActiveRowInternal(Value, True)
			End If
		End Set
	End Property

	Friend Sub SetActiveRowInternal(ByVal newActiveRow As UltraGridRow, ByVal scrollIntoView As Boolean)

		' A row that is no longer valid is turned into Nothing, so the call simply clears the
		' active row.
		If Not Nothing Is newActiveRow AndAlso Not newActiveRow.IsStillValid Then
			newActiveRow = Nothing
		End If

		' Stops any pending timed activation before the current row is cleared.
		Me.TempActiveRow = Nothing ' Disable any timer that's configured to go off.

		' A False result from the clear step leaves the current row in place, and the new row
		' is not applied.
		If Me.OnActiveRowCleared(True) Then

			' Cleared again after the subclass callback, so no timed activation survives into
			' the new active row.
			Me.TempActiveRow = Nothing

			Me.OnActiveRowChange(newActiveRow, scrollIntoView)

		End If
	End Sub

#End Region ' ActiveRow

	''' <summary>
	''' Called after the position of a column is changed.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireAfterColPosChanged(ByVal e As Infragistics.Win.UltraWinGrid.AfterColPosChangedEventArgs)
	End Sub

	''' <summary>
	''' Called after the position of a group is changed.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireAfterGroupPosChanged(ByVal e As Infragistics.Win.UltraWinGrid.AfterGroupPosChangedEventArgs)
	End Sub

	''' <summary>
	''' Called immediatly after a row scroll region is scrolled.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireAfterRowRegionScroll(ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs)
	End Sub

	''' <summary>
	''' Called before a column region is scrolled.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireBeforeColRegionScroll(ByVal e As Infragistics.Win.UltraWinGrid.BeforeColRegionScrollEventArgs)
	End Sub

	''' <summary>
	''' Called before the position of a column changes.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireBeforeColPosChanged(ByVal e As Infragistics.Win.UltraWinGrid.BeforeColPosChangedEventArgs)
	End Sub

	''' <summary>
	''' Called before the position of a group changes.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireBeforeGroupPosChanged(ByVal e As Infragistics.Win.UltraWinGrid.BeforeGroupPosChangedEventArgs)
	End Sub

	''' <summary>
	''' Called before a row scroll region is scrolled.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireBeforeRowRegionScroll(ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowRegionScrollEventArgs)
	End Sub

	''' <summary>
	''' Indicates whether the InitializeLayout event has been fired.
	''' </summary>
	Friend ReadOnly Property InitializeLayoutFired() As Boolean
		Get
			Return Me.initializeLayoutFiredValue
		End Get
	End Property

	Friend Sub ClearInitializeLayoutFired()
		Me.initializeLayoutFiredValue = False
	End Sub

	''' <summary>
	''' Called when the layout is initialized.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Friend Overridable Sub FireInitializeLayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
		Me.initializeLayoutFiredValue = True
	End Sub

	''' <summary>
	''' Returns null. Allows subclasses to override and return the layout used for printing.
	''' </summary>
	Protected Friend Overridable ReadOnly Property PrintLayout() As UltraGridLayout
		Get
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Returns or sets printing state of the grid.
	''' </summary>
	Protected Friend Overridable Property IsPrinting() As Boolean
		Get
			Return False
		End Get
		Set(ByVal Value As Boolean)
			' default behavior: ignore
		End Set
	End Property

	''' <summary>
	''' Indicates whether print is supported by the grid control or not.
	''' </summary>
	Protected Friend Overridable ReadOnly Property SupportsPrinting() As Boolean
		Get
			Return False ' default
		End Get
	End Property

	''' <summary>
	''' Returns the control that will be associated with the display layout on a permanent basis.
	''' </summary>
	Protected Friend Overridable ReadOnly Property ControlForGridDisplay() As System.Windows.Forms.Control
		Get
			Return Me
		End Get
	End Property

	''' <summary>
	''' Called when the next control is about to be selected.
	''' </summary>
	Protected Friend Overridable Sub OnSelectingNextControl()
	End Sub

	''' <summary>
	''' PropertyChanged method. Called when a sub-object is modified by calling 
	''' the NotifyPropChange method.
	''' </summary>
	''' <param name="e">Event paramaters.</param>
	Protected Overrides Sub OnPropertyChanged(ByVal e As Infragistics.Win.PropertyChangedEventArgs)
		' Set only while the designer triggers binding, so binding changes are not reported as
		' property edits then.
		If Me.supressPropChanged Then
			Return
		End If

		MyBase.OnPropertyChanged(e)
	End Sub

	''' <summary>
	''' Called when a subobject is modified
	''' </summary>
	''' <param name="propChange">Describes the change which was made</param>
	Protected Overridable Sub OnBasePropChanged(ByVal propChange As PropChangeInfo)
		' Changes are reported under DisplayLayout or Layouts by source. Changes from any
		' other source are dropped.
		If propChange.Source Is Me.DisplayLayout Then
			MyBase.NotifyPropChange(PropertyIds.DisplayLayout, propChange)
		ElseIf propChange.Source Is Me.layoutsValue Then
			MyBase.NotifyPropChange(PropertyIds.Layouts, propChange)
		End If
	End Sub

	''' <summary>
	''' Called when a subobject is modified
	''' </summary>
	''' <param name="propChange">Describes the change which was made</param>
	Public Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
		Me.OnBasePropChanged(propChange)
	End Sub

	''' <summary>
	''' Called when the font of the control changes.
	''' </summary>
	''' <param name="e">Event arguments</param>
	Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
		' The stamp and font metrics are reset before RefreshLayout so sizes are recomputed
		' with the new font.
		Me.DisplayLayout.ResetLayoutStamp()
		Me.DisplayLayout.ResetFontMetrics()
		Me.DisplayLayout.RefreshLayout()

		MyBase.OnFontChanged(e)
	End Sub

	''' <summary>
	''' Overridden. Binds the grid once the control is created.
	''' </summary>
	Protected Overrides Sub OnCreateControl()
		' Binding waits until the control is created, when a BindingContext is normally
		' available.
		MyBase.OnCreateControl()
		Me.EnsureBound()
	End Sub

	''' <summary>
	''' Override of control's Dispose method.
	''' </summary>
	''' <param name="disposing">Determines whether the object is disposed explicitly or
	''' from the finalizer.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The timer is stopped and unhooked before it is disposed, so no late Tick reaches a
		' grid that is being torn down.
		If disposing Then
			' dispose of the timer used to activate the activerow
			'
			If Not Me.tempActiveRowTimer Is Nothing Then
				Me.tempActiveRowTimer.Enabled = False
				RemoveHandler Me.tempActiveRowTimer.Tick, AddressOf Me.OnTempActiveRowTimerTick
				Me.tempActiveRowTimer.Dispose()
				Me.tempActiveRowTimer = Nothing
			End If

			Dim cm As System.Windows.Forms.CurrencyManager = TryCast(Me.bindingManagerValue, System.Windows.Forms.CurrencyManager)
			If cm IsNot Nothing AndAlso TypeOf cm.List Is System.ComponentModel.IBindingList Then
				RemoveHandler CType(cm.List, System.ComponentModel.IBindingList).ListChanged, AddressOf Me.OnCurrencyManagerListChanged
			End If

			If TypeOf Me.dataSourceValue Is IComponent Then
				RemoveHandler CType(Me.dataSourceValue, IComponent).Disposed, AddressOf Me.OnDataSourceDisposed
			End If

			If Not Me.displayLayoutValue Is Nothing Then
				' A new delegate to the same method on the same instance compares equal. This
				' removes the handler added in the constructor.
				RemoveHandler Me.displayLayoutValue.SubObjectPropChanged, New Infragistics.Shared.SubObjectPropChangeEventHandler(AddressOf Me.OnSubObjectPropChanged)

				' Instruct the display layout to get rid of its objects
				'
				Me.displayLayoutValue.Dispose()

				' set the object to null
				'
				Me.displayLayoutValue = Nothing
			End If

		End If

		MyBase.Dispose(disposing)
	End Sub

	''' <summary>
	''' Returns the handler used to listen to sub object property changes.
	''' </summary>
	Protected ReadOnly Property SubObjectPropChangeHandler() As Infragistics.Shared.SubObjectPropChangeEventHandler
		Get
			' The delegate is cached so the same instance can be used to add and remove the
			' handler.
			If Me.propChangeHandler Is Nothing Then
				Me.propChangeHandler = New Infragistics.Shared.SubObjectPropChangeEventHandler(AddressOf Me.OnSubObjectPropChanged)
			End If

			Return Me.propChangeHandler
		End Get
	End Property

#Region "Layouts"

	''' <summary>
	''' The collection of layouts of the grid.
	''' </summary>
	<LocalizedDescription("LD_UltraGridBase_P_Layouts")> _
	<LocalizedCategory("LC_Layout")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Layouts() As LayoutsCollection
		Get
			If Me.layoutsValue Is Nothing Then
				Me.layoutsValue = New LayoutsCollection()
			End If

			Return Me.layoutsValue
		End Get
	End Property

	''' <summary>
	''' Returns a bool indicating if the layouts should be serialized.
	''' </summary>
	Protected Function ShouldSerializeLayouts() As Boolean
		' The field is tested first so that checking serialization never creates the
		' collection through the getter.
		Return Me.layoutsValue IsNot Nothing AndAlso Me.Layouts.Count > 0
	End Function

	''' <summary>
	''' Clears the layouts collection.
	''' </summary>
	Public Sub ResetLayouts()
		If Me.layoutsValue IsNot Nothing Then
			Me.layoutsValue.Clear()
		End If
	End Sub

#End Region ' Layouts

#Region "ISupportInitialize"

	Private Sub ISupportInitialize_BeginInit() Implements ISupportInitialize.BeginInit
		Me.initializingValue = True
	End Sub

	Private Sub ISupportInitialize_EndInit() Implements ISupportInitialize.EndInit
		' BeginInit only sets the flag, so binding work is deferred to this point.
		Me.DisplayLayout.ResetAppearanceState()
		Me.HookDesignerEvents()
		Me.initializingValue = False

		' At run time, binding happens here only if the handle already exists. Otherwise
		' OnCreateControl does it.
		If Not Me.DesignMode AndAlso Me.Created Then
			Me.EnsureBound()
		End If
	End Sub

	''' <summary>
	''' In the designer, binding waits until the open transaction closes or loading completes.
	''' Each handler removes itself after running once. If neither is in progress, nothing is
	''' hooked.
	''' </summary>
	Private Sub HookDesignerEvents()
		If Not Me.DesignMode Then
			Return
		End If

		Dim host As IDesignerHost = TryCast(Me.GetService(GetType(IDesignerHost)), IDesignerHost)

		If host Is Nothing Then
			Return
		End If

		If host.InTransaction Then
			AddHandler host.TransactionClosing, AddressOf Me.OnDesignerTransactionClosing
			Return
		End If

		If host.Loading Then
			AddHandler host.LoadComplete, AddressOf Me.OnDesignerLoadComplete
		End If
	End Sub

	Private Sub OnDesignerTransactionClosing(ByVal sender As Object, ByVal e As DesignerTransactionCloseEventArgs)
		Me.EnsureBoundWithoutPropChanged()

		Dim host As IDesignerHost = TryCast(Me.GetService(GetType(IDesignerHost)), IDesignerHost)

		If host IsNot Nothing Then
			RemoveHandler host.TransactionClosing, AddressOf Me.OnDesignerTransactionClosing
		End If
	End Sub

	Private Sub EnsureBoundWithoutPropChanged()
		' Property-change notifications are suppressed while the designer triggers binding.
		' The Finally restores them even if binding throws.
		Me.supressPropChanged = True
		Try
			Me.EnsureBound()
		Finally
			Me.supressPropChanged = False
		End Try
	End Sub

	Private Sub OnDesignerLoadComplete(ByVal sender As Object, ByVal e As EventArgs)
		Me.EnsureBoundWithoutPropChanged()

		Dim host As IDesignerHost = TryCast(Me.GetService(GetType(IDesignerHost)), IDesignerHost)

		If host IsNot Nothing Then
			RemoveHandler host.LoadComplete, AddressOf Me.OnDesignerLoadComplete
		End If
	End Sub

	''' <summary>
	''' There is nothing to bind without a BindingContext. Nested calls and calls made during
	''' InternalSetDataSource return at once.
	''' </summary>
	Friend Sub EnsureBound()
		If Me.BindingContext Is Nothing Then
			Return
		End If

		If Me.inEnsureBound Then
			Return
		End If

		Me.inEnsureBound = True
		Try
			If Not Me.inInternalSetDataSource Then
				' Rebinds only when there is no root band or it lacks a binding manager, and a
				' data source is set. InitializeBands runs in any case.
				If Me.DisplayLayout.Bands.Count < 1 OrElse Me.DisplayLayout.Bands(0).BindingManager Is Nothing Then
					If Me.dataSourceValue IsNot Nothing Then
						Me.InternalSetDataSource(Me.dataSourceValue, Me.dataMemberValue)
					End If
				End If

				Me.DisplayLayout.InitializeBands()

				If Me.DisplayLayout.Bands.Layout Is Nothing Then
					Me.DisplayLayout.Bands.SetLayout(Me.DisplayLayout)
				End If
			End If
		Finally
			Me.inEnsureBound = False
		End Try
	End Sub

	''' <summary>
	''' Indicates whether the control is between BeginInit and EndInit.
	''' </summary>
	Friend ReadOnly Property Initializing() As Boolean
		Get
			Return Me.initializingValue
		End Get
	End Property

#End Region ' ISupportInitialize

#Region "ImageList"

	''' <summary>
	''' The image list whose images are displayed in the grid.
	''' </summary>
	<LocalizedCategory("LC_Appearance")> _
	<LocalizedDescription("LD_UltraGridBase_P_ImageList")> _
	Public Property ImageList() As System.Windows.Forms.ImageList
		Get
			Return Me.imageListValue
		End Get

		Set(ByVal Value As System.Windows.Forms.ImageList)
			' Set the new value
			'
			If Not Value Is Me.imageListValue Then

				' Set the image list
				'
				Me.imageListValue = Value

				' Dirty the ui so it gets repainted with the new images.
				'
				If Me.Created Then
					' Only dirtied once the control exists. Before that, the new list is
					' picked up at first paint.
					If Not Me.displayLayoutValue.UIElement Is Nothing Then
						Me.displayLayoutValue.UIElement.DirtyChildElements(True)
					End If
				End If

				' Notify the propchange
				'
				Me.NotifyPropChange(PropertyIds.ImageList)

			End If
		End Set
	End Property

	''' <summary>
	'''  Retuns a bool indicating if the imagelist should be serialized.
	''' </summary>
	Protected Function ShouldSerializeImageList() As Boolean
		Return Not IsNothing(Me.imageListValue)
	End Function

	''' <summary>
	''' Resets the image list to its default state.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Advanced)> _
	Public Sub ResetImageList()
		Me.ImageList = Nothing
	End Sub

#End Region ' ImageList

#Region "DisplayLayout"

	''' <summary>
	''' Determines the collective default appearance for the ultra grid
	''' </summary>
	<LocalizedDescription("LD_UltraGridBase_P_DisplayLayout")> _
	<LocalizedCategory("LC_Layout")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property DisplayLayout() As UltraGridLayout
		Get
			Return Me.displayLayoutValue
		End Get
	End Property

	''' <summary>
	'''  Retuns a bool indicating if the display layout should be serialized.
	''' </summary>
	Protected Function ShouldSerializeDisplayLayout() As Boolean
		Return Me.displayLayoutValue.ShouldSerialize()
	End Function

	''' <summary>
	''' Resets the DisplayLayout to its default state.
	''' </summary>
	Public Sub ResetDisplayLayout()
		Me.displayLayoutValue.Reset()
	End Sub

#End Region ' DisplayLayout

#Region "IUIElementProvider Members"

	Private Function IUIElementProvider_GetBorderStyle(ByVal elem As Infragistics.Win.UIElement) As Infragistics.Win.UIElementBorderStyle Implements Infragistics.Win.IUIElementProvider.GetBorderStyle
		Return UIElementBorderStyle.Raised
	End Function

	Private Function IUIElementProvider_GetCursor(ByVal elem As Infragistics.Win.UIElement) As System.Windows.Forms.Cursor Implements Infragistics.Win.IUIElementProvider.GetCursor
		Return Me.displayLayoutValue.UIElement.Parent.Cursor
	End Function

	Private Function IUIElementProvider_GetBorderSides(ByVal elem As Infragistics.Win.UIElement) As System.Windows.Forms.Border3DSide Implements Infragistics.Win.IUIElementProvider.GetBorderSides
		' All four sides plus Middle are drawn.
		Return CType(Border3DSide.Bottom Or Border3DSide.Top Or Border3DSide.Left Or Border3DSide.Right Or Border3DSide.Middle, Border3DSide)
	End Function

	Private Sub IUIElementProvider_InitElementAppearance(ByVal elem As Infragistics.Win.UIElement, ByRef appData As Infragistics.Win.AppearanceData, ByRef flags As Infragistics.Win.AppearancePropFlags) Implements Infragistics.Win.IUIElementProvider.InitElementAppearance
	End Sub

#End Region

#Region "IUIElementTextProvider Members"

	Private Function IUIElementTextProvider_GetText(ByVal elem As DependentTextUIElement) As String _
	   Implements IUIElementTextProvider.GetText
		Return Me.Text
	End Function

	Private Function IUIElementTextProvider_IsMultiLine(ByVal elem As DependentTextUIElement) As Boolean _
	   Implements IUIElementTextProvider.IsMultiLine
		Return False
	End Function

	Private Function IUIElementTextProvider_WrapText(ByVal elem As DependentTextUIElement) As Boolean _
	   Implements IUIElementTextProvider.WrapText
		' Follows IsMultiLine, which is always False, so the text never wraps.
		Return DirectCast(Me, IUIElementTextProvider).IsMultiLine(elem)
	End Function

	Private Sub IUIElementTextProvider_GetTextPadding(ByVal elem As DependentTextUIElement, ByRef padding As Size) _
	   Implements IUIElementTextProvider.GetTextPadding
		padding.Width = 2
		padding.Height = 2
	End Sub

	Private Function IUIElementTextProvider_IsVertical(ByVal elem As DependentTextUIElement) As Boolean _
	   Implements IUIElementTextProvider.IsVertical
		Return False
	End Function

	Private Sub IUIElementTextProvider_AdjustTextDisplayRect(ByVal elem As DependentTextUIElement, ByRef rect As Rectangle) _
	   Implements IUIElementTextProvider.AdjustTextDisplayRect
	End Sub

	Private Function IUIElementTextProvider_HotkeyPrefix(ByVal elem As DependentTextUIElement) As System.Drawing.Text.HotkeyPrefix _
	   Implements IUIElementTextProvider.HotkeyPrefix
		' An ampersand in the text is shown as it is, with no mnemonic underline.
		Return System.Drawing.Text.HotkeyPrefix.None
	End Function

#End Region

#Region "Rows"

	''' <summary>
	''' Returns the <see cref="RowsCollection"/> of the root band.
	''' </summary>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Rows() As RowsCollection
		Get
			If (Not Me.DisplayLayout Is Nothing) Then
				Return Me.DisplayLayout.Rows
			End If

			Return Nothing
		End Get
	End Property

#End Region ' Rows

#Region "DataMember and DataSource"

	''' <summary>
	''' Gets or sets the specific list in the <see cref="DataSource"/> to bind to.
	''' </summary>
	<DefaultValue("")> _
	<Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")> _
	<RefreshProperties(RefreshProperties.All)> _
	<LocalizedDescription("LD_UltraGridBase_P_DataMember")> _
	<LocalizedCategory("LC_Data")> _
	Public Property DataMember() As String
		Get
			Return Me.dataMemberValue
		End Get
		Set(ByVal Value As String)
			' The same member returns early. Nothing is stored as String.Empty.
			If Not (Me.dataMemberValue Is Nothing) Then
				If Me.dataMemberValue.Equals(Value) Then
					Return
				End If
			End If

			' null references are not allowed. Convert to string.Empty for consistency
			'
			If (Value Is Nothing) Then
				Me.dataMemberValue = String.Empty
			Else
				Me.dataMemberValue = Value
			End If

			' The InitializeLayout flag is cleared before every rebind, so it reads False
			' until FireInitializeLayout runs for the new binding.
			Me.ClearInitializeLayoutFired()
			Me.InternalSetDataSource(Me.dataSourceValue, Me.dataMemberValue)

			' notify property changed
			'
			Me.NotifyPropChange(PropertyIds.DataMember)
		End Set
	End Property

	''' <summary>
	''' Binds the grid to its data source.
	''' </summary>
	Public Sub DataBind()
		Me.ClearInitializeLayoutFired()
		Me.InternalSetDataSource(Me.dataSourceValue, Me.dataMemberValue)
	End Sub

	' Unbind when a component data source is disposed of.
	'
	Private Sub OnDataSourceDisposed(ByVal sender As Object, ByVal e As System.EventArgs)
		' Each setter runs its own rebinding and change notification.
		Me.DataMember = Nothing
		Me.DataSource = Nothing
	End Sub

	''' <summary>
	''' Specifies the datasource for the internal CurrencyManager
	''' </summary>
	<TypeConverter("System.Windows.Forms.Design.DataSourceConverter, System.Design")> _
	<LocalizedDescription("LD_UltraGridBase_P_DataSource")> _
	<DefaultValue(CStr(Nothing))> _
	<RefreshProperties(RefreshProperties.All)> _
	<LocalizedCategory("LC_Data")> _
	Public Property DataSource() As Object
		Get
			Return Me.dataSourceValue
		End Get
		Set(ByVal Value As Object)

			' A value equal to the current source by Equals returns without rebinding or
			' notifying.
			If Not Me.dataSourceValue Is Nothing Then
				If Me.dataSourceValue.Equals(Value) Then
					Return
				End If
			End If

			' The Disposed handler moves from the old component to the new one, so disposing
			' the bound component unbinds the grid.
			If Not Me.dataSourceValue Is Nothing AndAlso _
			   TypeOf Me.dataSourceValue Is IComponent Then
				RemoveHandler CType(Me.dataSourceValue, IComponent).Disposed, AddressOf Me.OnDataSourceDisposed
			End If

			Me.dataSourceValue = Value

			If TypeOf Me.dataSourceValue Is IComponent Then
				AddHandler CType(Me.dataSourceValue, IComponent).Disposed, AddressOf Me.OnDataSourceDisposed
			End If

			Me.ClearInitializeLayoutFired()
			Me.InternalSetDataSource(Me.dataSourceValue, Me.dataMemberValue)

			Me.NotifyPropChange(PropertyIds.DataSource)

		End Set
	End Property

	''' <summary>
	''' Sets the data source and data member in one call.
	''' </summary>
	Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
		' Both values are stored before a single rebind. No change notification is raised, and
		' no Disposed handler is hooked here; the one on the previous component is removed.
		If TypeOf Me.dataSourceValue Is IComponent Then
			RemoveHandler CType(Me.dataSourceValue, IComponent).Disposed, AddressOf Me.OnDataSourceDisposed
		End If

		Me.dataSourceValue = dataSource
		Me.dataMemberValue = dataMember

		Me.ClearInitializeLayoutFired()

		Me.InternalSetDataSource(Me.dataSourceValue, Me.dataMemberValue)
	End Sub

	' Indicates whether InternalSetDataSource is in progress.
	'
	Friend ReadOnly Property InternalInSet_ListManager() As Boolean
		Get
			Return Me.inInternalSetDataSource
		End Get
	End Property

	''' <summary>
	''' Skipped while BeginInit is in effect, so DataSource and DataMember set during form
	''' initialization only store their values; EndInit or OnCreateControl binds later. The flag
	''' also blocks reentrant calls and makes EnsureBound do nothing until this returns. The
	''' Finally always clears it.
	''' </summary>
	Private Sub InternalSetDataSource(ByVal dataSource As Object, ByVal dataMember As String)
		If Me.Initializing Then
			Return
		End If

		' Guard against reentrance.
		'
		If Me.inInternalSetDataSource Then
			Return
		End If

		Me.inInternalSetDataSource = True
		Try
			' The pending edit is ended on the old binding manager before that manager is
			' replaced.
			Me.CurrencyManagerCleanup()

			Dim cm As System.Windows.Forms.CurrencyManager = TryCast(Me.bindingManagerValue, System.Windows.Forms.CurrencyManager)

			' The ListChanged handler is removed from the old list before it is added to the
			' new one, so rebinding the same list never leaves two subscriptions.
			If cm IsNot Nothing AndAlso _
					TypeOf cm.List Is System.ComponentModel.IBindingList Then
				Dim bindingList As System.ComponentModel.IBindingList = CType(cm.List, System.ComponentModel.IBindingList)

				' unhook from the old list
				'
				If Not bindingList Is Nothing Then
					RemoveHandler bindingList.ListChanged, AddressOf Me.OnCurrencyManagerListChanged
				End If
			End If

			' Set the new binding manager
			'
			If Not (Me.DataSource Is Nothing) AndAlso Not Me.BindingContext Is Nothing Then
				' BindingContext returns the manager kept for this source and member pair, so
				' controls sharing the context share its position.
				Me.bindingManagerValue = Me.BindingContext(Me.DataSource, Me.DataMember)
			Else
				Me.bindingManagerValue = Nothing
			End If

			cm = TryCast(Me.bindingManagerValue, System.Windows.Forms.CurrencyManager)

			' Only a CurrencyManager over an IBindingList is watched. Other lists and property
			' managers give no change notifications, so schema or reset changes there need
			' DataBind.
			If cm IsNot Nothing AndAlso _
					TypeOf cm.List Is System.ComponentModel.IBindingList Then

				Dim bindingList As System.ComponentModel.IBindingList = CType(cm.List, System.ComponentModel.IBindingList)

				If Not bindingList Is Nothing Then
					AddHandler bindingList.ListChanged, AddressOf Me.OnCurrencyManagerListChanged
				End If
			End If

			If Me.DisplayLayout Is Nothing Then
				Return
			End If

			' The bindings are updated before the elements are dirtied and the column regions
			' are remeasured. OnListManagerSet runs last, when the new manager and metrics are
			' in place.
			Me.DisplayLayout.UpdateBindings()
			Me.displayLayoutValue.UIElement.DirtyChildElements()
			Me.displayLayoutValue.SynchronizedColListsDirty = True
			Me.DisplayLayout.ColScrollRegions.Invalidate()
			Me.DisplayLayout.ColScrollRegions.UpdateMetrics()
			Me.OnListManagerSet()
		Finally
			Me.inInternalSetDataSource = False
		End Try
	End Sub

	''' <summary>
	''' Called after the binding manager has been set.
	''' </summary>
	Protected Overridable Sub OnListManagerSet()
	End Sub

	Private Sub CurrencyManagerCleanup()
		Try
			Dim cell As UltraGridCell = If(Not Me.DisplayLayout Is Nothing, Me.DisplayLayout.ActiveCell, Nothing)

			' if the grid is in cell edit mode then exit
			'
			If Not cell Is Nothing Then
				If cell.IsInEditMode Then
					cell.ExitEditMode(False, True)
				End If
			End If

			' Commit any edits that might be pending.
			'
			If Not Me.bindingManagerValue Is Nothing Then
				Me.bindingManagerValue.EndCurrentEdit()
			End If
		Catch ex As System.Exception
			' Ignore exceptions.
		End Try
	End Sub

	''' <summary>
	''' Returns the size of the images in the image list.
	''' </summary>
	Friend Function GetImageSize() As System.Drawing.Size
		If Not Me.ImageList Is Nothing Then
			Return Me.ImageList.ImageSize
		Else
			' Without an image list, the image size is 0 by 0.
			Dim nullSize As New System.Drawing.Size(0, 0)
			Return nullSize
		End If
	End Function

#End Region ' DataMember and DataSource

#Region "ChildRow"

	''' <summary>
	''' Returns either the first or last row of the root rows collection.
	''' </summary>
	''' <param name="first">Determines whether to return the first or last row</param>
	''' <returns>A row instance or null</returns>
	Friend Function GetEdgeRow(ByVal first As Boolean) As UltraGridRow
		If (Me.Rows.Count = 0) Then
			Return Nothing
		End If

		If (first) Then
			Return Me.Rows(0)
		Else
			' With 5 rows, the last row is Rows(4).
			Return Me.Rows(Me.Rows.Count - 1)
		End If
	End Function

	''' <summary>
	''' Returns either the first or last row of the root rows collection.
	''' </summary>
	''' <param name="child">Determines whether to return the first or last row</param>
	Public Function GetRow(ByVal child As ChildRow) As UltraGridRow
		Select Case (child)
			Case ChildRow.First
				Return Me.GetEdgeRow(True)
			Case ChildRow.Last
				Return Me.GetEdgeRow(False)
			Case Else
				' Any value other than First or Last is rejected.
				Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_294"))
		End Select
	End Function

#End Region ' ChildRow

	''' <summary>
	''' Clears the active row.
	''' </summary>
	Protected Friend Overridable Sub ClearActiveRow()
		Me.TempActiveRow = Nothing
		Me.currentActiveRow = Nothing
	End Sub

#Region "GetActiveColScrollRegion"

	''' <summary>
	''' Returns the active <see cref="ColScrollRegion"/>
	''' </summary>
	''' <param name="initializeMetrics">Specifies whether to initialize the metrics if they are not valid.</param>
	''' <value>A reference to the active scroll region.</value>
	Public Function GetActiveColScrollRegion(ByVal initializeMetrics As Boolean) As ColScrollRegion

		' With a cached region, metrics are synced only when asked. Otherwise the default
		' active region is cached. The method returns Nothing when there is no layout or there
		' are no regions.
		If Not Me.activeColScrollRegionValue Is Nothing Then
			If initializeMetrics Then
				Me.displayLayoutValue.GetColScrollRegionsSynced(initializeMetrics)
			End If

			Return Me.activeColScrollRegionValue
		End If

		If Me.displayLayoutValue Is Nothing Then
			Return Nothing
		End If

		Dim scrollRegions As ColScrollRegionsCollection = Me.displayLayoutValue.GetColScrollRegionsSynced(initializeMetrics)

		If scrollRegions Is Nothing Then
			Return Nothing
		End If

		If scrollRegions.Count < 1 Then
			Return Nothing
		End If

		' set the default active region to be the active scroll region
		'
		Me.activeColScrollRegionValue = scrollRegions.DefaultActiveRegion

		Return Me.activeColScrollRegionValue

	End Function

#End Region ' GetActiveColScrollRegion

#Region "Proxy Members"

	''' <summary>
	''' Exposes the protected DesignMode to code in the same assembly.
	''' </summary>
	Friend Shadows ReadOnly Property DesignMode() As Boolean
		Get
			Return MyBase.DesignMode
		End Get
	End Property

#End Region ' Proxy Members

#Region "OnKeyPress / cell enter edit mode"

	''' <summary>
	''' Generates the KeyDown event, processing the Tab key according to the tab navigation.
	''' </summary>
	''' <param name="e">event arguments</param>
	Friend Sub ProcessTabKey(ByVal e As System.Windows.Forms.KeyEventArgs)
		If Me.DisplayLayout Is Nothing Then
			MyBase.OnKeyDown(e)
			Exit Sub
		End If

		Dim processedKeyboardNavigation As Boolean = False
		Dim grid As UltraGrid = TryCast(Me, UltraGrid)

		If e.KeyCode = Keys.Tab AndAlso grid IsNot Nothing AndAlso _
			Me.DisplayLayout.TabNavigation = TabNavigation.NextControlOnLastCell Then

			' Only Shift alone counts as backward. Other modifier combinations go forward.
			If e.Modifiers = Keys.Shift Then
				processedKeyboardNavigation = grid.PerformPreviousControlAction()
			Else
				processedKeyboardNavigation = grid.PerformNextControlAction()
			End If
		End If

		' Tab always leaves the grid when TabNavigation is NextControl or the control is a
		' combo. It also leaves after a next or previous control action returned True.
		If processedKeyboardNavigation OrElse _
			(e.KeyCode = Keys.Tab AndAlso _
			(Me.DisplayLayout.TabNavigation = TabNavigation.NextControl _
			OrElse TypeOf Me Is UltraCombo)) Then

			' The active cell leaves edit mode before focus moves.
			If Not Me.DisplayLayout.ActiveCell Is Nothing Then
				Me.DisplayLayout.ActiveCell.ExitEditModeSimpleInternal()
			End If

			Try
				If Keys.Tab = e.KeyData OrElse (Keys.Shift Or Keys.Tab) = e.KeyData Then
					' Only applies to plain Tab or Shift+Tab for a combo inside a UserControl.
					' The combo is focused with exit-edit suppressed, the previous flag value
					' is restored, and ProcessDialogKey then routes the key.
					If TypeOf Me Is UltraCombo AndAlso TypeOf Me.Parent Is UserControl Then
						Dim combo As UltraCombo = DirectCast(Me, UltraCombo)
						Dim sneic As Boolean = combo.suppressExitEditModeInCombo
						combo.suppressExitEditModeInCombo = True
						Try
							combo.Focus()
						Finally
							combo.suppressExitEditModeInCombo = sneic
						End Try

						Me.ProcessDialogKey(e.KeyData)
						Me.OnSelectingNextControl()
						Exit Sub
					End If
				End If

				' If the parent is a UserControl select the next control on the form.
				Dim targetParent As System.Windows.Forms.Control = Nothing

				' Inside a UserControl, the form is searched for the next control. With no
				' form, targetParent stays Nothing, and the resulting exception is caught
				' below.
				If TypeOf Me.Parent Is UserControl Then
					Dim parentForm As Form = Me.FindForm()

					If Not parentForm Is Nothing Then
						targetParent = parentForm
					End If
				Else
					targetParent = Me.Parent
				End If

				If e.Modifiers = Keys.Shift Then
					Me.OnSelectingNextControl()
					' SelectNextControl arguments are: start control, direction, tab stops
					' only, nested, wrap. Shift+Tab searches backward.
					targetParent.SelectNextControl(Me, False, True, True, True)
				Else
					Me.OnSelectingNextControl()
					targetParent.SelectNextControl(Me, True, True, True, True)
				End If

			Catch
			End Try

			' A Tab handled above never reaches the base KeyDown, even if the focus change
			' threw.
			Exit Sub
		End If

		MyBase.OnKeyDown(e)
	End Sub

	''' <summary>
	''' Generates the KeyPress event.
	''' </summary>
	''' <param name="e">event arguments</param>
	Friend Sub RaiseKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
		MyBase.OnKeyPress(e)
	End Sub

	''' <summary>
	''' Generates the KeyUp event.
	''' </summary>
	''' <param name="e">event arguments</param>
	Friend Sub RaiseKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
		MyBase.OnKeyUp(e)
	End Sub

	''' <summary>
	''' Overridden Mouse wheel handler. Checks if a dropdown is dropped down
	''' and if so will scroll the dropdown instead of the grid.
	''' </summary>
	''' <param name="e">MouseEventArgs instance containing event data.</param>
	Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
		' The base handler always runs in the Finally, including on every early return.
		Try
			Dim elem As UIElement = Me.DisplayLayout.UIElement.ElementFromPoint( _
				New Point(e.X, e.Y))

			' A dropped-down value list takes the wheel. Only an UltraDropDown is scrolled.
			' Any other dropped-down list consumes the wheel without scrolling the grid.
			If Not Me.DisplayLayout.ActiveCell Is Nothing _
			 AndAlso Not Me.DisplayLayout.ActiveCell.Column.ValueList Is Nothing _
			 AndAlso Me.DisplayLayout.ActiveCell.Column.ValueList.IsDroppedDown Then
				Dim dropDown As UltraDropDown = TryCast(Me.DisplayLayout.ActiveCell.Column.ValueList, UltraDropDown)

				If Not dropDown Is Nothing Then
					If dropDown.ActiveRowScrollRegion.ScrollBarInfo.Visible AndAlso dropDown.ActiveRowScrollRegion.ScrollBarInfo.EnabledResolved Then
						' One line per event regardless of magnitude. Delta -120 and -240 both
						' scroll one line down. A Delta of 0 counts as up.
						If e.Delta < 0 Then
							' scroll 1 line down
							dropDown.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
						Else
							' scroll 1 line up
							dropDown.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
						End If
					End If
				End If

				Return
			End If

			' Don't scroll the grid while its swap drop-down is dropped down.
			'
			Dim grid As UltraGrid
			If TypeOf Me.DisplayLayout.Grid Is UltraGrid Then
				grid = TryCast(Me.DisplayLayout.Grid, UltraGrid)

				If grid.HasSwapDropDown AndAlso CType(grid.SwapDropDown, IValueList).IsDroppedDown Then
					Return
				End If
			End If

			If elem Is Nothing Then
				Return
			End If

			Dim rowScrollRegion As RowScrollRegion

			' We want to scroll the region that the mouse is currently over
			'
			rowScrollRegion = TryCast(elem.GetContext(GetType(RowScrollRegion)), RowScrollRegion)

			If rowScrollRegion Is Nothing Then
				Return
			End If

			' Scrolls only when that region's scrollbar is visible and enabled.
			If rowScrollRegion.ScrollBarInfo.Visible AndAlso rowScrollRegion.ScrollBarInfo.EnabledResolved Then
				If e.Delta < 0 Then
					' scroll 1 line down
					rowScrollRegion.Scroll(RowScrollAction.LineDown)
				Else
					' scroll 1 line up
					rowScrollRegion.Scroll(RowScrollAction.LineUp)
				End If
			End If
		Finally
			MyBase.OnMouseWheel(e)
		End Try

	End Sub

#End Region ' OnKeyPress / cell enter edit mode

#Region "OnTextChanged"

	''' <summary>
	''' Notifies the layout when the Control's text changes.
	''' </summary>
	''' <param name="e">Event arguments</param>
	Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
		' The caption text comes from Text through GetText, so the layout is refreshed before
		' TextChanged is raised.
		Me.DisplayLayout.RefreshLayout()

		MyBase.OnTextChanged(e)
	End Sub

#End Region ' OnTextChanged

#Region "IsPointDesignTimeActive"

	''' <summary>
	''' Identifies design-time areas which are active within the grid
	''' </summary>
	''' <param name="pt">in client coordinate system</param>
	''' <returns>Returns true if the point identifies a design-time active location for the grid</returns>
	Protected Overrides Function IsPointDesignTimeActive(ByVal pt As Point) As Boolean
		' Headers, group-by buttons, splitters, split boxes, expansion indicators and swap
		' buttons take mouse input at design time. Every other point defers to the base check.
		Dim uie As UIElement = Me.DisplayLayout.UIElement.ElementFromPoint(pt)

		If Not uie Is Nothing Then
			If Not uie.GetAncestor(GetType(BandHeadersUIElement)) Is Nothing OrElse
			   Not uie.GetAncestor(GetType(HeaderUIElement)) Is Nothing OrElse
			   TypeOf uie Is ColSplitBoxUIElement OrElse
			   TypeOf uie Is ColSplitterBarUIElement OrElse
			   TypeOf uie Is ExpansionIndicatorUIElement OrElse
			   Not uie.GetAncestor(GetType(GroupByButtonUIElement)) Is Nothing OrElse
			   TypeOf uie Is GroupByRowExpansionIndicatorUIElement OrElse
			   TypeOf uie Is RowSplitBoxUIElement OrElse
			   TypeOf uie Is RowSplitterBarUIElement OrElse
			   TypeOf uie Is SplitterIntersectionUIElement OrElse
			   TypeOf uie Is SwapButtonUIElement Then

				Return True
			End If
		End If

		Return MyBase.IsPointDesignTimeActive(pt)
	End Function

#End Region ' IsPointDesignTimeActive

#Region "DesignerHost"

	Friend ReadOnly Property DesignerHost() As System.ComponentModel.Design.IDesignerHost
		Get
			Return TryCast(Me.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)
		End Get
	End Property

#End Region ' DesignerHost

#Region "IsInputChar"

	''' <summary>
	''' Overrides Control.IsInputChar to determine whether a character should be sent directly 
	''' to the control without preprocessing.
	''' </summary>
	''' <param name="charCode">The character to test.</param>
	''' <returns>False if the keypress is to be preprocessed, true otherwise.</returns>
	Protected Overrides Function IsInputChar(ByVal charCode As Char) As Boolean

		' If the Alt key is down then this is a mnemonic, not a normal character.
		'
		If (System.Windows.Forms.Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
			Return False
		End If

		Return True
	End Function

#End Region ' IsInputChar

	''' <summary>
	''' Refreshes the layout when the Enabled property is changed
	''' </summary>
	''' <param name="e">The EventArgs instance containing the event data.</param>
	Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
		MyBase.OnEnabledChanged(e)

		If Not Me.displayLayoutValue Is Nothing Then
			Me.displayLayoutValue.RefreshLayout()
		End If
	End Sub

End Class
