Option Strict Off
Option Explicit On

Imports Miroria.WirelessChEmulator
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class clsCalcChParam

    'Dual_Rx Channel Emulation
    '-----------------------------------------------------------------
    'Format of the following functions: RangeCheck_X_APIInterface()
    'where
    'strX is the string entered
    'X is one of the calculated variables: C1, C2, N1, Bal, C1/N1...
    ' localAPIinterface is an instance of APIInterface
    '-----------------------------------------------------------------


    '*****************************************
    'Dual_Rx - Equalized 1 - Case 1
    '   Primary
    '       Set the Interferer Mode to AWGN and set C/N to some value
    '       Set C1 parameter to constant value (use existing SetValue code)
    '       Range check on C1 uses this code
    '       C1/N1 (From the AWGN Interferer) will be changing as C1 changes
    '   Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range check for C1/N1 uses that value that was
    '       previous entered for its range check
    '       Range on C1 uses
    '           N1 (AWGN Interferer) - constant
    '           C1/N1 value that was entered - constant
    Friend Function dual_rx_ChEq1_RangeCheck_C1(ByVal strC1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Returns True when C1 is rejected, either because it is out of range or because the
        ' operator declines the warning.
        Dim dblC1 As Double

        Dim dblC1_N1 As String

        ' CDbl parses with the current culture and throws on empty or non-numeric text; nothing in
        ' this method catches it.
        dblC1 = CDbl(strC1)

        'For Calling the WideRange method Output Range Checking
        If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(InterfererModeType.Off) Then
            ' With the interferer off there is no noise to budget for, so C1 is checked only
            ' against the channel's own output-level range. Index 0 is the first channel; the C2
            ' checks use index 1.
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_minVal, m_maxVal, -1)
            m_IsOutOfRange = RangeCheck(dblC1, "C1 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange
        End If
        'End Calling the WideRange method Output Range Checking

        'Get C1_N1 from API
        dblC1_N1 = localAPIinterface.InterferenceParameter("InterfCNRatio", 0, -1)

        Dim dblC1_N1_Val As Double

        dblC1_N1_Val = CDbl(dblC1_N1)

        Dim tempDblN1 As Double

        tempDblN1 = dblC1 - dblC1_N1_Val

        Dim strN1_temp As String

        strN1_temp = CStr(tempDblN1)

        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        'Verify that all the necessary parameters were available
        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                    OrElse m_MinOutputPow.Length = 0 _
                    OrElse m_MaxOutputPow.Length = 0 _
                    OrElse m_NoiseBW = 0 _
                    OrElse m_ReceiveBW = 0 Then

            ' A missing output range or a zero bandwidth rejects the value. A zero noise bandwidth
            ' would make m_PowerFactor zero and its Log10 -Infinity; a zero receiver bandwidth
            ' would make it infinite.
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        '   Calculate the noise power factor
        '---------------------------------------------------------------------
        Dim outputPowerLimits As OutputPowerLimits

        Dim dblCableLoss As Double
        Dim strCableLoss As String

        Dim strLNEnable As String
        Dim dblLNHeadroom As Double

        Dim strCrestFactor As String
        Dim dblCrestFactor As Double

        Dim dblMaxPeakPower As Double
        Dim dblMaxAvePower As Double
        Dim dblMinAvePower As Double

        'get the output power limit
        outputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        strCableLoss = localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1)
        dblCableLoss = CDbl(strCableLoss)

        strLNEnable = localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1)
        ' Only the exact text "True" adds LN_HEADROOM; any other text leaves zero headroom.
        If CStr(strLNEnable) = "True" Then
            dblLNHeadroom = LN_HEADROOM
        Else
            dblLNHeadroom = 0   '  Lower Headroom
        End If

        strCrestFactor = localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1)
        dblCrestFactor = CDbl(strCrestFactor)

        ' The average maximum, the peak and the average minimum are all reduced by the same cable
        ' loss. Example: AveMax 10 dBm with 2 dB loss gives 8 dBm.
        outputPowerLimits.AveMax = outputPowerLimits.AveMax - dblCableLoss
        dblMaxPeakPower = outputPowerLimits.PeakMax - dblCableLoss
        outputPowerLimits.AveMin = outputPowerLimits.AveMin - dblCableLoss

        If m_NoiseBW > 13 Then
            ' Ratio of noise bandwidth to receiver bandwidth, divided by ALPHA_26 above 13 and by
            ' ALPHA_13 at exactly 13 or below. Example: 20 over 10 gives 2 / 0.8535 = 2.343, which
            ' adds 3.70 dB to the noise level. Both bandwidths are nonzero here because of the
            ' check above.
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        'Issue# 2781
        '  Find the max C1 value for the current value of C1/N1
        'Do not change the peak of the primary carrier
        dblMaxAvePower = 10 * Log10(((10 ^ (dblMaxPeakPower / 10)) / ((10 ^ ((15 - (dblC1_N1_Val + 10 * Log10(m_PowerFactor)) / 10) / 10)) + ((10 ^ (dblCrestFactor / 10)) * (10 ^ ((dblLNHeadroom) / 10)) * 15.848931924611133))))

        'Find the max C1 value that doesn't exceed the max AV power of the primary carrier
        dblMinAvePower = 10 * Log10(((10 ^ (outputPowerLimits.AveMax / 10)) / ((m_PowerFactor / (10 ^ ((dblC1_N1_Val) / 10))) + 1)))

        ' Two upper bounds for C1 at the current C1/N1. In dblMinAvePower the noise is C1 - C1/N1
        ' + 10*Log10(m_PowerFactor), so carrier plus noise is C1 times (1 + m_PowerFactor /
        ' 10^(C1/N1 / 10)), and that total must stay within AveMax. Example: AveMax 0 dBm, C1/N1
        ' 10 dB and factor 1 give 10*Log10(1 / 1.1) = -0.41 dBm. dblMaxAvePower comes from the
        ' peak limit, crest factor and headroom; 15.848931924611133 is 10^1.2, a 12 dB power
        ' ratio.
        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        If (Double.IsNaN(dblMaxAvePower) AndAlso Double.IsNaN(dblMinAvePower)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & ControlChars.NewLine & _
            "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf (Double.IsNaN(dblMaxAvePower)) Then
            ' Math.Min returns NaN if either argument is NaN, so a single NaN candidate is dropped
            ' here and the other one becomes the upper bound.
            m_maxVal(0) = dblMinAvePower
        ElseIf (Double.IsNaN(dblMinAvePower)) Then
            m_maxVal(0) = dblMaxAvePower
        Else
            m_maxVal(0) = Min(dblMaxAvePower, dblMinAvePower)
        End If

        ' Only the upper bound depends on noise; the lower bound is the cable-adjusted AveMin.
        m_minVal(0) = outputPowerLimits.AveMin

        m_IsOutOfRange = RangeCheck(dblC1, "C1 ", m_minVal, m_maxVal, False)

        'No Loss of resolution to compare the upper limit of C1
        If Not m_IsOutOfRange Then
            ' Both sides are rounded to one decimal, so a value just under AveMax also triggers
            ' the warning. Example: C1 9.97 against AveMax 10.02 compares 10.0 with 10.0.
            ' Answering No turns an in-range value into a rejection.
            If (System.Math.Round(dblC1, 1) >= System.Math.Round(outputPowerLimits.AveMax, 1)) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & ControlChars.NewLine & _
                                "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        Return m_IsOutOfRange

    End Function

    '*****************************************
    'Dual_Rx - Equalized 1 - Case 1

    'secondary
    'Set up as AWGN Interferer (by default)
    'Range check for C1/N1 uses that value that was
    'previous entered for its range check
    Friend Function dual_rx_ChEq1_RangeCheck_C1_N1(ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        'check the CNR value
        Dim dblC1_N1 As Double

        dblC1_N1 = CDbl(strC1_N1)

        'Calling the WideRange method InterfCNRatio paramater
        localAPIinterface.GetInterfererParameterRanges("InterfCNRatio", 0, m_minVal, m_maxVal, -1)
        ' C1/N1 is checked only against the interferer's own range; no output power limit applies
        ' here.
        m_IsOutOfRange = RangeCheck(dblC1_N1, "C1/N1", m_minVal, m_maxVal, False)
        Return m_IsOutOfRange

    End Function
	'*****************************************
	'Dual_Rx - Equalized 1 - OLD_CASE
	'Case 1
	'Primary
	'       Set the Interferer Mode to AWGN And set C / N to some value
	'       Set C2 parameter to constant value (use existing SetValue code)
	'       Range Check on C2 uses this code
	'       C2/N2 (From the AWGN Interferer) will be changing as C2 changes
	'Secondary
	'       Set up as AWGN Interferer (by default)
	'       Range Check for C2/N2 uses that value that was
	'       previous entered for its range check
	'       Range on C2 uses
    '           N2 (AWGN Interferer) - constant
    '           C2/N2 value that was entered - constant
    Friend Function dual_rx_ChEq1_RangeCheck_C2_Old(ByVal strC2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim outputPower As Double

        'CDMA2000 Case - use the primary carrier's cnratio
        Dim interfStrVal As String
        Dim interfDblVal As Double

        Dim updatedParameter As Double
        Dim strUpdatedVal As String

        outputPower = CDbl(strC2)

        'For Calling the WideRange method Output Range Checking
        If localAPIinterface.InterferenceParameter("InterfMode", 1, -1) = APIConv.InterfModeToString(InterfererModeType.Off) Then
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_minVal, m_maxVal, -1)
            m_IsOutOfRange = RangeCheck(outputPower, "C2 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange
        End If
        'End Calling the WideRange method Output Range Checking

        interfStrVal = localAPIinterface.InterferenceParameter("InterfCNRatio", 1, -1)
        interfDblVal = CDbl(interfStrVal)

        updatedParameter = outputPower - interfDblVal

        strUpdatedVal = CStr(updatedParameter)

        'get the minimum and maximum value for primary channel
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))

        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                    OrElse m_MinOutputPow.Length = 0 _
                    OrElse m_MaxOutputPow.Length = 0 _
                    OrElse m_NoiseBW = 0 _
                    OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        'ReDim to the correct index
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        '   Calculate the noise power factor
        '---------------------------------------------------------------------

        'Setting variables: ALPHA_26
        '--------------------------------------------------------

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        '--------------------------------------------------------

        '  Noise Calculation
        '-----------------------------------------------
        For i = 0 To m_MaxOutputPow.Length - 1
            ' Output power
            m_maxVal(i) = 10 * Log(((10 ^ (m_MaxOutputPow(i) / 10)) / (m_PowerFactor + (10 ^ (interfDblVal / 10)))), 10)
            ' m_MinOutputPow must have at least as many entries as m_MaxOutputPow, since both are
            ' indexed by the same counter.
            m_minVal(i) = m_MinOutputPow(i) - interfDblVal
        Next

        For i = 0 To m_MaxOutputPow.Length - 1
            ' The first loop gives the C2 bound less C2/N2, and this loop adds C2/N2 back, so
            ' m_minVal ends equal to m_MinOutputPow. Example: max output 0 dBm, factor 1 and C2/N2
            ' 10 dB give 10*Log10(1 / 11) = -10.41, then -0.41 dBm.
            m_maxVal(i) = m_maxVal(i) + interfDblVal
            m_minVal(i) = m_minVal(i) + interfDblVal
        Next

        'if change in C1 leaves the ratio unchanged
        m_IsOutOfRange = RangeCheck(outputPower, "C2 ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange
    End Function

    '*****************************************
    'Dual_Rx - Equalized 1 - Case 2
    'Primary
    '       Set the Interferer Mode to AWGN And set C / N to some value
    '       Set C2 parameter to constant value (use existing SetValue code)
    '       Range Check on C2 uses this code
    '       C2/N2 (From the AWGN Interferer) will be changing as C2 changes
    'Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range Check for C2/N2 uses that value that was
    '       previous entered for its range check
    '       Range on C2 uses
    '           N2 (AWGN Interferer) - constant
    '           C2/N2 value that was entered - constant
    Friend Function dual_rx_ChEq1_RangeCheck_C2(ByVal strC2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' Counterpart of dual_rx_ChEq1_RangeCheck_C1 for the second channel. It uses index 1
        ' throughout, C2/N2 from the second interferer, and the same FaderRFFreqMode limits.
        Dim outputPower As Double

        'CDMA2000 Case - use the primary carrier's cnratio
        Dim interfStrVal As String
        Dim interfDblVal As Double

        Dim updatedParameter As Double
        Dim strUpdatedVal As String

        outputPower = CDbl(strC2)

        'For Calling the WideRange method Output Range Checking
        If localAPIinterface.InterferenceParameter("InterfMode", 1, -1) = APIConv.InterfModeToString(InterfererModeType.Off) Then
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_minVal, m_maxVal, -1)
            m_IsOutOfRange = RangeCheck(outputPower, "C2 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange
        End If
        'End Calling the WideRange method Output Range Checking

        interfStrVal = localAPIinterface.InterferenceParameter("InterfCNRatio", 1, -1)
        interfDblVal = CDbl(interfStrVal)

        updatedParameter = outputPower - interfDblVal

        strUpdatedVal = CStr(updatedParameter)

        'get the minimum and maximum value for primary channel
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))

        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                    OrElse m_MinOutputPow.Length = 0 _
                    OrElse m_MaxOutputPow.Length = 0 _
                    OrElse m_NoiseBW = 0 _
                    OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If


        '   Calculate the noise power factor
        '---------------------------------------------------------------------

        Dim outputPowerLimits As OutputPowerLimits

        Dim dblCableLoss As Double
        Dim strCableLoss As String

        Dim strLNEnable As String
        Dim dblLNHeadroom As Double
        '---------------------------------------------------------------------

        Dim strCrestFactor As String
        Dim dblCrestFactor As Double

        Dim dblMaxPeakPower As Double
        'SP1 issue 971
        Dim dblMaxAvePower As Double
        Dim dblMinAvePower As Double

        'get the output power limit
        outputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        strCableLoss = localAPIinterface.ChannelParameter("ChanCableLoss", 1, -1)
        dblCableLoss = CDbl(strCableLoss)

        strLNEnable = localAPIinterface.ChannelParameter("ChanLNEnable", 1, -1)
        If CStr(strLNEnable) = "True" Then
            dblLNHeadroom = LN_HEADROOM
        Else
            dblLNHeadroom = 0   '  Lower Headroom
        End If

        strCrestFactor = localAPIinterface.ChannelParameter("ChanCrestFactor", 1, -1)
        dblCrestFactor = CDbl(strCrestFactor)

        outputPowerLimits.AveMax = outputPowerLimits.AveMax - dblCableLoss
        dblMaxPeakPower = outputPowerLimits.PeakMax - dblCableLoss
        outputPowerLimits.AveMin = outputPowerLimits.AveMin - dblCableLoss
        'End SP1004 issue 381

        'Issue# 3020 - Added the ELSE part
        'Setting variables: ALPHA_26

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        'Issue #3013 and 3029.
        '--------------------------------------------------------
        'SP1, Issue# 971
        'Find the Max C2 Value that doesn't exceed the peak value of the primary carrier
        dblMaxAvePower = 10 * Log10(((10 ^ (dblMaxPeakPower / 10)) / ((10 ^ ((15 - (interfDblVal + 10 * Log10(m_PowerFactor)) / 10) / 10)) + ((10 ^ (dblCrestFactor / 10)) * (10 ^ ((dblLNHeadroom) / 10)) * 15.848931924611133))))

        'Find the Max C2 Value that doesn't exceed the average value of the primary carrier
        dblMinAvePower = 10 * Log10(((10 ^ (outputPowerLimits.AveMax / 10)) / ((m_PowerFactor / (10 ^ ((interfDblVal) / 10))) + 1)))

        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        If (Double.IsNaN(dblMaxAvePower) AndAlso Double.IsNaN(dblMinAvePower)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & ControlChars.NewLine & _
            "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf (Double.IsNaN(dblMaxAvePower)) Then
            m_maxVal(0) = dblMinAvePower
        ElseIf (Double.IsNaN(dblMinAvePower)) Then
            m_maxVal(0) = dblMaxAvePower
        Else
            m_maxVal(0) = Min(dblMaxAvePower, dblMinAvePower)
        End If

        m_minVal(0) = outputPowerLimits.AveMin

        m_IsOutOfRange = RangeCheck(outputPower, "C2 ", m_minVal, m_maxVal, False)

        'No Loss of resolution to compare the upper limit of C2
        If Not m_IsOutOfRange Then
            If (System.Math.Round(outputPower, 1) >= System.Math.Round(outputPowerLimits.AveMax, 1)) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & ControlChars.NewLine & _
                                "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        Return m_IsOutOfRange
    End Function

    '*****************************************
    'Dual_Rx - Equalized 1 - Case 2

    'Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range Check for C2/N2 uses that value that was
    '       previous entered for its range check
    Friend Function dual_rx_ChEq1_RangeCheck_C2_N2(ByVal strC2_N2 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dblC2_N2 As Double

        dblC2_N2 = CDbl(strC2_N2)

        'Calling the WideRange method InterfCNRatio paramater
        localAPIinterface.GetInterfererParameterRanges("InterfCNRatio", 1, m_minVal, m_maxVal, -1)
        m_IsOutOfRange = RangeCheck(dblC2_N2, "C2/N2 ", m_minVal, m_maxVal, False)
        Return m_IsOutOfRange

    End Function

    '*****************************************
    'Dual_Rx - Equalized 2 - OLD_CASE
    'Primary
    '       Set the Interferer Mode to AWGN and set C/N to some value 
    '       Set N1 parameter to constant value (use existing SetValue code)
    '       Range Check on N1 uses this code
    '       C1 (From the AWGN Interferer) will be changing as N1 changes
    'Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range on C1/N1 in the AWGN Interferer
    '       Range on C1 uses
    '           C1/N1 value that was previously entered for its range check
    '           N1 value that is constant

    Friend Function dual_rx_ChEq2_RangeCheck_N1_Old(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim interfDblVal As Double
        Dim dblN1_CNR_Val As Double

        ' Get the interferer's parameters
        dblN1_CNR_Val = CDbl(strC1_N1)
        interfDblVal = CDbl(strN1)

        'get the minimum and maximum value for primary channel
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        'Verify that all the necessary parameters were available
        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                    OrElse m_MinOutputPow.Length = 0 _
                    OrElse m_MaxOutputPow.Length = 0 _
                    OrElse m_NoiseBW = 0 _
                    OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange

        End If

        'ReDim to the correct index
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        '   Calculate the noise power factor
        '---------------------------------------------------------------------

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        '  Noise Calculation
        '---------------------------------------------------------------------
        'Get the C1 Value from the AWGN Interferer
        For i = 0 To m_MaxOutputPow.Length - 1
            ' Output power
            m_maxVal(i) = 10 * Log(((10 ^ (m_MaxOutputPow(i) / 10)) / (m_PowerFactor + (10 ^ (dblN1_CNR_Val / 10)))), 10)
            ' This is the same expression as the old C2 bound, but C1/N1 is not added back, so it
            ' bounds N1 directly.
            m_minVal(i) = m_MinOutputPow(i) - dblN1_CNR_Val
        Next

        'if change in C1 leaves the ratio unchanged
        m_IsOutOfRange = RangeCheck(interfDblVal, "N1 ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange

    End Function
    'End SP1004 Issue 408

    '*****************************************
    'Dual_Rx - Equalized 2
    'Primary
    '       Set the Interferer Mode to AWGN and set C/N to some value 
    '       Set N1 parameter to constant value (use existing SetValue code)
    '       Range Check on N1 uses this code
    '       C1 (From the AWGN Interferer) will be changing as N1 changes
    'Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range on C1/N1 in the AWGN Interferer
    '       Range on C1 uses
    '           C1/N1 value that was previously entered for its range check
    '           N1 value that is constant
    'Issue# 2781, 3006, 30017
    '-----------------------------------------------
    Friend Function dual_rx_ChEq2_RangeCheck_N1(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim secDblVal As Double
        Dim dblN1_CNR_Val As Double

        Dim dblC1_maxVal As Double
        Dim dblC1_minVal As Double
        Dim outputPowerLimits As OutputPowerLimits

        Dim dblCableLoss As Double
        Dim strCableLoss As String

        Dim strLNEnable As String
        Dim dblLNHeadroom As Double

        Dim strCrestFactor As String
        Dim dblCrestFactor As Double

        Dim dblMaxPeakPower As Double
        Dim dblMaxAvePower As Double
        Dim dblMinAvePower As Double

        'Get C1/N1 from the UI
        dblN1_CNR_Val = CDbl(strC1_N1)

        'Issue# 3074 - Moved up the N1 to accomodate the check for the
        'UI range of N1
        'Get N1 from the UI
        secDblVal = CDbl(strN1)

        'get the minimum and maximum value for primary channel
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        'Verify that all the necessary parameters were available
        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                   OrElse m_MinOutputPow.Length = 0 _
                   OrElse m_MaxOutputPow.Length = 0 _
                   OrElse m_NoiseBW = 0 _
                   OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        '   Calculate the noise power factor
        '---------------------------------------------------------------------

        'get the output power limit
        outputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        strCableLoss = localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1)
        dblCableLoss = CDbl(strCableLoss)

        strLNEnable = localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1)
        If CStr(strLNEnable) = "True" Then
            dblLNHeadroom = LN_HEADROOM
        Else
            dblLNHeadroom = 0   '  Lower Headroom
        End If

        strCrestFactor = localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1)
        dblCrestFactor = CDbl(strCrestFactor)

        outputPowerLimits.AveMax = outputPowerLimits.AveMax - dblCableLoss
        dblMaxPeakPower = outputPowerLimits.PeakMax - dblCableLoss
        outputPowerLimits.AveMin = outputPowerLimits.AveMin - dblCableLoss
        'End SP1004 issue 381

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        'SP1, Issue# 971
        'Find the Max C1 Value that doesn't exceed the peak value of the primary carrier
        dblMaxAvePower = 10 * Log10(((10 ^ (dblMaxPeakPower / 10)) / ((10 ^ ((15 - (dblN1_CNR_Val + 10 * Log10(m_PowerFactor)) / 10) / 10)) + ((10 ^ (dblCrestFactor / 10)) * (10 ^ ((dblLNHeadroom) / 10)) * 15.848931924611133))))

        'Find the Max C1 Value that doesn't exceed the average value of the primary carrier
        dblMinAvePower = 10 * Log10(((10 ^ (outputPowerLimits.AveMax / 10)) / ((m_PowerFactor / (10 ^ ((dblN1_CNR_Val) / 10))) + 1)))

        If (Double.IsNaN(dblMaxAvePower) AndAlso Double.IsNaN(dblMinAvePower)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & ControlChars.NewLine & _
            "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf (Double.IsNaN(dblMaxAvePower)) Then
            dblC1_maxVal = dblMinAvePower
        ElseIf (Double.IsNaN(dblMinAvePower)) Then
            dblC1_maxVal = dblMaxAvePower
        Else
            dblC1_maxVal = Min(dblMaxAvePower, dblMinAvePower)
        End If

        'Setting the Min C1 Value 
        dblC1_minVal = outputPowerLimits.AveMin

        ReDim m_maxVal(0)
        ReDim m_minVal(0)
        ' The N1 range is the C1 range shifted down by C1/N1, so the ratio stays fixed. Example:
        ' C1 from -60 to -0.41 dBm at C1/N1 10 dB allows N1 from -70 to -10.41 dBm. dblN1_CNR_Val
        ' holds C1/N1 here.
        m_maxVal(0) = dblC1_maxVal - dblN1_CNR_Val
        m_minVal(0) = dblC1_minVal - dblN1_CNR_Val

        'if change in C1 leaves the ratio unchanged
        m_IsOutOfRange = RangeCheck(secDblVal, "N1 ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange

    End Function
    'End SP1004 Issue 408

    '*****************************************
    'Dual_Rx - Equalized 2 - OLD_CASE

    'Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range on C1/N1 in the AWGN Interferer
    '       Range on C1 uses
    '           C1/N1 value that was previously entered for its range check
    '           N1 value that is constant
    Friend Function dual_rx_ChEq2_RangeCheck_C1_N1_Old(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim interfDblVal As Double
        Dim dblN1_CNR_Val As Double

        ' Get the interferer's parameters
        dblN1_CNR_Val = CDbl(strC1_N1)
        interfDblVal = CDbl(strN1)

        'get the minimum and maximum value for primary channel
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        'Verify that all the necessary parameters were available
        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                    OrElse m_MinOutputPow.Length = 0 _
                    OrElse m_MaxOutputPow.Length = 0 _
                    OrElse m_NoiseBW = 0 _
                    OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange

        End If

        'ReDim to the correct index
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        '   Calculate the noise power factor
        '---------------------------------------------------------------------

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        '  Noise Calculation
        '---------------------------------------------------------------------
        'Get the C1 Value from the AWGN Interferer
        For i = 0 To m_MaxOutputPow.Length - 1
            ' Output power
            m_maxVal(i) = 10 * Log(((10 ^ (m_MaxOutputPow(i) / 10)) / (10 ^ (interfDblVal / 10)) - m_PowerFactor), 10)

            ' Ensure max value is within range
            If (m_maxVal(i) > 32) Then
                ' The upper C1/N1 bound is 10*Log10(max output / N1 - factor) in linear terms,
                ' capped at 32. Example: max output 0 dBm, N1 -20 dBm and factor 1 give
                ' 10*Log10(99) = 19.96. The lower bound is the minimum output less N1, floored at
                ' -30.
                m_maxVal(i) = 32
            End If

            m_minVal(i) = m_MinOutputPow(i) - interfDblVal

            ' Ensure min value is within range
            If (m_minVal(i) < -30) Then
                m_minVal(i) = -30
            End If
        Next

        'if change in C1 leaves the ratio unchanged
        m_IsOutOfRange = RangeCheck(dblN1_CNR_Val, "C1/N1 Ratio ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange

    End Function

    '*****************************************
    'Dual_Rx - Equalized 2
    'Secondary
    '       Set up as AWGN Interferer (by default)
    '       Range on C1/N1 in the AWGN Interferer
    '       Range on C1 uses
    '           C1/N1 value that was previously entered for its range check
    '           N1 value that is constant
    'Issue# 2777, 2781, 2782, 3006
    Friend Function dual_rx_ChEq2_RangeCheck_C1_N1(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dblN1_CNR_Val As Double

        ' In this method dblC1 holds the entered C1/N1 ratio, and dblN1_CNR_Val holds the entered
        ' N1 level.
        Dim dblC1 As Double
        Dim outputPowerLimits As OutputPowerLimits
        Dim dblCableLoss As Double, strCableLoss As String, strLNEnable As String, dblLNHeadroom As Double
        Dim strCrestFactor As String, dblCrestFactor As Double
        Dim dblMaxAveOutput As Double, dblMaxPeakOutput As Double, dblMaxNoise As Double, dblMaxPeakNoise As Double
        Dim dblC1_tempMax As Double

        ' Get the entered C1/N1 value
        dblC1 = CDbl(strC1_N1)

        ' Get the interferer's parameters
        dblN1_CNR_Val = CDbl(strN1)

        'get the minimum and maximum value for primary channel
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        'Verify that all the necessary parameters were available
        If m_MinOutputPow Is Nothing _
                    OrElse m_MaxOutputPow Is Nothing _
                    OrElse m_MinOutputPow.Length = 0 _
                    OrElse m_MaxOutputPow.Length = 0 _
                    OrElse m_NoiseBW = 0 _
                    OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange

        End If

        'Issue# 3034
        'The method calculates the max and min values of the C1/N1 slider
        'and if the C1 is out of the range from C1, then system calculates
        'the range of C1 with the new value of C1/N1 

        'Issue# 2777, 2781, 2782, 3006 - Modified the method to calculate max and min output of primary carrier

        '-------------------------------------------------------------------------------
        'Issue# 3001 and 3006
        'get the output power limit
        '*********************************************************************

        'Needed to calculate the C1/N1 range correctly.
        '   Calculate the noise power factor
        '---------------------------------------------------------------------
        outputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        strCableLoss = localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1)
        dblCableLoss = CDbl(strCableLoss)

        strLNEnable = localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1)
        If CStr(strLNEnable) = "True" Then
            dblLNHeadroom = LN_HEADROOM
        Else
            dblLNHeadroom = 0   '  Lower Headroom
        End If

        strCrestFactor = localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1)
        dblCrestFactor = CDbl(strCrestFactor)

        ' Required Output power level " compensated with cable loss
        outputPowerLimits.AveMax = outputPowerLimits.AveMax - dblCableLoss
        dblMaxPeakOutput = outputPowerLimits.PeakMax - dblCableLoss
        outputPowerLimits.AveMin = outputPowerLimits.AveMin - dblCableLoss

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If


        'Issue# 3006
        'Check the value entered is too big for the other channel
        'Calculate the max noise based on N1
        dblMaxNoise = dblN1_CNR_Val + 10 * Log10(m_PowerFactor)
        'Calculate the peak noise power
        dblMaxPeakNoise = 10 * Log10((10 ^ (dblMaxNoise / 10)) * 31.622776601683793)
        ' N1 plus the bandwidth factor in dB is the average noise; the peak noise is 15 dB above
        ' that (31.622776601683793 is 10^1.5). Example: N1 -20 dBm with factor 2.343 gives -16.30
        ' dBm average and -1.30 dBm peak. Both are checked against the cable-adjusted limits
        ' below.
        dblMaxAveOutput = outputPowerLimits.AveMax

        'If peak noise > max peak output power then message
        If (dblMaxPeakNoise > dblMaxPeakOutput) Then

            ' These early returns report rejection without updating m_IsOutOfRange, which keeps
            ' the result of the previous check.
            MessageBox.Show("N1 is too HIGH." & ControlChars.NewLine & _
            "In order to make a change, first you need to reduce the N1 value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True
        End If

        'If max noise > max average output power then message
        If (dblMaxNoise > dblMaxAveOutput) Then

            'If secondary N1 is larger than C1 max value - msgbox
            MessageBox.Show("N1 is too HIGH." & ControlChars.NewLine & _
            "In order to make a change, first you need to reduce the N1 value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True
        End If

        'Secondary N1 - verify the minimum limit
        If (dblN1_CNR_Val < (outputPowerLimits.AveMin - 32)) Then

            'If secondary N1 is lesser than C1 min value - msgbox
            MessageBox.Show("N1 is too LOW. It has to be greater than: " & (outputPowerLimits.AveMin - 32).ToString(), "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' This floor pairs with the cap of 32 on C1/N1 below. C1 is N1 plus at most 32, so an
            ' N1 under AveMin - 32 leaves no C1 that reaches AveMin. Example: AveMin -60 dBm needs
            ' N1 of at least -92 dBm.
            Return True
        End If

        ' Two upper bounds for C1 with the noise in place. dblMaxAveOutput1 subtracts the noise
        ' peak from the peak limit and divides the rest by crest factor, headroom and 10^1.2 (12
        ' dB). dblMaxAveOutput2 is what is left of AveMax after the average noise. Example: peak
        ' 10 dBm, noise -16.30 dBm, crest 10 dB, no headroom give (10 - 0.741) / 158.5 mW = -12.33
        ' dBm; AveMax 8 dBm gives 7.98 dBm; C1 max is -12.33 dBm.
        Dim dblMaxAveOutput1 As Double, dblMaxAveOutput2 As Double
        'Issue# 3006 - Added code to check max N1 against AVE Max value
        'Calculate the max C1 Value
        dblMaxAveOutput1 = 10 * Log10(((10 ^ (dblMaxPeakOutput / 10) - (31.622776601683793 * 10 ^ (dblMaxNoise / 10))) / ((10 ^ (dblCrestFactor / 10)) * (10 ^ ((dblLNHeadroom) / 10)) * 15.848931924611133)))

        'Calcuating the max C1 value that do not exceed the avg output of the primary channel
        dblMaxAveOutput2 = 10 * Log10(((10 ^ (outputPowerLimits.AveMax / 10)) - (10 ^ (dblMaxNoise / 10))))

        'Issue# 3006, 3013 and 3029 - Code Changes Start
        If (Double.IsNaN(dblMaxAveOutput1) AndAlso Double.IsNaN(dblMaxAveOutput2)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & ControlChars.NewLine & _
            "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf (Double.IsNaN(dblMaxAveOutput1)) Then
            dblC1_tempMax = dblMaxAveOutput2
        ElseIf (Double.IsNaN(dblMaxAveOutput2)) Then
            dblC1_tempMax = dblMaxAveOutput1
        Else
            dblC1_tempMax = Min(dblMaxAveOutput1, dblMaxAveOutput2)
        End If
        'Issue# 3006, 3013 and 3029 - Code Changes End

        If (Double.IsNegativeInfinity(dblC1_tempMax)) Then
            ' This case arises when noise sits exactly on a limit. The checks above reject only
            ' noise strictly above the peak or average limit, so an equal value can make a Log10
            ' argument zero. The bound then becomes -Infinity, and Min keeps it. Example: AveMax 8
            ' dBm with noise at 8 dBm gives Log10(0).
            MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        'if change in C1 leaves the ratio unchanged
        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        ' The C1/N1 range is the C1 range less N1, floored at -30 and capped at 32. Example: N1
        ' -20 dBm with C1 max -12.33 dBm gives an upper bound of 7.67. AveMin -60 dBm gives -40,
        ' which the floor raises to -30.
        m_minVal(0) = outputPowerLimits.AveMin - dblN1_CNR_Val
        'Ensuring that the C1 is not out of range
        If (m_minVal(0) < -30) Then
            m_minVal(0) = -30
        End If

        'C1 max value should be less than avg output of the primary
        'Issue# 3006, 3013 and 3029 - Changed dblC1_Max To dblC1_tempMax
        m_maxVal(0) = dblC1_tempMax - dblN1_CNR_Val
        'Ensuring that the C1 is not out of range
        If (m_maxVal(0) > 32) Then
            m_maxVal(0) = 32
        End If

        m_IsOutOfRange = RangeCheck(dblC1, "C1/N1 Ratio ", m_minVal, m_maxVal, False)

        'No Loss of resolution to compare the upper limit of C1/N1
        If Not m_IsOutOfRange Then
            ' N1 plus C1/N1 is the resulting C1. It gets the same one-decimal comparison and
            ' prompt as the C1 check.
            If (System.Math.Round(dblN1_CNR_Val + dblC1, 1) >= System.Math.Round(outputPowerLimits.AveMax, 1)) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & ControlChars.NewLine & _
                                "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If
        Return m_IsOutOfRange
    End Function
	
End Class 
