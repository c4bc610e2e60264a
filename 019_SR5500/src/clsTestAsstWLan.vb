' Holds the WLAN test settings for two carriers, numbered 0 and 1, and turns each carrier's band
' class and RF channel number into a center frequency in MHz. Every setter that changes the band,
' band class, user equipment or channel ends in CalcCarrFreq. CalcCarrFreq reads the band from
' m_enumFreqBand, the carrier's band class from m_OperBand and the stored channel from that band's
' table. A band class of -1 marks a carrier whose frequency was written directly, and the
' recalculating setters step around such carriers. The list functions return display strings and
' channel ranges whose indexes match the band class and fading profile numbers the setters accept.
' Set the band before band class and channel, because RFChanNum writes into the table of whichever
' band is in force at the time of the call.
Option Strict Off
Option Explicit On
Partial Public Class clsTestAsstWLan
    Inherits clsTestAsstBase

    'wlan band classes
    Private Const MAX_BANDCLASS_LOWER As Integer = 0
    ''' <summary>
    ''' Highest upper-band class index, so there are three classes, 0 to 2. They match the three
    ''' entries BandClassList returns for the upper band, the three cases in RFChanRanges and the
    ''' first dimension of m_RFChanNumUpper.
    ''' </summary>
    Private Const MAX_BANDCLASS_UPPER As Integer = 2
    ''' <summary>
    ''' The middle band has only class 0. Its table still keeps one slot per carrier so RFChanNum
    ''' can read and write it without an index error.
    ''' </summary>
    Private Const MAX_BANDCLASS_MIDDLE As Integer = 0

    ''' <summary>
    ''' Value 1 is the last index of the two-entry list UserEquipList returns.
    ''' </summary>
    Private Const MAX_USER_EQUIP As Integer = 1
    ''' <summary>
    ''' Highest fading profile number the FadingProfile setter accepts. FadingProfileList has 62
    ''' entries, 0 to 61, so its last index equals this bound. A new profile needs this value, the
    ''' list and a description case to move together.
    ''' </summary>
    Private Const MAX_FADING_PROFILE As Integer = 61

    'band class used by each carrier
    Dim m_OperBand(1) As Integer

    'RF channel numbers used by each carrier
    Dim m_RFChanNumLower(MAX_BANDCLASS_LOWER, 1) As Integer
    ''' <summary>
    ''' The first index is the band class (0 to 2) and the second is the carrier (0 or 1). Each
    ''' carrier therefore keeps its own channel for every upper class, and switching BandClass back
    ''' to a class finds the channel stored there before. A stored number that CalcCarrFreq does not
    ''' list gives a frequency of 0.
    ''' </summary>
    Dim m_RFChanNumUpper(MAX_BANDCLASS_UPPER, 1) As Integer
    ''' <summary>
    ''' RFChanNum reads and writes this table in the middle band. CalcCarrFreq has no middle-band
    ''' cases, so a middle-band carrier it recalculates always ends with a frequency of 0.
    ''' </summary>
    Dim m_RFChanNumMiddle(MAX_BANDCLASS_MIDDLE, 1) As Integer

    'center frequency used by each carrier
    Dim m_CarrierFreq(1) As Double

    ''' <summary>
    ''' Stays within 0 to MAX_FADING_PROFILE through the property setter. CopyFrom writes it
    ''' directly without that check.
    ''' </summary>
    Private m_iFadingProfile As Integer

    'User Equipment: Access Point | Access Terminal
    Private m_UserEquip As Integer

    ''' <summary>
    ''' Runs resetInternals at construction. ResetParameters runs the same routine after it stores a
    ''' new band, so a new object and a reset one start down the same path.
    ''' </summary>
    Public Sub New()
        resetInternals()
    End Sub

    ''' <summary>
    ''' Changing the band changes which channel table CalcCarrFreq reads. Each carrier not at -1 has
    ''' its frequency recomputed from the channel it already holds in the new band's table. Example:
    ''' carrier 0 at band class 0 with lower channel 6 (2437) moves to the upper band and reads
    ''' m_RFChanNumUpper(0, 0); if that slot holds 36, the frequency becomes 5180.
    ''' </summary>
    Public Overrides Property RFFreqMode() As RFFreqBand
        'operating frequency band
        Get
            Return m_enumFreqBand
        End Get
        Set(ByVal Value As RFFreqBand)
            Dim i As Integer


            'the lower and middle bands only have 1 band class
            'm_enumFreqBand= enumUpperBand  & newMode <> enumUpperBand
            If m_enumFreqBand = RFFreqBand.UpperBand And Value <> RFFreqBand.UpperBand Then

                'reset the band classes
                For i = 0 To 1
                    ' The lower and middle tables have only class 0. A class of 1 or 2 carried
                    ' over from the upper band would index past their first dimension in
                    ' CalcCarrFreq and RFChanNum. The test compares the old band, so moving from
                    ' the upper band to the upper band resets nothing.
                    m_OperBand(i) = 0
                Next

            End If

            ' Stored before the loop because CalcCarrFreq picks its table from m_enumFreqBand.
            ' Recalculating first would reuse the old band's table.
            m_enumFreqBand = Value

            ' recalculate the center frequencies
            For i = 0 To 1
                If m_OperBand(i) <> -1 Then
                    ' In the middle band this stores 0, since CalcCarrFreq has no middle-band
                    ' cases.
                    CalcCarrFreq(i)
                End If
            Next

        End Set
    End Property

    Public Overrides Property UserEquip() As Integer
        'Access Point | Access Terminal
        Get
            Return m_UserEquip
        End Get

        Set(ByVal Value As Integer)
            Dim i As Integer

            ' Any integer is accepted; nothing checks it against the two entries of UserEquipList.
            m_UserEquip = Value

            For i = 0 To 1

                ' Carriers at -1 keep their class and frequency. Every other carrier drops back to
                ' class 0 and takes the channel stored for class 0 in the current band. Example:
                ' upper band, carrier 1 on class 2 at channel 157 (5785) moves to class 0 and
                ' reads m_RFChanNumUpper(0, 1), so its channel and frequency become whatever that
                ' slot holds.
                If m_OperBand(i) <> -1 Then
                    'operating band needs to change b/c each is dependent/independent of each other
                    m_OperBand(i) = 0
                    'recalculate the center frequencies
                    CalcCarrFreq(i)
                End If
            Next

        End Set
    End Property
    ''' <summary>
    ''' Default indexer over the two carriers, so obj(1) reads or writes carrier 1's band class.
    ''' Writing -1 only marks direct mode and leaves m_CarrierFreq unchanged. Any other value picks
    ''' that row of the current band's channel table and recomputes the frequency from it.
    ''' </summary>
    Default Public Overrides Property BandClass(ByVal iChannel As Integer) As Integer
        'bandclass used
        Get

            ' The carrier index must be 0 or 1. Anything else throws ApplicationException before
            ' the array is touched, and the same guard opens the other indexed members.
            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & (1) & ").")
            End If

            Return m_OperBand(iChannel)
        End Get
        Set(ByVal Value As Integer)
            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & (1) & ").")
            End If

            ' The value is stored before any check against the band's class count. CalcCarrFreq
            ' then indexes the channel tables with it, so 1 or 2 in the lower band, 3 or more in
            ' the upper band, or a negative value other than -1 ends in IndexOutOfRangeException
            ' with the new class already stored.
            m_OperBand(iChannel) = Value

            If (Value <> -1) Then
                CalcCarrFreq(iChannel)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Reads or writes the channel held in the current band's table at the carrier's current class.
    ''' For example, the upper band with class 1 on carrier 0 uses m_RFChanNumUpper(1, 0).
    ''' </summary>
    Public Overrides Property RFChanNum(ByVal iChannel As Integer) As Integer
        'RF channel number used
        Get

            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & (1) & ").")
            End If

            ' A carrier at -1 has no row to index, so the getter answers -1 instead of reading a
            ' table.
            If (m_OperBand(iChannel) = -1) Then
                Return -1
            Else
                If m_enumFreqBand = RFFreqBand.LowerBand Then
                    Return m_RFChanNumLower(m_OperBand(iChannel), iChannel)
                ElseIf m_enumFreqBand = RFFreqBand.MidBand Then
                    Return m_RFChanNumMiddle(m_OperBand(iChannel), iChannel)
                ElseIf m_enumFreqBand = RFFreqBand.UpperBand Then
                    Return m_RFChanNumUpper(m_OperBand(iChannel), iChannel)
                Else
                    ' For a band outside the three handled ones, the getter shows a message box
                    ' and returns no table entry.
                    MessageBox.Show("This frq band does not exist : " & m_enumFreqBand.ToString())
                End If
            End If
        End Get
        Set(ByVal Value As Integer)

            Dim iRtnValue As Integer

            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & (1) & ").")
            End If

            ' A carrier whose frequency was written directly needs BandClass set to a real class
            ' before a channel can be stored for it.
            If (m_OperBand(iChannel) <> -1) Then

                'check bounds on value
                If (Value <> -1) Then
                    ' -1 skips the check and is stored as given. For any other value
                    ' CheckChannelRange decides. When it returns False, the number it places in
                    ' iRtnValue is stored instead, so the channel read back can differ from the
                    ' one written.
                    If (Not CheckChannelRange(iChannel, Value, iRtnValue)) Then
                        Value = iRtnValue
                    End If
                End If

                If m_enumFreqBand = RFFreqBand.LowerBand Then
                    m_RFChanNumLower(m_OperBand(iChannel), iChannel) = Value
                ElseIf m_enumFreqBand = RFFreqBand.MidBand Then
                    m_RFChanNumMiddle(m_OperBand(iChannel), iChannel) = Value

                ElseIf m_enumFreqBand = RFFreqBand.UpperBand Then
                    m_RFChanNumUpper(m_OperBand(iChannel), iChannel) = Value
                Else
                    MessageBox.Show("This frq band does not exist : " & m_enumFreqBand.ToString())
                End If

                ' Storing -1 leaves m_CarrierFreq at its old value until another setter
                ' recalculates. A later recalculation with -1 in the table matches no case and
                ' yields 0.
                If (Value <> -1) Then
                    'recalculate the center frequency
                    CalcCarrFreq(iChannel)
                End If
            End If

        End Set
    End Property
    Public Overrides Property CarrierFreq(ByVal iChannel As Integer) As Double
        'Return the carrier frequency
        Get

            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & (1) & ").")
            End If

            ' Holds MHz when CalcCarrFreq wrote it, for example 2437 for lower channel 6. A direct
            ' write stores whatever number is given, with no unit change or range check.
            Return m_CarrierFreq(iChannel)
        End Get

        'set the carrier frequency
        Set(ByVal Value As Double)
            'setting the frequency also sets the band class
            'per the spec, useing a RF channel# dominates the bandclass
            m_OperBand(iChannel) = -1
            ' Setting a frequency puts the carrier in direct mode by setting its band class to -1.
            ' RFChanNum then reads -1 and drops writes, and UserEquip and RFFreqMode leave this
            ' value alone. The exception is a change from the upper band to another band, which
            ' resets the band class to 0 and recomputes the frequency. iChannel is not range
            ' checked here, so outside 0 to 1 the array access throws IndexOutOfRangeException
            ' rather than the ApplicationException used elsewhere.
            m_CarrierFreq(iChannel) = Value
        End Set
    End Property
    Public Overrides Property FadingProfile() As Integer
        Get
            Return m_iFadingProfile
        End Get

        Set(ByVal Value As Integer)

            ' Bounds are inclusive: 0 and 61 pass, while -1 and 62 throw. The stored number is
            ' both the index into FadingProfileList and the case chosen in
            ' FadingProfileDescription.
            If Value < 0 Or Value > MAX_FADING_PROFILE Then
                Throw New ApplicationException("Fading Profile out of range.  Valid range is (0," & MAX_FADING_PROFILE & ").")
            End If

            m_iFadingProfile = Value

        End Set
    End Property
    ''' <summary>
    ''' Builds a new list on every call, so a caller may change the returned list without touching
    ''' later results. Index 0 is Access Terminal and index 1 is Access Point.
    ''' </summary>
    Public Overrides Function UserEquipList() As ArrayList

        'empty the array
        Dim List As New ArrayList

        List.Add("Access Terminal")
        List.Add("Access Point")

        'return the list
        Return List

    End Function

    ''' <summary>
    ''' The list index equals the band class number. In the upper band, entries 0, 1 and 2 match
    ''' RFChanRanges cases 0, 1 and 2 and the first index of m_RFChanNumUpper. The middle band gives
    ''' an empty list, and an unknown band shows a message box and also returns an empty list.
    ''' </summary>
    Public Overrides Function BandClassList() As ArrayList


        'empty the array
        Dim List As New ArrayList


        If m_enumFreqBand = RFFreqBand.LowerBand Then

            'add elements to the list
            List.Add("802.11b/.11g") '1-14

        ElseIf m_enumFreqBand = RFFreqBand.MidBand Then
            'no mid frequency band

        ElseIf m_enumFreqBand = RFFreqBand.UpperBand Then

            'add elements to the list
            List.Add("802.11a - UNII Lower Band")   '36-48
            List.Add("802.11a - UNII Middle Band")  '52-64
            List.Add("802.11a - UNII Upper Band")   '149-161

        Else

            MessageBox.Show("This Frq band does not exist : " & m_enumFreqBand.ToString())
        End If
        'return the list

        Return List
    End Function

    ''' <summary>
    ''' specifies a pair of values, the lowest and the highsest of the usable band class
    ''' A1, A2, B1, B2, etc
    ''' </summary>
    ''' <param name="iChannel">carrier 0,1,2,etc for pairs A,B,C</param>
    ''' <returns>ArrayList of pair values of rf channels for each frq band</returns>
    Public Overrides Function RFChanRanges(ByVal iChannel As Integer) As ArrayList


        ' Entries come as (low, high) pairs. The lower band gives one pair, channels 1 to 14. Each
        ' upper class gives four pairs whose low equals high, one per allowed channel, so the
        ' numbers between them are not offered. For example, class 1 returns
        ' 52,52,56,56,60,60,64,64, and 53 falls in no pair.
        Dim List As New ArrayList

        If iChannel < 0 Or iChannel > 1 Then
            Throw New ApplicationException("Channel out of range.  Valid range is (0," & (1) & ").")
        End If

        ' A carrier at -1 gets an empty list because it has no class. Any carrier in the middle
        ' band also gets an empty list.
        If m_OperBand(iChannel) <> -1 Then

            If m_enumFreqBand = RFFreqBand.LowerBand Then

                List.Add(1)   ' 1 - 14 for 802.11b/.11g
                List.Add(14)

            ElseIf m_enumFreqBand = RFFreqBand.MidBand Then

                'there are no mid band channels

            ElseIf m_enumFreqBand = RFFreqBand.UpperBand Then

                ' A class outside 0 to 2 throws here instead of returning an empty list.
                Select Case m_OperBand(iChannel)
                    'make sure the lowest value is first + highest value second
                    Case 0
                        List.Add(36)   ' for 802.11a - UNII Lower Band (36-48)
                        List.Add(36)
                        List.Add(40)
                        List.Add(40)
                        List.Add(44)
                        List.Add(44)
                        List.Add(48)
                        List.Add(48)
                    Case 1
                        List.Add(52)   ' for 802.11a - UNII Middle Band (52-64)
                        List.Add(52)
                        List.Add(56)
                        List.Add(56)
                        List.Add(60)
                        List.Add(60)
                        List.Add(64)
                        List.Add(64)
                    Case 2
                        List.Add(149)   ' for 802.11a - UNII Upper Band (149-161)
                        List.Add(149)
                        List.Add(153)
                        List.Add(153)
                        List.Add(157)
                        List.Add(157)
                        List.Add(161)
                        List.Add(161)

                    Case Else
                        Throw New ApplicationException("Value in m_BandClass(iChannel) was not valid.  m_BandClass(iChannel)=" & m_OperBand(iChannel))
                End Select

            Else

                ' After the message box for an unknown band, the empty list is still returned.
                MessageBox.Show("This frq band does not exist : " & m_enumFreqBand.ToString())

            End If
        End If

        'return the list
        Return List

    End Function

    ''' <summary>
    ''' Position in the list is the profile number used by FadingProfile and
    ''' FadingProfileDescription. Entries 0 to 8 are the indoor models. 9 to 20 and 33 to 44 are the
    ''' .11b unidirectional and bidirectional sets, and 21 to 32 and 45 to 56 the .11a/g sets, each
    ''' stepping Trms from 25 to 300 ns by 25 ns. 57 to 61 are the HIPERLAN models, giving 62
    ''' entries whose last index equals MAX_FADING_PROFILE.
    ''' </summary>
    Public Overrides Function FadingProfileList() As ArrayList
        Dim List As New ArrayList

        'add elements to the list
        List.Add("JTC 94' Residential A")                           '0
        List.Add("JTC 94' Residential B")                           '1
        List.Add("JTC 94' Residential C")                           '2
        List.Add("JTC 94' Office A")                                '3
        List.Add("JTC 94' Office B")                                '4
        List.Add("JTC 94' Office C")                                '5
        List.Add("JTC 94' Commercial A")                            '6
        List.Add("JTC 94' Commercial B")                            '7
        List.Add("JTC 94' Commercial C")                            '8

        'from IEEE P802.11-97/96 Aug 97
        List.Add("Exp. Decay (.11b, Uni., 25ns)")                   '9
        List.Add("Exp. Decay (.11b, Uni., 50ns)")                   '10
        List.Add("Exp. Decay (.11b, Uni., 75ns)")                   '11
        List.Add("Exp. Decay (.11b, Uni., 100ns)")                   '12
        List.Add("Exp. Decay (.11b, Uni., 125ns)")                   '13
        List.Add("Exp. Decay (.11b, Uni., 150ns)")                   '14
        List.Add("Exp. Decay (.11b, Uni., 175ns)")                   '15
        List.Add("Exp. Decay (.11b, Uni., 200ns)")                   '16
        List.Add("Exp. Decay (.11b, Uni., 225ns)")                   '17
        List.Add("Exp. Decay (.11b, Uni., 250ns)")                   '18
        List.Add("Exp. Decay (.11b, Uni., 275ns)")                   '19
        List.Add("Exp. Decay (.11b, Uni., 300ns)")                   '20

        'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
        List.Add("Exp. Decay (.11a/g, Uni., 25ns)")           '21
        List.Add("Exp. Decay (.11a/g, Uni., 50ns)")           '22
        List.Add("Exp. Decay (.11a/g, Uni., 75ns)")           '23
        List.Add("Exp. Decay (.11a/g, Uni., 100ns)")          '24
        List.Add("Exp. Decay (.11a/g, Uni., 125ns)")          '25
        List.Add("Exp. Decay (.11a/g, Uni., 150ns)")          '26
        List.Add("Exp. Decay (.11a/g, Uni., 175ns)")          '27
        List.Add("Exp. Decay (.11a/g, Uni., 200ns)")          '28
        List.Add("Exp. Decay (.11a/g, Uni., 225ns)")          '29
        List.Add("Exp. Decay (.11a/g, Uni., 250ns)")          '30
        List.Add("Exp. Decay (.11a/g, Uni., 275ns)")          '31
        List.Add("Exp. Decay (.11a/g, Uni., 300ns)")          '32


        'from IEEE P802.11-97/96 Aug 97
        List.Add("Exp. Decay (.11b, Bi., 25ns)")              '33
        List.Add("Exp. Decay (.11b, Bi., 50ns)")              '34
        List.Add("Exp. Decay (.11b, Bi., 75ns)")              '35
        List.Add("Exp. Decay (.11b, Bi., 100ns)")             '36
        List.Add("Exp. Decay (.11b, Bi., 125ns)")             '37
        List.Add("Exp. Decay (.11b, Bi., 150ns)")             '38
        List.Add("Exp. Decay (.11b, Bi., 175ns)")             '39
        List.Add("Exp. Decay (.11b, Bi., 200ns)")             '40
        List.Add("Exp. Decay (.11b, Bi., 225ns)")             '41
        List.Add("Exp. Decay (.11b, Bi., 250ns)")             '42
        List.Add("Exp. Decay (.11b, Bi., 275ns)")             '43
        List.Add("Exp. Decay (.11b, Bi., 300ns)")             '44

        'from IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
        List.Add("Exp. Decay (.11a/g, Bi., 25ns)")            '45
        List.Add("Exp. Decay (.11a/g, Bi., 50ns)")            '46
        List.Add("Exp. Decay (.11a/g, Bi., 75ns)")            '47
        List.Add("Exp. Decay (.11a/g, Bi., 100ns)")           '48
        List.Add("Exp. Decay (.11a/g, Bi., 125ns)")           '49
        List.Add("Exp. Decay (.11a/g, Bi., 150ns)")           '50
        List.Add("Exp. Decay (.11a/g, Bi., 175ns)")           '51
        List.Add("Exp. Decay (.11a/g, Bi., 200ns)")           '52
        List.Add("Exp. Decay (.11a/g, Bi., 225ns)")           '53
        List.Add("Exp. Decay (.11a/g, Bi., 250ns)")           '54
        List.Add("Exp. Decay (.11a/g, Bi., 275ns)")           '55
        List.Add("Exp. Decay (.11a/g, Bi., 300ns)")           '56

        'from HIPERLAN/2 ETSI
        List.Add("HIPERLAN Model A (50ns)")                          '57
        List.Add("HIPERLAN Model B (100ns)")                         '58
        List.Add("HIPERLAN Model C (150ns)")                         '59
        List.Add("HIPERLAN Model D (140ns)")                         '60
        List.Add("HIPERLAN Model E (250ns)")                         '61

        Return List
    End Function

    ''' <summary>
    ''' Takes the profile number as a parameter and does not read m_iFadingProfile, so it can
    ''' describe any list entry. The result is built by assigning to the function name, with lines
    ''' joined by vbCrLf. Each case matches the same index in FadingProfileList. For example, 24
    ''' gives the unidirectional .11a/g model with 15 paths, Trms = 100ns and Rate = 20MHz.
    ''' </summary>
    Public Overrides Function FadingProfileDescription(ByVal iFadingProfile As Integer) As String

        ' Returns a description of the current Fading Profile
        Select Case iFadingProfile
            Case 0
                'JTC 94' Residential A
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Residential" & vbCrLf & _
                                           "Channel A" & vbCrLf & _
                                           "Number of Paths = 3" & vbCrLf & _
                                           "Rms delay spread = 18ns"
            Case 1
                'JTC 94' Residential B
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Residential" & vbCrLf & _
                                           "Channel B" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Rms delay spread = 70ns"
            Case 2
                'JTC 94' Residential C
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Residential" & vbCrLf & _
                                           "Channel C" & vbCrLf & _
                                           "Number of Paths =7 " & vbCrLf & _
                                           "Rms delay spread = 150ns"
            Case 3
                'JTC 94' Office A
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Office" & vbCrLf & _
                                           "Channel A" & vbCrLf & _
                                           "Number of Paths = 3" & vbCrLf & _
                                           "Rms delay spread = 35ns"
            Case 4
                'JTC 94' Office B
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Office" & vbCrLf & _
                                           "Channel B" & vbCrLf & _
                                           "Number of Paths =6 " & vbCrLf & _
                                           "Rms delay spread = 100ns"
            Case 5
                'JTC 94' Office C
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Office" & vbCrLf & _
                                           "Channel C" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Rms delay spread = 450ns"
            Case 6
                'JTC 94' Commercial A
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Commercial" & vbCrLf & _
                                           "Channel A" & vbCrLf & _
                                           "Number of Paths = 5" & vbCrLf & _
                                           "Rms delay spread = 55ns"
            Case 7
                'JTC 94' Commercial B
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Commercial" & vbCrLf & _
                                           "Channel B" & vbCrLf & _
                                           "Number of Paths = 7" & vbCrLf & _
                                           "Rms delay spread = 150ns"
            Case 8
                'JTC 94' Commercial C
                FadingProfileDescription = "JTC 94' Indoor Channel Models - Commercial" & vbCrLf & _
                                           "Channel C" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Rms delay spread = 500ns"

            ' In cases 9 to 20 the Rate line falls as Trms grows: 44 MHz for 9 to 11, 22 MHz for
            ' 12 to 14 and 11 MHz for 15 to 20.
            Case 9
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths =9 " & vbCrLf & _
                                           "Trms = 25ns" & vbCrLf & _
                                           "Rate = 44MHz"
            Case 10
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 16" & vbCrLf & _
                                           "Trms = 50ns" & vbCrLf & _
                                           "Rate = 44MHz"
            Case 11
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 24" & vbCrLf & _
                                           "Trms = 75ns" & vbCrLf & _
                                           "Rate = 44MHz"
            Case 12
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 16" & vbCrLf & _
                                           "Trms = 100ns" & vbCrLf & _
                                           "Rate = 22MHz"
            Case 13
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 20" & vbCrLf & _
                                           "Trms = 125ns" & vbCrLf & _
                                           "Rate = 22MHz"
            Case 14
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 24" & vbCrLf & _
                                           "Trms = 150ns" & vbCrLf & _
                                           "Rate = 22MHz"
            Case 15
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 14" & vbCrLf & _
                                           "Trms = 175ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 16
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 16" & vbCrLf & _
                                           "Trms = 200ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 17
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 225ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 18
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 20" & vbCrLf & _
                                           "Trms = 250ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 19
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 22" & vbCrLf & _
                                           "Trms = 275ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 20
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 24" & vbCrLf & _
                                           "Trms = 300ns" & vbCrLf & _
                                           "Rate = 11MHz"

            ' In cases 21 to 32 the Rate line runs 80, 40, ~26.65 and then 20 MHz for 24 to 27 and
            ' 10 MHz for 28 to 32.
            Case 21
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 15" & vbCrLf & _
                                           "Trms = 25ns" & vbCrLf & _
                                           "Rate = 80MHz"
            Case 22
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 15" & vbCrLf & _
                                           "Trms = 50ns" & vbCrLf & _
                                           "Rate = 40MHz"
            Case 23
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 15" & vbCrLf & _
                                           "Trms = 75ns" & vbCrLf & _
                                           "Rate = ~26.65MHz"
            Case 24
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 15" & vbCrLf & _
                                           "Trms = 100ns" & vbCrLf & _
                                           "Rate = 20MHz"
            Case 25
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 125ns" & vbCrLf & _
                                           "Rate = 20MHz"
            Case 26
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 22" & vbCrLf & _
                                           "Trms = 150ns" & vbCrLf & _
                                           "Rate = 20MHz"
            Case 27
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 24" & vbCrLf & _
                                           "Trms = 175ns" & vbCrLf & _
                                           "Rate = 20MHz"
            Case 28
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 14" & vbCrLf & _
                                           "Trms = 200ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 29
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 16" & vbCrLf & _
                                           "Trms = 225ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 30
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 250ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 31
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 20" & vbCrLf & _
                                           "Trms = 275ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 32
                'from IEEE P802.11-98/156r2 Aug 98 Unidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Unidirectional" & vbCrLf & _
                                           "Number of Paths = 22" & vbCrLf & _
                                           "Trms = 300ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 33
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 25ns" & vbCrLf & _
                                           "Rate = 44MHz"
            Case 34
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 50ns" & vbCrLf & _
                                           "Rate = 22MHz"
            Case 35
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 12" & vbCrLf & _
                                           "Trms = 75ns" & vbCrLf & _
                                           "Rate = 22MHz"
            Case 36
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 100ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 37
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 10" & vbCrLf & _
                                           "Trms = 125ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 38
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 12" & vbCrLf & _
                                           "Trms = 150ns" & vbCrLf & _
                                           "Rate = 11MHz"
            Case 39
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Trms = 175ns" & vbCrLf & _
                                           "Rate = 5.5MHz"
            Case 40
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 200ns" & vbCrLf & _
                                           "Rate = 5.5MHz"
            Case 41
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 225ns" & vbCrLf & _
                                           "Rate = 5.5MHz"
            Case 42
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 10" & vbCrLf & _
                                           "Trms = 250ns" & vbCrLf & _
                                           "Rate = 5.5MHz"

            Case 43
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 11" & vbCrLf & _
                                           "Trms = 275ns" & vbCrLf & _
                                           "Rate = 5.5MHz"
            Case 44
                'Based on IEEE P802.11-97/96 Aug 97
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-97/96" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 12" & vbCrLf & _
                                           "Trms = 300ns" & vbCrLf & _
                                           "Rate = 5.5MHz"
            Case 45
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Trms = 25ns" & vbCrLf & _
                                           "Rate = 40MHz"
            Case 46
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Trms = 50ns" & vbCrLf & _
                                           "Rate = 20MHz"
            Case 47
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Trms = 75ns" & vbCrLf & _
                                           "Rate = ~13.34MHz"
            Case 48
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 8" & vbCrLf & _
                                           "Trms = 100ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 49
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 125ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 50
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 11" & vbCrLf & _
                                           "Trms = 150ns" & vbCrLf & _
                                           "Rate = 10MHz"
            Case 51
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 9" & vbCrLf & _
                                           "Trms = 175ns" & vbCrLf & _
                                           "Rate = ~6.67MHz"
            Case 52
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 10" & vbCrLf & _
                                           "Trms = 200ns" & vbCrLf & _
                                           "Rate = ~6.67MHz"
            Case 53
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 11" & vbCrLf & _
                                           "Trms = 225ns" & vbCrLf & _
                                           "Rate = ~6.67MHz"
            Case 54
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 12" & vbCrLf & _
                                           "Trms = 250ns" & vbCrLf & _
                                           "Rate = ~6.67MHz"

            Case 55
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 10" & vbCrLf & _
                                           "Trms = 275ns" & vbCrLf & _
                                           "Rate = 5MHz"
            Case 56
                'Based on IEEE P802.11-98/156r2 Aug 98 Bidirectional Channel Characteristics
                FadingProfileDescription = "Exponentially Decaying Rayleigh Channel Model" & vbCrLf & _
                                           "Based on IEEE P802.11-98/156r2" & vbCrLf & _
                                           "Bidirectional" & vbCrLf & _
                                           "Number of Paths = 11" & vbCrLf & _
                                           "Trms = 300ns" & vbCrLf & _
                                           "Rate = 5MHz"
            ' The five HIPERLAN cases carry no Rate line, only the model letter, 18 paths and
            ' Trms.
            Case 57
                'HIPERLAN/2 ETSI FADE Model A
                FadingProfileDescription = "HIPERLAN/2 FADE Model" & vbCrLf & _
                                           "Model A" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 50ns"

            Case 58
                'HIPERLAN/2 ETSI FADE Model B
                FadingProfileDescription = "HIPERLAN/2 FADE Model" & vbCrLf & _
                                           "Model B" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 100ns"
            Case 59
                'HIPERLAN/2 ETSI FADE Model C
                FadingProfileDescription = "HIPERLAN/2 FADE Model" & vbCrLf & _
                                           "Model C" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 150ns"
            Case 60
                'HIPERLAN/2 ETSI FADE Model D
                FadingProfileDescription = "HIPERLAN/2 FADE Model" & vbCrLf & _
                                           "Model D" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 140ns"
            Case 61
                'HIPERLAN/2 ETSI FADE Model E
                FadingProfileDescription = "HIPERLAN/2 FADE Model" & vbCrLf & _
                                           "Model E" & vbCrLf & _
                                           "Number of Paths = 18" & vbCrLf & _
                                           "Trms = 250ns"

            ' A number outside 0 to 61 returns this text instead of throwing, unlike the
            ' FadingProfile setter.
            Case Else
                FadingProfileDescription = "Invalid Fading Profile was selected."

        End Select

    End Function

    ''' <summary>
    ''' Does no work of its own beyond calling SetupTestChPdp.
    ''' </summary>
    Public Overrides Sub ConfigureTest()

        SetupTestChPdp()

    End Sub

    Public Overrides Sub ResetParameters(ByVal enumNewBand As RFFreqBand)
        ' The new band is stored before resetInternals runs, so that routine finds the new band
        ' already in m_enumFreqBand.
        m_enumFreqBand = enumNewBand

        resetInternals()

    End Sub


    ''' <summary>
    ''' Copies fields straight from obj and bypasses the property setters. No range checks,
    ''' band-class resets or CalcCarrFreq calls run, so each m_CarrierFreq arrives exactly as obj
    ''' holds it, including directly written frequencies on carriers at -1. Reading obj's private
    ''' fields works because the method belongs to the same class. Passing Nothing throws
    ''' NullReferenceException on the first read.
    ''' </summary>
    Public Sub CopyFrom(ByVal obj As clsTestAsstWLan)
        Dim i As Integer
        Dim j As Integer


        ' The outer loop runs over carriers 0 and 1 and the inner loops over every class of each
        ' table. Each carrier's stored channel in all classes is copied, not only the active one.
        For i = 0 To 1


            'carrier1 Vs carrier2
            For j = 0 To MAX_BANDCLASS_LOWER
                m_RFChanNumLower(j, i) = obj.m_RFChanNumLower(j, i)
            Next

            For j = 0 To MAX_BANDCLASS_UPPER
                m_RFChanNumUpper(j, i) = obj.m_RFChanNumUpper(j, i)
            Next


            m_OperBand(i) = obj.m_OperBand(i)
            m_CarrierFreq(i) = obj.m_CarrierFreq(i)

        Next


        ' The band is copied last, after the tables; the order has no effect because no
        ' recalculation follows.
        m_iFadingProfile = obj.m_iFadingProfile
        m_UserEquip = obj.m_UserEquip

        ' Set the public property
        m_enumFreqBand = obj.m_enumFreqBand

    End Sub

    ''' <summary>
    ''' Requires m_OperBand(iChannel) to be a valid first index for the current band's table: 0 in
    ''' the lower band, 0 to 2 in the upper band. This is why every caller skips carriers at -1. The
    ''' result goes to m_CarrierFreq in MHz. A channel not listed leaves dblCarrFreq at its default
    ''' of 0, and that 0 is stored.
    ''' </summary>
    Private Sub CalcCarrFreq(ByVal iChannel As Integer)
        '----------------------------------------------------------------------------------------
        'Calculate the center frequency
        '----------------------------------------------------------------------------------------

        Dim dblCarrFreq As Double

        ' Calculate the center frequency
        If m_enumFreqBand = RFFreqBand.LowerBand Then

            ' Channels 1 to 13 lie 5 MHz apart at 2407 + 5 × channel; for example, channel 6 gives
            ' 2407 + 30 = 2437. Channel 14 breaks the pattern at 2484.
            Select Case m_RFChanNumLower(m_OperBand(iChannel), iChannel)
                    'b channel 1-14
                Case 1      'Ch1- RF Channel 2412 MHz
                    dblCarrFreq = 2412.0#
                Case 2      'Ch2- RF Channel 2417 MHz
                    dblCarrFreq = 2417.0#
                Case 3      'Ch3- RF Channel 2422 MHz
                    dblCarrFreq = 2422.0#
                Case 4      'Ch4- RF Channel 2427 MHz
                    dblCarrFreq = 2427.0#
                Case 5      'Ch5- RF Channel 2432 MHz
                    dblCarrFreq = 2432.0#
                Case 6      'Ch6- RF Channel 2437 MHz
                    dblCarrFreq = 2437.0#
                Case 7      'Ch7- RF Channel 2442 MHz
                    dblCarrFreq = 2442.0#
                Case 8      'Ch8- RF Channel 2447 MHz
                    dblCarrFreq = 2447.0#
                Case 9      'Ch9- RF Channel 2452 MHz
                    dblCarrFreq = 2452.0#
                Case 10      'Ch10- RF Channel 2457 MHz
                    dblCarrFreq = 2457.0#
                Case 11      'Ch11- RF Channel 2462 MHz
                    dblCarrFreq = 2462.0#
                Case 12      'Ch12- RF Channel 2467 MHz
                    dblCarrFreq = 2467.0#
                Case 13      'Ch13- RF Channel 2472 MHz
                    dblCarrFreq = 2472.0#
                Case 14      'Ch14- RF Channel 2484 MHz
                    dblCarrFreq = 2484.0#

            End Select

        ElseIf m_enumFreqBand = RFFreqBand.MidBand Then
            ' NO MIDDLE FREQ

        ElseIf m_enumFreqBand = RFFreqBand.UpperBand Then

            'whats the channel (depends on bandclass)
            Select Case m_RFChanNumUpper(m_OperBand(iChannel), iChannel)
                ' Each upper channel maps to 5000 + 5 × channel; for example, 36 gives 5180 and
                ' 149 gives 5745. Only the twelve channels RFChanRanges offers are listed, so any
                ' other stored number yields 0.
                Case 36         'Ch 36 - RF Channel 5180 MHz
                    dblCarrFreq = 5180.0#
                Case 40         'Ch 40 - RF Channel 5200 MHz
                    dblCarrFreq = 5200.0#
                Case 44         'Ch 44- RF Channel 5220 MHz
                    dblCarrFreq = 5220.0#
                Case 48        'Ch 48- RF Channel 5240 MHz
                    dblCarrFreq = 5240.0#
                Case 52         'Ch 52 - RF Channel 5260 MHz
                    dblCarrFreq = 5260.0#
                Case 56         'Ch 56 - RF Channel 5280 MHz
                    dblCarrFreq = 5280.0#
                Case 60         'Ch 60 - RF Channel 5300 MHz
                    dblCarrFreq = 5300.0#
                Case 64      'Ch 64- RF Channel 5320 MHz
                    dblCarrFreq = 5320.0#
                Case 149         'Ch 149 - RF Channel 5745 MHz
                    dblCarrFreq = 5745.0#
                Case 153         'Ch 153 - RF Channel 5765 MHz
                    dblCarrFreq = 5765.0#
                Case 157         'Ch 157 - RF Channel 5785 MHz
                    dblCarrFreq = 5785.0#
                Case 161      'Ch 161- RF Channel 5805 MHz
                    dblCarrFreq = 5805.0#

            End Select

        Else

            ' For an unknown band the message box appears and 0 is still stored in m_CarrierFreq.
            MessageBox.Show("This frq band does not exist : " & m_enumFreqBand.ToString())
        End If

        'store the calculated value of Carrier Freq
        m_CarrierFreq(iChannel) = dblCarrFreq

    End Sub

End Class
