''' <summary>
''' Test-assistant profile for WiMAX. It lists the fixed (SUI) and mobile fading profiles, describes
''' them, and programs both emulator channels for the one selected. Per-channel settings exist for
''' channels 0 and 1 only.
''' </summary>
Public Class clsTestAsstWiMAX
    Inherits clsTestAsstBase

#Region "Member variables"
    ''' <summary>
    ''' MAX_BANDCLASS is set to 0, and no band class list exists for WiMAX here: BandClassList
    ''' returns Nothing and RFChanRanges accepts only the band value -1. A new band family would
    ''' need all three changed together.
    ''' </summary>
    Private Const MAX_BANDCLASS As Integer = 0
    Private Const MAX_USER_EQUIP As Integer = 0
    ''' <summary>
    ''' This is the last valid index under UserEquip 0. It must equal the last Case in the fixed
    ''' branch of FadingProfileDescription and in Setup2004TestChPdp, both of which end at 27. If
    ''' only this value were raised, the setter would accept indexes that the description reports as
    ''' invalid and that configure nothing on the instrument.
    ''' </summary>
    Private Const MAX_FADING_PROFILE_2004 As Integer = 27
    ''' <summary>
    ''' This is the last valid index under UserEquip 1. With 3, the indexes 0 to 3 pass, one for
    ''' each of the four mobile entries that FadingProfileList adds and that SetupETestChPdp handles
    ''' as Cases 0 to 3: Pedestrian-A, Vehicular-A at two speeds, and Pedestrian-B.
    ''' </summary>
    Private Const MAX_FADING_PROFILE_E As Integer = 3
    ''' <summary>
    ''' Band class of channels 0 and 1. -1 means none, and the carrier frequency is then used
    ''' directly.
    ''' </summary>
    Private m_OperBand(1) As Integer
    ''' <summary>
    ''' Holds the carrier frequency of channels 0 and 1. CalcCarrFreq fills it from the current band
    ''' during construction and reset, and the CarrierFreq setter overwrites it directly. ChReset
    ''' never reads it: when a profile is configured, the frequency comes from the test assistant's
    ''' assigned value or from the instrument itself.
    ''' </summary>
    Private m_CarrierFreq(1) As Double
    ''' <summary>
    ''' Index into the profile list for the current m_UserEquip. It is validated only when set
    ''' through FadingProfile.
    ''' </summary>
    Private m_iFadingProfile As Integer
    ''' <summary>
    ''' Chooses the profile family that every profile-related member works on: 0 is fixed and 1 is
    ''' mobile. FadingProfileList, FadingProfileDescription, ConfigureTest and the FadingProfile
    ''' setter all branch on it. The setter's range check depends on it, so it has to be set before
    ''' the fading profile index is chosen.
    ''' </summary>
    Private m_UserEquip As Integer
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Starts with no band class on either channel, carrier frequencies taken from the current
    ''' band, and the fixed UserEquip.
    ''' </summary>
    Public Sub New()
        ' All initial state comes from resetInternals, so the carrier frequencies depend on
        ' whatever m_enumFreqBand holds when the object is built. If that band is not one of the
        ' three CalcCarrFreq handles, both entries of m_CarrierFreq keep the Double default of 0.
        resetInternals()
    End Sub
#End Region

    ''' <summary>
    ''' 0 selects the fixed (802.16-2004) profiles and 1 the mobile (802.16e) ones, in the order of
    ''' UserEquipList. With any other value, the list, description and configure calls show an error
    ''' box instead of doing their work.
    ''' </summary>
    Public Overrides Property UserEquip() As Integer
        Get
            ' Returns the stored value as it is. Nothing maps it back into the 0 to 1 range, so a
            ' caller can read back a value that makes the list, description and configure calls
            ' show their error box.
            UserEquip = m_UserEquip
        End Get
        Set(ByVal Value As Integer)
            ' Any integer is stored and m_iFadingProfile is not touched. Example: switching from
            ' fixed index 20 to mobile leaves 20 stored. SetupETestChPdp then takes its Case Else
            ' for it, and FadingProfileDescription returns its invalid-profile text for that
            ' index.
            m_UserEquip = Value
        End Set
    End Property

