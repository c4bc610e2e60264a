' Manages the setup, loading and file-selection side of the environment-emulation form, including
' laying out its controls when it is resized. On load it tags every hardware unit's DEE with a
' file key, shows one row of controls per available unit, and restores file, play-mode, arm and
' animation state from the hardware manager. SetDEEFileSelect is the single place that turns a
' unit's file validity into button and label state, and both the load routine and the browse
' handler pass through it. m_bFileValid holds one flag per unit and is shared by these methods.
' Arm and play controls are enabled only once every unit's flag is True.
Imports Miroria.WirelessChEmulator

Partial Public Class frmViewDEE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disables the whole form while locked and switches both play buttons to image indices 2 and
    ''' 3, the same images SetDEEFileSelect shows when no valid file is loaded. On unlock the 0 and
    ''' 1 images come back only when m_bDEEIsEnabled is False; otherwise the locked images stay.
    ''' </summary>
    Public Sub SetUILock(ByVal bLocked As Boolean)
        Me.Enabled = Not bLocked
        If bLocked Then
            Me.cmdPlayOnce.ImageIndex = 2
            Me.cmdPlayLoop.ImageIndex = 3
        Else
            'Just unlocking - change shreading of animation to play ones and loops
            If Not m_bDEEIsEnabled Then
                Me.cmdPlayOnce.ImageIndex = 0
                Me.cmdPlayLoop.ImageIndex = 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reading returns the stored state. Writing stores it first and then drives Timer1, the debug
    ''' button caption and the animation picture to match.
    ''' </summary>
    Public Property SetDEEAnimationState() As DEEAnimationStates
        Get
            SetDEEAnimationState = m_DEEAnimState
        End Get
        Set(ByVal NewState As DEEAnimationStates)
            m_DEEAnimState = NewState
            Select Case NewState
                Case DEEAnimationStates.None
                    Timer1.Enabled = False
                    Me.cmdDebugRunAnimation.Text = "Debug: Run Animation"
                    ' Drawing through CreateGraphics is not kept by the control, so this black
                    ' fill is lost on the next repaint of picAnimation.
                    Using gAnim As Drawing.Graphics = Me.picAnimation.CreateGraphics
                        gAnim.Clear(Drawing.Color.Black)
                    End Using
                Case DEEAnimationStates.Stopped
                    Timer1.Enabled = False
                    Me.cmdDebugRunAnimation.Text = "Debug: Run Animation"
                    Me.picAnimation.Image = ImageList2.Images.Item(0)
                Case DEEAnimationStates.Paused
                    ' Paused and Playing take effect only while unit 0's DEE is enabled. Otherwise
                    ' the stored state falls back to Stopped without touching the timer, the
                    ' caption or the picture.
                    If m_HardwareManager.Fader.Unit(0).DEE.IsEnabled = True Then
                        Timer1.Enabled = False
                        Me.cmdDebugRunAnimation.Text = "Debug: Run Animation"
                    Else
                        m_DEEAnimState = DEEAnimationStates.Stopped
                    End If

                Case DEEAnimationStates.Playing
                    If m_HardwareManager.Fader.Unit(0).DEE.IsEnabled = True Then
                        Timer1.Enabled = True
                        Me.cmdDebugRunAnimation.Text = "Debug: Stop Animation"
                    Else
                        m_DEEAnimState = DEEAnimationStates.Stopped
                    End If
            End Select
        End Set
    End Property

    Private Sub frmDEEView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iUnitIndex As Int32
        ' The array covers indices 0 to m_iNumOfAvailableUnits, so a value of 0 means one unit.
        ' ReDim also resets every flag to False.
        ReDim m_bFileValid(m_iNumOfAvailableUnits)
        ' Every one of the four unit slots gets a key, such as "Ins2_Unit1" for InstanceNum 2 and
        ' index 0. Failures are swallowed so that a slot which cannot be reached does not stop the
        ' form from loading.
        For iUnitIndex = 0 To 3
            Try

                m_HardwareManager.Fader.Unit(iUnitIndex).DEE.FileKey = "Ins" & _
                    InstanceNum.ToString & "_Unit" & (iUnitIndex + 1).ToString
            Catch excp As Exception
            End Try


        Next iUnitIndex

        ' With only unit 0 the per-unit label stays hidden. The browse and open buttons move down
        ' 16 pixels, and the open button moves to line up with cmdNew.
        If m_iNumOfAvailableUnits = 0 Then
            Me.fraDEE.Text = "Dynamic Environment Emulation"
            m_lblFileU(0).Visible = True
            m_cmdBrowseU(0).Visible = True
            m_cmdBrowseU(0).Top = m_cmdBrowseU(0).Top + 16
            m_cmdOpenU(0).Visible = True
            m_cmdOpenU(0).Top = m_cmdOpenU(0).Top + 16
            m_cmdOpenU(0).Left = cmdNew.Left
        Else
            For iUnitIndex = 0 To m_iNumOfAvailableUnits
                Me.fraDEE.Text = "Dynamic Environment Emulation (All Units)"
                m_lblU(iUnitIndex).Visible = True
                m_cmdBrowseU(iUnitIndex).Visible = True
                m_cmdOpenU(iUnitIndex).Visible = True
                m_lblFileU(iUnitIndex).Visible = True
            Next iUnitIndex
        End If



        If DebugPassword = "DEBUG" Then
            Me.cmdDebugForceCompile.Visible = True
            Me.cmbDebugTraceLevel.Visible = True
            Me.cmbDebugTraceLevel.Items.Clear()
            Me.cmbDebugTraceLevel.Items.Add("TraceLevel.Off")
            Me.cmbDebugTraceLevel.Items.Add("TraceLevel.Error")
            Me.cmbDebugTraceLevel.Items.Add("TraceLevel.Warning")
            Me.cmbDebugTraceLevel.Items.Add("TraceLevel.Info")
            Me.cmbDebugTraceLevel.Items.Add("TraceLevel.Verbose")
            ' Index 2 is "TraceLevel.Warning" in the list just built.
            Me.cmbDebugTraceLevel.SelectedIndex = 2
            Me.cmdDebugRunAnimation.Visible = True
            Me.cmdDebugUnlockViews.Visible = True
            Me.cmdDebugInfo.Visible = True
            Me.cmbcDebugUnitNum.Visible = True
            For iUnitIndex = 0 To m_iNumOfAvailableUnits
                Me.cmbcDebugUnitNum.Items.Add(iUnitIndex + 1)  'Just adding + 1 to make it easier to read for the user
            Next iUnitIndex
        Else
            Me.cmdDebugForceCompile.Visible = False
            Me.cmbDebugTraceLevel.Visible = False
            Me.cmdDebugRunAnimation.Visible = False
            Me.cmdDebugUnlockViews.Visible = False
            Me.cmdDebugInfo.Visible = False
            Me.cmbcDebugUnitNum.Visible = False
        End If

        Me.lblStatusDisp.Text = "Disabled"
        Me.lblStatusDisp.ForeColor = Drawing.Color.Red

        ' Each flag is cleared before SetDEEFileSelect runs, and flags for later units are still
        ' False from the ReDim. So arm and play are enabled only on the pass for the last unit,
        ' and only if all units have files. With two units that both have files, unit 0's call
        ' sees unit 1 as invalid, and unit 1's call then enables them.
        For iUnitIndex = 0 To m_iNumOfAvailableUnits
            m_bFileValid(iUnitIndex) = False
            If m_HardwareManager.Fader.Unit(iUnitIndex).DEE.SSXFile = "" Then
                m_lblFileU(iUnitIndex).Text = "{No File Selected}"
                Call SetDEEFileSelect(False, iUnitIndex)

            Else
                m_lblFileU(iUnitIndex).Text = m_HardwareManager.Fader.Unit(iUnitIndex).DEE.SSXFile
                Call SetDEEFileSelect(True, iUnitIndex)
            End If

        Next iUnitIndex
        ' The suite's play mode takes priority. An undefined mode is forced to PlayOnce only when
        ' the suite DEE is enabled; any other case is thrown and reported through the catch below.
        Try
            If m_HardwareManager.Fader.SuiteDEE.SuiteDEEPlayMode = Miroria.WirelessChEmulator.SuiteDEEPlayModeType.PlayOnce Then
                cmdPlayOnce.Checked = True
                IsDEEInPlayOnceMode = True
            ElseIf m_HardwareManager.Fader.SuiteDEE.SuiteDEEPlayMode = Miroria.WirelessChEmulator.SuiteDEEPlayModeType.Loop Then
                cmdPlayLoop.Checked = True
                IsDEEInPlayOnceMode = False
            ElseIf m_HardwareManager.Fader.SuiteDEE.SuiteDEEEnableState = Miroria.WirelessChEmulator.SuiteDEEEnabledStateType.Enabled Then
                m_HardwareManager.Fader.SuiteDEE.SetSuiteDEEPlayMode(Miroria.WirelessChEmulator.DEEPlayModeType.PlayOnce)
                cmdPlayOnce.Checked = True
                IsDEEInPlayOnceMode = True
            Else
                Throw New ApplicationException("Units are in unknown state")
            End If

        Catch Excp As Exception
            Utilities.MiroriaErrorMessage(100, "Error in DEE", True, Excp.ToString, "")

        End Try

        'iTempUnitNum is public
        For iTempUnitNum = 0 To m_iNumOfAvailableUnits
            ' bTempArm is only ever cleared here. It ends True only if it was already True on
            ' entry and every unit's DEE is enabled.
            If m_HardwareManager.Fader.Unit(iTempUnitNum).DEE.IsEnabled = True Then
                If bTempArm = True Then
                    bTempArm = True
                End If
            Else
                bTempArm = False
            End If
        Next iTempUnitNum


        If bTempArm = True Then
            Me.cmdArm.Checked = True
            Me.cmdDisarm.Checked = False
        Else
            Me.cmdDisarm.Checked = True
            Me.cmdArm.Checked = False

        End If



        ' The delegate is created here, before any per-unit open work can need it.
        m_UpdateOpenBtnDelegate = New UpdateOpenBtn_Delegate(AddressOf Me.OpenBtnXUpdateY)
        picAnimation.Image = ImageList2.Images.Item(0)
        ' Only Playing and Paused are mapped. In any other suite state the animation state keeps
        ' its value and the picture shows the first ImageList2 image set just above.
        If m_HardwareManager.Fader.SuiteEmulation.SuiteEmulationState = Miroria.WirelessChEmulator.SuiteEmulationStateType.Playing Then
            SetDEEAnimationState = DEEAnimationStates.Playing
        ElseIf m_HardwareManager.Fader.SuiteEmulation.SuiteEmulationState = Miroria.WirelessChEmulator.SuiteEmulationStateType.Paused Then
            SetDEEAnimationState = DEEAnimationStates.Paused
        End If

        setMultiInsSync()

        'Moved here from the DoOpenUX_Methods. Makes more sense for this to be here.
        Try
            ' Sync controls stay disabled unless the suite DEE reports Enabled. Errors reading the
            ' state are reported and otherwise ignored.
            If m_HardwareManager.Fader.SuiteDEE.SuiteDEEEnableState <> Miroria.WirelessChEmulator.SuiteDEEEnabledStateType.Enabled Then
                Me.pnlMultiInsSync.Enabled = False
            End If
        Catch Excp As Exception
            Utilities.MiroriaErrorMessage(100, Excp.ToString, True, "", "")
        End Try

        ' Keeps a copy of the main form's elapsed-time text as it was when this form loaded.
        m_MemlblElapsedTimeVal = MainForm.txtElapsedTime.Text

    End Sub

    Private Sub SetDEEFileSelect(ByVal bFileValid As Boolean, ByVal iUnitNum As Integer)
        Dim iTempUnitNum As Int32
        Dim bAllFilesValid As Boolean
        Dim NumOfStates As String
        ' The flag is recorded before the scan so that this unit's new validity counts. The scan
        ' stops at the first False flag.
        m_bFileValid(iUnitNum) = bFileValid
        'Complicated: only set files as valid if both
        'channel files are valid.

        For iTempUnitNum = 0 To m_iNumOfAvailableUnits
            If m_bFileValid(iTempUnitNum) = True Then
                bAllFilesValid = True
            Else
                bAllFilesValid = False
                Exit For
            End If
        Next iTempUnitNum

        If bFileValid = True Then
            m_cmdOpenU(iUnitNum).Enabled = True

            Try
                ' If the state count cannot be read, the method returns here. The open button is
                ' already enabled, but the status labels and the arm and play buttons are left
                ' unchanged.
                NumOfStates = m_HardwareManager.APIInterface.Parameter("NumberOfDEEStates", iUnitNum)
            Catch excp As Exception
                MsgBox("An error occurred while opening the SSX file in loading the file: " & excp.Message)
                Exit Sub
            End Try
            ' Only unit 0 drives the shared status labels. Other units only affect the arm and
            ' play buttons.
            If iUnitNum = 0 Then
                Me.lblTotStates.Text = NumOfStates
                Me.lblStatusDisp.Enabled = True
                Me.lblStateDisp.Enabled = True
                Me.lblTotStates.Enabled = True
                Me.lblLoopNum.Enabled = True
                Me.lblStateDisp.Text = "1"
                Me.lblLoopNum.Text = "1"
            End If

            If bAllFilesValid = True Then
                Me.cmdArm.Enabled = True
                Me.cmdDisarm.Enabled = True
                Me.cmdPlayLoop.Enabled = True
                Me.cmdPlayLoop.ImageIndex = 1
                Me.cmdPlayOnce.Enabled = True
                Me.cmdPlayOnce.ImageIndex = 0
            End If

        Else
            ' One invalid unit disarms the form and disables arm, disarm and both play buttons for
            ' all units, even if other units still hold valid files.
            Me.cmdDisarm.Checked = True
            Me.cmdArm.Checked = False
            Me.cmdArm.Enabled = False
            Me.cmdDisarm.Enabled = False
            m_cmdOpenU(iUnitNum).Enabled = False
            Me.cmdPlayLoop.Enabled = False
            Me.cmdPlayLoop.ImageIndex = 3
            Me.cmdPlayOnce.Enabled = False
            Me.cmdPlayOnce.ImageIndex = 2
            If iUnitNum = 0 Then
                Me.lblStatusDisp.Enabled = False
                Me.lblStateDisp.Enabled = False
                Me.lblTotStates.Enabled = False
                Me.lblLoopNum.Enabled = False
                Me.lblStateDisp.Text = "---"
                Me.lblTotStates.Text = "---"
                Me.lblLoopNum.Text = "---"
            End If
        End If

    End Sub


    Private Sub frmDEEView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim iTempUnitNum As Integer
        Me.fraDEE.Top = 4
        Me.fraDEE.Left = 4

        Me.fraDEE.Width = Me.ClientSize.Width - 8
        Me.fraDEE.Height = Me.ClientSize.Height - 8

        Me.rfraFileFrame.Top = Me.fraDEE.Top + 40
        Me.rfraFileFrame.Left = Me.fraDEE.Left + 8

        Me.rfraFileFrame.Width = Me.fraDEE.Width - 16
        ' The two factors add up to 1, so the file area and the status area share the height below
        ' the 56-pixel header. For example, fraDEE.Height 476 leaves 420, which splits into 230
        ' and 190. That gives fraFile.Height 222 and fraStatus.Height 182.
        Me.rfraFileFrame.Height = CInt(0.5476190476190477 * (Me.fraDEE.Height - 56)) + 16

        Me.fraFile.Top = Me.fraDEE.Top + 56
        Me.fraFile.Left = Me.fraDEE.Left + 16
        Me.fraFile.Width = Me.fraDEE.Width - 32
        Me.fraFile.Height = CInt(0.5476190476190477 * (Me.fraDEE.Height - 56)) - 8

        Me.pnlArmDisarm.Top = Me.fraFile.Top + Me.fraFile.Height - Me.pnlArmDisarm.Height - 8
        Me.pnlArmDisarm.Left = Me.fraFile.Left + Me.fraFile.Width - Me.pnlArmDisarm.Width - 24

        Me.cmdNew.Top = Me.fraFile.Top + Me.fraFile.Height - Me.cmdArm.Height - 8
        Me.cmdNew.Left = Me.fraFile.Left + 24

        Me.fraPlayBack.Top = Me.fraFile.Top + Me.fraFile.Height - Me.fraPlayBack.Height - 8
        Me.fraPlayBack.Left = Me.fraFile.Left + (Me.fraFile.Width - Me.fraPlayBack.Width) / 2

        Me.pnlPlayback.Top = Me.fraPlayBack.Top + 20
        Me.pnlPlayback.Left = Me.fraPlayBack.Left + 24


        Me.fraStatus.Top = Me.fraFile.Top + Me.fraFile.Height + 8
        Me.fraStatus.Left = Me.fraDEE.Left + 8
        Me.fraStatus.Width = Me.fraDEE.Width - 16

        Me.fraStatus.Height = CInt(0.4523809523809524 * (Me.fraDEE.Height - 56)) - 8

        Me.fraControlStatus.Top = Me.fraStatus.Top + 20
        Me.fraControlStatus.Left = Me.fraStatus.Left + 8
        Me.fraControlStatus.Width = Me.fraStatus.Width / 2
        ' The control-status box takes one third of the status height less 40, and the state box
        ' takes the other two thirds. With fraStatus.Height 182 that is 142, which gives about 47
        ' and 95.
        Me.fraControlStatus.Height = 0.3333 * (Me.fraStatus.Height - 40)

        Me.fraState.Top = Me.fraControlStatus.Top + Me.fraControlStatus.Height + 8
        Me.fraState.Left = Me.fraStatus.Left + 8
        Me.fraState.Width = Me.fraStatus.Width / 2
        Me.fraState.Height = 0.6667 * (Me.fraStatus.Height - 40)

        Me.lblControlStatus.Top = Me.fraControlStatus.Top + CInt((Me.fraControlStatus.Height - Me.lblControlStatus.Height) / 2)
        Me.lblControlStatus.Left = Me.fraControlStatus.Left + CInt((Me.fraControlStatus.Width - Me.lblControlStatus.Width - Me.lblStatusDisp.Width) / 2)
        Me.lblStatusDisp.Top = fraControlStatus.Top + CInt((Me.fraControlStatus.Height - Me.lblStatusDisp.Height) / 2)
        Me.lblStatusDisp.Left = Me.lblControlStatus.Left + Me.lblControlStatus.Width

        Me.lblTotStates.Top = Me.fraState.Top + CInt((Me.fraState.Height - Me.lblTotStates.Height - Me.lblLoopNum.Height - 8) / 2)
        Me.lblTotStates.Left = Me.lblStatusDisp.Left
        Me.lblLoopNum.Top = Me.lblTotStates.Top + Me.lblTotStates.Height + 8
        Me.lblLoopNum.Left = Me.lblTotStates.Left

        Me.lblOf.Top = Me.lblTotStates.Top + CInt((Me.lblTotStates.Height - Me.lblOf.Height) / 2)
        Me.lblOf.Left = Me.lblTotStates.Left - Me.lblOf.Width

        Me.lblStateDisp.Top = Me.lblTotStates.Top
        Me.lblStateDisp.Left = Me.lblOf.Left - Me.lblStateDisp.Width

        Me.lblState.Top = Me.lblOf.Top
        Me.lblState.Left = Me.lblStateDisp.Left - Me.lblState.Width

        Me.lblLoop.Top = Me.lblLoopNum.Top + CInt((Me.lblLoopNum.Height - Me.lblLoop.Height) / 2)
        Me.lblLoop.Left = Me.lblLoopNum.Left - Me.lblLoop.Width


        Me.pnlAnimation.Location = New System.Drawing.Point(Me.fraControlStatus.Left + Me.fraControlStatus.Width + 24, (Me.fraStatus.Top) + 20)
        Me.pnlAnimation.Size = New System.Drawing.Size(Me.fraStatus.Width - Me.fraControlStatus.Width - 56, (Me.fraStatus.Height - 40) + 8)
        Me.picAnimation.Top = ((Me.pnlAnimation.Height - Me.picAnimation.Height) / 2)
        ' A panel narrower than the picture centres it with a negative offset, cropping both
        ' sides. Otherwise the picture is aligned to the panel's right edge.
        If Me.pnlAnimation.Width < Me.picAnimation.Width Then
            Me.picAnimation.Left = ((Me.pnlAnimation.Width - Me.picAnimation.Width) / 2)
        Else
            Me.picAnimation.Left = pnlAnimation.Width - Me.picAnimation.Width
        End If

        ' The per-unit arrays may not exist yet when Resize fires during form construction. Each
        ' file label fills the space between its open and browse buttons, with 16 pixels on the
        ' left and 8 on the right.
        If Not Me.m_lblFileU Is Nothing Then
            For iTempUnitNum = 0 To m_ArrayDim
                Me.m_lblFileU(iTempUnitNum).Top = Me.m_cmdOpenU(iTempUnitNum).Top + 2
                Me.m_lblFileU(iTempUnitNum).Left = Me.m_cmdOpenU(iTempUnitNum).Left + Me.m_cmdOpenU(iTempUnitNum).Width + 16
                Me.m_lblFileU(iTempUnitNum).Width = Me.m_cmdBrowseU(iTempUnitNum).Left - Me.m_cmdOpenU(iTempUnitNum).Left - Me.m_cmdOpenU(iTempUnitNum).Width - 16 - 8
            Next iTempUnitNum
        End If

        ' Centres the sync panel horizontally in the gap between the state box and the animation
        ' picture, and vertically on the animation panel.
        Me.pnlMultiInsSync.Left = Me.fraState.Left + Me.fraState.Width + CInt((Me.pnlAnimation.Left + Me.picAnimation.Left - (Me.fraState.Left + Me.fraState.Width)) / 2) - CInt(Me.pnlMultiInsSync.Width / 2)
        Me.pnlMultiInsSync.Top = Me.pnlAnimation.Top + CInt(Me.pnlAnimation.Height / 2) - CInt(Me.pnlMultiInsSync.Height / 2)
        Me.txtbPritatroPass.Left = Me.pnlMultiInsSync.Left
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseU1.Click, cmdBrowseU2.Click, cmdBrowseU3.Click, cmdBrowseU4.Click
        Dim iUnitNum As Int32
        Dim iDEEStates As Int32
        Dim iNumOfStates As Int32

        Try
            ' The clicked button stays disabled while the dialog and file load run. The Finally
            ' re-enables it on every path, including the Exit Sub calls inside the Try.
            CType(sender, Control).Enabled = False

            Try
                Dim BrowseButtonName As String = CType(sender, Control).Name
                ' The unit index is the single character after the first "U" in the button name,
                ' minus one. For example, "cmdBrowseU3" gives "3" and then index 2.
                iUnitNum = CInt(BrowseButtonName.Substring(BrowseButtonName.IndexOf("U") + 1, 1)) - 1
            Catch excp As Exception
                Windows.Forms.MessageBox.Show(excp.Message)
                Exit Sub
            End Try
            OpenFileDialog1.DefaultExt = "ssx"
            OpenFileDialog1.Filter() = "SSX File (.ssx;.stb)|*.ssx;*.stb|All Files|*.*"
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                Try

                    ' The file is given to the hardware first. If that throws, the error is
                    ' reported and the label and validity flags stay as they were.
                    m_HardwareManager.Fader.Unit(iUnitNum).DEE.SSXFile = OpenFileDialog1.FileName

                Catch excp As System.Exception
                    Utilities.MiroriaErrorMessage(iUnitNum, excp.Message, True, excp.ToString, "")
                    Exit Sub
                End Try

                m_lblFileU(iUnitNum).Text = OpenFileDialog1.FileName
                SetDEEFileSelect(True, iUnitNum)

                Try
                    ' If this query fails, iNumOfStates stays 0, and for unit 0 that 0 is what
                    ' gets shown and stored.
                    iNumOfStates = CInt(m_HardwareManager.APIInterface.Parameter("NumberOfDEEStates", iUnitNum))
                Catch excp As Exception
                    MsgBox("An error occurred while opening the SSX file: " & excp.Message)
                End Try

                ' As in SetDEEFileSelect, only unit 0's state count is shown and copied into
                ' NumDEEStates.
                If iUnitNum = 0 Then
                    Try
                        iDEEStates = iNumOfStates
                    Catch excp As Exception
                        MsgBox("An error occurred while opening the SSX file: " & excp.Message)
                    End Try

                    Me.lblTotStates.Text = CStr(iDEEStates)
                    NumDEEStates = iDEEStates
                End If
            End If
        Finally
            CType(sender, Control).Enabled = True
        End Try
    End Sub

End Class
