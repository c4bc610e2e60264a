' Range checks for the dual-receiver channel equations. Each function parses the user's entered
' noise or carrier value and reads output-power ranges plus the AWGN and receiver bandwidths from
' the APIInterface. The newer variants also read fader-mode output limits, cable loss, crest
' factor and LN headroom. From these it builds a min/max window that RangeCheck tests. Equation 2
' functions read index 1 and check N2 or C2/N2; equation 3 functions read index 0 and check C1 or
' N1. Every call overwrites the shared fields m_MinOutputPow, m_MaxOutputPow, m_NoiseBW,
' m_ReceiveBW, m_PowerFactor, m_minVal, m_maxVal and m_IsOutOfRange, so those fields hold only the
' latest check.
Option Strict On
Option Explicit On 

Imports System.Diagnostics.CodeAnalysis
Imports Miroria.WirelessChEmulator
Imports System.Windows.Forms


Partial Public Class clsCalcChParam

#Region " Dual Rx Calcs "

    'Noise Power/BandWidth = Nt/BW

    'Multiplexer headroom of line notch filters (no noise)

    Friend Function dual_rx_ChEq2_RangeCheck_N2_Old(ByVal strN2 As String, ByVal strC2_N2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        ' CDbl throws InvalidCastException on text that is not a number, and nothing here catches
        ' it, so callers must pass numeric strings. N2 is parsed from the second argument and
        ' VarN2 from the first.
        Dim N2 As Double = CDbl(strC2_N2)
        Dim VarN2 As Double = CDbl(strN2)

        ' This call fills m_MinOutputPow and m_MaxOutputPow for index 1. The guard below treats
        ' Nothing or empty arrays from it as an error.
        Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
       1, m_MinOutputPow, m_MaxOutputPow, -1)

        ' Both bandwidths feed m_PowerFactor as a ratio. A zero ReceiveBW would divide by zero,
        ' and a zero NoiseBW would make the factor zero, so the guard refuses both.
        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))
        ' Failure returns True, so a missing range or zero bandwidth rejects the entry rather than
        ' letting it through unchecked.
        If (m_MinOutputPow Is Nothing) OrElse _
            (m_MaxOutputPow Is Nothing) OrElse _
            (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
            (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
            Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ' There is one min/max pair per entry of the output-power range. The arrays are sized from
        ' m_MaxOutputPow, so the loop also relies on m_MinOutputPow being at least as long.
        ReDim m_maxVal(0 To m_MaxOutputPow.Length - 1), m_minVal(0 To m_MaxOutputPow.Length - 1)

        ' The noise bandwidth picks the divisor: above 13.0 uses ALPHA_26, and 13.0 or below uses
        ' ALPHA_13. For example, NoiseBW 20 and ReceiveBW 10 give 2 / ALPHA_26.
        If m_NoiseBW > 13.0 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else 'm_NoiseBW <= 13.0
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        For i = 0 To m_MaxOutputPow.Length - 1
            ' The maximum output is converted to linear power, divided by PowerFactor plus the
            ' linear value of N2, and converted back to dB. For example, max 0, PowerFactor 1 and
            ' N2 0 give 10·log10(1/2) ≈ -3.01.
            m_maxVal(i) = 10.0 * Math.Log((10.0 ^ (m_MaxOutputPow(i) / 10.0)) / (CDbl((m_PowerFactor + (10.0 ^ (N2 / 10.0))))), 10.0)
            ' The floor is the minimum output level less N2 in dB, with no clamp.
            m_minVal(i) = m_MinOutputPow(i) - CDbl(N2)
        Next



        ' RangeCheck tests the strN2 value against every min/max pair, and its Boolean becomes the
        ' result.
        m_IsOutOfRange = RangeCheck(VarN2, "N2 ", _
        m_minVal, m_maxVal, False)


        Return m_IsOutOfRange
    End Function


    ''' <summary>
    ''' Unlike the loop-based variant, the ceiling here comes from fader-mode output limits. The
    ''' per-channel range arrays are fetched only so the guard can validate them.
    ''' </summary>
    Friend Function dual_rx_ChEq2_RangeCheck_N2(ByVal strN2 As String, ByVal strC2_N2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim N2 As Double = CDbl(strC2_N2)
        Dim VarN2 As Double = CDbl(strN2)

        Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
       1, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))
        If (m_MinOutputPow Is Nothing) OrElse _
            (m_MaxOutputPow Is Nothing) OrElse _
            (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
            (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
            Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        Dim ChOutputLim As OutputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))
        Dim InterfLossInterf1 As Double
        Dim Crest As Double
        Dim LNheadroom As Double

        InterfLossInterf1 = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 1, -1))
        ' The LN flag is matched against the exact string "True"; any other text gives zero
        ' headroom.
        If localAPIinterface.ChannelParameter("ChanLNEnable", 1, -1) = "True" Then
            LNheadroom = LN_HEADROOM
        Else
            LNheadroom = 0
        End If
        Crest = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 1, -1))

        ChOutputLim.AveMax = ChOutputLim.AveMax - InterfLossInterf1
        Dim PeakMax As Double = ChOutputLim.PeakMax - InterfLossInterf1
        ChOutputLim.AveMin = ChOutputLim.AveMin - InterfLossInterf1

        If m_NoiseBW > 13.0 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else 'm_NoiseBW <= 13.0
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        ' Two candidate ceilings are built. P_Carrier1 works from the peak limit, with crest
        ' factor, LN headroom and a fixed factor in its denominator. P_Carrier2 works from the
        ' average limit. The lower valid one is used.
        Dim P_Carrier1 As Double
        Dim P_Carrier2 As Double
        Dim P_Inter As Double
        Dim P_N2 As Double

        ''''''''''''''
        P_Carrier1 = 10.0 * Math.Log10((10.0 ^ ((PeakMax) / 10.0)) / (10.0 ^ ((15.0 - (N2 + (10 * Math.Log10((m_PowerFactor))))) / 10.0) / 10.0 + _
                      (10.0 ^ (((Crest) / 10.0))) * 10.0 ^ (((LNheadroom) / 10.0)) * (15.848931924611133)))   ' LI 1709
        ' The average limit is divided by (PowerFactor / linear N2 + 1). For example, AveMax 0,
        ' PowerFactor 1 and N2 0 give 10·log10(1/2) ≈ -3.01 dB.
        P_Carrier2 = 10.0 * Math.Log10((10.0 ^ ((ChOutputLim.AveMax) / 10.0)) / ((m_PowerFactor) / (10.0 ^ (N2 / 10.0)) + 1.0))  ' LI 1765

        ' Math.Log10 returns NaN for a negative argument, so NaN marks a candidate with no usable
        ' value. When both are NaN, the user is told and the function returns False without
        ' calling RangeCheck, leaving m_minVal and m_maxVal as the previous call set them.
        If (Double.IsNaN(P_Carrier1)) AndAlso (Double.IsNaN(P_Carrier2)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & _
            "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(P_Carrier1) Then
            P_Inter = P_Carrier2
        ElseIf Double.IsNaN(P_Carrier2) Then
            P_Inter = P_Carrier1
        Else
            P_Inter = Math.Min(P_Carrier1, P_Carrier2)
        End If
        P_N2 = ChOutputLim.AveMin
        ' Single-element arrays replace the per-range arrays, so RangeCheck tests just one pair in
        ' this variant.
        m_maxVal = New Double(0) {}
        m_minVal = New Double(0) {}


        ' Both bounds are the power limits shifted down by the value parsed from the second
        ' argument. For example, P_Inter 5, AveMin -30 and N2 10 give a window of -40 to -5.
        m_maxVal(0) = (P_Inter - N2)
        m_minVal(0) = (P_N2 - N2)
        m_IsOutOfRange = RangeCheck(VarN2, "N2 ", _
                    m_minVal, m_maxVal, False)

        Return m_IsOutOfRange
    End Function


    ''' <summary>
    ''' This older C2/N2 check derives ratio limits from each entry of the channel's output range
    ''' and holds them within -30..32 dB.
    ''' </summary>
    Friend Function dual_rx_ChEq2_RangeCheck_C2_N2_Old(ByVal strN2 As String, ByVal strC2_N2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim C2_N2 As Double = CDbl(strC2_N2)
        Dim N2 As Double = CDbl(strN2)


        Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
       1, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))
        If (m_MinOutputPow Is Nothing) OrElse _
            (m_MaxOutputPow Is Nothing) OrElse _
            (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
            (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
            Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

            m_IsOutOfRange = True


            Return m_IsOutOfRange

        End If

        ReDim m_maxVal(0 To m_MaxOutputPow.Length - 1), m_minVal(0 To m_MaxOutputPow.Length - 1)
        If m_NoiseBW > 13.0 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else 'm_NoiseBW <= 13.0
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        For i = 0 To m_MaxOutputPow.Length - 1
            ' The linear max output is divided by linear N2, PowerFactor is subtracted, and the
            ' result is converted to dB. For example, max 10, N2 0 and PowerFactor 1 give
            ' 10·log10(10 − 1) ≈ 9.54. A negative difference makes Math.Log return NaN, and NaN
            ' fails the > 32 test below.
            m_maxVal(i) = 10.0 * Math.Log((10.0 ^ (m_MaxOutputPow(i) / 10.0)) / (10.0 ^ (CDbl((N2 / 10.0)))) - CDbl(m_PowerFactor), 10.0)
            If m_maxVal(i) > 32 Then
                m_maxVal(i) = 32
            End If
            m_minVal(i) = m_MinOutputPow(i) - CDbl(N2)
            If m_minVal(i) < -30 Then
                m_minVal(i) = -30
            End If
        Next


        m_IsOutOfRange = RangeCheck(C2_N2, "C2/N2 Ratio ", _
        m_minVal, m_maxVal, False)


        Return m_IsOutOfRange
    End Function


    ''' <summary>
    ''' The newer C2/N2 check runs in three stages. First it rejects N2 values the cable-adjusted
    ''' fader-mode limits cannot carry. Then it computes the highest interferer power left beside
    ''' that noise. Finally it asks for confirmation when carrier plus noise would reach the average
    ''' maximum.
    ''' </summary>
    Friend Function dual_rx_ChEq2_RangeCheck_C2_N2(ByVal strN2 As String, ByVal strC2_N2 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim C2_N2 As Double = CDbl(strC2_N2)
        Dim N2 As Double = CDbl(strN2)

        Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
      1, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 1, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 1, -1))
        If (m_MinOutputPow Is Nothing) OrElse _
            (m_MaxOutputPow Is Nothing) OrElse _
            (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
            (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
            Then

            MessageBox.Show("Error in Claculate Range Checking", "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

            m_IsOutOfRange = True


            Return m_IsOutOfRange

        End If

        ' This step, including the cable-loss adjustment, is the same as in the N2 check; all
        ' three limits are lowered by index 1's cable loss.
        Dim ChOutputLim As OutputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))
        Dim InterfLossInterf1 As Double
        Dim Crest As Double
        Dim LNheadroom As Double

        InterfLossInterf1 = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 1, -1))
        If localAPIinterface.ChannelParameter("ChanLNEnable", 1, -1) = "True" Then
            LNheadroom = LN_HEADROOM
        Else
            LNheadroom = 0
        End If
        Crest = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 1, -1))

        ChOutputLim.AveMax = ChOutputLim.AveMax - InterfLossInterf1
        Dim PeakMax As Double = ChOutputLim.PeakMax - InterfLossInterf1
        ChOutputLim.AveMin = ChOutputLim.AveMin - InterfLossInterf1

        If m_NoiseBW > 13.0 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else 'm_NoiseBW <= 13.0
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        Dim P_Carrier As Double

        Dim Max_avail_Pow_Inter As Double

        Dim TempN2 As Double


        ' TempN2 expresses N2 over the noise bandwidth by adding 10·log10(PowerFactor). For
        ' example, PowerFactor 2 adds ≈ 3.01, so N2 -20 becomes ≈ -16.99. P_Carrier multiplies
        ' that linear power by a fixed factor before it is compared with the peak limit.
        TempN2 = N2 + (10.0 * Math.Log10(m_PowerFactor))
        P_Carrier = 10.0 * Math.Log10((10.0 ^ (TempN2 / 10.0)) * (31.622776601683793))

        '' Check for  min  and max of N2 Vortax

        If P_Carrier > PeakMax Then
            ' Each of the three pre-checks returns True at once, without calling RangeCheck or
            ' touching m_IsOutOfRange, m_minVal or m_maxVal.
            MessageBox.Show("N2 is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N2 value.", _
            "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' The noise spread over its bandwidth may not exceed the average maximum on its own.
        If TempN2 > ChOutputLim.AveMax Then
            MessageBox.Show("N2 is too HIGH" & vbCrLf & "In order to make a change, first you need to reduce the N2 value.", _
            "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ' Compares Power 
        If N2 < (ChOutputLim.AveMin - 32) Then
            ' N2 may sit at most 32 dB below AveMin. For example, AveMin -10 after cable loss
            ' rejects any N2 under -42.
            MessageBox.Show("N2 is too LOW. It has to be greater than: " & (ChOutputLim.AveMin - 32).ToString, _
            "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If

        ''''' Calculation of  Identify direct power Maximum signal.....

        Dim P_carrier1 As Double
        ' P_carrier1 removes the scaled noise power from the peak limit and divides the remainder
        ' by crest factor, LN headroom and a fixed factor. Its log argument turns negative, giving
        ' NaN, once the noise alone uses up the peak.
        Dim P_carrier_inter As Double

        ''''' Add Crest to calculation:
        P_carrier1 = 10.0 * Math.Log10(((10.0 ^ (PeakMax / 10.0)) - ((10.0 ^ (TempN2 / 10.0)) * 31.622776601683793)) _
              / ((10.0 ^ (Crest / 10.0)) * (10.0 ^ (LNheadroom / 10.0)) * (15.848931924611133)))

        ' This is the average power left for the carrier after the noise is removed. For example,
        ' AveMax 10 and TempN2 0 give 10·log10(10 − 1) ≈ 9.54. Equal values give log10(0), which
        ' is -Infinity rather than NaN.
        P_carrier_inter = 10.0 * Math.Log10((10.0 ^ (ChOutputLim.AveMax / 10.0)) - (10.0 ^ (TempN2 / 10.0)))

        ' error issues for -Infinity 
        If (Double.IsNaN(P_carrier1)) AndAlso (Double.IsNaN(P_carrier_inter)) Then
            MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & _
            "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = False
            Return m_IsOutOfRange
        ElseIf Double.IsNaN(P_carrier1) Then
            Max_avail_Pow_Inter = P_carrier_inter
        ElseIf Double.IsNaN(P_carrier_inter) Then
            Max_avail_Pow_Inter = P_carrier1
        Else
            Max_avail_Pow_Inter = Math.Min(P_carrier1, P_carrier_inter)
        End If

        If Double.IsNegativeInfinity(Max_avail_Pow_Inter) Then
            MessageBox.Show("Noise can not be enabled with the entered value", _
            "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        ''''''' new code for the new range checking for the N2 and C2/N2
        m_maxVal = New Double(0) {}
        m_minVal = New Double(0) {}


        ' The ratio floor is AveMin − N2, raised to -30. For example, AveMin -30 and N2 -20 give
        ' -10, while N2 5 gives -35, which is raised to -30.
        m_minVal(0) = (ChOutputLim.AveMin - N2)
        If m_minVal(0) < -30.0 Then
            m_minVal(0) = -30.0
        End If

        ' The ratio ceiling is the available interferer power less N2, capped at 32.
        m_maxVal(0) = (Max_avail_Pow_Inter - N2)
        If m_maxVal(0) > 32.0 Then
            m_maxVal(0) = 32.0
        End If

        m_IsOutOfRange = RangeCheck(C2_N2, "C2/N2 Ratio ", _
        m_minVal, m_maxVal, False)


        If m_IsOutOfRange = False Then

            ' The carrier total is N2 plus the ratio, and both sides are rounded to 0.1 dB. For
            ' example, N2 -10.02 with ratio 20 rounds to 10.0, which meets AveMax 10.0 and
            ' triggers the prompt. Yes keeps the entry (False) and No rejects it (True).
            If Math.Round(N2 + CDbl(C2_N2), 1) >= Math.Round(ChOutputLim.AveMax, 1) Then
                If MessageBox.Show( _
                    "Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", _
                    "Warning", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Information) = DialogResult.Yes Then
                    m_IsOutOfRange = False
                Else
                    m_IsOutOfRange = True
                End If

            End If  ' Error handeling
        End If


        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' In in-band interferer mode on receiver 0, this returns dual_rx_ChEq1_RangeCheck_C1's result
    ''' and ignores strN1. Otherwise it builds C1 limits from each output-range entry.
    ''' </summary>
    Friend Function dual_rx_ChEq3_RangeCheck_C1_Old(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        'Changed for In Band (INBand) option
        If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(InterfererModeType.imInBand) Then
            'use the same function as dual rx eq0.
            Return dual_rx_ChEq1_RangeCheck_C1(strC1, localAPIinterface)
        Else

            Dim C1 As Double = CDbl(strC1)
            Dim N1 As Double = CDbl(strN1)

            Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
           0, m_MinOutputPow, m_MaxOutputPow, -1)

            m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
            m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))
            If (m_MinOutputPow Is Nothing) OrElse _
                (m_MaxOutputPow Is Nothing) OrElse _
                (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
                (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
                Then

                MessageBox.Show("Error in Claculate Range Checking", "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)

                m_IsOutOfRange = True


                Return m_IsOutOfRange

            End If

            ReDim m_maxVal(0 To m_MaxOutputPow.Length - 1), m_minVal(0 To m_MaxOutputPow.Length - 1)

            If m_NoiseBW > 13.0 Then
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
            Else 'm_NoiseBW <= 13.0
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
            End If

            For i = 0 To m_MaxOutputPow.Length - 1
                ' The C1 ceiling is the max output less the scaled N1 noise, computed in linear
                ' power. For example, max 10, N1 0 and PowerFactor 1 give ≈ 9.54. The two clamps
                ' below then keep it within N1 − 30 .. N1 + 32.
                m_maxVal(i) = 10.0 * Math.Log((10.0 ^ (m_MaxOutputPow(i) / 10.0)) - CDbl(((10.0 ^ (N1 / 10.0)) * m_PowerFactor)), 10.0)
                If m_maxVal(i) - N1 > 32 Then
                    m_maxVal(i) = N1 + 32
                End If

                If m_maxVal(i) - N1 < -30 Then
                    m_maxVal(i) = N1 - 30
                End If

                ' The floor starts 30 dB below N1 and is raised to the channel's minimum output
                ' when that is higher.
                m_minVal(i) = N1 - 30
                If m_minVal(i) < m_MinOutputPow(i) Then
                    m_minVal(i) = m_MinOutputPow(i)
                End If

            Next


            m_IsOutOfRange = RangeCheck(C1, "C1 ", _
            m_minVal, m_maxVal, False)

        End If

        Return m_IsOutOfRange
    End Function


    ''' <summary>
    ''' In-band mode delegates exactly as the older variant does. Otherwise this follows the newer
    ''' C2/N2 steps using N1 on index 0, but C1 is checked as an absolute power rather than a ratio.
    ''' </summary>
    Friend Function dual_rx_ChEq3_RangeCheck_C1(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean

        'Changed for In Band (INBand) option
        'receiver 0 
        If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(InterfererModeType.imInBand) Then

            'use the same function as dual rx eq 0
            Return dual_rx_ChEq1_RangeCheck_C1(strC1, localAPIinterface)

        Else


            ' In this variant the guard runs before strC1 and strN1 are parsed, so a failed lookup
            ' is reported even if the entries are not numeric.
            Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
                0, m_MinOutputPow, m_MaxOutputPow, -1)

            m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
            m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))


            If (m_MinOutputPow Is Nothing) OrElse _
                (m_MaxOutputPow Is Nothing) OrElse _
                (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
                (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
                Then
                MessageBox.Show("Error in Claculate Range Checking", "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = True
                Return m_IsOutOfRange
            End If

            Dim C1 As Double = CDbl(strC1)
            Dim N1 As Double = CDbl(strN1)

            Dim ChOutputLim As OutputPowerLimits = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))
            Dim InterfLossInterf1 As Double
            Dim Crest As Double
            Dim LNheadroom As Double


            InterfLossInterf1 = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))
            If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
                LNheadroom = LN_HEADROOM
            Else
                LNheadroom = 0
            End If
            Crest = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))
            ChOutputLim.AveMax = ChOutputLim.AveMax - InterfLossInterf1
            Dim PeakMax As Double = ChOutputLim.PeakMax - InterfLossInterf1
            ChOutputLim.AveMin = ChOutputLim.AveMin - InterfLossInterf1


            If m_NoiseBW > 13.0 Then
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
            Else 'm_NoiseBW <= 13.0
                m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
            End If

            Dim P_Carrier As Double

            Dim TempN2 As Double
            ' TempN2 holds N1 over the noise bandwidth, using the same formula as the C2/N2 check.
            TempN2 = N1 + 10.0 * Math.Log10(m_PowerFactor)
            P_Carrier = 10.0 * Math.Log10((10.0 ^ (TempN2 / 10.0)) * (31.622776601683793))   ' LI 1709

            ' These are the same three pre-checks as the C2/N2 check, applied to N1 and index 0's
            ' cable-adjusted limits.
            If P_Carrier > PeakMax Then
                MessageBox.Show("N1 is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N1 value.", _
                "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

            If TempN2 > ChOutputLim.AveMax Then
                MessageBox.Show("N1 is too HIGH." & vbCrLf & "In order to make a change, first you need to reduce the N1 value.", _
                "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

            If N1 < (ChOutputLim.AveMin - 32) Then
                MessageBox.Show("N1 is too LOW. It has to be greater than: " & (ChOutputLim.AveMin - 32).ToString, _
                "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If


            ''''' Calculation of  Identify direct power Maximum signal.....
            Dim P_carrier1 As Double
            Dim P_carrier_inter As Double
            Dim P_carr_max As Double

            ''''' Add Crest to calculation

            P_carrier1 = 10.0 * Math.Log10(((10.0 ^ (PeakMax / 10.0)) - ((10.0 ^ (TempN2 / 10.0)) * (31.622776601683793))) _
            / ((10.0 ^ (Crest / 10.0)) * (10.0 ^ (LNheadroom / 10.0)) * (15.848931924611133)))

            P_carrier_inter = 10.0 * Math.Log10((10.0 ^ (ChOutputLim.AveMax / 10.0)) - (10.0 ^ (TempN2 / 10.0)))

            If (Double.IsNaN(P_carrier1)) AndAlso (Double.IsNaN(P_carrier_inter)) Then
                MessageBox.Show("We can not calculate the required value(s) based on negative log." & vbCrLf & _
                "Please change the value by +/- 0.01.", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_IsOutOfRange = False

                Return m_IsOutOfRange
            ElseIf Double.IsNaN(P_carrier1) Then
                P_carr_max = P_carrier_inter
            ElseIf Double.IsNaN(P_carrier_inter) Then
                P_carr_max = P_carrier1
            Else
                P_carr_max = Math.Min(P_carrier1, P_carrier_inter)
            End If

            If Double.IsNegativeInfinity(P_carr_max) Then
                MessageBox.Show("Noise can not be enabled with the entered value", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return True
            Else

                Dim P_carr_min As Double

                ' P_carr_min is AveMin − N1 held at -30 or above, then added back to N1, so the
                ' floor is the larger of AveMin and N1 − 30. For example, AveMin 0 with N1 -20
                ' gives 0, and with N1 50 gives 20.
                P_carr_min = ChOutputLim.AveMin - N1
                If (P_carr_min < -30.0) Then
                    P_carr_min = -30.0
                End If
                'New Code for the new range checking for C1 and N1
                m_maxVal = New Double(0) {}
                m_minVal = New Double(0) {}
                m_minVal(0) = N1 + P_carr_min
                ' The ceiling becomes the smaller of P_carr_max and N1 + 32.
                If (P_carr_max - N1) > 32.0 Then
                    m_maxVal(0) = N1 + 32.0
                Else

                    m_maxVal(0) = N1 + (P_carr_max - N1)

                End If


                m_IsOutOfRange = RangeCheck(C1, "C1 ", _
                m_minVal, m_maxVal, False)

                If m_IsOutOfRange = False Then
                    ' Here C1 alone is compared with AveMax, both rounded to 0.1 dB. Yes accepts
                    ' the entry and No rejects it, as in the C2/N2 check.
                    If Math.Round(C1, 1) >= Math.Round(ChOutputLim.AveMax, 1) Then
                        If MessageBox.Show( _
                            "Based on the value that you entered, the total carrier output power of this channel will be set to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", _
                            "Warning", _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information) = DialogResult.Yes Then
                            m_IsOutOfRange = False
                        Else
                            m_IsOutOfRange = True
                        End If

                    End If  ' Error handeling
                End If


                Return m_IsOutOfRange
            End If
        End If


        Return m_IsOutOfRange
    End Function

    ''' <summary>
    ''' This older N1 check takes C1 as fixed and derives, for each output-range entry, the highest
    ''' noise level that fits beside the carrier.
    ''' </summary>
    Friend Function dual_rx_ChEq3_RangeCheck_N1_Old(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean
        Dim C1 As Double = CDbl(strC1)
        Dim N1 As Double = CDbl(strN1)


        Call localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", _
       0, m_MinOutputPow, m_MaxOutputPow, -1)

        m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
        m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))
        If (m_MinOutputPow Is Nothing) OrElse _
            (m_MaxOutputPow Is Nothing) OrElse _
            (m_MinOutputPow.Length = 0) OrElse (m_MaxOutputPow.Length = 0) OrElse _
            (m_NoiseBW = 0) OrElse (m_ReceiveBW = 0) _
            Then
            MessageBox.Show("Error in Claculate Range Checking", "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_IsOutOfRange = True
            Return m_IsOutOfRange
        End If

        ReDim m_maxVal(0 To m_MaxOutputPow.Length - 1), m_minVal(0 To m_MaxOutputPow.Length - 1)

        If m_NoiseBW > 13.0 Then
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
        Else 'm_NoiseBW <= 13.0
            m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
        End If

        For i = 0 To m_MaxOutputPow.Length - 1
            ' The linear max output less the linear carrier power is divided by PowerFactor. For
            ' example, max 10, C1 0 and PowerFactor 1 give 10·log10(9) ≈ 9.54.
            m_maxVal(i) = 10.0 * Math.Log(((10.0 ^ (m_MaxOutputPow(i) / 10.0)) - (10.0 ^ (C1 / 10.0))) / m_PowerFactor, 10.0)

            ' The clamps keep the ceiling within C1 − 32 .. C1 + 30. The floor is fixed at C1 −
            ' 32, so the two can coincide.
            If C1 - m_maxVal(i) > 32 Then
                m_maxVal(i) = C1 - 32
            End If

            If C1 - m_maxVal(i) < -30 Then
                m_maxVal(i) = C1 + 30
            End If

            m_minVal(i) = C1 - 32

        Next


        m_IsOutOfRange = RangeCheck(N1, "N1 ", _
        m_minVal, m_maxVal, False)


        Return m_IsOutOfRange
    End Function

#End Region

End Class
