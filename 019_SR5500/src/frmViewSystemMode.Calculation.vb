' Keeps a 3-by-4 grid of linked channel-parameter text boxes consistent with each other and with
' the channel interface m_APIInterface. calculationSetup runs when a box changes. It reads the
' grid into a Double array, computes a full parameter set from the edited row with an equation on
' m_CalcChParam, and pushes the output levels and C/N ratios to the interface through
' resultValidation_*. Those functions read the values back and recompute, and resetParam_* then
' maps the result fields onto grid cells. dummyCalculation repeats the read, compute and map steps
' from row 1 without writing to the interface, and SetUILock reseeds the boxes from the interface
' before calling it.
Imports SR5500.clsCalcChParam
Imports System.Runtime.InteropServices
Imports System.DateTimeOffset
Imports System.Math
Imports System.Convert
Imports System.Net.Dns
Imports System.Net.Sockets
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports SR5500.frmViewSystemMode
Imports System.String

Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' iBoxVarChanged is the grid row (1 to 3) whose box was edited and picks which equation runs.
    ''' If the range check on sender fails, nothing is computed, e.WasValid is set False and the
    ''' typed values are written back unchanged.
    ''' </summary>
    Private Sub calculationSetup(ByVal iBoxVarChanged As Integer, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs, ByVal sender As Object)
        'M51002
        Dim i As Integer
        Dim j As Integer
        ' Both arrays are declared (3, 4), so indices run 0 to 3 and 0 to 4; only rows 1 to 3 and
        ' columns 1 to 4 are used.
        Dim bTrueChangeInVar(3, 4) As Boolean
        Dim Temp_txtbChParam(3, 4) As Double

        ' "..." marks a cell with no value. The channel 1 output cell is filled from the interface
        ' (channel index 0) so the equations always get a carrier level, and row 3 column 1 copies
        ' it.
        If txtbChPra1_1.Text = "..." Then
            txtbChPra1_1.Text = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        End If
        If txtbChPra3_1.Text = "..." Then
            txtbChPra3_1.Text = txtbChPra1_1.Text
        End If
        ' Only in dual and Rx diversity mode does column 3 hold a second output level, read from
        ' channel index 1.
        If (m_ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or m_ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)) Then
            If txtbChPra1_3.Text = "..." Then
                txtbChPra1_3.Text = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, -1)
            End If
            If txtbChPra3_3.Text = "..." Then
                txtbChPra3_3.Text = txtbChPra1_3.Text
            End If
        End If
        ' Builds the has-value flags. Empty ("...") cells enter the math as 0 and are shown as
        ' "..." again at the end, whatever the equations return for them. Other text is converted
        ' implicitly to Double.
        For i = 1 To 3
            For j = 1 To 4
                If m_txtbChParam(i, j).Text = "..." Then
                    bTrueChangeInVar(i, j) = False
                    Temp_txtbChParam(i, j) = 0
                Else
                    bTrueChangeInVar(i, j) = True
                    Temp_txtbChParam(i, j) = m_txtbChParam(i, j).Text
                End If
            Next
        Next

        ' One result holder per configuration; only the one matching m_ChConfig is filled below.
        Dim singleChParam As New clsCalcChParam.Single_ChParam
        Dim dual_rx_ChParam As New clsCalcChParam.Dual_Rx_ChParam
        Dim tx_ChParam As New clsCalcChParam.Tx_ChParam

        ' Select Case True runs the first Case whose comparison of m_ChConfig against the
        ' configuration string is True.
        Select Case True
            Case m_ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                '***************calculation begins here*************************
                '1 2 | 3        the array showing the parameters on forms
                '4 5 | 6        1       2       3
                '-----|-----                       |4|
                '7 8 | 9                          |7|
                '********************************************************method 5.1: check if the two blocks are identifical start***************
                singleChParam.IsOutOfRange = RangeCheckSender(sender, m_APIInterface)
                ' Each equation takes the two values of one row. In single mode, row 1 holds C1
                ' and C1/N1, row 2 holds N1 and C1/N1, and row 3 holds C1 and N1, as
                ' resetParam_singleCh maps them.
                If Not singleChParam.IsOutOfRange Then
                    Select Case iBoxVarChanged
                        Case 1
                            ' Row 1: output level and C/N ratio.
                            singleChParam = m_CalcChParam.singleChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), m_APIInterface)
                        Case 2
                            ' Row 2: noise level and C/N ratio.
                            singleChParam = m_CalcChParam.singleChEq2(Temp_txtbChParam(2, 1), Temp_txtbChParam(2, 2), m_APIInterface)
                        Case 3
                            ' Row 3: output level and noise level.
                            singleChParam = m_CalcChParam.singleChEq3(Temp_txtbChParam(3, 1), Temp_txtbChParam(3, 2), m_APIInterface)
                        Case Else
                            MessageBox.Show("Single channel configuration for calculation is not valid")
                    End Select
                    '********************************************************method 5.1: check if the two blocks are identical*****************end

                    '**************************result Validation
                    singleChParam = resultValidation_singleCh(singleChParam.C1, singleChParam.C1_N1, e, sender, singleChParam.IsOutOfRange)

                    'reset the parameters to their original values
                    Temp_txtbChParam = resetParam_singleCh(singleChParam, Temp_txtbChParam)
                Else
                    ' Out of range: Temp_txtbChParam still holds what was read, so the loop below
                    ' redisplays the current entries.
                    e.WasValid = False
                End If
                ' Write-back. Each flagged cell is rounded to two decimals and then formatted with
                ' its own format string; for example, -40.456 becomes -40.46 before formatting.
                For i = 1 To 3
                    For j = 1 To 4
                        If bTrueChangeInVar(i, j) = True Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbSingleChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            ' Dual and Rx diversity share one layout. Columns 1 and 2 belong to channel 1 and
            ' columns 3 and 4 to channel 2: row 1 is C1, C1/N1, C2, C2/N2; row 2 is N1, C1/N1, N2,
            ' C2/N2; row 3 is C1, N1, C2, N2.
            Case m_ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or m_ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                '***************calculation begins here*************************
                '1  2  | 3  4      the array showing the parameters on forms
                '5  6  | 7  8      1       2       3
                '------|------                        |4|
                '9  10 | 11 12                        |8|

                '********************************************************method 5.1: check if the two blocks are identifical start***************
                dual_rx_ChParam.IsOutOfRange = RangeCheckSender(sender, m_APIInterface)
                If Not dual_rx_ChParam.IsOutOfRange Then
                    Select Case iBoxVarChanged
                        Case 1
                            ' Row 1 passes both output levels and both C/N ratios.
                            dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), Temp_txtbChParam(1, 3), Temp_txtbChParam(1, 4), m_APIInterface)
                        Case 2
                            ' The full row 2 equation is used only when both noise cells hold
                            ' values.
                            If bTrueChangeInVar(2, 1) = True And bTrueChangeInVar(2, 3) = True Then
                                dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq2(Temp_txtbChParam(2, 1), Temp_txtbChParam(2, 2), Temp_txtbChParam(2, 3), Temp_txtbChParam(2, 4), m_APIInterface)
                            ElseIf bTrueChangeInVar(2, 1) = True Then
                                ' Only channel 1 noise is set. Its output level is passed as noise
                                ' plus ratio, for example -50 + 10 = -40. Channel 2 output comes
                                ' from row 1 column 3.
                                dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq1(Temp_txtbChParam(2, 1) + Temp_txtbChParam(2, 2), Temp_txtbChParam(2, 2), Temp_txtbChParam(1, 3), Temp_txtbChParam(2, 4), m_APIInterface)
                            ElseIf bTrueChangeInVar(2, 3) = True Then
                                ' The mirror case for channel 2: its output is N2 + C2/N2, and
                                ' channel 1 output is taken from row 1 column 1.
                                dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(2, 2), Temp_txtbChParam(2, 3) + Temp_txtbChParam(2, 4), Temp_txtbChParam(2, 4), m_APIInterface)
                            End If
                        Case 3
                            ' Row 3 passes both output levels and both noise levels.
                            dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq3(Temp_txtbChParam(3, 1), Temp_txtbChParam(3, 2), Temp_txtbChParam(3, 3), Temp_txtbChParam(3, 4), m_APIInterface)
                        Case Else
                            MessageBox.Show("dual channel configuration for calculation is not valid")
                    End Select
                    '********************************************************method 5.1: check if the two blocks are identifical start***************
                    '**************************result Validation
                    dual_rx_ChParam = resultValidation_dual_rx_Ch(dual_rx_ChParam.C1, dual_rx_ChParam.C1_N1, dual_rx_ChParam.C2, dual_rx_ChParam.C2_N2, e, sender, dual_rx_ChParam.IsOutOfRange)

                    'reset the parameters to their original values
                    Temp_txtbChParam = resetParam_dual_rx_Ch(dual_rx_ChParam, Temp_txtbChParam)
                Else
                    ' As in single mode, an out-of-range entry is only redisplayed.
                    e.WasValid = False
                End If
                ' Same write-back as single mode, using the dual-channel format table.
                For i = 1 To 3
                    For j = 1 To 4
                        If (bTrueChangeInVar(i, j)) Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbDualChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            ' Tx diversity layout: row 1 is C, C/N, C1/C2; row 2 is N, C1/N, C2/N; row 3 is C1,
            ' C2, N. resetParam_tx_Ch fills no cell in column 4, so those cells keep the values
            ' read above.
            Case m_ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                '***************calculation begins here*************************
                '1  2  3  | 4      the array showing the parameters on forms
                '5  6  7  | 8      1       2       3
                '---------|-----                    |4|
                '9  10 11 | 12                      |8|

                '********************************************************method 4.1: check if the two blocks are identifical start***************
                tx_ChParam.IsOutOfRange = RangeCheckSender(sender, m_APIInterface)
                If Not tx_ChParam.IsOutOfRange Then
                    Select Case iBoxVarChanged
                        Case 1
                            ' Row 1 passes total output, C/N ratio and channel ratio.
                            tx_ChParam = m_CalcChParam.txChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), Temp_txtbChParam(1, 3), m_APIInterface)
                        Case 2
                            ' Row 2 passes noise level and the two per-channel ratios.
                            tx_ChParam = m_CalcChParam.txChEq2(Temp_txtbChParam(2, 1), Temp_txtbChParam(2, 2), Temp_txtbChParam(2, 3), m_APIInterface)
                        Case 3
                            ' Row 3 passes the two channel levels and the noise level.
                            tx_ChParam = m_CalcChParam.txChEq3(Temp_txtbChParam(3, 1), Temp_txtbChParam(3, 2), Temp_txtbChParam(3, 3), m_APIInterface)
                        Case Else
                            MessageBox.Show("Tx Diversity channel configuration for calculation is not valid")
                    End Select
                    '********************************************************method 4.1: check if the two blocks are identifical start***************
                    '**************************result Validation
                    tx_ChParam = resultValidation_txCh(tx_ChParam.C, tx_ChParam.C_N, tx_ChParam.C1_C2, e, sender, tx_ChParam.IsOutOfRange)

                    'reset the parameters to their original values
                    Temp_txtbChParam = resetParam_tx_Ch(tx_ChParam, Temp_txtbChParam)
                Else
                    ' Out of range: entries are redisplayed as read.
                    e.WasValid = False
                End If
                ' Write-back with the Tx diversity format table.
                For i = 1 To 3
                    For j = 1 To 4
                        If bTrueChangeInVar(i, j) Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbTxChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            ' For an unknown configuration no cell is written, but the enabling calls below still
            ' run.
            Case Else
                MessageBox.Show("Channel configuration for calculation is not valid")
        End Select
        'Enable sth. related to the lately changed settings
        EnablingRelatedAWGN()
        ' Enabling_Rb_Frm(True) runs before OnlyRead, so OnlyRead's setting for the row has the
        ' last word.
        EnablingRelatedBypass()
        Enabling_Rb_Frm(True)
        ' The edited row is passed as both row bounds with columns 1 to 4. dummyCalculation makes
        ' the same call for the row of the checked radio button.
        OnlyRead(iBoxVarChanged, iBoxVarChanged, 1, 4, False)
    End Sub


    '**************************this session deals with the self-generated calculation of changing any of the editbox
    '   value in main form and show the calculated result in main form
    '********************************************************************************************************

    ''' <summary>
    ''' displays the calculated result based on current configuration
    ''' </summary>
    ''' <remarks>to display the calculated result based on current configuration at the beginning of the main form
    '''          this subroutine is called in ctr as well as during channel configuration changes
    ''' </remarks>

    Private Sub dummyCalculation()

        'M51002
        Dim i As Integer
        ' Same grid read as calculationSetup, but non-numeric text is guarded and every box is
        ' first made read-only.
        Dim j As Integer
        Dim bTrueChangeInVar(3, 4) As Boolean
        Dim Temp_txtbChParam(3, 4) As Double
        ' Receives the exception in the Catch below.
        Dim E As Exception

        For i = 1 To 3
            For j = 1 To 4
                ' Every box is made read-only here; the OnlyRead calls at the end are applied to
                ' the selected row afterwards.
                m_txtbChParam(i, j).ReadOnly = True
                If m_txtbChParam(i, j).Text = "..." Then
                    bTrueChangeInVar(i, j) = False
                    Temp_txtbChParam(i, j) = 0
                Else
                    bTrueChangeInVar(i, j) = True
                    Try
                        ' Non-numeric text leaves the value at 0 but keeps the flag True, so the
                        ' cell is later shown as a formatted number, not "...".
                        If IsNumeric(m_txtbChParam(i, j).Text) Then
                            Temp_txtbChParam(i, j) = m_txtbChParam(i, j).Text
                        End If
                    Catch E
                        ' Reports the failing cell's indices along with the exception text.
                        Utilities.MiroriaErrorMessage(m_APIInterface.UnitNum, E.Message & vbCrLf & "i = " & i.ToString & " & j + " & j.ToString, True, E.ToString, "")
                    End Try
                End If
            Next
        Next

        Dim singleChParam As clsCalcChParam.Single_ChParam
        Dim dual_rx_ChParam As clsCalcChParam.Dual_Rx_ChParam, dual_tx_ChParam As clsCalcChParam.Dual_Rx_ChParam
        Dim tx_ChParam As clsCalcChParam.Tx_ChParam
        Dim applicationMode As String

        ' The configuration is read from the interface each time, not taken from m_ChConfig as
        ' calculationSetup does.
        applicationMode = m_APIInterface.Parameter("FaderChanConfig", -1)
        Select Case applicationMode
            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                ' Every configuration recomputes from row 1 only, and nothing is written back to
                ' the interface here.
                singleChParam = m_CalcChParam.singleChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), m_APIInterface)
                Temp_txtbChParam = resetParam_singleCh(singleChParam, Temp_txtbChParam)
                For i = 1 To 3
                    For j = 1 To 4
                        If bTrueChangeInVar(i, j) = True Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbSingleChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            ' Dual mode uses the dual_rx equation and mapping with the dual format table.
            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), Temp_txtbChParam(1, 3), Temp_txtbChParam(1, 4), m_APIInterface)
                Temp_txtbChParam = resetParam_dual_rx_Ch(dual_rx_ChParam, Temp_txtbChParam)
                For i = 1 To 3
                    For j = 1 To 4
                        If bTrueChangeInVar(i, j) Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbDualChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            ' Rx diversity runs the same equation and mapping as dual mode and differs only in
            ' using m_txtbRxChParamFormat.
            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                dual_tx_ChParam = m_CalcChParam.dual_rx_ChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), Temp_txtbChParam(1, 3), Temp_txtbChParam(1, 4), m_APIInterface)
                Temp_txtbChParam = resetParam_dual_rx_Ch(dual_tx_ChParam, Temp_txtbChParam)
                For i = 1 To 3
                    For j = 1 To 4
                        If bTrueChangeInVar(i, j) Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbRxChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            ' Tx diversity recomputes from row 1's C, C/N and C1/C2.
            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                tx_ChParam = m_CalcChParam.txChEq1(Temp_txtbChParam(1, 1), Temp_txtbChParam(1, 2), Temp_txtbChParam(1, 3), m_APIInterface)
                Temp_txtbChParam = resetParam_tx_Ch(tx_ChParam, Temp_txtbChParam)
                For i = 1 To 3
                    For j = 1 To 4
                        If bTrueChangeInVar(i, j) Then
                            m_txtbChParam(i, j).Text = Format(Math.Round(Temp_txtbChParam(i, j), 2), m_txtbTxChParamFormat(i, j))
                        Else
                            m_txtbChParam(i, j).Text = "..."
                        End If
                    Next j
                Next i
            Case Else
                MessageBox.Show("Channel configuration for calculation is not valid")
        End Select
        ' After the radio-button enabling, OnlyRead is applied to the row whose radio button is
        ' checked; if none is checked, it is not called.
        Enabling_Rb_Frm(True)
        If rbnChPra1.Checked Then
            OnlyRead(1, 1, 1, 4, False)
        ElseIf rbnChPra2.Checked Then
            OnlyRead(2, 2, 1, 4, False)
        ElseIf rbnChPra3.Checked Then
            OnlyRead(3, 3, 1, 4, False)
        End If
        'M51002
        EnablingRelatedAWGN()
        EnablingRelatedBypass()
    End Sub

    ''' <summary>
    ''' Pushes the computed values to the interface, then rebuilds the result from what the
    ''' interface reports, so the grid shows the stored values rather than the requested ones.
    ''' </summary>
    Private Function resultValidation_singleCh(ByVal C1 As Double, ByVal C1_N1 As Double, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs, ByVal sender As Object, ByVal IsOutOfRange As Boolean) As clsCalcChParam.Single_ChParam
        Dim singleChParam As clsCalcChParam.Single_ChParam

        m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1) = C1

        ' The C/N ratio is written only when channel 0's interferer is in C-to-N mode.
        If m_APIInterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interference_CtoN) Then
            m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1) = C1_N1
        End If

        ' Lets the main form show the new channel 1 settings before they are read back.
        MainMod.MainForm.refreshCh1SetValues()

        C1 = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        ' Read back even when it was not written above, so the interface's current ratio feeds the
        ' recomputation.
        C1_N1 = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)

        ' Row 1's equation rebuilds every field from the stored output and ratio.
        singleChParam = m_CalcChParam.singleChEq1(C1, C1_N1, m_APIInterface)
        Return singleChParam
    End Function

    ''' <summary>
    ''' Dual-channel version: output levels go to channel indices 0 and 1, and each C/N ratio is
    ''' written only if that channel's interferer is in C-to-N mode.
    ''' </summary>
    Private Function resultValidation_dual_rx_Ch(ByVal C1 As Double, ByVal C1_N1 As Double, ByVal C2 As Double, ByVal C2_N2 As Double, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs, ByVal sender As Object, ByVal IsOutOfRange As Boolean) As clsCalcChParam.Dual_Rx_ChParam
        Dim dual_rx_ChParam As clsCalcChParam.Dual_Rx_ChParam

        m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1) = C1
        m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, -1) = C2

        If m_APIInterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interference_CtoN) Then
            m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1) = C1_N1
        End If
        If m_APIInterface.InterferenceParameter("InterfMode", 1, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interference_CtoN) Then
            m_APIInterface.InterferenceParameter("InterfCNRatio", 1, -1) = C2_N2
        End If

        ' Both channel displays on the main form are refreshed before reading back.
        MainMod.MainForm.refreshCh1SetValues()
        MainMod.MainForm.refreshCh2SetValues()

        C1 = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        C2 = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, -1)
        C1_N1 = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)
        C2_N2 = m_APIInterface.InterferenceParameter("InterfCNRatio", 1, -1)

        ' Recomputed from the four read-back values.
        dual_rx_ChParam = m_CalcChParam.dual_rx_ChEq1(C1, C1_N1, C2, C2_N2, m_APIInterface)

        Return dual_rx_ChParam
    End Function

    ''' <summary>
    ''' Tx diversity version: total output goes to channel index 0, and the channel ratio goes to
    ''' channel index 1's relative power.
    ''' </summary>
    Private Function resultValidation_txCh(ByVal C As Double, ByVal C_N As Double, ByVal C1_C2 As Double, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs, ByVal sender As Object, ByVal IsOutOfRange As Boolean) As clsCalcChParam.Tx_ChParam
        Dim tx_ChParam As clsCalcChParam.Tx_ChParam

        m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1) = C
        m_APIInterface.ChannelParameter("ChanReltPow", 1, -1) = C1_C2

        If m_APIInterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interference_CtoN) Then
            m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1) = C_N
        End If

        ' Only channel 1's display is refreshed here.
        MainMod.MainForm.refreshCh1SetValues()

        C = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        C1_C2 = m_APIInterface.ChannelParameter("ChanReltPow", 1, -1)
        C_N = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)

        ' Recomputed from output, C/N and ratio as stored.
        tx_ChParam = m_CalcChParam.txChEq1(C, C_N, C1_C2, m_APIInterface)
        Return tx_ChParam
    End Function

    ''' <summary>
    ''' The array is a reference type, so the caller's array is filled in place as well as returned.
    ''' Each box also gets a "0.0" format string and its parameter name. Cells in column 3 and above
    ''' are left as passed in.
    ''' </summary>
    Private Function resetParam_singleCh(ByVal singleChParam As clsCalcChParam.Single_ChParam, ByVal Temp_txtbChParam(,) As Double) As Double(,)
        Temp_txtbChParam(1, 1) = singleChParam.C1
        txtbChPra1_1.FormatString = "0.0"
        txtbChPra1_1.ParmName = "Channel 1 Output"
        Temp_txtbChParam(1, 2) = singleChParam.C1_N1
        txtbChPra1_2.FormatString = "0.0"
        txtbChPra1_2.ParmName = "Channel 1 C/N (Ratio)"
        Temp_txtbChParam(2, 1) = singleChParam.N1
        txtbChPra2_1.FormatString = "0.0"
        txtbChPra2_1.ParmName = "Channel 1 Noise Level"
        Temp_txtbChParam(2, 2) = singleChParam.C1_N1
        txtbChPra2_2.FormatString = "0.0"
        txtbChPra2_2.ParmName = "Channel 1 C/N (Ratio)"
        Temp_txtbChParam(3, 1) = singleChParam.C1
        txtbChPra3_1.FormatString = "0.0"
        txtbChPra3_1.ParmName = "Channel 1 Output"
        Temp_txtbChParam(3, 2) = singleChParam.N1
        txtbChPra3_2.FormatString = "0.0"
        txtbChPra3_2.ParmName = "Channel 1 Noise Level"
        Return Temp_txtbChParam
    End Function

    ''' <summary>
    ''' Fills all twelve cells from the dual result, with C1/N1 and C2/N2 appearing in both row 1
    ''' and row 2.
    ''' </summary>
    Private Function resetParam_dual_rx_Ch(ByVal dual_rx_ChParam As clsCalcChParam.Dual_Rx_ChParam, ByVal Temp_txtbChParam(,) As Double) As Double(,)
        Temp_txtbChParam(1, 1) = dual_rx_ChParam.C1
        txtbChPra1_1.FormatString = "0.0"
        txtbChPra1_1.ParmName = "Channel 1 Output"
        Temp_txtbChParam(1, 2) = dual_rx_ChParam.C1_N1
        txtbChPra1_2.FormatString = "0.0"
        txtbChPra1_2.ParmName = "Channel 1 C/N (Ratio)"
        Temp_txtbChParam(1, 3) = dual_rx_ChParam.C2
        txtbChPra1_3.FormatString = "0.0"
        txtbChPra1_3.ParmName = "Channel 2 Output"
        Temp_txtbChParam(1, 4) = dual_rx_ChParam.C2_N2
        txtbChPra1_4.FormatString = "0.0"
        txtbChPra1_4.ParmName = "Channel 2 C/N (Ratio)"
        Temp_txtbChParam(2, 1) = dual_rx_ChParam.N1
        txtbChPra2_1.FormatString = "0.0"
        txtbChPra2_1.ParmName = "Channel 1 Noise Level"
        Temp_txtbChParam(2, 2) = dual_rx_ChParam.C1_N1
        txtbChPra2_2.FormatString = "0.0"
        txtbChPra2_2.ParmName = "Channel 1 C/N (Ratio)"
        Temp_txtbChParam(2, 3) = dual_rx_ChParam.N2
        txtbChPra2_3.FormatString = "0.0"
        txtbChPra2_3.ParmName = "Channel 2 Noise Level"
        Temp_txtbChParam(2, 4) = dual_rx_ChParam.C2_N2
        txtbChPra2_4.FormatString = "0.0"
        txtbChPra2_4.ParmName = "Channel 2 C/N (Ratio)"
        Temp_txtbChParam(3, 1) = dual_rx_ChParam.C1
        txtbChPra3_1.FormatString = "0.0"
        txtbChPra3_1.ParmName = "Channel 1 Output"
        Temp_txtbChParam(3, 2) = dual_rx_ChParam.N1
        txtbChPra3_2.FormatString = "0.0"
        txtbChPra3_2.ParmName = "Channel 1 Noise Level"
        Temp_txtbChParam(3, 3) = dual_rx_ChParam.C2
        txtbChPra3_3.FormatString = "0.0"
        txtbChPra3_3.ParmName = "Channel 2 Output"
        Temp_txtbChParam(3, 4) = dual_rx_ChParam.N2
        txtbChPra3_4.FormatString = "0.0"
        txtbChPra3_4.ParmName = "Channel 2 Noise Level"
        Return Temp_txtbChParam
    End Function

    ''' <summary>
    ''' Tx diversity mapping fills columns 1 to 3; column 4 is left as passed in, and noise appears
    ''' in both row 2 and row 3.
    ''' </summary>
    Private Function resetParam_tx_Ch(ByVal txChParam As clsCalcChParam.Tx_ChParam, ByVal Temp_txtbChParam(,) As Double) As Double(,)
        Temp_txtbChParam(1, 1) = txChParam.C
        txtbChPra1_1.FormatString = "0.0"
        txtbChPra1_1.ParmName = "Total Output (C)"
        Temp_txtbChParam(1, 2) = txChParam.C_N
        txtbChPra1_2.FormatString = "0.0"
        txtbChPra1_2.ParmName = "Channel 1 C/N (Ratio)"
        Temp_txtbChParam(1, 3) = txChParam.C1_C2
        txtbChPra1_3.FormatString = "0.0"
        txtbChPra1_3.ParmName = "Channels Ratio  C1/C2"
        Temp_txtbChParam(2, 1) = txChParam.N
        txtbChPra2_1.FormatString = "0.0"
        txtbChPra2_1.ParmName = "Channel 1 Noise Level"
        Temp_txtbChParam(2, 2) = txChParam.C1_N
        txtbChPra2_2.FormatString = "0.0"
        txtbChPra2_2.ParmName = " C1/N "
        Temp_txtbChParam(2, 3) = txChParam.C2_N
        txtbChPra2_3.FormatString = "0.0"
        txtbChPra2_3.ParmName = " C2/N "
        Temp_txtbChParam(3, 1) = txChParam.C1
        txtbChPra3_1.FormatString = "0.0"
        txtbChPra3_1.ParmName = " C1 "
        Temp_txtbChParam(3, 2) = txChParam.C2
        txtbChPra3_2.FormatString = "0.0"
        txtbChPra3_2.ParmName = " C2 "
        Temp_txtbChParam(3, 3) = txChParam.N
        txtbChPra3_3.FormatString = "0.0"
        txtbChPra3_3.ParmName = "Channel 1 Noise Level"
        Return Temp_txtbChParam
    End Function

    ''' <summary>
    ''' Locks or unlocks the whole form. On unlock, the boxes are reloaded from the interface and
    ''' the grid is recomputed.
    ''' </summary>
    Public Sub SetUILock(ByVal bLocked As Boolean)
        'Enable or disable all user input depending on the Remote API access
        Me.Enabled = Not bLocked

        If (Me.Enabled = True) Then
            'Force update of UI object with data from API
            txtbChPra1_1.Text = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
            txtbChPra1_2.Text = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)
            ' Rows 2 and 3 are seeded with row 1's text only so they count as holding a value;
            ' dummyCalculation then replaces them with computed values.
            txtbChPra2_1.Text = txtbChPra1_1.Text
            txtbChPra2_2.Text = txtbChPra1_1.Text
            txtbChPra3_1.Text = txtbChPra1_1.Text
            txtbChPra3_2.Text = txtbChPra1_1.Text

            ' Tx diversity: column 3 is the channel ratio, read from channel index 1's relative
            ' power.
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                txtbChPra1_3.Text = m_APIInterface.ChannelParameter("ChanReltPow", 1, -1)
                txtbChPra2_3.Text = txtbChPra1_3.Text
                txtbChPra3_3.Text = txtbChPra1_3.Text
            End If

            ' Dual and Rx diversity: columns 3 and 4 take channel 2's output and C/N ratio, and
            ' the lower rows are seeded the same way as column 1.
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
                txtbChPra1_3.Text = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, -1)
                txtbChPra1_4.Text = m_APIInterface.InterferenceParameter("InterfCNRatio", 1, -1)
                txtbChPra2_3.Text = txtbChPra1_1.Text
                txtbChPra2_4.Text = txtbChPra1_1.Text
                txtbChPra3_3.Text = txtbChPra1_1.Text
                txtbChPra3_4.Text = txtbChPra1_1.Text
            End If
            'End of Remote API access
            dummyCalculation()

            ' CalcNo runs after the grid holds the recomputed values.
            CalcNo()
        End If

    End Sub

End Class
