#Region " Imports "

Imports System.Math
Imports SR5500.APIConv
#End Region

Partial Public Class clsCalcChParam

#Region " Member Variables "

#End Region

#Region " Range checking singleChEq2_RangeCheck_C1 "

	''' <summary>
	''' Checks a C/N ratio against the output power limits at noise level N1. It returns True when
	''' the value is out of range, the noise does not fit, or the user declines. Non-numeric strings
	''' make CDbl throw before any check is done.
	''' </summary>
	Friend Function singleChEq2_RangeCheck_C1_N1(ByVal strN1 As String, ByVal strC1_N1 As String, ByRef localAPIinterface As APIInterface) As Boolean
		Dim dC1 As Double = CDbl(strC1_N1)
		Dim C1, poModel As Double
		Dim dN1 As Double = CDbl(strN1)

		'Get C1 range
		localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
		m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
		m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

		' Something has gone wrong, it should never happen unless a) we have a bug or bad inputs or b) re-arch went bad or c) limits file is bad. 
		' There should already have been an exception before this but it can't hurt to check.
		If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
		  m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
		  m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
			MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			m_IsOutOfRange = True
			Return m_IsOutOfRange
		End If

		Dim localoutputpowerlimit As OutputPowerLimits
		localoutputpowerlimit = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

		'For now we will use the Fader to find out which power limits that we need to use
		' but we should NOT USE this from the fader because it is unreliable and NOT 
		' independent.
		Dim localCableLoss As Double = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

		' Only the exact string "True" adds LN_HEADROOM (12.1 dB) to the peak. Any other value
		' adds nothing.
		If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
			poModel = LN_HEADROOM
		Else
			poModel = 0.0
		End If

		Dim localCF As Double = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))
		' The limits are lowered by the cable loss, so the entered levels are checked after the
		' loss. For example, AveMax 0 with a 3 dB loss becomes -3.
		localoutputpowerlimit.AveMax = localoutputpowerlimit.AveMax - localCableLoss
		Dim localpeakpowerMax As Double = localoutputpowerlimit.PeakMax - localCableLoss
		localoutputpowerlimit.AveMin = localoutputpowerlimit.AveMin - localCableLoss

		'Calculate max value
		Dim PowerNoise1, multiplynoisewithpowerfactor As Double
		Dim localmax_N1 As Double

		' Only values above 13 use ALPHA_26, so 13 itself uses ALPHA_13. For example, 20/10/0.8535
		' = 2.343, which is about +3.70 dB, and 10/10/0.7407 = 1.350, which is about +1.30 dB.
		If m_NoiseBW > 13 Then

			m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
		Else

			m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
		End If

		' This is the noise level in dB after scaling by the power factor. Both the peak check and
		' the average check below use it.
		multiplynoisewithpowerfactor = dN1 + (10.0 * Log10(m_PowerFactor))
		' 31.622776601683793 is 10^1.5, so this adds 15 dB to the scaled noise before it is
		' compared with the peak limit.
		PowerNoise1 = 10.0 * Log10(10 ^ (multiplynoisewithpowerfactor / 10) * 31.622776601683793)

		If PowerNoise1 > localpeakpowerMax Then
			MessageBox.Show("N1 is too HIGH." + vbCrLf + _
			  "In order to make a change, first you need to reduce the N1 value.", _
			  "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		End If

		' The scaled noise alone must fit under AveMax, because the carrier is added on top of it.
		If multiplynoisewithpowerfactor > localoutputpowerlimit.AveMax Then
			MessageBox.Show("N1 is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N1 value.", _
			  "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		End If
		' This keeps the lower end of the C/N range under the 32 cap below. For example, with
		' AveMin -50, an N1 of -83 would give a minimum of 33, which is above 32 and leaves an
		' empty range.
		If dN1 < localoutputpowerlimit.AveMin - 32 Then
			MessageBox.Show("N1 is too LOW. It has to be greater than: " & _
			  (localoutputpowerlimit.AveMin - 32).ToString(), "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		End If

		' Step (3) The absolute min and max is therefore -30 and +32 just for C within 0 db, 10 db min and max respectively.


		'C1 = CF + LN_Headroom - C= constant
		Dim maxpeakpower1 As Double

		' This is the carrier cap from the peak limit. The linear peak left after the noise (with
		' its 15 dB added) is divided by the crest factor, the LN headroom and 10^1.2 (12 dB).
		maxpeakpower1 = 10.0 * Log10((10 ^ (localpeakpowerMax / 10) - 10 ^ (multiplynoisewithpowerfactor / 10) * 31.622776601683793) / (10 ^ (localCF / 10) * 10 ^ (poModel / 10) * 15.848931924611133))
		' This is the carrier cap from the average limit, found by subtracting the linear scaled
		' noise from linear AveMax. If the noise equals AveMax it is -Infinity, and if the noise
		' is above it the result is NaN.
		localmax_N1 = 10.0 * Log10(10 ^ (localoutputpowerlimit.AveMax / 10) - 10 ^ (multiplynoisewithpowerfactor / 10))

		If Double.IsNaN(maxpeakpower1) AndAlso Double.IsNaN(localmax_N1) Then
			MessageBox.Show("We can not calculate the required value(s) based on negative log." _
		& vbCrLf & "Please change the value by +/- 0.01.", _
		"Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			m_IsOutOfRange = False
			Return m_IsOutOfRange
		End If

		' Math.Min returns NaN if either argument is NaN, so each NaN case is handled first and
		' the other cap is used alone.
		If Double.IsNaN(maxpeakpower1) Then
			C1 = localmax_N1
		ElseIf Double.IsNaN(localmax_N1) Then
			C1 = maxpeakpower1
		Else
			C1 = Min(maxpeakpower1, localmax_N1)
		End If

		' Log10 of exactly zero gives -Infinity, which Min keeps. This happens when the noise uses
		' up the whole limit and leaves no room for a carrier.
		If Double.IsNegativeInfinity(C1) Then
			MessageBox.Show("Noise can not be enabled with the entered value", _
			  "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return True
		End If

		ReDim m_maxVal(0)
		ReDim m_minVal(0)
		' The C/N minimum is AveMin - N1, floored at -30. For example, AveMin -50 and N1 -60 give
		' 10.
		m_minVal(0) = localoutputpowerlimit.AveMin - dN1
		If (m_minVal(0) < -30) Then
			m_minVal(0) = -30
		End If

		' The C/N maximum is the carrier cap less N1, capped at 32. For example, a cap of -5 with
		' N1 -60 gives 55, which is cut to 32.
		m_maxVal(0) = C1 - dN1
		If m_maxVal(0) > 32 Then      'The maximum range still has to fit in the output power limits
			m_maxVal(0) = 32			  'If the C/N ratio is fixed in the GUI and the C_N value is changed and the N is server control,
		End If					'the maximum range might go out of its output power limit.

		' Range check C.
		m_IsOutOfRange = RangeCheck(dC1, "C1/N1 Ratio ", m_minVal, m_maxVal, False)
		'Check to see if C1 is too high
		If m_IsOutOfRange = False Then
			' In this function the carrier is N1 + C/N. Both sides are rounded to 0.1 dB, so a
			' carrier that reaches AveMax to within rounding asks the user whether to continue. A
			' Yes reply clears the out-of-range result.
			If Round(dN1 + dC1, 1) >= Round(localoutputpowerlimit.AveMax, 1) Then

				If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set" & _
				" to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", _
				"Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
					m_IsOutOfRange = False
				Else
					m_IsOutOfRange = True
				End If

			End If
		End If

		Return m_IsOutOfRange

	End Function

#End Region

#Region " Range checking singleChEq3_RangeCheck_C1 "

	''' <summary>
	''' This uses the raw output power range for each element and a linear power factor, with no 15
	''' dB noise margin and no crest factor. C1 is kept between N - 30 and N + 32.
	''' </summary>
	Friend Function singleChEq3_RangeCheck_C1_Old(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean
		If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.OnePowerRatio) Then
			Return singleChEq1_RangeCheck_C1(strC1, localAPIinterface)
		Else
			Dim dC1 As Double = CDbl(strC1)
			Dim dNoise As Double = CDbl(strN1)

			' Get C1 range.
			localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
			m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
			m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

			' Something has gone wrong, it should never happen unless a) we have a bug or bad inputs or b) re-arch went bad or c) limits file is bad. 
			' There should already have been an exception before this but it can't hurt to check.
			If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
				m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
				m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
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
				' The carrier cap is the linear maximum minus noise times the power factor. If
				' this is zero or less, the log gives -Infinity or NaN before the clamps run.
				m_maxVal(i) = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10) - 10 ^ (dNoise / 10) * m_PowerFactor), 10)
				If m_maxVal(i) - dNoise > 10 + 22 Then
					m_maxVal(i) = dNoise + 22 + 10
				End If
				If m_maxVal(i) - dNoise < 0 - 30 Then
					m_maxVal(i) = dNoise - 30
				End If
				'Don't have a min or max for N right now, just using minoutput limit for C. 

				m_minVal(i) = dNoise - 30
				If m_minVal(i) < m_MinOutputPow(i) Then
					m_minVal(i) = m_MinOutputPow(i)
				End If
			Next i

			' Range check C1.
			m_IsOutOfRange = RangeCheck(dC1, "C ", m_minVal, m_maxVal, False)
			Return m_IsOutOfRange
		End If
	End Function

	''' <summary>
	''' Checks an absolute carrier C1 at noise N1 using the same caps as the C/N check. In
	''' OnePowerRatio mode it hands off to dual_rx_ChEq1_RangeCheck_C1.
	''' </summary>
	Friend Function singleChEq3_RangeCheck_C1(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean
		If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.OnePowerRatio) Then
			Return dual_rx_ChEq1_RangeCheck_C1(strC1, localAPIinterface)
		Else

			localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
			m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
			m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

			' Something has gone wrong, it should never happen unless a) we have a bug or bad inputs or b) re-arch went bad or c) limits file is bad. 
			' There should already have been an exception before this but it can't hurt to check.
			If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
			  m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
			  m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
				MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				m_IsOutOfRange = True
				Return m_IsOutOfRange
			End If

			Dim dC1 As Double = CDbl(strC1)

			Dim dNoise As Double = CDbl(strN1)
			Dim localoutputpowerlimit As OutputPowerLimits
			localoutputpowerlimit = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

			' For now we will use the Fader to find out which power limits we need to use
			' But we should not use this from Fader because it is unreliable and not independent.
			Dim localCableLoss As Double = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

			Dim localCF As Double
			Dim poModel As Double
			If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
				poModel = LN_HEADROOM
			Else
				poModel = 0.0
			End If
			localCF = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))
			localoutputpowerlimit.AveMax = localoutputpowerlimit.AveMax - localCableLoss
			Dim localpeakpowerMax As Double = localoutputpowerlimit.PeakMax - localCableLoss
			localoutputpowerlimit.AveMin = localoutputpowerlimit.AveMin - localCableLoss

			Dim PowerNoise1, multiplynoisewithpowerfactor As Double
			Dim local_C1, local_puNoise1 As Double

			If m_NoiseBW > 13 Then
				m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
			Else
				m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
			End If

			multiplynoisewithpowerfactor = dNoise + (10.0 * Log10(m_PowerFactor))
			PowerNoise1 = 10.0 * Log10(10 ^ (multiplynoisewithpowerfactor / 10) * 31.622776601683793)

			If PowerNoise1 > localpeakpowerMax Then
				MessageBox.Show("N1 is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N1 value.", _
				  "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return True
			End If

			If multiplynoisewithpowerfactor > localoutputpowerlimit.AveMax Then
				MessageBox.Show("N1 is too HIGH." + vbCrLf + "In order to make a change, first you need to reduce the N1 value.", _
				  "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return True
			End If
			If dNoise < localoutputpowerlimit.AveMin - 32 Then
				MessageBox.Show("N1 is too LOW. It has to be greater than: " & _
				  (localoutputpowerlimit.AveMin - 32).ToString(), "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Return True
			End If

			'Step (3) The absolute min and max is therefore -30 and +32 just for C within 0 db, 10 db min and max respectively.
			'local Original relationship between C1 and N1 is: CP = CF + M - O + L - C 
			'So we move C to the other side: C = CF + M - O + L - CP
			'C1 = CF + LN_Headroom - C= constant
			Dim maxpeakpower1 As Double

			maxpeakpower1 = 10.0 * Log10((10 ^ (localpeakpowerMax / 10) - 10 ^ (multiplynoisewithpowerfactor / 10) * 31.622776601683793) / (10 ^ (localCF / 10) * 10 ^ (poModel / 10) * 15.848931924611133))
			local_puNoise1 = 10.0 * Log10(10 ^ (localoutputpowerlimit.AveMax / 10) - 10 ^ (multiplynoisewithpowerfactor / 10))

			If Double.IsNaN(maxpeakpower1) AndAlso Double.IsNaN(local_puNoise1) Then
				MessageBox.Show("We can not calculate the required value(s) based on negative log." _
			  & vbCrLf & "Please change the value by +/- 0.01.", _
			  "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				m_IsOutOfRange = False
				Return m_IsOutOfRange
			End If

			If Double.IsNaN(maxpeakpower1) Then
				local_C1 = local_puNoise1
			ElseIf Double.IsNaN(local_puNoise1) Then
				local_C1 = maxpeakpower1
			Else
				local_C1 = Min(maxpeakpower1, local_puNoise1)
			End If

			If Double.IsNegativeInfinity(local_C1) Then
				MessageBox.Show("Noise can not be enabled with the entered value", _
				  "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Return True
			End If

			ReDim m_maxVal(0)
			ReDim m_minVal(0)

			Dim sAveMin, maxC1 As Double

			sAveMin = localoutputpowerlimit.AveMin - dNoise
			If sAveMin < -30 Then
				sAveMin = -30
			End If
			' The C1 minimum works out to max(AveMin, N - 30), and the C1 maximum below works out
			' to min(carrier cap, N + 32).
			m_minVal(0) = dNoise + sAveMin

			maxC1 = local_C1 - dNoise
			If maxC1 > 32 Then			 ' The maximum range still has to fit in the output power limits.
				maxC1 = 32						' If the C/N ratio is fixed in the GUI and the C/N value is changed and the N is server controlled,
			End If								' the maximum range might go outside of its output power limit. 
			m_maxVal(0) = dNoise + maxC1

			' Range check C.
			m_IsOutOfRange = RangeCheck(dC1, "C1 ", m_minVal, m_maxVal, False)

			'Check to see if C1 is too high
			If m_IsOutOfRange = False Then
				' Here C1 is the carrier itself, so it is compared with AveMax directly, not N +
				' C/N as in the C/N check.
				If Round(dC1, 1) >= Round(localoutputpowerlimit.AveMax, 1) Then

					If MessageBox.Show("Based on the value that you entered, the total carrier output power of this channel will be set" & _
					" to max, so noise will turn ""off""." & vbCrLf & "Do you want to continue?", _
					"Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
						m_IsOutOfRange = False
					Else
						m_IsOutOfRange = True
					End If

				End If
			End If

			Return m_IsOutOfRange

		End If

	End Function

#End Region

#Region " Range checking singleChEq3_RangeCheck_N1 "

	Friend Function singleChEq3_RangeCheck_N1_Old(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean
		' Get C1 range.

		Dim dC1 As Double = CDbl(strC1)
		Dim dNoise As Double = CDbl(strN1)
		localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
		m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
		m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

		' Something has gone wrong, it should never happen unless a) we have a bug or bad inputs or b) re-arch went bad or c) limits file is bad. 
		' There should already have been an exception before this but it can't hurt to check.
		If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
		  m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
		  m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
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
			' The noise cap is the linear maximum minus the carrier, divided by the power factor.
			' A carrier at or above the maximum gives -Infinity or NaN.
			m_maxVal(i) = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10) - 10 ^ (dC1 / 10)) / m_PowerFactor, 10)
			'Don't have a min or max for N right now, just using minoutput limit for C. 
			If dC1 - m_maxVal(i) > 22 + 10 Then
				m_maxVal(i) = dC1 - (22 + 10)
			End If
			If dC1 - m_maxVal(i) < 0 - 30 Then
				m_maxVal(i) = dC1 - -30
			End If
			m_minVal(i) = dC1 - (22 + 10)

		Next i

		' Range check N1.
		m_IsOutOfRange = RangeCheck(dNoise, "N ", m_minVal, m_maxVal, False)

		Return m_IsOutOfRange

	End Function

	''' <summary>
	''' Checks noise N1 for a given carrier C1. The carrier is checked first against the peak limit
	''' and the average limits, and then the room left over sets the noise cap.
	''' </summary>
	Friend Function singleChEq3_RangeCheck_N1(ByVal strC1 As String, ByVal strN1 As String, ByRef localAPIinterface As APIInterface) As Boolean
		Dim localCableLoss, localC1, localCF, poModel, localN As Double
		Dim localoutputpowerlimit As OutputPowerLimits
		localoutputpowerlimit = getOutputPowerLimits(localAPIinterface.Parameter("FaderRFFreqMode", -1))

		' For now we will use the Fader to find out which power limits we need to use
		' But we should not use this from Fader because it is unreliable and not independent.
		localCableLoss = CDbl(localAPIinterface.ChannelParameter("ChanCableLoss", 0, -1))

		localC1 = CDbl(strC1)
		localN = CDbl(strN1)

		' Get C1 range.
		localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
		m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
		m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

		' Something has gone wrong, it should never happen unless a) we have a bug or bad inputs or b) re-arch went bad or c) limits file is bad. 
		' There should already have been an exception before this but it can't hurt to check.
		If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
			m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
			m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
			MessageBox.Show("Error in Claculate Range Checking", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			m_IsOutOfRange = True
			Return m_IsOutOfRange
		End If

		If localAPIinterface.ChannelParameter("ChanLNEnable", 0, -1) = "True" Then
			poModel = LN_HEADROOM
		Else
			poModel = 0.0
		End If
		localCF = CDbl(localAPIinterface.ChannelParameter("ChanCrestFactor", 0, -1))
		localoutputpowerlimit.AveMax = localoutputpowerlimit.AveMax - localCableLoss
		Dim localpeakpowerMax As Double = localoutputpowerlimit.PeakMax - localCableLoss
		localoutputpowerlimit.AveMin = localoutputpowerlimit.AveMin - localCableLoss

		Dim local_puNoise1, local_N1, maxpeakpower1 As Double

		' This is the carrier peak: C1 plus crest factor, LN headroom and 12 dB. It must fit under
		' the peak limit after the cable loss.
		maxpeakpower1 = 10.0 * Log10(10 ^ (localC1 / 10) * 10 ^ (localCF / 10) * 10 ^ (poModel / 10) * 15.848931924611133)

		If maxpeakpower1 > localpeakpowerMax Then
			MessageBox.Show("C1 is too HIGH. " + vbCrLf + "In order to make a change, first you need to reduce the C1 value.", _
			  "Value out of range", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		End If

		Dim localmin_C1(0), localmax_C1(0) As Double
		localmin_C1(0) = localoutputpowerlimit.AveMin
		localmax_C1(0) = localoutputpowerlimit.AveMax
		' This is just a check against the power updates and the output power limits.

		m_IsOutOfRange = RangeCheck(localC1, "C1 ", localmin_C1, localmax_C1, True)
		If m_IsOutOfRange = True Then
			Return m_IsOutOfRange
		End If

		'local Original relationship between C1 and N1 is: CP = CF + POM + L - C - 10xLOG(PowerFactor)
		'So we move 10xLOG(PowerFactor at 13 MHz = 20.70)  to the other side and get:
		' CP = CF + M - O + L - C <- Basically ='' this is the last remaining CF+LN_Headroom-10 
		' N - 10xLOG(PowerFactor) = CP - CF - POM - L + C
		' N = CP - CF - POM - L + C + 10xLOG(PowerFactor)

		'Step (3) The absolute min and max is therefore -30 and +32 just for C within 0 db, 10 db min and max respectively.
		'local Original relationship between C1 and N1 is: CP = CF + M - O + L - C 
		'So we move C to the other side: C = CF + M - O + L - CP
		'C1 = CF + LN_Headroom - C= constant
		Dim maxpeakpower2 As Double
		' This is the noise cap from the peak limit. It is the linear peak left after the carrier
		' peak, less 15 dB (divided by 10^1.5).
		maxpeakpower2 = 10.0 * Log10((10 ^ (localpeakpowerMax / 10) - 10 ^ (localC1 / 10) * 10 ^ (localCF / 10) * 10 ^ (poModel / 10) * 15.848931924611133) / 31.622776601683793)
		' This is the noise cap from the average limit, found by subtracting the linear carrier
		' from linear AveMax.
		local_puNoise1 = 10.0 * Log10(10 ^ (localoutputpowerlimit.AveMax / 10) - 10 ^ (localC1 / 10))


		If Double.IsNaN(maxpeakpower2) AndAlso Double.IsNaN(local_puNoise1) Then
			MessageBox.Show("We can not calculate the required value(s) based on negative log." _
		& vbCrLf & "Please change the value by +/- 0.01.", _
		"Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			m_IsOutOfRange = False
			Return m_IsOutOfRange
		End If

		If Double.IsNaN(maxpeakpower2) Then
			local_N1 = local_puNoise1
		ElseIf Double.IsNaN(local_puNoise1) Then
			local_N1 = maxpeakpower2
		Else
			local_N1 = Min(maxpeakpower2, local_puNoise1)
		End If

		If Double.IsNegativeInfinity(local_N1) Then
			MessageBox.Show("Noise can not be enabled with the entered value" + vbCrLf + _
			  "In order to achieve this value, you have to turn the noise off", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return True
		End If

		ReDim m_maxVal(0)
		ReDim m_minVal(0)

		' The power factor must be set before the next line, which turns the scaled noise cap back
		' into an unscaled N1.
		If m_NoiseBW > 13 Then
			m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_26
		Else
			m_PowerFactor = m_NoiseBW / m_ReceiveBW / ALPHA_13
		End If
		' For example, a scaled cap of -20 with a factor of about 1.30 dB gives an N1 maximum of
		' about -21.30.
		m_maxVal(0) = local_N1 - 10.0 * Log10(m_PowerFactor)
		If localC1 - m_maxVal(0) > 22 + 10 Then
			m_maxVal(0) = localC1 - (22 + 10)
		End If
		' "localC1 - -30" is C1 + 30. Together with the line above, this keeps C1 - N1 between -30
		' and 32, and the minimum is set to C1 - 32 to match.
		If localC1 - m_maxVal(0) < 0 - 30 Then
			m_maxVal(0) = localC1 - -30
		End If
		'Don't have a min or max for N right now, just using minoutput limit for C. 
		m_minVal(0) = localC1 - (22 + 10)


		' Range check N1.
		m_IsOutOfRange = RangeCheck(localN, "N1 ", m_minVal, m_maxVal, False)

		Return m_IsOutOfRange

	End Function

#End Region

#Region " dual_rx_ChEq1_RangeCheck_C1 "
	Friend Function dual_rx_ChEq1_RangeCheck_C1_Old(ByVal strC1 As String, ByRef localAPIinterface As APIInterface) As Boolean
		'MIMO function to re-create existing methods for MIMO format
		Dim localC1 As Double
		localC1 = CDbl(strC1)

		' In OnePowerRatio mode C1 is checked only against the raw output range, and that range is
		' written straight into m_minVal and m_maxVal.
		If localAPIinterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.OnePowerRatio) Then
			' Get C1 range.
			localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_minVal, m_maxVal, -1)

			m_IsOutOfRange = RangeCheck(localC1, "C1 ", m_minVal, m_maxVal, False)

			Return m_IsOutOfRange
		Else
			Dim C1, C2 As Double
			Dim str1 As String = localAPIinterface.InterferenceParameter("InterfCNRatio", 0, -1)
			C2 = CDbl(str1)
			C1 = localC1 - C2
			Dim localstr_C1 As String 'tried local cuz the GUI changes the values of strC1
			localstr_C1 = CStr(C1)

			' Get C1 range.
			localAPIinterface.GetChannelParameterRanges("ChanSetOutputLevel", 0, m_MinOutputPow, m_MaxOutputPow, -1)
			m_NoiseBW = CDbl(localAPIinterface.InterferenceParameter("InterfAWGNBandWidth", 0, -1))
			m_ReceiveBW = CDbl(localAPIinterface.InterferenceParameter("InterfReceiverBandWidth", 0, -1))

			' Something has gone wrong, it should never happen unless a) we have a bug or bad inputs or b) re-arch went bad or c) limits file is bad. 
			' There should already have been an exception before this but it can't hurt to check.
			If m_MinOutputPow Is Nothing OrElse m_MaxOutputPow Is Nothing OrElse _
			  m_MinOutputPow.Length = 0 OrElse m_MaxOutputPow.Length = 0 OrElse _
			  m_NoiseBW = 0 OrElse m_ReceiveBW = 0 Then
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
				' In linear terms the maximum is Pmax / (power factor + 10^(C2/10)), and C2 is
				' added back in the next loop. For example, Pmax 0 dBm, a factor of 1.35 and C2 10
				' give 1/11.35, which is -10.55, plus 10 for -0.55.
				m_maxVal(i) = 10.0 * Math.Log((10 ^ (m_MaxOutputPow(i) / 10) / (m_PowerFactor + 10 ^ (C2 / 10))), 10)
				m_minVal(i) = m_MinOutputPow(i) - C2
			Next i

			For i = 0 To m_MaxOutputPow.Length - 1
				m_maxVal(i) = m_maxVal(i) + C2
				' Subtracting C2 and then adding it back leaves the minimum equal to
				' MinOutputPow(i).
				m_minVal(i) = m_minVal(i) + C2
			Next i

			' Range check C1.
			m_IsOutOfRange = RangeCheck(localC1, "C1 ", m_minVal, m_maxVal, False)


			Return m_IsOutOfRange
		End If

	End Function
#End Region

End Class
