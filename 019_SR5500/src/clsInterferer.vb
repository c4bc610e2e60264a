Option Strict On
Option Explicit On 

Imports Miroria.WirelessChEmulator.Framework
Imports Miroria.WirelessChEmulator

Public Class clsInterferer

#Region "Constants"

    Private Const MIN_BIT_RATE As Double = 100
    Private Const MAX_BIT_RATE As Double = 100000000.0 'may need to be limited in UI.  Based on what set of bit rate parameters is used.
    ''' <summary>
    ''' Bit rate strings and messages are in thousands, so 9.6 stands for 9600.
    ''' </summary>
    Private Const BIT_RATE_UNITS As Double = 1000
#End Region

    'Currently only one power units for the interferer -- Eb/N0
#Region "PowerUnits Enumeration"
    Public Enum InterfererPowerUnits
        CToN = 0 'C/N
        CToNZero
        EbToNZero
    End Enum
#End Region

#Region "Private Data Members"
    Private m_dEbToN0 As Double 'The UI has 2 places to set the value for EbToN0.  One is in the path table bitrate field, and the other is in the Interferer
    'table.  They can both display this value.  Either one can set the value.  In either case, this value is used for the API set and read.
    Private m_dCToN0 As Double
    Private m_eUnits As InterfererPowerUnits
    Private m_dBitRate As Double
    Private m_iChannel As Integer
    Private m_iUnitNum As Integer 'For basic interferer page is 1 for 1 and 5 for 2.
    Private m_Fader As Miroria.WirelessChEmulator.SR5500
#End Region

#Region "Constructor"
    Public Sub New(ByVal oFader As Miroria.WirelessChEmulator.SR5500, ByVal iChannel As Integer, ByVal iUnitNum As Integer)
        ' m_eUnits is left at its zero value, CToN.
        m_dBitRate = 9600
        m_iChannel = iChannel
        m_Fader = oFader
        m_iUnitNum = iUnitNum
    End Sub
#End Region

#Region "Properties"  'These are API interface properties.
    Public Property PowerUnits() As InterfererPowerUnits
        Get
            Return m_eUnits
        End Get
        Set(ByVal Value As InterfererPowerUnits)
            m_eUnits = Value
        End Set
    End Property
    Public Property EbToN0() As Double
        Get
            Return m_dEbToN0
        End Get
        Set(ByVal Value As Double)
            m_dEbToN0 = Value
        End Set
    End Property

    Public Property CToN0() As Double
        Get
            Return m_dCToN0
        End Get
        Set(ByVal Value As Double)
            m_dCToN0 = Value 'Need to cache to class member.  Because full query won't return this value as it the class member will not change.
            'setting C/No will will in turn set the CtoN Paramater in the fader.  Therefore the cached object for CtoN1 will be used to get this value.
        End Set
    End Property

    Friend Sub BitRate_dummySet(ByVal bitRate As String)
        'A tool to parse the bit rate string for actual bit rate.
        'the string value entering this function will be something like 9.6 or 19.2 or 302400
        'Need to account for the actual number of digits.  i.e. 302400 = 3 digits after the decimal place.
        Dim retVal As Double
        Try
            If bitRate.IndexOf(".") <> -1 Then
                'if there is a decimal point meaning "x * 10 ^ ???"
                Dim preDecimalCount As Integer = (bitRate.Length - (bitRate.IndexOf(".") + 1))
                Dim tempString As String = bitRate.Replace(".", "")
                retVal = CInt(tempString) / (10 ^ preDecimalCount)
            Else
                ' A string with no decimal point is taken as it stands, so "302400" becomes 302400
                ' * 1000 here.
                retVal = CDbl(bitRate)
            End If

        Catch ex As Exception
            retVal = 9.6
        End Try
        m_dBitRate = retVal * BIT_RATE_UNITS
    End Sub


    Public Property BitRate() As Double
        Get
            Return m_dBitRate
        End Get
        Set(ByVal Value As Double)
            Dim CToN0 As Double
            Dim oChannel As Miroria.WirelessChEmulator.ChannelObj

            ' An out-of-range value is reported and the stored bit rate is left unchanged. The
            ' message shows values divided by BIT_RATE_UNITS, so the range reads 0.1 to 100000.
            If (Value < Me.MIN_BIT_RATE) Or (Value > Me.MAX_BIT_RATE) Then
                Utilities.MiroriaErrorMessage(m_iUnitNum, _
                                                "Parameter(BitRate) out of range" & vbCrLf & _
                                                "Valid ranges are: " & _
                                                (Me.MIN_BIT_RATE / Me.BIT_RATE_UNITS).ToString & " to " & _
                                                (Me.MAX_BIT_RATE / Me.BIT_RATE_UNITS).ToString & vbCrLf & _
                                                "Entered value is: " & _
                                                (Value / Me.BIT_RATE_UNITS).ToString, _
                                                False, "", "")
                Exit Property
            End If

            m_dBitRate = Value
            oChannel = m_Fader.Channel(m_iChannel)
            Try
                ' IsValidEbToN0 reads m_dBitRate, so the new rate has to be stored first. CToN0
                ' comes back clamped to the instrument's C/I range. It is only sent to the
                ' instrument when the result is True.
                If (Me.IsValidEbToN0(m_dEbToN0, CToN0, oChannel.ReceiverBandwidth) = True) Then
                    'bit rate change is OK, but need to set the EbToN Parameter.  Raise CoupledParameterMessage here.
                    MainMod.APIInterface.InterferenceParameter("InterfCNRatio", m_iChannel, -1) = CToN0.ToString
                    Utilities.CoupledParamMessage("Changing the bit rate value caused C/N value to be changed to " & CToN0.ToString("0.0"), m_iUnitNum, m_iUnitNum.ToString)
                Else
                    'Bit rate value change Requires EbToN to change.  This is OK.  Raise CoupledParamMessage.
                    '  the EbToN is effectively changed to the highest available value based on the ChToN value.
                    Utilities.CoupledParamMessage("Changing the bit rate value will change the Eb/No parameter to " & _
                                                    Me.getEbToN0(oChannel.Interferer.CToIRatio, _
                                                    oChannel.ReceiverBandwidth).ToString("0.0"), _
                                                    m_iUnitNum, m_iUnitNum.ToString)
                End If
            Catch ex As Exception
                Utilities.MiroriaErrorMessage(m_iUnitNum, ex.Message, True, ex.ToString, "")
            End Try

            oChannel = Nothing
            Exit Property


        End Set
    End Property

    'Utility functions.
    Public Function getEbToN0(ByVal dCToN As Double, ByVal dRecBW As Double) As Double
        'If needed in the future, these calculations automatically assume we have an interleaver.  In the future, we can query the fader >
        'to see if the interleaver is being used and determine a calculation method based on this.
        Dim dT As Double
        If Me.m_dBitRate = 0 Then
            Throw New ApplicationException("clsInterferer.getEbToNo:  m_dBitRate = 0 will cause a division by zero error.  Can not calculate Eb/N0.")
        End If
        dT = dCToN + (10 * Math.Log10(dRecBW / m_dBitRate))
        dCToN = Math.Floor(dCToN * Me.MIN_BIT_RATE) / Me.MIN_BIT_RATE
        Return (dT)
    End Function

    ''' <summary>
    ''' Inverse of getEbToN0: C/N = Eb/N0 + 10*log10(bit rate / bandwidth). With Eb/N0 10, bit rate
    ''' 9600 and bandwidth 19200, C/N = 10 - 3.01 = 6.99. A result up to 0.05 dB outside a limit is
    ''' snapped onto the limit and counts as valid. A result further out is clamped to the limit and
    ''' gives False. If no comparison holds, as with NaN, the function ends without a Return and
    ''' yields False.
    ''' </summary>
    Public Function IsValidEbToN0(ByVal dEbToN0 As Double, ByRef dCToN As Double, ByVal dRecBW As Double) As Boolean
        'This assumes an interleaver.  In the future we should query the fader to see if state according to setting.
        'Returns TRUE if the calculation has a .05 db or less variance from the range limits.  When there is a variance the function
        'lets the user know that the calculation went "out of bounds and corrects itself modifying dCToN parameter.
        'will return false when the value is well past the numeric vals allowed and set dCToN to the min or max allowed.
        'Also there should be some error handling here in case we are trying to round a negative value.  How do you round up when > 0 = 3.1 and <0 = -3.1
        Dim dHiRange As Double
        Dim dLoRange As Double
        Dim al As New ArrayList

        ' Only the first range entry is used, so the range list must hold at least one entry or
        ' Item(0) throws.
        al = m_Fader.Channel(m_iChannel).Interferer.RangeChecker.Range(RangeCheckType.CToIRatio)
        dLoRange = CType(CType(al.Item(0), RangeContainer).MinVal, Double)
        dHiRange = CType(CType(al.Item(0), RangeContainer).MaxVal, Double)

        dCToN = dEbToN0 + (10 * Math.Log10(m_dBitRate / dRecBW))

        If dCToN >= dLoRange And dCToN <= dHiRange Then Return True  'written this way it is using the API values.
        'steps in b/w 12 and 19 take C/Nt to the upper and lower limits
        If (dLoRange - dCToN < 0.05) And (dLoRange - dCToN >= 0) Then
            dCToN = dLoRange
            Return True
        End If
        If (dCToN - dHiRange < 0.05) And (dCToN - dHiRange >= 0) Then
            dCToN = dHiRange
            Return True
        End If
        If dCToN < dLoRange Then
            dCToN = dLoRange
            Return False
        End If
        If dCToN > dHiRange Then
            dCToN = dHiRange
            Return False
        End If
    End Function

    'Ct  to N0
    Public Function getCToN0(ByVal dCtoN As Double, ByVal dRecBW As Double) As Double
        Dim dT As Double
        dT = dCtoN + (10 * Math.Log10(dRecBW))
        Return dT
    End Function

    'Get N0 Given C/Nt
    Public Function getN0(ByVal dCtoN As Double, ByVal C As Double, ByVal NoiseBw As Double) As Double
        Dim dT As Double
        Dim dEbNoi, dTemp, dt0, dEbVal, dDBVal As Double
        dt0 = 10
        dTemp = 0 - (10 * Math.Log10(dt0 * 1000))
        dEbVal = Math.Log10(m_Fader.Channel(m_iChannel).ReceiverBandwidth)
        dEbNoi = C - dCtoN
        dDBVal = dEbNoi - (10 * dEbVal)
        dT = 0 - (dTemp - dDBVal)
        ' Result is (C - C/N) + 10*log10(10000 / bandwidth), using the channel's receiver
        ' bandwidth. With C - C/N = -5 and bandwidth 1000, this gives -5 + 10 = 5.
        dT = dEbNoi + (10 * Math.Log10(dt0 * 1000 / m_Fader.Channel(m_iChannel).ReceiverBandwidth))
        Return dT
    End Function

    Public Function getC0(ByVal C As Double, ByVal RecBw As Double) As Double
        Dim dT As Double
        Dim dTemp, dt0, dDBVal As Double
        dt0 = 10
        dTemp = 0 - (10 * Math.Log10(dt0 * 1000))
        dDBVal = C - 10 * Math.Log10(RecBw)
        dT = 0 - (dTemp - dDBVal)
        ' Result is C + 10*log10(10000 / RecBw). With RecBw 1000, this adds 10 dB.
        dT = C + (10 * Math.Log10(dt0 * 1000 / RecBw))
        Return dT
    End Function

    ''' <summary>
    ''' C/N = C/N0 - 10*log10(bandwidth), with the same 0.05 dB snap and clamp rules as
    ''' IsValidEbToN0.
    ''' </summary>
    Public Function IsValidCToN0(ByVal dCToN0 As Double, ByRef dCtoN As Double, ByVal dRecBW As Double) As Boolean
        Dim dHiRange As Double
        Dim dLoRange As Double
        Dim al As ArrayList

        al = m_Fader.Channel(m_iChannel).Interferer.RangeChecker.Range(RangeCheckType.CToIRatio)
        dLoRange = CType(CType(al.Item(0), RangeContainer).MinVal, Double)
        dHiRange = CType(CType(al.Item(0), RangeContainer).MaxVal, Double)
        dCtoN = dCToN0 - (10 * Math.Log10(dRecBW))
        If dCtoN >= dLoRange And dCtoN <= dHiRange Then Return True

        'steps in b/w 12 and 19 take C/Nt to the upper and lower limits
        If (dLoRange - dCtoN < 0.05) And (dLoRange - dCtoN >= 0) Then
            dCtoN = dLoRange
            Return True
        End If
        If (dCtoN - dHiRange < 0.05) And (dCtoN - dHiRange >= 0) Then
            dCtoN = dHiRange
            Return True
        End If
        If dCtoN < dLoRange Then
            dCtoN = dLoRange
            Return False
        End If
        If dCtoN > dHiRange Then
            dCtoN = dHiRange
            Return False
        End If
    End Function

    ''' <summary>
    ''' This brings the values back to the constructor defaults, with bit rate 9600. Channel and
    ''' unit number are kept.
    ''' </summary>
    Friend Sub Reset(ByVal oFader As Miroria.WirelessChEmulator.SR5500)
        Me.m_dEbToN0 = 0.0
        Me.m_dCToN0 = 0.0
        Me.m_eUnits = InterfererPowerUnits.CToN
        Me.m_dBitRate = 0.0
        Me.m_dBitRate = 9600.0
        Me.m_Fader = oFader
    End Sub

#End Region

End Class
