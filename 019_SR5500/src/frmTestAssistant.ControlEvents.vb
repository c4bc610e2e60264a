' Handles the control events of the test assistant dialog, which has one tab per unit for choosing
' a carrier frequency or channel and, optionally, a fading profile. Most handlers get a zero-based
' unit index from the digit after "U" in the sender's name, then work on that element of the
' per-unit control arrays and m_objTestManager. Text box edits are saved in tmpTxt on Enter and
' checked by ValidateTextbox when Enter is pressed or focus leaves; a failed check puts the saved
' text back. Pressing Enter in most controls runs cmdOK_Click, which checks every unit, then stops
' each unit's realtime threads, applies its profile and carrier frequency, restarts the threads,
' and closes the dialog with OK.
Option Strict Off
Option Explicit On
imports Miroria.TASCommunications.Utilities
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Threading
Partial Public Class frmTestAssistant
    Inherits System.Windows.Forms.Form
#Region "Variables"

#End Region
#Region "cmbChanNum"

    ''' <summary>
    ''' Opens the channel list of the same unit from the keyboard. The unit comes from the name:
    ''' "cmbChanNumU3" has its first capital U just before "3", so the index is 3 - 1 = 2. Only one
    ''' character is read, so a name without a single digit after that U shows the conversion error
    ''' and the handler returns.
    ''' </summary>
    Private Sub cmbChanNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbChanNumU4.KeyDown, cmbChanNumU3.KeyDown, cmbChanNumU2.KeyDown, cmbChanNumU1.KeyDown
        Dim iUnitNum As Integer
        Try
            Dim sName As String = CType(sender, Control).Name
            iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return
        End Try
        ' Enter does not change the drop-down state, so cmb_KeyPress alone decides whether Enter
        ' acts as OK.
        If e.KeyCode <> Keys.Enter Then
            ' Any key other than Enter opens m_cmbChanNumU of the same unit.
            m_cmbChanNumU(iUnitNum).DroppedDown = True
        End If

    End Sub

    Private Sub cmbChanNum_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChanNumU4.SelectionChangeCommitted, cmbChanNumU3.SelectionChangeCommitted, cmbChanNumU2.SelectionChangeCommitted, cmbChanNumU1.SelectionChangeCommitted

        Dim iUnitNum As Integer
        ' While m_bSetEnable is False the combo is being changed by code (see ValidateTextbox), so
        ' the commit is ignored.
        If Not (m_bSetEnable) Then
            Return
        Else
            Try
                Dim sName As String = CType(sender, Control).Name
                iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
                Return
            End Try
        End If

        ' When the user commits a real channel, the "Unknown" placeholder at index 0 is removed so
        ' it cannot be picked again. Both operands of And are evaluated, so the list needs at
        ' least one item.
        If m_cmbChanNumU(iUnitNum).Items(0).ToString = "Unknown" And m_cmbChanNumU(iUnitNum).SelectedIndex <> 0 Then
            m_cmbChanNumU(iUnitNum).Items.RemoveAt(0)
        End If

        ' Both channel entries of the unit get the same number, and RefreshForm then runs for that
        ' unit only.
        If (m_cmbChanNumU(iUnitNum).SelectedItem.ToString <> "Unknown") Then
            m_objTestManager(iUnitNum).ChanNumber(0) = CInt(m_cmbChanNumU(iUnitNum).Text)
            m_objTestManager(iUnitNum).ChanNumber(1) = CInt(m_cmbChanNumU(iUnitNum).Text)
            RefreshForm(iUnitNum)
        End If
    End Sub
#End Region

#Region "cmdHelp"
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        MsgBox("This feature is currently unavailable.", MsgBoxStyle.OkOnly)
    End Sub
#End Region

#Region "cmdCancel"
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closed, not disposed, for the reason given in frmPasswordUtility.cmdCancel_Click.
        MyBase.Close()
    End Sub
#End Region

