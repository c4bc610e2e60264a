' Switches which child form fills the MDI area of the main window, and applies two separate locks
' to the main window's controls. SwitchView removes the old child, then creates or fetches the new
' one and sizes it between the view panel and the channel and player panels. It also points the
' real-time manager's update structure at the DEE labels, but only while the DEE view is shown.
' UILock is guarded by a reader-writer lock and passes its old and new values to SetUILock, which
' disables the main window and relays the lock to the child that matches m_CurrView, so m_CurrView
' and m_ChildView must always change together. LockView drives setLockView, which blocks view
' switching and channel editing and disables every toolbar tool, optionally leaving unit-selection
' and debug tools usable.
Option Strict On
Option Explicit On 

Imports System.Threading
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Miroria.TestKitCustomControlLib
Imports SR5500CustomControlLib
Imports JalveVex.Windows.Forms
Imports Miroria.TestKitCustomControlLib.ParamTableGrid
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Miroria.BLL.Instruments.Connectors
Imports System.Threading.Thread
Imports TASAPI=Miroria.TASCommunications

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports the view last chosen by SwitchView; for SecretView this is set while CurrentChild
    ''' stays Nothing.
    ''' </summary>
    Public ReadOnly Property CurrentView() As ViewTypes
        Get
            Return m_CurrView
        End Get
    End Property
    Public ReadOnly Property CurrentChild() As Form
        Get
            Return m_ChildView
        End Get
    End Property
    ''' <summary>
    ''' Tears down the current child and builds or fetches the one for eView; selecting the player
    ''' view while it is already current hides and reshows the same form.
    ''' </summary>
    Public Sub SwitchView(ByVal eView As ViewTypes)
        Dim uctrlStructure As RealTimeManager.UpdateControlsStructure
        ' The update structure is read here, before anything changes, and is written back once the
        ' new view is known, so its DEE label fields always match the view left on screen.
        uctrlStructure = m_RealTimeManager(m_APIInterface.UnitNum).UpdateControls
        Try

            ' The view buttons stay disabled while the old form closes and the new one is built;
            ' the Finally block re-enables them even if a view constructor throws.
            Me.cmdTableView.Enabled = False
            Me.cmdPlayerView.Enabled = False
            Me.cmdInterferenceEditor.Enabled = False
            Me.cmdDEE.Enabled = False
            Me.cmdNRs3dbSysMod.Enabled = False
            Me.cmdNRs3dbSysSummary.Enabled = False

            ' When the player view is selected again while it is current, its own UI lock is
            ' released before it is hidden and shown again.
            If m_CurrView = ViewTypes.PlayerView AndAlso eView = ViewTypes.PlayerView Then
                CType(m_ChildView, frmViewPlayer).SetUILock(False)
            End If

            If Not m_ChildView Is Nothing Then
                'If the current view is player view, then we want to hide it but not close it.
                'If we close it, then the registry settings will get saved.
                If m_CurrView = ViewTypes.PlayerView Then
                    m_ChildView.Hide()
                Else
                    m_ChildView.Close()
                    ' Mono ignores Close while a modal dialog of another thread (the progress bar)
                    ' keeps the window disabled; Dispose removes the view all the same.
                    m_ChildView.Dispose()
                End If
            End If
            ' Cleared for every path, so for SecretView, None or an invalid value no reference to
            ' a hidden or disposed form is left behind and the sizing block below is skipped.
            m_ChildView = Nothing
            Dim xClientSize, yClientSize As Integer

            ' The client size is taken after the old child is gone and is used only to size the
            ' new child.
            xClientSize = Me.ClientSize.Width
            yClientSize = Me.ClientSize.Height


            Select Case eView
                Case ViewTypes.TableView
                    m_ChildView = New frmViewTable(m_APIInterface, MainMod.TableConfig, m_CurrChView)
                    m_ChildView.MdiParent = Me
                    m_ChildView.WindowState = FormWindowState.Normal
                    m_ChildView.Show()
                    m_CurrView = ViewTypes.TableView
                Case ViewTypes.PlayerView
                    ' The player form is not created here: it belongs to the hardware manager of
                    ' the current unit and is reused, which is why it is hidden rather than closed
                    ' when leaving it.
                    m_ChildView = m_APIInterface.HardwareManager(m_APIInterface.UnitNum).PlayerView
                    m_ChildView.MdiParent = Me
                    m_ChildView.WindowState = FormWindowState.Normal
                    m_ChildView.Show()
                    m_CurrView = ViewTypes.PlayerView
                Case ViewTypes.InterferenceEditor
                    m_ChildView = New frmViewInterferer(m_APIInterface, m_CurrChView)
                    m_ChildView.MdiParent = Me
                    m_ChildView.WindowState = FormWindowState.Normal
                    m_ChildView.Show()
                    m_CurrView = ViewTypes.InterferenceEditor
                Case ViewTypes.DEEView
                    ' The DEE view gets the hardware manager and the unit count instead of the API
                    ' interface, unlike the other views.
                    m_ChildView = New frmViewDEE(m_HardwareManager, MainMod.NumberOfUnits)
                    m_ChildView.MdiParent = Me
                    m_ChildView.WindowState = FormWindowState.Normal
                    m_ChildView.Show()
                    m_CurrView = ViewTypes.DEEView
                Case ViewTypes.SystemModeView
                    m_ChildView = New frmViewSystemMode(m_APIInterface)
                    m_ChildView.MdiParent = Me
                    m_ChildView.WindowState = FormWindowState.Normal
                    m_ChildView.Show()
                    m_CurrView = ViewTypes.SystemModeView
                Case ViewTypes.SystemsSummaryView

                    m_ChildView = New frmViewTableSummary(m_APIInterface, MainMod.TableConfigsummary, MainMod.SummaryCurrentView)
                    m_ChildView.MdiParent = Me
                    m_ChildView.WindowState = FormWindowState.Normal
                    m_ChildView.Show()
                    m_CurrView = ViewTypes.SystemsSummaryView
                ' SecretView only records the view; no form is shown, and the old child has
                ' already been removed.
                Case ViewTypes.SecretView
                    m_CurrView = ViewTypes.SecretView
                Case ViewTypes.None
                    m_ChildView = Nothing
                    m_CurrView = ViewTypes.None
                ' Any other value is reported, treated as no view, and several view buttons are
                ' unchecked.
                Case Else
                    MsgBox("frmMain.SwitchView: invalid view.")
                    m_CurrView = ViewTypes.None
                    cmdPlayerView.Checked = False
                    cmdTableView.Checked = False
                    cmdInterferenceEditor.Checked = False
                    cmdDEE.Checked = False

                    cmdNRBCh1CableLoss.Checked = False

            End Select

            If Not m_ChildView Is Nothing Then
                Me.m_ChildView.Location = New System.Drawing.Point(VIEW_PANEL_WIDTH, 0)
                ' The child starts right of the view panel and fills the rest of the client width;
                ' its height loses the bottom offset, a fixed 72, and the channel and player panel
                ' heights. For example, a client width of 1000 with VIEW_PANEL_WIDTH 150 and
                ' MDI_CLIENT_RIGHT_OFFSET 4 would give a width of 846.
                Me.m_ChildView.Size = New System.Drawing.Size(xClientSize - MDI_CLIENT_RIGHT_OFFSET - VIEW_PANEL_WIDTH, yClientSize - MDI_CLIENT_BOTTOM_OFFSET - 72 - CHANNEL_PANEL_HEIGHT - PLAYER_PANEL_HEIGHT)
                ' The child is hidden and re-shown at its new bounds while pnlHide is made
                ' visible, and pnlHide is hidden again once the child is visible.
                Me.m_ChildView.Visible = False
                Me.m_ChildView.WindowState = FormWindowState.Normal
                Me.pnlHide.Visible = True
                Me.m_ChildView.Visible = True
                Me.pnlHide.Visible = False
            End If

            ' Only the DEE view's loop and state labels are handed to the real-time manager; every
            ' other view clears them, so the manager never keeps labels of a DEE form that a later
            ' switch has disposed.
            If (m_CurrView = ViewTypes.DEEView) Then
                uctrlStructure.DEELoopNum = CType(m_ChildView, frmViewDEE).lblLoopNum
                uctrlStructure.DEEStateNum = CType(m_ChildView, frmViewDEE).lblStateDisp
                m_RealTimeManager(m_APIInterface.UnitNum).UpdateControls = uctrlStructure
            Else
                uctrlStructure.DEELoopNum = Nothing
                uctrlStructure.DEEStateNum = Nothing
                m_RealTimeManager(m_APIInterface.UnitNum).UpdateControls = uctrlStructure
            End If

        Finally

            ' Runs on success and on failure, so the view buttons never stay disabled after a
            ' switch.
            Me.cmdTableView.Enabled = True
            Me.cmdPlayerView.Enabled = True
            Me.cmdInterferenceEditor.Enabled = True
            Me.cmdDEE.Enabled = True
            Me.cmdNRs3dbSysMod.Enabled = True
            Me.cmdNRs3dbSysSummary.Enabled = True

            ViewButtonsStatus(sCurrenView)

            ' Unit-dependent controls are refreshed for the current unit, and the toolbars are
            ' reset, after each switch.
            UnitSelectedChanged(m_APIInterface.UnitNum)
            UltraToolbarsManager1.ResetToolbarsAndTools()
        End Try
    End Sub

    ''' <summary>
    ''' Reads take the reader lock; writes take the writer lock, so concurrent setters run one at a
    ''' time and each sees a consistent previous value.
    ''' </summary>
    Friend Property UILock() As Boolean
        Get
            UILock_ReadWriteLock.AcquireReaderLock(Timeout.Infinite)
            Try
                Return m_bUILock
            Finally
                UILock_ReadWriteLock.ReleaseReaderLock()
            End Try

        End Get
        Set(ByVal Value As Boolean)

            Try
                UILock_ReadWriteLock.AcquireWriterLock(Timeout.Infinite)

                ' While the main form is not open, the set does nothing at all: m_bUILock keeps
                ' its old value and no controls change.
                If IsMainFormOpen Then
                    ' SetUILock runs before the field is updated, so it receives the previous
                    ' value and can tell a real change from a repeated set.
                    SetUILock(Value, m_bUILock)
                    m_bUILock = Value
                End If
            Finally
                UILock_ReadWriteLock.ReleaseWriterLock()
            End Try

        End Set
    End Property

    ''' <summary>
    ''' The LockSwitchUnits argument is used only by the setter; the getter ignores it and returns
    ''' the stored flag. Unlike UILock, no lock guards this field.
    ''' </summary>
    Friend Property LockView(ByVal LockSwitchUnits As Boolean) As Boolean
        Get
            Return m_bLockView
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored before setLockView runs, so anything setLockView triggers already
            ' sees the new value.
            m_bLockView = value
            setLockView(value, LockSwitchUnits)
        End Set
    End Property

    ''' <summary>
    ''' The control box, the lock timer, pnlbtnMaster and the child view's lock are applied on every
    ''' call; panels, the status bar and the toolbar manager change only when bLocked differs from
    ''' bLockedOldVal.
    ''' </summary>
    Private Sub SetUILock(ByVal bLocked As Boolean, ByVal bLockedOldVal As Boolean)

        Me.ControlBox = Not bLocked
        If (bLocked) Then
            Me.TimerUILock.Start()
        Else
            Me.TimerUILock.Stop()
        End If

        Me.pnlbtnMaster.Enabled = Not bLocked
        ' The lock is relayed by casting m_ChildView to the form type that m_CurrView names. The
        ' player view is reached through the real-time manager instead, and SecretView and None
        ' have no case because they have no child form.
        Select Case m_CurrView
            Case ViewTypes.TableView
                CType(m_ChildView, frmViewTable).SetUILock(bLocked)
            Case ViewTypes.PlayerView
                m_RealTimeManager(m_APIInterface.UnitNum).PlayerView.SetUILock(bLocked)
            Case ViewTypes.InterferenceEditor
                CType(m_ChildView, frmViewInterferer).SetUILock(bLocked)
            Case ViewTypes.DEEView
                CType(m_ChildView, frmViewDEE).SetUILock(bLocked)
            Case ViewTypes.SystemModeView
                CType(m_ChildView, frmViewSystemMode).SetUILock(bLocked)
            Case ViewTypes.SystemsSummaryView
                CType(m_ChildView, frmViewTableSummary).SetUILock(bLocked)
        End Select

        ' Repeating the same state, such as true after true, skips these heavier updates and the
        ' toolbar reset.
        If Not bLocked = bLockedOldVal Then

            setLockPlayer(bLocked)

            Me.pnlView.Enabled = Not bLocked
            Me.pnlChannel.Enabled = Not bLocked

            Me.UltraStatusBar1.Enabled = Not bLocked

            If Not bLocked Then
                Me.UltraToolbarsManager1.ToolbarSettings.ToolbarsManager.Enabled = True

            Else
                Me.UltraToolbarsManager1.ToolbarSettings.ToolbarsManager.Enabled = False

            End If
            UltraToolbarsManager1.ResetToolbarsAndTools()
        End If

        ' refreshDashes runs whether or not the lock state changed.
        refreshDashes()
    End Sub

    ''' <summary>
    ''' When locked, all three player buttons show their locked images. When unlocked, the images
    ''' are rebuilt from m_CurrButtonDown; for example, with the pause button down, Play shows Play,
    ''' Pause shows PauseDown and Stop shows StopDownEnabled.
    ''' </summary>
    Private Sub setLockPlayer(ByVal bLocked As Boolean)

        If bLocked Then
            Me.btnPlay.ImageIndex = ButtonImages.PlayLocked
            Me.btnPause.ImageIndex = ButtonImages.PauseLocked
            Me.btnStop.ImageIndex = ButtonImages.StopLocked

        Else
            Select Case m_CurrButtonDown
                Case PlayerButtons.None
                    Me.btnPlay.ImageIndex = ButtonImages.Play
                    Me.btnPause.ImageIndex = ButtonImages.PauseUpEnabled
                    Me.btnStop.ImageIndex = ButtonImages.StopDownEnabled
                Case PlayerButtons.PlayButton
                    Me.btnPlay.ImageIndex = ButtonImages.PlayDown
                    Me.btnPause.ImageIndex = ButtonImages.PauseUpEnabled
                    Me.btnStop.ImageIndex = ButtonImages.StopDownEnabled

                Case PlayerButtons.PauseButton
                    Me.btnPlay.ImageIndex = ButtonImages.Play
                    Me.btnPause.ImageIndex = ButtonImages.PauseDown
                    Me.btnStop.ImageIndex = ButtonImages.StopDownEnabled

                Case PlayerButtons.StopButton
                    Me.btnPlay.ImageIndex = ButtonImages.Play
                    Me.btnPause.ImageIndex = ButtonImages.PauseUpEnabled
                    Me.btnStop.ImageIndex = ButtonImages.StopUpEnabled
            End Select
        End If

        ' The player panel follows the lock in both cases, after the images are set.
        Me.pnlPlayer.Enabled = Not bLocked

    End Sub

    ''' <summary>
    ''' Locks or unlocks view switching and channel editing, and records the state in m_bInDEEMode.
    ''' Locking disables every toolbar tool; when LockSwitchUnits is False, the unit-selection,
    ''' debug and log tools are enabled again.
    ''' </summary>
    Private Sub setLockView(ByVal bLocked As Boolean, ByVal LockSwitchUnits As Boolean)

        m_bInDEEMode = bLocked

        Me.cmdTableView.Enabled = Not bLocked
        Me.cmdPlayerView.Enabled = Not bLocked
        Me.cmdInterferenceEditor.Enabled = Not bLocked
        Me.cmdDEE.Enabled = Not bLocked
        Me.cmdNRs3dbSysMod.Enabled = Not bLocked
        Me.cmdNRs3dbSysSummary.Enabled = Not bLocked

        ' The set-point text is copied into the labels before the text boxes are hidden below, so
        ' the locked display shows the last entered values read-only.
        If (bLocked) Then
            Me.lblCh1SetInput.Text = Me.txtCh1SetInput.Text
            Me.lblCh2SetInput.Text = Me.txtCh2SetInput.Text

            Me.lblCh1SetOutput.Text = Me.txtCh1SetOutput.Text
            Me.lblCh2SetOutput.Text = Me.txtCh2SetOutput.Text

        End If

        Me.cmdCh1Adjust.Enabled = Not bLocked
        Me.txtCh1SetInput.Visible = Not bLocked
        Me.txtCh1SetOutput.Visible = Not bLocked

        Me.lblCh1SetInput.Visible = bLocked
        Me.lblCh1SetOutput.Visible = bLocked

        Me.cmdCh1InputUp.Enabled = Not bLocked
        Me.cmdCh1InputDown.Enabled = Not bLocked
        Me.cmdCh1OutputUp.Enabled = Not bLocked
        Me.cmdCh1OutputDown.Enabled = Not bLocked
        Me.cmdCh1Autoset.Enabled = Not bLocked
        Me.cmdCh1Bypass.Enabled = Not bLocked
        Me.cmdNRBCh1CableLoss.Enabled = Not bLocked

        If (Not bLocked) Then

            ' When unlocking, the channel 2 controls follow the current unit's channel
            ' configuration. Single channel disables them all; Tx diversity allows input, autoset
            ' and bypass; Rx diversity allows output, bypass and cable loss; dual channel allows
            ' everything. Any other configuration leaves them as they were.
            If m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.SingleChannel Then
                Me.cmdCh2Adjust.Enabled = False
                Me.cmdCh2InputUp.Enabled = False
                Me.cmdCh2InputDown.Enabled = False
                Me.cmdCh2OutputUp.Enabled = False
                Me.cmdCh2OutputDown.Enabled = False
                Me.cmdCh2Autoset.Enabled = False
                Me.cmdCh2Bypass.Enabled = False
                Me.cmdNRBCh2CableLoss.Enabled = False
                Me.led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off

            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
                Me.cmdCh2Adjust.Enabled = False
                Me.cmdCh2InputUp.Enabled = True
                Me.cmdCh2InputDown.Enabled = True
                Me.cmdCh2OutputUp.Enabled = False
                Me.cmdCh2OutputDown.Enabled = False
                ' The channel 2 cable loss LED is hidden in Tx diversity and shown in Rx diversity
                ' and dual mode; single-channel mode only turns it off without changing its
                ' visibility.
                Me.led5500Ch2CableLoss.Visible = False
                Me.cmdCh2Autoset.Enabled = True
                Me.cmdCh2Bypass.Enabled = True
                Me.cmdNRBCh2CableLoss.Enabled = False
                Me.led5500Ch2CableLoss.LEDState = LEDControl.LEDStates.Off

            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.RxDiversityChannel Then
                Me.cmdCh2Adjust.Enabled = False
                Me.cmdCh2InputUp.Enabled = False
                Me.cmdCh2InputDown.Enabled = False
                Me.cmdCh2OutputUp.Enabled = True
                Me.cmdCh2OutputDown.Enabled = True
                Me.led5500Ch2CableLoss.Visible = True
                Me.cmdCh2Autoset.Enabled = False
                Me.cmdCh2Bypass.Enabled = True
                Me.cmdNRBCh2CableLoss.Enabled = True

            ElseIf m_HardwareManager.ChannelConfig(m_APIInterface.UnitNum) = clsHardwareManager.ChannelConfigModes.DualChannel Then
                Me.cmdCh2Adjust.Enabled = True
                Me.cmdCh2InputUp.Enabled = True
                Me.cmdCh2InputDown.Enabled = True
                Me.cmdCh2OutputUp.Enabled = True
                Me.cmdCh2OutputDown.Enabled = True
                Me.led5500Ch2CableLoss.Visible = True
                Me.cmdCh2Autoset.Enabled = True
                Me.cmdCh2Bypass.Enabled = True
                Me.cmdNRBCh2CableLoss.Enabled = True
            End If

        Else

            ' When locking, every channel 2 control is disabled whatever the channel configuration
            ' is.
            Me.cmdCh2Adjust.Enabled = False
            Me.cmdCh2InputUp.Enabled = False
            Me.cmdCh2InputDown.Enabled = False
            Me.cmdCh2OutputUp.Enabled = False
            Me.cmdCh2OutputDown.Enabled = False
            Me.cmdCh2Autoset.Enabled = False
            Me.cmdCh2Bypass.Enabled = False
            Me.cmdNRBCh2CableLoss.Enabled = False

        End If

        ' As with channel 1, the editable text boxes and the read-only labels swap visibility with
        ' the lock.
        Me.txtCh2SetInput.Visible = Not bLocked
        Me.txtCh2SetOutput.Visible = Not bLocked

        Me.lblCh2SetInput.Visible = bLocked
        Me.lblCh2SetOutput.Visible = bLocked


        ' Unlocking enables the toolbar manager and every tool it holds, then resets the toolbars
        ' so the change is shown.
        If (Not bLocked) Then
            Me.UltraToolbarsManager1.ToolbarSettings.ToolbarsManager.Enabled = True

            'enable all sbtn
            Dim tbsChannel As ToolBase
            Dim tools As ToolEnumerator
            tools = UltraToolbarsManager1.Tools.GetEnumerator

            Do While tools.MoveNext()
                tbsChannel = tools.Current
                tbsChannel.SharedProps.Enabled = True

            Loop

            UltraToolbarsManager1.ResetToolbarsAndTools()

        Else
            Dim tbsChannel As ToolBase
            Dim tools As ToolEnumerator
            ' Locking disables every tool first; the named tools below are then re-enabled as
            ' exceptions.
            tools = UltraToolbarsManager1.Tools.GetEnumerator
            'disable all Tools 
            Do While tools.MoveNext()
                tbsChannel = tools.Current
                tbsChannel.SharedProps.Enabled = False

            Loop


            ' With LockSwitchUnits True, every tool stays disabled and the toolbar manager's own
            ' Enabled flag is left unchanged.
            If LockSwitchUnits = False Then

                Me.UltraToolbarsManager1.ToolbarSettings.ToolbarsManager.Enabled = True
                'enable unit Tools
                UltraToolbarsManager1.Tools("sbtnUnit1").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("sbtnUnit2").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("sbtnUnit3").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("sbtnUnit4").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("Units").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("lblSelectedUnit").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebug").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("APIFrontPanel").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebugAPIFrontPanelUnit1").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebugAPIFrontPanelUnit2").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebugAPIFrontPanelUnit3").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebugAPIFrontPanelUnit4").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("DriverTrace").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebugDriverTraceAllUnitsDefaultLocation").SharedProps.Enabled = True

                UltraToolbarsManager1.Tools("CommLog").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("MenuDebugCommLogAllUnitsDefaultLocation").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("DebugMenuMultiMeasurement").SharedProps.Enabled = True
                UltraToolbarsManager1.ResetToolbarsAndTools()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Collects the nine recent-file menu tools in order into colRecentFiles, so their order
    ''' matches the order of recent entries, then blanks and hides each one until it is filled. It
    ''' also sets up the status bar progress panel and the toolbar manager's docking and menu style.
    ''' </summary>
    Private Sub InitControls()
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile1"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile2"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile3"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile4"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile5"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile6"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile7"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile8"))
        Me.colRecentFiles.Add(UltraToolbarsManager1.Tools("menuRecentFile9"))

        For index As Integer = 1 To Me.colRecentFiles.Count
            CType(Me.colRecentFiles(index), ToolBase).SharedProps.Caption = ""

            CType(Me.colRecentFiles(index), ToolBase).SharedProps.Visible = False
        Next index


        ' Status panel 8 holds a progress bar with a range of 0 to 100 and stays hidden until it
        ' is needed.
        Me.UltraStatusBar1.Panels(8).ProgressBarInfo.Minimum = 0
        Me.UltraStatusBar1.Panels(8).ProgressBarInfo.Maximum = 100

        Me.UltraStatusBar1.Panels(8).Visible = False

        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.LockToolbars = True
        Me.UltraToolbarsManager1.ShowQuickCustomizeButton = False

        Me.UltraToolbarsManager1.MenuSettings.PopupStyle = PopupStyle.Menu
        Me.UltraToolbarsManager1.Style = ToolbarStyle.Default
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        ' The first toolbar is marked as the main menu bar.
        Me.UltraToolbarsManager1.Toolbars(0).IsMainMenuBar = True
    End Sub


    ''' <summary>
    ''' Sizes the per-channel measurement response arrays; ReDim with an upper bound of 1 gives each
    ''' array two elements, indices 0 and 1, and discards any earlier contents.
    ''' </summary>
    Private Sub InitResponseToMeasVal()

        'the below code is set for  a single unit
        Dim iMaxNumberCh As Integer = 1

        ReDim m_ResponseToMeasVal.bIsMeasModeTriggered(iMaxNumberCh)
        ReDim m_ResponseToMeasVal.bIsNoiseOn(iMaxNumberCh)
        ReDim m_ResponseToMeasVal.dCToNRatioVal(iMaxNumberCh)
        ReDim m_ResponseToMeasVal.sInterfererPowerUnits(iMaxNumberCh)
        ReDim m_ResponseToMeasVal.dReceiverBandwidth(iMaxNumberCh)
        ReDim m_ResponseToMeasVal.dBitRate(iMaxNumberCh)


    End Sub

    ''' <summary>
    ''' The animation state reaches the DEE form only while the DEE view is current; in every other
    ''' view the call is ignored.
    ''' </summary>
    Private Sub SetDEEAnimation(ByVal eState As frmViewDEE.DEEAnimationStates)

        If m_CurrView = ViewTypes.DEEView Then
            CType(m_ChildView, frmViewDEE).SetDEEAnimationState = eState
        End If

    End Sub


    ''' <summary>
    ''' Shows or hides the debug menu and the debug buttons together, then refreshes the current
    ''' view.
    ''' </summary>
    ''' <summary>
    ''' Shows the Tools menu's API Front Panel tool when the API front panel password is set.
    ''' </summary>
    Public Sub launchAPIFrontPanel(ByVal bShow As Boolean)
        ' Visible and Enabled are set together, so the tool is never shown disabled or hidden but
        ' still enabled.
        UltraToolbarsManager1.Tools("ClientAPIFrontPanel").SharedProps.Visible = bShow
        UltraToolbarsManager1.Tools("ClientAPIFrontPanel").SharedProps.Enabled = bShow
    End Sub

    ''' <summary>
    ''' Places the window where RegistrySettingsLoad found it (Window Size key).
    ''' </summary>
    Private Sub windowSize()
        ' Saved bounds are applied only when both the width and the height are positive; otherwise
        ' the form keeps its current bounds. The left and top values are passed through unchecked.
        If m_windowWidth > 0 AndAlso m_windowHeight > 0 Then
            Me.SetBounds(m_windowLeft, m_windowTop, m_windowWidth, m_windowHeight)
        End If
    End Sub

    ''' <summary>
    ''' The debug menu and the seven debug buttons are shown or hidden together by the flag, and
    ''' RefreshView then redraws the current view.
    ''' </summary>
    Public Sub setDebugMode(ByVal bDebugMode As Boolean)
        If bDebugMode Then
            UltraToolbarsManager1.Tools("menuDebug").SharedProps.Visible = True
        Else
            UltraToolbarsManager1.Tools("menuDebug").SharedProps.Visible = False
        End If


        If (bDebugMode) Then
            Me.cmdDebugTable.Visible = True
            Me.cmdDebugFormSize.Visible = True
            Me.cmdDebugPDPSample.Visible = True
            Me.cmdDebugPDPSampleU1.Visible = True
            Me.cmdDebugPDPSampleU2.Visible = True
            Me.cmdDebugPDPSampleU3.Visible = True
            Me.cmdDebugPDPSampleU4.Visible = True
        Else
            Me.cmdDebugTable.Visible = False
            Me.cmdDebugFormSize.Visible = False
            Me.cmdDebugPDPSample.Visible = False
            Me.cmdDebugPDPSampleU1.Visible = False
            Me.cmdDebugPDPSampleU2.Visible = False
            Me.cmdDebugPDPSampleU3.Visible = False
            Me.cmdDebugPDPSampleU4.Visible = False
        End If

        RefreshView()
    End Sub


End Class