#Region "Carrier Frequency Definitions"
    ''' <summary>
    ''' Only channels 0 and 1 are accepted. A value of -1 means no band class: the carrier frequency
    ''' is set directly and no RF channel numbering applies.
    ''' </summary>
    Default Public Overrides Property BandClass(ByVal iChannel As Integer) As Integer
        Get
            ' The valid channels are fixed at 0 and 1 because both per-channel arrays are declared
            ' with upper bound 1, which gives two slots. VB's Or evaluates both comparisons, and
            ' neither has side effects.
            If iChannel < 0 Or iChannel > 1 Then
                ' The literal 1 is concatenated into the text, so the message reads "Valid range
                ' is (0,1)." The upper bound appears the same way in every channel check of this
                ' class.
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & 1 & ").")
            Else
                ' Returns -1 unless a caller has stored something else here. resetInternals and
                ' the CarrierFreq setter both write -1.
                BandClass = m_OperBand(iChannel)
            End If
        End Get
        Set(ByVal Value As Integer)
            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & 1 & ").")
            Else

                ' The value is not range-checked, and the setter does not touch m_CarrierFreq.
                ' Whatever is stored here is what RFChanRanges and RFChanNum branch on the next
                ' time they are called for this channel.
                m_OperBand(iChannel) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reports -1 while the channel has no band class. For any other stored band the getter returns
    ''' the Integer default of 0. Setting always throws, since WiMAX channels here are chosen by
    ''' carrier frequency only.
    ''' </summary>
    Public Overrides Property RFChanNum(ByVal iChannel As Integer) As Integer
        Get
            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & 1 & ").")
            Else
                ' This is the only assignment in the getter. For a band other than -1, the
                ' function name keeps the value it was initialised with.
                If m_OperBand(iChannel) = -1 Then
                    RFChanNum = -1
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter throws before any channel check, so writing to channel 0 or 1 fails just
            ' as an out-of-range channel would.
            Throw New ApplicationException("RFChanNum is not Defined for WiMAX")
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Setting a frequency also sets the channel's band class to -1, so RFChanRanges keeps
    ''' returning an empty list for that channel. Reading is limited to channels 0 and 1.
    ''' </summary>
    Public Overrides Property CarrierFreq(ByVal iChannel As Integer) As Double
        Get
            If iChannel < 0 Or iChannel > 1 Then
                Throw New ApplicationException("Channel out of range.  Valid range is (0," & 1 & ").")
            Else
                ' Returns whichever write came last for the channel: the band-derived value from
                ' CalcCarrFreq, or the value given to the setter.
                CarrierFreq = m_CarrierFreq(iChannel)
            End If
        End Get
        Set(ByVal Value As Double)
            ' Clearing the band class first keeps the two arrays consistent. A channel whose
            ' frequency was set directly reports -1 from BandClass and from RFChanNum afterwards.
            m_OperBand(iChannel) = -1
            ' The frequency is stored without any check on its value. A later ResetParameters call
            ' replaces it with the value derived from the band.
            m_CarrierFreq(iChannel) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty list when the band class is -1. That is the only band state this class ever
    ''' writes, and any other stored value throws. When ranges are present, CheckChannelRange reads
    ''' them in (low, high) pairs.
    ''' </summary>
    Public Overrides Function RFChanRanges(ByVal iChannel As Integer) As System.Collections.ArrayList
        ' The channel is checked before the band lookup, so an index outside 0 to 1 raises the
        ' channel error rather than an array error.
        If iChannel < 0 Or iChannel > 1 Then
            Throw New ApplicationException("Channel out of range.  Valid range is (0," & 1 & ").")
        End If

        ' A new list is built on each call, so a caller that changes the result does not affect
        ' later calls or other callers.
        Dim RngList As New ArrayList

        Select Case m_OperBand(iChannel)
            ' Band -1 adds no ranges, so the list goes back with Count 0.
            Case -1
            Case Else
                ' The stored band value is appended to the message. Example: after BandClass(0) =
                ' 5, the text ends with "m_BandClass(iChannel)=5".
                Throw New ApplicationException("Value in m_BandClass(iChannel) was not valid.  m_BandClass(iChannel)=" & m_OperBand(iChannel))
        End Select

        Return RngList
    End Function


    ''' <summary>
    ''' Both channels are first marked as having no band class (-1), then their frequencies are
    ''' derived from the current band. UserEquip goes back to fixed (0), which changes the range
    ''' FadingProfile accepts. m_iFadingProfile is left as it was.
    ''' </summary>
    Private Sub resetInternals()

        Dim i As Integer

        ' Both channels are cleared before any frequency is derived. This matches the state the
        ' CarrierFreq setter leaves: no band class, and the frequency set directly.
        For i = 0 To 1
            m_OperBand(i) = -1
        Next i

        For i = 0 To 1
            ' CalcCarrFreq writes only m_CarrierFreq and never m_OperBand, so the -1 written in
            ' the loop above survives this loop.
            CalcCarrFreq(i)
        Next i

        ' Only UserEquip is reset. Example: a stored mobile index 3 stays 3, and under fixed it
        ' now selects "SUI-1 (75% Cov, 30 deg Ant)" in the list, the description and the setup
        ' routine.
        m_UserEquip = 0
    End Sub

    ''' <summary>
    ''' The new band is stored before resetInternals runs because CalcCarrFreq reads m_enumFreqBand.
    ''' Swapping the two lines would derive the frequencies from the previous band.
    ''' </summary>
    Public Overrides Sub ResetParameters(ByVal enumNewBand As RFFreqBand)
        m_enumFreqBand = enumNewBand
        ' Because resetInternals sets UserEquip to 0, changing the band through this method also
        ' drops a mobile selection. The RFFreqMode setter changes the band without that side
        ' effect and without recomputing frequencies.
        resetInternals()
    End Sub


    ''' <summary>
    ''' Copies every field this class keeps plus the base-class band, so the copy configures the
    ''' same test. The private fields of obj are reachable because obj is the same class.
    ''' </summary>
    Public Sub CopyFrom(ByVal obj As clsTestAsstWiMAX)

        Dim i As Integer

        ' Both channels are copied element by element into this object's own arrays. Later changes
        ' to obj's channel values therefore do not show up here, and the reverse holds too.
        For i = 0 To 1

            m_OperBand(i) = obj.m_OperBand(i)
            m_CarrierFreq(i) = obj.m_CarrierFreq(i)

        Next i
        ' The profile index is copied together with UserEquip so the two stay consistent. Copying
        ' only one of them would let the index point into the wrong profile list.
        m_iFadingProfile = obj.m_iFadingProfile
        m_UserEquip = obj.m_UserEquip


        ' The band is copied last, and no frequency is recomputed from it. The copied
        ' m_CarrierFreq values stand even when they were set directly and differ from the band
        ' defaults.
        m_enumFreqBand = obj.m_enumFreqBand
    End Sub

    ''' <summary>
    ''' The carrier frequency follows only the band in m_enumFreqBand. For a band other than the
    ''' three handled here, the channel's frequency is left unchanged. 2500, 3500 and 5500 are in
    ''' the same unit that CarrierFreq reports.
    ''' </summary>
    Private Sub CalcCarrFreq(ByVal Channel As Integer)
        ' Worked example: with m_enumFreqBand set to MidBand, CalcCarrFreq(1) stores 3500 in
        ' m_CarrierFreq(1) and leaves channel 0 as it was. The bands are tested in the order
        ' Lower, Upper, Mid, and since each test is an equality, the order has no effect on the
        ' result.
        If m_enumFreqBand = RFFreqBand.LowerBand Then
            m_CarrierFreq(Channel) = 2500#
        ElseIf m_enumFreqBand = RFFreqBand.UpperBand Then
            m_CarrierFreq(Channel) = 5500#
        ElseIf m_enumFreqBand = RFFreqBand.MidBand Then
            m_CarrierFreq(Channel) = 3500#
        End If
    End Sub

    ''' <summary>
    ''' Exposes the same m_enumFreqBand field that ResetParameters sets, CalcCarrFreq reads and
    ''' CopyFrom copies.
    ''' </summary>
    Public Overrides Property RFFreqMode() As clsTestAsstBase.RFFreqBand
        Get
            RFFreqMode = m_enumFreqBand
        End Get
        Set(ByVal value As clsTestAsstBase.RFFreqBand)
            ' Only the band is stored here. The carrier frequencies keep their values until
            ' ResetParameters or the constructor recomputes them.
            m_enumFreqBand = value
        End Set
    End Property

    ''' <summary>
    ''' What the index means depends on UserEquip. Under fixed (0) it selects one of the 28 SUI
    ''' entries of FadingProfileList; under mobile (1) it selects one of the mobile entries.
    ''' FadingProfileDescription and the Select Case in Setup2004TestChPdp and SetupETestChPdp use
    ''' the same index, so all four must keep the same order.
    ''' </summary>
    Public Overrides Property FadingProfile() As Integer
        Get
            ' Returns the stored index without checking it again against the current UserEquip.
            ' After a UserEquip change, the value can lie outside the new family's range.
            FadingProfile = m_iFadingProfile
        End Get
        Set(ByVal Value As Integer)
            ' The range is checked against the UserEquip in force when the value is assigned, so
            ' UserEquip must be set first. Changing UserEquip later does not recheck the stored
            ' index. When UserEquip is neither 0 nor 1, no range check is applied.
            If m_UserEquip = 0 Then
                ' MAX_FADING_PROFILE_2004 is the last valid index, not a count. A value of 27
                ' allows indexes 0 to 27, which are the 28 SUI entries.
                If Value < 0 Or Value > MAX_FADING_PROFILE_2004 Then
                    ' Example: under fixed, the value 28 fails because 28 > 27, and the message
                    ' reads "Valid range is (0,27)." Nothing is stored when this throws, so the
                    ' previous index stays in force.
                    Throw New ApplicationException("Fading Profile out of range.  Valid range is (0," & MAX_FADING_PROFILE_2004 & ").")
                End If

            ElseIf m_UserEquip = 1 Then
                If Value < 0 Or Value > MAX_FADING_PROFILE_E Then
                    ' Under mobile, the value 4 fails because 4 > 3. A negative value such as -1
                    ' fails under both families.
                    Throw New ApplicationException("Fading Profile out of range.  Valid range is (0," & MAX_FADING_PROFILE_E & ").")
                End If
            End If
            ' This line is reached only when no check threw. With a UserEquip other than 0 or 1,
            ' even a negative value is stored here.
            m_iFadingProfile = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing rather than an empty list. Callers must test for Nothing before using the
    ''' result.
    ''' </summary>
    Public Overrides Function BandClassList() As System.Collections.ArrayList
        ' No list is built. The only band state this class ever writes is -1, which has no entry
        ' to list.
        Dim arlstList As ArrayList = Nothing

        Return arlstList
    End Function

    ''' <summary>
    ''' Walks the list two items at a time as inclusive (low, high) pairs. A channel inside any pair
    ''' returns True with ValidValue 0; otherwise the result is False and ValidValue is the first
    ''' low bound. Example: with ranges {10, 20, 30, 40}, RFChan 15 gives True and 0, and RFChan 25
    ''' gives False and 10.
    ''' </summary>
    Private Function CheckChannelRange(ByVal iChannel As Integer, ByVal RFChan As Integer, ByRef ValidValue As Integer) As Boolean
        ' The New ArrayList created here is replaced on the next line by the list that
        ' RFChanRanges builds.
        Dim arlst As New ArrayList, i As Integer
        ' Going through RFChanRanges applies its channel check, so an iChannel outside 0 to 1
        ' throws from there. A stored band other than -1 also throws there, before any pair is
        ' read.
        arlst = Me.RFChanRanges(iChannel)

        ' Avoid starts as False, the Boolean default, and is assigned on both exit paths below.
        Dim Avoid As Boolean

        ' With Step 2, i lands on each low bound in turn (0, 2, 4, ...), and arlst.Item(i + 1) is
        ' the high bound that goes with it. The list therefore has to alternate low and high
        ' bounds.
        For i = 0 To arlst.Count - 1 Step 2
            ' Both bounds are inclusive, so with the example above RFChan 20 still counts as
            ' inside the first pair.
            If RFChan >= CInt(arlst.Item(i)) And RFChan <= CInt(arlst.Item(i + 1)) Then
                Avoid = True
                ValidValue = 0

                ' The first pair that contains RFChan ends the search, so later pairs are never
                ' examined, even if they overlap the first.
                Return Avoid

            End If
        Next
        Avoid = False
        ' The fallback is the first low bound, not the nearest one. Example: with ranges {10, 20,
        ' 30, 40} and RFChan 50, ValidValue is 10, not 30 or 40.
        ValidValue = CInt(arlst.Item(0))
        Return Avoid
    End Function

    ''' <summary>
    ''' Resets one emulator channel to its defaults and keeps its carrier frequency. The frequency
    ''' comes from the test assistant's assigned value when there is one. Otherwise it is read from
    ''' the channel before the reset.
    ''' </summary>
    Private Sub ChReset(ByVal ChNum As Integer)
        Dim Value As String
        ' UnitNumber selects this unit's entry in TestAssistant. When that entry has an assigned
        ' carrier frequency, it takes priority over the value the instrument holds.
        Dim UnitNumber As Integer = APIInterface.UnitNum

        ' An empty string and "Unknown" both mean the test assistant has no assigned frequency, so
        ' the channel's own current value is used.
        If (TestAssistant(UnitNumber).TestAsstAssignCarrierFrq = "") OrElse (TestAssistant(UnitNumber).TestAsstAssignCarrierFrq = "Unknown") Then
            ' Reads the channel's current carrier frequency as a string, so the same text can be
            ' written back unchanged after the reset.
            Value = APIInterface.ChannelParameter("ChanCarrierFreq", ChNum, -1)
        Else
            ' The assigned frequency is not per channel. In this branch, channel 0 and channel 1
            ' both end up on the same value.
            Value = TestAssistant(UnitNumber).TestAsstAssignCarrierFrq
        End If
        ' The reset has to come after the frequency is read and before it is written back. Reading
        ' after the reset would return the default frequency instead of the user's.
        APIInterface.ChannelParameter("ChanResetToDefault", ChNum, -1) = "true"
        ' The value is written back in the string form it was read in. m_CarrierFreq is not
        ' consulted at any point in this routine.
        APIInterface.ChannelParameter("ChanCarrierFreq", ChNum, -1) = Value
    End Sub


    ''' <summary>
    ''' The position in this list is the UserEquip value: 0 is fixed and 1 is mobile.
    ''' </summary>
    Public Overrides Function UserEquipList() As ArrayList

        ' A fresh two-item list is built on every call, so callers can change it freely.
        Dim arlst As New ArrayList

        arlst.Add("Fixed (802.16-2004)")
        ' A third family added here would also need a branch in FadingProfileList,
        ' FadingProfileDescription, ConfigureTest and the FadingProfile setter. All four handle
        ' only the values 0 and 1.
        arlst.Add("Mobile (802.16e)")

        Return arlst

    End Function

    ''' <summary>
    ''' The list order defines the profile index. SUI-1 to SUI-4 have four variants each (90% or 75%
    ''' coverage, omni or 30 deg antenna), taking indexes 0 to 15. SUI-5 and SUI-6 have six each,
    ''' adding 50% coverage, and take indexes 16 to 21 and 22 to 27.
    ''' </summary>
    Public Overrides Function FadingProfileList() As System.Collections.ArrayList

        ' The list is created before the branch, so the error path still returns an empty list
        ' rather than Nothing. FadingProfileDescription behaves differently and returns Nothing in
        ' its error case.
        Dim arlst As New ArrayList
        ' Example: entry 18 is "SUI-5 (50% Cov, Omni Ant)", and FadingProfileDescription Case 18
        ' and Setup2004TestChPdp Case 18 handle the same profile.
        If m_UserEquip = 0 Then
            ' Inserting or removing an entry anywhere in this block shifts every later index. The
            ' Case numbers in FadingProfileDescription and Setup2004TestChPdp, and
            ' MAX_FADING_PROFILE_2004, would all have to shift with it.
            arlst.Add("SUI-1 (90% Cov, Omni Ant)")
            arlst.Add("SUI-1 (75% Cov, Omni Ant)")
            arlst.Add("SUI-1 (90% Cov, 30 deg Ant)")
            arlst.Add("SUI-1 (75% Cov, 30 deg Ant)")
            arlst.Add("SUI-2 (90% Cov, Omni Ant)")
            arlst.Add("SUI-2 (75% Cov, Omni Ant)")
            arlst.Add("SUI-2 (90% Cov, 30 deg Ant)")
            arlst.Add("SUI-2 (75% Cov, 30 deg Ant)")
            arlst.Add("SUI-3 (90% Cov, Omni Ant)")
            arlst.Add("SUI-3 (75% Cov, Omni Ant)")
            arlst.Add("SUI-3 (90% Cov, 30 deg Ant)")
            arlst.Add("SUI-3 (75% Cov, 30 deg Ant)")
            arlst.Add("SUI-4 (90% Cov, Omni Ant)")
            arlst.Add("SUI-4 (75% Cov, Omni Ant)")
            arlst.Add("SUI-4 (90% Cov, 30 deg Ant)")
            arlst.Add("SUI-4 (75% Cov, 30 deg Ant)")
            arlst.Add("SUI-5 (90% Cov, Omni Ant)")
            arlst.Add("SUI-5 (75% Cov, Omni Ant)")
            arlst.Add("SUI-5 (50% Cov, Omni Ant)")
            arlst.Add("SUI-5 (90% Cov, 30 deg Ant)")
            arlst.Add("SUI-5 (75% Cov, 30 deg Ant)")
            arlst.Add("SUI-5 (50% Cov, 30 deg Ant)")
            arlst.Add("SUI-6 (90% Cov, Omni Ant)")
            arlst.Add("SUI-6 (75% Cov, Omni Ant)")
            arlst.Add("SUI-6 (50% Cov, Omni Ant)")
            arlst.Add("SUI-6 (90% Cov, 30 deg Ant)")
            arlst.Add("SUI-6 (75% Cov, 30 deg Ant)")
            ' After this Add the fixed list holds 28 items. Its Count is one more than
            ' MAX_FADING_PROFILE_2004, because that constant is a last index.
            arlst.Add("SUI-6 (50% Cov, 30 deg Ant)")

        ElseIf m_UserEquip = 1 Then
            ' The km/h in each mobile name is the value SetupETestChPdp writes as the channel's
            ' mobile velocity: 3, 30, 120 and 3 for indexes 0 to 3.
            arlst.Add("Pedestrian-A (3 km/h)")
            arlst.Add("Vehicular-A (30 km/h)")
            arlst.Add("Vehicular-A (120 km/h)")
            arlst.Add("Pedestrian-B (3 km/h)")
        Else
            ' With an unknown UserEquip the user sees an error and the returned list is empty.
            MessageBox.Show("Please select the proper Technology in Test Assistant", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Count is 28 under fixed, 4 under mobile, and 0 for any other UserEquip.
        Return arlst
    End Function

    ''' <summary>
    ''' Produces text only and never touches the instrument. The Case numbers mirror
    ''' FadingProfileList and the setup routines. For a UserEquip other than 0 or 1 an error box is
    ''' shown and the function returns Nothing.
    ''' </summary>
    Public Overrides Function FadingProfileDescription(ByVal iFadingProfile As Integer) As String

        ' The outer branch on m_UserEquip decides what iFadingProfile means. The same index 2
        ' describes "SUI-1 (90% Cov, 30 deg Ant)" under fixed and "Vehicular-A (120 km/h)" under
        ' mobile.
        If m_UserEquip = 0 Then

            ' The argument is used, not m_iFadingProfile, so any index can be described without
            ' changing the current selection.
            Select Case iFadingProfile
                Case 0
                    ' Each fixed description is three lines joined by vbNewLine: the model, then
                    ' coverage and antenna, then the path count. The count of 3 matches the paths
                    ' 0 to 2 that Setup2004TestChPdp enables for every SUI case.
                    Return "SUI-1 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 1
                    Return "SUI-1 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 2
                    Return "SUI-1 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 3
                    Return "SUI-1 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & 30 deg  Ant.)" & vbNewLine & "3 Paths model"
                Case 4
                    ' Between SUI groups only the model name on the first line changes. Unlike the
                    ' mobile branch, the fixed texts carry no delay or loss values, so a setup
                    ' value can change without any text edit.
                    Return "SUI-2 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 5
                    Return "SUI-2 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 6
                    Return "SUI-2 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 7
                    Return "SUI-2 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 8
                    Return "SUI-3 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 9
                    Return "SUI-3 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 10
                    Return "SUI-3 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 11
                    Return "SUI-3 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 12
                    Return "SUI-4 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 13
                    Return "SUI-4 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 14
                    Return "SUI-4 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 15
                    Return "SUI-4 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 16
                    ' SUI-5 and SUI-6 add the 50% coverage variants, so from here on the Case
                    ' numbers run in groups of six: 16 to 21, then 22 to 27.
                    Return "SUI-5 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 17
                    Return "SUI-5 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 18
                    Return "SUI-5 Channel" & vbNewLine & "WiMAX (50% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 19
                    Return "SUI-5 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 20
                    Return "SUI-5 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 21
                    Return "SUI-5 Channel" & vbNewLine & "WiMAX (50% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 22
                    Return "SUI-6 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 23
                    Return "SUI-6 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 24
                    Return "SUI-6 Channel" & vbNewLine & "WiMAX (50% Cell Coverage & Omni Ant.)" & vbNewLine & "3 Paths model"
                Case 25
                    Return "SUI-6 Channel" & vbNewLine & "WiMAX (90% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 26
                    Return "SUI-6 Channel" & vbNewLine & "WiMAX (75% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"
                Case 27
                    ' Case 27 is the last fixed description. An index beyond it falls to Case
                    ' Else, the same cut-off the FadingProfile setter applies through
                    ' MAX_FADING_PROFILE_2004.
                    Return "SUI-6 Channel" & vbNewLine & "WiMAX (50% Cell Coverage & 30 deg Ant.)" & vbNewLine & "3 Paths model"

                Case Else
                    ' An out-of-range index yields this text rather than an exception, so the
                    ' result can be shown without a guard.
                    Return "Invalid Fading Profile was selected."
            End Select
        ElseIf m_UserEquip = 1 Then
            ' The mobile texts give the delays in ns and the losses as negative dB. They must stay
            ' in step with the values SetupETestChPdp writes.
            Select Case iFadingProfile
                Case 0
                    ' Each mobile text starts with the profile name and the path count, followed
                    ' by one line per path with delay and loss separated by a tab. Pedestrian-A
                    ' lists four paths, matching paths 0 to 3 that SetupETestChPdp Case 0 enables.
                    Return "Pedestrian-A (3 km/h)" & vbNewLine & "4 Paths model" & vbNewLine & "Path1 : 0 ns" & vbTab & "0 dB" & vbNewLine & _
                           "Path2 : 110 ns" & vbTab & "-9.7 dB" & vbNewLine & "Path3 : 190 ns" & vbTab & "-19 dB" & vbNewLine & "Path4 : 410 ns" & vbTab & "-23 dB"
                Case 1
                    ' Vehicular-A at 30 and at 120 km/h share the same six path lines, and only
                    ' the speed in the heading differs. The setup routine likewise changes only
                    ' the velocity between its Cases 1 and 2.
                    Return "Vehicular-A (30 km/h)" & vbNewLine & "6 Paths model" & vbNewLine & "Path1 : 0 ns" & vbTab & "0 dB" & vbNewLine & _
                           "Path2 : 300 ns" & vbTab & "-1 dB" & vbNewLine & "Path3 : 700 ns" & vbTab & "-9 dB" & vbNewLine & "Path4 : 1100 ns" & vbTab & _
                            "-10 dB" & vbNewLine & "Path5 : 1700 ns" & vbTab & "-15 dB" & vbNewLine & "Path6 : 2500 ns" & vbTab & "-20 dB"
                Case 2
                    Return "Vehicular-A (120 km/h)" & vbNewLine & "6 Paths model" & vbNewLine & "Path1 : 0 ns" & vbTab & "0 dB" & vbNewLine & _
                           "Path2 : 300 ns" & vbTab & "-1 dB" & vbNewLine & "Path3 : 700 ns" & vbTab & "-9 dB" & vbNewLine & "Path4 : 1100 ns" & vbTab & _
                            "-10 dB" & vbNewLine & "Path5 : 1700 ns" & vbTab & "-15 dB" & vbNewLine & "Path6 : 2500 ns" & vbTab & "-20 dB"
                Case 3
                    ' Worked trace: "Path5 : 2300 ns -7.8 dB" is written in the setup as path
                    ' index 4, with delay 2.3 and loss 7.8. The text counts paths from 1, the
                    ' instrument from 0.
                    Return "Pedestrian-B (3 km/h)" & vbNewLine & "6 Paths model" & vbNewLine & "Path1 : 0 ns" & vbTab & "0 dB" & vbNewLine & _
                           "Path2 : 200 ns" & vbTab & "-1 dB" & vbNewLine & "Path3 : 800 ns" & vbTab & "-5 dB" & vbNewLine & "Path4 : 1200 ns" & vbTab & "-8 dB" & vbNewLine & "Path5 : 2300 ns" & vbTab & "-7.8 dB" & _
                            vbNewLine & "Path6 : 3700 ns" & vbTab & "-24 dB"
                Case Else
                    ' Gives the same invalid text as the fixed branch, for any index outside 0 to
                    ' 3.
                    Return "Invalid Fading Profile was selected."
            End Select
        Else
            ' Unlike the boxes in FadingProfileList and ConfigureTest, this one appends the
            ' current UserEquip value on a second line. For UserEquip 2 the box shows the prompt
            ' followed by "2".
            MessageBox.Show("Please select the proper Technology in Test Assistant" & vbCrLf & m_UserEquip.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Function
    ''' <summary>
    ''' Programs the instrument for the stored UserEquip and fading profile. Nothing is sent when
    ''' UserEquip is neither 0 nor 1.
    ''' </summary>
    Public Overrides Sub ConfigureTest()
        ' UserEquip is checked here, once. The two setup routines then branch only on
        ' m_iFadingProfile and take the index to belong to their own family.
        If m_UserEquip = 0 Then 'WiMAX 802.16/Fixed
            Setup2004TestChPdp()
        ElseIf m_UserEquip = 1 Then  ' WiMAX 802.16e/Mobile
            SetupETestChPdp()
        Else
            ' No exception is raised for an unknown UserEquip. After the box closes the Sub
            ' returns normally, so the caller cannot tell from the call that nothing was
            ' configured.
            MessageBox.Show("Please select the proper Technology in Test Assistant", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Every SUI case follows the same order. It forces dual-channel mode, resets both channels,
    ''' programs three paths per channel and disables the rest, then sets the channel correlation.
    ''' An index with no Case leaves the instrument unchanged.
    ''' </summary>
    Private Sub Setup2004TestChPdp()
        ' lChan runs over the two emulator channels and lPath over path slots 0 to 11. Every case
        ' reuses both variables.
        Dim lChan As Integer, lPath As Integer
        ' The index is used as stored and is not checked again here. It has to have been set while
        ' UserEquip was 0 for the instrument state to match the fixed description of the same
        ' index.
        Select Case m_iFadingProfile
            Case 0      ' Enable "SUI-1 (90% Cov, Omni Ant)"
                ' Both channels are programmed below, so single-channel mode is switched to dual.
                ' Any other mode is left as it is.
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ' Resetting first means any setting not written below falls back to its default
                ' rather than keeping the previous profile's value.
                ChReset(0) : ChReset(1)
                ' Both channels receive identical path settings. Only the correlation written
                ' after the loop ties them together.
                For lChan = 0 To 1
                    ' Path 0 is the direct path: Default_Spacing, arrival angle 0 and a Rician K
                    ' factor that varies by profile. Paths 1 and 2 use Close_Spacing and get no K.
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 6
                    ' Every enabled path in every SUI case gets the Flat fading spectrum shape.
                    ' Between cases only the path status, K, angle, loss, delay, Doppler and
                    ' correlation values change.
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        ' Paths 1 and 2 are enabled by an explicit write, so the profile does not
                        ' depend on the enabled state that the reset leaves.
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    ' Paths 3 to 11 are switched off, out of 12 paths in all. Only paths currently
                    ' enabled are written, so paths that are already off are not touched.
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Relative losses are positive dB below path 0, which stays at 0. For SUI-1
                    ' the paths sit at 0, 15 and 20 dB down.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 15 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 20
                    ' Delays are in microseconds, so SUI-1 places its paths at 0, 0.4 and 0.9 µs.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    ' Each path has its own fading Doppler. Paths 1 and 2 bracket path 0, at 0.3
                    ' and 0.5 around 0.4.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                ' The channels are correlated using the coefficient written on the next line.
                ' SUI-1 uses 0.7, SUI-2 uses 0.5, SUI-3 uses 0.4, and SUI-4 to SUI-6 use 0.3.
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                ' Correlation is written once, after the channel loop, rather than inside it for
                ' each channel. Every SUI case ends with this same pair of writes.
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.7
            ' Differs from case 0 only in the K of path 0: 13 instead of 6.
            Case 1      ' Enable "SUI-1 (75% Cov, Omni Ant)"
                ' Every case repeats the mode check itself. Whichever single case runs therefore
                ' puts a single-channel emulator into dual mode before any channel 1 path is
                ' written.
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ' ChReset carries each channel's carrier frequency across the reset. Selecting
                ' another profile therefore changes the fading set-up but not the carrier.
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' Comparison: case 0 writes 6 here and case 1 writes 13. In SUI-1 to SUI-3,
                    ' the 75% variant of each antenna pair always carries the larger K of the two:
                    ' 6/13, 12/18.6, 3/10.4, 9/15.6, 0/8.5 and 4.8/12.8.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 13
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 15 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.7
            ' The 30 deg antenna variant raises the path losses to 21 and 32 dB and sets K to 12.
            ' Delays and Doppler match the omni cases.
            Case 2      ' Enable "SUI-1 (90% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' K is 12 for the 90% 30 deg variant, which lies between case 0's 6 and case
                    ' 1's 13.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 12
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' For every SUI model, the 30 deg antenna adds 6 dB to path 1 and 12 dB to
                    ' path 2 over the omni losses. Here 15 + 6 = 21 and 20 + 12 = 32.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 21 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 32
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                ' Correlation stays at 0.7 across all four SUI-1 variants. Within each SUI model,
                ' coverage and antenna change only K and losses, never the correlation.
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.7
            ' Same as case 2 except that K is 18.6.
            Case 3      ' Enable "SUI-1 (75% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' 18.6 is the largest K written by any SUI case. It is passed as a fractional
                    ' value, unlike the whole numbers of cases 0 to 2.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 18.6
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 21 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 32
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    ' The Doppler values for paths 0 to 2 are the same 0.4, 0.3 and 0.5 in all
                    ' four SUI-1 cases.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.7
            ' SUI-2 uses delays of 0, 0.4 and 1.1 µs, Doppler of 0.2, 0.15 and 0.25, losses of 12
            ' and 15 dB, and correlation 0.5.
            Case 4      ' Enable "SUI-2 (90% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' SUI-2 writes K values of 3, 10.4, 9 and 15.6 across cases 4 to 7. Each 90%
                    ' variant again gets a lower K than its 75% partner.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 3
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 12 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 15
                    ' Only the last delay changes from SUI-1: path 2 sits at 1.1 µs instead of
                    ' 0.9, while path 1 stays at 0.4.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 1.1
                    ' Every SUI-2 Doppler value is half of the matching SUI-1 value: 0.2, 0.15 and
                    ' 0.25 against 0.4, 0.3 and 0.5.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.5
            ' Same as case 4 except that K is 10.4.
            Case 5      ' Enable "SUI-2 (75% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 10.4
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Losses of 12 and 15 dB place path 2 only 3 dB below path 1, against the 5 dB
                    ' step between SUI-1's 15 and 20.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 12 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 15
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 1.1
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.5
            ' Same as case 4 except for losses of 18 and 27 dB and K of 9.
            Case 6      ' Enable "SUI-2 (90% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 9
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' The 30 deg step applied to SUI-2: 12 + 6 = 18 and 15 + 12 = 27.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 18 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 27
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 1.1
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.5
            ' Same as case 6 except that K is 15.6.
            Case 7      ' Enable "SUI-2 (75% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 15.6
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 18 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 27
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 1.1
                    ' The outer paths sit 0.05 below and 0.05 above path 0's 0.2, half of SUI-1's
                    ' 0.1 spacing around 0.4.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.5
            ' SUI-3 uses losses of 5 and 10 dB with the same delays and Doppler as SUI-1, and
            ' correlation 0.4. K is written as 0.
            Case 8      ' Enable "SUI-3 (90% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' K 0 still goes through the direct-path setup: the Default_Spacing status and
                    ' angle 0 are written. In cases 12, 16 and 22, path 0 gets neither.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 5 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                ' 0.4 lies between SUI-2's 0.5 and the 0.3 written from SUI-4 on.
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.4
            ' Same as case 8 except that K is 8.5.
            Case 9      ' Enable "SUI-3 (75% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' 8.5 is also path 0's K in case 21, the SUI-5 50% 30 deg variant.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 8.5
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 5 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.4
            ' The 30 deg variant uses losses of 11 and 22 dB and K of 4.8.
            Case 10     ' Enable "SUI-3 (90% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 4.8
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' The 30 deg step applied to SUI-3: 5 + 6 = 11 and 10 + 12 = 22, so path 2's
                    ' loss is exactly twice path 1's.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 11 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 22
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.4
            ' Same as case 10 except that K is 12.8.
            Case 11     ' Enable "SUI-3 (75% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 12.8
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 11 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 22
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.9
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.4
            ' All three paths go through one Close_Spacing loop, so path 0 gets no K or arrival
            ' angle and keeps its value from the reset. Delays are 0, 1.5 and 4 µs; losses are 4
            ' and 8 dB.
            Case 12     ' Enable "SUI-4 (90% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Losses of 4 and 8 dB are the smallest of any SUI case, keeping both later
                    ' paths within 8 dB of path 0.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 8
                    ' Worked numbers: path 2 at 4 µs trails path 0 by more than four times SUI-1's
                    ' 0.9 µs.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 4
                    ' SUI-4 reuses SUI-2's Doppler set of 0.2, 0.15 and 0.25, not SUI-1's.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same delays, losses and Doppler as case 12, but path 0 is set up as the direct path
            ' with K 0.
            Case 13     ' Enable "SUI-4 (75% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' From this case on, the delay line comes before the loss line. Each write
                    ' names its own parameter and path, so the swap changes no stored value.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 4
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 8
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' The 30 deg variant uses losses of 10 and 20 dB, with the direct path at K 0.
            Case 14     ' Enable "SUI-4 (90% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' K is 0 here, as in case 13, so cases 13 and 14 differ only in their path
                    ' losses.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 4
                    ' The 30 deg step applied to SUI-4: 4 + 6 = 10 and 8 + 12 = 20.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 10 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same as case 14 except that K is 7.
            Case 15     ' Enable "SUI-4 (75% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' 7 is also path 0's K in case 27, the SUI-6 50% 30 deg variant.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 7
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 4
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 10 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.15 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.25
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' SUI-5 sends all paths through one loop. Delays are 0, 4 and 10 µs and losses are 5
            ' and 10 dB. The Doppler values are five times SUI-1's: 2, 1.5 and 2.5 against 0.4,
            ' 0.3 and 0.5.
            Case 16     ' Enable "SUI-5 (90% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Path 2's 10 µs is the second-longest SUI delay, exceeded only by SUI-6's 14
                    ' and 20 µs.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 5 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 2.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Writes the same values as case 16.
            Case 17     ' Enable "SUI-5 (75% Cov, Omni Ant)"
                ' Because this case writes exactly what case 16 writes, the 90% and 75% omni SUI-5
                ' selections leave the instrument in the same state. They differ only in their
                ' list and description text.
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 5 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 2.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' The 50% coverage case adds a direct path with K 3. Delays, losses and Doppler match
            ' case 16.
            Case 18     ' Enable "SUI-5 (50% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' K 3 matches path 0's K in cases 20 and 26.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 3
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 5 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 2.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' The 30 deg variant uses losses of 11 and 22 dB, with all three paths set through one
            ' loop.
            Case 19     ' Enable "SUI-5 (90% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 10
                    ' The 30 deg step applied to SUI-5: 5 + 6 = 11 and 10 + 12 = 22.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 11 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 22
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 2.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same losses as case 19, but path 0 is a direct path with K 3.
            Case 20     ' Enable "SUI-5 (75% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 3
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 11 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 22
                    ' Doppler stays at 2, 1.5 and 2.5 in all six SUI-5 cases, whether or not path
                    ' 0 is a direct path.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 2.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same as case 20 except that K is 8.5.
            Case 21     ' Enable "SUI-5 (50% Cov, 30 deg Ant)"
                ' Cases 20 and 21 write the same paths except for K. Cases 26 and 27 form the same
                ' kind of pair for SUI-6.
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 8.5
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 4 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 11 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 22
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 2 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 1.5 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 2.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' SUI-6 uses delays of 0, 14 and 20 µs and losses of 10 and 14 dB, with the same
            ' Doppler as SUI-1.
            Case 22     ' Enable "SUI-6 (90% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Path 2 at 20 µs is the longest delay any case writes. Path 1 at 14 µs
                    ' already exceeds every SUI-5 delay.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 14 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 20
                    ' 10 and 14 dB leave only 4 dB between paths 1 and 2, even though their delays
                    ' are 6 µs apart.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 10 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 14
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Writes the same values as case 22.
            Case 23     ' Enable "SUI-6 (75% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 14 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 10 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 14
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same as case 22 except that path 0 is a direct path with K 0.
            Case 24     ' Enable "SUI-6 (50% Cov, Omni Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' K is 0 with Default_Spacing, as in cases 8, 13 and 14. This is the only
                    ' SUI-6 omni case that writes a direct path.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 14 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 10 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 14
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' The 30 deg variant uses losses of 16 and 26 dB, with all three paths set through one
            ' loop.
            Case 25     ' Enable "SUI-6 (90% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    For lPath = 0 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 14 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 20
                    ' The 30 deg step applied to SUI-6: 10 + 6 = 16 and 14 + 12 = 26.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 16 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 26
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same losses as case 25, but path 0 is a direct path with K 3.
            Case 26     ' Enable "SUI-6 (75% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    ' Across the SUI-6 30 deg cases, path 0 goes from no direct path (case 25) to
                    ' K 3 (case 26) to K 7 (case 27) as coverage drops from 90% to 50%.
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 3
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 14 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 16 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 26
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
            ' Same as case 26 except that K is 7.
            Case 27     ' Enable "SUI-6 (50% Cov, 30 deg Ant)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.PathParameter("PathEnabled", 0, lChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", 0, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Default_Spacing)
                    APIInterface.PathParameter("PathLOSAOA", 0, lChan, -1) = 0
                    APIInterface.PathParameter("PathRicianK", 0, lChan, -1) = 7
                    APIInterface.PathParameter("PathFadSpecShape", 0, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    For lPath = 1 To 2
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 3 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 14 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 20
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 16 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 26
                    ' This is SUI-1's Doppler set of 0.4, 0.3 and 0.5, which SUI-1, SUI-3 and
                    ' SUI-6 share.
                    APIInterface.PathParameter("PathFadingDoppFreq", 0, lChan, -1) = 0.4 : APIInterface.PathParameter("PathFadingDoppFreq", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathFadingDoppFreq", 2, lChan, -1) = 0.5
                Next lChan
                APIInterface.CorrParameter("ChansCorrMode", -1, -1) = CorrChansModeToString(Miroria.WirelessChEmulator.CorrModeType.Use_Cor_Value_Chan_1_and_2)
                APIInterface.CorrParameter("ChansCorCofVal", 0, -1) = 0.3
        End Select
    End Sub

    ''' <summary>
    ''' The mobile profiles follow the same order as the SUI setup: dual mode, reset, enable the
    ''' needed paths, disable the rest. Doppler here comes from a per-channel mobile velocity
    ''' instead of per-path values, and no correlation is written.
    ''' </summary>
    Private Sub SetupETestChPdp()
        ' Declared as in Setup2004TestChPdp. Here lPath runs up to 3 or 5, depending on how many
        ' paths the profile has.
        Dim lChan As Integer, lPath As Integer

        ' Cases 0 to 3 match the mobile entries of FadingProfileList. The index is not checked
        ' against MAX_FADING_PROFILE_E here, and Case Else takes everything else.
        Select Case m_iFadingProfile
            Case 0      ' Enable "Pedestrian-A (3 km/h)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ' ChReset runs before any velocity or path write, so each mobile case starts from
                ' the channel defaults, with the carrier frequency carried over.
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    ' The velocity matches the km/h in the profile name, here 3.
                    APIInterface.ChannelParameter("ChanMobileVelocity", lChan, -1) = 3
                    ' Pedestrian-A uses four paths, 0 to 3. Paths 4 to 11 are switched off below.
                    For lPath = 0 To 3
                        ' No PathRicianK, PathLOSAOA or PathFadingDoppFreq is written for the
                        ' mobile paths, so those keep the values ChReset leaves.
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 4 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Losses and delays match the description text. For example, path 2's 110 ns
                    ' and -9.7 dB are written as a delay of 0.11 µs and a loss of 9.7.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 9.7 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 19 : APIInterface.PathParameter("PathRelPathLoss", 3, lChan, -1) = 23
                    ' Delays are in µs, as in the SUI cases: 410 ns in the description becomes
                    ' 0.41 here.
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.11 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.19 : APIInterface.PathParameter("PathDelayValue", 3, lChan, -1) = 0.41
                Next lChan
            Case 1      ' Enable "Vehicular-A (30 km/h)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    ' 30 is ten times Pedestrian-A's 3. The instrument receives it as the channel
                    ' velocity, not as a per-path Doppler value.
                    APIInterface.ChannelParameter("ChanMobileVelocity", lChan, -1) = 30
                    ' Six paths, 0 to 5, are enabled, so the disable loop that follows starts at
                    ' 6.
                    For lPath = 0 To 5
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 6 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Six paths do not fit on one line. The path index on each write is what
                    ' places a value, so keep the indexes in step across both lines.
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 1 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 9 : APIInterface.PathParameter("PathRelPathLoss", 3, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 4, lChan, -1) = 15 : APIInterface.PathParameter("PathRelPathLoss", 5, lChan, -1) = 20
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.7 : APIInterface.PathParameter("PathDelayValue", 3, lChan, -1) = 1.1
                    ' Worked trace: path 5, the sixth path, ends up 2.5 µs after path 0 and 20 dB
                    ' below it, matching "Path6 : 2500 ns -20 dB" in the description.
                    APIInterface.PathParameter("PathDelayValue", 4, lChan, -1) = 1.7 : APIInterface.PathParameter("PathDelayValue", 5, lChan, -1) = 2.5
                Next lChan
            ' Case 2 repeats case 1's path table. Keep the two, and the Vehicular-A description
            ' texts, in step when editing either.
            Case 2      ' Enable "Vehicular-A (120 km/h)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    ' Identical to case 1 except for the velocity of 120.
                    APIInterface.ChannelParameter("ChanMobileVelocity", lChan, -1) = 120
                    For lPath = 0 To 5
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 6 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 1 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 9 : APIInterface.PathParameter("PathRelPathLoss", 3, lChan, -1) = 10
                    APIInterface.PathParameter("PathRelPathLoss", 4, lChan, -1) = 15 : APIInterface.PathParameter("PathRelPathLoss", 5, lChan, -1) = 20
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.3 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.7 : APIInterface.PathParameter("PathDelayValue", 3, lChan, -1) = 1.1
                    APIInterface.PathParameter("PathDelayValue", 4, lChan, -1) = 1.7 : APIInterface.PathParameter("PathDelayValue", 5, lChan, -1) = 2.5
                Next lChan
            Case 3      ' Enable "Pedestrian-B (3 km/h)"
                If APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then APIInterface.Parameter("FaderChanConfig", -1) = ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                ChReset(0) : ChReset(1)
                For lChan = 0 To 1
                    APIInterface.ChannelParameter("ChanMobileVelocity", lChan, -1) = 3
                    ' Pedestrian-B uses six paths, 0 to 5, at the same walking speed as
                    ' Pedestrian-A.
                    For lPath = 0 To 5
                        APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True"
                        APIInterface.PathParameter("PathStatus", lPath, lChan, -1) = ModTypeToString(Miroria.WirelessChEmulator.ModulationType.Close_Spacing)
                        APIInterface.PathParameter("PathFadSpecShape", lPath, lChan, -1) = FadSpecShapeToString(Miroria.WirelessChEmulator.FadingSpectrumShapeType.Flat)
                    Next lPath
                    For lPath = 6 To 11
                        If APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "True" Then APIInterface.PathParameter("PathEnabled", lPath, lChan, -1) = "False"
                    Next lPath
                    ' Worked trace: path 3 at 8 dB and 1.2 µs appears in the description as "Path4
                    ' : 1200 ns -8 dB".
                    APIInterface.PathParameter("PathRelPathLoss", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathRelPathLoss", 1, lChan, -1) = 1 : APIInterface.PathParameter("PathRelPathLoss", 2, lChan, -1) = 5 : APIInterface.PathParameter("PathRelPathLoss", 3, lChan, -1) = 8
                    ' Path 4's loss of 7.8 dB is lower than path 3's 8 dB, as in the description.
                    ' Losses here do not grow with delay, so they must not be sorted.
                    APIInterface.PathParameter("PathRelPathLoss", 4, lChan, -1) = 7.8 : APIInterface.PathParameter("PathRelPathLoss", 5, lChan, -1) = 24
                    APIInterface.PathParameter("PathDelayValue", 0, lChan, -1) = 0 : APIInterface.PathParameter("PathDelayValue", 1, lChan, -1) = 0.2 : APIInterface.PathParameter("PathDelayValue", 2, lChan, -1) = 0.8 : APIInterface.PathParameter("PathDelayValue", 3, lChan, -1) = 1.2
                    ' Path 5 at 3.7 µs is the longest mobile delay, beyond Vehicular-A's 2.5 µs.
                    APIInterface.PathParameter("PathDelayValue", 4, lChan, -1) = 2.3 : APIInterface.PathParameter("PathDelayValue", 5, lChan, -1) = 3.7
                Next lChan
            ' An index with no Case returns without sending anything to the instrument.
            Case Else
                Exit Sub
        End Select
    End Sub
End Class
