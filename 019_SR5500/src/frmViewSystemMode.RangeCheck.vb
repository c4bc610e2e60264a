' Range-checks the text of twelve channel-parameter text boxes on a form and shows computed noise
' values in labels and tooltips. RangeCheckSender finds which box raised the event and reads the
' fader channel configuration string from the supplied API interface. It then passes that box's
' text, often with its neighbours' text, to the matching check on m_CalcChParam and returns that
' check's Boolean verdict. CalcNo reads interference and channel settings from m_APIInterface and
' feeds them to m_CalcChParam.getN0. It writes the formatted result for index 0, and also for
' index 1 in the dual and Rx-diversity configurations. Both helpers share m_CalcChParam, while
' CalcNo also writes to lblNo1Val, lblNo2Val, ToolTip1 and boxes reached through m_txtbChParam.
Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form



#Region "windows designer - forms control variables"

#End Region

    '------------------------------------------------------

#Region "HElper Methods"
    '----------------------------------------------------------------------------------------
    '   Function Name: RangeCheckSender
    '   Function Purpose: call a range checking function according to which one is called
    Private Function RangeCheckSender(ByVal sender As System.Object, ByRef localAPIInterface As APIInterface) As Boolean
        ' bCheckResult starts as False, the Boolean default. So a sender matching no branch, a
        ' configuration string matching no Case, or an empty Case makes the function return False.
        Dim bCheckResult As Boolean
        ' Senders are matched by reference with Is. Boxes named Pra1, Pra2 and Pra3 are routed to
        ' the Eq1, Eq2 and Eq3 families of checks respectively.
        If sender Is txtbChPra1_1 Then
            ' The configuration string is compared with APIConv.ChanConfigToString of each enum
            ' value. DualChannel and RxDiversityChannel share the same dual_rx checks throughout
            ' this method.
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                    bCheckResult = m_CalcChParam.singleChEq1_RangeCheck_C1(txtbChPra1_1.Text, localAPIInterface)
                    If Not bCheckResult Then
                        ' When the first check fails, a second chance is given only if interferer
                        ' index 0 is in Continuous mode, and the second check's result then
                        ' replaces the first. Example: C1 returns False, the mode is Continuous
                        ' and C1_N1 returns True, so the function ends up returning True. With any
                        ' other mode it returns False at once.
                        If localAPIInterface.InterferenceParameter("InterfMode", 0) <> APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Continuous) Then
                            Return bCheckResult
                        End If
                        ' This fallback reads txtbChPra1_2.Text, not the sender's text, so here
                        ' the outcome depends on the paired box's content.
                        bCheckResult = m_CalcChParam.singleChEq1_RangeCheck_C1_N1(txtbChPra1_2.Text, localAPIInterface)
                        If Not bCheckResult Then
                            Return bCheckResult
                        End If
                    End If
                ' This case follows the same fallback pattern as SingleChannel, using the dual_rx
                ' check pair and still interferer index 0.
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq1_RangeCheck_C1(txtbChPra1_1.Text, localAPIInterface)
                    If Not bCheckResult Then
                        If localAPIInterface.InterferenceParameter("InterfMode", 0) <> APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Continuous) Then
                            Return bCheckResult
                        End If
                        bCheckResult = m_CalcChParam.dual_rx_ChEq1_RangeCheck_C1_N1(txtbChPra1_2.Text, localAPIInterface)
                        If Not bCheckResult Then
                            Return bCheckResult
                        End If
                    End If
                ' Tx diversity uses the txChEq1 C and C_N checks, and its fallback also consults
                ' interferer index 0 and txtbChPra1_2.
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    bCheckResult = m_CalcChParam.txChEq1_RangeCheck_C(txtbChPra1_1.Text, localAPIInterface)
                    If Not bCheckResult Then
                        If localAPIInterface.InterferenceParameter("InterfMode", 0) <> APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Continuous) Then
                            Return bCheckResult
                        End If
                        bCheckResult = m_CalcChParam.txChEq1_RangeCheck_C_N(txtbChPra1_2.Text, localAPIInterface)
                        If Not bCheckResult Then
                            Return bCheckResult
                        End If
                    End If
            End Select

        ElseIf sender Is txtbChPra1_2 Then
            ' Editing txtbChPra1_2 runs only the paired check for the current configuration, with
            ' no Continuous-mode fallback.
            Select Case localAPIInterface.Parameter("FaderChanConfig")

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                    bCheckResult = m_CalcChParam.singleChEq1_RangeCheck_C1_N1(txtbChPra1_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq1_RangeCheck_C1_N1(txtbChPra1_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    bCheckResult = m_CalcChParam.txChEq1_RangeCheck_C_N(txtbChPra1_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra1_3 Then
            ' txtbChPra1_3 is checked only in the dual/Rx and Tx-diversity configurations, and the
            ' empty SingleChannel case leaves the result False.
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq1_RangeCheck_C2(txtbChPra1_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        ' For the second pair, the fallback consults interferer index 1 and checks
                        ' txtbChPra1_4 with the C2_N2 rule, mirroring the index 0 logic above.
                        If localAPIInterface.InterferenceParameter("InterfMode", 1) <> APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Continuous) Then
                            Return bCheckResult
                        End If
                        bCheckResult = m_CalcChParam.dual_rx_ChEq1_RangeCheck_C2_N2(txtbChPra1_4.Text, localAPIInterface)
                        If Not bCheckResult Then
                            Return bCheckResult
                        End If
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    ' In Tx diversity this box gets only the C1_C2 check, with no Continuous-mode
                    ' fallback.
                    bCheckResult = m_CalcChParam.txChEq1_RangeCheck_C1_C2(txtbChPra1_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra1_4 Then
            ' txtbChPra1_4 is checked only in the dual/Rx configurations, and its empty
            ' SingleChannel and TxDiversity cases return False.
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq1_RangeCheck_C2_N2(txtbChPra1_4.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)

            End Select
        ElseIf sender Is txtbChPra2_1 Then
            ' From this group on, each check receives the texts of several related boxes, so a
            ' value is judged together with its neighbours rather than alone.
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                    ' In single and dual/Rx, the checks for 2_1 (N1) and 2_2 (C1_N1) receive the
                    ' same two texts in the same order and differ only in which rule is applied.
                    bCheckResult = m_CalcChParam.singleChEq2_RangeCheck_N1(txtbChPra2_1.Text, txtbChPra2_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq2_RangeCheck_N1(txtbChPra2_1.Text, txtbChPra2_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    ' Tx-diversity checks pass three texts, 2_1, 2_2 and 2_3, where the other
                    ' configurations pass two.
                    bCheckResult = m_CalcChParam.txChEq2_RangeCheck_N(txtbChPra2_1.Text, txtbChPra2_2.Text, txtbChPra2_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra2_2 Then
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                    bCheckResult = m_CalcChParam.singleChEq2_RangeCheck_C1_N1(txtbChPra2_1.Text, txtbChPra2_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq2_RangeCheck_C1_N1(txtbChPra2_1.Text, txtbChPra2_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    bCheckResult = m_CalcChParam.txChEq2_RangeCheck_C1_N(txtbChPra2_1.Text, txtbChPra2_2.Text, txtbChPra2_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra2_3 Then
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    ' In dual/Rx, the third and fourth boxes form their own pair, 2_3 with 2_4,
                    ' separate from the pair 2_1 with 2_2.
                    bCheckResult = m_CalcChParam.dual_rx_ChEq2_RangeCheck_N2(txtbChPra2_3.Text, txtbChPra2_4.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    ' In Tx diversity, txtbChPra2_3 is judged with 2_1 and 2_2 under the C2_N
                    ' rule, and txtbChPra2_4 has no check.
                    bCheckResult = m_CalcChParam.txChEq2_RangeCheck_C2_N(txtbChPra2_1.Text, txtbChPra2_2.Text, txtbChPra2_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra2_4 Then
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq2_RangeCheck_C2_N2(txtbChPra2_3.Text, txtbChPra2_4.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)

            End Select
        ElseIf sender Is txtbChPra3_1 Then
            ' The third group follows the same layout. Single and dual/Rx use the pairs 3_1/3_2
            ' and 3_3/3_4, and Tx diversity uses the triple 3_1 to 3_3 with a different rule per
            ' box.
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                    bCheckResult = m_CalcChParam.singleChEq3_RangeCheck_C1(txtbChPra3_1.Text, txtbChPra3_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq3_RangeCheck_C1(txtbChPra3_1.Text, txtbChPra3_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    ' The Tx-diversity checks for 3_1, 3_2 and 3_3 pass the same three texts and
                    ' apply the C1, C2 and N rules respectively.
                    bCheckResult = m_CalcChParam.txChEq3_RangeCheck_C1(txtbChPra3_1.Text, txtbChPra3_2.Text, txtbChPra3_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra3_2 Then
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                    bCheckResult = m_CalcChParam.singleChEq3_RangeCheck_N1(txtbChPra3_1.Text, txtbChPra3_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq3_RangeCheck_N1(txtbChPra3_1.Text, txtbChPra3_2.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    bCheckResult = m_CalcChParam.txChEq3_RangeCheck_C2(txtbChPra3_1.Text, txtbChPra3_2.Text, txtbChPra3_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra3_3 Then
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq3_RangeCheck_C2(txtbChPra3_3.Text, txtbChPra3_4.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                    bCheckResult = m_CalcChParam.txChEq3_RangeCheck_N(txtbChPra3_1.Text, txtbChPra3_2.Text, txtbChPra3_3.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
            End Select
        ElseIf sender Is txtbChPra3_4 Then
            Select Case localAPIInterface.Parameter("FaderChanConfig")
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)

                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                    bCheckResult = m_CalcChParam.dual_rx_ChEq3_RangeCheck_N2(txtbChPra3_3.Text, txtbChPra3_4.Text, localAPIInterface)
                    If Not bCheckResult Then
                        Return bCheckResult
                    End If
                Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)

            End Select
        End If
        ' This line is reached when every check that ran passed, or when a Continuous-mode
        ' fallback succeeded, both giving True. It is also reached when no check ran at all, which
        ' gives False.
        Return bCheckResult
    End Function

    ' ----------------------------------------------------------
    '   Function Name: CalcNo
    '   Outputs: Noise related parameters
    '   Description: This sub calls getN0 function to calculate noise
    '                for corresponding fading input parameters
    Private Sub CalcNo()
        ' getN0 is called with the C/N ratio, set output level and receiver bandwidth for index 0,
        ' each converted with CType to Double, and the result is formatted to one decimal place.
        ' For example, -104.56 shows as "-104.6". A value that can't convert to Double raises an
        ' exception that this sub doesn't catch. The conversion runs even when the result is later
        ' replaced by "...".
        Dim strNo As String

        'N0 for channel1
        strNo = Format(m_CalcChParam.getN0(CType(m_APIInterface.InterferenceParameter("InterfCNRatio", 0), Double), _
                                           CType(m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0), Double), _
                                           CType(m_APIInterface.InterferenceParameter("InterfReceiverBandWidth", 0), Double)), _
                      "0.0")

        ' The number is shown only when interferer index 0 is Continuous. The same text goes into
        ' lblNo1Val and into tooltips on two cells of m_txtbChParam, (2,1) and (3,2).
        If (m_APIInterface.InterferenceParameter("InterfMode", 0) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Continuous)) Then
            lblNo1Val.Text = strNo
            ToolTip1.SetToolTip(m_txtbChParam(2, 1), "Ch1: No = " & strNo)
            ToolTip1.SetToolTip(m_txtbChParam(3, 2), "Ch1: No = " & strNo)
        Else
            ' In any other mode, the "..." placeholder replaces the computed string, so the value
            ' calculated above is not displayed.
            strNo = "..."
            lblNo1Val.Text = strNo
            ToolTip1.SetToolTip(m_txtbChParam(2, 1), "Ch1: No = " & strNo)
            ' In the non-continuous case, the second tooltip goes to cell (3,3) when the
            ' configuration is Tx diversity and to cell (3,2) otherwise.
            If (m_APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)) Then
                ToolTip1.SetToolTip(m_txtbChParam(3, 3), "Ch1: No = " & strNo)
            Else
                ToolTip1.SetToolTip(m_txtbChParam(3, 2), "Ch1: No = " & strNo)
            End If
        End If

        'N0 for channel2 
        If (m_APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or _
            m_APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)) Then
            ' Index 1 is computed only in DualChannel and RxDiversityChannel. In other
            ' configurations, lblNo2Val and its tooltips keep whatever they last held.
            strNo = Format(m_CalcChParam.getN0(CType(m_APIInterface.InterferenceParameter("InterfCNRatio", 1), Double), _
                                               CType(m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1), Double), _
                                               CType(m_APIInterface.InterferenceParameter("InterfReceiverBandWidth", 1), Double)), _
                          "0.0")
            ' Index 1 follows the same rule as index 0, using interferer index 1 and cells (2,3)
            ' and (3,4). Both cells are updated in either branch.
            If (m_APIInterface.InterferenceParameter("InterfMode", 1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Continuous)) Then
                lblNo2Val.Text = strNo
                ToolTip1.SetToolTip(m_txtbChParam(2, 3), "Ch2: No = " & strNo)
                ToolTip1.SetToolTip(m_txtbChParam(3, 4), "Ch2: No = " & strNo)
            Else
                strNo = "..."
                lblNo2Val.Text = strNo
                ToolTip1.SetToolTip(m_txtbChParam(2, 3), "Ch2: No = " & strNo)
                ToolTip1.SetToolTip(m_txtbChParam(3, 4), "Ch2: No = " & strNo)
            End If
        End If
    End Sub

#End Region

End Class
