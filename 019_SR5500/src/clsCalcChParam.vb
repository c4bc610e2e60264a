' Derives the missing channel power quantities (carrier, noise, their ratio, and the two-carrier
' split) in dB from the values a user entered, and checks entered values against limits read
' through APIInterface. The calculation functions only do dB arithmetic and rounding to 0.1 dB,
' and they do not read the interface they are given. The range checks read bandwidths,
' output-level ranges, cable loss, crest factor and the LN setting. They turn dB to linear power,
' combine the terms, and convert the result back to dB. Each check leaves its verdict in
' m_IsOutOfRange, and the single-channel calculations copy that field into their result, so the
' check for a value should run before the calculation that uses it.
Imports System.Math

Partial Public Class clsCalcChParam
    ' declare variables
    Private m_dValHolder As Double ' assume varibale to hold all values
    ''' <summary>
    ''' Shared lower and upper limit arrays. Every range check overwrites them, either by passing
    ''' them to an interface range query or by ReDim, before handing them to RangeCheck.
    ''' </summary>
    Private m_minVal() As Double ' minimum value
    Private m_maxVal() As Double ' maximum value
    ''' <summary>
    ''' Class-level loop counter shared by every For loop in this class.
    ''' </summary>
    Private i As Integer ' counter
    ''' <summary>
    ''' Result of the most recent range check. It is later copied into singleChParam.IsOutOfRange,
    ''' but the dual and tx results never carry it.
    ''' </summary>
    Private m_IsOutOfRange As Boolean

    ''' <summary>
    ''' One of these two divisors is chosen by noise bandwidth when m_PowerFactor is computed:
    ''' ALPHA_26 above 13, ALPHA_13 at 13 or below.
    ''' </summary>
    Private Const ALPHA_13 As Double = 0.7407  'For 13dB BW
    Private Const ALPHA_26 As Double = 0.8535
    ''' <summary>
    ''' Headroom added to the crest-factor term only when the channel LN-enable parameter reads
    ''' exactly "True".
    ''' </summary>
    Private Const LN_HEADROOM As Double = 12.1 ' 12.1 dB
    ''' <summary>
    ''' Used as the dB term in the exponent of the peak-based maximum in singleChEq1_RangeCheck_C1
    ''' and singleChEq2_RangeCheck_N1.
    ''' </summary>
    Private Const NOISE_CREST_FACTOR As Integer = 15 ' 15 dB for noise
    Private Const RAYLEIGH_CREST_FACTOR As Integer = 12 ' 12 dB for rayleigh
    ''' <summary>
    ''' Clamp bounds for the C/N limits computed in singleChEq2_RangeCheck_C1_N1_Old.
    ''' </summary>
    Private Const CN_MAX As Integer = 32
    Private Const CN_MIN As Integer = -30
    Private Const C1_C2_MAX As Integer = 30
    Private Const C1_C2_MIN As Integer = -30

    Private Const OUTPUT_AVE_MIN_WITHOUT_BC As Integer = -110 ' dBm
    Private Const OUTPUT_AVE_MAX_WITHOUT_BC As Integer = -30 ' dBm
    Private Const OUTPUT_AVE_MIN_WITH_BC As Integer = -80 ' dBm
    Private Const OUTPUT_AVE_MAX_WITH_BC As Integer = -40 ' dBm
    Private Const OUTPUT_AVE_MIN_IF_IO As Integer = -50 ' dBm
    Private Const OUTPUT_AVE_MAX_IF_IO As Integer = -10 ' dBm

    Private Const OUTPUT_AVE_MIN_WITH_WIMAX_BC As Integer = -110 ' dBm
    Private Const OUTPUT_AVE_MAX_WITH_WIMAX_BC As Integer = -35 ' dBm
    Private Const OUTPUT_PEAK_MAX_WITHOUT_BC As Integer = -3 ' dBm
    Private Const OUTPUT_PEAK_MAX_WITH_WIMAX_BC As Integer = -3 ' dBm
    Private Const OUTPUT_PEAK_MAX_IFIO As Integer = -3 ' dBm
    Private Const OUTPUT_PEAK_MAX_WITH_BC As Integer = -13 ' dBm

    ''' <summary>
    ''' Noise-to-carrier bandwidth power factor (NoiseBW / ReceiveBW / alpha). It is recomputed in
    ''' every range check that needs it. Example: 20 over 10 gives 2 / 0.8535 = 2.343.
    ''' </summary>
    Private m_PowerFactor As Double
    Private m_NoiseBW, m_ReceiveBW As Double
    Private m_OutputPow As Double
    Private m_CNRatio As Double
    Private m_MaxOutputPow() As Double
    Private m_MinOutputPow() As Double
    Private m_MaxCNRatio() As Double
    Private m_MinCNRatio() As Double

    ''' <summary>
    ''' Result holders that are refilled and returned by each calculation function of their kind.
    ''' </summary>
    Private singleChParam As Single_ChParam
    Private dual_rxChParam As Dual_Rx_ChParam
    Private txChParam As Tx_ChParam

    ' assign values to channel parameter arrays for equation
    Friend Function singleChEq1(ByVal C1 As Double, ByVal C1_N1 As Double, ByRef localAPIinterface As APIInterface) As Single_ChParam
        ' get all values
        singleChParam.C1 = Math.Round(C1, 1)
        ' N1 is derived from the unrounded inputs and rounded afterwards. For example, C1 -50.04
        ' and C/N 20 give N1 -70.0 (from -70.04).
        singleChParam.N1 = Math.Round(C1 - C1_N1, 1)
        singleChParam.C1_N1 = Math.Round(C1_N1, 1)
        ' Carries the verdict of the last range check run on this instance, not a check of these
        ' values.
        singleChParam.IsOutOfRange = m_IsOutOfRange
        Return singleChParam
    End Function
    Friend Function singleChEq2(ByVal N1 As Double, ByVal C1_N1 As Double, ByRef localAPIinterface As APIInterface) As Single_ChParam
        ' get all values
        singleChParam.C1 = Math.Round(N1 + C1_N1, 1)
        singleChParam.N1 = Math.Round(N1, 1)
        singleChParam.C1_N1 = Math.Round(C1_N1, 1)
        singleChParam.IsOutOfRange = m_IsOutOfRange
        Return singleChParam
    End Function
    Friend Function singleChEq3(ByVal C1 As Double, ByVal N1 As Double, ByRef localAPIinterface As APIInterface) As Single_ChParam
        ' get all values
        singleChParam.C1 = Math.Round(C1, 1)
        singleChParam.N1 = Math.Round(N1, 1)
        ' C/N is the dB difference of the unrounded inputs.
        singleChParam.C1_N1 = Math.Round(C1 - N1, 1)
        singleChParam.IsOutOfRange = m_IsOutOfRange
        Return singleChParam
    End Function
    Friend Function dual_rx_ChEq1(ByVal C1 As Double, ByVal C1_N1 As Double, ByVal C2 As Double, ByVal C2_N2 As Double, ByRef localAPIinterface As APIInterface) As Dual_Rx_ChParam
        ' get all values
        dual_rxChParam.C1 = Math.Round(C1, 1)
        ' Each receiver is solved on its own with the same dB relation as the single-channel case.
        ' No out-of-range flag is copied here.
        dual_rxChParam.N1 = Math.Round(C1 - C1_N1, 1)
        dual_rxChParam.C1_N1 = Math.Round(C1_N1, 1)
        dual_rxChParam.C2 = Math.Round(C2, 1)
        dual_rxChParam.N2 = Math.Round(C2 - C2_N2, 1)
        dual_rxChParam.C2_N2 = Math.Round(C2_N2, 1)
        Return dual_rxChParam
    End Function
    Friend Function dual_rx_ChEq2(ByVal N1 As Double, ByVal C1_N1 As Double, ByVal N2 As Double, ByVal C2_N2 As Double, ByRef localAPIinterface As APIInterface) As Dual_Rx_ChParam
        ' get all values
        dual_rxChParam.C1 = Math.Round(N1 + C1_N1, 1)
        dual_rxChParam.N1 = Math.Round(N1, 1)
        dual_rxChParam.C1_N1 = Math.Round(C1_N1, 1)

        dual_rxChParam.C2 = Math.Round(N2 + C2_N2, 1)
        dual_rxChParam.N2 = Math.Round(N2, 1)
        dual_rxChParam.C2_N2 = Math.Round(C2_N2, 1)

        Return dual_rxChParam
    End Function
    Friend Function dual_rx_ChEq3(ByVal C1 As Double, ByVal N1 As Double, ByVal C2 As Double, ByVal N2 As Double, ByRef localAPIinterface As APIInterface) As Dual_Rx_ChParam
        ' get all values
        dual_rxChParam.C1 = Math.Round(C1, 1)
        dual_rxChParam.N1 = Math.Round(N1, 1)
        dual_rxChParam.C1_N1 = Math.Round(C1 - N1, 1)

        dual_rxChParam.C2 = Math.Round(C2, 1)
        dual_rxChParam.N2 = Math.Round(N2, 1)
        dual_rxChParam.C2_N2 = Math.Round(C2 - N2, 1)

        Return dual_rxChParam
    End Function
    ' txChEq1 : C, C/N, C1C2
    Friend Function txChEq1(ByVal C As Double, ByVal C_N As Double, ByVal C1_C2 As Double, ByRef localAPIinterface As APIInterface) As Tx_ChParam
        ' get all values
        Dim dC2 As Double
        ' Splits total carrier power C into two carriers whose dB difference is C1_C2. Since C =
        ' C2 + 10·log10(10^(C1_C2/10) + 1), C2 is C minus that term. Example: C -50 and C1_C2 10
        ' give 10·log10(11) = 10.41, so C2 = -60.41 and C1 = -50.41. With C1_C2 0, both carriers
        ' are 3.01 dB below C.
        dC2 = C - (10 * Math.Log(Math.Pow(10, (C1_C2 / 10)) + 1, 10))
        Dim dC1 As Double
        dC1 = dC2 + C1_C2

        txChParam.C = Math.Round(C, 1)
        txChParam.N = Math.Round(C - C_N, 1)
        txChParam.C_N = Math.Round(C_N, 1)

        txChParam.C1 = Math.Round(dC1, 1)
        txChParam.C2 = Math.Round(dC2, 1)
        txChParam.C1_C2 = Math.Round(C1_C2, 1)

        ' Uses the unrounded carrier powers against the already rounded N. With C -50, C/N 20 and
        ' C1_C2 10, N is -70.0, so C1_N is 19.6 and C2_N is 9.6.
        txChParam.C1_N = Math.Round(dC1 - txChParam.N, 1)
        txChParam.C2_N = Math.Round(dC2 - txChParam.N, 1)
        Return txChParam
    End Function
    ' txChEq2 : N, C1/N, C2/N
    Friend Function txChEq2(ByVal N As Double, ByVal C1_N As Double, ByVal C2_N As Double, ByRef localAPIinterface As APIInterface) As Tx_ChParam
        ' get all values
        Dim dC1 As Double, dC2 As Double
        dC1 = N + C1_N
        dC2 = N + C2_N

        Dim dC As Double

        ' Total carrier is the linear power sum of the two carriers. Example: N -70 and both
        ' ratios 20 give two carriers at -50, a sum of 2·10^-5, so C is -46.99, rounded to -47.0,
        ' and C/N is 23.0.
        dC = Math.Pow(10, dC1 / 10) + Math.Pow(10, dC2 / 10)
        dC = 10 * Math.Log(dC, 10)
        txChParam.C = Math.Round(dC, 1)
        txChParam.N = Math.Round(N, 1)
        ' C/N is taken from the unrounded total.
        txChParam.C_N = Math.Round(dC - N, 1)

        txChParam.C1 = Math.Round(dC1, 1)
        txChParam.C2 = Math.Round(dC2, 1)
        txChParam.C1_C2 = Math.Round(dC1 - dC2, 1)

        txChParam.C1_N = Math.Round(C1_N, 1)
        txChParam.C2_N = Math.Round(C2_N, 1)
        Return txChParam
    End Function
    ' txChEq3 : C1, C2, N
    Friend Function txChEq3(ByVal C1 As Double, ByVal C2 As Double, ByVal N As Double, ByRef localAPIinterface As APIInterface) As Tx_ChParam
        ' get all values
        Dim dC As Double
        ' Same linear power sum as txChEq2, but the carriers and N are given directly, so every
        ' ratio is a plain dB difference.
        dC = Math.Pow(10, C1 / 10) + Math.Pow(10, C2 / 10)
        dC = 10 * Math.Log(dC, 10)
        txChParam.C = Math.Round(dC, 1)
        txChParam.N = Math.Round(N, 1)
        txChParam.C_N = Math.Round(dC - N, 1)

        txChParam.C1 = Math.Round(C1, 1)
        txChParam.C2 = Math.Round(C2, 1)
        txChParam.C1_C2 = Math.Round(C1 - C2, 1)

        txChParam.C1_N = Math.Round(C1 - N, 1)
        txChParam.C2_N = Math.Round(C2 - N, 1)
        Return txChParam
    End Function

    ' checking wrong values
    Friend Function singleChEq1_RangeCheck_C1_Old(ByVal strC1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dC1 As Double

        ' CType throws if the text is not numeric. No checking is done before the conversion.
        dC1 = CType(strC1, Double)

        ' In AWGN interference mode, the entered carrier is checked only against the channel
        ' output-level range returned by the interface. The code relies on that call to fill
        ' m_minVal and m_maxVal.
        If localAPIinterface.InterferenceParameter(APIConst.INTERF_MODE, 0) = APIConv.InterfModeToString(InterfererModeType.AWGN) Then '            ChanSetOutputLevel
            localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_minVal, m_maxVal)

            m_IsOutOfRange = (RangeCheck(dC1, "C ", m_minVal, m_maxVal))
            Return m_IsOutOfRange
        End If


        Dim dCNRatio As Double
        Dim strCNRatio As String
        Dim dC1_Min, dC1_Max As Double


        ' Outside AWGN mode, the limits depend on the C/N ratio already set on the interferer.
        strCNRatio = localAPIinterface.InterferenceParameter(APIConst.INTERF_CN_RATIO, 0)

        dCNRatio = CType(strCNRatio, Double)
        dC1_Max = dC1 - dCNRatio
        strCNRatio = CType(dC1_Max, String)
        localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_MinOutputPow, m_MaxOutputPow)


        m_NoiseBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_AWGN_BANDWIDTH, 0), Double)
        m_ReceiveBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_RECEIVER_BW, 0), Double)

        ' If the output-level arrays are missing or empty, or either bandwidth is zero, the
        ' function shows an error and reports True without any calculation. The zero-bandwidth
        ' test also guards the divisions that follow.
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 _
         OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' The limit arrays are sized to the number of output-level entries returned, one limit
        ' pair per entry.
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If


        For i = 0 To m_MaxOutputPow.Length - 1
            ' Highest carrier such that carrier plus scaled noise stays within the maximum output.
            ' The maximum's linear power is divided by (power factor + linear C/N) to give noise.
            ' Example: max -30, factor 1 and C/N 0 give 10^-3 / 2, which is -33.01.
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, (m_MaxOutputPow(i) / 10)) / (m_PowerFactor + Math.Pow(10, (dCNRatio / 10))), 10)
            m_minVal(i) = m_MinOutputPow(i) - dCNRatio
        Next

        For i = 0 To m_MaxOutputPow.Length - 1
            ' Adding C/N back converts the noise limits into carrier limits. For the minimum, the
            ' subtraction above and this addition cancel, leaving the raw minimum output level.
            m_maxVal(i) = m_maxVal(i) + dCNRatio
            m_minVal(i) = m_minVal(i) + dCNRatio
        Next


        m_IsOutOfRange = (RangeCheck(dC1, "C ", m_minVal, m_maxVal))
        Return m_IsOutOfRange
    End Function

    Friend Function singleChEq1_RangeCheck_C1(ByVal strC1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dC1 As Double

        dC1 = CType(strC1, Double)

        ' Same AWGN shortcut as the older variant, reported under the label "C1 ".
        If localAPIinterface.InterferenceParameter(APIConst.INTERF_MODE, 0) = APIConv.InterfModeToString(InterfererModeType.AWGN) Then '            ChanSetOutputLevel
            localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_minVal, m_maxVal)

            m_IsOutOfRange = (RangeCheck(dC1, "C1 ", m_minVal, m_maxVal))
            Return m_IsOutOfRange
        End If


        Dim dCNRatio As Double
        Dim strCNRatio As String

        strCNRatio = localAPIinterface.InterferenceParameter(APIConst.INTERF_CN_RATIO, 0)

        dCNRatio = CType(strCNRatio, Double)

        Dim dC1_max As Double
        dC1_max = dC1 - dCNRatio
        strCNRatio = CType(dC1_max, String)

        ' Fills the shared output-power arrays, which are used here only for the missing-data
        ' check below.
        localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_MinOutputPow, m_MaxOutputPow)


        m_NoiseBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_AWGN_BANDWIDTH, 0), Double)
        m_ReceiveBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_RECEIVER_BW, 0), Double)

        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 _
         OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        Dim dMaxOutputPower, dC1Max1, dC1Max2, dC1_Min As Double
        Dim dLN, CableLoss, dCrestFactor As Double
        Dim strLN As String

        ' get frequency mode: range 70-2500 or 4000-6000
        Dim OutPowLimits As OutputPowerLimits

        ' The average and peak output limits come from the RF frequency mode setting.
        OutPowLimits = getOutputPowerLimits(localAPIinterface.Parameter(APIConst.FADER_RF_FREQ_MODE))

        CableLoss = CType(localAPIinterface.ChannelParameter(APIConst.CHAN_CABLE_LOSS, 0), Double)

        strLN = localAPIinterface.ChannelParameter(APIConst.CHAN_LN_ENABLE, 0)
        If strLN = "True" Then
            dLN = LN_HEADROOM
        Else
            dLN = 0
        End If
        dCrestFactor = CType(localAPIinterface.ChannelParameter(APIConst.CHAN_CREST_FAC, 0), Double)

        ' Cable loss lowers every available limit. The peak maximum is kept separately as
        ' dMaxOutputPower.
        OutPowLimits.AveMax = OutPowLimits.AveMax - CableLoss
        dMaxOutputPower = OutPowLimits.PeakMax - CableLoss

        OutPowLimits.AveMin = OutPowLimits.AveMin - CableLoss

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        ' Peak-based carrier maximum. The peak output in linear power is divided by a noise term
        ' set by the crest factor, C/N and power factor, plus a carrier term: crest factor and LN
        ' headroom in linear power times the fixed multiplier. Example: peak -3, C/N 0, factor 1,
        ' crest 0 and LN off give 10^-0.3 / (31.62 + 15.85), which is -19.76.
        dC1Max1 = 10 * Math.Log10(Math.Pow(10, (dMaxOutputPower / 10)) / (Math.Pow(10, ((NOISE_CREST_FACTOR - (dCNRatio + 10 * Math.Log10(m_PowerFactor)) / 10) / 10)) + _
        Math.Pow(10, (dCrestFactor / 10)) * Math.Pow(10, (dLN / 10)) * 15.848931924611133))
        ' Average-based carrier maximum: average max minus 10·log10(factor / linear C/N + 1).
        ' Example: AveMax -30 and factor 1 give -33.01 at C/N 0 and -30.04 at C/N 20. The stricter
        ' of the two maxima wins.
        dC1Max2 = 10 * Math.Log10(Math.Pow(10, (OutPowLimits.AveMax / 10)) / (m_PowerFactor / Math.Pow(10, (dCNRatio / 10)) + 1))

        dC1_Min = OutPowLimits.AveMin

        ReDim m_maxVal(0)
        ReDim m_minVal(0)
        ' A logarithm of a negative argument yields NaN. If both maxima are NaN, the function
        ' shows a message and returns False. If only one is NaN, the other becomes the limit.
        If (Double.IsNaN(dC1Max1) AndAlso Double.IsNaN(dC1Max2)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf (Double.IsNaN(dC1Max1)) Then
            m_maxVal(0) = dC1Max2
        ElseIf (Double.IsNaN(dC1Max2)) Then
            m_maxVal(0) = dC1Max1
        Else
            m_maxVal(0) = Math.Min(dC1Max1, dC1Max2)
        End If
        ' The minimum is the average minimum after cable loss. No C/N adjustment is applied.
        m_minVal(0) = OutPowLimits.AveMin
        m_IsOutOfRange = (RangeCheck(dC1, "C1 ", m_minVal, m_maxVal))


        ' check warning
        If Not m_IsOutOfRange Then
            ' When the rounded C1 reaches the rounded average maximum, the user must confirm.
            ' Answering Yes keeps the value accepted (False), and No rejects it (True).
            If Math.Round(dC1, 1) >= Math.Round(OutPowLimits.AveMax, 1) Then
                ' display warning "Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn "off"."
                Dim res As DialogResult = MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If res = DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        Return m_IsOutOfRange
    End Function

    Friend Function singleChEq1_RangeCheck_C1_N1(ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dCNRatio As Double

        dCNRatio = CType(strC1_N1, Double)

        ' C/N is checked only against the interferer's own C/N range from the interface. No power
        ' arithmetic is involved.
        localAPIinterface.GetInterfererParameterRanges(APIConst.INTERF_CN_RATIO, 0, m_minVal, m_maxVal) '            ChanSetOutputLevel

        m_IsOutOfRange = (RangeCheck(dCNRatio, "C/N Ratio", m_minVal, m_maxVal))
        Return m_IsOutOfRange
    End Function

    Friend Function singleChEq2_RangeCheck_N1_Old(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dN1, dCNRatio As Double

        dN1 = CType(strN1, Double)
        dCNRatio = CType(strC1_N1, Double)


        localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_MinOutputPow, m_MaxOutputPow)

        m_NoiseBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_AWGN_BANDWIDTH, 0), Double)
        m_ReceiveBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_RECEIVER_BW, 0), Double)
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 _
         OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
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
        ' Same noise limits as the older C1 check, but applied directly to N without adding C/N
        ' back. Example: max -30, factor 1 and C/N 0 give a maximum N of -33.01, and the minimum
        ' is the output minimum minus C/N.
        For i = 0 To m_MaxOutputPow.Length - 1
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, (m_MaxOutputPow(i) / 10)) / (m_PowerFactor + Math.Pow(10, (dCNRatio / 10))), 10)
            m_minVal(i) = m_MinOutputPow(i) - dCNRatio
        Next


        m_IsOutOfRange = (RangeCheck(dN1, "N ", m_minVal, m_maxVal))
        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' Entry is N1 with C/N fixed, so the C1 limits (same formulas as singleChEq1_RangeCheck_C1)
    ''' are computed first and then shifted down by C/N.
    ''' </summary>
    Friend Function singleChEq2_RangeCheck_N1(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dN1, dCNRatio As Double
        Dim dMaxOutputPower, dN1Max1, dN1Max2, dN1_Min As Double
        Dim dLN, CableLoss, dCrestFactor As Double
        Dim strLN As String
        Dim dN1_Max, dN1_Lmp As Double

        dN1 = CType(strN1, Double)
        dCNRatio = CType(strC1_N1, Double)


        localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_MinOutputPow, m_MaxOutputPow)

        m_NoiseBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_AWGN_BANDWIDTH, 0), Double)
        m_ReceiveBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_RECEIVER_BW, 0), Double)
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 _
         OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        Dim OutPowLimits As OutputPowerLimits

        ' Same frequency-mode limits, cable-loss adjustment and crest/LN inputs as the C1 check,
        ' so the two checks agree for the same settings.
        OutPowLimits = getOutputPowerLimits(localAPIinterface.Parameter(APIConst.FADER_RF_FREQ_MODE))

        CableLoss = CType(localAPIinterface.ChannelParameter(APIConst.CHAN_CABLE_LOSS, 0), Double)

        strLN = localAPIinterface.ChannelParameter(APIConst.CHAN_LN_ENABLE, 0)
        If strLN = "True" Then
            dLN = LN_HEADROOM
        Else
            dLN = 0
        End If
        dCrestFactor = CType(localAPIinterface.ChannelParameter(APIConst.CHAN_CREST_FAC, 0), Double)

        OutPowLimits.AveMax = OutPowLimits.AveMax - CableLoss
        dMaxOutputPower = OutPowLimits.PeakMax - CableLoss

        OutPowLimits.AveMin = OutPowLimits.AveMin - CableLoss

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        ' Example: peak -3, C/N 20, factor 1, crest 0 and LN off give 10^-0.3 / (19.95 + 15.85),
        ' which is -18.54. The average bound at AveMax -30 is -30.04, so C1 may reach -30.04 and
        ' N1 may reach -50.04.
        dN1Max1 = 10 * Math.Log10(Math.Pow(10, (dMaxOutputPower / 10)) / (Math.Pow(10, ((NOISE_CREST_FACTOR - (dCNRatio + 10 * Math.Log10(m_PowerFactor)) / 10) / 10)) + _
        Math.Pow(10, (dCrestFactor / 10)) * Math.Pow(10, (dLN / 10)) * 15.848931924611133))
        dN1Max2 = 10 * Math.Log10(Math.Pow(10, (OutPowLimits.AveMax / 10)) / (m_PowerFactor / Math.Pow(10, (dCNRatio / 10)) + 1))

        dN1_Min = OutPowLimits.AveMin


        ' As in the C1 check, a double NaN shows a message and returns False, and a single NaN
        ' falls back to the other bound.
        If Double.IsNaN(dN1Max1) AndAlso Double.IsNaN(dN1Max2) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(dN1Max1) Then
            dN1_Max = dN1Max2
        ElseIf (Double.IsNaN(dN1Max2)) Then
            dN1_Max = dN1Max1
        Else
            dN1_Max = Math.Min(dN1Max1, dN1Max2)
        End If
        dN1_Lmp = OutPowLimits.AveMin

        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        ' Noise limits are the carrier limits minus C/N, since N1 = C1 - C/N.
        m_maxVal(0) = dN1_Max - dCNRatio
        m_minVal(0) = dN1_Lmp - dCNRatio

        m_IsOutOfRange = (RangeCheck(dN1, "N1 ", m_minVal, m_maxVal))
        Return m_IsOutOfRange
    End Function

    Friend Function singleChEq2_RangeCheck_C1_N1_Old(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        Dim dN1, dCNRatio As Double

        dN1 = CType(strN1, Double)
        dCNRatio = CType(strC1_N1, Double)


        localAPIinterface.GetChannelParameterRanges(APIConst.CHAN_SET_OUTPUT_LEVEL, 0, m_MinOutputPow, m_MaxOutputPow)

        m_NoiseBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_AWGN_BANDWIDTH, 0), Double)
        m_ReceiveBW = CType(localAPIinterface.InterferenceParameter(APIConst.INTERF_RECEIVER_BW, 0), Double)
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 _
         OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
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
            ' Highest C/N for the entered N: the linear ratio of max output to noise, minus the
            ' power factor, in dB. Example: max -30, N -70 and factor 1 give 10^4 - 1, which is
            ' 40.0, clamped to CN_MAX 32. A ratio of 1 or less gives a zero or negative argument,
            ' which yields -Infinity or NaN, and a NaN passes the clamp unchanged.
            m_maxVal(i) = 10 * Math.Log(Math.Pow(10, (m_MaxOutputPow(i) / 10)) / Math.Pow(10, (dN1 / 10)) - m_PowerFactor, 10)
            If m_maxVal(i) > CN_MAX Then
                m_maxVal(i) = CN_MAX
            End If
            ' Lowest C/N is the minimum output minus N. For example, -110 - (-70) = -40, which is
            ' raised to CN_MIN -30.
            m_minVal(i) = m_MinOutputPow(i) - dN1
            If m_minVal(i) < CN_MIN Then
                m_minVal(i) = CN_MIN
            End If
        Next


        m_IsOutOfRange = (RangeCheck(dCNRatio, "C/N Ratio ", m_minVal, m_maxVal))
        Return m_IsOutOfRange
    End Function


End Class
