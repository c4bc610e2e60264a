Imports System.Diagnostics
Partial Public Class frmViewDEE
    Inherits System.Windows.Forms.Form

    'DEE Objects

    'DEE Execution Time Animation

    '20080811 Iteratie Unit DEE
    Private a As JalveVex.Windows.Forms.Magnetic.Shape3DButton

    Private Sub cmdDebugForceCompile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebugForceCompile.Click
        Dim bForceRecompile() As Boolean
        Dim bRecompileSet As Boolean = False
        Dim iu As Integer
        Dim n As Integer
        Dim tmpDB As Boolean = True

        iu = cmbcDebugUnitNum.SelectedIndex

        ' VB ReDim takes the upper bound, so this holds m_iNumOfAvailableUnits + 1 flags; a value
        ' of 3 gives indices 0 to 3. Only the unit picked in the debug combo is flagged.
        ReDim bForceRecompile(m_iNumOfAvailableUnits)
        For n = 0 To m_iNumOfAvailableUnits
            If n = iu Then
                bForceRecompile(n) = True
            Else
                bForceRecompile(n) = False
            End If
        Next n

        'Set the UserCompileOutputLevel setting
        Select Case cmbDebugTraceLevel.SelectedIndex
            Case 0
                m_HardwareManager.Fader.Unit(iu).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Off
            Case 1
                m_HardwareManager.Fader.Unit(iu).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Error
            Case 2
                m_HardwareManager.Fader.Unit(iu).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Warning
            Case 3
                m_HardwareManager.Fader.Unit(iu).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Info
            Case 4
                m_HardwareManager.Fader.Unit(iu).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Verbose
        End Select

        'If the DEE Compile is needed, give user the option to recompile (no merge), recompile+merge, or cancel the recompile.
        '20080811 Iteratie for Unit DEE
        If bForceRecompile(iu) OrElse m_HardwareManager.Fader.Unit(iu).DEE.GetNeedsCompilation() Then
            ' The compile dialog opens for the selected unit, which is flagged above for a
            ' forced recompile.
            m_CompileForm = New frmDEECompile(m_HardwareManager.Fader, bForceRecompile, m_iNumOfAvailableUnits)
            m_CompileForm.ShowDialog()
            If m_CompileForm.DialogResult = DialogResult.OK Then
                tmpDB = True
            End If
        Else
            tmpDB = True
        End If
    End Sub

    Private Sub cmdArm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArm.Click
        Dim iNumDEEStates As Integer
        Dim bForceRecompile() As Boolean
        Dim isPlayerSTOPExecuted As Boolean

        Dim bLockViewUpdate As Boolean
        Dim iu As Integer
        Dim sResp As String
        Dim ex As Exception

        '20080811 Iteratie Unit DEE
        Dim bIsANeedForCompilation As Boolean

        ' A multi-unit system must be synchronized before arming. The Arm button is unchecked
        ' again so it does not appear armed.
        If Not SyncAfterConnection AndAlso NumberOfUnits > 1 Then
            MessageBox.Show("DEE can not be enabled in unsynchronized mode." & vbNewLine & "In order to enable the DEE, you have to switch to synchronized mode (Configuration -> System/Communication setup,   Synchronization mode).", "DEE Enable", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmdArm.Checked = False
            Exit Sub
        End If

        'Reset flag
        bLockViewUpdate = False

        ' One flag per unit, indices 0 to m_iNumOfAvailableUnits, matching the inclusive loops
        ' below.
        ReDim bForceRecompile(m_iNumOfAvailableUnits)
        Try
            Dim iu2 As Integer

            'Set the UserCompileOutputLevel setting
            For iu2 = 0 To m_iNumOfAvailableUnits
                If DebugPassword = "DEBUG" Then
                    ' SelectedIndex 0 to 4 maps to Off through Verbose. Any other index, such as
                    ' -1 with nothing selected, leaves that unit's level unchanged.
                    Select Case cmbDebugTraceLevel.SelectedIndex
                        Case 0
                            m_HardwareManager.Fader.Unit(iu2).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Off
                        Case 1
                            m_HardwareManager.Fader.Unit(iu2).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Error
                        Case 2
                            m_HardwareManager.Fader.Unit(iu2).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Warning
                        Case 3
                            m_HardwareManager.Fader.Unit(iu2).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Info
                        Case 4
                            m_HardwareManager.Fader.Unit(iu2).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Verbose
                    End Select
                Else
                    ' Without the debug password, every unit compiles at Warning whatever the
                    ' combo shows.
                    m_HardwareManager.Fader.Unit(iu2).DEE.CompilerMsgLevSwitch.Level = TraceLevel.Warning
                End If

                'If the DEE Compile is needed, give user the option to recompile (no merge),
                'recompile+merge, or cancel the recompile.
                '20080811 Iteratie for Unit DEE
                If m_HardwareManager.Fader.Unit(iu2).DEE.GetNeedsCompilation() Then
                    bForceRecompile(iu2) = True
                Else
                    bForceRecompile(iu2) = False
                End If
            Next

            'check if there is a needed compilation for a Unit
            bIsANeedForCompilation = False
            For iu = 0 To m_iNumOfAvailableUnits
                If bForceRecompile(iu) Then
                    bIsANeedForCompilation = True
                    Exit For
                End If

            Next

            ' bLockViewUpdate becomes True only when no unit needs compiling, or when the compile
            ' dialog returns OK. While it is False, the enable block further down is skipped.
            If bIsANeedForCompilation Then
                m_CompileForm = New frmDEECompile(m_HardwareManager.Fader, bForceRecompile, m_iNumOfAvailableUnits)
                m_CompileForm.ShowDialog()

                If m_CompileForm.DialogResult = DialogResult.OK Then   'frmDEECompile returns an "OK" dialog result when recompilation is completed successfully
                    bLockViewUpdate = True
                Else
                    bLockViewUpdate = False
                End If
            Else
                bLockViewUpdate = True
            End If

            'Check if we are connected to the instrument.  If not, we can't enable the DEE because we don't know
            'what DEE states may be charged into the instrument.
            If bLockViewUpdate AndAlso Not m_HardwareManager.IsConnected Then
                MsgBox("The DEE can not be enabled.  You must establish a connection to the SR5500 before enabling the DEE.")
                bLockViewUpdate = False
                cmdDisarm.Checked = True
                cmdArm.Checked = False
                Exit Sub
            End If
        Catch ex
            Utilities.MiroriaErrorMessage(100, "Error in DEE compile process.", True, ex.ToString, "")
            If IsMainFormOpen Then
                Me.checkDEEState()
            End If
            ' The panel is re-enabled only when the enable did not go ahead, so it stays locked
            ' while the DEE is armed.
            If Not bLockViewUpdate Then
                Me.pnlMultiInsSync.Enabled = True
            End If
            bLockViewUpdate = False
            cmdDisarm.Checked = True
            cmdArm.Checked = False
            Exit Sub
        End Try


        ' test if we have to FORCE the system#4 clear all
        If Me.pnlMultiInsSync.Visible Then
            ' Disable multi-instrument config panel during DEE arm or play
            Me.pnlMultiInsSync.Enabled = False
            'introduction of Debug release code to activate the MultiInSync gui
            If NumberOfUnits > 1 OrElse DebugActive Then
                ' play the config ONLY if password is ok
                If PasswordMultiInsSync = "MultiInstSyncAct" Then
                    If MultiInsSyncEnable Then
                        If rbtPrimeMultiInsSync.Checked Then

                            ' Primary: renumbering 0, last system NumberOfUnits - 1. With 2 units
                            ' this writes 1.
                            Me.m_HardwareManager.APIInterface.SuiteParamete("SuiteRenumberSystem") = 0I
                            Me.m_HardwareManager.APIInterface.SuiteParamete("SuiteClearLastSystem") = CType(NumberOfUnits - 1, Integer)

                        ElseIf rbtSecMultiInsSync.Checked Then


                            If chbLastGroup.Checked Then
                                Me.m_HardwareManager.APIInterface.SuiteParamete("SuiteRenumberSystem") = 4I
                                'found another way of doing it with SetLastSystem
                                Me.m_HardwareManager.APIInterface.SuiteParamete("SetLastSystem") = CType(NumberOfUnits - 1, Integer)
                            Else
                                ' Secondary: renumbering 4, last system 4 + NumberOfUnits - 1.
                                ' With 2 units this writes 5.
                                Me.m_HardwareManager.APIInterface.SuiteParamete("SuiteRenumberSystem") = 4I
                                Me.m_HardwareManager.APIInterface.SuiteParamete("SuiteClearLastSystem") = CType(4 + NumberOfUnits - 1, Integer)
                            End If

                        End If
                    End If
                End If
            End If
        End If

        Try
            Dim sTmp As String

            ' If the query or conversion fails, iNumDEEStates keeps its default of 0. That 0 is
            ' then shown and stored in NumDEEStates.
            sTmp = m_HardwareManager.APIInterface.Parameter("NumberOfDEEStates", 0)
            iNumDEEStates = CInt(sTmp)
        Catch ex
            MsgBox("An error occurred while opening the SSX file: " & ex.Message)
        End Try

        Me.lblTotStates.Text = CStr(iNumDEEStates)
        NumDEEStates = iNumDEEStates

        'Enable the DEE (Use the FTP command to set the host address, enable the DEE with the enable command)
        'iteration Unit DEE for parameter setting
        Try
            For iu = 0 To m_iNumOfAvailableUnits
                ' If any unit is already enabled, arming stops here. The outer Finally still calls
                ' checkDEEState to refresh the view.
                If Me.m_HardwareManager.Fader.Unit(iu).DEE.IsEnabled Then
                    Exit Sub
                End If
            Next

            'Tell the UPU to host DEE files from this PC.  This is important because if the PC is on the wrong subnet or if there are multiple NIC cards in the PC, the UPU
            'will not know this is the correct IP Address to host files
            Dim asIPOfThisMachine() As String = IPUtilities.getListOfIPs()
            ' The configured address must be one of this machine's own addresses, otherwise the
            ' units would be told to fetch files from a host that is not this PC. This check comes
            ' before the UI is locked or any player is stopped.
            If System.Array.IndexOf(asIPOfThisMachine, IPOfThisMachine) = -1 Then
                MsgBox("The IP Address that is set for this PC is not on the list of valid IP Addresses " & _
                    "for this PC.  Please go to Configuration -> System/Communication Setup... and select a valid " & _
                    "IP Address for this PC in the Communications window.")
                bLockViewUpdate = False
                Me.m_HardwareManager.APIInterface.SuiteParamete("SuiteRenumberSystem") = 0I
                Exit Sub
            End If

            If bLockViewUpdate Then
                Dim iIndex As Integer
                Dim bDEEArmed As Boolean = False
                Try
                    Dim userAborted As Boolean
                    userAborted = False
                    MainForm.ControlBox = False
                    UILock = True
                    Try
                        For iIndex = 0 To m_iNumOfAvailableUnits
                            Try
                                sResp = m_HardwareManager.APIInterface.EnqueueAndSendCmd("res:ftp:host """ & IPOfThisMachine & """,""anonymous"",""anonymous""", iIndex)
                                Utilities.Trace(iIndex, True, "GUI: (DEE) cmdArm.Click: sent res:ftp:host command.  sResp=""" & sResp & """", Utilities.TraceLevels.Medium)
                            Catch exFTP As Exception
                                MsgBox("An error occurred while sending res:ftp:host command to the instrument: " & exFTP.Message)
                                Utilities.Trace(iIndex, True, "GUI: (DEE) cmdArm.Click: an error occurred while sending res:ftp:host command to the instrument: " & exFTP.ToString, Utilities.TraceLevels.Medium)
                                Exit Sub
                            End Try

                            ' ForcePlayerStop is called once, for unit 0. Its result then decides
                            ' whether StopRTThreads runs for every unit, including unit 0.
                            If iIndex = 0 Then 'stop all players; control mode is set to synchronised mode
                                isPlayerSTOPExecuted = MainForm.ForcePlayerStop(True)
                            End If


                            If isPlayerSTOPExecuted Then
                                Utilities.Trace(iIndex, True, "GUI: frmViewDEE.cmdArm.Click: Calling .StopRTThreads", Utilities.TraceLevels.Medium)
                                m_HardwareManager.StopRTThreads(iIndex)
                            End If
                        Next iIndex

                        m_HardwareManager.Fader.SuiteDEE.SuiteEnableDEE()                       'for unified SuiteDEE ARM command
                        bDEEArmed = True

                    Catch exFirstFTPRecompile As Exception
                        userAborted = True
                        If IsMainFormOpen Then MainForm.updateStatusBarConnectionMessage()
                    End Try

                    ' This path is reached only when StopRTThreads or SuiteEnableDEE throws; a
                    ' failed res:ftp:host exits instead. It repeats the host command, player stop
                    ' and enable for each address of this machine in turn, swallowing a failure for
                    ' one address and going on to the next, and stops at the first that succeeds.
                    If userAborted Then
                        Dim iMyIndex As Integer
                        For iMyIndex = 0 To asIPOfThisMachine.Length - 1
                            Try
                                For iIndex = 0 To m_iNumOfAvailableUnits
                                    Try
                                        sResp = m_HardwareManager.APIInterface.EnqueueAndSendCmd("res:ftp:host """ & asIPOfThisMachine(iMyIndex) & """,""anonymous"",""anonymous""", iIndex)
                                        Utilities.Trace(iIndex, True, "GUI: (DEE) cmdArm.Click: sent res:ftp:host command.  sResp=""" & sResp & """", Utilities.TraceLevels.Medium)
                                    Catch exFTPShort As Exception
                                        MsgBox("An error occurred while sending res:ftp:host command to the instrument: " & exFTPShort.Message)
                                        Utilities.Trace(iIndex, True, "GUI: (DEE) cmdArm.Click: an error occurred while sending res:ftp:host command to the instrument: " & exFTPShort.ToString, Utilities.TraceLevels.Medium)
                                        Exit Sub
                                    End Try

                                    If iIndex = 0 Then
                                        isPlayerSTOPExecuted = MainForm.ForcePlayerStop(True)
                                    End If

                                    If isPlayerSTOPExecuted Then
                                        Utilities.Trace(iIndex, True, "GUI: frmViewDEE.cmdArm.Click: Calling .StopRTThreads", Utilities.TraceLevels.Medium)
                                        m_HardwareManager.StopRTThreads(iIndex)
                                    End If
                                Next iIndex
                                m_HardwareManager.Fader.SuiteDEE.SuiteEnableDEE()               'for unified SuiteDEE ARM command
                                bDEEArmed = True
                                Exit For
                            Catch exBackupFTPRecompile As Exception
                                If IsMainFormOpen Then MainForm.updateStatusBarConnectionMessage()
                            End Try
                        Next iMyIndex
                    End If

                Catch ex
                    MsgBox("An error occurred while enabling the DEE: " & ex.ToString)
                    If IsMainFormOpen Then MainForm.updateStatusBarConnectionMessage()
                Finally
                    MainForm.ControlBox = True
                    IsDEEEnabled = bDEEArmed

                    If IsMainFormOpen Then
                        For iIndex = 0 To m_iNumOfAvailableUnits
                            m_HardwareManager.RestartRTThreads(False, iIndex)
                        Next

                        UILock = False
                    End If
                End Try
            End If
        Catch ex
            MsgBox("An error occurred while enabling the DEE: " & ex.Message)
            If IsMainFormOpen Then MainForm.updateStatusBarConnectionMessage()
        Finally
            If IsMainFormOpen Then Me.checkDEEState()
            If Not bLockViewUpdate Then
                Me.pnlMultiInsSync.Enabled = True
            End If
        End Try
    End Sub

    Private Sub cmdDisarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisarm.Click
        MainForm.ControlBox = False

        Try
            Try
                ' Only unit 0 is checked here, while SuiteDisableDEE acts on the whole suite.
                If m_HardwareManager.Fader.Unit(0).Comm.IsConnected AndAlso m_HardwareManager.Fader.Unit(0).DEE.IsEnabled Then

                    'Disable the DEE
                    UILock = True
                    m_HardwareManager.Fader.SuiteDEE.SuiteDisableDEE()
                End If
            Finally
                ' This runs even if SuiteDisableDEE throws, so the player is marked stopped
                ' whenever unit 0 reports the DEE as off.
                If Not m_HardwareManager.Fader.Unit(0).DEE.IsEnabled Then
                    MainForm.SetPlayerModeToStopped()
                End If
            End Try

            checkDEEState()
        Catch ex As Exception
            MsgBox("An error occurred while enabling the DEE: " & ex.Message & ex.ToString)
            checkDEEState()
        Finally
            MainForm.ControlBox = True
            IsDEEEnabled = False
            UILock = False  'Not set inside the If above, because with large DEEs
            'the amount of time it takes to disable the DEE before the form updated was too long.
            m_HardwareManager.APIInterface.SuiteParamete("SuiteRenumberSystem") = 0I
            pnlMultiInsSync.Enabled = True
        End Try
    End Sub

    Friend Sub checkDEEState()
        Dim bConnected As Boolean
        Dim bEnabled As Boolean
        Dim iu As Integer

        bConnected = True
        bEnabled = True

        'Iterative for Unit DEE
        For iu = 0 To m_iNumOfAvailableUnits

            'Check if we are connected to the instrument.  If not, then disable the Arm/Disarm/PlayOnce/PlayLoop buttons.
            If m_HardwareManager.Fader.Unit(iu).Comm.IsConnected Then
                If bConnected Then
                    bConnected = True
                End If
            Else
                bConnected = False
            End If

            If m_HardwareManager.Fader.Unit(iu).DEE.IsEnabled Then
                If bEnabled Then
                    bEnabled = True
                End If
            Else
                bEnabled = False
            End If
        Next iu

        If bConnected Then
            'We are connected to the instrument.  Check if the instrument DEE is enabled
            If bEnabled Then
                'Check if the instrument DEE is enabled.  If it is enabled, then
                '   Enable "DEE Checked" and "Stop Playing DEE" and "Disable DEE"
                lblStatusDisp.Text = "Enabled"
                AreWeInDEEMode = True
                m_bDEEIsEnabled = True
                lblStatusDisp.ForeColor = Color.LightGreen

                'Enabled/Disabled DEE Play once and Play Loop according to their color which is based on DEE State
                cmdBrowseU1.Enabled = False
                cmdBrowseU2.Enabled = False
                cmdBrowseU3.Enabled = False
                cmdBrowseU4.Enabled = False
                cmdPlayOnce.Enabled = False
                cmdPlayOnce.ImageIndex = 2
                cmdPlayLoop.Enabled = False
                cmdPlayLoop.ImageIndex = 3

                cmdArm.Checked = True
                cmdDisarm.Checked = False

                LockView(False) = True
            Else
                lblStatusDisp.Text = "Disabled"
                AreWeInDEEMode = False
                m_bDEEIsEnabled = False
                lblStatusDisp.ForeColor = Color.Red

                'Enabled/Disabled DEE Play once and Play Loop according to their color which is based on DEE State
                cmdBrowseU1.Enabled = True
                cmdBrowseU2.Enabled = True
                cmdBrowseU3.Enabled = True
                cmdBrowseU4.Enabled = True
                cmdPlayOnce.Enabled = True
                cmdPlayOnce.ImageIndex = 0
                cmdPlayLoop.Enabled = True
                cmdPlayLoop.ImageIndex = 1

                ' When not armed, the state and loop counters show 1 again.
                lblStateDisp.Text = "1"
                lblLoopNum.Text = "1"
                cmdDisarm.Checked = True
                cmdArm.Checked = False

                LockView(True) = False
            End If
        Else
            'We are disconnected from the instrument.  Disable the Arm/Disarm/PlayOnce/PlayLoop buttons
            lblStatusDisp.Text = "Disabled"
            AreWeInDEEMode = False
            m_bDEEIsEnabled = False
            lblStatusDisp.ForeColor = Color.Red
            cmdBrowseU1.Enabled = True
            cmdBrowseU2.Enabled = True
            cmdBrowseU3.Enabled = True
            cmdBrowseU4.Enabled = True
            cmdPlayOnce.Enabled = True
            cmdPlayOnce.ImageIndex = 0
            cmdPlayLoop.Enabled = True
            cmdPlayLoop.ImageIndex = 1
            lblStateDisp.Text = "1"
            lblLoopNum.Text = "1"
            cmdDisarm.Checked = True
            cmdArm.Checked = False
            LockView(True) = False
            ' Only a disconnect puts back the static image. The enabled and disabled branches
            ' leave the current animation frame in place.
            picAnimation.Image = ImageList2.Images(0)
        End If

    End Sub

    Private Sub cmdPlayLoop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlayLoop.Click
        Try
            ' If the mode change fails, the play-once flag is set to the mode that was not
            ' requested, and the view is refreshed.
            m_HardwareManager.Fader.SuiteDEE.SetSuiteDEEPlayMode(Miroria.WirelessChEmulator.DEEPlayModeType.Loop)
            IsDEEInPlayOnceMode = False
        Catch ex As Exception
            MsgBox("An error occurred while changing DEE Play Mode: " & ex.Message)
            IsDEEInPlayOnceMode = True
            checkDEEState()
        End Try
    End Sub

    Private Sub cmdPlayOnce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlayOnce.Click
        Try
            ' If the mode change fails, the view is refreshed and the flag is cleared.
            m_HardwareManager.Fader.SuiteDEE.SetSuiteDEEPlayMode(Miroria.WirelessChEmulator.DEEPlayModeType.PlayOnce)
            IsDEEInPlayOnceMode = True
        Catch ex As Exception
            MsgBox("An error occurred while changing DEE Play Mode: " & ex.Message)
            checkDEEState()
            IsDEEInPlayOnceMode = False
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        picAnimation.Image = ImageList1.Images(m_DEEAnimFrame)
        m_TickCounter += 1

        ' The first tick after a reset always advances the frame. After that, the frame advances
        ' only when the main form's elapsed-time text changes, which also resets the counter, so
        ' the animation stalls while elapsed time stands still.
        If m_TickCounter > 1 Then
            If Not (m_MemlblElapsedTimeVal = MainForm.txtElapsedTime.Text) Then
                m_MemlblElapsedTimeVal = MainForm.txtElapsedTime.Text
                m_TickCounter = 0
                m_DEEAnimFrame += 1
            End If
        Else
            m_DEEAnimFrame += 1
        End If

        ' The frame is drawn before it is incremented, so wrapping here keeps the next tick's
        ' index inside ImageList1.
        If m_DEEAnimFrame >= ImageList1.Images.Count Then
            m_DEEAnimFrame = 0
        End If

        ' Only unit 0 is checked. On disconnect the timer stops and the view is reset the same way
        ' as in checkDEEState's disconnected branch.
        If Not m_HardwareManager.Fader.Unit(0).Comm.IsConnected Then
            Timer1.Stop()
            lblStatusDisp.Text = "Disabled"
            AreWeInDEEMode = False
            m_bDEEIsEnabled = False
            lblStatusDisp.ForeColor = Color.Red
            cmdBrowseU1.Enabled = True
            cmdBrowseU2.Enabled = True
            cmdBrowseU3.Enabled = True
            cmdBrowseU4.Enabled = True
            cmdPlayOnce.Enabled = True
            cmdPlayOnce.ImageIndex = 0
            cmdPlayLoop.Enabled = True
            cmdPlayLoop.ImageIndex = 1
            lblStateDisp.Text = "1"
            lblLoopNum.Text = "1"
            cmdDisarm.Checked = True
            cmdArm.Checked = False
            LockView(True) = False
            picAnimation.Image = ImageList2.Images(0)
        Else
            Timer1.Start()
        End If
    End Sub

    Private Sub cmdDebugRunAnimation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebugRunAnimation.Click
        ' Stopping the animation also puts back the static first image from ImageList2.
        If Timer1.Enabled Then
            Timer1.Enabled = False
            cmdDebugRunAnimation.Text = "Debug: Run Animation"
            picAnimation.Image = ImageList2.Images(0)
        Else
            Timer1.Enabled = True
            cmdDebugRunAnimation.Text = "Debug: Stop Animation"
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenU1.Click, cmdOpenU2.Click, cmdOpenU3.Click, cmdOpenU4.Click
        Dim oExcelThread As System.Threading.Thread
        Dim iu As Integer

        Try
            Dim snb As String
            snb = CType(sender, Control).Name
            ' The unit is the single character after the first uppercase "U" in the sender's name,
            ' made zero-based; for example "cmdOpenU3" yields 3 - 1 = 2. Only one digit is read,
            ' and a name without "U" starts the substring at 0, so the conversion throws and is
            ' reported here.
            iu = CType(snb.Substring(snb.IndexOf("U") + 1, 1), Integer) - 1
        Catch err As Exception
            MessageBox.Show(err.Message)
            Exit Sub
        End Try

        ' The clicked unit's Open button is updated before Excel is launched for that unit.
        UpdateOpenBtn(m_cmdOpenU(iu), False)
        m_iOpenFileOfUnit = iu

        'Launch Excel.  Excel must be launched in new thread due to
        '.Runtime.InteropServices.COMException: Thread was being aborted.
        'when calling Microsoft.Office.Interop.Excel.ApplicationClass.Quit,
        'which it does all the time from a seperate thread.
        oExcelThread = New System.Threading.Thread(AddressOf LaunchExcel)
        ' The flag and m_iOpenFileOfUnit are set before Start, so they are in place when
        ' LaunchExcel begins.
        m_bLaunchExcelWithSSXFile = True
        ' The Excel thread runs with en-US culture, so number and date handling there does not
        ' depend on the user's regional settings.
        oExcelThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        oExcelThread.Name = "LaunchExcelThread"
        oExcelThread.Start()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Dim oExcelThread As System.Threading.Thread

        ' The button is disabled first, so further clicks do not start more Excel threads from it.
        CType(sender, Control).Enabled = False

        'Launch Excel.  Excel must be launched in new thread due to
        '.Runtime.InteropServices.COMException: Thread was being aborted.
        'when calling Microsoft.Office.Interop.Excel.ApplicationClass.Quit,
        'which it does all the time from a seperate thread.
        oExcelThread = New System.Threading.Thread(AddressOf LaunchExcel)
        ' Set before Start: a new sheet is opened without an SSX file.
        m_bLaunchExcelWithSSXFile = False
        oExcelThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        oExcelThread.Name = "LaunchExcelThread"
        oExcelThread.Start()
    End Sub

End Class
