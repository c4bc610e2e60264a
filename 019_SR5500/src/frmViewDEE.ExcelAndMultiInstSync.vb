' Adds Excel launching, debug helpers and the multi-instance sync settings to the DEE viewer form.
' LaunchExcel creates a workbook from the DEE template, asks for the template folder when the file
' is missing, re-enables the open buttons through UpdateOpenBtn and can run an import macro on one
' unit's SSX file. UpdateOpenBtn moves button updates onto the UI thread and keeps the last sync
' button for later background calls, while OpenBtnXUpdateY applies them per unit. The sync panel
' appears only when a fixed text is typed, and its controls and the MainMod flags copy each other
' both ways: handlers write the flags and setMultiInsSync reads them back.
Imports JalveVex.Windows.Forms.Magnetic

Partial Public Class frmViewDEE
    Inherits System.Windows.Forms.Form

    Private Sub LaunchExcel()

        Dim xlApp As Excel.Application      'Launch a new Excel file (with template)
        Dim objWorkBk As Excel.Workbook     '
        Dim objWorkSheet As Excel.Worksheet '

        Try
            xlApp = New Excel.ApplicationClass

            ' Each pass retries Workbooks.Add. Only a "could not be found" error leads to the
            ' browse prompt; any other error is reported and ends the launch with the buttons
            ' enabled again.
            While True 'The Excel Macro (Beep_Macro) may change this excel file name (when user press on 'Create New DEE' button

                Try
                    ' The template file name is fixed, so a browsed file only changes the folder.
                    ' If the user picks C:\x\other.xls, the next pass still opens
                    ' C:\x\dee_template.xls.
                    objWorkBk = xlApp.Workbooks.Add(MainMod.PathToDEETemplate & "\dee_template.xls")
                    Exit While
                Catch ex As System.Exception
                    If ex.Message.IndexOf("could not be found") <> -1 Then
                        If MsgBox("The DEE Template file could not be found.  Would you like to browse for this file?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            OpenFileDialog1.DefaultExt = "xls"
                            OpenFileDialog1.Filter = "XLS File|*.xls|All Files|*.*"
                            OpenFileDialog1.FileName = "dee_tmplate.xls"
                            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                                ' Only the directory of the chosen file is kept, and the loop then
                                ' retries Workbooks.Add with it.
                                MainMod.PathToDEETemplate = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
                            Else
                                ' If the user cancels the dialog, Excel is closed and the method
                                ' returns without re-enabling the open buttons.
                                xlApp.Quit()
                                Exit Sub
                            End If
                        Else
                            MsgBox("The following error occurred while trying to launch the DEE Template file in Excel: " & ex.Message)
                            xlApp.Quit()
                            Exit Sub
                        End If
                    Else
                        ' This branch differs from the two above: it also re-enables the open
                        ' buttons before returning.
                        MsgBox("The following error occurred while trying to launch the DEE Template file in Excel: " & ex.Message)
                        xlApp.Quit()
                        UpdateOpenBtn(cmdNew, True)
                        UpdateOpenBtn(Nothing, True)
                        Exit Sub
                    End If
                End Try
            End While

            ' These calls are reached only after a successful Workbooks.Add. The Nothing argument
            ' lets UpdateOpenBtn use the sync button it stored earlier.
            UpdateOpenBtn(cmdNew, True)             'Enable the 'Load Table Values' & 'Create New DEE'
            UpdateOpenBtn(Nothing, True)            'Enable the 'Load SSX File' button

            objWorkSheet = objWorkBk.Worksheets.Item(1)


            xlApp.Visible = True

            If m_bLaunchExcelWithSSXFile = True Then
                Try
                    ' Passes the file label of unit m_iOpenFileOfUnit to the workbook's
                    ' Import_State_File macro. If the macro fails, Excel stays open and visible.
                    xlApp.Run("Import_State_File", m_lblFileU(m_iOpenFileOfUnit).Text)
                Catch ex As System.Exception
                    MsgBox("The following error occurred while trying to import the SSX file: " & ex.Message)
                    Exit Sub
                End Try
            End If
        Catch e As System.Exception
            Dim u As Integer
            ' Writes the same failure trace once for each unit index from 0 through
            ' m_iNumOfAvailableUnits.
            For u = 0 To m_iNumOfAvailableUnits
                Utilities.Trace(u, True, "GUI: frmViewDEE.LaunchExcel: an error occurred in the LaunchExcelThread: " & e.ToString, Utilities.TraceLevels.Medium)
            Next
        End Try
    End Sub

    Private Sub cmdDebugUnlockViews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebugUnlockViews.Click

        ' The button caption holds the lock state, so each click switches it and sets all four
        ' main-form view buttons to match.
        If cmdDebugUnlockViews.Text = "Unlock Views" Then
            cmdDebugUnlockViews.Text = "Lock Views"
            MainMod.MainForm.cmdTableView.Enabled = True
            MainMod.MainForm.cmdPlayerView.Enabled = True
            MainMod.MainForm.cmdInterferenceEditor.Enabled = True
            MainMod.MainForm.cmdDEE.Enabled = True
        Else
            cmdDebugUnlockViews.Text = "Unlock Views"
            MainMod.MainForm.cmdTableView.Enabled = False
            MainMod.MainForm.cmdPlayerView.Enabled = False
            MainMod.MainForm.cmdInterferenceEditor.Enabled = False
            MainMod.MainForm.cmdDEE.Enabled = False
        End If
    End Sub

    Private Sub cmdDebugInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebugInfo.Click
        Dim sDebugInfo As String

        Dim i As Integer
        For i = 0 To m_iNumOfAvailableUnits
            ' Builds one block of text per unit. An unassigned String counts as empty when
            ' concatenated in VB, so the first append starts cleanly.
            sDebugInfo = sDebugInfo & "DEEPlayMode=" & m_HardwareManager.Fader.Unit(i).DEE.DEEPlayMode.ToString & vbCrLf
            sDebugInfo = sDebugInfo & "IsDEEInPlayOnceMode=" & IsDEEInPlayOnceMode.ToString & vbCrLf
            sDebugInfo = sDebugInfo & "NumDEEStates=" & NumDEEStates.ToString
        Next
        MsgBox(sDebugInfo)
    End Sub

    Private Sub InitArrays()

        ' ReDim gives an upper bound of m_ArrayDim, and the fixed assignments below reach index 3,
        ' so m_ArrayDim must be at least 3.
        ReDim m_cmdBrowseU(m_ArrayDim)      'array Browse controls on form pnlControls
        ReDim m_lblU(m_ArrayDim)            'array labels (U1...U4)
        ReDim m_lblFileU(m_ArrayDim)        'array labels (File name)
        ReDim m_cmdOpenU(m_ArrayDim)        'array Open (.SSX) controls on form pnlControls

        m_cmdBrowseU(0) = cmdBrowseU1
        m_lblU(0) = lblU1
        m_lblFileU(0) = lblFileU1
        m_cmdOpenU(0) = cmdOpenU1

        m_cmdBrowseU(1) = cmdBrowseU2
        m_lblU(1) = lblU2
        m_lblFileU(1) = lblFileU2
        m_cmdOpenU(1) = cmdOpenU2

        m_cmdBrowseU(2) = cmdBrowseU3
        m_lblU(2) = lblU3
        m_lblFileU(2) = lblFileU3
        m_cmdOpenU(2) = cmdOpenU3

        m_cmdBrowseU(3) = cmdBrowseU4
        m_lblU(3) = lblU4
        m_lblFileU(3) = lblFileU4
        m_cmdOpenU(3) = cmdOpenU4

    End Sub


    Private Sub lblOf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOf.Click
        ' Shows the hidden text box that unlocks the sync panel, only in debug mode.
        If MainMod.DebugActive = True Then
            Me.txtbPritatroPass.Visible = True
        End If
    End Sub

    Private Sub btnSetU1Secondery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    Private Sub TestKitComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbcDebugUnitNum.SelectedIndexChanged

    End Sub

#Region "Multi instance DEE in Sync"
    Private Sub UpdateOpenBtn(ByVal btnX As Shape3DButton, ByVal bBtnEnable As Boolean)

        'When the user presses on 'Create new DEE','Load Table Values' or 'Load SSX File' button the open Shape that updates in Sync.
        Static cmdOpenSync As Shape3DButton

        ' If called from a worker thread, the update is queued with BeginInvoke and does not wait.
        ' Otherwise the delegate runs at once.
        If Me.InvokeRequired() Then 'this check is applicable since the delegation method comes from another thread

            If btnX Is cmdNew Then
                BeginInvoke(m_UpdateOpenBtnDelegate, New Object() {btnX, bBtnEnable})
            ElseIf Not cmdOpenSync Is Nothing Then  'Open File of units in Sync mode.
                BeginInvoke(m_UpdateOpenBtnDelegate, New Object() {cmdOpenSync, bBtnEnable})
                cmdOpenSync = Nothing
            End If

        Else

            If btnX Is cmdNew Then
                m_UpdateOpenBtnDelegate.Invoke(btnX, bBtnEnable)
            Else    'Open File of units in Sync mode.
                ' The value is stored even when it is Nothing, which disables later background
                ' sync updates until another button is stored.
                cmdOpenSync = btnX
                m_UpdateOpenBtnDelegate.Invoke(cmdOpenSync, bBtnEnable)
            End If

        End If

    End Sub


    Private Sub OpenBtnXUpdateY(ByVal btnOpen As Shape3DButton, ByVal bBtnEnable As Boolean)
        Dim u As Integer

        If btnOpen Is cmdNew Then
            btnOpen.Enabled = bBtnEnable
        Else
            For u = 0 To m_iNumOfAvailableUnits
                ' A unit with an empty SSXFile always gets a disabled Open button. For example,
                ' with bBtnEnable True, unit 0 with no file stays disabled and unit 1 with a file
                ' is enabled.
                If m_HardwareManager.Fader.Unit(u).DEE.SSXFile = "" Then
                    m_cmdOpenU(u).Enabled = False
                Else
                    m_cmdOpenU(u).Enabled = bBtnEnable
                End If
            Next
        End If

    End Sub

    Private Sub txtbPritatroPass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbPritatroPass.TextChanged
        'Unlock

        If Me.txtbPritatroPass.Text = "MultiInstSyncAct" Then
            Me.pnlMultiInsSync.Visible = True
            ' Here the panel is still shown with one unit, with a warning. setMultiInsSync instead
            ' hides it when there is only one unit.
            If MainMod.NumberOfUnits = 1 Then
                MessageBox.Show("DEE for multi instance of GUI in sync mode with single unit setup is not valid." & vbNewLine & _
                                                 "This is available only for debug purposes.")
            End If

        Else
            Me.pnlMultiInsSync.Visible = False
        End If


        MainMod.PasswordMultiInsSync = Me.txtbPritatroPass.Text

    End Sub
    Private Sub chkbMultiInsSync_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbMultiInsSync.CheckedChanged
        MainMod.MultiInsSyncEnable = chkbMultiInsSync.Checked

        rbtPrimeMultiInsSync.Enabled = chkbMultiInsSync.Checked
        rbtSecMultiInsSync.Enabled = chkbMultiInsSync.Checked
        If rbtSecMultiInsSync.Enabled Then
            ' The last-group option is available only when sync is on and the secondary role is
            ' selected.
            chbLastGroup.Enabled = rbtSecMultiInsSync.Checked

        Else
            chbLastGroup.Enabled = False
        End If

    End Sub
    Private Sub setMultiInsSync()

        If MainMod.PasswordMultiInsSync = "MultiInstSyncAct" Then
            If MainMod.NumberOfUnits > 1 Then
                pnlMultiInsSync.Visible = True
            Else
                pnlMultiInsSync.Visible = False
            End If
        Else
            pnlMultiInsSync.Visible = False
        End If

        ' Setting Checked raises the CheckedChanged handlers, which write the same values back to
        ' MainMod. The Enabled logic runs here, and the radio handler re-evaluates chbLastGroup
        ' after the roles are restored.
        chkbMultiInsSync.Checked = MainMod.MultiInsSyncEnable
        rbtPrimeMultiInsSync.Enabled = chkbMultiInsSync.Checked
        rbtSecMultiInsSync.Enabled = chkbMultiInsSync.Checked
        If rbtSecMultiInsSync.Enabled() Then
            chbLastGroup.Enabled = rbtSecMultiInsSync.Checked

        Else
            chbLastGroup.Enabled = False
        End If


        ' Each assignment raises rbtMultiInsSync_CheckedChanged, so MainMod.isMultiInsSyncPrimary
        ' is rewritten from rbtPrimeMultiInsSync after each line.
        rbtPrimeMultiInsSync.Checked = MainMod.isMultiInsSyncPrimary
        rbtSecMultiInsSync.Checked = Not MainMod.isMultiInsSyncPrimary
        chbLastGroup.Checked = MainMod.isMultiInsSyncLastGroup

    End Sub
    Private Sub rbtMultiInsSync_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtPrimeMultiInsSync.CheckedChanged, rbtSecMultiInsSync.CheckedChanged
        ' Both radio buttons share this handler, so the primary flag always follows
        ' rbtPrimeMultiInsSync whichever button raised the event.
        MainMod.isMultiInsSyncPrimary = rbtPrimeMultiInsSync.Checked
        If rbtSecMultiInsSync.Checked AndAlso chkbMultiInsSync.Checked Then
            chbLastGroup.Enabled = True

        Else
            chbLastGroup.Enabled = False
        End If
    End Sub
    Private Sub chbLastGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbLastGroup.CheckedChanged
        MainMod.isMultiInsSyncLastGroup = chbLastGroup.Checked
    End Sub

#End Region


    Public Enum DEEAnimationStates
        None
        Stopped
        Paused
        Playing
    End Enum

    '========================================================================
    Private Enum ImageIndex3         'for  DEE open buttons look
        ''' <summary>
        ''' Members take the implicit values 0 to 3, so reordering them changes which index each
        ''' name gives.
        ''' </summary>
        PlayOnce
        LoopBack
        PlayOnceDisabled
        LoopBackDisabled
    End Enum

End Class
