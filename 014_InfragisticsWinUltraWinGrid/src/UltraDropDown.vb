' Provides a grid-based drop-down component that is hidden and cannot take focus at run time, and
' that raises layout, row and drop-down events. Each event keeps its handlers in the component's
' Events list under a private shared key. The Fire methods called from the base check for
' subscribers and route through RaiseDropDownEvent. That method asks the lazily created
' DropDownEventManager whether the event is enabled and counts it as in progress while the On
' methods invoke the handlers. Layout property changes are mapped to how much of the display is
' dirtied. A license is validated on construction and released on dispose, while key actions,
' state and active-row changes are declined.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Shared

''' <summary>
''' The attributes register licensing, the design-time designer, the default property and event
''' shown in the designer, and the toolbox bitmap.
''' </summary>
<ProductLicense("UltraDropDown"), _
 DefaultProperty("DisplayLayout"), _
 Designer("Infragistics.Win.UltraWinGrid.Design.UltraGridDesigner, Infragistics.Win.UltraWinGrid.v2.Design, Version=2.0.5000.32, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb"), _
 DefaultEvent("InitializeLayout"), _
 LicenseProvider(GetType(Infragistics.Shared.UltraLicenseProvider)), _
 System.Drawing.ToolboxBitmap(GetType(UltraDropDown))> _
Public Class UltraDropDown
    Inherits Infragistics.Win.UltraWinGrid.UltraDropDownBase
    Implements Infragistics.Shared.IUltraLicensedComponent

