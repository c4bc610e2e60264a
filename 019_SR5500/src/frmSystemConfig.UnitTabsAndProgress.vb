Option Strict Off
Option Explicit On

Partial Public Class frmSystemConfig
	Inherits System.Windows.Forms.Form

	'Used to check if InitializeComponent has been completed


    ''' <summary>
    ''' When the tab of the last configured unit is selected, narrows the next unit's disabled label
    ''' by 2 and moves it right by 2.
    ''' </summary>
    Private Sub adjustTabLable()

        ' Tab events can fire while the designer code is still building controls, so nothing runs
        ' until the flag is set.
        If m_bInitializeComponentIsComplete Then

            Me.ResizeFakeTabLable()

            ' The unit count is read from the combo text, so non-numeric text throws here. With 2
            ' units, tab index 1 matches and lblDisableUnit3 is adjusted.
            If Me.tabcUnits.SelectedIndex = CInt(cmbNumOfUnits.Text) - 1 Then

                Select Case tabcUnits.SelectedIndex + 1
                    Case 1
                        ' Width and Left change relative to their current values, so each
                        ' qualifying selection shifts the label again unless its size is set anew
                        ' first.
                        lblDisableUnit2.Width = lblDisableUnit2.Width - 2
                        lblDisableUnit2.Left = lblDisableUnit2.Left + 2
                    Case 2
                        lblDisableUnit3.Width = lblDisableUnit3.Width - 2
                        lblDisableUnit3.Left = lblDisableUnit3.Left + 2
                    Case 3
                        lblDisableUnit4.Width = lblDisableUnit4.Width - 2
                        lblDisableUnit4.Left = lblDisableUnit4.Left + 2
                    ' With 4 units there is no disabled label after the last tab.
                    Case Else
                        'Do nothing
                End Select
            End If
        End If

    End Sub
 
    Private Sub TabcUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabcUnits.SelectedIndexChanged
        adjustTabLable()
    End Sub

    ''' <summary>
    ''' One handler serves all four buttons. The unit is found by matching the sender against
    ''' m_btnIPConfigU, so InitArrays must have run.
    ''' </summary>
    Private Sub btnIPConfigU_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnIPConfigU1.Click, btnIPConfigU2.Click, btnIPConfigU3.Click, btnIPConfigU4.Click

        'UPGRADE_WARNING: Event btnIPConfigU.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
        Dim btnSender As System.Windows.Forms.Button = eventSender
        DirectCast(btnSender, Control).Enabled = False

        Dim frm1 As New frmCommunicationSettings

        ' Only Yes applies the address; any other result leaves the unit's address unchanged.
        If frm1.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then

            For i As Integer = 0 To m_btnIPConfigU.Length - 1
                ' Reference match; position i is the unit number minus 1.
                If eventSender Is m_btnIPConfigU(i) Then
                    m_cntIPAddressU(i).IPAddress = frm1.IPAddConfig
                    Exit For
                End If
            Next
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm1.Close()
        frm1.Dispose()
        ' The button stays disabled from the click until the dialog has been closed and disposed.
        DirectCast(btnSender, Control).Enabled = True

    End Sub


    ''' <summary>
    ''' Maps the designer controls into arrays indexed by channel, then unit, so code can loop over
    ''' units.
    ''' </summary>
    Private Sub InitArrays()
        '********************************
        'Function: Initialize UnitsArrays.
        'Parameters: N/A.
        'Returns: N/A.
        '********************************

        'The first index in all the arrays starts from 0.
        'While the first index is related to the number
        'of units, the 2nd index is always the Units number.
        'However the sign numbers are not alway. I mean they
        'always start from 1. For instance the first unit
        'is alway Unit1, while Ch1 is normally unit 0, where
        'the index is 0, and ch2 is index 1

        'We use m_ArrayY for Unit Number index, and m_ArrayX
        'for Sign Number
        ReDim m_sInitialChanConfig(m_ArrayY)

        '**************************************************
        'Initialize fields related to Channel Configuration
        ReDim m_cmbChanConfigU(m_ArrayY)
        ' Array position is the unit number minus 1: index 0 is Unit1.
        m_cmbChanConfigU(0) = cmbChanConfigU1
        m_cmbChanConfigU(1) = cmbChanConfigU2
        m_cmbChanConfigU(2) = cmbChanConfigU3
        m_cmbChanConfigU(3) = cmbChanConfigU4
        '**************************************************

        '**************************************************
        'Initialize fields related to Num of Paths
        ReDim m_lblNumPathsU(m_ArrayY)
        m_lblNumPathsU(0) = lblNumPathsU1
        m_lblNumPathsU(1) = lblNumPathsU2
        m_lblNumPathsU(2) = lblNumPathsU3
        m_lblNumPathsU(3) = lblNumPathsU4
        '**************************************************

        '**************************************************
        'Initialize fields related to Ch Crest factor
        ReDim m_txtbcChxCrestFacUy(m_ArrayX, m_ArrayY)
        ' First index is the channel, second the unit. For example, (1, 2) is Ch2 of Unit3.
        m_txtbcChxCrestFacUy(0, 0) = txtbcCh1CrestFacU1
        m_txtbcChxCrestFacUy(1, 0) = txtbcCh2CrestFacU1
        m_txtbcChxCrestFacUy(0, 1) = txtbcCh1CrestFacU2
        m_txtbcChxCrestFacUy(1, 1) = txtbcCh2CrestFacU2
        m_txtbcChxCrestFacUy(0, 2) = txtbcCh1CrestFacU3
        m_txtbcChxCrestFacUy(1, 2) = txtbcCh2CrestFacU3
        m_txtbcChxCrestFacUy(0, 3) = txtbcCh1CrestFacU4
        m_txtbcChxCrestFacUy(1, 3) = txtbcCh2CrestFacU4
        '*************************************************

        '*************************************************
        'Initialize fields related to Ch Crest factor
        'labels

        ReDim m_lblChxCrestFacUy(1, m_ArrayY)
        m_lblChxCrestFacUy(0, 0) = lblCh1CrestFacU1
        m_lblChxCrestFacUy(1, 0) = lblCh2CrestFacU1
        m_lblChxCrestFacUy(0, 1) = lblCh1CrestFacU2
        m_lblChxCrestFacUy(1, 1) = lblCh2CrestFacU2
        m_lblChxCrestFacUy(0, 2) = lblCh1CrestFacU3
        m_lblChxCrestFacUy(1, 2) = lblCh2CrestFacU3
        m_lblChxCrestFacUy(0, 3) = lblCh1CrestFacU4
        m_lblChxCrestFacUy(1, 3) = lblCh2CrestFacU4

        '*************************************************
        'Initialize fields related to Ch Crest factor
        'units labels

        ReDim m_lblChxCrestFacUnitUy(m_ArrayX, m_ArrayY)
        m_lblChxCrestFacUnitUy(0, 0) = lblCh1CrestFacUnitU1
        m_lblChxCrestFacUnitUy(1, 0) = lblCh2CrestFacUnitU1
        m_lblChxCrestFacUnitUy(0, 1) = lblCh1CrestFacUnitU2
        m_lblChxCrestFacUnitUy(1, 1) = lblCh2CrestFacUnitU2
        m_lblChxCrestFacUnitUy(0, 2) = lblCh1CrestFacUnitU3
        m_lblChxCrestFacUnitUy(1, 2) = lblCh2CrestFacUnitU3
        m_lblChxCrestFacUnitUy(0, 3) = lblCh1CrestFacUnitU4
        m_lblChxCrestFacUnitUy(1, 3) = lblCh2CrestFacUnitU4

        '*************************************************
        'Initialize fields related to IP Addres
        'Operations
        ReDim m_cntIPAddressU(m_ArrayY)
        m_cntIPAddressU(0) = cntIPU1
        m_cntIPAddressU(1) = cntIPU2
        m_cntIPAddressU(2) = cntIPU3
        m_cntIPAddressU(3) = cntIPU4


        '*************************************************
        'Initialize Configure Ip Btn
        ReDim m_btnIPConfigU(m_ArrayY)
        m_btnIPConfigU(0) = btnIPConfigU1
        m_btnIPConfigU(1) = btnIPConfigU2
        m_btnIPConfigU(2) = btnIPConfigU3
        m_btnIPConfigU(3) = btnIPConfigU4

        '**********************************************************
        'Initialize the control arrays
        '**********************************************************
        'Init fields related to base button
        ReDim m_btnIPConfigU(m_ArrayY)
        m_btnIPConfigU(0) = btnIPConfigU1
        m_btnIPConfigU(1) = btnIPConfigU2
        m_btnIPConfigU(2) = btnIPConfigU3
        m_btnIPConfigU(3) = btnIPConfigU4


    End Sub

    '***************************************************************************************************
    Private Sub ProgressBar()
        '********************************
        'Function: Display Progress bar.
        'Parameters: N/A.
        'Returns: N/A.
        '********************************
        m_ProgressBar = New frmProgressBar_Friend(1000, 4 - Me.m_iNumOfUnits)
        ' ShowDialog blocks the calling thread until the progress form closes.
        m_ProgressBar.ShowDialog()
        ' The form is disposed and the shared values are reset whatever the result, so a later
        ' run starts from 0.
        m_ProgressBar.Dispose()
        MainMod.ProgressbarVal = 0
        MainMod.ProgressbarLabel = ""
    End Sub

    Private Sub startProgressBar()
        '********************************
        'Function: Starts Progress bar.
        'Parameters: N/A.
        'Returns: N/A.
        '********************************
        If m_ProgressBarThread.IsAlive = False Then
            m_ProgressBarThread.Start()
            ' Pushes 5 as the first visible step after the thread starts.
            setProgressbarParam(5, "Setup ...")
        End If
    End Sub

    Private ReadOnly m_ProgressParamLock As New Object()
    Private Sub setProgressbarParam(ByVal iVal As Integer, ByVal lbl As String)
        '********************************
        'Function: Setting the value of ProgressBar, the Bar and the Label.
        'Parameters: iVal (Value to update ProgressBar ie. the bar).
        '            Lbl (Value to update the label in the Progress bar).
        'Returns: N/A.
        '********************************
        If (m_ProgressBarThread.ThreadState And System.Threading.ThreadState.Unstarted) <> 0 Then
            m_ProgressBarThread.Start()
            ' The thread was just started, so the nested call finds it started and does not start
            ' it again.
            setProgressbarParam(5, "Setup ...")
        End If

        ' Value and label are written together under a lock.
        SyncLock m_ProgressParamLock
            ' Progress only moves forward. A call below the current value is dropped along with its
            ' label; after 40, a call with 30 changes nothing.
            If MainMod.ProgressbarVal < iVal Then
                MainMod.ProgressbarVal = iVal
                MainMod.ProgressbarLabel = lbl
            End If
        End SyncLock

    End Sub

    Private Sub finishProgressBar()
        '********************************
        'Function:  Finishing the ProgressBar
        'Parameters: N/A.
        'Returns: N/A.
        '********************************

        If m_ProgressBarThread.IsAlive = True Then
            setProgressbarParam(100, "Progress Complete")
            ' Join blocks until the progress thread ends, so this returns only after the progress
            ' form closes.
            m_ProgressBarThread.Join()
            m_ProgressBarThread.Abort()

        End If

    End Sub

    'UPGRADE_WARNING: Event cmbFreqMode.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub cmbFreqMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFreqMode.SelectedIndexChanged

        ' allow debugging without checking number of units
        If m_Debug Then Exit Sub

        ' The unit count is compared as text. With more than one unit only band index 0 is
        ' allowed.
        If (cmbNumOfUnits.Text <> "1") AndAlso (cmbFreqMode.SelectedIndex <> 0) Then
            MessageBox.Show("Upper and Middle band is not supported " + _
            "for Multi-Unit setup.", "Warning", MessageBoxButtons.OK, _
            MessageBoxIcon.Information)
            ' This fires the handler again, but index 0 passes the check, so it does not loop.
            cmbFreqMode.SelectedIndex = 0
        End If

    End Sub

    'UPGRADE_WARNING: Event lblFreqMode.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub lblFreqMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblFreqMode.Click
        m_passNum = m_passNum + 100
        ' Clicks add 1 on lblPCIP, 10 on lblNumOfUnits and 100 here. The prompt shows only when
        ' this click brings the total to exactly 111, for example one click on each of the other
        ' two labels, then this one.
        If m_passNum = 111 Then
            Dim x As DialogResult = MessageBox.Show("Do you want to switch to upper band?", "Swith to upper band", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If x = Windows.Forms.DialogResult.Yes Then
                ' m_Debug must be set first. Changing SelectedIndex fires the band handler at
                ' once, which would otherwise reset to index 0 with more than one unit.
                m_Debug = True
                cmbFreqMode.SelectedIndex = cmbFreqMode.Items.Count - 1
            Else
                ' Declining clears the count, so the clicks must be repeated.
                m_passNum = 0
            End If
        End If
    End Sub

    'UPGRADE_WARNING: Event lblPCIP.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub lblPCIP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPCIP.Click
        m_passNum = m_passNum + 1
    End Sub

    'UPGRADE_WARNING: Event lblNumOfUnits.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub lblNumOfUnits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblNumOfUnits.Click
        m_passNum = m_passNum + 10
    End Sub

    Private Sub tabcUnits_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tabcUnits.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Right Then
            ' Stops Right arrow on the last configured unit's tab. This relies on combo item k
            ' meaning k+1 units, matching the CInt(Text) - 1 test in adjustTabLable.
            If tabcUnits.SelectedIndex = cmbNumOfUnits.SelectedIndex Then
                eventArgs.Handled = True
            End If
        End If
    End Sub


    Private Sub rbtnSysBase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtnCorrCoefSysBase.CheckedChanged
        ' The system-based coefficient panel is editable only in system-based mode.
        pnlSysBaseSorrCoef.Enabled = True
    End Sub

    Private Sub rbtnUnitBase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtnCorrCoefUnitBase.CheckedChanged
        pnlSysBaseSorrCoef.Enabled = False
    End Sub

    Private Sub cmbcSysCorrType_ParamListRequested(ByVal sender As System.Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbcSysCorrMode.ParamListRequested
        ' The list is supplied each time the control asks for it.
        e.List = APIList.CorrChansModeList()
    End Sub
End Class
