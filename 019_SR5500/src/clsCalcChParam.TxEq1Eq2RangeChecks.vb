Imports System.Windows.Forms
Imports Miroria.WirelessChEmulator

Partial Public Class clsCalcChParam

#Region " Eq 1 & 3 Range Checking "
    ''' <summary>
    '''  C range in 'txChEq1_RangeCheck_C()'
    ''' </summary>
    ''' <param name="strC">C value in char</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq1_RangeCheck_C(ByVal strC As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Returns True when the entered C is out of range or the operator declines the warning.
        Dim C As Double
        C = CDbl(strC)

        ' In C/N-ratio interference mode only the command range for the output level applies, and
        ' the power formulas below are skipped.
        If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(InterfererModeType.CNRatio) Then
            'Get The Min/Max values through GUI limits and command limits
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_minVal, m_maxVal, -1)
            'Call the range checking function to see if C value is within the min max values
            m_IsOutOfRange = RangeCheck(C, "C ", m_minVal, m_maxVal, False)
            'Return whether the C value is in or out of range
            Return m_IsOutOfRange
        End If

        '*************** Eqn1 range checking if fadings/ss All Off and AWgn On *****************
        Dim CNRinput As Double      'C/N source value in double
        Dim CrestFactor As Double   'Crest Factor value in double
        Dim LNDefault As Double
        Dim LNState As String

        Dim powerLimits As OutputPowerLimits
        Dim MaxADCPower As Double       'Max output power (TotalOutputPower)
        Dim MaxOutputPower As Double    'To save the OptMaxOutputPow

        Dim OptTotOutputPow As Double

        Dim CableLoss As Double         'Cable loss value in double

        CNRinput = CDbl(localAPIinterface.InterferenceParameter("InterfCNRatio", 0, -1))

        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        ' This guard must run before any ReDim or any division by m_ReceiveBW. With a zero
        ' bandwidth the power factor would be Infinity, or Log10(0), instead of a number. The
        ' check is reported as out of range.
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
            (m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) OrElse _
            m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then               '-- Error in GetChannelParameterRanges --

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'For security reason set the flag be true
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        '1. On MS get the product output level (OptMaxOutputPow, OptMinOutputPow) from GUI
        powerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        '2. Get Cable events applied for this channel (OptCableLoss)
        CableLoss = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

        '3. Supply Events apply to this channel (OptLNState = Default) from GUI
        LNState = localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1)
        ' Only the exact text "True" enables the headroom; any other text counts as off.
        If LNState = "True" Then
            LNDefault = LN_HEADROOM
        Else
            LNDefault = 0
        End If

        'Get the crest factor value
        CrestFactor = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))

        'Apply the cable loss to the limits
        powerLimits.AveMax = powerLimits.AveMax - CableLoss
        ' Each limit is reduced by the same cable loss in dB. For example, PeakMax 10 with a loss
        ' of 2 gives MaxADCPower 8.
        MaxADCPower = powerLimits.PeakMax - CableLoss
        powerLimits.AveMin = powerLimits.AveMin - CableLoss

        ' For example, NoiseBW 20 and ReceiveBW 10 give 2 / 0.8535 = 2.343. NoiseBW 10 and
        ' ReceiveBW 5 give 2 / 0.7407 = 2.700.
        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If
        'Calculate the maximum adder active channel can handle
        OptTotOutputPow = 10 * Math.Log10(Math.Pow(10, MaxADCPower / 10) _
                                        / ((Math.Pow(10, (15 - _
                                                            (CNRinput + 10 * Math.Log10(m_PowerFactor)) / 10) / 10)) _
                                        + Math.Pow(10, CrestFactor / 10) * Math.Pow(10, LNDefault / 10) * 15.848931924611133))

        ' Average-power bound: the carrier plus the noise it implies (PowerFactor / 10^(C/N/10) of
        ' the carrier) must fit under AveMax. For example, PowerFactor 1 and C/N 0 halve the
        ' power, which is about -3 dB.
        MaxOutputPower = 10 * Math.Log10(Math.Pow(10, powerLimits.AveMax / 10) _
                                            / (m_PowerFactor / Math.Pow(10, CNRinput / 10) + 1))
        ' Only one bound pair is built here, whatever length the hardware ranges had.
        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        ' Log10 of a negative linear value gives NaN. Each formula can fail on its own, so they
        ' are tested separately.
        If Double.IsNaN(OptTotOutputPow) AndAlso Double.IsNaN(MaxOutputPower) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        End If

        ' The bound that is a number is used. When both are numbers, the tighter one wins.
        If Double.IsNaN(OptTotOutputPow) Then
            m_maxVal(0) = MaxOutputPower
        ElseIf Double.IsNaN(MaxOutputPower) Then
            m_maxVal(0) = OptTotOutputPow
        Else
            m_maxVal(0) = Math.Min(OptTotOutputPow, MaxOutputPower)
        End If

        m_minVal(0) = powerLimits.AveMin

        'Call the range checking function to see if C value is within the min max values
        m_IsOutOfRange = RangeCheck(C, "C ", m_minVal, m_maxVal, False)

        ' The warning is only asked when the value passed the range check. Answering No turns the
        ' result into out of range.
        If m_IsOutOfRange = False Then
            '                            'set C to max
            If Math.Round(C, 1) >= Math.Round(powerLimits.AveMax, 1) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", "Warning", _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        'Return whether the C value is in or out of range
        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' Eq1 C/N ratio range in 'txChEq1_RangeCheck_C_N'
    ''' </summary>
    ''' <param name="strC_N">C/N value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq1_RangeCheck_C_N_Old(ByVal strC_N As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Checks C/N only against the interferer command range, with no power calculation.
        Dim CN As Double
        CN = CDbl(strC_N)


        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetInterfererParameterRanges("InterfCNRatio", 0, m_minVal, m_maxVal, -1)

        'Call the range checking function to see if CN value is within the min max values
        m_IsOutOfRange = RangeCheck(CN, "C/N ", m_minVal, m_maxVal, False)

        'Return whether the CN value is in or out of range
        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' Eq1 C/N ratio range in 'txChEq1_RangeCheck_C_N'
    ''' </summary>
    ''' <param name="strC_N">C/N value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq1_RangeCheck_C_N(ByVal strC_N As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' Checks C/N only against the interferer command range. The result is True when the value
        ' is out of range.
        Dim CN As Double
        CN = CDbl(strC_N)

        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetInterfererParameterRanges("InterfCNRatio", 0, m_minVal, m_maxVal, -1)

        'Call the range checking function to see if CN value is within the min max values
        m_IsOutOfRange = RangeCheck(CN, "C/N ", m_minVal, m_maxVal, False)

        'Return whether the CN value is in or out of range
        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' Eq3 C1/C2 range in 'txChEq3_RangeCheck_C1_C2'
    ''' </summary>
    ''' <param name="strC1_C2">C1/C2 value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq1_RangeCheck_C1_C2_Old(ByVal strC1_C2 As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Checks C1/C2 against the range of the second relative power entry (index 1).
        Dim C1_C2 As Double
        C1_C2 = CDbl(strC1_C2)

        'Get The Min/Max values through GUI limits and command limits
        'ChanReltPow* (Channel, 1:2, MinVal, MaxVal) - Value is percentage
        localAPIinterface.GetChannelParameterRanges("ChanReltPow", 1, m_minVal, m_maxVal, -1)

        'Call the range checking function to see if C1_C2 value is within the min max values
        m_IsOutOfRange = RangeCheck(C1_C2, "C1/C2 ", m_minVal, m_maxVal, False)

        'Return whether the C1_C2 value is in or out of range
        Return m_IsOutOfRange
    End Function


    ''' <summary>
    ''' Eq3 C1/C2 range in 'txChEq3_RangeCheck_C1_C2'
    ''' </summary>
    ''' <param name="strC1_C2">C1/C2 value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq1_RangeCheck_C1_C2(ByVal strC1_C2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' Checks C1/C2 against the range of the second relative power entry (index 1). The result
        ' is True when the value is out of range.
        Dim C1_C2 As Double
        C1_C2 = CDbl(strC1_C2)

        'Get The Min/Max values through GUI limits and command limits
        'ChanReltPow* (Channel, 1:2, MinVal, MaxVal) - Value is percentage
        localAPIinterface.GetChannelParameterRanges("ChanReltPow", 1, m_minVal, m_maxVal, -1)

        'Call the range checking function to see if C1_C2 value is within the min max values
        m_IsOutOfRange = RangeCheck(C1_C2, "C1/C2 ", m_minVal, m_maxVal, False)

        'Return whether the C1_C2 value is in or out of range
        Return m_IsOutOfRange
    End Function

#End Region

#Region " Eq 2 & 4 Range Checking "

    ''' <summary>
    ''' Eq2 N, C1/N, C2/N range in 'txChEq2_RangeCheck_N'
    ''' Both C1 & C2 are on.
    ''' </summary>
    ''' <param name="strN">N value</param>
    ''' <param name="strC1_N">C1/N value</param>
    ''' <param name="strC2_N">C2/N value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq2_RangeCheck_N_Old(ByVal strN As String, ByVal strC1_N As String, ByVal strC2_N As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Builds one N bound pair per hardware range entry from the combined C/N of both carriers.
        Dim N As Double
        Dim C1_N As Double
        Dim C2_N As Double
        Dim CN As Double

        N = CDbl(strN)
        C1_N = CDbl(strC1_N)
        C2_N = CDbl(strC2_N)

        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
            (m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) OrElse _
            m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then               '-- Error in GetChannelParameterRanges --

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'For security reason set the flag be true
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' The bounds are sized to match the hardware ranges before the loop fills them.
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If


        ' C1/N and C2/N are added as linear powers. For example, 10 dB and 10 dB give 10*log10(20)
        ' = 13.0.
        CN = Math.Round((10 * Math.Log(Math.Pow(10, C1_N / 10) + Math.Pow(10, C2_N / 10), 10)), 1)

        For i = 0 To m_MaxOutputPow.Length - 1
            'all MaxVal = 10*Log10( 10^(m_MaxOutputPow(i)/10)/(m_PowerFactor+10^((CN)/10)) )
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, m_MaxOutputPow(i) / 10) _
                                        / (m_PowerFactor + Math.Pow(10, (CN) / 10)), 10)
            ' N = C - C/N, so the lowest carrier level less the combined C/N is the lowest N.
            m_minVal(i) = m_MinOutputPow(i) - CN
        Next

        'Call the range checking function to see if N value is within the min max values
        m_IsOutOfRange = RangeCheck(N, "N ", m_minVal, m_maxVal, False)

        'Return whether the N value is in or out of range
        Return m_IsOutOfRange

    End Function

    ''' <summary>
    ''' Eq2 N, C1/N, C2/N range in 'txChEq2_RangeCheck_N'
    ''' Both C1 & C2 are on.
    ''' </summary>
    ''' <param name="strN">N value</param>
    ''' <param name="strC1_N">C1/N value</param>
    ''' <param name="strC2_N">C2/N value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq2_RangeCheck_N(ByVal strN As String, ByVal strC1_N As String, ByVal strC2_N As String, ByRef localAPIinterface As APIInterface) As Boolean
        'Input Variables
        Dim N As Double
        Dim C1_N As Double
        Dim C2_N As Double
        'Process variables
        Dim CN As Double
        Dim CrestFactor As Double = 0
        Dim LNDefault As Double

        ' The carrier limits are worked out as in the single-carrier C check. They are then
        ' shifted by the combined C/N into limits for N.
        N = CDbl(strN)
        C1_N = CDbl(strC1_N)
        C2_N = CDbl(strC2_N)

        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
           (m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) OrElse _
           m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then               '-- Error in GetChannelParameterRanges --

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'For security reason set the flag be true
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)


        ' C1/N and C2/N are added as linear powers and rounded to 0.1 dB. For example, 10 dB and
        ' 13 dB give 14.8.
        CN = Math.Round((10 * Math.Log(Math.Pow(10, C1_N / 10) + Math.Pow(10, C2_N / 10), 10)), 1)
        'In GUI: Max_output_power_capabilty - ChanCableLoss
        Dim powerLimits As OutputPowerLimits
        Dim MaxADCPower As Double       'Max output power (TotalOutputPower)
        Dim MaxOutputPower As Double    'To save the OptMaxOutputPow


        Dim OptTotOutputPow As Double

        Dim CableLoss As Double         'Cable loss value in double

        '1. On MS get the product output level (OptMaxOutputPow, OptMinOutputPow) from GUI
        powerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        '2. Get Cable events apply for this channel (OptCableLoss)
        CableLoss = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

        '3. Supply Events apply to this channel (OptLNState = Default) from GUI
        Dim LNState As String = localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1)
        If LNState = "True" Then
            LNDefault = LN_HEADROOM
        Else
            LNDefault = 0
        End If

        'Get the crest factor value
        CrestFactor = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))

        'Apply the cable loss to the limits
        powerLimits.AveMax = powerLimits.AveMax - CableLoss
        MaxADCPower = powerLimits.PeakMax - CableLoss
        powerLimits.AveMin = powerLimits.AveMin - CableLoss

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If
        'Calculate the maximum adder active channel can handle
        OptTotOutputPow = 10 * Math.Log10(Math.Pow(10, MaxADCPower / 10) _
                                        / ((Math.Pow(10, (15 - _
                                                            (CN + 10 * Math.Log10(m_PowerFactor)) / 10) / 10)) _
                                        + Math.Pow(10, CrestFactor / 10) * Math.Pow(10, LNDefault / 10) * 15.848931924611133))


        MaxOutputPower = 10 * Math.Log10(Math.Pow(10, powerLimits.AveMax / 10) _
                                            / (m_PowerFactor / Math.Pow(10, CN / 10) + 1))

        ' This replaces the arrays sized above with one bound pair.
        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        If Double.IsNaN(OptTotOutputPow) AndAlso Double.IsNaN(MaxOutputPower) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        End If

        ' Subtracting CN turns a carrier power bound into an N bound, because N = C - C/N.
        If Double.IsNaN(OptTotOutputPow) Then
            m_maxVal(0) = MaxOutputPower - CN
        ElseIf Double.IsNaN(MaxOutputPower) Then
            m_maxVal(0) = OptTotOutputPow - CN
        Else
            m_maxVal(0) = Math.Min(OptTotOutputPow, MaxOutputPower) - CN
        End If

        m_minVal(0) = powerLimits.AveMin - CN

        'Call the range checking function to see if N value is within the min max values
        m_IsOutOfRange = RangeCheck(N, "N ", m_minVal, m_maxVal, False)

        If m_IsOutOfRange = False Then
            '                            'set C to max
            If Math.Round(N + CN, 1) >= Math.Round(powerLimits.AveMax, 1) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", "Warning", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        'Return whether the N value is in or out of range
        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' Eq2 C1/N range in 'txChEq2_RangeCheck_C1_N'
    ''' </summary>
    ''' <param name="strN">N value</param>
    ''' <param name="strC1_N">C1/N value</param>
    ''' <param name="strC2_N">C2/N value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq2_RangeCheck_C1_N(ByVal strN As String, ByVal strC1_N As String, ByVal strC2_N As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' Bounds C1/N from the noise level, the fixed C2/N and the hardware power limits. The
        ' result is True when C1/N is out of range or N itself cannot be produced.
        Dim N, C1_N, C2_N, C2Pow, CableLoss, CrestFactor, LNDefault As Double
        Dim powerLimits As OutputPowerLimits
        Dim MaxADCPower, NoisePow, PeakNoisePow As Double
        Dim OptTotOutputPow, MaxOutputPower, MaxCarrierPow As Double
        Dim MinCNR, MinTotalC, MaxCNR, MaxTotalC As Double
        Dim MaxC1Pow, MinC1Pow As Double


        'Input arguments to DLL
        N = CDbl(strN)
        C1_N = CDbl(strC1_N)
        C2_N = CDbl(strC2_N)

        'On MS get the product mix output level (i.e. MaxOutputPower,MinOutputPower)  from GUI
        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
           (m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) OrElse _
           m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then               '-- Error in GetChannelParameterRanges --

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'For security reason set the flag be true
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        'Get the product output level limits
        powerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        'Get the cable loss applied for this channel
        CableLoss = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

        'Get the LN state of this channel
        If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
            LNDefault = LN_HEADROOM
        Else
            LNDefault = 0
        End If

        'Get the crest factor value
        CrestFactor = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))

        'Apply the cable loss to the limits
        powerLimits.AveMax = powerLimits.AveMax - CableLoss
        MaxADCPower = powerLimits.PeakMax - CableLoss
        powerLimits.AveMin = powerLimits.AveMin - CableLoss

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        'Noise power in the noise bandwidth and its peak
        NoisePow = N + 10 * Math.Log10(m_PowerFactor)
        ' The peak noise is the average noise power scaled by a fixed linear factor.
        PeakNoisePow = 10 * Math.Log10(Math.Pow(10, NoisePow / 10) * 31.622776601683793)

        ' The N checks here return True directly and leave m_IsOutOfRange as it was before the
        ' call.
        If PeakNoisePow > MaxADCPower Then
            MessageBox.Show("N is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        If NoisePow > powerLimits.AveMax Then
            MessageBox.Show("N is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' N may sit at most 32 dB below the minimum average level.
        If N < powerLimits.AveMin - 32 Then
            MessageBox.Show("N is too LOW. N has to be greater than: " & (powerLimits.AveMin - 32).ToString(), "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        'Calculate the maximum carrier power the channel can handle
        OptTotOutputPow = 10 * Math.Log10((Math.Pow(10, MaxADCPower / 10) - Math.Pow(10, NoisePow / 10) * 31.622776601683793) _
                                        / (Math.Pow(10, CrestFactor / 10) * Math.Pow(10, LNDefault / 10) * 15.848931924611133))
        ' Average-power headroom left for the carriers after the noise, in linear terms.
        MaxOutputPower = 10 * Math.Log10(Math.Pow(10, powerLimits.AveMax / 10) - Math.Pow(10, NoisePow / 10))

        If Double.IsNaN(OptTotOutputPow) AndAlso Double.IsNaN(MaxOutputPower) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        End If

        If Double.IsNaN(OptTotOutputPow) Then
            MaxCarrierPow = MaxOutputPower
        ElseIf Double.IsNaN(MaxOutputPower) Then
            MaxCarrierPow = OptTotOutputPow
        Else
            MaxCarrierPow = Math.Min(OptTotOutputPow, MaxOutputPower)
        End If

        ' An available power of exactly zero gives Log10(0) = -Infinity. No carrier level is then
        ' possible, so the value is rejected.
        If Double.IsNegativeInfinity(MaxCarrierPow) Then
            MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        'Min total C/N and total carrier power
        MinCNR = powerLimits.AveMin - N
        ' The total C/N is held between -30 and 32 dB at both ends.
        If MinCNR < -30 Then
            MinCNR = -30
        End If
        MinTotalC = MinCNR + N

        'Max total C/N and total carrier power
        MaxCNR = MaxCarrierPow - N
        If MaxCNR > 32 Then
            MaxCNR = 32
        End If
        ' For example, MaxCarrierPow 5 and N -40 give a C/N of 45, which is clamped to 32, so
        ' MaxTotalC is -8.
        MaxTotalC = MaxCNR + N

        'Power of C2
        C2Pow = C2_N + N

        'Here is the max value for C1
        MaxC1Pow = 10 * Math.Log10(Math.Pow(10, MaxTotalC / 10) - Math.Pow(10, C2Pow / 10))
        ' C1 may be at most 30 dB above C2.
        If Double.IsNaN(MaxC1Pow) Then
            MaxC1Pow = C2Pow + 30
        Else
            MaxC1Pow = Math.Min(MaxC1Pow, C2Pow + 30)
        End If

        'Here is the min value for C1
        If C2Pow < MinTotalC Then
            MinC1Pow = 10 * Math.Log10(Math.Pow(10, MinTotalC / 10) - Math.Pow(10, C2Pow / 10))
            MinC1Pow = Math.Max(MinC1Pow, C2Pow - 30)
        Else
            MinC1Pow = C2Pow - 30
        End If

        ' The powers are turned back into ratios against N and held within -30 to 32 dB.
        m_minVal(0) = Math.Max(MinC1Pow - N, -30)
        m_maxVal(0) = Math.Min(MaxC1Pow - N, 32)

        'Call the range checking function to see if C1/N value is within the min max values
        m_IsOutOfRange = RangeCheck(C1_N, "C1/N ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange

    End Function
    Friend Function txChEq2_RangeCheck_C1_N_Old(ByVal strN As String, ByVal strC1_N As String, ByVal strC2_N As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Builds C1/N bounds per hardware range entry, with C2/N fixed.
        Dim N As Double
        Dim C1_N As Double
        Dim C2_N As Double
        Dim C_LN As Double

        N = CDbl(strN)
        C1_N = CDbl(strC1_N)
        C2_N = CDbl(strC2_N)
        'On MS get the product mix output level (i.e. MaxOutputPower,MinOutputPower)  from GUI
        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
        (m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) OrElse _
        m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then               '-- Error in GetChannelParameterRanges --

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'For security reason set the flag be true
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

        'Calculate the maximum adder active channel can handle
        For i = 0 To m_MaxOutputPow.Length - 1
            'Calculate the C1 over N ratio. Noted attenuator, amplifier is off
            C_LN = 10 * Math.Log(Math.Pow(10, m_MaxOutputPow(i) / 10) / Math.Pow(10, N / 10) - m_PowerFactor, 10)
            If C_LN > 32 Then
                C_LN = 32
            End If
            ' C2/N is taken out of the total C/N in linear terms to leave the room for C1/N. This
            ' gives NaN when C2/N is at or above the total.
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, C_LN / 10) - Math.Pow(10, C2_N / 10), 10)

            If (m_maxVal(i) - C2_N) > 30 Then
                m_maxVal(i) = C2_N + 30
            End If

            'Here is the min value for C1
            m_minVal(i) = C2_N - 30

            ' Only when C2 alone falls below the lowest output level does C1 have to fill the gap.
            ' Otherwise C1/N may go down to 30 dB below C2/N.
            If C2_N + N < m_MinOutputPow(i) Then
                m_minVal(i) = 10 * Math.Log((Math.Pow(10, m_MinOutputPow(i) / 10) - Math.Pow(10, (C2_N + N) / 10)) / Math.Pow(10, N / 10), 10)
                If C2_N - m_minVal(i) > 30 Then
                    m_minVal(i) = C2_N - 30
                End If
            Else
                m_minVal(i) = C2_N - 30
            End If

        Next

        'Call the range checking function to see if C1/N value is within the min max values
        m_IsOutOfRange = RangeCheck(C1_N, "C1/N ", m_minVal, m_maxVal, False)

        Return m_IsOutOfRange

    End Function



    ''' <summary>
    ''' Eq2 C2/N range in 'txChEq2_RangeCheck_C2_N'
    ''' </summary>
    ''' <param name="strN">N value</param>
    ''' <param name="strC1_N">C1/N value</param>
    ''' <param name="strC2_N">C2/N value</param>
    ''' <param name="localAPIinterface">Global instance of APIInterface</param>
    Friend Function txChEq2_RangeCheck_C2_N_Old(ByVal strN As String, ByVal strC1_N As String, ByVal strC2_N As String, ByRef localAPIinterface As APIInterface) As Boolean

        ' Mirror of the C1/N calculation with the roles swapped: C1/N is fixed and C2/N is bounded
        ' per hardware range entry.
        Dim N As Double
        Dim C1_N As Double
        Dim C2_N As Double
        Dim C_LN As Double

        N = CDbl(strN)
        C1_N = CDbl(strC1_N)
        C2_N = CDbl(strC2_N)

        'Get The Min/Max values through GUI limits and command limits
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
            (m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) OrElse _
            m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then               '-- Error in GetChannelParameterRanges --

            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'For security reason set the flag be true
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

        'Calculate the maximum adder active channel can handle
        For i = 0 To m_MaxOutputPow.Length - 1
            'Calculate the C1 over N ratio. Noted attenuator, amplifier is off
            C_LN = 10 * Math.Log(Math.Pow(10, m_MaxOutputPow(i) / 10) / Math.Pow(10, N / 10) - m_PowerFactor, 10)
            If C_LN > 32 Then
                C_LN = 32
            End If
            ' C1/N is taken out of the total C/N in linear terms to leave the room for C2/N.
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, C_LN / 10) - Math.Pow(10, C1_N / 10), 10)

            If (m_maxVal(i) - C1_N) > 30 Then
                m_maxVal(i) = C1_N + 30
            End If

            'Here is the min value for C2
            m_minVal(i) = C1_N - 30

            ' Only when C1 alone falls below the lowest output level does C2 have to fill the gap.
            If C1_N + N < m_MinOutputPow(i) Then
                m_minVal(i) = 10 * Math.Log((Math.Pow(10, m_MinOutputPow(i) / 10) - Math.Pow(10, (C1_N + N) / 10)) / Math.Pow(10, N / 10), 10)
                If C1_N - m_minVal(i) > 30 Then
                    m_minVal(i) = C1_N - 30
                End If
            Else
                m_minVal(i) = C1_N - 30
            End If

        Next

        'Call the range checking function to see if C2_N value is within the min max values
        m_IsOutOfRange = RangeCheck(C2_N, "C2/N ", m_minVal, m_maxVal, False)

        'Return whether the C2_N value is in or out of range
        Return m_IsOutOfRange

    End Function

#End Region

End Class