#Region "Events"

    ''' <summary>
    ''' The delegate lives in the component's Events list under its own shared key, so handlers are
    ''' combined and removed there rather than in a backing field. RaiseEvent reads the combined
    ''' delegate and skips the call when none is attached.
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDown_E_InitializeLayout")> _
    Public Custom Event InitializeLayout As InitializeLayoutEventHandler
        AddHandler(ByVal value As InitializeLayoutEventHandler)
            MyBase.Events.AddHandler(EVENT_INITIALIZELAYOUT, value)
        End AddHandler
        RemoveHandler(ByVal value As InitializeLayoutEventHandler)
            MyBase.Events.RemoveHandler(EVENT_INITIALIZELAYOUT, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
            Dim handler As InitializeLayoutEventHandler = DirectCast(MyBase.Events(EVENT_INITIALIZELAYOUT), InitializeLayoutEventHandler)
            If Not handler Is Nothing Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same Events-list pattern, keyed by EVENT_INITIALIZEROW; FireInitializeRow invokes it
    ''' directly rather than through RaiseDropDownEvent.
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDown_E_InitializeRow")> _
    Public Custom Event InitializeRow As InitializeRowEventHandler
        AddHandler(ByVal value As InitializeRowEventHandler)
            MyBase.Events.AddHandler(EVENT_INITIALIZEROW, value)
        End AddHandler
        RemoveHandler(ByVal value As InitializeRowEventHandler)
            MyBase.Events.RemoveHandler(EVENT_INITIALIZEROW, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
            Dim handler As InitializeRowEventHandler = DirectCast(MyBase.Events(EVENT_INITIALIZEROW), InitializeRowEventHandler)
            If Not handler Is Nothing Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised through FireAfterDropDown and RaiseDropDownEvent, with the owner's control in the
    ''' args.
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDown_E_AfterDropDown")> _
    Public Custom Event AfterDropDown As DropDownEventHandler
        AddHandler(ByVal value As DropDownEventHandler)
            MyBase.Events.AddHandler(EVENT_AFTERDROPDOWN, value)
        End AddHandler
        RemoveHandler(ByVal value As DropDownEventHandler)
            MyBase.Events.RemoveHandler(EVENT_AFTERDROPDOWN, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As DropDownEventArgs)
            Dim handler As DropDownEventHandler = DirectCast(MyBase.Events(EVENT_AFTERDROPDOWN), DropDownEventHandler)
            If Not handler Is Nothing Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised through FireAfterCloseUp and RaiseDropDownEvent, with the owner's control in the
    ''' args.
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDown_E_AfterCloseUp")> _
    Public Custom Event AfterCloseUp As DropDownEventHandler
        AddHandler(ByVal value As DropDownEventHandler)
            MyBase.Events.AddHandler(EVENT_AFTERCLOSEUP, value)
        End AddHandler
        RemoveHandler(ByVal value As DropDownEventHandler)
            MyBase.Events.RemoveHandler(EVENT_AFTERCLOSEUP, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As DropDownEventArgs)
            Dim handler As DropDownEventHandler = DirectCast(MyBase.Events(EVENT_AFTERCLOSEUP), DropDownEventHandler)
            If Not handler Is Nothing Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Subscribers get a CancelEventHandler; FireBeforeDropDown passes a
    ''' CancelableDropDownEventArgs and reads its Cancel flag after they run.
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDown_E_BeforeDropDown")> _
    Public Custom Event BeforeDropDown As System.ComponentModel.CancelEventHandler
        AddHandler(ByVal value As System.ComponentModel.CancelEventHandler)
            MyBase.Events.AddHandler(EVENT_BEFOREDROPDOWN, value)
        End AddHandler
        RemoveHandler(ByVal value As System.ComponentModel.CancelEventHandler)
            MyBase.Events.RemoveHandler(EVENT_BEFOREDROPDOWN, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim handler As System.ComponentModel.CancelEventHandler = _
                DirectCast(MyBase.Events(EVENT_BEFOREDROPDOWN), System.ComponentModel.CancelEventHandler)
            If Not handler Is Nothing Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised through FireRowSelected, which passes the given args on unchanged.
    ''' </summary>
    <LocalizedDescription("LD_UltraDropDown_E_RowSelected")> _
    Public Custom Event RowSelected As RowSelectedEventHandler
        AddHandler(ByVal value As RowSelectedEventHandler)
            MyBase.Events.AddHandler(EVENT_ROWSELECTED, value)
        End AddHandler
        RemoveHandler(ByVal value As RowSelectedEventHandler)
            MyBase.Events.RemoveHandler(EVENT_ROWSELECTED, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As RowSelectedEventArgs)
            Dim handler As RowSelectedEventHandler = DirectCast(MyBase.Events(EVENT_ROWSELECTED), RowSelectedEventHandler)
            If Not handler Is Nothing Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region ' Events

    ''' <summary>
    ''' The validated license is held for the component's lifetime, released and set to Nothing in
    ''' Dispose, and exposed only through the private License implementation.
    ''' </summary>
    Private _ultraLicense As Infragistics.Shared.UltraLicense = Nothing

    Public Sub New()
        ' LicenseManager.Validate throws when no valid license is found; TryCast leaves the field
        ' Nothing if the returned license is not an UltraLicense.
        Me._ultraLicense = TryCast(System.ComponentModel.LicenseManager.Validate(GetType(UltraDropDown), Me), Infragistics.Shared.UltraLicense)

        ' At run time the drop-down starts hidden and cannot take focus; in design mode visibility
        ' and selectability keep their defaults.
        If Not Me.DesignMode Then
            Me.Visible = False
            Me.SetStyle(System.Windows.Forms.ControlStyles.Selectable, False)
        End If

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The license is released only on an explicit dispose; setting the field to Nothing makes
        ' a repeat call skip it. The base Dispose runs in both cases.
        If disposing Then
            If Me._ultraLicense IsNot Nothing Then
                Me._ultraLicense.Dispose()
                Me._ultraLicense = Nothing
            End If
        End If

        MyBase.Dispose(disposing)

    End Sub

#Region "Licensing Support"

    ''' <summary>
    ''' The getter always returns Nothing. The attributes give this design-only entry an About
    ''' editor in the property grid, parenthesize its name and keep it out of serialization and
    ''' IntelliSense.
    ''' </summary>
    <LocalizedCategory("LC_Design"), _
     Editor(GetType(Infragistics.Shared.AboutDialogEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     EditorBrowsable(EditorBrowsableState.Never), _
     DesignOnly(True), _
     LocalizedDescription("LD_UltraDropDown_P_About"), _
     ParenthesizePropertyName(True)> _
    Public ReadOnly Property About() As Object
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Private implementation of the license interface member. Returns Nothing after Dispose, or
    ''' when validation returned a non-UltraLicense.
    ''' </summary>
    Private ReadOnly Property License() As Infragistics.Shared.UltraLicense Implements Infragistics.Shared.IUltraLicensedComponent.License
        Get
            Return Me._ultraLicense
        End Get
    End Property

#End Region ' Licensing Support

    Protected Overrides Sub OnResize(ByVal eventArgs As System.EventArgs)
        MyBase.OnResize(eventArgs)
        ' Layout is dirtied only once the handle exists; before that a resize changes nothing
        ' here. The grid element, column metrics and the visible row counts of every row scroll
        ' region are all invalidated because the client size changed.
        If Me.Created Then
            Me.DisplayLayout.DirtyGridElement()
            Me.DisplayLayout.ColScrollRegions.DirtyMetrics()

            ' Dirty row scroll regions instead of always operating on row scroll region
            ' at index zero.
            '
            Me.DisplayLayout.RowScrollRegions.DirtyVisibleRowsPerScrollRegion()
        End If
    End Sub


    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' On the first paint only, the flag is reset so this runs once. Column scroll region
        ' metrics are dirtied after syncing the regions, before the base paints.
        If Me.FirstDraw Then
            Me.ResetFirstDrawFlag()

            Me.DisplayLayout.GetColScrollRegionsSynced(True).DirtyMetrics()
        End If

        MyBase.OnPaint(pe)

    End Sub

    Protected Overrides ReadOnly Property ControlUIElement() As ControlUIElementBase
        Get
            ' Nothing when there is no layout yet; otherwise the layout's own root element.
            If Not (Me.DisplayLayout Is Nothing) Then
                Return Me.DisplayLayout.UIElement
            End If
            Return Nothing
        End Get
    End Property

#Region "CurrentState"
    Protected Friend Overrides Function GetCurrentState() As Long
        ' Reports no state bits.
        Return 0
    End Function
#End Region ' CurrentState

#Region "KeyActionMappings"
    Protected Friend Overrides Function GetKeyActionMappings() As KeyActionMappingsBase
        ' No key mappings are supplied, and PerformKeyAction below declines every action.
        Return Nothing
    End Function
#End Region ' KeyActionMappings

#Region "InInitializeLayout"
    Protected Friend Overrides ReadOnly Property InInitializeLayout() As Boolean
        Get
            ' True while FireInitializeLayout is calling handlers, since it raises this id's
            ' in-progress count around the call.
            Return Me.EventManager.InProgress(DropDownEventIds.InitializeLayout)
        End Get
    End Property
#End Region ' InInitializeLayout

#Region "IsEventInProgress"
    ' Summary:  Returns the progress status of the specified event
    Protected Friend Overrides Function IsEventInProgress(ByVal eventId As [Enum]) As Boolean
        ' Treats eventId as a DropDownEventIds value and reads its in-progress count from the
        ' event manager.
        Dim id As DropDownEventIds = CType(eventId, DropDownEventIds)
        Return Me.EventManager.InProgress(id)
    End Function
#End Region


#Region "OnBasePropChanged"

    ''' <summary>
    ''' Changes from anywhere other than DisplayLayout go straight to the base. For layout changes,
    ''' a Picture change anywhere in the chain dirties cached appearance, metrics and the grid
    ''' element. Otherwise PropId decides how much is redone, from nothing through a plain
    ''' Invalidate up to rebuilding the grid element.
    ''' </summary>
    Protected Overrides Sub OnBasePropChanged(ByVal propChange As PropChangeInfo)
        Try
            If propChange.Source Is Me.DisplayLayout Then
                If Not propChange.FindPropId(AppearancePropIds.Picture) Is Nothing Then

                    ' With pictures also dirty the metrics since we may need
                    ' to adjust the work area when the picture changes.
                    '
                    Me.DisplayLayout.DirtyCachedAppearanceData()
                    Me.DisplayLayout.DirtyMetrics()
                    Me.DisplayLayout.DirtyGridElement()
                Else
                    ' The cast treats PropId as a PropertyIds value; ids not listed fall into Case
                    ' Else and do nothing here.
                    Dim comboPropChange As PropertyIds = CType(propChange.PropId, PropertyIds)

                    Select Case comboPropChange
                        Case PropertyIds.RowScrollRegion, PropertyIds.RowPreviewAppearance
                            ' These props don't affect anything on the screen.
                        Case PropertyIds.RowScrollRegions, PropertyIds.ColScrollRegions
                            ' If the Hidden, Scrollbar or Remove propertyId changed then dirty the grid element
                            ' otherwise just invalidate the control.
                            '
                            If Not Nothing Is propChange.FindPropId(PropertyIds.Hidden) OrElse _
                                Not Nothing Is propChange.FindPropId(PropertyIds.Scrollbar) OrElse _
                               Not Nothing Is propChange.FindPropId(PropertyIds.Remove) Then
                                Me.DisplayLayout.DirtyGridElement()
                            Else
                                Me.Invalidate()
                            End If
                        Case PropertyIds.Caption
                            Me.DisplayLayout.DirtyGridElement()
                        Case PropertyIds.BorderStyle
                            Me.DisplayLayout.DirtyGridElement()
                        Case PropertyIds.AlphaBlendEnabled, _
                             PropertyIds.RowConnectorColor, _
                             PropertyIds.RowConnectorStyle
                            ' If BackColor is anywhere in the change chain, only a repaint is
                            ' requested; otherwise the grid element is dirtied with False passed.
                            Dim dirtyAllAppearances As Boolean = True

                            If Not Nothing Is propChange.FindPropId(AppearancePropIds.BackColor) Then
                                dirtyAllAppearances = False
                            End If

                            If dirtyAllAppearances = True Then
                                Me.DisplayLayout.DirtyGridElement(False)
                            Else
                                Me.Invalidate()
                            End If
                        Case PropertyIds.Appearance _
                         , PropertyIds.CaptionAppearance

                            Dim dataAppearanceChange As Boolean = True

                            ' A change with no trigger also clears cached appearance data and
                            ' metrics, before the element-or-repaint choice below.
                            If propChange.Trigger Is Nothing Then
                                Me.DisplayLayout.DirtyCachedAppearanceData()
                                Me.DisplayLayout.DirtyMetrics()
                            End If

                            If Not Nothing Is propChange.FindPropId(AppearancePropIds.BackColor) Then
                                dataAppearanceChange = False
                            End If

                            If dataAppearanceChange Then
                                Me.DisplayLayout.DirtyGridElement(False)
                            Else
                                Me.Invalidate()
                            End If
                        Case PropertyIds.Scrollbars
                            ' If the scrollbars changed then reposition the scrollbars. We don't
                            ' need to dirty anything.
                            '
                            Me.DisplayLayout.UIElement.DirtyChildElements()
                        Case Else

                            ' ...other props (like CaptionVisible) don't impact anything 
                            ' as long as they originate (or whose chain of origin
                            ' ends with) the DisplayLayout...
                            '
                            Exit Select
                    End Select
                End If
            End If
        Finally
            ' The Finally block makes this run even when the handling above throws.
            MyBase.OnBasePropChanged(propChange)
        End Try
    End Sub
#End Region ' OnBasePropChanged

#Region "PerformKeyAction"
    Protected Friend Overrides Function PerformKeyAction(ByVal actionCode As [Enum], ByVal shiftKeyDown As Boolean, ByVal ctlKeyDown As Boolean) As Boolean
        Return False
    End Function
#End Region ' PerformKeyAction

#Region "EventManager"

    ''' <summary>
    ''' Hidden from the property grid and serialization. The manager is created on first access and
    ''' reused, so every enable check and in-progress count for this control goes through one
    ''' instance.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Browsable(False)> _
    Public ReadOnly Property EventManager() As DropDownEventManager
        Get
            If Me.dropDownEventManager Is Nothing Then
                Me.dropDownEventManager = New DropDownEventManager(Me)
            End If

            Return Me.dropDownEventManager
        End Get
    End Property

    ''' <summary>
    ''' Backing field for EventManager; stays Nothing until that property is first read.
    ''' </summary>
    Private dropDownEventManager As DropDownEventManager = Nothing

    ''' <summary>
    ''' Disabled ids and values outside DropDownEventIds return before any count changes. The
    ''' in-progress count is raised before dispatch and lowered in Finally, so it stays balanced
    ''' when a handler throws. Defined ids with no Case here, such as InitializeLayout, only raise
    ''' and restore the count. TryCast hands the On method Nothing when args is of another type.
    ''' </summary>
    Friend Sub RaiseDropDownEvent(ByVal id As DropDownEventIds, ByVal args As EventArgs)
        If Not Me.EventManager.IsEnabled(id) Then
            Return
        End If

        If Not System.Enum.IsDefined(GetType(DropDownEventIds), id) Then
            Return
        End If

        Me.EventManager.IncrementInProgress(id)
        Try
            ' Fire the event
            Select Case id
                Case DropDownEventIds.BeforeDropDown
                    Me.OnBeforeDropDown(TryCast(args, CancelableDropDownEventArgs))
                Case DropDownEventIds.AfterDropDown
                    Me.OnAfterDropDown(TryCast(args, DropDownEventArgs))
                Case DropDownEventIds.AfterCloseUp
                    Me.OnAfterCloseUp(TryCast(args, DropDownEventArgs))
                Case DropDownEventIds.RowSelected
                    Me.OnRowSelected(TryCast(args, RowSelectedEventArgs))
            End Select
        Finally
            Me.EventManager.DecrementInProgress(id)
        End Try
    End Sub
#End Region ' EventManager

#Region "FireEvents"

    ''' <summary>
    ''' The base always runs first. The handler call is skipped when nobody subscribed or the event
    ''' is disabled, and otherwise runs inside an in-progress count that is restored in Finally.
    ''' </summary>
    Protected Friend Overrides Sub FireInitializeLayout(ByVal e As InitializeLayoutEventArgs)
        MyBase.FireInitializeLayout(e)

        Dim handler As InitializeLayoutEventHandler = DirectCast(Me.Events(EVENT_INITIALIZELAYOUT), InitializeLayoutEventHandler)

        If Not handler Is Nothing Then
            If Not Me.EventManager.IsEnabled(DropDownEventIds.InitializeLayout) Then
                Return
            End If

            Me.EventManager.IncrementInProgress(DropDownEventIds.InitializeLayout)
            Try
                handler(Me, e)
            Finally
                Me.EventManager.DecrementInProgress(DropDownEventIds.InitializeLayout)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' The handler check comes first, so no args are built when nobody listens. The args carry the
    ''' owner's control, or Nothing when there is no owner.
    ''' </summary>
    Protected Overrides Sub FireAfterCloseUp()
        Dim handler As DropDownEventHandler = DirectCast(Me.Events(EVENT_AFTERCLOSEUP), DropDownEventHandler)
        If Not handler Is Nothing Then
            Me.RaiseDropDownEvent(DropDownEventIds.AfterCloseUp, New DropDownEventArgs(If(Me.Owner IsNot Nothing, Me.Owner.Control, Nothing)))
        End If
    End Sub

    ''' <summary>
    ''' Same shape as FireAfterCloseUp, for the AfterDropDown id and key.
    ''' </summary>
    Protected Overrides Sub FireAfterDropDown()
        Dim handler As DropDownEventHandler = DirectCast(Me.Events(EVENT_AFTERDROPDOWN), DropDownEventHandler)
        If Not handler Is Nothing Then
            Me.RaiseDropDownEvent(DropDownEventIds.AfterDropDown, New DropDownEventArgs(If(Me.Owner IsNot Nothing, Me.Owner.Control, Nothing)))
        End If
    End Sub

    ''' <summary>
    ''' Returns the Cancel flag as handlers left it, and False when no handler is attached. If the
    ''' event is disabled, RaiseDropDownEvent calls nobody and the flag keeps its initial value.
    ''' </summary>
    Protected Overrides Function FireBeforeDropDown() As Boolean
        Dim handler As System.ComponentModel.CancelEventHandler = _
            DirectCast(Me.Events(EVENT_BEFOREDROPDOWN), System.ComponentModel.CancelEventHandler)

        If Not handler Is Nothing Then
            Dim e As New CancelableDropDownEventArgs(If(Me.Owner IsNot Nothing, Me.Owner.Control, Nothing))

            Me.RaiseDropDownEvent(DropDownEventIds.BeforeDropDown, e)

            Return e.Cancel
        End If
        Return False
    End Function

    ''' <summary>
    ''' The given args pass straight to RaiseDropDownEvent, which applies the enable and in-progress
    ''' handling.
    ''' </summary>
    Protected Overrides Sub FireRowSelected(ByVal e As RowSelectedEventArgs)
        Dim handler As RowSelectedEventHandler = DirectCast(Me.Events(EVENT_ROWSELECTED), RowSelectedEventHandler)

        If Not handler Is Nothing Then
            Me.RaiseDropDownEvent(DropDownEventIds.RowSelected, e)
        End If
    End Sub

#End Region 'FireEvents

#Region "OnEvents"

    ''' <summary>
    ''' Invokes AfterDropDown handlers with this control as sender. It is reached through
    ''' RaiseDropDownEvent, and because it is overridable a subclass can add work around the call.
    ''' </summary>
    Protected Overridable Sub OnAfterDropDown(ByVal e As DropDownEventArgs)

        Dim handler As DropDownEventHandler = DirectCast(Me.Events(EVENT_AFTERDROPDOWN), DropDownEventHandler)

        If Not handler Is Nothing Then
            handler(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Invokes AfterCloseUp handlers with this control as sender, not the one passed to the Fire
    ''' method.
    ''' </summary>
    Protected Overridable Sub OnAfterCloseUp(ByVal e As DropDownEventArgs)

        Dim handler As DropDownEventHandler = DirectCast(Me.Events(EVENT_AFTERCLOSEUP), DropDownEventHandler)

        If Not handler Is Nothing Then
            handler(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' The same args object reaches every handler, so a Cancel set by one handler is seen by later
    ''' handlers and by FireBeforeDropDown.
    ''' </summary>
    Protected Overridable Sub OnBeforeDropDown(ByVal e As CancelableDropDownEventArgs)

        Dim handler As System.ComponentModel.CancelEventHandler = _
            DirectCast(Me.Events(EVENT_BEFOREDROPDOWN), System.ComponentModel.CancelEventHandler)

        If Not handler Is Nothing Then
            handler(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Invokes RowSelected handlers with this control as sender.
    ''' </summary>
    Protected Overridable Sub OnRowSelected(ByVal e As RowSelectedEventArgs)

        Dim handler As RowSelectedEventHandler = DirectCast(Me.Events(EVENT_ROWSELECTED), RowSelectedEventHandler)

        If Not handler Is Nothing Then
            handler(Me, e)
        End If
    End Sub


#End Region 'OnEvents

#Region "MouseEnterElement / MouseLeaveElement"

    ''' <summary>
    ''' When the event is disabled, the base processing for entering an element is skipped entirely.
    ''' The count is lowered in the Catch before rethrowing and again after a normal return, so
    ''' exactly one decrement runs on each path.
    ''' </summary>
    Protected Overrides Sub OnMouseEnterElement(ByVal e As UIElementEventArgs)
        If Not Me.EventManager.IsEnabled(DropDownEventIds.MouseEnterElement) Then
            Return
        End If

        Me.EventManager.IncrementInProgress(DropDownEventIds.MouseEnterElement)

        Try
            MyBase.OnMouseEnterElement(e)
        Catch
            Me.EventManager.DecrementInProgress(DropDownEventIds.MouseEnterElement)
            Throw
        End Try

        Me.EventManager.DecrementInProgress(DropDownEventIds.MouseEnterElement)
    End Sub

    ''' <summary>
    ''' Same pattern for leaving an element: disabled means the base call is skipped, and the count
    ''' is balanced on both paths.
    ''' </summary>
    Protected Overrides Sub OnMouseLeaveElement(ByVal e As UIElementEventArgs)
        If Not Me.EventManager.IsEnabled(DropDownEventIds.MouseLeaveElement) Then
            Return
        End If

        Me.EventManager.IncrementInProgress(DropDownEventIds.MouseLeaveElement)

        Try
            MyBase.OnMouseLeaveElement(e)
        Catch
            Me.EventManager.DecrementInProgress(DropDownEventIds.MouseLeaveElement)
            Throw
        End Try

        Me.EventManager.DecrementInProgress(DropDownEventIds.MouseLeaveElement)
    End Sub

#End Region ' MouseEnterElement / MouseLeaveElement

    ''' <summary>
    ''' Handlers run only when present and enabled. The in-progress count is balanced on both the
    ''' throwing and the normal path, as in OnMouseEnterElement.
    ''' </summary>
    Protected Friend Overrides Sub FireInitializeRow(ByVal e As InitializeRowEventArgs)
        Dim handler As InitializeRowEventHandler = DirectCast(Me.Events(EVENT_INITIALIZEROW), InitializeRowEventHandler)

        If Not handler Is Nothing Then
            If Not Me.EventManager.IsEnabled(DropDownEventIds.InitializeRow) Then
                Return
            End If

            Me.EventManager.IncrementInProgress(DropDownEventIds.InitializeRow)

            Try
                handler(Me, e)
            Catch
                Me.EventManager.DecrementInProgress(DropDownEventIds.InitializeRow)
                Throw
            End Try

            Me.EventManager.DecrementInProgress(DropDownEventIds.InitializeRow)
        End If
    End Sub


#Region "OnActiveRowCleared / OnActiveRowChange"

    ''' <summary>
    ''' Ignores the new row and the scroll request and returns False.
    ''' </summary>
    Protected Friend Overrides Function OnActiveRowChange(ByVal newActiveRow As UltraGridRow, ByVal scrollIntoView As Boolean) As Boolean
        Return False
    End Function 'OnActiveRowChange

    ''' <summary>
    ''' Ignores the update flag and returns False.
    ''' </summary>
    Protected Friend Overrides Function OnActiveRowCleared(ByVal update As Boolean) As Boolean
        Return False
    End Function ' OnActiveRowCleared

#End Region ' OnActiveRowCleared / OnActiveRowChange

#Region "Event Keys"

    ''' <summary>
    ''' Each key is a distinct object shared by all instances, so the Events list keeps one delegate
    ''' chain per event per control.
    ''' </summary>
    Private Shared ReadOnly EVENT_INITIALIZELAYOUT As Object = New Object()
    Private Shared ReadOnly EVENT_INITIALIZEROW As Object = New Object()
    Private Shared ReadOnly EVENT_AFTERDROPDOWN As Object = New Object()
    Private Shared ReadOnly EVENT_AFTERCLOSEUP As Object = New Object()
    Private Shared ReadOnly EVENT_BEFOREDROPDOWN As Object = New Object()
    Private Shared ReadOnly EVENT_ROWSELECTED As Object = New Object()

#End Region ' Event Keys

End Class
