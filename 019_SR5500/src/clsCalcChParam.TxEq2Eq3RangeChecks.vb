' Validates a value typed into a transmit-channel equation before it is applied: C2/N against N
' and C1/N, or an absolute C1 or C2 against the other carrier and N. Each function parses the
' strings with CDbl, reads output-power ranges, noise and receiver bandwidths, cable loss, LN
' state and crest factor through APIinterface, and works out a dB window. It stores the window in
' the shared arrays m_minVal/m_maxVal, passes it to RangeCheck, and keeps the verdict in
' m_IsOutOfRange. A return of True means the entered value is rejected. The class fields
' m_MinOutputPow, m_MaxOutputPow, m_NoiseBW, m_ReceiveBW and m_PowerFactor are overwritten on
' every call. The C1 and C2 checks use a simpler two-carrier power sum in Basic interferer mode
' and include noise limits in every other mode.
Option Explicit On
Imports Miroria.WirelessChEmulator

Partial Public Class clsCalcChParam

#Region "Variables"

#End Region

#Region "Const"
#End Region

#Region "FUNCTIONS"

#Region "Variables"
    'Caluculation related

#End Region

#Region "Interface Command RunRangeCheck"

#Region "C2/N"
    ''' <summary>
    ''' Checks C2/N against limits built from N, C1/N and the channel's power ranges, and returns
    ''' True to reject. CDbl throws on text that is not numeric. Only index 0 of the limit arrays is
    ''' written here.
    ''' </summary>
    Friend Function txChEq2_RangeCheck_C2_N(ByVal strN As String, ByVal strC1_N As String, ByVal strC2_N As String, ByRef localAPIinterface As APIinterface) As Boolean

        Dim c1 As Double
        Dim c1_n As Double
        Dim c2_n As Double
        Dim CalcCF As Double
        Dim RFPower As Double
        Dim curLNHeadroom As Double
        Dim n As Double
        Dim maxOutputPowerX As Double
        Dim maxTriggerLimit As Double
        Dim maxC2 As Double
        Dim newMaxTriggerLimit As Double
        Dim limit32 As Double
        Dim actLowerLimit As Double
        Dim minTriggerLimit As Double
        Dim minTrigLimitTot As Double
        Dim maxTriggerLimitStep1 As Double
        Dim maxTrigLimitTot As Double
        Dim actUpperLimit As Double
        Dim crestUpperLimit As Double

        '1. Get the Toolbar's values in DB format
        n = CDbl(strN)

        ' C1/N is relative to N: the absolute carrier used later is c1 = c1_n + n, in dBm.
        c1_n = CDbl(strC1_N)
        c2_n = CDbl(strC2_N)

        '2. Get the Max and Min Output power of the Affected channel (in dBm)
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)


        ' 3. Get the Noise Bandwidth and Receiver Bandwidth from SR5500

        m_NoiseBW = CType(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1), Double)
        ' A zero for either bandwidth sends the call to the error return below, before m_ReceiveBW
        ' is used as a divisor in the power factor.
        m_ReceiveBW = CType(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1), Double)


        'Return error value
        If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
            m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
            m_NoiseBW = 0.0 OrElse m_ReceiveBW = 0.0) Then
            ' True makes the caller treat the value as out of range. No limits are computed.
            MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' The arrays are sized by the number of output-power entries, but this method fills only
        ' index 0.
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        ' The limits hold AveMax, AveMin and PeakMax for the current RF frequency mode. All three
        ' are shifted by the cable loss below before any comparison.
        Dim ranges As OutputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        'calculate the LN-Headroom values
        CalcCF = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

        ' LN headroom feeds only crestUpperLimit. When LN is off it adds 0 dB, which is a linear
        ' factor of 1.
        If (localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True") Then
            curLNHeadroom = LN_HEADROOM
        Else
            curLNHeadroom = 0.0
        End If


        'Decide the statistic (Peak/Avg) based on crest factor
        RFPower = CType(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1), Double)

        ' Subtracting cable loss moves the device limits to the level where N and the carriers are
        ' entered. For example, AveMax 10 with loss 3 gives 7. PeakMax is kept in maxOutputPowerX,
        ' while AveMax and AveMin are overwritten in place.
        ranges.AveMax = ranges.AveMax - CalcCF
        maxOutputPowerX = ranges.PeakMax - CalcCF
        ranges.AveMin = ranges.AveMin - CalcCF


        ' The bandwidth ratio is divided by ALPHA_26 when the noise bandwidth is above 13, and by
        ' ALPHA_13 otherwise, so exactly 13 takes the ALPHA_13 branch.
        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If


        '4. Start Range Checking
        '4.1 Calculate the Noise Trigger Limit + Max C2/N

        '4.1.1 calculate the Noise Trigger Limit
        maxTriggerLimitStep1 = n + 10.0 * Math.Log10(m_PowerFactor)
        ' maxTriggerLimitStep1 is N shifted by the power factor in dB. Multiplying its linear
        ' value by 31.62 adds 15 dB. Example: n = -50 with a 3 dB power factor gives step1 = -47
        ' and maxTriggerLimit = -32.
        maxTriggerLimit = 10.0 * Math.Log10((10 ^ (maxTriggerLimitStep1 / 10.0)) * 31.622776601683793)

        '4.1.2 calculate Trigger Limit
        'If there is an OVERLOAD
        If maxTriggerLimit > maxOutputPowerX Then
            ' This is the first of three N checks. Each returns True without touching m_minVal or
            ' m_maxVal. This one fails when the noise level plus 15 dB exceeds PeakMax after cable
            ' loss.
            MessageBox.Show("N is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        'If Noise Trigger Limit is greater than Max Power
        If maxTriggerLimitStep1 > ranges.AveMax Then

            ' The second check rejects N when the noise level alone, before the 15 dB offset, is
            ' above the average maximum.
            MessageBox.Show("N is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        'If Noise Trigger limit is less than 32+ min power
        If n < ranges.AveMin - 32.0 Then
            ' The lower bound is AveMin - 32. For example, AveMin -60 requires n >= -92, and the
            ' message prints that bound.
            MessageBox.Show("N is too LOW. N has to be greater than: " + (ranges.AveMin - 32.0).ToString, "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If


        '4.1.3 calculate the upper limits from the peak power and from the average power
        crestUpperLimit = 10.0 * Math.Log10(((10 ^ (maxOutputPowerX / 10.0)) - (10 ^ (maxTriggerLimitStep1 / 10.0)) * 31.622776601683793) / ((10 ^ (RFPower / 10.0)) * (10 ^ (curLNHeadroom / 10.0)) * 15.848931924611133))
        ' crestUpperLimit subtracts the noise peak (step1 + 15 dB) from PeakMax in linear units,
        ' then divides by the crest factor, the LN headroom and a 12 dB factor (15.85).
        ' actUpperLimit is what AveMax leaves after the average noise. Log10 of a negative
        ' difference yields NaN, and of zero yields -Infinity.
        actUpperLimit = 10.0 * Math.Log10(10 ^ (ranges.AveMax / 10.0) - 10 ^ (maxTriggerLimitStep1 / 10.0))


        If Double.IsNaN(crestUpperLimit) AndAlso Double.IsNaN(actUpperLimit) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." + vbCrLf + "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        End If

        ' When only one limit is a number, it is used. When both are numbers, the smaller one wins
        ' because the carrier must satisfy both.
        If Double.IsNaN(crestUpperLimit) Then
            maxTrigLimitTot = actUpperLimit
        ElseIf Double.IsNaN(actUpperLimit) Then
            maxTrigLimitTot = crestUpperLimit
        Else
            maxTrigLimitTot = Math.Min(crestUpperLimit, actUpperLimit)
        End If

        ' Check whether the upper limit is negative infinity
        If Double.IsNegativeInfinity(maxTrigLimitTot) Then
            ' -Infinity arises when the noise uses up the whole limit exactly. That leaves no room
            ' for a carrier, so the value is rejected.
            MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        '4.2 Calculate the Noise Trigger Limit + Min C2/N
        minTrigLimitTot = ranges.AveMin - n

        ' Clamping here makes minTriggerLimit equal max(AveMin, n - 30). For example, AveMin -90
        ' and n -50 give -40, clamped to -30, so minTriggerLimit is -80.
        If minTrigLimitTot < -30.0 Then
            minTrigLimitTot = -30.0
        End If

        minTriggerLimit = minTrigLimitTot + n

        '4.2.1 Checking for limit32 (this affect to Max C2/N limit)
        limit32 = maxTrigLimitTot - n

        ' The total is capped at 32 dB above N. For example, maxTrigLimitTot -5 with n -50 gives
        ' 45, capped to 32, so newMaxTriggerLimit is -18.
        If limit32 > 32.0 Then
            limit32 = 32.0
        End If

        newMaxTriggerLimit = limit32 + n

        '4.2.2 calculate the Max C2 (this affect to Max C2/N limit)
        c1 = c1_n + n
        ' maxC2 is the linear room under newMaxTriggerLimit that C1 leaves. For -18 and c1 = -20:
        ' 0.01585 - 0.01 = 0.00585 mW, which is -22.33 dBm. When C1 reaches the limit, the log
        ' gives NaN.
        maxC2 = 10.0 * Math.Log10((10 ^ (newMaxTriggerLimit / 10.0)) - (10 ^ (c1 / 10.0)))

        If Double.IsNaN(maxC2) Then
            ' c1 - -30.0 equals c1 + 30, so C2 may never be set more than 30 dB above C1.
            maxC2 = c1 - -30.0
        Else
            maxC2 = Math.Min(maxC2, c1 - -30.0)
        End If

        '4.2.3 calculate actLowerLimit (this affect to Min C2/N limit)
        If c1 < minTriggerLimit Then
            ' When C1 alone is below the minimum total, C2 must supply the difference. Otherwise
            ' only the floor of 30 dB below C1 applies.
            actLowerLimit = 10.0 * Math.Log10((10 ^ (minTriggerLimit / 10.0)) - (10 ^ (c1 / 10.0)))
            actLowerLimit = System.Math.Max(actLowerLimit, c1 - 30.0)
        Else
            actLowerLimit = c1 - 30.0
        End If

        ' Both limits are turned back into ratios to N and clamped to the range -30 to 32.
        ' Continuing the example, -22.33 - (-50) gives an upper limit of 27.67.
        m_minVal(0) = System.Math.Max(actLowerLimit - n, -30.0)
        m_maxVal(0) = System.Math.Min(maxC2 - n, 32.0)

        '6.4 Range Checking

        m_IsOutOfRange = RangeCheck(c2_n, "C2/N ", m_minVal, m_maxVal, False)
        Return m_IsOutOfRange

    End Function
#End Region

#Region "Total C1"

    ''' <summary>
    ''' Checks an absolute C1 given C2. In non-Basic mode it also uses a level parsed from strN. It
    ''' fills one window per output-power entry.
    ''' </summary>
    Friend Function txChEq3_RangeCheck_C1_Old(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIinterface) As Boolean

        Dim InterfMode As String
        Dim c1 As Double
        Dim c2_n As Double
        Dim calcC2 As Double
        Dim c2 As Double

        ' strN is parsed only in the non-Basic branch, so in Basic mode its text is never read.
        c1 = CDbl(strC1)
        c2 = CDbl(strC2)

        InterfMode = localAPIinterface.InterferenceParameter("InterfMode", 0, -1)

        ' The mode string is compared with the string form of the Basic interferer mode.
        If InterfMode = APIConv.InterfModeToString(InterfererModeType.Basic) Then

            ' Get the Max and Min Output power of the Affected channel (in dBm)
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
            'if error display the error
            If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
                m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            ReDim m_maxVal(m_MaxOutputPow.Length - 1)
            ReDim m_minVal(m_MaxOutputPow.Length - 1)

            ' Each output-power entry gets its own C1 window, starting at 30 dB on either side of
            ' C2.
            For i = 0 To m_MaxOutputPow.Length - 1

                m_maxVal(i) = c2 + 30.0
                m_minVal(i) = c2 - 30.0

                ' Checking of ranges

                If (m_MaxOutputPow(i) < 10.0 * Math.Log((10 ^ (m_maxVal(i) / 10.0)) + (10 ^ (c2 / 10.0)), 10)) Then
                    ' When the upper C1 plus C2 would exceed the maximum output, the limit drops
                    ' to the linear room left after C2. Example: c2 = -20 and max -5 give 0.3162 -
                    ' 0.01 = 0.3062 mW, which is -5.14 dBm. Math.Log(x, 10) is the base-10 log.
                    m_maxVal(i) = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10.0)) - (10 ^ (c2 / 10.0)), 10)
                End If

                ' This test only passes when MinOutputPow is above C2. That keeps the subtraction
                ' below positive, and C1 is raised until the total reaches the minimum.
                If (m_MinOutputPow(i) > 10.0 * Math.Log((10 ^ (m_minVal(i) / 10.0)) + (10 ^ (c2 / 10.0)), 10)) Then

                    m_minVal(i) = 10.0 * Math.Log((10 ^ (m_MinOutputPow(i) / 10.0)) _
                                    - (10 ^ (c2 / 10.0)), 10)
                End If

            Next
            m_IsOutOfRange = RangeCheck(c1, "C1 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange

        Else

            ' c2_n holds the value parsed from strN and is treated as the noise level.
            c2_n = CDbl(strN)

            ' Get the Max and Min Output power of the Affected channel (in dBm)
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)

            ' Get the Noise Bandwidth, Receiver Bandwidth and Interface Mode ( or MIMO state) from SR5500

            m_NoiseBW = CType(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1), Double)
            m_ReceiveBW = CType(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1), Double)
            'if error display the error
            If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
                m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
                m_NoiseBW = 0.0 OrElse m_ReceiveBW = 0.0) Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            ReDim m_maxVal(m_MaxOutputPow.Length - 1)
            ReDim m_minVal(m_MaxOutputPow.Length - 1)

            ' Powe factor from ALC gain Bandwidth to Noise Bandwidth and Receiver Bandwidth
            If (m_NoiseBW > 13.0) Then
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
            Else
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
            End If

            For i = 0 To m_MaxOutputPow.Length - 1

                ' Checking of ranges
                'if there is an over load 

                calcC2 = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10.0)) - (10 ^ (c2_n / 10.0) * m_PowerFactor), 10)

                ' calcC2 is the maximum output minus the noise scaled by the power factor, in
                ' linear units. It is then clamped so that calcC2 - c2_n stays between -30 and 32
                ' dB. For example, c2_n -50 caps calcC2 at -18.
                If (calcC2 - c2_n > 32.0) Then
                    calcC2 = c2_n + 32.0
                End If

                If (calcC2 - c2_n < -30.0) Then
                    calcC2 = c2_n - 30.0
                End If

                ' C2 is subtracted from that total to get C1's share, and the result is capped at
                ' 30 dB above C2.
                m_maxVal(i) = 10.0 * Math.Log((10 ^ (calcC2 / 10.0)) - (10 ^ (c2 / 10.0)), 10)

                If ((m_maxVal(i) - c2) > 30.0) Then
                    m_maxVal(i) = c2 + 30.0
                End If

                ' The minimum total is the larger of c2_n - 30 and MinOutputPow for this entry.
                calcC2 = c2_n - 30.0

                If (calcC2 < m_MinOutputPow(i)) Then
                    calcC2 = m_MinOutputPow(i)
                End If

                ' When C2 is below the minimum total, C1 must fill the gap. The second test raises
                ' the result to c2 - 30 when it falls further below C2 than that.
                If (c2 < calcC2) Then
                    m_minVal(i) = 10.0 * Math.Log10((10 ^ (calcC2 / 10.0)) - (10 ^ (c2 / 10.0)))

                    If (c2 - m_minVal(i)) > 30.0 Then
                        m_minVal(i) = c2 - 30.0
                    End If
                Else
                    m_minVal(i) = c2 - 30.0
                End If

            Next
            m_IsOutOfRange = RangeCheck(c1, "C1 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange

        End If

    End Function

    ''' <summary>
    ''' Checks an absolute C1 given C2. The Basic branch matches txChEq3_RangeCheck_C1_Old. The
    ''' other branch reuses txChEq2's N validation, fills a single window, and can ask the user to
    ''' confirm a total at maximum.
    ''' </summary>
    Friend Function txChEq3_RangeCheck_C1(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIinterface) As Boolean

        Dim c1 As Double
        Dim c2 As Double
        Dim n As Double

        Dim InterfMode As String
        Dim maxOutputPowerX As Double
        Dim c1_n As Double
        Dim maxTriggerLimitStep1 As Double
        Dim maxTriggerLimit As Double
        Dim newMaxTriggerLimit As Double
        Dim limit32 As Double
        Dim actUpperLimit As Double
        Dim crestUpperLimit As Double


        Dim CalcCF As Double
        Dim curLNHeadroom As Double
        Dim RFPower As Double

        Dim maxTrigLimitTot As Double
        Dim minTrigLimitTot As Double

        c1 = CDbl(strC1)
        c2 = CDbl(strC2)

        InterfMode = localAPIinterface.InterferenceParameter("InterfMode", 0, -1)

        ' This branch is the same per-entry C2 ± 30 dB rule, clipped to the output range, as in
        ' txChEq3_RangeCheck_C1_Old.
        If InterfMode = APIConv.InterfModeToString(InterfererModeType.Basic) Then

            ' Get the Max and Min Output power of the Affected channel (in dBm)
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
            'if error display the error
            If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
                m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            ReDim m_maxVal(m_MaxOutputPow.Length - 1)
            ReDim m_minVal(m_MaxOutputPow.Length - 1)

            For i = 0 To m_MaxOutputPow.Length - 1

                m_maxVal(i) = c2 + 30.0
                m_minVal(i) = c2 - 30.0

                ' Checking of ranges

                If (m_MaxOutputPow(i) < 10.0 * Math.Log((10 ^ (m_maxVal(i) / 10.0)) + (10 ^ (c2 / 10.0)), 10)) Then
                    m_maxVal(i) = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10.0)) - (10 ^ (c2 / 10.0)), 10)
                End If

                If (m_MinOutputPow(i) > 10.0 * Math.Log((10 ^ (m_minVal(i) / 10.0)) + (10 ^ (c2 / 10.0)), 10)) Then

                    m_minVal(i) = 10.0 * Math.Log((10 ^ (m_MinOutputPow(i) / 10.0)) _
                                    - (10 ^ (c2 / 10.0)), 10)
                End If
            Next
            m_IsOutOfRange = RangeCheck(c1, "C1 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange

        Else

            ' N is read only in this branch. An invalid N ends the call with True before C1 is
            ' examined.
            n = CDbl(strN)

            ' Get the Max and Min Output power of the Affected channel (in dBm)
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)

            ' Get the Noise Bandwidth, Receiver Bandwidth and Interface Mode ( or MIMO state) from SR5500

            m_NoiseBW = CType(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1), Double)
            m_ReceiveBW = CType(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1), Double)

            'if error display the error
            If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
                m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
                m_NoiseBW = 0.0 OrElse m_ReceiveBW = 0.0) Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            '(i) Check the Min & Max limits of the channel

            Dim ranges As OutputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

            'calculate the LN-Headroom values
            CalcCF = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

            ' As in txChEq2_RangeCheck_C2_N, LN headroom affects only the crest-based upper limit.
            If (localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True") Then
                curLNHeadroom = LN_HEADROOM
            Else
                curLNHeadroom = 0.0
            End If


            'Decide the statistic (Peak/Avg) based on crest factor
            RFPower = CType(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1), Double)

            ' Cable loss shifts AveMax, AveMin and PeakMax here exactly as in
            ' txChEq2_RangeCheck_C2_N.
            ranges.AveMax = ranges.AveMax - CalcCF
            maxOutputPowerX = ranges.PeakMax - CalcCF

            ranges.AveMin = ranges.AveMin - CalcCF


            If m_NoiseBW > 13 Then
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
            Else
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
            End If


            '4. Start Range Checking
            '4.1 Calculate the Noise Trigger Limit + Max C2/N

            '4.1.1 calculate the Noise Trigger Limit
            maxTriggerLimitStep1 = n + 10.0 * Math.Log10(m_PowerFactor)
            ' The trigger math and the three N checks below match txChEq2_RangeCheck_C2_N, with N
            ' rejected by returning True.
            maxTriggerLimit = 10.0 * Math.Log10((10 ^ (maxTriggerLimitStep1 / 10.0)) * 31.622776601683793)

            '4.1.2 calculate Trigger Limit
            'If there is an OVERLOAD
            If maxTriggerLimit > maxOutputPowerX Then
                MessageBox.Show("N is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

            'If Noise Trigger Limit is greater than Max Power
            If maxTriggerLimitStep1 > ranges.AveMax Then

                MessageBox.Show("N is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N value.", "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

            'If Noise Trigger limit is less than 32+ min power
            If n < ranges.AveMin - 32.0 Then
                MessageBox.Show("N is too LOW. N has to be greater than: " + (ranges.AveMin - 32.0).ToString, "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

            '(ii) Use the affected channel's CrestFactor, LNHeadRoom
            '4.1.3 calculate the upper limits from the peak power and from the average power

            crestUpperLimit = 10.0 * Math.Log10(((10 ^ (maxOutputPowerX / 10.0)) - (10 ^ (maxTriggerLimitStep1 / 10.0)) * 31.622776601683793) / ((10 ^ (RFPower / 10.0)) * (10 ^ (curLNHeadroom / 10.0)) * 15.848931924611133))
            ' actUpperLimit is AveMax minus the noise in linear units. The NaN and -Infinity
            ' handling below picks maxTrigLimitTot the same way as in txChEq2_RangeCheck_C2_N.
            actUpperLimit = 10.0 * Math.Log10(10 ^ (ranges.AveMax / 10.0) - 10 ^ (maxTriggerLimitStep1 / 10.0))


            If Double.IsNaN(crestUpperLimit) AndAlso Double.IsNaN(actUpperLimit) Then
                MessageBox.Show("We can not calculate the required value(s) based on negative log." + vbCrLf + "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = False
                Return m_IsOutOfRange
            End If

            If Double.IsNaN(crestUpperLimit) Then
                maxTrigLimitTot = actUpperLimit
            ElseIf Double.IsNaN(actUpperLimit) Then
                maxTrigLimitTot = crestUpperLimit
            Else
                maxTrigLimitTot = Math.Min(crestUpperLimit, actUpperLimit)
            End If


            ' Check whether the upper limit is negative infinity
            If Double.IsNegativeInfinity(maxTrigLimitTot) Then
                MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End If

            '4.1.4 calculate limit32 (this affect to Max C1 limit)

            minTrigLimitTot = ranges.AveMin - n

            If minTrigLimitTot < -30.0 Then
                minTrigLimitTot = -30.0
            End If

            ' Despite its name, c1_n here holds the minimum total carrier power, max(AveMin, n -
            ' 30), not a ratio.
            c1_n = minTrigLimitTot + n

            limit32 = maxTrigLimitTot - n

            ' This cap keeps the total carrier no more than 32 dB above N.
            If limit32 > 32 Then
                limit32 = 32
            End If

            '4.1.5 calculate newMaxTriggerLimit (this affect to Max C1 limit)
            newMaxTriggerLimit = limit32 + n

            '4.2 Calculate the Max and Min C1
            ReDim m_maxVal(0)
            ' Here the arrays have a single element, unlike the Basic branch, which sizes them by
            ' the output-power entries.
            ReDim m_minVal(0)

            ' The maximum C1 is the linear room under newMaxTriggerLimit after C2. When C2 already
            ' reaches that limit, NaN falls back to c2 + 30. Otherwise the result is capped at 30
            ' dB above C2.
            m_maxVal(0) = 10.0 * Math.Log10((10 ^ (newMaxTriggerLimit / 10.0)) - (10 ^ (c2 / 10.0)))

            If Double.IsNaN(m_maxVal(0)) Then
                m_maxVal(0) = c2 + 30.0
            Else
                m_maxVal(0) = Math.Min(m_maxVal(0), c2 + 30.0)
            End If

            ' When C2 alone is below the minimum total, C1 must make up the rest, but never less
            ' than c2 - 30. Otherwise the floor is c2 - 30.
            If c2 < c1_n Then
                m_minVal(0) = 10.0 * Math.Log10((10.0 ^ (c1_n / 10.0)) - (10.0 ^ (c2 / 10.0)))
                m_minVal(0) = Math.Max(m_minVal(0), c2 + -30)
            Else
                m_minVal(0) = c2 + -30
            End If

            m_IsOutOfRange = RangeCheck(c1, "C1 ", m_minVal, m_maxVal, False)

            If Not m_IsOutOfRange Then

                ' A C1 that passes is checked again. The linear sum of C1 and C2, rounded to 0.1
                ' dB, is compared with AveMax after cable loss. Example: c1 = c2 = -3 gives 0.01,
                ' which rounds to 0.0, so AveMax 0.0 triggers the prompt. Yes keeps the value and
                ' No rejects it.
                If Math.Round(10.0 * Math.Log10((10.0 ^ (c1 / 10.0)) + (10.0 ^ (c2 / 10.0))), 1) >= Math.Round(ranges.AveMax, 1) Then
                    If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." + vbCrLf + "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        m_IsOutOfRange = False
                    Else
                        ' Cancel this change
                        m_IsOutOfRange = True
                    End If
                End If
            End If

            Return m_IsOutOfRange

        End If

    End Function

    ''' <summary>
    ''' Checks an absolute C2 given C1 and mirrors txChEq3_RangeCheck_C1_Old with the roles of C1
    ''' and C2 swapped.
    ''' </summary>
    Friend Function txChEq3_RangeCheck_C2_Old(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIinterface) As Boolean


        Dim InterfMode As String
        Dim c1 As Double
        Dim c2_n As Double
        Dim calcC2 As Double
        Dim c2 As Double

        c1 = CDbl(strC1)
        c2 = CDbl(strC2)

        InterfMode = localAPIinterface.InterferenceParameter("InterfMode", 0, -1)

        If InterfMode = APIConv.InterfModeToString(InterfererModeType.Basic) Then

            ' Get the Max and Min Output power of the Affected channel (in dBm)
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
            'if error display the error
            If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
                m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0) Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            ReDim m_maxVal(m_MaxOutputPow.Length - 1)
            ReDim m_minVal(m_MaxOutputPow.Length - 1)

            For i = 0 To m_MaxOutputPow.Length - 1

                ' Each entry's C2 window starts at 30 dB on either side of C1.
                m_maxVal(i) = c1 + 30.0
                m_minVal(i) = c1 - 30.0

                If (m_MaxOutputPow(i) < 10.0 * Math.Log((10 ^ (m_maxVal(i) / 10.0)) + (10 ^ (c1 / 10.0)), 10)) Then
                    ' When the upper C2 plus C1 would exceed the maximum output, the limit shrinks
                    ' to the linear room left after C1.
                    m_maxVal(i) = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10.0)) - (10 ^ (c1 / 10.0)), 10)
                End If

                ' This passes only when MinOutputPow is above C1. C2 is then raised so the total
                ' reaches the minimum.
                If (m_MinOutputPow(i) > 10.0 * Math.Log((10 ^ (m_minVal(i) / 10.0)) + (10 ^ (c1 / 10.0)), 10)) Then

                    m_minVal(i) = 10.0 * Math.Log((10 ^ (m_MinOutputPow(i) / 10.0)) _
                                        - (10 ^ (c1 / 10.0)), 10)
                End If

            Next

            m_IsOutOfRange = RangeCheck(c2, "C2 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange

        Else

            c2_n = CDbl(strN)

            ' Get the Max and Min Output power of the Affected channel (in dBm)
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
            'if error display the error
            ' Get the Noise Bandwidth, Receiver Bandwidth and Interface Mode ( or MIMO state) from SR5500

            m_NoiseBW = CType(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1), Double)
            m_ReceiveBW = CType(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1), Double)

            If (m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
                m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
                m_NoiseBW = 0.0 OrElse m_ReceiveBW = 0.0) Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            ReDim m_maxVal(m_MaxOutputPow.Length - 1)
            ReDim m_minVal(m_MaxOutputPow.Length - 1)

            If m_NoiseBW > 13.0 Then

                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
            Else
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
            End If

            For i = 0 To m_MaxOutputPow.Length - 1

                ' Checking of ranges
                'if there is an over load 
                calcC2 = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10.0)) - (10 ^ (c2_n / 10.0) * m_PowerFactor), 10)

                ' The total allowed under the maximum output after noise is clamped to between 30
                ' dB below and 32 dB above the strN level.
                If (calcC2 - c2_n > 32.0) Then
                    calcC2 = c2_n + 32.0
                End If

                If (calcC2 - c2_n < -30.0) Then
                    calcC2 = c2_n - 30.0
                End If

                ' C1 is subtracted from that total to get C2's share, capped at 30 dB above C1.
                m_maxVal(i) = 10.0 * Math.Log((10 ^ (calcC2 / 10.0)) - (10 ^ (c1 / 10.0)), 10)

                If (m_maxVal(i) - c1 > 30.0) Then
                    m_maxVal(i) = c1 + 30.0
                End If

                ' The minimum total is the larger of the strN level minus 30 and this entry's
                ' MinOutputPow.
                calcC2 = c2_n - 30.0

                If (calcC2 < m_MinOutputPow(i)) Then
                    calcC2 = m_MinOutputPow(i)
                End If

                ' When C1 is below the minimum total, C2 fills the difference, floored at c1 - 30.
                ' Otherwise the floor alone applies.
                If (c1 < calcC2) Then
                    m_minVal(i) = 10.0 * Math.Log((10 ^ (calcC2 / 10.0)) - (10 ^ (c1 / 10.0)), 10)

                    If (c1 - m_minVal(i)) > 30.0 Then
                        m_minVal(i) = c1 - 30.0
                    End If
                Else
                    m_minVal(i) = c1 - 30.0
                End If

            Next
            ' The label "C2 " and the value c2 go to RangeCheck with the per-entry windows.
            m_IsOutOfRange = RangeCheck(c2, "C2 ", m_minVal, m_maxVal, False)
            Return m_IsOutOfRange

        End If

    End Function

#End Region

#End Region

#End Region

End Class