#Region "cmdOK"
    ''' <summary>
    ''' Runs in stages: check the inputs, confirm overwriting unsaved edits, save the current
    ''' carrier frequencies, apply each unit, then always close with OK. An early Exit Sub happens
    ''' before the inner Try, so the dialog stays open, and the outer Finally still re-enables the
    ''' button.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try

            cmdOK.Enabled = False

            Dim iUnitNum As Integer
            Dim objAPI As APIInterface = m_HardwareManager.APIInterface

            ' Row 0 holds channel 1 and row 1 holds channel 2, with one column per unit 0 to 3.
            ' The loops run 0 To m_iNumOfAvailableUnits, so that value is a highest index no
            ' greater than 3, not a count.
            Dim arrCarFreqChan(1, 3) As String
            If Not (m_bSetEnable) Then Exit Sub
            For iUnitNum = 0 To m_iNumOfAvailableUnits
                ' An empty frequency on any unit stops the whole OK before anything is sent to the
                ' hardware.
                If m_txtCarrierFreqU(iUnitNum).Text.Trim = "" Then
                    MessageBox.Show("Please enter a valid value for Carrier Frequency of Unit " & _
                        (iUnitNum + 1).ToString, "Unit " & (iUnitNum + 1).ToString, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If m_ConfigUsingThisProfile(iUnitNum) Then
                    ' Only nodes with a NodeInfo Tag are profiles, so any other selected node is
                    ' refused and the tab of the failing unit is shown.
                    If m_TreeViewU(iUnitNum).SelectedNode.Tag Is Nothing Then
                        MessageBox.Show("Please select a fading profile or deselect the standard fading profile option.", "Warning : Unit " & (iUnitNum + 1).ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.TabcUnits.SelectedIndex = iUnitNum
                        Exit Sub
                    End If
                End If
            Next
            ' The question is asked at most once, and only when a unit will recall a profile. Any
            ' answer other than No goes on for all units; No cancels the whole OK.
            If objAPI.IsDirty Then
                For iUnitNum = 0 To m_iNumOfAvailableUnits
                    If m_ConfigUsingThisProfile(iUnitNum) Then
                        If m_TreeViewU(iUnitNum).SelectedNode.Tag IsNot Nothing Then
                            If MsgBox("Recalling a fading profile will overwrite all channel editor settings that have not been saved. Do you want to proceed?", _
                              MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
                                Exit For
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If

            ' Saves each unit's current carrier frequencies before anything changes, so a unit
            ' whose text reads "Unknown" can be given them back later. Channel 2 is read from the
            ' API only in dual, Rx diversity or Tx diversity mode; otherwise it comes from
            ' TestAssistant's stored CarrierFreq(1).
            For iUnitNum = 0 To m_iNumOfAvailableUnits
                arrCarFreqChan(0, iUnitNum) = MainMod.APIInterface.ChannelParameter("ChanCarrierFreq", 0, iUnitNum)
                If MainMod.APIInterface.Parameter("FaderChanConfig", iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                  MainMod.APIInterface.Parameter("FaderChanConfig", iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Or _
                    MainMod.APIInterface.Parameter("FaderChanConfig", iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                    arrCarFreqChan(1, iUnitNum) = MainMod.APIInterface.ChannelParameter("ChanCarrierFreq", 1, iUnitNum)
                Else
                    arrCarFreqChan(1, iUnitNum) = TestAssistant(iUnitNum).CarrierFreq(1).ToString
                End If
            Next

            Try


                ' Disables the form and starts the progress bar. Join(1000) blocks this thread
                ' until the progress bar thread ends or one second passes.
                Me.Enabled = False

                startProgressBar()
                Me.m_ProgressBarThread.Join(1000)

                ' These flags stay set for the whole apply loop and are always reset in the
                ' Finally below.
                UILock = True
                CoupledParamSuiteMessageIgnore = False
                CoupledParamMessageIgnoreCopletely = True

                ' The bar starts at 8 and each finished unit moves it toward 92.
                setProgressbarParam(8, "ConfigureTest ")
                For iUnitNum = 0 To m_iNumOfAvailableUnits
                    Try
                        Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Calling StopRTThreads", Utilities.TraceLevels.Medium)
                        ' The realtime threads of the unit are stopped before its parameters
                        ' change. The Finally of this unit's Try restarts them, even when a step
                        ' fails.
                        m_HardwareManager.StopRTThreads(iUnitNum)

                        ' Points the API at this unit; the outer Finally sets it back to
                        ' m_iUnitView.
                        objAPI.UnitNum = iUnitNum
                        If m_ConfigUsingThisProfile(iUnitNum) Then
                            If m_TreeViewU(iUnitNum).SelectedNode.Tag IsNot Nothing Then
                                ' A new test manager is filled from the selected node's NodeInfo.
                                ' ConfigureTest runs with parameter downloads disabled, between a
                                ' save and a restore of the channel state.
                                Dim objTestMgr As New clsTestManager
                                ' The typed carrier frequency is given to TestAssistant before
                                ' ConfigureTest runs.
                                TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = m_txtCarrierFreqU(iUnitNum).Text
                                Dim objNode As NodeInfo = CType(m_TreeViewU(iUnitNum).SelectedNode.Tag, NodeInfo)
                                objTestMgr.Technology = objNode.Technology
                                objTestMgr.UserEquip = objNode.UserEquip
                                objTestMgr.FadingProfile = objNode.ProfileNum
                                objAPI.StoreChannelsForFadingProfileRecall(-1)
                                Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Calling DisableParamDownLoad.", Utilities.TraceLevels.Medium)
                                objAPI.DisableParamDownload(iUnitNum)
                                Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Calling ConfigureTest", Utilities.TraceLevels.Medium)
                                objTestMgr.ConfigureTest()
                                Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Calling EnableParamDownLoad", Utilities.TraceLevels.Medium)
                                objAPI.EnableParamDownload(iUnitNum)

                                objAPI.RestoreChannelsAfterFadingProfileRecall(-1)
                            End If
                        End If

                        Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Setting Channel 1 Carrier Frequency", Utilities.TraceLevels.Medium)


                        ' A typed frequency goes to channel 1, and also to channel 2 in the three
                        ' two-channel modes. "Unknown" instead writes back the values saved before
                        ' the loop.
                        If m_txtCarrierFreqU(iUnitNum).Text <> "Unknown" Then
                            objAPI.ChannelParameter("ChanCarrierFreq", 0, iUnitNum) = m_txtCarrierFreqU(iUnitNum).Text
                            If objAPI.Parameter("FaderChanConfig", iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                              objAPI.Parameter("FaderChanConfig", iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Or _
                                objAPI.Parameter("FaderChanConfig", iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                                Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Setting Channel 2 Carrier Frequency", Utilities.TraceLevels.Medium)
                                objAPI.ChannelParameter("ChanCarrierFreq", 1, iUnitNum) = m_txtCarrierFreqU(iUnitNum).Text
                            End If

                        Else
                            ' This branch leaves the flag False after it, so later units in the
                            ' loop run with it False until the Finally resets it.
                            CoupledParamMessageIgnoreCopletely = True
                            MainMod.APIInterface.ChannelParameter("ChanCarrierFreq", 0, -1) = arrCarFreqChan(0, iUnitNum)
                            If MainMod.APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                    MainMod.APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Or _
                      MainMod.APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                                MainMod.APIInterface.ChannelParameter("ChanCarrierFreq", 1, -1) = arrCarFreqChan(1, iUnitNum)
                            End If
                            CoupledParamMessageIgnoreCopletely = False
                        End If

                        Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Calling RestartRTThreads()", Utilities.TraceLevels.Medium)

                        ' TestAssistant keeps a copy of this unit's edited test manager settings
                        ' after the dialog closes.
                        TestAssistant(iUnitNum).CopyFrom(m_objTestManager(iUnitNum))

                        Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Sending err? command", Utilities.TraceLevels.Medium)
                        Try
                            ' The err? reply is only traced. A failure here is reported but does
                            ' not stop the rest of this unit's steps.
                            Dim strErrMsg As String = objAPI.EnqueueAndSendCmd("err?", -1)
                            Utilities.Trace(iUnitNum, True, strErrMsg, Utilities.TraceLevels.Medium)
                        Catch ex As Exception
                            Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
                        End Try


                    Catch ex As Exception
                        ' A failure on one unit is reported and the loop goes on with the next
                        ' unit.
                        Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
                    Finally
                        'Restart thread
                        m_HardwareManager.RestartRTThreads(True, iUnitNum)


                    End Try

                    Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Calling EnableParamDownload", Utilities.TraceLevels.Medium)
                    ' Runs for every unit, including units where no profile was recalled or where
                    ' ConfigureTest failed between the disable and enable calls, so downloads are
                    ' re-enabled in every case.
                    objAPI.EnableParamDownload(iUnitNum)
                    ' For example, with m_iNumOfAvailableUnits = 3 the first unit gives 8 + CInt(84 * 1 / 4) = 29.
                    setProgressbarParam(8 + CInt(84 * (iUnitNum + 1) / (m_iNumOfAvailableUnits + 1)), "setup the channel configuration")
                Next


                setProgressbarParam(92, "Restart the threads")


            Catch ex As Exception
                MessageBox.Show(ex.ToString & vbNewLine & ex.StackTrace)
            Finally
                ' Runs even after an exception in the apply loop: it resets the flags and the
                ' viewed unit, ends the progress bar, unlocks the UI and closes the dialog with
                ' DialogResult.OK.
                CoupledParamSuiteMessageIgnore = True
                CoupledParamMessageIgnoreCopletely = False
                objAPI.UnitNum = m_iUnitView
                For iUnitNum = 0 To m_iNumOfAvailableUnits
                    Utilities.Trace(iUnitNum, True, "GUI: frmTestAssistant.Click: Done.", Utilities.TraceLevels.Medium)
                Next

                finishProgressBar()

                UILock = False
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End Try
        Catch ex As Exception
            ' Catches errors from the checking and saving stages, which run outside the inner Try.
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every exit path, including the early Exit Sub calls, so the button never
            ' stays disabled.
            cmdOK.Enabled = True
        End Try
    End Sub
#End Region

#Region "opt's"
    ''' <summary>
    ''' CheckedChanged fires both for the button losing its check and for the one gaining it, so
    ''' optSelect runs only for the newly checked one.
    ''' </summary>
    Private Sub optBand_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBandU4.CheckedChanged, optBandU3.CheckedChanged, optBandU2.CheckedChanged, optBandU1.CheckedChanged
        Dim iUnitNum As Integer
        Try
            Dim sName As String = CType(sender, Control).Name
            iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return
        End Try
        If m_optBandU(iUnitNum).Checked Then
            optSelect(iUnitNum)
        End If
    End Sub

    Private Sub optFreq_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFreqU4.CheckedChanged, optFreqU3.CheckedChanged, optFreqU2.CheckedChanged, optFreqU1.CheckedChanged
        Dim iUnitNum As Integer
        Try
            Dim sName As String = CType(sender, Control).Name
            iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return
        End Try
        If m_optFreqU(iUnitNum).Checked Then
            optSelect(iUnitNum)
        End If
    End Sub

#End Region

#Region "TreeView"
    ''' <summary>
    ''' Only nodes with a NodeInfo Tag fill in the description and selected-profile label; any other
    ''' node clears them.
    ''' </summary>
    Private Sub TreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewU4.AfterSelect, TreeViewU3.AfterSelect, TreeViewU2.AfterSelect, TreeViewU1.AfterSelect
        Dim iUnitNum As Integer
        Try
            Dim sName As String = CType(sender, Control).Name
            iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return
        End Try
        If e.Node.Tag Is Nothing Then
            m_txtInfoU(iUnitNum).Text = ""
            m_lblSelProfileU(iUnitNum).Text = ""
        Else
            Dim objNode As NodeInfo = CType(e.Node.Tag, NodeInfo)
            m_txtInfoU(iUnitNum).Text = objNode.Description
            m_lblSelProfileU(iUnitNum).Text = e.Node.Text
        End If
    End Sub

    Private Sub optDontUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDontUseU4.CheckedChanged, optDontUseU3.CheckedChanged, optDontUseU2.CheckedChanged, optDontUseU1.CheckedChanged
        Dim iUnitNum As Integer
        Dim sName As String
        Try
            sName = CType(sender, Control).Name
            ' "eU" is searched for instead of "U" because the capital U of "Use" in "optDontUseU1"
            ' comes first; "eU" plus 2 lands on the digit, so "optDontUseU1" gives index 0.
            iUnitNum = CType(sName.Substring(sName.IndexOf("eU") + 2, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return
        End Try

        ' Select Case True runs the first case whose option is checked. When the event is for the
        ' option being unchecked and neither is checked, nothing changes. m_ConfigUsingThisProfile
        ' decides whether cmdOK_Click recalls a profile for this unit.
        Select Case True
            Case m_optDontUseU(iUnitNum).Checked
                m_TreeViewU(iUnitNum).Enabled = False
                m_TreeViewU(iUnitNum).BackColor = System.Drawing.SystemColors.Control
                m_txtInfoU(iUnitNum).Enabled = False
                m_lblSelProfileLabelU(iUnitNum).Enabled = False
                m_lblSelProfileU(iUnitNum).Enabled = False
                m_ConfigUsingThisProfile(iUnitNum) = False
            Case m_optUseU(iUnitNum).Checked
                m_TreeViewU(iUnitNum).Enabled = True
                m_TreeViewU(iUnitNum).BackColor = System.Drawing.SystemColors.Window
                m_txtInfoU(iUnitNum).Enabled = True
                m_lblSelProfileLabelU(iUnitNum).Enabled = True
                m_lblSelProfileU(iUnitNum).Enabled = True
                m_ConfigUsingThisProfile(iUnitNum) = True
        End Select
    End Sub
#End Region

#Region "Textbox"

    ''' <summary>
    ''' Checks the unit's channel number or carrier frequency box and returns the result. Any other
    ''' sender matches no case, so the function returns its default False. A failed check puts back
    ''' tmpTxt, the text saved when the box got focus.
    ''' </summary>
    Private Function ValidateTextbox(ByVal sender As Object, ByVal iUnitNum As Integer) As Boolean
        'Returns true if update was successful
        Dim objCurrTxtBox As TextBox
        objCurrTxtBox = CType(sender, TextBox)

        Select Case True
            Case objCurrTxtBox Is m_txtChanNumU(iUnitNum)
                ' "Unknown" is accepted as it is. Other text must pass CheckChanRange; if it does,
                ' both channels get that number. RefreshForm runs on both paths.
                If objCurrTxtBox.Text <> "Unknown" Then
                    ValidateTextbox = CheckChanRange(objCurrTxtBox.Text, True, iUnitNum)
                    If ValidateTextbox = False Then
                        m_txtChanNumU(iUnitNum).Text = tmpTxt
                    Else
                        m_objTestManager(iUnitNum).ChanNumber(0) = CInt(objCurrTxtBox.Text)
                        m_objTestManager(iUnitNum).ChanNumber(1) = CInt(objCurrTxtBox.Text)
                    End If
                Else
                    ValidateTextbox = True
                End If
                RefreshForm(iUnitNum)
            Case objCurrTxtBox Is m_txtCarrierFreqU(iUnitNum)
                ' Non-numeric text other than "Unknown" is refused at once; everything else is
                ' passed to CheckFreqRange.
                If Not IsNumeric(m_txtCarrierFreqU(iUnitNum).Text) AndAlso m_txtCarrierFreqU(iUnitNum).Text <> "Unknown" Then
                    MessageBox.Show("Please enter a numeric value.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ValidateTextbox = False
                Else
                    ValidateTextbox = CheckFreqRange(objCurrTxtBox.Text, True, iUnitNum)
                End If
                If ValidateTextbox = False Then
                    m_txtCarrierFreqU(iUnitNum).Text = tmpTxt
                Else
                    Try
                        m_objTestManager(iUnitNum).CarrierFreq(0) = CDbl(objCurrTxtBox.Text)
                        m_objTestManager(iUnitNum).CarrierFreq(1) = CDbl(objCurrTxtBox.Text)
                    Catch
                        MsgBox("Converstion to double failed")
                    End Try

                    ' m_bSetEnable is False while the band class and channel controls are changed
                    ' by code, so their commit handler ignores the change. They are reset to
                    ' "Unknown" only when the value changed in number: "1900" to "1900.0" gives
                    ' equal CDbl values, so nothing is reset.
                    m_bSetEnable = False
                    If Not (IsNumeric(tmpTxt) AndAlso IsNumeric(objCurrTxtBox.Text) AndAlso CDbl(tmpTxt) = CDbl(objCurrTxtBox.Text)) Then
                        ' The placeholder is inserted only when index 0 is not already "Unknown",
                        ' so it is never added twice.
                        If CStr(m_cmbBCU(iUnitNum).Items(0)) <> "Unknown" Then
                            m_cmbBCU(iUnitNum).Items.Insert(0, "Unknown")
                            m_cmbBCU(iUnitNum).SelectedIndex = 0
                        End If
                        ' The channel is shown either in the text box or in the combo, whichever
                        ' is visible. The combo gets the placeholder once, and it is then
                        ' selected.
                        If m_txtChanNumU(iUnitNum).Visible = True Then
                            m_txtChanNumU(iUnitNum).Text = "Unknown"
                        Else
                            If Not m_cmbChanNumU(iUnitNum).Items.Contains("Unknown") Then
                                m_cmbChanNumU(iUnitNum).Items.Insert(0, "Unknown")
                            End If
                            m_cmbChanNumU(iUnitNum).SelectedIndex = 0
                        End If
                    End If
                    m_bSetEnable = True

                End If
        End Select

    End Function

    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChanNumU4.Enter, txtCarrierFreqU4.Enter, txtChanNumU3.Enter, txtCarrierFreqU3.Enter, txtChanNumU2.Enter, txtCarrierFreqU2.Enter, txtChanNumU1.Enter, txtCarrierFreqU1.Enter
        ' The saved text is used to restore a failed edit and to tell in Leave whether anything
        ' changed. Resetting the mouse flag lets the first click after focus select all as well.
        Me.tmpTxt = CType(sender, TextBox).Text
        Me.m_CurrTextbox = CType(sender, TextBox)
        CType(sender, TextBox).SelectAll()
        tmpTxtInitMouseDown = False
    End Sub

    ''' <summary>
    ''' Filters keys: digits, one decimal mark in a frequency box, Enter to validate, Backspace, and
    ''' Escape. Setting e.Handled drops every other key.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChanNumU4.KeyPress, txtCarrierFreqU4.KeyPress, txtChanNumU3.KeyPress, txtCarrierFreqU3.KeyPress, txtChanNumU2.KeyPress, txtCarrierFreqU2.KeyPress, txtChanNumU1.KeyPress, txtCarrierFreqU1.KeyPress
        Dim iUnitNum As Integer
        Dim strOrgText As String
        Dim keyAscii As Integer
        Try
            Dim sName As String = CType(sender, Control).Name
            iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        keyAscii = Asc(e.KeyChar)
        Select Case keyAscii
            Case 48 To 57
            Case Asc(DecimalChar)
                ' Channel numbers are whole numbers, so the decimal mark is refused there. A
                ' frequency box refuses a second "." if one is already present.
                If sender Is m_txtChanNumU(iUnitNum) Then
                    e.Handled = True
                ElseIf m_txtCarrierFreqU(iUnitNum).Text.IndexOf(".") <> -1 Then
                    e.Handled = True
                End If
            ' After validation, OK runs only when the text is unchanged. If "99999" fails its
            ' check and is restored to a saved "1900", the texts differ, so the user sees the
            ' restored value and OK does not run.
            Case 13 'Enter
                strOrgText = CType(sender, TextBox).Text
                ValidateTextbox(sender, iUnitNum)
                CType(sender, TextBox).SelectAll()
                e.Handled = True

                If strOrgText = CType(sender, TextBox).Text Then
                    If cmdOK.Enabled Then
                        cmdOK_Click(cmdOK, New System.EventArgs())
                    End If
                End If
            ' Backspace passes through. Escape only selects all and is not marked handled.
            Case 8
            Case 27
                CType(sender, TextBox).SelectAll()
            Case Else
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Validates only when the text differs from the value saved on Enter, then clears the current
    ''' box and the mouse flag.
    ''' </summary>
    Private Sub txtChanNum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChanNumU4.Leave, txtCarrierFreqU4.Leave, txtChanNumU3.Leave, txtCarrierFreqU3.Leave, txtChanNumU2.Leave, txtCarrierFreqU2.Leave, txtChanNumU1.Leave, txtCarrierFreqU1.Leave
        Dim iUnitNum As Integer
        Try
            Dim sName As String = CType(sender, Control).Name
            iUnitNum = CType(sName.Substring(sName.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        If tmpTxt <> CType(sender, TextBox).Text Then
            ValidateTextbox(sender, iUnitNum)
        End If
        m_CurrTextbox = Nothing
        tmpTxtInitMouseDown = False
    End Sub

    ''' <summary>
    ''' Only the first click after focus selects all; later clicks place the caret as usual.
    ''' </summary>
    Private Sub TextBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtChanNumU4.MouseDown, txtCarrierFreqU4.MouseDown, txtChanNumU3.MouseDown, txtCarrierFreqU3.MouseDown, txtChanNumU2.MouseDown, txtCarrierFreqU2.MouseDown, txtChanNumU1.MouseDown, txtCarrierFreqU1.MouseDown
        If tmpTxtInitMouseDown = False Then
            CType(sender, TextBox).SelectAll()
            tmpTxtInitMouseDown = True
        End If
    End Sub
#End Region

#Region "All Form Controls"
    'This event is created for those controls where pressing the enter key has the same
    'effect as clicking on the OK Button.  It is an option select with key press event
    Private Sub rbn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles optBandU1.KeyPress, optBandU2.KeyPress, optBandU3.KeyPress, optBandU4.KeyPress, optFreqU1.KeyPress, optFreqU2.KeyPress, optFreqU3.KeyPress, optFreqU4.KeyPress, optUseU1.KeyPress, optUseU2.KeyPress, optUseU3.KeyPress, optUseU4.KeyPress, optDontUseU1.KeyPress, optDontUseU2.KeyPress, optDontUseU3.KeyPress, optDontUseU4.KeyPress
        ' Enter on any of these option buttons acts like OK, if OK is enabled.
        Select Case Asc(e.KeyChar)
            Case 13
                If cmdOK.Enabled Then
                    cmdOK_Click(cmdOK, New System.EventArgs())
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' cmb_DropDown clears m_dropDownFlag, so the Enter that closes an open list does not trigger
    ''' OK. Every key press then sets the flag, so the next Enter does.
    ''' </summary>
    Private Sub cmb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbUUTU1.KeyPress, cmbTechnologyU1.KeyPress, cmbTechnologyU2.KeyPress, cmbUUTU2.KeyPress, cmbTechnologyU3.KeyPress, cmbUUTU3.KeyPress, cmbTechnologyU4.KeyPress, cmbUUTU4.KeyPress, cmbBCU1.KeyPress, cmbChanNumU1.KeyPress, cmbBCU2.KeyPress, cmbChanNumU2.KeyPress, cmbBCU3.KeyPress, cmbChanNumU3.KeyPress, cmbBCU4.KeyPress, cmbChanNumU4.KeyPress
        If m_dropDownFlag AndAlso Asc(e.KeyChar) = 13 Then
            'enter key will perform the same as clicking on the OK button
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New System.EventArgs())
            End If
        End If
        m_dropDownFlag = True
    End Sub
    Private Sub cmb_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUUTU1.DropDown, cmbTechnologyU1.DropDown, cmbTechnologyU2.DropDown, cmbUUTU2.DropDown, cmbTechnologyU3.DropDown, cmbUUTU3.DropDown, cmbTechnologyU4.DropDown, cmbUUTU4.DropDown, cmbBCU1.DropDown, cmbChanNumU1.DropDown, cmbBCU2.DropDown, cmbChanNumU2.DropDown, cmbBCU3.DropDown, cmbChanNumU3.DropDown, cmbBCU4.DropDown, cmbChanNumU4.DropDown
        m_dropDownFlag = False
    End Sub

