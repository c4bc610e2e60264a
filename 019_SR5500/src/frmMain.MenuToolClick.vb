' Routes every tool click from the main form's toolbar manager by the tool's key string. File
' entries reset, load or save parameters through the shared API interface and file object, then
' refresh the screen, status bar and sync parameters. View entries switch the child view.
' Configuration and tool entries open modal dialogs and redraw the channel frames afterwards.
' Debug entries open logs or front panels, or clear warnings, for a single unit. The handlers
' share UILock, APIInterface.IsDirty, m_objFile.FileName and m_CurrView, and cases that leave with
' Exit Sub skip the toolbar reset at the end.
Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.data
Imports System.runtime.serialization.formatters.soap
Imports System.Configuration.Install
Imports System.Threading
Imports System.ServiceProcess
Imports Miroria.TASCommunications
Imports Miroria.WirelessChEmulator
Imports Microsoft.Win32
Imports DisplayGridControl
Imports ExcelWorkBook = Microsoft.Office.Interop.Excel.Workbook
Imports ExcelWorkSheet = Microsoft.Office.Interop.Excel.Worksheet
Imports ExcelRange = Microsoft.Office.Interop.Excel.Range

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'This is handles Tools, File, View and Execute menus Actions
    Private Sub MainMenu_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick


        ' Index of the selected unit, read from APIInterface.UnitNum. Only the single-unit New
        ' case reads it.
        Dim WorkingUnit As Integer ' The unit the is currently working on
        Dim FileFilter As String
        Dim ProductString As String
        WorkingUnit = APIInterface.UnitNum

        ' Each key must match a Case label exactly. Any key that matches none falls to Case Else,
        ' which reports it in a message box.
        Select Case e.Tool.Key

            ' Resets only the selected unit. MenuFileNew below runs the same steps in loops over
            ' every unit.
            Case "MenuFileNewUnit"
                WorkingUnit = APIInterface.UnitNum
                ' A fresh thread object is built before the dirty check, so answering No leaves
                ' this thread unused.
                m_ProgressBarThread = New Threading.Thread(AddressOf ProgressBar)
                ' Unsaved changes need confirmation, and No leaves before UILock or the progress
                ' bar is touched.
                If APIInterface.IsDirty Then
                    If MsgBox("Changes have not been saved. Do you want to proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                End If

                ' reset unit params
                UILock = True

                ' startProgressBar runs first. Join then blocks this UI thread for at most 1000 ms
                ' waiting on the progress-bar thread. If the wait times out, Join returns False
                ' and the reset simply goes ahead.
                startProgressBar()
                m_ProgressBarThread.Join(1000)

                ' Set frequency parameters
                setProgressbarParam(10, "Reset the Frequency Parameters")
                ' The test assistant is reset to the lower RF band first, because the carrier
                ' frequencies copied into the API further down are read back from it.
                TestAssistant(WorkingUnit).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, False)

                ' set channel configuration
                setProgressbarParam(20, "Reset the Channel Configuration")

                ' Writes the dual-channel configuration using index -1. The all-units case below
                ' passes each unit index i instead.
                MainMod.APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)

                ' reset APIInterface
                setProgressbarParam(80, "Reset the API")
                ' Restores the API defaults for WorkingUnit only. The parameterless overload in
                ' MenuFileNew is used for the whole set.
                m_APIInterface.ResetToDefault(WorkingUnit)

                'set the unit in NPLAY once mode
                Try
                    ' Puts the DEE suite into single play mode. IsDEEInPlayOnceMode is set on the
                    ' next line, so it becomes True only if this write does not throw.
                    m_APIInterface.SuiteParamete("SuiteDEEPlayMode") = APIConv.SuiteDEEPlayModeToString(SuiteDEEPlayModeType.SuiteDeePlayModeSingle)
                    MainMod.IsDEEInPlayOnceMode = True

                Catch ex As Exception
                    Dim strErrMsg As String
                    ' The message is reformatted from ex.Message and passed to the error dialog
                    ' together with WorkingUnit and the full exception text.
                    strErrMsg = Utilities.reformatAPIErrorMessage(ex.Message)
                    strErrMsg = "An error occurred while trying to reset the DEE parameters." & vbCrLf & strErrMsg
                    Utilities.MiroriaErrorMessage(WorkingUnit, Utilities.reformatAPIErrorMessage(ex.Message), True, ex.ToString, "")
                End Try
                ' An empty file name makes the next MenuFileSave go through SaveAs, so the reset
                ' profile is never written over the last opened file.
                m_objFile.FileName = ""

                ' reset some more parameters
                m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, WorkingUnit) = MainMod.TestAssistant(WorkingUnit).CarrierFreq(RFChan.ChannelL)
                m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, WorkingUnit) = MainMod.TestAssistant(WorkingUnit).CarrierFreq(RFChan.ChannelH)

                ' Refreshing the view
                setProgressbarParam(90, "Refresh the parameter")
                ' Redraws the views from the reset parameters before the dirty flag is cleared.
                refreshScreenAfterFileOperation()

                ' reset the connection information in the status bar
                updateStatusBarConnectionMessage()

                ' reset dirty flagl; new file should be saved
                MainMod.APIInterface.IsDirty = False

                'End progress bar if is used
                finishProgressBar()
                ' The UI is unlocked only after the progress bar has finished.
                UILock = False
                refreshStatusBar()
                ' Brings the main form back to the front once the progress bar is gone.
                MainMod.MainForm.Activate()

            ' Same sequence as MenuFileNewUnit, applied to units 0 through NumberOfUnits - 1. If
            ' NumberOfUnits is zero, every loop body is skipped.
            Case "MenuFileNew"
                ' added to help commit new file dialog
                m_ProgressBarThread = New Threading.Thread(AddressOf ProgressBar)
                If APIInterface.IsDirty Then
                    If MsgBox("Changes have not been saved. Do you want to proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                End If

                ' reset unit params
                UILock = True

                startProgressBar()
                ' Gives the progress-bar thread up to one second before the reset begins, as in
                ' the single-unit case.
                m_ProgressBarThread.Join(1000)

                ' Set frequency parameters
                setProgressbarParam(10, "Reset the Frequency Parameters")
                ' Resets each unit's test assistant to the lower band. This order matters because
                ' the carrier frequencies read further down come from these objects.
                For i As Integer = 0 To MainMod.NumberOfUnits - 1
                    TestAssistant(i).ResetParameters(clsTestAsstBase.RFFreqBand.LowerBand, False)
                Next

                ' set channel configuration
                setProgressbarParam(20, "Reset the Channel Configuration")
                For i As Integer = 0 To MainMod.NumberOfUnits - 1
                    ' Dual-channel configuration is written per unit index. For example, with two
                    ' units it goes to indexes 0 and 1.
                    MainMod.APIInterface.Parameter("FaderChanConfig", i) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                Next

                ' reset APIInterface
                setProgressbarParam(80, "Reset the API")
                ' The parameterless ResetToDefault restores the defaults for the whole API rather
                ' than for one unit.
                m_APIInterface.ResetToDefault()

                'set the unit in NPLAY once mode
                Try
                    m_APIInterface.SuiteParamete("SuiteDEEPlayMode") = APIConv.SuiteDEEPlayModeToString(SuiteDEEPlayModeType.SuiteDeePlayModeSingle)

                Catch ex As Exception
                    Dim strErrMsg As String
                    strErrMsg = Utilities.reformatAPIErrorMessage(ex.Message)
                    strErrMsg = "An error occurred while trying to reset the DEE parameters." & vbCrLf & strErrMsg
                    ' Errors here are reported with unit -1, since the reset is not tied to one
                    ' unit.
                    Utilities.MiroriaErrorMessage(-1, Utilities.reformatAPIErrorMessage(ex.Message), True, ex.ToString, "")
                End Try
                ' Set after the Try block, so the flag becomes True even when writing the play
                ' mode failed.
                MainMod.IsDEEInPlayOnceMode = True

                ' Clearing the name routes the next MenuFileSave to SaveAs.
                m_objFile.FileName = ""

                ' reset some more parameters
                For i As Integer = 0 To MainMod.NumberOfUnits - 1
                    ' For each unit i, API channel 0 gets the ChannelL carrier and channel 1 gets
                    ' the ChannelH carrier from that unit's test assistant.
                    m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, i) = MainMod.TestAssistant(i).CarrierFreq(RFChan.ChannelL)
                    m_APIInterface.ChannelParameter("ChanCarrierFreq", 1, i) = MainMod.TestAssistant(i).CarrierFreq(RFChan.ChannelH)
                Next

                ' Refreshing the view
                setProgressbarParam(90, "Refresh the parameter")
                refreshScreenAfterFileOperation()

                ' reset the connection information in the status bar
                updateStatusBarConnectionMessage()

                ' reset dirty flagl; new file should be saved
                m_APIInterface.IsDirty = False

                'End progress bar if is used
                finishProgressBar()
                UILock = False
                refreshStatusBar()
                ' Unlike the single-unit case, this also refreshes the sync parameters, since
                ' every unit was reset.
                refreshSyncParam()
                MainMod.MainForm.Activate()

            ' UILock is taken before the dirty prompt, so each exit path must release it. The No
            ' answer does this explicitly, and every other path goes through the Finally block.
            Case "MenuFileOpen"
                UILock = True
                ' Kept False while a file loads and restored to True in Finally, whether the load
                ' succeeds or throws.
                m_ProgressbarAPIInfo = False

                Try
                    ' check dirty flag and provide option to save settings
                    If APIInterface.IsDirty Then
                        If (MsgBox("Changes have not been saved. Do you want to proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                            UILock = False
                            Exit Sub
                        End If
                    End If
                    ' For example, the filter below becomes "SR5500 Range Profiles (*.stk,
                    ' *.xlsm)|*.stk;*.xlsm|All Files (*.*)|*.*", which gives two description and
                    ' pattern pairs.
                    ProductString = "Range Profiles"

                    FileFilter = "SR5500" & _
                      " " & ProductString & _
                      " (*.stk, *.xlsm)|*.stk;*.xlsm|" + _
                      "All Files (*.*)|*.*"

                    ' Set dialog filter property.
                    fdlgOpenSettings.Filter = FileFilter

                    fdlgOpenSettings.Title = MainMod.APPLICATION_NAME & ": Open"
                    ' Nothing changes unless the user confirms with OK.
                    If fdlgOpenSettings.ShowDialog() = DialogResult.OK Then
                        ' stop the system
                        If m_HardwareManager.IsConnected Then
                            ' A connected player is stopped before the new parameters load, unless
                            ' the stop button is already the active one.
                            If m_CurrButtonDown <> PlayerButtons.StopButton Then 'Means that the Player is not Stop.
                                PlayerStop()
                            End If
                        End If
                        ' The chosen path is copied out before the dialog is disposed two lines
                        ' below.
                        Dim fileName As String = fdlgOpenSettings.FileName

                        'Clear out the player view before reloading async commands (for DP subcriptions)
                        m_RealTimeManager(APIInterface.UnitNum).PlayerView.tabChannelsTabChanged()
                        fdlgOpenSettings.Dispose()

                        ' Repaints the form so the closed dialog's area is redrawn before the
                        ' possibly long load.
                        Refresh()
                        m_objFile.Open(fileName)
                        refreshScreenAfterFileOperation()
                        updateStatusBarConnectionMessage()
                    End If
                Catch ex As Exception
                    ' Any exception from the prompt, the dialog or the load is shown with its full
                    ' text. The Finally block still unlocks the UI.
                    MiroriaErrorMessage(-1, ex.ToString, True, ex.ToString, "")
                Finally
                    refreshStatusBar()
                    refreshSyncParam()
                    m_ProgressbarAPIInfo = True
                    UILock = False
                End Try

            ' With no file name yet, Save behaves as Save As.
            Case "MenuFileSave"

                'Save file under assigned name if not send to Save As form
                If m_objFile.FileName.Length = 0 Then
                    m_objFile.SaveAs(fdlgSaveSettings)
                Else
                    m_objFile.Save()
                End If
                ' The title shows the name in brackets. For example, a file C:\a.stk gives the
                ' product name followed by " TestKit[ C:\a.stk ] ".
                Me.Text = Application.ProductName & " TestKit" & "[ " & m_objFile.FileName & " ] "
                ' If SaveAs ended without a name, for example because it was cancelled, the length
                ' stays 0 and the unsaved-changes flag is kept.
                If m_objFile.FileName.Length > 0 Then APIInterface.IsDirty = False

            ' Always asks for a name. This case does not change IsDirty itself.
            Case "MenuFileSaveAs"
                'Always call SaveAs
                m_objFile.SaveAs(fdlgSaveSettings)
                Me.Text = Application.ProductName & " TestKit" & "[ " & m_objFile.FileName & " ] "
            ' Modal upgrade dialog built on the hardware manager. Exit Sub skips the toolbar reset
            ' at the end of the handler.
            Case "MenuFileUpgrade"
                Dim objUpgrade As New frmUpgrade(m_HardwareManager)
                objUpgrade.ShowDialog(Me)
                objUpgrade.Dispose()
                Exit Sub

            Case "MenuToolsPassword"
                ' The password utility gets both the API interface and the hardware manager, and
                ' runs modally.
                Dim objPasswordUtility As New frmPasswordUtility(m_APIInterface, m_HardwareManager)
                objPasswordUtility.ShowDialog(Me)
                objPasswordUtility.Dispose()
                Exit Sub

            Case "MenuFileExit"

                ' Closing the form raises its normal closing events. This case does not ask about
                ' unsaved changes itself.
                Me.Close()


            Case "MenuViewTable"
                ' Each view entry updates the view buttons for its key first, then switches the
                ' child view to the matching type.
                ViewButtonsStatus(e.Tool.Key)
                SwitchView(ViewTypes.TableView)

            Case "MenuViewPlayer"
                ViewButtonsStatus(e.Tool.Key)
                SwitchView(ViewTypes.PlayerView)
            Case "MenuViewInterference"
                ViewButtonsStatus(e.Tool.Key)
                SwitchView(ViewTypes.InterferenceEditor)
            Case "MenuViewDEE"
                ViewButtonsStatus(e.Tool.Key)
                SwitchView(ViewTypes.DEEView)
            Case "MenuViewInstrumentMode"
                ViewButtonsStatus(e.Tool.Key)
                SwitchView(ViewTypes.SystemModeView)
            Case "MenuViewSummaryMode"
                ViewButtonsStatus(e.Tool.Key)
                SwitchView(ViewTypes.SystemsSummaryView)

            ' After the communication settings dialog closes, the current view is rebuilt by
            ' switching to m_CurrView again.
            Case "MenuConfigCommOpts"
                Dim commSetForm As New frmCommunicationSettings()
                commSetForm.ShowDialog(Me)
                commSetForm.Dispose()

                SwitchView(m_CurrView)
                Exit Sub

            Case "MenuConfigSystem" 'Config system
                'Clear out the player view before reloading async commands (for DP subcriptions)
                m_RealTimeManager(APIInterface.UnitNum).PlayerView.tabChannelsTabChanged()


                ' Modal system configuration. Afterwards the sync parameters, both channel frames,
                ' the channel 2 frame state, the view, the status bar and the debug menu are all
                ' refreshed from the new settings.
                Dim configSystemForm As New frmSystemConfig(APIInterface)
                configSystemForm.ShowDialog(Me)

                refreshSyncParam()
                refreshCh1Frame()
                refreshCh2Frame()
                Chan2FrameState()
                RefreshView()
                refreshStatusBar()
                configSystemForm.Dispose()
                refreshDebugMenu()

                Exit Sub

            Case "MenuConfigCorrCoefUnits"
                ' Modal dialog for correlation coefficients between units. Only the view and
                ' status bar are refreshed afterwards.
                Dim configCorrCoefUnitsForm As New frmCorCoefBetweenUnits(APIInterface)
                configCorrCoefUnitsForm.ShowDialog(Me)
                RefreshView()
                refreshStatusBar()
                configCorrCoefUnitsForm.Dispose()

                Exit Sub


            ' One entry toggles the connection: it connects when disconnected and disconnects
            ' otherwise.
            Case "MenuExecuteConnect"
                Try
                    'if BeltFader is not connected then
                    If m_HardwareManager.IsConnected = False Then
                        m_HardwareManager.Connect()
                    Else
                        ' The form is disabled while the unit disconnects and the channel frames
                        ' redraw, so no input arrives midway. The Catch below enables it again if
                        ' any step throws.
                        Me.Enabled = False
                        m_HardwareManager.Disconnect()
                        refreshCh1Frame()
                        refreshCh2Frame()
                        Me.Enabled = True
                        UILock = False
                    End If

                    ' Hides the progress bar and refreshes the view only while the main form is
                    ' open.
                    If MainMod.IsMainFormOpen Then
                        hideProgressBar()
                        RefreshView()
                    End If
                Catch ex As Exception
                    Me.Enabled = True
                    MessageBox.Show(ex.ToString)
                End Try

            Case "MenuExecuteSync"

                SyncUnsyncUnits()

            Case "MenuToolsTableFormat"
                ' The table options dialog edits MainMod.TableConfig and TableConfigsummary.
                Dim Tableconf As New frmTableOpts(MainMod.TableConfig, MainMod.TableConfigsummary)
                Tableconf.ShowDialog()
                If Tableconf.DialogResult = DialogResult.OK Then
                    ' The open table is refreshed only if the dialog returned OK and the table
                    ' view is current.
                    If m_CurrView = ViewTypes.TableView Then
                        Dim obj As frmViewTable
                        ' Option Strict Off lets m_ChildView be assigned to a frmViewTable
                        ' variable without an explicit cast. This is valid only because m_CurrView
                        ' was just checked to be TableView.
                        obj = m_ChildView
                        obj.RefreshTableConfig()
                    End If
                End If
                RefreshView()
                Tableconf.Dispose()
                Exit Sub

            Case "MenuToolsTestAssistant"

                'Clear out the player view before reloading async commands (for DP subcriptions)
                m_RealTimeManager(APIInterface.UnitNum).PlayerView.tabChannelsTabChanged()

                ' The test assistant dialog receives the hardware manager and the unit count.
                Dim testAssistantForm As New frmTestAssistant(m_HardwareManager, MainMod.NumberOfUnits)

                testAssistantForm.ShowDialog(Me)
                'CH1 Frame
                refreshCh1Frame()
                refreshCh2Frame()

                ' channel 2 frame
                Chan2FrameState()
                RefreshView()
                refreshStatusBar()
                ' After the dialog, the unit sync size is refreshed with the string "-1".
                refreshUnitSyncSize("-1")

                testAssistantForm.Dispose()
                Exit Sub

            ' Visual Basic cases do not fall through, so this empty case does nothing except reach
            ' the toolbar reset. It does not open the About box.
            Case "MenuHelpContents"
            Case "MenuHelpAbout"
                Dim aboutBox As New frmAbout()

                aboutBox.ShowDialog()
                aboutBox.Dispose()

            Case "MenuDebugDriverTraceUnit1"
                ' The log form is called with unit numbers 1 to 4, one-based. The front panel, ASA
                ' and sbtnUnit cases below use indexes 0 to 3.
                frmShow(LogForm_Type.TraceLog, 1)

            Case "MenuDebugDriverTraceUnit2"
                frmShow(LogForm_Type.TraceLog, 2)

            Case "MenuDebugDriverTraceUnit3"
                frmShow(LogForm_Type.TraceLog, 3)

            Case "MenuDebugDriverTraceUnit4"
                frmShow(LogForm_Type.TraceLog, 4)

            Case "MenuDebugCommLogUnit1"
                frmShow(LogForm_Type.CommLog, 1)

            Case "MenuDebugCommLogUnit2"
                frmShow(LogForm_Type.CommLog, 2)


            Case "MenuDebugCommLogUnit3"
                frmShow(LogForm_Type.CommLog, 3)

            Case "MenuDebugCommLogUnit4"
                frmShow(LogForm_Type.CommLog, 4)

            Case "MenuDebugDriverTraceAllUnits"
                ' The all-units log variants are called without a unit number.
                frmShow(LogForm_Type.TraceLogAllUnits)

            Case "MenuDebugCommLogAllUnits"
                frmShow(LogForm_Type.CommLogAllUnits)

            Case "MenuDebugDriverTraceAllUnitsDefaultLocation"
                frmShow(LogForm_Type.TraceLogAllUnitsDefaultLocation)

            Case "MenuDebugCommLogAllUnitsDefaultLocation"
                frmShow(LogForm_Type.CommLogAllUnitsDefaultLocation)

            ' The View menu's Toolbars entries show or hide the tool bar and the panels they name.
            Case "MenuViewToolbarsMain"
                ' The main toolbar and each panel entry simply invert the current visibility, so a
                ' second click undoes the first.
                UltraToolbarsManager1.Toolbars("ToolBar").Visible = Not UltraToolbarsManager1.Toolbars("ToolBar").Visible
            Case "MenuViewToolbarsViews"
                pnlView.Visible = Not pnlView.Visible
            Case "MenuViewToolbarsChannels"
                pnlChannel.Visible = Not pnlChannel.Visible
            Case "MenuViewToolbarsPlaybackControls"
                pnlPlayer.Visible = Not pnlPlayer.Visible

            Case "SetToDefaultSize"
                ' Restores a fixed client layout of 1288 by 778 pixels and leaves any minimized or
                ' maximized state.
                Me.Width = 1288
                Me.Height = 778
                Me.WindowState = FormWindowState.Normal
                Me.Refresh()

            Case "MenuToolsPowerMeterParams"
                Dim newForm As frmPowerMeterParms
                ' The power meter parameter dialog edits all units, and the measurement inputs are
                ' refreshed after it closes.
                newForm = New frmPowerMeterParms(m_APIInterface, MainMod.NumberOfUnits)
                newForm.ShowDialog()
                refreshMeasInput()

                newForm.Dispose()

            ' Nine recent-file entries share one handler. The file to open comes from the clicked
            ' entry's caption, not from its key.
            Case "menuRecentFile1", "menuRecentFile2", _
            "menuRecentFile3", "menuRecentFile4", _
            "menuRecentFile5", "menuRecentFile6", _
            "menuRecentFile7", "menuRecentFile8", "menuRecentFile9"
                Dim strFile As String
                Try
                    ' check dirty flag and provide option to save settings
                    If APIInterface.IsDirty Then
                        If (MsgBox("Changes have not been saved. Do you want to proceed?", MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                            ' Declining the prompt leaves before the player view or the hardware
                            ' is touched.
                            Exit Sub
                        End If
                    End If

                    'Clear out the player view before reloading async commands (for DP subcriptions)
                    m_RealTimeManager(APIInterface.UnitNum).PlayerView.tabChannelsTabChanged()

                    ' stop the system
                    If m_HardwareManager.IsConnected Then
                        If m_CurrButtonDown <> PlayerButtons.StopButton Then 'Means that the Player is not Stop.
                            ' As in MenuFileOpen, a running player is stopped before the file
                            ' replaces its parameters.
                            PlayerStop()

                        End If
                    End If

                    ' The caption text is used directly as the path, so it must hold a full file
                    ' name.
                    strFile = e.Tool.SharedProps.Caption

                    m_objFile.Open(strFile)
                    refreshScreenAfterFileOperation()
                    updateStatusBarConnectionMessage()
                Catch ex As Exception
                    ' Load failures are reported with the full exception. Status bar and sync
                    ' parameters are refreshed in Finally either way.
                    MiroriaErrorMessage(-1, ex.ToString, True, ex.ToString, "")
                Finally
                    refreshStatusBar()
                    refreshSyncParam()
                End Try
            ' Empty cases do not fall through. Only MenuCableLoss shows the message, and the three
            ' keys above it do nothing.
            Case "menuSoftwareOptions"
            Case "MenuCableLossCh1"
            Case "MenuCableLossCh2"
            Case "MenuCableLoss"
                MessageBox.Show("CableLoss is disabled from menu")
            Case "MenuExecutePlay"
                ' The Execute menu's play, pause and stop entries call the same player routines as
                ' the player buttons.
                PlayerPlay()
            Case "MenuExecutePause"
                PlayerPause()
            Case "MenuExecuteStop"
                PlayerStop()
            Case "MenuDebugAPIFrontPanelUnit1"
                Try
                    ' Unit1 maps to API unit index 0. A failure is shown with its message, stack
                    ' trace and source rather than raised.
                    m_APIInterface.API.Unit(0).LaunchAPIFrontPanelDebug("DEBUG", "APIFrontPanel Unit1")
                Catch ex As Exception
                    MessageBox.Show("API front panel is throwing an exception :" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace + ControlChars.CrLf + ex.Source, "API Front Panel Exeption", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case "MenuDebugAPIFrontPanelUnit2"
                Try
                    m_APIInterface.API.Unit(1).LaunchAPIFrontPanelDebug("DEBUG", "APIFrontPanel Unit2")
                Catch ex As Exception
                    MessageBox.Show("API front panel is throwing an exception :" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace + ControlChars.CrLf + ex.Source, "API Front Panel Exeption", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case "MenuDebugAPIFrontPanelUnit3"
                Try
                    m_APIInterface.API.Unit(2).LaunchAPIFrontPanelDebug("DEBUG", "APIFrontPanel Unit3")
                Catch ex As Exception
                    MessageBox.Show("API front panel is throwing an exception :" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace + ControlChars.CrLf + ex.Source, "API Front Panel Exeption", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case "MenuDebugAPIFrontPanelUnit4"
                Try
                    m_APIInterface.API.Unit(3).LaunchAPIFrontPanelDebug("DEBUG", "APIFrontPanel Unit4")
                Catch ex As Exception
                    MessageBox.Show("API front panel is throwing an exception :" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace + ControlChars.CrLf + ex.Source, "API Front Panel Exeption", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case "MenuDebugActiveAllASAWarning"
                Try
                    ' With no arguments, the ASA warning is cleared through the parameterless
                    ' overload. The per-unit cases pass parameters read for their unit index.
                    m_HardwareManager.ClearASAWarning()
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugASAUnit1"
                Try
                    ' Per-unit clearing needs a connection. Without one, a prompt is shown and
                    ' nothing is sent.
                    If m_HardwareManager.IsConnected Then

                        ' Passes unit 0's MACAddress and FaderASAPassword parameters. Units 2 to 4
                        ' below use indexes 1 to 3.
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 0), m_APIInterface.Parameter("FaderASAPassword", 0))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugASAUnit2"
                Try
                    If m_HardwareManager.IsConnected Then

                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 1), m_APIInterface.Parameter("FaderASAPassword", 1))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugASAUnit3"
                Try
                    If m_HardwareManager.IsConnected Then
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 2), m_APIInterface.Parameter("FaderASAPassword", 2))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugASAUnit4"
                Try
                    If m_HardwareManager.IsConnected Then
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 3), m_APIInterface.Parameter("FaderASAPassword", 3))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugMACUnit1"
                Try
                    If m_HardwareManager.IsConnected Then
                        ' This overload receives only the unit's MAC address, without the
                        ' password.
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 0))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugMACUnit2"
                Try
                    If m_HardwareManager.IsConnected Then
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 1))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugMACUnit3"
                Try
                    If m_HardwareManager.IsConnected Then
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 2))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugMACUnit4"
                Try
                    If m_HardwareManager.IsConnected Then
                        m_HardwareManager.ClearASAWarning(m_APIInterface.Parameter("MACAddress", 3))
                    Else
                        MessageBox.Show("Please Connect to the Unit")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Case "MenuDebugUpgradeUnits"
                Dim upgradeNoneInstrument As New frmUpgrade_Debug(m_HardwareManager)
                ' Modal upgrade dialog for the debug menu, built on the hardware manager.
                upgradeNoneInstrument.ShowDialog()

            Case "DebugMenuMultiMeasurement"
                Dim objMultiMeasurement As New frmMultiMeasurement(m_APIInterface)
                objMultiMeasurement.ShowDialog()

            Case "MenuDebugIF_RFSetup"
                Dim IF_RFSetupdlg As New frmIF_RFSetup(m_APIInterface)
                IF_RFSetupdlg.ShowDialog()
                refreshCh1Frame()
                refreshCh2Frame()

            Case "MenuDebugConnectSeries"
                m_HardwareManager.ConnectSeries()
            Case "DebugMenuDebugFlag"
                Dim objDebug As New frmDebug()
                objDebug.ShowDialog()

            Case "MenuDebugRTTread"

                ' Any RTT reader window that is already open is closed and released, so only one
                ' is kept in m_frmRTTread.
                If Not m_frmRTTread Is Nothing Then
                    ' do this if re-booting RTT
                    m_frmRTTread.Close()
                    m_frmRTTread = Nothing
                End If

                m_frmRTTread = New frmRTTread(m_HardwareManager)
                ' Shown modeless and kept on top so it stays visible while the main form is used.
                m_frmRTTread.Show()
                m_frmRTTread.TopMost = True

            Case "ClientAPIFrontPanel"
                Try
                    ' The caption gets a one-based unit number only when several units exist. For
                    ' example, UnitNum 1 gives "API Front Panel Unit 2".
                    If MainMod.NumberOfUnits > 1 Then
                        m_APIInterface.API.Unit(m_APIInterface.UnitNum).LaunchAPIFrontPanel("API Front Panel Unit " & (m_APIInterface.UnitNum + 1).ToString)
                    Else
                        m_APIInterface.API.Unit(m_APIInterface.UnitNum).LaunchAPIFrontPanel("API Front Panel")
                    End If
                Catch ex As Exception
                    MessageBox.Show("API front panel is throwing an exception :" + ControlChars.CrLf + ex.ToString, "API Front Panel Exeption", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' The toolbar button and the menu entry open the same modal instrument options form.
            Case "btnHardwareInfo", "menuInstrumentOptions"

                Dim hardwareInfo As New frmInstrumentOptions(APIInterface)

                hardwareInfo.ShowDialog(Me)

                hardwareInfo.Dispose()

            Case "sbtnUnit1"
                ' Each unit button passes its zero-based index, so sbtnUnit1 passes 0.
                sbtnUnitClicked(0)

            Case "sbtnUnit2"
                sbtnUnitClicked(1)

            Case "sbtnUnit3"
                sbtnUnitClicked(2)

            Case "sbtnUnit4"
                sbtnUnitClicked(3)

            Case "MenuDebugCorrCoef2Unit4Ch"
                Dim CorrCoef2Unit4Ch As New frmCorrCoef2Unit4Ch(m_APIInterface)
                ' Opened modeless, so the handler goes on to the toolbar reset while the form
                ' stays open.
                CorrCoef2Unit4Ch.Show()

            ' Label tools can raise clicks too. Leaving here skips the toolbar reset and avoids
            ' the unknown-key message.
            Case "lblUnitSpace", "lblSelectedUnit"
                'space between Unit1 and Unit2
                Exit Sub
            Case Else
                ' Any key without a case is reported by name, which shows a tool that was added
                ' but not wired here.
                MsgBox("Unknown Menu Key: " & e.Tool.Key)
        End Select


        ' Reached only by cases that did not Exit Sub. The toolbars and tools are reset only while
        ' the main form is still open, so closing the form skips the reset.
        If MainMod.IsMainFormOpen = True Then
            UltraToolbarsManager1.ResetToolbarsAndTools()
        End If

    End Sub


End Class
