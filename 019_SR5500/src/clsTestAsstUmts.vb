Imports Miroria.WirelessChEmulator

''' <summary>
''' WCDMA (UMTS FDD) test assistant. For channels 0 and 1 it keeps an operating band (clsTestManager
''' WCDMABC: 0 = Band I, 1 = Band II, 2 = Band III), one UARFCN per band and the derived carrier
''' frequency. A mobile receives the downlink, a BTS the uplink. ConfigureTest writes the selected
''' propagation condition (3GPP TS 25.101 Annex B) to both emulator channels.
''' </summary>
Public Class clsTestAsstUmts
    Inherits clsTestAsstBase

    Private Const MAX_BANDCLASS As Integer = 2
    Private Const MAX_USER_EQUIP As Integer = 1
    Private Const MAX_FADING_PROFILE As Integer = 5

    ''' <summary>
    ''' -1 marks a channel whose frequency was set directly through CarrierFreq.
    ''' </summary>
    Private m_BandClass(MAX_USER_EQUIP) As Integer
    Private m_RFChanNum(MAX_BANDCLASS, MAX_USER_EQUIP) As Integer
    Private m_CarrierFreq(MAX_USER_EQUIP) As Double
    Private m_iFadingProfile As Integer
    Private m_UserEquip As Integer

    Public Sub New()
        resetInternals()
    End Sub

    Public Overrides Property RFFreqMode() As RFFreqBand
        Get
            Return m_enumFreqBand
        End Get
        Set(ByVal Value As RFFreqBand)
            m_enumFreqBand = Value
        End Set
    End Property

    ''' <summary>
    ''' Mobile and BTS use different UARFCNs, so a change puts every band's channel numbers on the
    ''' first channel of the new equipment's ranges and recomputes the frequencies.
    ''' </summary>
    Public Overrides Property UserEquip() As Integer
        Get
            Return m_UserEquip
        End Get
        Set(ByVal Value As Integer)
            m_UserEquip = Value
            resetChanNums()
        End Set
    End Property

    Default Public Overrides Property BandClass(ByVal iChannel As Integer) As Integer
        Get
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            Return m_BandClass(iChannel)
        End Get
        Set(ByVal Value As Integer)
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            m_BandClass(iChannel) = Value
            If Not Value = -1 Then
                CalcCarrFreq(iChannel)
            End If
        End Set
    End Property

    Public Overrides Property RFChanNum(ByVal iChannel As Integer) As Integer
        Get
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            If m_BandClass(iChannel) = -1 Then
                Return -1
            End If
            Return m_RFChanNum(m_BandClass(iChannel), iChannel)
        End Get
        Set(ByVal Value As Integer)
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            If Not m_BandClass(iChannel) = -1 Then
                ' A number outside the band's range is replaced by the first channel of the range.
                Dim aryRange As ArrayList = RFChanRanges(iChannel)
                If Value < CInt(aryRange(0)) Or Value > CInt(aryRange(1)) Then Value = CInt(aryRange(0))
                m_RFChanNum(m_BandClass(iChannel), iChannel) = Value
                CalcCarrFreq(iChannel)
            End If
        End Set
    End Property

    Public Overrides Property CarrierFreq(ByVal iChannel As Integer) As Double
        Get
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            Return m_CarrierFreq(iChannel)
        End Get
        Set(ByVal Value As Double)
            ' A frequency set directly switches the channel to -1 until a band is chosen again.
            m_BandClass(iChannel) = -1
            m_CarrierFreq(iChannel) = Value
        End Set
    End Property

    Public Overrides Property FadingProfile() As Integer
        Get
            Return m_iFadingProfile
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Or Value > MAX_FADING_PROFILE Then Throw New ApplicationException("Fading Profile out of range.  Valid range is (0," & MAX_FADING_PROFILE & ").")
            m_iFadingProfile = Value
        End Set
    End Property

    Public Overrides Function UserEquipList() As ArrayList
        Dim aryList As New ArrayList()
        aryList.Add("Mobile")           'User Equipment=0 --> Mobile
        aryList.Add("BTS")              'User Equipment=1 --> BTS
        Return aryList
    End Function

    Public Overrides Function BandClassList() As ArrayList
        Dim aryList As New ArrayList()
        aryList.Add("Op. Band 1 (2100 MHz)")    '0
        aryList.Add("Op. Band 2 (1900 MHz)")    '1
        aryList.Add("Op. Band 3 (1800 MHz)")    '2
        Return aryList
    End Function

    ''' <summary>
    ''' The inclusive UARFCN range of the channel's band: downlink for a mobile, uplink for a BTS.
    ''' Empty for -1.
    ''' </summary>
    Public Overrides Function RFChanRanges(ByVal iChannel As Integer) As ArrayList
        If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
        Dim aryList As New ArrayList()
        Select Case m_BandClass(iChannel)
            Case -1
                'Nothing to do.
            Case 0
                If m_UserEquip = 0 Then aryList.Add(10562) : aryList.Add(10838) Else aryList.Add(9612) : aryList.Add(9888)
            Case 1
                If m_UserEquip = 0 Then aryList.Add(9662) : aryList.Add(9938) Else aryList.Add(9262) : aryList.Add(9538)
            Case 2
                If m_UserEquip = 0 Then aryList.Add(1162) : aryList.Add(1513) Else aryList.Add(937) : aryList.Add(1288)
            Case Else
                Throw New ApplicationException("Value in m_BandClass(iChannel) was not valid.  m_BandClass(iChannel)=" & m_BandClass(iChannel))
        End Select
        Return aryList
    End Function

    Public Overrides Function FadingProfileList() As ArrayList
        Dim aryList As New ArrayList()
        aryList.Add("Case 1, 3 km/h")
        aryList.Add("Case 2, 3 km/h")
        aryList.Add("Case 3, 120 km/h")
        aryList.Add("Case 4, 3 km/h")
        aryList.Add("Case 5, 50 km/h")
        aryList.Add("Case 6, 250 km/h")
        Return aryList
    End Function

    Public Overrides Function FadingProfileDescription(ByVal iFadingProfile As Integer) As String
        Select Case iFadingProfile
            Case 0
                Return "Vehicle Speed = 3 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = -10 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 0.976 us"
            Case 1
                Return "Vehicle Speed = 3 km/h" & vbCrLf & "Number of Paths = 3" & vbCrLf & "Path 2, 3 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 0.976 us" & vbCrLf & "Path 3 Delay = 20 us"
            Case 2
                Return "Vehicle Speed = 120 km/h" & vbCrLf & "Number of Paths = 4" & vbCrLf & "Path 2, 3, 4 Power = -3, -6, -9 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2, 3, 4 Delay = 0.26, 0.521, 0.781 us"
            Case 3
                Return "Vehicle Speed = 3 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 0.976 us"
            Case 4
                Return "Vehicle Speed = 50 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = -10 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 0.976 us"
            Case 5
                Return "Vehicle Speed = 250 km/h" & vbCrLf & "Number of Paths = 4" & vbCrLf & "Path 2, 3, 4 Power = -3, -6, -9 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2, 3, 4 Delay = 0.26, 0.521, 0.781 us"
            Case Else
                Return "Invalid Fading Profile was selected."
        End Select
    End Function

    ''' <summary>
    ''' Puts the fader in dual channel, resets both channels (keeping their carriers) and writes the
    ''' profile's velocity and Rayleigh paths to each; the other paths are disabled.
    ''' </summary>
    Public Overrides Sub ConfigureTest()
        Dim sVelocity As String
        Dim dLoss(), dDelay() As Double
        Select Case m_iFadingProfile
            Case 0
                sVelocity = "3" : dLoss = New Double() {0, 10} : dDelay = New Double() {0, 0.976}
            Case 1
                sVelocity = "3" : dLoss = New Double() {0, 0, 0} : dDelay = New Double() {0, 0.976, 20}
            Case 2
                sVelocity = "120" : dLoss = New Double() {0, 3, 6, 9} : dDelay = New Double() {0, 0.26, 0.521, 0.781}
            Case 3
                sVelocity = "3" : dLoss = New Double() {0, 0} : dDelay = New Double() {0, 0.976}
            Case 4
                sVelocity = "50" : dLoss = New Double() {0, 10} : dDelay = New Double() {0, 0.976}
            Case 5
                sVelocity = "250" : dLoss = New Double() {0, 3, 6, 9} : dDelay = New Double() {0, 0.26, 0.521, 0.781}
            Case Else
                Exit Sub
        End Select

        If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
        ChReset(0)
        ChReset(1)
        For iChan As Integer = 0 To 1
            APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = sVelocity
            For iPath As Integer = 0 To 11
                If iPath <= dLoss.GetUpperBound(0) Then
                    APIInterface.PathParameter("PathEnabled", iPath, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", iPath, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    APIInterface.PathParameter("PathRelPathLoss", iPath, iChan) = dLoss(iPath).ToString
                    APIInterface.PathParameter("PathDelayValue", iPath, iChan) = dDelay(iPath).ToString
                ElseIf APIInterface.PathParameter("PathEnabled", iPath, iChan) = "True" Then
                    APIInterface.PathParameter("PathEnabled", iPath, iChan) = "False"
                End If
            Next
        Next
    End Sub

    Public Overrides Sub ResetParameters(ByVal enumNewBand As RFFreqBand)
        m_enumFreqBand = enumNewBand
        resetInternals()
    End Sub

    Public Sub CopyFrom(ByVal obj As clsTestAsstUmts)
        For j As Integer = 0 To MAX_USER_EQUIP
            For i As Integer = 0 To MAX_BANDCLASS
                m_RFChanNum(i, j) = obj.m_RFChanNum(i, j)
            Next
            m_BandClass(j) = obj.m_BandClass(j)
            m_CarrierFreq(j) = obj.m_CarrierFreq(j)
        Next
        m_iFadingProfile = obj.m_iFadingProfile
        m_UserEquip = obj.m_UserEquip
        m_enumFreqBand = obj.m_enumFreqBand
    End Sub

    ''' <summary>
    ''' UARFCN N gives N / 5 MHz; Band III is offset by 1575 MHz (downlink) or 1525 MHz (uplink).
    ''' </summary>
    Private Sub CalcCarrFreq(ByVal iChannel As Integer)
        Dim dblCarrFreq As Double = m_RFChanNum(m_BandClass(iChannel), iChannel) / 5
        If m_BandClass(iChannel) = 2 Then
            If m_UserEquip = 0 Then dblCarrFreq += 1575 Else dblCarrFreq += 1525
        End If
        m_CarrierFreq(iChannel) = Math.Round(dblCarrFreq, 3)
    End Sub

    Private Sub resetChanNums()
        Dim iSaved As Integer
        For j As Integer = 0 To MAX_USER_EQUIP
            iSaved = m_BandClass(j)
            For i As Integer = 0 To MAX_BANDCLASS
                m_BandClass(j) = i
                m_RFChanNum(i, j) = CInt(RFChanRanges(j)(0))
            Next
            m_BandClass(j) = iSaved
            If Not iSaved = -1 Then CalcCarrFreq(j)
        Next
    End Sub

    ''' <summary>
    ''' Mobile on Band I, first channel, on both channels (2112.4 MHz).
    ''' </summary>
    Private Sub resetInternals()
        m_UserEquip = 0
        For j As Integer = 0 To MAX_USER_EQUIP
            m_BandClass(j) = 0
        Next
        resetChanNums()
    End Sub

    ''' <summary>
    ''' Resets the channel to its defaults and writes its carrier frequency back, as the other test
    ''' assistants do.
    ''' </summary>
    Private Sub ChReset(ByVal ChNum As Integer)
        Dim CarrierFreq As String
        Dim iUnitNum As Integer = APIInterface.UnitNum
        If TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = "" OrElse TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = "Unknown" Then
            CarrierFreq = APIInterface.ChannelParameter("ChanCarrierFreq", ChNum)
        Else
            CarrierFreq = TestAssistant(iUnitNum).TestAsstAssignCarrierFrq
        End If
        APIInterface.ChannelParameter("ChanResetToDefault", ChNum) = "true"
        APIInterface.ChannelParameter("ChanCarrierFreq", ChNum) = CarrierFreq
    End Sub

End Class
