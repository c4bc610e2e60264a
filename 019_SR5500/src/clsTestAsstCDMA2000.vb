' Keeps the radio settings of a test assistant for two channels (indices 0 and 1) and turns them
' into fading-emulator settings. Each channel has a band class and keeps an RF channel number for
' every band class. A carrier frequency is derived from these through one of two formula sets,
' chosen by the user equipment value. Setting a carrier frequency directly marks the band class as
' -1, which turns the channel-number logic off for that channel. The band, channel-number and
' user-equipment setters recompute the frequency straight away, and a channel number outside its
' band's ranges is replaced by the band's first valid number. ConfigureTest then runs one
' fading-profile routine, which puts the fader in dual-channel mode, resets both channels while
' keeping their carrier frequency, and writes velocity, path enable, status, loss and delay for
' each path.
Imports Infragistics.Win.UltraWinGrid
Imports Miroria.TASCommunications
Imports System.Data.SqlClient
Imports System.IO
Imports SR5500_GPIBNative
Imports SR5500_GPIB
Imports System.Threading.Thread
Imports System.IO.Ports
Imports Miroria.WirelessChEmulator
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports NetIPAddress
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms.ToolTip
Imports SR5500_UtilityFunctions

''' <summary>
''' Fills in the overridable members of clsTestAsstBase for this test assistant. All per-channel
''' state lives in the arrays below, sized by MAX_USER_EQUIP. The frequency band field
''' m_enumFreqBand is written by RFFreqMode, ResetParameters and CopyFrom.
''' </summary>
Public Class clsTestAsstCDMA2000
    Inherits clsTestAsstBase

    ''' <summary>
    ''' Highest band class index. BandClassList has ten entries, 0 to 9, and RFChanRanges and both
    ''' frequency functions handle the same ten values. It also sizes the first dimension of
    ''' m_RFChanNum.
    ''' </summary>
    Private Const MAX_BANDCLASS As Integer = 9
    ''' <summary>
    ''' Highest channel index. Every per-channel array has two slots, and every range check accepts
    ''' only 0 and 1. The same constant bounds the loops in UserEquip, CopyFrom and resetInternals.
    ''' </summary>
    Private Const MAX_USER_EQUIP As Integer = 1
    ''' <summary>
    ''' Highest fading profile index when m_UserEquip is 0, which gives seven profiles (0 to 6),
    ''' matching the seven mobile names in FadingProfileList.
    ''' </summary>
    Private Const MAX_FADING_PROFILE_MOBILE As Integer = 6
    ''' <summary>
    ''' Highest fading profile index for any nonzero m_UserEquip, which gives four profiles (0 to
    ''' 3), matching the four BTS names in FadingProfileList.
    ''' </summary>
    Private Const MAX_FADING_PROFILE_BTS As Integer = 3

    ''' <summary>
    ''' Band class of each channel, in the range 0 to MAX_BANDCLASS, or -1 once CarrierFreq has been
    ''' set directly. While it is -1, RFChanNum reads -1, its setter ignores writes and RFChanRanges
    ''' returns an empty list.
    ''' </summary>
    Private m_BandClass(MAX_USER_EQUIP) As Integer
    ''' <summary>
    ''' Channel number indexed by (band class, channel), so each channel remembers a number for
    ''' every band class. For example, channel 0 set to 25 under band class 1, then moved to band
    ''' class 0 and back to 1, reads 25 again without being set.
    ''' </summary>
    Private m_RFChanNum(MAX_BANDCLASS, MAX_USER_EQUIP) As Integer
    ''' <summary>
    ''' Carrier frequency of each channel. It is either computed by CalcCarrFreq and rounded to
    ''' three decimals, or stored unrounded by the CarrierFreq setter.
    ''' </summary>
    Private m_CarrierFreq(MAX_USER_EQUIP) As Double
    ''' <summary>
    ''' Index of the selected fading profile. It is checked against the equipment-specific maximum
    ''' only when set, and ConfigureTest uses it to pick a case.
    ''' </summary>
    Private m_iFadingProfile As Integer
    ''' <summary>
    ''' 0 selects the mobile formulas, descriptions and setup routine; any other value takes the BTS
    ''' branches throughout this class.
    ''' </summary>
    Private m_UserEquip As Integer

    Public Sub New()
        ' Starts both channels on band class 0, channel number 1, with mobile equipment and the
        ' computed frequency, so the getters never see unset arrays.
        resetInternals()
    End Sub

    ''' <summary>
    ''' Only reads and writes the inherited band field; ResetParameters writes the same field and
    ''' also clears the per-channel state.
    ''' </summary>
    Public Overrides Property RFFreqMode() As RFFreqBand
        Get
            Return m_enumFreqBand
        End Get
        Set(ByVal Value As RFFreqBand)
            m_enumFreqBand = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing the equipment changes which formula set applies, so the stored frequencies are
    ''' recomputed here.
    ''' </summary>
    Public Overrides Property UserEquip() As Integer
        Get
            Return m_UserEquip
        End Get
        Set(ByVal Value As Integer)
            ' The new value must be stored before the loop, because CalcCarrFreq reads m_UserEquip
            ' to choose between the mobile and BTS formulas.
            m_UserEquip = Value

            'Update m_CarrierFreq version of RFChanNum
            For i As Integer = 0 To MAX_USER_EQUIP
                ' Channels in direct-frequency mode (-1) keep their frequency. Every other channel
                ' is forced back to band class 0 and recomputed. For example, channel 1 on band
                ' class 1 becomes band class 0 and uses whatever number is stored in
                ' m_RFChanNum(0, 1), which is 1 after a reset.
                If Not m_BandClass(i) = -1 Then
                    m_BandClass(i) = 0
                    CalcCarrFreq(i)
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Default property, so obj(0) reads or writes the band class of channel 0. Both accessors
    ''' throw for any index outside 0 to MAX_USER_EQUIP.
    ''' </summary>
    Default Public Overrides Property BandClass(ByVal iChannel As Integer) As Integer
        Get
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            Return m_BandClass(iChannel)
        End Get
        Set(ByVal Value As Integer)
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            ' The value itself is not range-checked. Only -1 is handled specially, and
            ' RFChanRanges throws later for anything else outside 0 to 9.
            m_BandClass(iChannel) = Value

            'Update m_CarrierFreq version of RFChanNum
            If Not Value = -1 Then
                ' Setting -1 skips the recalculation, so m_CarrierFreq keeps its last value until
                ' CarrierFreq is written.
                CalcCarrFreq(iChannel)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the number stored for the channel's current band class. In direct-frequency mode it
    ''' returns -1 instead of indexing with -1.
    ''' </summary>
    Public Overrides Property RFChanNum(ByVal iChannel As Integer) As Integer
        Get
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            If m_BandClass(iChannel) = -1 Then
                Return -1
            End If
            ' The band class selects the row, so the result changes when BandClass changes, even
            ' though no channel number was written.
            Return m_RFChanNum(m_BandClass(iChannel), iChannel)
        End Get
        Set(ByVal Value As Integer)
            ' Writes go to the slot of the current band class. While the band class is -1, the
            ' write is silently dropped.
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            Dim ValidValue As Integer
            ' An out-of-range value is replaced, not rejected. Under band class 0, writing 900
            ' fails both pairs 1–799 and 991–1023, so 1 is stored instead. Writing -1 skips the
            ' check.
            If Not m_BandClass(iChannel) = -1 Then
                If Not Value = -1 Then
                    'Check for valid value when User Equipment is not UNKNOWN
                    If CheckChannelRange(iChannel, Value, ValidValue) = False Then
                        'New Value is not within valid range - assign Valid Value
                        Value = ValidValue
                    End If
                End If
                ' The (possibly replaced) value is stored before CalcCarrFreq runs, because the
                ' frequency functions read it back from m_RFChanNum.
                m_RFChanNum(m_BandClass(iChannel), iChannel) = Value
                ' A stored -1 leaves m_CarrierFreq at its previous value.
                If Not Value = -1 Then
                    CalcCarrFreq(iChannel)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter range-checks the index, but the setter does not; a bad index there fails on the
    ''' array access.
    ''' </summary>
    Public Overrides Property CarrierFreq(ByVal iChannel As Integer) As Double
        Get
            If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
            Return m_CarrierFreq(iChannel)
        End Get
        Set(ByVal Value As Double)
            ' Marking the band class -1 stops UserEquip, BandClass and RFChanNum from overwriting
            ' this frequency with a computed one.
            m_BandClass(iChannel) = -1
            m_CarrierFreq(iChannel) = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter validates against the equipment in force at the time of the set: 0 to 6 for
    ''' mobile, 0 to 3 otherwise, and throws outside that range.
    ''' </summary>
    Public Overrides Property FadingProfile() As Integer
        Get
            Return m_iFadingProfile
        End Get
        Set(ByVal Value As Integer)
            If m_UserEquip = 0 Then
                If Value < 0 Or Value > MAX_FADING_PROFILE_MOBILE Then Throw New ApplicationException("Fading Profile out of range.  Valid range is (0," & MAX_FADING_PROFILE_MOBILE & ").")
            Else
                If Value < 0 Or Value > MAX_FADING_PROFILE_BTS Then Throw New ApplicationException("Fading Profile out of range.  Valid range is (0," & MAX_FADING_PROFILE_BTS & ").")
            End If
            m_iFadingProfile = Value
        End Set
    End Property

    ''' <summary>
    ''' The list position is the value used for UserEquip: index 0 is mobile and index 1 is BTS.
    ''' </summary>
    Public Overrides Function UserEquipList() As ArrayList
        Dim aryList As New ArrayList()
        aryList.Add("Mobile")           'User Equipment=0 --> Mobile
        aryList.Add("BTS")              'User Equipment=1 --> BTS
        Return aryList
    End Function

    ''' <summary>
    ''' The list position is the band class number used by BandClass, RFChanRanges and both
    ''' frequency functions.
    ''' </summary>
    Public Overrides Function BandClassList() As ArrayList
        Dim aryList As New ArrayList()
        aryList.Add("BC0 Cellular")         '0
        aryList.Add("BC1 PCS")              '1
        aryList.Add("BC2 TACS")             '2
        aryList.Add("BC3 JTACS")            '3
        aryList.Add("BC4 Korean PCS")       '4
        aryList.Add("BC5 NMT 450")          '5
        aryList.Add("BC6 IMT 2000")         '6
        aryList.Add("BC7 NACell")           '7
        aryList.Add("BC8 1800 MHz")         '8
        aryList.Add("BC9 900 MHz")          '9
        Return aryList
    End Function

    ''' <summary>
    ''' Returns inclusive (low, high) pairs in order. CheckChannelRange reads them two at a time and
    ''' uses the first entry as the fallback value. For example, band class 0 gives 1–799 and
    ''' 991–1023.
    ''' </summary>
    Public Overrides Function RFChanRanges(ByVal iChannel As Integer) As ArrayList
        If iChannel < 0 Or iChannel > MAX_USER_EQUIP Then Throw New ApplicationException("Channel out of range.  Valid range is (0," & MAX_USER_EQUIP & ").")
        Dim aryList As New ArrayList()
        ' Band class -1 returns an empty list. Any value outside -1 to 9 throws instead of
        ' returning a partial list.
        Select Case m_BandClass(iChannel)
            Case -1
                'Nothing to do.
            Case 0
                aryList.Add(1)
                aryList.Add(799)
                aryList.Add(991)
                aryList.Add(1023)
            Case 1
                aryList.Add(0)
                aryList.Add(1199)
            Case 2
                aryList.Add(0)
                aryList.Add(1000)
                aryList.Add(1329)
                aryList.Add(2047)
            Case 3
                aryList.Add(1)
                aryList.Add(799)
                aryList.Add(801)
                aryList.Add(1039)
                aryList.Add(1041)
                aryList.Add(1199)
            Case 4
                aryList.Add(0)
                aryList.Add(599)
            Case 5
                aryList.Add(1)
                aryList.Add(300)
                aryList.Add(539)
                aryList.Add(871)
                aryList.Add(1039)
                aryList.Add(1473)
                aryList.Add(1792)
                aryList.Add(2016)
            Case 6
                aryList.Add(0)
                aryList.Add(1199)
            Case 7
                aryList.Add(0)
                aryList.Add(359)
            Case 8
                aryList.Add(0)
                aryList.Add(1499)
            Case 9
                aryList.Add(0)
                aryList.Add(699)
            Case Else
                Throw New ApplicationException("Value in m_BandClass(iChannel) was not valid.  m_BandClass(iChannel)=" & m_BandClass(iChannel))
        End Select
        Return aryList
    End Function

    ''' <summary>
    ''' Names for the profiles allowed by the FadingProfile setter. The list index equals the
    ''' profile number, and the content depends on m_UserEquip at the time of the call.
    ''' </summary>
    Public Overrides Function FadingProfileList() As ArrayList
        Dim aryList As New ArrayList()
        If m_UserEquip = 0 Then
            aryList.Add("Fading Profile 1")
            aryList.Add("Fading Profile 2, 30 km/h")
            aryList.Add("Fading Profile 2, 14 km/h")
            aryList.Add("Fading Profile 3")
            aryList.Add("Fading Profile 4")
            aryList.Add("Fading Profile 5")
            aryList.Add("Fading Profile 6")
        Else
            aryList.Add("Fading Profile 1")
            aryList.Add("Fading Profile 2")
            aryList.Add("Fading Profile 3")
            aryList.Add("Fading Profile 4")
        End If
        Return aryList
    End Function

    ''' <summary>
    ''' Returns a multi-line text, joined with vbCrLf, for the given index under the current
    ''' equipment. Out-of-range indices return a message instead of throwing, so this can be called
    ''' for display without validation.
    ''' </summary>
    Public Overrides Function FadingProfileDescription(ByVal iFadingProfile As Integer) As String
        If m_UserEquip = 0 Then
            Select Case iFadingProfile
                Case 0
                    Return "Vehicle Speed = 8 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 2 us"
                Case 1
                    Return "Vehicle Speed = 30 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 2 us"
                Case 2
                    Return "Vehicle Speed = 14 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 2 us"
                Case 3
                    Return "Vehicle Speed = 30 km/h" & vbCrLf & "Number of Paths = 1" & vbCrLf & "Path 1 Delay = 0 us"
                Case 4
                    Return "Vehicle Speed = 100 km/h" & vbCrLf & "Number of Paths = 3" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 2 us" & vbCrLf & "Path 3 Delay = 14.5 us"
                Case 5
                    Return "Vehicle Speed = 0 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 2 us"
                Case 6
                    Return "Vehicle Speed = 3 km/h" & vbCrLf & "Number of Paths = 1" & vbCrLf & "Path 1 Delay = 0 us"
                Case Else
                    Return "Invalid Fading Profile was selected."
            End Select
        Else
            Select Case iFadingProfile
                Case 0
                    Return "Vehicle Speed = 3 km/h" & vbCrLf & "Number of Paths = 1" & vbCrLf & "Path 1 Delay = 0 us"
                Case 1
                    Return "Vehicle Speed = 8 km/h" & vbCrLf & "Number of Paths = 2" & vbCrLf & "Path 2 Power = 0 dB" & vbCrLf & "Path 1 Delay = 0 us" & vbCrLf & "Path 2 Delay = 2 us"
                Case 2
                    Return "Vehicle Speed = 30 km/h" & vbCrLf & "Number of Paths = 1" & vbCrLf & "Path 1 Delay = 0 us"
                Case 3
                    Return "Vehicle Speed = 100 km/h" & vbCrLf & "Number of Paths = 3" & vbCrLf & "Path 1 Delay = 0 us"
                Case Else
                    Return "Invalid Fading Profile was selected."
            End Select
        End If
    End Function

    ''' <summary>
    ''' Applies m_iFadingProfile to the emulator through the routine for the current equipment. A
    ''' profile number with no matching case makes no changes at all.
    ''' </summary>
    Public Overrides Sub ConfigureTest()
        If m_UserEquip = 0 Then
            SetupMobileTestChPdp()
        Else
            SetupBtsTestChPdp()
        End If
    End Sub

    ''' <summary>
    ''' Stores the new band, then restores every per-channel default. resetInternals also forces
    ''' m_UserEquip back to 0, so a BTS setting is lost too.
    ''' </summary>
    Public Overrides Sub ResetParameters(ByVal enumNewBand As RFFreqBand)
        m_enumFreqBand = enumNewBand
        resetInternals()
    End Sub

    ''' <summary>
    ''' Copies all per-channel arrays and scalar settings field by field from another instance, so
    ''' the two objects share no arrays afterwards. Other base-class state is left as it was.
    ''' </summary>
    Public Sub CopyFrom(ByVal obj As clsTestAsstCDMA2000)
        Dim i, j As Integer
        For j = 0 To MAX_USER_EQUIP
            For i = 0 To MAX_BANDCLASS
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
    ''' Shared by the BandClass, RFChanNum and UserEquip setters and by resetInternals. It needs
    ''' m_BandClass(iChannel) to be a real band class (0 to 9), because the frequency functions
    ''' index m_RFChanNum with it.
    ''' </summary>
    Private Sub CalcCarrFreq(ByVal iChannel As Integer)
        'Calculate m_CarrierFreq parameter
        Dim dblCarrFreq As Double
        If m_UserEquip = 0 Then
            'Mobile
            dblCarrFreq = getCarrierFreq(iChannel)
        Else
            'BTS
            dblCarrFreq = getCarrierFreqRVS(iChannel)
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''
        '   ROUND THE FREQUENCY TO 3 DECIMAL PLACES
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim llTemp As Long
        ' Multiplying by 1000 and converting with CInt rounds to the nearest thousandth, and CInt
        ' sends exact halves to the even integer. This also absorbs tiny floating errors. For
        ' example, band class 0 with channel number 1 gives 0.03 × 1 + 870 = 870.03, which stays
        ' 870.03 after the round trip.
        llTemp = CInt(dblCarrFreq * 1000)
        ' Dividing a Long by an integer literal with / yields a Double, so the stored value keeps
        ' its three decimals.
        m_CarrierFreq(iChannel) = llTemp / 1000
    End Sub

    ''' <summary>
    ''' Mobile formulas, each linear in the stored channel number. If a channel number falls in no
    ''' branch of its band, the function reaches the end without Return and yields 0.
    ''' </summary>
    Private Function getCarrierFreq(ByVal iChannel As Integer) As Double
        Dim iChan As Integer = m_RFChanNum(m_BandClass(iChannel), iChannel)
        Select Case m_BandClass(iChannel)
            Case 0
                ' Band class 0 has two ranges. Numbers 991 to 1023 are offset by 1023, so they sit
                ' just below the base. For example, 1000 gives 0.03 × (−23) + 870 = 869.31, while
                ' 10 gives 870.3.
                If iChan >= 1 And iChan <= 799 Then
                    Return 0.03 * iChan + 870
                ElseIf iChan >= 991 And iChan <= 1023 Then
                    Return 0.03 * (iChan - 1023) + 870
                End If
            Case 1
                Return 0.05 * iChan + 1930
            Case 2
                ' Band class 2 also has two ranges with separate bases. For example, 1329 gives
                ' 0.025 × 1 + 916.9875 = 917.0125 before CalcCarrFreq rounds it.
                If iChan >= 0 And iChan <= 1000 Then
                    Return 0.025 * iChan + 934.9875
                ElseIf iChan >= 1329 And iChan <= 2047 Then
                    Return 0.025 * (iChan - 1328) + 916.9875
                End If
            Case 3
                ' Only upper bounds are tested, so the first bound not exceeded picks the branch.
                ' For example, 1100 skips the first two branches and gives 0.0125 × 60 + 832 =
                ' 832.75.
                If iChan <= 799 Then
                    Return 0.0125 * iChan + 860
                ElseIf iChan <= 1039 Then
                    Return 0.0125 * (iChan - 800) + 843
                ElseIf iChan <= 1201 Then
                    Return 0.0125 * (iChan - 1040) + 832
                ElseIf iChan <= 1600 Then
                    Return 0.0125 * (iChan - 1200) + 832
                End If
            Case 4
                Return 0.05 * iChan + 1840
            ' Band class 5 has four ranges with different steps (0.025 for the first two, 0.02 for
            ' the last two). For example, 539 gives 0.025 × 27 + 421 = 421.675, and 1039 gives
            ' 0.02 × 15 + 461.1 = 461.4.
            Case 5
                If iChan >= 1 And iChan <= 300 Then
                    Return 0.025 * (iChan - 1) + 460
                ElseIf iChan >= 539 And iChan <= 871 Then
                    Return 0.025 * (iChan - 512) + 421
                ElseIf iChan >= 1039 And iChan <= 1473 Then
                    Return 0.02 * (iChan - 1024) + 461.1
                ElseIf iChan >= 1792 And iChan <= 2016 Then
                    Return 0.02 * (iChan - 1792) + 489
                End If
            Case 6
                ' Single-range bands use the channel number times the step plus a base. For
                ' example, band class 6 with 100 gives 0.05 × 100 + 2110 = 2115.
                Return 0.05 * iChan + 2110
            Case 7
                Return 0.05 * iChan + 746
            Case 8
                Return 0.05 * iChan + 1805
            Case 9
                Return 0.05 * iChan + 925
        End Select
    End Function

    ''' <summary>
    ''' BTS formulas, with the same branch structure as getCarrierFreq but different bases. For
    ''' example, band class 1 with 25 gives 0.05 × 25 + 1850 = 1851.25, compared with 1931.25 from
    ''' getCarrierFreq. A number in no branch again yields 0.
    ''' </summary>
    Private Function getCarrierFreqRVS(ByVal iChannel As Integer) As Double
        Dim iChan As Integer = m_RFChanNum(m_BandClass(iChannel), iChannel)
        Select Case m_BandClass(iChannel)
            Case 0
                ' For band class 0, everything above 799 goes to the offset form, so 1000 gives
                ' 0.03 × (−23) + 825 = 824.31.
                If iChan <= 799 Then
                    Return 0.03 * iChan + 825
                Else
                    Return 0.03 * (iChan - 1023) + 825
                End If
            Case 1
                Return 0.05 * iChan + 1850
            Case 2
                If iChan >= 0 And iChan <= 1000 Then
                    Return 0.025 * iChan + 889.9875
                ElseIf iChan >= 1329 And iChan <= 2047 Then
                    Return 0.025 * (iChan - 1328) + 871.9875
                End If
            Case 3
                If iChan <= 799 Then
                    Return 0.0125 * iChan + 915
                ElseIf iChan <= 1039 Then
                    Return 0.0125 * (iChan - 800) + 898
                ElseIf iChan <= 1201 Then
                    ' Band class 3 uses the same upper-bound chain as the mobile version. For
                    ' example, 1100 gives 0.0125 × 60 + 887 = 887.75.
                    Return 0.0125 * (iChan - 1040) + 887
                ElseIf iChan <= 1600 Then
                    Return 0.0125 * (iChan - 1200) + 893
                End If
            Case 4
                Return 0.05 * iChan + 1750
            Case 5
                If iChan >= 1 And iChan <= 300 Then
                    Return 0.025 * (iChan - 1) + 450
                ElseIf iChan >= 539 And iChan <= 871 Then
                    Return 0.025 * (iChan - 512) + 411
                ElseIf iChan >= 1039 And iChan <= 1473 Then
                    Return 0.02 * (iChan - 1024) + 451.1
                ElseIf iChan >= 1792 And iChan <= 2016 Then
                    Return 0.02 * (iChan - 1792) + 479
                End If
            Case 6
                Return 0.05 * iChan + 1920
            Case 7
                Return 0.05 * iChan + 776
            Case 8
                Return 0.05 * iChan + 1710
            Case 9
                Return 0.05 * iChan + 880
        End Select
    End Function

    ''' <summary>
    ''' Returns True exactly for band classes 0, 2, 3, 5, 7 and 9, and False for 1, 4, 6, 8 and for
    ''' -1.
    ''' </summary>
    Private Function IsBcOdd(ByVal iChannel As Integer) As Boolean
        If m_BandClass(iChannel) = 0 Or m_BandClass(iChannel) = 2 Or m_BandClass(iChannel) = 3 Or m_BandClass(iChannel) = 5 Or m_BandClass(iChannel) = 7 Or m_BandClass(iChannel) = 9 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True with ValidValue 0 when RFChan lies in any (low, high) pair of RFChanRanges.
    ''' Otherwise it returns False, with ValidValue set to the first low bound. It requires a band
    ''' class other than -1, because an empty list would make aryList(0) fail; the RFChanNum setter
    ''' guarantees this.
    ''' </summary>
    Private Function CheckChannelRange(ByVal iChannel As Integer, ByVal RFChan As Integer, ByRef ValidValue As Integer) As Boolean
        Dim aryList As New ArrayList()
        aryList = RFChanRanges(iChannel)
        ' Steps by two so that i is always a low bound and i + 1 its high bound. Both ends are
        ' inclusive, so 799 and 991 both pass under band class 0.
        For i As Integer = 0 To aryList.Count - 1 Step 2
            If RFChan >= CInt(aryList(i)) And RFChan <= CInt(aryList(i + 1)) Then
                CheckChannelRange = True
                ValidValue = 0
                Exit Function
            End If
        Next
        CheckChannelRange = False
        ' The fallback is the lowest valid number of the band. For example, band class 2 falls
        ' back to 0 and band class 3 falls back to 1.
        ValidValue = CInt(aryList(0))
    End Function

    ''' <summary>
    ''' One entry per path of a channel, paths 0 to 11, so UBound gives the last path index.
    ''' </summary>
    Private Shared ReadOnly PathParameterCodes() As String = {"Path1", "Path2", "Path3", "Path4", "Path5", "Path6", "Path7", "Path8", "Path9", "Path10", "Path11", "Path12"}

    ''' <summary>
    ''' Each case writes one mobile fading profile to both emulator channels. The steps are: make
    ''' sure the fader is in dual-channel mode, reset channels 0 and 1, then for each channel set
    ''' velocity and the used paths and disable every higher path. The case numbers match
    ''' FadingProfileList and FadingProfileDescription for mobile.
    ''' </summary>
    Private Sub SetupMobileTestChPdp()
        Select Case m_iFadingProfile
            Case 0
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 8 km/h
                '' Number of Paths = 2
                '' Path 2 Power = 0 dB
                '' Path 1 Delay = 0 us
                '' Path 2 Delay = 2 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ' The reset runs before any path writes, so the defaults it applies do not replace
                ' the profile's own settings. ChReset writes the carrier frequency back after the
                ' reset.
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    ' All emulator values are passed as strings, so the velocity is written as
                    ' text.
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "8"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"

                    ' Paths above the used ones are disabled. Each one is read first and written
                    ' only if it is currently enabled, which leaves already-disabled paths
                    ' untouched.
                    For iPath As Integer = 2 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            Case 1
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 30 km/h
                '' Number of Paths = 2
                '' Path 2 Power = 0 dB
                '' Path 1 Delay = 0 us
                '' Path 2 Delay = 2 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "30"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"

                    For iPath As Integer = 2 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            Case 2
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 14 km/h
                '' Number of Paths = 2
                '' Path 2 Power = 0 dB
                '' Path 1 Delay = 0 us
                '' Path 2 Delay = 2 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "14"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"

                    For iPath As Integer = 2 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            ' This one-path profile differs from the others: it disables every other path
            ' unconditionally and also sets their status to none, without reading them first.
            Case 3
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 30 km/h
                '' Number of Paths = 1
                '' Path 1 Delay = 0 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "30"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"

                    For iPath As Integer = 1 To UBound(PathParameterCodes)
                        ' Both the enable flag and the status are written for every path from
                        ' index 1 up to the last entry of PathParameterCodes.
                        APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)        'Disable all other paths
                        APIInterface.PathParameter("PathStatus", iPath, iChan) = APIConv.ModTypeToString(ModulationType.None)
                    Next
                Next            'Channel
            Case 4
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 100 km/h
                '' Number of Paths = 3
                '' Path 2 Power = 0 dB
                '' Path 1 Delay = 0 us
                '' Path 2 Delay = 2 us
                '' Path 3 Delay = 14.5 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "100"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 3
                    APIInterface.PathParameter("PathEnabled", 2, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 2, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)

                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    ' The third path gets a relative loss of 3, while the first two stay at 0. The
                    ' profile description text does not list this value.
                    APIInterface.PathParameter("PathRelPathLoss", 2, iChan) = "3"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"
                    ' The delay is passed as the string "14.5", so the emulator receives the
                    ' decimal exactly as written here.
                    APIInterface.PathParameter("PathDelayValue", 2, iChan) = "14.5"

                    ' Paths 0 to 2 are in use, so the disabling loop starts at index 3.
                    For iPath As Integer = 3 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            Case 5
                ''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 0 km/h
                '' Number of Paths = 2
                ''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    ' Both paths are enabled, but with status none instead of Rayleigh.
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.None)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.None)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"

                    ' Higher paths from index 2 are disabled only if they are currently enabled,
                    ' as in the two-path cases above.
                    For iPath As Integer = 2 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel

            Case 6
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 3 km/h
                '' Number of Paths = 1
                '' Path 1 Delay = No Delay taken into account
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                For iChan As Integer = 0 To 1
                    ' This single-path profile keeps Rayleigh status on path 0, unlike case 3,
                    ' which also resets the status of the other paths.
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "3"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)

                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"

                    ' Every path from index 1 up is checked and disabled when enabled, leaving
                    ' path 0 as the only active path.
                    For iPath As Integer = 1 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
        End Select
    End Sub

    ''' <summary>
    ''' BTS counterpart of SetupMobileTestChPdp, with four profiles (0 to 3) matching the BTS
    ''' entries of FadingProfileList. Each case follows the same order: ensure dual channel, reset
    ''' both channels, write the used paths, then disable the rest.
    ''' </summary>
    Private Sub SetupBtsTestChPdp()
        Select Case m_iFadingProfile
            Case 0
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 3 km/h
                '' Number of Paths = 1
                '' Path 1 Delay = 0 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ' Both channels are reset even in single-path profiles, because the loop below
                ' configures channels 0 and 1 alike.
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    ' Velocity is written first for each channel; the path settings that follow do
                    ' not depend on it.
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "3"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"

                    ' Only path 0 stays in use, so every enabled path from index 1 up is switched
                    ' off.
                    For iPath As Integer = 1 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            Case 1
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 8 km/h
                '' Number of Paths = 2
                '' Path 2 Power = 0 dB
                '' Path 1 Delay = 0 us
                '' Path 2 Delay = 2 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "8"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"

                    ' Two paths are in use (indices 0 and 1), so disabling starts at index 2.
                    For iPath As Integer = 2 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            Case 2
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 30 km/h
                '' Number of Paths = 1
                '' Path 1 Delay = 0 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                'Channel 0 and 1
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "30"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"

                    ' Same single-path pattern as case 0; only the velocity string differs.
                    For iPath As Integer = 1 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
            Case 3
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' Vehicle Speed = 100 km/h
                '' Number of Paths = 3
                '' Path 2 Power = 0 dB
                '' Path 1 Delay = 0 us
                '' Path 2 Delay = 2 us
                '' Path 3 Delay = 14.5 us
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig") = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0)
                ChReset(1)
                For iChan As Integer = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", iChan) = "100"
                    'Path 1
                    APIInterface.PathParameter("PathEnabled", 0, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 0, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 2
                    APIInterface.PathParameter("PathEnabled", 1, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 1, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    'Path 3
                    APIInterface.PathParameter("PathEnabled", 2, iChan) = "True"
                    APIInterface.PathParameter("PathStatus", 2, iChan) = APIConv.ModTypeToString(ModulationType.Rayleigh)

                    'RelPathLoss
                    APIInterface.PathParameter("PathRelPathLoss", 0, iChan) = "0"
                    APIInterface.PathParameter("PathRelPathLoss", 1, iChan) = "0"
                    ' As in the mobile three-path profile, the third path gets a relative loss of
                    ' 3 and a delay of 14.5.
                    APIInterface.PathParameter("PathRelPathLoss", 2, iChan) = "3"
                    'PathDelay
                    APIInterface.PathParameter("PathDelayValue", 0, iChan) = "0"
                    APIInterface.PathParameter("PathDelayValue", 1, iChan) = "2"
                    APIInterface.PathParameter("PathDelayValue", 2, iChan) = "14.5"

                    ' Paths 0 to 2 are configured above, so only indices 3 and up are checked and
                    ' disabled.
                    For iPath As Integer = 3 To UBound(PathParameterCodes)
                        If APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(True) Then APIInterface.PathParameter("PathEnabled", iPath, iChan) = APIConv.BoolToString(False)
                    Next
                Next            'Channel
        End Select
    End Sub

    ''' <summary>
    ''' Restores the default state used by the constructor and by ResetParameters. It overwrites
    ''' every band class, every stored channel number and every frequency, including channels that
    ''' were in direct-frequency mode.
    ''' </summary>
    Private Sub resetInternals()
        Dim i, j As Integer
        'Assign default values
        For i = 0 To MAX_USER_EQUIP
            ' Band class 0 is needed before the frequencies are computed, because CalcCarrFreq
            ' indexes m_RFChanNum with it.
            m_BandClass(i) = 0          'Cellular
        Next
        For i = 0 To MAX_BANDCLASS
            For j = 0 To MAX_USER_EQUIP
                ' Number 1 is valid in every band's first range under RFChanRanges, because each
                ' band's first range starts at 0 or 1.
                m_RFChanNum(i, j) = 1
            Next
        Next
        ' m_UserEquip is set to 0 first, so CalcCarrFreq below always uses the mobile formulas.
        ' In the constructor m_UserEquip is already 0.
        m_UserEquip = 0
        For i = 0 To MAX_USER_EQUIP
            ' With band class 0, number 1 and mobile formulas, both channels get 0.03 × 1 + 870 =
            ' 870.03.
            CalcCarrFreq(i)
        Next
    End Sub

    ''' <summary>
    ''' Resets one emulator channel to its defaults while keeping a carrier frequency. The local
    ''' string CarrierFreq is unrelated to this class's CarrierFreq property.
    ''' </summary>
    Private Sub ChReset(ByVal ChNum As Integer)
        Dim CarrierFreq As String
        '''''''''''''''''''''''''''''''''''''''''''
        ' RESET THE CHANNEL TO ITS DEFAULT
        '''''''''''''''''''''''''''''''''''''''''''
        Dim iUnitNum As Integer
        iUnitNum = APIInterface.UnitNum
        ' An assigned frequency string on the unit's test assistant takes priority. An empty
        ' string or "Unknown" means none is assigned, so the channel's current frequency is read
        ' before the reset instead.
        If TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = "" OrElse TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = "Unknown" Then
            CarrierFreq = APIInterface.ChannelParameter("ChanCarrierFreq", ChNum)
        Else
            CarrierFreq = TestAssistant(iUnitNum).TestAsstAssignCarrierFrq
        End If
        ' The reset-to-default write changes the channel's settings, so the saved frequency has to
        ' be captured before it and written back after it.
        APIInterface.ChannelParameter("ChanResetToDefault", ChNum) = "true"
        ' The frequency goes back as the same string that was read or assigned, so no numeric
        ' conversion happens here.
        APIInterface.ChannelParameter("ChanCarrierFreq", ChNum) = CarrierFreq
    End Sub

End Class
