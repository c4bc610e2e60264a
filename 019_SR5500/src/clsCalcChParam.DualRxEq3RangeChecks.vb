' Validates user-entered carrier (C) and noise (N) levels in dB before they are applied: channel 0
' carries C1/N1, channel 1 carries C2/N2, and a transmit-side carrier check closes the file. Each
' check reads output limits, cable loss, crest factor, headroom and bandwidths from the passed
' APIInterface. It converts dB terms to linear power so they can be summed against an average
' limit and a peak limit, then converts the remaining room back to dB to build min/max arrays for
' RangeCheck. Intermediate results live in shared class fields that every call overwrites, so
' checks must not interleave. A True result rejects the entered value.
Option Strict Off
Option Explicit On 
Imports SR5500.ElementCode

Partial Public Class clsCalcChParam

    '***************SISO APIS
    Friend Function dual_rx_ChEq3_RangeCheck_N1(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' Checks N1 for channel 0 given C1 in three stages. It first rejects C1 on its own if C1
        ' breaks the peak limit or the average bounds. It then finds the highest total noise that
        ' still fits under both limits. Finally RangeCheck tests N1 against that ceiling and a
        ' floor 32 dB below C1. Both inputs are strings, so a non-numeric C1 or N1 makes CDbl
        ' throw.
        Dim arrayMinC1() As Double
        Dim arrayMaxC1() As Double
        Dim outputPowerLimits_Total As OutputPowerLimits
        Dim cableLoss_CA1 As Double
        Dim c1_dB As Double
        Dim n1_dB As Double
        Dim crestFactor_CA1 As Double
        Dim headroom_CA1 As Double
        Dim min, max, power As Double

        ' The limit set depends on the fader RF frequency mode. Its AveMax and AveMin are adjusted
        ' locally for cable loss further down.
        outputPowerLimits_Total = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))
        ' Cable loss, like every channel value in this function, is read for channel index 0.
        cableLoss_CA1 = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))
        c1_dB = CDbl(strC1)
        n1_dB = CDbl(strN1)
        ' Fills the shared m_MinOutputPow/m_MaxOutputPow arrays for channel 0. In this function
        ' they are only tested for presence and are never used as bounds.
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        ' Rejects the check when the ranges are missing or either bandwidth is zero. A zero
        ' m_ReceiveBW would make m_PowerFactor infinite, and a zero m_NoiseBW would make
        ' 10*Log10(m_PowerFactor) negative infinity.
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' The parameter is compared with the text "True". Any other value leaves the headroom at
        ' zero.
        If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
            headroom_CA1 = LN_HEADROOM
        Else
            headroom_CA1 = 0.0
        End If
        ' Crest factor and headroom are in dB and only enter the peak calculations, never the
        ' average ones.
        crestFactor_CA1 = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))

        ' All limits are lowered by the channel's cable loss so they compare directly with the
        ' entered levels. For example, an AveMax of 0 with 2 dB of loss becomes -2.
        outputPowerLimits_Total.AveMax = outputPowerLimits_Total.AveMax - cableLoss_CA1
        Dim peakLimit As Double = outputPowerLimits_Total.PeakMax - cableLoss_CA1
        outputPowerLimits_Total.AveMin = outputPowerLimits_Total.AveMin - cableLoss_CA1


        ' Multiplies linear carrier power by the crest factor, the headroom and a fixed
        ' multiplier. Because every term multiplies, the dB result equals c1_dB plus crest factor
        ' plus headroom plus the multiplier's dB value.
        Dim c1Cn1_watt_plus_headRoom As Double = 10 * Math.Log10(Math.Pow(10, c1_dB / 10) * Math.Pow(10, crestFactor_CA1 / 10) * Math.Pow(10, headroom_CA1 / 10) * 15.848931924611133)

        ' Returns True without calling RangeCheck or updating m_IsOutOfRange. A C1 whose peak
        ' alone exceeds the limit is therefore rejected whatever N1 is.
        If c1Cn1_watt_plus_headRoom > peakLimit Then
            'The carrier entered can not be greater than the 'peak' limit, regardless of the noise
            MessageBox.Show("C1 is too HIGH." & vbNewLine & "In order to make a change, first you need to reduce the C1 value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        '=======================================================================================================================
        Dim C1Cn1_min_Limit As Double = outputPowerLimits_Total.AveMin
        '=======================================================================================================================

        ReDim arrayMinC1(0)
        ' Single-element bounds arrays: C1 must lie between the cable-adjusted AveMin and AveMax.
        arrayMinC1(0) = C1Cn1_min_Limit
        ReDim arrayMaxC1(0)
        arrayMaxC1(0) = outputPowerLimits_Total.AveMax

        'C1 is checked to be within bounds
        m_IsOutOfRange = RangeCheck(c1_dB, "C1 ", arrayMinC1, arrayMaxC1, True)
        ' A rejected C1 stops the check, so N1 is never tested against bounds derived from an
        ' invalid carrier.
        If m_IsOutOfRange Then Return m_IsOutOfRange
        '=======================================================================================================================

        max = 10 * Math.Log10((Math.Pow(10, peakLimit / 10) - Math.Pow(10, c1_dB / 10) * Math.Pow(10, crestFactor_CA1 / 10) * Math.Pow(10, headroom_CA1 / 10) * 15.848931924611133) / 31.622776601683793) 'peak limit considered
        ' Computes the noise ceiling under the average limit as linear AveMax minus linear
        ' carrier. Example: AveMax 0 and C1 -3 give 1 - 0.501 = 0.499, about -3.02 dB. A C1 equal
        ' to AveMax gives Log10(0) = -Infinity.
        min = 10 * Math.Log10((Math.Pow(10, outputPowerLimits_Total.AveMax / 10) - Math.Pow(10, c1_dB / 10))) 'ave(max) limit considered

        ' Log10 of a negative number is NaN. When only one ceiling is NaN the other is used;
        ' otherwise Math.Min keeps the stricter, lower ceiling.
        If Double.IsNaN(max) AndAlso Double.IsNaN(min) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbNewLine & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(max) Then
            power = min
        ElseIf Double.IsNaN(min) Then
            power = max
        Else
            power = Math.Min(CDbl(max), CDbl(min))
        End If

        ' -Infinity means the binding limit has no linear room left, as with C1 exactly at AveMax,
        ' so no noise level can be added. Math.Min returns -Infinity whenever either ceiling is
        ' -Infinity.
        If Double.IsNegativeInfinity(power) Then
            MessageBox.Show("Noise can not be enabled with the entered value" & vbNewLine & "In order to achieve this value, you have to turn the noise off", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        ' Both shared bound arrays are reset to one element, discarding any contents from earlier
        ' checks.
        ReDim m_maxVal(0)
        ReDim m_minVal(0)
        ' m_PowerFactor is the AWGN bandwidth over the receiver bandwidth, divided by ALPHA_26
        ' when the noise bandwidth is above 13 and by ALPHA_13 otherwise.
        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        ' Subtracting the power factor in dB converts the allowed total noise into the allowed N1
        ' setting. For example, power -3.02 with a factor of 2 gives about -6.03.
        m_maxVal(0) = power - 10 * Math.Log10(m_PowerFactor)
        ' Caps the C1-to-ceiling gap at 32 dB. For example, C1 -3 with a ceiling of -40 leaves a
        ' 37 dB gap, so the ceiling is raised to -35.
        If c1_dB - m_maxVal(0) > 32 Then m_maxVal(0) = c1_dB - 32

        ' A ceiling more than 30 dB above C1 is lowered to C1 + 30.
        If c1_dB - m_maxVal(0) < -30 Then m_maxVal(0) = c1_dB - (-30)
        '=======================================================================================================================
        m_minVal(0) = c1_dB - 32
        ' n1 is checked to be within bounds
        m_IsOutOfRange = RangeCheck(n1_dB, "N1 ", m_minVal, m_maxVal, False)

        ' The result is kept in the shared m_IsOutOfRange as well as returned.
        Return m_IsOutOfRange
        '=======================================================================================================================
    End Function

    ''' <summary>
    ''' Checks C2 per range on channel 1, building one min/max pair for each entry of
    ''' m_MaxOutputPow. Each carrier ceiling is the maximum output minus N2 scaled by the power
    ''' factor.
    ''' </summary>
    Friend Function dual_rx_ChEq3_RangeCheck_C2_Old(ByVal strC2 As String, ByVal strN2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim c2 As Double
        Dim n2 As Double


        ' When channel 1's interferer mode text matches Interf_CA_1, the check is handed to
        ' dual_rx_ChEq1_RangeCheck_C2 and N2 is ignored.
        If localAPIinterface.InterferenceParameter("InterfMode", 1, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interf_CA_1) Then
            '===============================================================
            Return dual_rx_ChEq1_RangeCheck_C2(strC2, localAPIinterface)
            '===============================================================
        End If

        c2 = CDbl(strC2)
        n2 = CDbl(strN2)
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' Both arrays take their length from m_MaxOutputPow. The loop indexes m_MinOutputPow with
        ' the same i, so that array must be at least as long.
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)


        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        For i = 0 To m_MaxOutputPow.Length - 1
            ' Math.Log(x, 10) is a base-10 logarithm. Example: maximum 0, N2 -10 and factor 2 give
            ' 1 - 0.2 = 0.8, about -0.97 dB. Negative room yields NaN.
            m_maxVal(i) = 10 * Math.Log((Math.Pow(10, m_MaxOutputPow(i) / 10) - Math.Pow(10, n2 / 10) * m_PowerFactor), 10)
            ' These two clamps keep each ceiling between N2 - 30 and N2 + 32.
            If m_maxVal(i) - n2 > 32 Then m_maxVal(i) = n2 + 32
            If m_maxVal(i) - n2 < -30 Then m_maxVal(i) = n2 - 30

            ' The floor sits 30 dB under N2 but never below that range's minimum output.
            m_minVal(i) = n2 - 30
            If m_minVal(i) < m_MinOutputPow(i) Then m_minVal(i) = m_MinOutputPow(i)
        Next

        m_IsOutOfRange = RangeCheck(c2, "C2 ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange

    End Function
    ''' <summary>
    ''' Checks C2 for channel 1. N2 is rejected first if it alone breaks the peak or average limit,
    ''' or lies more than 32 dB under AveMin. The function then derives the highest carrier that
    ''' fits beside N2 and clamps the C2 window relative to N2.
    ''' </summary>
    Friend Function dual_rx_ChEq3_RangeCheck_C2(ByVal strC2 As String, ByVal strN2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim c2 As Double

        If localAPIinterface.InterferenceParameter("InterfMode", 1, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interf_CA_1) Then
            '===============================================================
            Return dual_rx_ChEq1_RangeCheck_C2(strC2, localAPIinterface)
            '===============================================================
        End If

        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))

        'Checking the returned values of the call to APIinterface
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        c2 = CDbl(strC2)
        Dim n2_dB As Double = CDbl(strN2)
        Dim outputPowerLimits_Total As OutputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))
        ' Cable loss, crest factor and LN headroom are all read for channel index 1, even though
        ' the local names end in CA1.
        Dim cableLoss_CA1 As Double = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 1, -1))
        Dim headroom_CA1 As Double
        If localAPIinterface.ChannelParameter("ChanLNEnable", 1, -1) = "True" Then
            headroom_CA1 = LN_HEADROOM
        Else
            headroom_CA1 = 0.0
        End If
        Dim crestFactor_CA1 As Double = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 1, -1))

        outputPowerLimits_Total.AveMax = outputPowerLimits_Total.AveMax - cableLoss_CA1
        Dim peakLimit As Double = outputPowerLimits_Total.PeakMax - cableLoss_CA1
        outputPowerLimits_Total.AveMin = outputPowerLimits_Total.AveMin - cableLoss_CA1

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        ' N2 plus the power factor in dB is the noise power counted against the limits. For
        ' example, N2 -20 with a factor of 2 gives about -16.99.
        Dim n2_linear_PowerFactor As Double = n2_dB + 10 * Math.Log10(m_PowerFactor)
        ' The effective noise is multiplied by a fixed factor to get its peak level. Crest factor
        ' and headroom apply only to the carrier, not to noise.
        Dim n2_watt As Double = 10 * Math.Log10(Math.Pow(10.0#, n2_linear_PowerFactor / 10) * 31.622776601683793)

        If n2_watt > peakLimit Then
            'The noise entered can not be greater than the 'peak' limit
            MessageBox.Show("N2 is too HIGH." & vbNewLine & "In order to make a change, first you need to reduce the N2 value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' The average test uses the effective noise without the peak multiplier.
        If n2_linear_PowerFactor > outputPowerLimits_Total.AveMax Then
            'The noise entered can not be greater than the average limit
            MessageBox.Show("N2 is too HIGH." & vbNewLine & "In order to make a change, first you need to reduce the N2 value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' N2 may be at most 32 dB under the cable-adjusted AveMin. For example, an AveMin of -60
        ' rejects any N2 below -92, and the message shows that threshold.
        If n2_dB < outputPowerLimits_Total.AveMin - 32 Then
            MessageBox.Show("N2 is too LOW. It has to be greater than: " & (outputPowerLimits_Total.AveMin - 32).ToString, "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' Computes the carrier ceiling under the peak limit. Linear peak minus the noise's peak
        ' contribution is divided by the carrier's combined crest factor, headroom and fixed
        ' multiplier, then converted back to dB.
        Dim max As Double = 10 * Math.Log10((Math.Pow(10, peakLimit / 10) - Math.Pow(10, n2_linear_PowerFactor / 10) * 31.622776601683793) / (Math.Pow(10, crestFactor_CA1 / 10) * Math.Pow(10, headroom_CA1 / 10) * 15.848931924611133)) 'peak limit considered
        ' Computes the carrier ceiling under the average limit as linear AveMax minus the
        ' effective noise.
        Dim min As Double = 10 * Math.Log10((Math.Pow(10, outputPowerLimits_Total.AveMax / 10) - Math.Pow(10, n2_linear_PowerFactor / 10))) 'ave(max) limit considered

        Dim power As Double

        ' NaN handling mirrors the N1 check: the finite ceiling is used, and when both are finite
        ' the lower one wins.
        If Double.IsNaN(max) AndAlso Double.IsNaN(min) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbNewLine & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(max) Then
            power = min
        ElseIf Double.IsNaN(min) Then
            power = max
        Else
            power = Math.Min(CDbl(max), CDbl(min))
        End If

        ' -Infinity here means the effective noise fills the binding limit exactly.
        If Double.IsNegativeInfinity(power) Then
            MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        'Setting the max and min values
        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        ' The floor becomes the larger of AveMin and N2 - 30. For example, N2 -20 with AveMin -60
        ' gives a gap of -40, which is clamped to -30, so the floor is -50.
        Dim max_temp As Double = outputPowerLimits_Total.AveMin - n2_dB
        If max_temp < -30 Then max_temp = -30
        m_minVal(0) = n2_dB + max_temp

        ' The ceiling becomes the smaller of power and N2 + 32. Power -5 with N2 -20 stays -5,
        ' while power 20 would be cut to 12.
        Dim min_temp As Double = power - n2_dB
        If min_temp > 32 Then min_temp = 32
        m_maxVal(0) = n2_dB + min_temp

        m_IsOutOfRange = RangeCheck(c2, "C2 ", m_minVal, m_maxVal, False)
        If Not m_IsOutOfRange Then
            ' Both sides are rounded to one decimal, so a C2 within rounding of AveMax counts as
            ' at the maximum. The user's Yes/No answer then decides the result, and No turns the
            ' value into a rejection.
            If Math.Round(c2, 1) >= Math.Round(outputPowerLimits_Total.AveMax, 1) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & vbNewLine & "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' Checks N2 per range on channel 1. For each maximum output, the linear room left after C2 is
    ''' divided by the power factor to give the highest N2.
    ''' </summary>
    Friend Function dual_rx_ChEq3_RangeCheck_N2_Old(ByVal strC2 As String, ByVal strN2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim c2 As Double
        Dim n2 As Double

        c2 = CDbl(strC2)
        n2 = CDbl(strN2)
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        For i = 0 To m_MaxOutputPow.Length - 1
            ' Example: maximum 0, C2 -3 and factor 2 give (1 - 0.501) / 2 = 0.249, about -6.03 dB.
            m_maxVal(i) = 10 * Math.Log(((Math.Pow(10, m_MaxOutputPow(i) / 10) - Math.Pow(10, c2 / 10)) / m_PowerFactor), 10)
            ' These clamps keep C2 minus the ceiling within [-30, 32], and the floor is fixed 32
            ' dB below C2.
            If c2 - m_maxVal(i) > 32 Then m_maxVal(i) = c2 - 32
            If c2 - m_maxVal(i) < -30 Then m_maxVal(i) = c2 + 30

            m_minVal(i) = c2 - 32
        Next

        ' Each array holds one entry per output range, matching the C2 per-range check.
        m_IsOutOfRange = RangeCheck(n2, "N2 ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange
    End Function

    Friend Function dual_rx_ChEq3_RangeCheck_N2(ByVal strC2 As String, ByVal strN2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim arrayMinC2() As Double
        Dim arrayMaxC2() As Double
        Dim outputPowerLimits_Total As OutputPowerLimits
        Dim cableLoss_CA2 As Double
        Dim c2_dB As Double
        Dim n2_dB As Double
        Dim crestFactor_CA2 As Double
        Dim headroom_CA2 As Double
        Dim min, max, power As Double

        outputPowerLimits_Total = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))
        cableLoss_CA2 = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 1, -1))
        c2_dB = CDbl(strC2)
        n2_dB = CDbl(strN2)
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 1, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        If localAPIinterface.ChannelParameter("ChanLNEnable", 1, -1) = "True" Then
            headroom_CA2 = LN_HEADROOM
        Else
            headroom_CA2 = 0.0
        End If
        crestFactor_CA2 = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 1, -1))

        outputPowerLimits_Total.AveMax = outputPowerLimits_Total.AveMax - cableLoss_CA2
        Dim peakLimit As Double = outputPowerLimits_Total.PeakMax - cableLoss_CA2
        outputPowerLimits_Total.AveMin = outputPowerLimits_Total.AveMin - cableLoss_CA2


        Dim c2Cn2_watt_plus_headRoom As Double = 10 * Math.Log10(Math.Pow(10, c2_dB / 10) * Math.Pow(10, crestFactor_CA2 / 10) * Math.Pow(10, headroom_CA2 / 10) * 15.848931924611133)

        If c2Cn2_watt_plus_headRoom > peakLimit Then
            'The carrier entered can not be greater than the 'peak' limit, regardless of the noise
            MessageBox.Show("C2 is too HIGH." & vbNewLine & "In order to make a change, first you need to reduce the C2 value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        '=======================================================================================================================
        Dim c2Cn2_min_Limit As Double = outputPowerLimits_Total.AveMin
        '=======================================================================================================================

        ReDim arrayMinC2(0)
        arrayMinC2(0) = c2Cn2_min_Limit
        ReDim arrayMaxC2(0)
        arrayMaxC2(0) = outputPowerLimits_Total.AveMax

        'C2 is checked to be within bounds
        m_IsOutOfRange = RangeCheck(c2_dB, "C2 ", arrayMinC2, arrayMaxC2, True)
        If m_IsOutOfRange Then Return m_IsOutOfRange
        '=======================================================================================================================

        max = 10 * Math.Log10((Math.Pow(10, peakLimit / 10) - Math.Pow(10, c2_dB / 10) * Math.Pow(10, crestFactor_CA2 / 10) * Math.Pow(10, headroom_CA2 / 10) * 15.848931924611133) / 31.622776601683793) 'peak limit considered
        min = 10 * Math.Log10((Math.Pow(10, outputPowerLimits_Total.AveMax / 10) - Math.Pow(10, c2_dB / 10))) 'ave(max) limit considered

        If Double.IsNaN(max) AndAlso Double.IsNaN(min) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbNewLine & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(max) Then
            power = min
        ElseIf Double.IsNaN(min) Then
            power = max
        Else
            power = Math.Min(CDbl(max), CDbl(min))
        End If

        If Double.IsNegativeInfinity(power) Then
            MessageBox.Show("Noise can not be enabled with the entered value" & vbNewLine & "In order to achieve this value, you have to turn the noise off", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        ReDim m_maxVal(0)
        ReDim m_minVal(0)
        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        m_maxVal(0) = power - 10 * Math.Log10(m_PowerFactor)
        If c2_dB - m_maxVal(0) > 32 Then m_maxVal(0) = c2_dB - 32
        If c2_dB - m_maxVal(0) < -30 Then m_maxVal(0) = c2_dB - (-30)

        '=======================================================================================================================
        m_minVal(0) = c2_dB - 32

        'The noise entered is checked to be within bounds
        m_IsOutOfRange = RangeCheck(n2_dB, "N2 ", m_minVal, m_maxVal, False)
        Return m_IsOutOfRange
        '=======================================================================================================================
    End Function
    '***************MIMO APIS
    Friend Function txChEq1_RangeCheck_C_Old(ByVal strC1 As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' Checks a transmit-side carrier on channel 0 while holding the configured C/N ratio
        ' fixed. For each range, the ceiling is the carrier level whose sum with its matching
        ' noise, scaled by the power factor, equals that maximum output.
        Dim c1 As Double
        Dim cn As Double
        c1 = CDbl(strC1)

        ' In Interf_CA_1 mode the raw channel output range is the bound, written straight into
        ' m_minVal/m_maxVal.
        If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Interf_CA_1) Then
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_minVal, m_maxVal, -1)
            m_IsOutOfRange = RangeCheck(c1, "C ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange
        End If

        'Setting the C/N
        Dim CN_txt As String = localAPIinterface.InterferenceParameter("InterfCNRatio", 0, -1)
        Dim CNratio As Double = CDbl(CN_txt)

        'Setting the N
        cn = c1 - CNratio
        Dim n As String = CStr(cn)

        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))
        'Checking the returned values of the call to APIinterface
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If
        ' These arrays are sized per range, replacing whatever the earlier branch or earlier
        ' checks left in them.
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        'Setting the max and min values
        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        For i = 0 To m_MaxOutputPow.Length - 1
            ' Solving c + PF*c/CN = Max in linear terms gives c = Max*CN/(PF+CN). This line
            ' computes Max/(PF+CN) in dB, and the next loop adds CN. Example: Max 0, PF 1 and CN 0
            ' dB give 1/2, which is -3.01 dB.
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, m_MaxOutputPow(i) / 10) / (m_PowerFactor + Math.Pow(10, CNratio / 10)), 10)
            ' CNratio is subtracted here and added back in the next loop, so each floor ends up
            ' equal to m_MinOutputPow(i).
            m_minVal(i) = (m_MinOutputPow(i) - CNratio)
        Next

        ' Adding CNratio turns the per-range values into carrier levels in dB.
        For i = 0 To m_MaxOutputPow.Length - 1
            m_maxVal(i) = m_maxVal(i) + CNratio
            m_minVal(i) = m_minVal(i) + CNratio
        Next
        'Check if c1 is within range
        m_IsOutOfRange = RangeCheck(c1, "C ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange
        '=======================================================================================================================
    End Function
End Class
