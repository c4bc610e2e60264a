' Range-checks the carrier levels C1 and C2 and the noise level N that a user enters for a
' two-carrier transmit channel, measured against the instrument's output power limits. Powers are
' added or subtracted in linear form (10^(x/10)) and converted back with 10·log10. Each check
' reads the current limits and AWGN settings through the passed APIInterface and builds min/max
' arrays in the class fields m_minVal and m_maxVal. RangeCheck then tests the value against them,
' shows the valid range and returns True when the value is rejected. getOutputPowerLimits supplies
' per-mode average and peak limits, which both callers reduce by the cable loss. The results stay
' in shared fields such as m_IsOutOfRange and m_PowerFactor, so each call overwrites the previous
' call's values.
Option Strict Off
Option Explicit On

Imports SR5500.APIConv
Imports Miroria.WirelessChEmulator

Partial Class clsCalcChParam

    ' Constants

    ' Variables

#Region "Structures"

    Friend Structure Tx_ChParam
        Dim C As Double
        Dim N As Double
        Dim C_N As Double
        Dim C1 As Double
        Dim C2 As Double
        Dim C1_C2 As Double
        Dim C1_N As Double
        Dim C2_N As Double
        Dim IsOutOfRange As Boolean
    End Structure

    Friend Structure Single_ChParam
        Dim C1 As Double
        Dim N1 As Double
        Dim C1_N1 As Double
        Dim IsOutOfRange As Boolean
    End Structure

    Friend Structure Dual_Rx_ChParam
        Dim C1 As Double
        Dim N1 As Double
        Dim C1_N1 As Double
        Dim C2 As Double
        Dim N2 As Double
        Dim C2_N2 As Double
        Dim IsOutOfRange As Boolean
    End Structure

    ''' <summary>
    ''' Average minimum, average maximum and peak maximum output levels for one RF frequency mode,
    ''' as returned by getOutputPowerLimits; callers subtract the channel cable loss from each field
    ''' before comparing.
    ''' </summary>
    Friend Structure OutputPowerLimits
        Dim AveMin As Double
        Dim AveMax As Double
        Dim PeakMax As Double
    End Structure

    ' Variables

#End Region

#Region "C2 Calculation."
    ' Use this function to calculate C2(Tx:2 ratio)
    ' Validation formula:
    ' Ctot = 10log(10^(C1/10) + 10^(C2/10))

    ' Meaning of input parameters:
    ' strC1 is new value of C1 provided by user
    ' strC2 is the current value of C2 in Software
    ' strN is new value of N provided by user (C/N is the NTot)
    Friend Function txChEq3_RangeCheck_C2(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIInterface) As Boolean

#Region "Added 5/18/12."
        Dim N0 As Double
        Dim C1 As Double
        Dim C2 As Double
        Dim xtmp As OutputPowerLimits
        Dim C2minTotal As Double
        Dim C2max As Double
        Dim CtoN_total As Double
        Dim PeakMax As Double
        Dim dCn As Double
        Dim maxVal2 As Double
        Dim minval2 As Double
        Dim Nmax As Double
        Dim Nmin As Double

        C1 = CDbl(strC1)
        C2 = CDbl(strC2)
#End Region

        '----------------------------------------------------------------
        ' AWGN=Off case
        If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.Off) Then

            ' The guard below treats a null or empty result in either array as a failure, so this
            ' call has to fill both arrays before any bound is derived.
            localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)

            If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 Then
                MessageBox.Show("Error in Claculate Range Checking", "Error",
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            ' One min/max pair per entry of the maximum-output array; RangeCheck walks the same
            ' count and reads MinVals at each of those indexes.
            ReDim m_maxVal(m_MaxOutputPow.Length - 1)
            ReDim m_minVal(m_MaxOutputPow.Length - 1)
            For i = 0 To m_MaxOutputPow.Length - 1

                ' Added 8/11/11.
                m_maxVal(i) = C1 + 30
                ' C2 is first allowed within ±30 dB of C1, then narrowed so that C1+C2 summed in
                ' linear power stays inside the device output range.
                m_minVal(i) = C1 - 30

                ' Added 8/11/11:
                If (m_MaxOutputPow(i) < 10 * Math.Log(Math.Pow(10, (m_maxVal(i) / 10)) + Math.Pow(10, (C1 / 10)), 10)) Then
                    ' The cap is the linear remainder of the output maximum after C1. Example:
                    ' with a maximum of -30 and C1 = -50, 10^-3 - 10^-5 = 0.00099, giving 10·log10
                    ' ≈ -30.04.
                    m_maxVal(i) = 10 * Math.Log(Math.Pow(10, (m_MaxOutputPow(i) / 10)) - Math.Pow(10, (C1 / 10)), 10)
                End If

                If (m_MinOutputPow(i) > 10 * Math.Log(Math.Pow(10, (m_minVal(i) / 10)) + Math.Pow(10, (C1 / 10)), 10)) Then
                    ' The minimum works the same way: it is raised so that C1+C2 reaches the
                    ' output minimum. If that minimum is below C1, the subtraction is negative and
                    ' the log gives NaN.
                    m_minVal(i) = 10 * Math.Log(Math.Pow(10, (m_MinOutputPow(i) / 10)) - Math.Pow(10, (C1 / 10)), 10)
                End If

            Next i

            ' RangeCheck shows the allowed interval itself; its True result is stored and returned
            ' as the rejection flag.
            m_IsOutOfRange = RangeCheck(C2, "C2 ", m_minVal, m_maxVal)

            Return m_IsOutOfRange
        End If
        '----------------------------------------------------------------

#Region "C2 When AWGN=On"

        ' The remaining path runs only when interference is not Off. N0 is the user's noise level
        ' before the bandwidth power factor is applied.
        N0 = CDbl(strN)

        '----------------------------------
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

        ' A zero bandwidth would make the power-factor division below infinite or NaN, so a zero
        ' value is rejected together with missing ranges.
        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse _
        m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then


            MessageBox.Show("Error in Claculate Range Checking", "Error",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        '------------------------------------------

        xtmp = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        Dim cableloss As Double
        cableloss = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

        Dim LNHeadroomValue As Double
        If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
            LNHeadroomValue = LN_HEADROOM
        Else
            LNHeadroomValue = 0
        End If

        Dim NoiseCrestFactor As Double
        NoiseCrestFactor = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))

        ' All three mode limits are moved to the reference point after cable loss. PeakMax keeps
        ' the peak limit separately because xtmp.PeakMax itself is not adjusted.
        xtmp.AveMax = xtmp.AveMax - cableloss
        PeakMax = xtmp.PeakMax - cableloss ' -3
        xtmp.AveMin = xtmp.AveMin - cableloss


        ' Adjust Noise by Power Factor Here
        If m_NoiseBW > 13 Then
            ' The power factor is the noise bandwidth over the receiver bandwidth, divided by one
            ' of two constants depending on whether the noise bandwidth exceeds 13. Adding
            ' 10·log10 of it turns N0 into the total noise power Nmax.
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        Nmax = N0 + (10 * Math.Log10(m_PowerFactor))

        ' Case 1

        C2minTotal = 10 * Math.Log10(Math.Pow(10, ((Nmax) / 10)) * (10 ^ 1.5))

        ' C2minTotal equals Nmax + 15 dB, because multiplying by 10^1.5 adds 15 dB. If noise alone
        ' with that margin exceeds the peak limit, no C2 can fit.
        If C2minTotal > PeakMax Then
            MessageBox.Show("N is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N value.",
                "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True
        End If

        ' Case 2
        If Nmax > xtmp.AveMax Then
            MessageBox.Show("N is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N value.",
                "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True
        End If

        ' Case 3
        Nmin = xtmp.AveMin - 32
        ' Example: in CW mode with zero cable loss, AveMin is -110, so N0 must be at least -142.
        If N0 < Nmin Then
            MessageBox.Show("N is too LOW. N has to be greater than: " & Nmin.ToString, "Value out of range",
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' Case #4
        C2max = 10 * Math.Log10((Math.Pow(10, ((PeakMax) / 10)) - Math.Pow(10, ((Nmax) / 10)) * (10 ^ 1.5)) / _
            (Math.Pow(10, ((NoiseCrestFactor) / 10)) * Math.Pow(10, LNHeadroomValue / 10) * (10 ^ 1.2)))

        ' Case #5
        CtoN_total = 10 * Math.Log10(Math.Pow(10, ((xtmp.AveMax) / 10)) - (Math.Pow(10, ((Nmax) / 10))))

        ' Range Checking...
        If Double.IsNaN(C2max) AndAlso Double.IsNaN(CtoN_total) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.", _
                            "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(C2max) Then
            maxVal2 = CtoN_total
        ElseIf Double.IsNaN(CtoN_total) Then
            maxVal2 = C2max
        Else
            ' When both bounds are numbers, the tighter one wins; when only one is NaN, the other
            ' is used alone.
            maxVal2 = Math.Min(C2max, CtoN_total)
        End If

        ' Log10 of exactly zero gives -Infinity, meaning the noise uses up the whole budget and
        ' leaves no carrier power.
        If Double.IsNegativeInfinity(maxVal2) Then
            MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If


        ' Case #6
        dCn = xtmp.AveMin - N0
        ' Together with the next line this gives minval2 = max(AveMin, N0 - 30). Example: AveMin
        ' -110 and N0 -60 give -90.
        If dCn < -30 Then dCn = -30
        minval2 = dCn + N0

        ' Case #7
        dCn = maxVal2 - N0
        If dCn > 32 Then dCn = 32
        ' This caps the total carrier at N0 + 32, so maxVal2 = min(maxVal2, N0 + 32).
        maxVal2 = dCn + N0

        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        ' The C2 cap is the total-carrier cap minus C1 in linear power. Example: maxVal2 -40 and
        ' C1 -43 give 10·log10(1e-4 - 5.01e-5) ≈ -43.02. The result is NaN when C1 already exceeds
        ' the cap, and then only the C1+30 limit applies.
        m_maxVal(0) = 10 * Math.Log10(Math.Pow(10, ((maxVal2) / 10)) - Math.Pow(10, ((C1) / 10)))
        If Double.IsNaN(m_maxVal(0)) Then
            m_maxVal(0) = C1 - -30
        Else
            m_maxVal(0) = Math.Min(m_maxVal(0), (C1 - -30))
        End If


        ' C2 only has to make up a shortfall when C1 alone is below the minimum total. Otherwise
        ' the lower bound is just 30 dB under C1.
        If C1 < minval2 Then
            m_minVal(0) = 10 * Math.Log10(Math.Pow(10, ((minval2) / 10)) - Math.Pow(10, ((C1) / 10)))
            m_minVal(0) = Math.Max(m_minVal(0), C1 - 30)
        Else
            m_minVal(0) = C1 - 30
        End If

        m_IsOutOfRange = RangeCheck(C2, "C2 ", m_minVal, m_maxVal)

        ' Added 8/11/11.
        If m_IsOutOfRange = False Then
            ' The check rounds to 0.1 dB so that totals landing on the average maximum through
            ' float error still count as reaching it. The user's answer decides the returned flag.
            If Math.Round(10 * Math.Log10((Math.Pow(10, (C1 / 10))) + (Math.Pow(10, ((C2) / 10)))), 1) >= Math.Round(xtmp.AveMax, 1) Then
                If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & _
                                    vbCrLf & "Do you want to continue?", _
                              "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If
            End If
        End If

        Return m_IsOutOfRange

#End Region

    End Function
#End Region


#Region "N Calculation."

    ' Below is the older version (before 5/3/2010) of Friend Function 
    ' txChEq3_RangeCheck_N(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIInterface) As Boolean.
    Friend Function txChEq3_RangeCheck_N_Old(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim C1 As Double
        Dim C2 As Double
        Dim N As Double

        C1 = CDbl(strC1)
        C2 = CDbl(strC2)
        N = CDbl(strN)

        ' TxChannelParams: MinOutPutPower/MaxOutputPower
        ' use in RangeCheck function

        ' NoiseBW & ReceiveBW
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))


        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse _
        m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' Unlike the C2 check, this version keeps one bound per output-range entry.
        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)

        ' Adjust Noise by Power Factor Here
        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If


        Dim dCtoN As Double

        ' The combined carrier of C1 and C2 is rounded to 0.1 dB and serves as the reference for
        ' N's limits.
        dCtoN = System.Math.Round(10 * System.Math.Log10((System.Math.Pow(10, (C1 / 10))) + (System.Math.Pow(10, (C2 / 10)))), 1)

        For i = 0 To m_MaxOutputPow.Length - 1

            ' Max
            ' The noise plus the C CANNOT be above the max!
            m_maxVal(i) = 10 * Math.Log((Math.Pow(10, (m_MaxOutputPow(i) / 10)) - Math.Pow(10, (dCtoN / 10))) / m_PowerFactor, 10)

            ' If more than 32dB above the C, set the N 32 below C.
            If (dCtoN - m_maxVal(i)) > 32 Then
                m_maxVal(i) = dCtoN - 32
            End If

            ' After these two clamps the maximum always lies between C - 32 and C + 30, where C is
            ' the combined carrier.
            If (dCtoN - m_maxVal(i)) < -30 Then
                m_maxVal(i) = dCtoN + 30
            End If

            ' Min
            m_minVal(i) = dCtoN - 32

        Next i

        ' N is tested against [C - 32, clamped maximum] for every output-range entry.
        m_IsOutOfRange = RangeCheck(N, "N ", m_minVal, m_maxVal)

        Return m_IsOutOfRange

    End Function

    ''' <summary>
    ''' Calculating Ntot Range. 
    ''' Ctot = Cx + C2  
    ''' Ntot = C - Ci 
    ''' IF C > Crange - NC - LN   - -  Case #1 (y1)
    ''' IF N > Nrange  - - Case #2  (y2)
    ''' IF N < -20dBm - 100dBm  - - Case #3 (minNtotal)
    ''' C =10Log([PC2-NPFLNNCF1.5]/FCF ) - - (x)
    ''' Using ‘x’ to solve for Ntot - - Ci-C = y – minNtotal
    ''' Case #4: C =10Log([PC2-NPFLNNCF1.5]/FCF ) - PC2 - NCF- LN+1.5| Ci-C = y – Ntotpbm
    ''' If x < minCtot    ' Compute C - PC21
    '''   Ntot =C-Ci
    '''Else
    ''' ‘ N has to be 32dB above C
    '''    Ntot = C-Ci +32 
    '''End If
    ''' Validate next N value
    ''' IF around +3dB from Crange then use next higher Crange if adding 3dB won’t 
    '''    Max(Nrange(y1, y2, minNtotal,...), C – Ci) + 32
    ''' End IF
    ''' </summary>
    ''' <param name="strC1"></param>
    ''' <param name="strC2"></param>
    ''' <param name="strN"></param>
    ''' <param name="localAPIinterface"></param>
    ''' <returns></returns>
    ''' <remarks>This is the new version; it should be used.</remarks>
    Friend Function txChEq3_RangeCheck_N(ByVal strC1 As String, ByVal strC2 As String, ByVal strN As String, ByRef localAPIinterface As APIInterface) As Boolean


        Dim maxVal As Double()
        Dim minVal As Double()
        Dim C1 As Double
        Dim C2 As Double
        Dim valC As Double
        Dim valN As Double
        Dim cableloss As Double
        Dim LNHeadroomValue As Double
        Dim NoiseCrestFactor As Double

        ' valN is parsed here and again after valC, with the same value both times.
        C1 = CDbl(strC1)
        C2 = CDbl(strC2)
        valN = CDbl(strN)

        ' MaxOutputPow = max var param
        'MinOutputPow = min var param
        localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))


        If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse m_MinOutputPow.Length = 0 OrElse _
        m_MaxOutputPow.Length = 0 OrElse m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then

            MessageBox.Show("Error in Claculate Range Checking", "Error",
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ReDim m_maxVal(m_MaxOutputPow.Length - 1)
        ReDim m_minVal(m_MaxOutputPow.Length - 1)


        ' C1 power in mW =10^(C1/10)
        ' C2 power in mW =10^(C2/10)
        ' C = power in dBm

        valC = 10 * Math.Log10(Math.Pow(10, (C1 / 10)) + Math.Pow(10, (C2 / 10)))
        valN = CDbl(strN)

        ' CNOISE = C - Ci;
        ' CNOISE = dCtoN
        Dim OutputLimits As OutputPowerLimits

        OutputLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

        cableloss = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

        If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
            LNHeadroomValue = LN_HEADROOM
        Else
            LNHeadroomValue = 0
        End If

        NoiseCrestFactor = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))

        OutputLimits.AveMax = OutputLimits.AveMax - cableloss
        Dim y1 As Double
        y1 = OutputLimits.PeakMax - cableloss ' -3

        OutputLimits.AveMin = OutputLimits.AveMin - cableloss


        Dim PeakMax As Double 'P_C1+P_C2 - N+PF+LN+NCF+1.5
        Dim AveMax As Double 'P_C1+P_C2 - N+PF+LN+NCF+1.5
        Dim minCtot As Double 'P_C1+P_C2 - N+PF+LN+NCF+1.5

        ' The carrier peak is valC plus the crest factor, the LN headroom and 12 dB. If that
        ' exceeds the peak limit after cable loss, C must come down before N can be set.
        PeakMax = 10 * Math.Log10((Math.Pow(10, (valC / 10)) * Math.Pow(10, NoiseCrestFactor / 10) * _
                   Math.Pow(10, LNHeadroomValue / 10) * (10 ^ 1.2)))

        If PeakMax > y1 Then
            MessageBox.Show("C is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the C value.",
                "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True
        End If

        Dim localArr1() As Double = New Double((0)) {}
        localArr1(0) = OutputLimits.AveMin
        minVal = localArr1

        Dim localArr2() As Double = New Double((0)) {}
        localArr2(0) = OutputLimits.AveMax
        maxVal = localArr2

        ' The combined carrier must lie within the mode's average range. Passing True makes the
        ' message say whether it is too high or too low.
        m_IsOutOfRange = RangeCheck(valC, "C ", minVal, maxVal, True)
        If m_IsOutOfRange Then Return m_IsOutOfRange

        ' The noise ceiling from the peak limit is the headroom left after the carrier peak,
        ' reduced by 15 dB. A negative remainder gives NaN.
        AveMax = 10 * Math.Log10((Math.Pow(10, (y1 / 10)) - Math.Pow(10, (valC / 10)) * Math.Pow(10, NoiseCrestFactor / 10) * _
                           Math.Pow(10, LNHeadroomValue / 10) * (10 ^ 1.2)) / (10 ^ 1.5))

        ' The noise ceiling from the average limit is the average power left after the carrier; it
        ' is NaN or -Infinity when the carrier fills it.
        minCtot = 10 * Math.Log10(Math.Pow(10, (OutputLimits.AveMax / 10)) - Math.Pow(10, (valC / 10)))


        If Double.IsNaN(AveMax) AndAlso Double.IsNaN(minCtot) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & "Please change the value by +/- 0.01.",
                "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(AveMax) Then
            AveMax = minCtot
        ElseIf Double.IsNaN(minCtot) Then
            AveMax = AveMax
        Else
            ' The smaller of the two valid ceilings is used, and this value is still total noise
            ' rather than N.
            AveMax = Math.Min(AveMax, minCtot)
        End If

        If Double.IsNegativeInfinity(AveMax) Then
            MessageBox.Show("Noise can not be enabled with the entered value" & vbCrLf & _
                "In order to achieve this value, you have to turn the noise off", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        ' N has to be 32dB above C
        ReDim m_maxVal(0)
        ReDim m_minVal(0)

        If m_NoiseBW > 13 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If


        ' The power factor is subtracted because total noise is N + 10·log10(PF), so this gives
        ' the N setting whose scaled noise meets the ceiling.
        m_maxVal(0) = AveMax - 10 * Math.Log10(m_PowerFactor)
        ' The two clamps keep the maximum between valC - 32 and valC + 30, and the minimum is
        ' fixed at valC - 32.
        If valC - m_maxVal(0) > 32 Then m_maxVal(0) = valC - 32
        If valC - m_maxVal(0) < -30 Then m_maxVal(0) = valC + 30
        m_minVal(0) = valC - 32

        m_IsOutOfRange = RangeCheck(valN, "N ", m_minVal, m_maxVal)

        Return m_IsOutOfRange

    End Function

#End Region

    ''' <summary>
    ''' Returns True when myVal falls outside any min/max pair, shows a message listing every pair,
    ''' and returns False otherwise. MinVals must have at least as many entries as MaxVals.
    ''' </summary>
    Private Function RangeCheck(ByVal myVal As Double, ByVal myParamName As String,
    ByVal MinVals() As Double, ByVal MaxVals() As Double,
    Optional ByVal bTooHighOrLow As Boolean = False) As Boolean

        Dim i As Integer
        Dim strTmp As String
        Dim TooHighOrLow As Integer
        Dim UBnd As Integer
        RangeCheck = False

        ' -1 selects the generic "out of range" wording. 0 and 1 are used only when bTooHighOrLow
        ' is set.
        TooHighOrLow = -1 ' not too high, not too low

        UBnd = MaxVals.GetUpperBound(0)

        For i = 0 To UBnd

            ' Bounds are rounded to one decimal before comparing. Example: a maximum of -30.04
            ' becomes -30.0, so an entry of exactly -30 passes.
            If myVal < System.Math.Round(MinVals(i), 1) Then
                RangeCheck = True

                If bTooHighOrLow Then
                    TooHighOrLow = 0 ' Too low
                    Exit For
                Else
                    TooHighOrLow = -1
                    ' The loop stops at the first violated pair, while the message still lists
                    ' every pair.
                    Exit For
                End If
            ElseIf myVal > System.Math.Round(MaxVals(i), 1) Then
                RangeCheck = True

                If bTooHighOrLow Then
                    TooHighOrLow = 1 ' Too high
                    Exit For
                Else
                    TooHighOrLow = -1
                    Exit For
                End If

            Else

                RangeCheck = False
            End If

        Next i

        If RangeCheck Then
            Select Case TooHighOrLow
                Case -1
                    strTmp = myParamName & " is out of range.  The following range will be valid:" & _
                        vbCr & vbLf
                Case 0
                    strTmp = myParamName & " is too LOW.  The following range will be valid:" & _
                        vbCr & vbLf
                Case 1
                    strTmp = myParamName & " is too HIGH.  The following range will be valid:" & _
                        vbCr & vbLf
            End Select
            For i = 0 To UBnd
                ' Format with "0.0" shows each bound to the same one-decimal precision used in the
                ' comparison.
                strTmp = strTmp & Format(MinVals(i), "0.0") & " to " & Format(MaxVals(i), "0.0") & vbCr & vbLf
            Next i

            ' With an empty parameter name, a generic caption is used instead of "<name>: Out of
            ' range".
            If myParamName = "" Then
                MessageBox.Show(strTmp, "Value out of range",
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(strTmp, myParamName & ": Out of range",
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        End If

        Return RangeCheck

    End Function


    Function getN0(ByVal dCtoN As Double, ByVal C As Double, ByVal ReceiverBw As Double) As Double
        Dim C2 As Double
        Dim CtoN As Double
        Dim NoiseP As Double

        Dim N0 As Double

        C2 = 10
        ' The first step subtracts the ratio from C. The second subtracts 10·log10 of the
        ' bandwidth in Hz, with ReceiverBw taken as MHz, to give a per-Hz level. Example: C -50,
        ' ratio 10 and 1 MHz give -60 - 60 = -120.
        CtoN = C - dCtoN
        ' Noise Floor
        NoiseP = CtoN - 10 * Math.Log10(ReceiverBw * (10 ^ 6))
        N0 = NoiseP
        Return N0

    End Function

    Friend Function getOutputPowerLimits(ByVal RFFreqMode As String) As OutputPowerLimits

        Dim NewOP As OutputPowerLimits

        ' The mode string from the API is matched against the converted enum names. A mode that
        ' matches none falls through to the same limits as CW.
        If RFFreqMode = APIConv.RFFreqModeToString(Miroria.WirelessChEmulator.RFFrequencyModeType.CW) Then

            NewOP.AveMin = -110
            NewOP.AveMax = -30
            NewOP.PeakMax = -3

        ElseIf RFFreqMode = APIConv.RFFreqModeToString(Miroria.WirelessChEmulator.RFFrequencyModeType.Noise) Then

            NewOP.AveMin = -110
            NewOP.AveMax = -35
            NewOP.PeakMax = -3

        ElseIf RFFreqMode = APIConv.RFFreqModeToString(Miroria.WirelessChEmulator.RFFrequencyModeType.Normal) Then

            NewOP.AveMin = -80
            NewOP.AveMax = -40
            NewOP.PeakMax = -13

        Else

            NewOP.AveMin = -110
            NewOP.AveMax = -30
            NewOP.PeakMax = -3

        End If

        Return NewOP

    End Function


End Class