#End Region

    ''' <summary>
    ''' The labels are sized and placed before they are brought to the front or sent back.
    ''' </summary>
    Private Sub setTabs()
        ResizeFakeTabLable()
        showFakeTabLable()
    End Sub
    ''' <summary>
    ''' Sizes each cover label to one tab header and sets it over header 2, 3 or 4, assuming
    ''' equal-width headers. With ItemSize.Width 80, the unit 3 label sits 80 * 2 + 2 = 162 pixels
    ''' right of the tab control's left edge, and 2 pixels down.
    ''' </summary>
    Private Sub ResizeFakeTabLable()
        Dim iDx As Integer = Me.TabcUnits.ItemSize.Width
        Dim iDy As Integer = Me.TabcUnits.ItemSize.Height
        Me.lblDisableUnit2.Width = iDx
        Me.lblDisableUnit3.Width = iDx
        Me.lblDisableUnit4.Width = iDx

        Me.lblDisableUnit2.Height = iDy
        Me.lblDisableUnit3.Height = iDy
        Me.lblDisableUnit4.Height = iDy

        Me.lblDisableUnit2.Location = Me.TabcUnits.Location
        Me.lblDisableUnit2.Top = lblDisableUnit2.Top + 2
        Me.lblDisableUnit2.Left = lblDisableUnit2.Left + iDx + 2

        Me.lblDisableUnit3.Location = Me.TabcUnits.Location
        Me.lblDisableUnit3.Top = lblDisableUnit3.Top + 2
        Me.lblDisableUnit3.Left = lblDisableUnit3.Left + iDx * 2 + 2

        Me.lblDisableUnit4.Location = Me.TabcUnits.Location
        Me.lblDisableUnit4.Top = lblDisableUnit4.Top + 2
        Me.lblDisableUnit4.Left = lblDisableUnit4.Left + iDx * 3 + 2
    End Sub
    ''' <summary>
    ''' Labels in front cover the headers of tabs beyond MainMod.NumberOfUnits, and those tabs are
    ''' disabled. With 4 units the Enabled states are left alone, and any other count changes
    ''' nothing. Each tab is then selected once before the view goes back to m_iUnitView.
    ''' </summary>
    Private Sub showFakeTabLable()
        If MainMod.NumberOfUnits = 1 Then
            TabU2.Enabled = False
            TabU3.Enabled = False
            TabU4.Enabled = False
            Me.lblDisableUnit2.BringToFront()
            Me.lblDisableUnit3.BringToFront()
            Me.lblDisableUnit4.BringToFront()
        ElseIf MainMod.NumberOfUnits = 2 Then
            TabU2.Enabled = True
            TabU3.Enabled = False
            TabU4.Enabled = False
            Me.lblDisableUnit2.SendToBack()
            Me.lblDisableUnit3.BringToFront()
            Me.lblDisableUnit4.BringToFront()
        ElseIf MainMod.NumberOfUnits = 3 Then
            TabU2.Enabled = True
            TabU3.Enabled = True
            TabU4.Enabled = False
            Me.lblDisableUnit2.SendToBack()
            Me.lblDisableUnit3.SendToBack()
            Me.lblDisableUnit4.BringToFront()
        ElseIf MainMod.NumberOfUnits = 4 Then
            Me.lblDisableUnit2.SendToBack()
            Me.lblDisableUnit3.SendToBack()
            Me.lblDisableUnit4.SendToBack()
        End If
        For i As Integer = 0 To 3
            Me.TabcUnits.SelectedIndex = i
        Next
        Me.TabcUnits.SelectedIndex = Me.m_iUnitView
    End Sub
#Region "Variables"

    'Unit indexed arrays of user entries

#End Region
End Class
