' Holds GSM radio settings for a two-channel emulator and turns them into fader hardware
' parameters. Each channel, index 0 or 1, holds an operating band index. For every band it also
' remembers an RF channel number in two tables: one is read when m_UserEquip is 0 and the other
' otherwise. Any change to the band, the channel number or m_UserEquip runs CalcCarrFreq, which
' turns the current band and channel number into a carrier frequency in MHz. Setting CarrierFreq
' directly marks the band unknown (-1). ConfigureTest reads only the stored fading profile and
' pushes one of 21 fixed multipath setups to both hardware channels through APIInterface.
Imports Miroria.WirelessChEmulator

Public Class clsTestAsstGSM
	Inherits clsTestAsstBase

	''' <summary>
	''' Highest band index. Band indexes 0 to 7 give the first dimension of both channel-number
	''' tables and match the positions in BandClassList, RFChanRanges and CalcCarrFreq.
	''' </summary>
	Private Const MAX_BANDCLASS As Integer = 7
	Private Const MAX_USER_EQUIP As Integer = 1
	''' <summary>
	''' Highest fading profile index accepted by FadingProfile. Profiles 0 to 20 give 21 entries,
	''' the same count as FadingProfileList and the cases in FadingProfileDescription and
	''' SetupTestChPdp.
	''' </summary>
	Private Const MAX_FADING_PROFILE As Integer = 20

	''' <summary>
	''' Band index per channel, 0 to 7. A value of -1 means the carrier frequency was set directly
	''' and no band or channel number applies to that channel.
	''' </summary>
	Private m_OperBand(1) As Integer
	''' <summary>
	''' Remembered channel number for each band and channel, used when m_UserEquip is not 0. Keeping
	''' one entry per band means switching a channel back to an earlier band restores the channel
	''' number last chosen for it.
	''' </summary>
	Private m_RFChanNumUp(MAX_BANDCLASS, 1) As Integer
	Private m_RFChanNumDn(MAX_BANDCLASS, 1) As Integer
	''' <summary>
	''' Carrier frequency in MHz per channel. CalcCarrFreq writes it from the band and channel
	''' number, and the CarrierFreq setter writes it as given.
	''' </summary>
	Private m_CarrierFreq(1) As Double
	''' <summary>
	''' Selected fading profile, 0 to MAX_FADING_PROFILE. resetInternals does not touch it, so
	''' ResetParameters keeps the current profile.
	''' </summary>
	Private m_iFadingProfile As Integer
	''' <summary>
	''' Index into UserEquipList, where 0 is "Mobile" and 1 is "BTS". It selects which
	''' channel-number table is used, and it controls whether CalcCarrFreq adds the per-band duplex
	''' offset (only when it is 0).
	''' </summary>
	Private m_UserEquip As Integer

	''' <summary>
	''' Starts with both channels on band index 0, each band at its lowest channel number,
	''' m_UserEquip 0 and carrier frequencies already computed.
	''' </summary>
	Public Sub New()
		resetInternals()
	End Sub

	''' <summary>
	''' Passes straight through to the base-class m_enumFreqBand. ResetParameters sets that field
	''' and also clears the GSM state.
	''' </summary>
	Public Overrides Property RFFreqMode() As clsTestAsstBase.RFFreqBand
		Get
			Return m_enumFreqBand
		End Get
		Set(ByVal Value As clsTestAsstBase.RFFreqBand)
			m_enumFreqBand = Value
		End Set
	End Property

	''' <summary>
	''' Changing this value switches every channel with a known band to the other channel-number
	''' table and recomputes its frequency.
	''' </summary>
	Public Overrides Property UserEquip() As Integer
		Get
			Return m_UserEquip
		End Get
		Set(ByVal Value As Integer)
			' The value is stored before the loop because CalcCarrFreq reads m_UserEquip to choose
			' the table and the duplex offset.
			m_UserEquip = Value

			' now update all channels with the new user equip
			Dim iChannel As Integer
			For iChannel = 0 To 1
				' Channels whose frequency was set directly (band -1) keep that frequency and stay
				' unknown.
				If m_OperBand(iChannel) = -1 Then Continue For
				' Each known channel is moved to band index 0 before recomputing, so after the
				' switch it reports band 0 whatever band it was on. Its frequency then comes from
				' band 0's entry in the newly selected table.
				m_OperBand(iChannel) = 0
				CalcCarrFreq(iChannel)
			Next
		End Set
	End Property

	''' <summary>
	''' Default indexed property giving the band index of channel 0 or 1. Any other channel index
	''' throws ApplicationException in both get and set.
	''' </summary>
	Default Public Overrides Property BandClass(ByVal iChannel As Integer) As Integer
		Get
			If iChannel < 0 Or iChannel > 1 Then
				Throw New ApplicationException("Channel out of range." & _
					"  Valid range is (0,1).")
			Else
				Return m_OperBand(iChannel)
			End If
		End Get
		Set(ByVal Value As Integer)
			If iChannel < 0 Or iChannel > 1 Then
				Throw New ApplicationException("Channel out of range." & _
					"  Valid range is (0,1).")
			Else
				' The band is stored as given. Setting -1 marks the channel unknown and leaves
				' m_CarrierFreq as it was. Any other value immediately recomputes the frequency
				' from that band's remembered channel number, which replaces any frequency that
				' was set directly.
				m_OperBand(iChannel) = Value

				' Calculate carrier freq if the value passed in is
				' valid
				If Value <> -1 Then CalcCarrFreq(iChannel)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns the channel number stored for the channel's current band in the table chosen by
	''' m_UserEquip, or -1 when the band is unknown. For example, with channel 0 on band 1 after a
	''' reset, the result is 512.
	''' </summary>
	Public Overrides Property RFChanNum(ByVal iChannel As Integer) As Integer
		Get
			If iChannel < 0 Or iChannel > 1 Then
				Throw New ApplicationException("Channel out of range." & _
					"  Valid range is (0,1).")
			Else
				' if band class is "unknown" then
				' return unknown for this value
				If m_OperBand(iChannel) = -1 Then Return -1

				' Enforce valid values through the lookup table
				If m_UserEquip = 0 Then
					' m_UserEquip 0 reads the m_RFChanNumDn table.
					Return m_RFChanNumDn(m_OperBand(iChannel), iChannel)
				Else
					' Any nonzero m_UserEquip reads the m_RFChanNumUp table.
					Return m_RFChanNumUp(m_OperBand(iChannel), iChannel)
				End If
			End If
		End Get
		Set(ByVal Value As Integer)
			' Validates the channel index first, because the table writes below would otherwise
			' index outside m_OperBand.
			If iChannel < 0 Or iChannel > 1 Then
				Throw New ApplicationException("Channel out of range." & _
					"  Valid range is (0,1).")
			End If

			' While the band is unknown there is no table row to write to, so the value is dropped
			' without an error. This early exit also keeps CheckChannelRange from being called
			' with an empty range list.
			If m_OperBand(iChannel) = -1 Then Return

			' For now, just validate the data without fanfare.
			Dim ValidValue As Integer
			' Out-of-range numbers are replaced, not rejected. For example, 100 on band 1 (512 to
			' 885) becomes 512, and 500 on band 2 becomes 0, the low end of its first range. A
			' value of -1 skips validation and is stored as-is.
			If Value <> -1 AndAlso CheckChannelRange(iChannel, Value, ValidValue) = False Then
				' ValidValue is used only when CheckChannelRange returns False; on True it is 0
				' and ignored.
				Value = ValidValue
			End If

			' The same m_UserEquip test as the getter decides the table, so a value written here
			' reads back from the getter.
			If m_UserEquip = 0 Then
				m_RFChanNumDn(m_OperBand(iChannel), iChannel) = Value
			Else
				m_RFChanNumUp(m_OperBand(iChannel), iChannel) = Value
			End If

			' now that the channel number has been set,
			' we need to update the center frequency
			If Value <> -1 Then CalcCarrFreq(iChannel)
		End Set
	End Property

	''' <summary>
	''' Returns the last computed or directly set frequency in MHz. It is not recomputed on read, so
	''' it reflects the most recent CalcCarrFreq call or direct assignment.
	''' </summary>
	Public Overrides Property CarrierFreq(ByVal iChannel As Integer) As Double
		Get
			If iChannel < 0 Or iChannel > 1 Then
				Throw New ApplicationException("Channel out of range." & _
					"  Valid range is (0,1).")
			Else
				Return m_CarrierFreq(iChannel)
			End If
		End Get
		Set(ByVal Value As Double)
			' if the value is being set then the
			' bandclass needs to be unknown.
			m_OperBand(iChannel) = -1
			' After this, RFChanNum reads -1, RFChanRanges returns an empty list and UserEquip
			' changes skip this channel. Setting a real band later overwrites this frequency with
			' one from the tables.
			m_CarrierFreq(iChannel) = Value
		End Set
	End Property

	''' <summary>
	''' Stores the profile index used by ConfigureTest and by the list and description methods. The
	''' setter throws ApplicationException for values outside 0 to MAX_FADING_PROFILE, so
	''' SetupTestChPdp only sees indexes it has cases for.
	''' </summary>
	Public Overrides Property FadingProfile() As Integer
		Get
			Return m_iFadingProfile
		End Get
		Set(ByVal Value As Integer)
			' Both ends are inclusive, so 0 and 20 are accepted while -1 and 21 throw.
			If Value < 0 Or Value > MAX_FADING_PROFILE Then
				Throw New ApplicationException("Fading Profile out of range." & _
					"  Valid range is (0," & MAX_FADING_PROFILE & ").")
			End If
			m_iFadingProfile = Value
		End Set
	End Property

	''' <summary>
	''' Entry position equals the m_UserEquip value: index 0 is "Mobile" and index 1 is "BTS".
	''' </summary>
	Public Overrides Function UserEquipList() As System.Collections.ArrayList
		Dim CountryList As New ArrayList
		CountryList.Add("Mobile")
		CountryList.Add("BTS")
		Return CountryList
	End Function

	''' <summary>
	''' Entry position equals the band index used everywhere else in this class, so index 1 is
	''' DCS1800 and index 7 is the 1900 band.
	''' </summary>
	Public Overrides Function BandClassList() As System.Collections.ArrayList
		Dim BandList As New ArrayList
		BandList.Add("P-GSM900")
		BandList.Add("DCS1800")
		BandList.Add("E-GSM900")
		BandList.Add("R-GSM900")
		BandList.Add("GSM 450")
		BandList.Add("GSM 480")
		BandList.Add("GSM 850 and MXM 850")
		BandList.Add("PCS 1900 and MXM 1900")
		Return BandList
	End Function

	' See GSM Specification 3GPP TS 45.005 section chapter 2 par 2.1
	' For the "channels" and the frequencies
	Public Overrides Function RFChanRanges(ByVal iChannel As Integer) As System.Collections.ArrayList
		' Shares the 0-to-1 channel check used by the properties, because m_OperBand has just two
		' entries.
		If iChannel < 0 Or iChannel > 1 Then
			Throw New ApplicationException("Channel out of range." & _
				"  Valid range is (0,1).")
		End If

		' Store the pairs of valid ranges in this arraylist
		Dim ValidRanges As New ArrayList

		' The list is flat, holding pairs of inclusive lower and upper bounds in order. Its length
		' is 0, 2 or 4. CheckChannelRange walks it two items at a time.
		Select Case m_OperBand(iChannel)
			' An unknown band yields an empty list. CheckChannelRange depends on its caller never
			' reaching this case, because it reads the first item on a miss.
			Case -1 : ' Nothing to add here.

			' add ranges here
			Case 0 ' GSM900 P
				ValidRanges.Add(1)
				ValidRanges.Add(124)

			Case 1 ' DCS 1800
				ValidRanges.Add(512)
				ValidRanges.Add(885)

			' Bands 2 and 3 have two separate ranges. Numbers 975 to 1023 (or 955 to 1023) sit
			' below channel 0 in frequency, which is why CalcCarrFreq subtracts 1024 from them.
			Case 2 ' E-GSM
				ValidRanges.Add(0)
				ValidRanges.Add(124)
				ValidRanges.Add(975)
				ValidRanges.Add(1023)

			Case 3 ' R-GSM
				ValidRanges.Add(0)
				ValidRanges.Add(124)
				ValidRanges.Add(955)
				ValidRanges.Add(1023)

			Case 4 ' GSM 450
				ValidRanges.Add(259)
				ValidRanges.Add(293)

			Case 5 ' GSM 480
				ValidRanges.Add(306)
				ValidRanges.Add(340)

			Case 6 ' GSM 850 (MXM 850)
				ValidRanges.Add(128)
				ValidRanges.Add(251)

			Case 7 ' GSM 1900 (MXM 1900)
				ValidRanges.Add(512)
				ValidRanges.Add(810)

			' Any band value other than -1 to 7 throws, so an out-of-range band stored through the
			' BandClass setter shows up here.
			Case Else
				Throw New ApplicationException("Value in " & _
					"m_BandClass(iChannel) was not valid.  " & _
					"m_BandClass(iChannel)=" & m_OperBand(iChannel))
		End Select

		' Return the ArrayList
		Return ValidRanges
	End Function

	''' <summary>
	''' Positions 0 to 20 line up with the cases in FadingProfileDescription and SetupTestChPdp, so
	''' the UI index can be stored straight into FadingProfile.
	''' </summary>
	Public Overrides Function FadingProfileList() As System.Collections.ArrayList
		Dim ProfileList As New ArrayList
		ProfileList.Add("TU Low 1 (3 km/h, 6 Path)")
		ProfileList.Add("TU Low 2 (3 km/h, 6 Path)")
		ProfileList.Add("TU Low 1 (3 km/h, 12 Path)")
		ProfileList.Add("TU Low 2 (3 km/h, 12 Path)")
		ProfileList.Add("TU Low 1 (1.5 km/h, 6 Path)")
		ProfileList.Add("TU Low 2 (1.5 km/h, 6 Path)")
		ProfileList.Add("TU Low 1 (1.5 km/h, 12 Path)")
		ProfileList.Add("TU Low 2 (1.5 km/h, 12 Path)")
		ProfileList.Add("TU High 1 (50 km/h, 6 Path)")
		ProfileList.Add("TU High 2 (50 km/h, 6 Path)")
		ProfileList.Add("TU High 1 (50 km/h, 12 Path)")
		ProfileList.Add("TU High 2 (50 km/h, 12 Path)")
		ProfileList.Add("RA 1 (250 km/h, 6 Path)")
		ProfileList.Add("RA 2 (250 km/h, 4 Path)")
		ProfileList.Add("RA 1 (130 km/h, 6 Path)")
		ProfileList.Add("RA 2 (130 km/h, 4 Path)")
		ProfileList.Add("HT 1 (100 km/h, 6 Path)")
		ProfileList.Add("HT 2 (100 km/h, 6 Path)")
		ProfileList.Add("HT 1 (100 km/h, 12 Path)")
		ProfileList.Add("HT 2 (100 km/h, 12 Path)")
		ProfileList.Add("Equilization Test (6 Path)")
		Return ProfileList
	End Function

	''' <summary>
	''' Returns a multi-line text built with vbCrLf for display. Any index outside 0 to 20 gives a
	''' fixed error text rather than an exception.
	''' </summary>
	Public Overrides Function FadingProfileDescription(ByVal iFadingProfile As Integer) As String
		Dim ReturnValue As String
		' Cases 0 to 3 use the 3 km/h text, 4 to 7 the 1.5 km/h text, 8 to 11 50 km/h, 12 and 13
		' 250 km/h, 14 and 15 130 km/h, and 16 to 19 100 km/h. These match the velocities
		' SetupTestChPdp writes for the same indexes.
		Select Case iFadingProfile
			Case 0 ' Typical Urban Low Velocity GSM 1
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM (3 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"6 Path model"
			Case 1 ' Typical Urban Low Velocity GSM 2
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM (3 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"6 Path model"
			Case 2 ' Typical Urban Low Velocity GSM 3
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM (3 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"12 Path model"
			Case 3 ' Typical Urban Low Velocity GSM 4
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM (3 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"12 Path model"
			Case 4 ' Typical Urban Low Velocity DCS 1
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM-DCS (1.5 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"6 Path model"
			Case 5 ' Typical Urban Low Velocity DCS 2
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM-DCS (1.5 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"6 Path model"
			Case 6 ' Typical Urban Low Velocity DCS 3
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM-DCS (1.5 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"12 Path model"
			Case 7 ' Typical Urban Low Velocity DCS 4
				ReturnValue = "Typical Urban Low Velocity" & vbCrLf & _
					"GSM-DCS (1.5 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"12 Path model"
			Case 8 ' Typical Urban High Velocity GSM, DCS 1
				ReturnValue = "Typical Urban High Velocity" & vbCrLf & _
					"GSM or GSM-DCS (50 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"6 Path model"
			Case 9 ' Typical Urban High Velocity GSM, DCS 2
				ReturnValue = "Typical Urban High Velocity" & vbCrLf & _
					"GSM or GSM-DCS (50 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"6 Path model"
			Case 10 ' Typical Urban High Velocity GSM, DCS 3
				ReturnValue = "Typical Urban High Velocity" & vbCrLf & _
					"GSM or GSM-DCS (50 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"12 Path model"
			Case 11 ' Typical Urban High Velocity GSM, DCS 4
				ReturnValue = "Typical Urban High Velocity" & vbCrLf & _
					"GSM or GSM-DCS (50 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"12 Path model"
			Case 12 ' RURAL AREA GSM 1
				ReturnValue = "Rural Area" & vbCrLf & _
					"GSM (250 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"6 Path model"
			Case 13 ' RURAL AREA GSM 2
				ReturnValue = "Rural Area" & vbCrLf & _
					"GSM (250 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"4 Path model"
			Case 14 ' RURAL AREA DCS 1
				ReturnValue = "Rural Area" & vbCrLf & _
					"GSM-DCS (130 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"6 Path model"
			Case 15 ' RURAL AREA DCS 2
				ReturnValue = "Rural Area" & vbCrLf & _
					"GSM-DCS (130 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"4 Path model"
			Case 16 ' Hilly Terrain
				ReturnValue = "Hilly Terrain" & vbCrLf & _
					"GSM or GSM-DCS (100 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"6 Path model"
			Case 17 ' Hilly Terrain
				ReturnValue = "Hilly Terrain" & vbCrLf & _
					"GSM or GSM-DCS (100 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"6 Path model"
			Case 18 ' Hilly Terrain
				ReturnValue = "Hilly Terrain" & vbCrLf & _
					"GSM or GSM-DCS (100 km/h)" & vbCrLf & _
					"Profile 1" & vbCrLf & _
					"12 Path model"
			Case 19 ' Hilly Terrain
				ReturnValue = "Hilly Terrain" & vbCrLf & _
					"GSM or GSM-DCS (100 km/h)" & vbCrLf & _
					"Profile 2" & vbCrLf & _
					"12 Path model"
			' Only this description has three lines; it has no profile-number line.
			Case 20 ' Equilization Test Case
				ReturnValue = "Equilization Test" & vbCrLf & _
					"GSM or GSM-DCS (50 km/h)" & vbCrLf & _
					"6 Path model"
			' This case is reached only by direct callers, since FadingProfile never stores an
			' index outside 0 to 20.
			Case Else : ' Invalid Fading Profile was selected
				ReturnValue = "Invalid Fading Profile was selected."
		End Select

		Return ReturnValue
	End Function

	' This method configures the Test Assistant with just about all the
	' parameters that it would normally need to be concerned with, given
	' this particular test.
	Public Overrides Sub ConfigureTest()
		' All hardware setup depends only on m_iFadingProfile. Band, channel number and carrier
		' frequency are not written here; ChReset carries over the carrier frequency instead.
		SetupTestChPdp()
	End Sub

	''' <summary>
	''' The frequency band mode is stored first. Then the GSM state is rebuilt: bands,
	''' channel-number tables, m_UserEquip and carrier frequencies. The fading profile stays as it
	''' was.
	''' </summary>
	Public Overrides Sub ResetParameters(ByVal enumNewBand As clsTestAsstBase.RFFreqBand)
		m_enumFreqBand = enumNewBand
		resetInternals()
	End Sub

	''' <summary>
	''' Copies all state from another instance field by field. It includes every band's entries in
	''' both tables, so later band or m_UserEquip changes on this object behave exactly as they
	''' would on obj.
	''' </summary>
	Public Sub CopyFrom(ByVal obj As clsTestAsstGSM)
		' Channel scan to set the band and chan numbers for each channel
		Dim iChan As Integer
		' The outer loop covers the two channels and the inner loop covers band indexes 0 to
		' MAX_BANDCLASS, giving 8 bands by 2 channels per table.
		For iChan = 0 To 1
			' band and channel number
			Dim iBand As Integer
			For iBand = 0 To MAX_BANDCLASS
				m_RFChanNumDn(iBand, iChan) = obj.m_RFChanNumDn(iBand, iChan)
				m_RFChanNumUp(iBand, iChan) = obj.m_RFChanNumUp(iBand, iChan)
			Next

			' The band is copied as stored, including -1, so a channel whose frequency was set
			' directly stays unknown here too.
			m_OperBand(iChan) = obj.m_OperBand(iChan)
			' The frequency is copied, not recomputed. This keeps a directly set value that the
			' tables could not reproduce.
			m_CarrierFreq(iChan) = obj.m_CarrierFreq(iChan)
		Next

		' settings
		m_iFadingProfile = obj.m_iFadingProfile
		m_UserEquip = obj.m_UserEquip
		' The base-class frequency band mode is copied along with the GSM settings, matching what
		' ResetParameters sets.
		m_enumFreqBand = obj.m_enumFreqBand
	End Sub

	' Assumes the channel passed in is within valid range
	Private Sub CalcCarrFreq(ByVal Channel As Integer)
		' The caller must have a band of 0 to 7 on this channel. With -1 the table lookup below
		' would index outside the array, which is why every caller checks for -1 first.
		Dim CenterFreq As Double
		Dim RFChanNum As Integer

		' if BTS then shift right by 45 MHz (single channel only)
		If m_UserEquip = 0 Then
			' The channel number comes from the same table the RFChanNum getter reads, so the
			' frequency always matches the reported channel number.
			RFChanNum = m_RFChanNumDn(m_OperBand(Channel), Channel)
		Else
			RFChanNum = m_RFChanNumUp(m_OperBand(Channel), Channel)
		End If

		' Base frequencies are computed at 0.2 MHz spacing from each band's first channel. For
		' example, band 1 at channel 600 gives 1710.2 + 0.2 * 88 = 1727.8.
		Select Case m_OperBand(Channel)
			Case 0 ' GSM_P
				CenterFreq = 890.0 + 0.2 * RFChanNum
			' E-GSM and R-GSM share P-GSM's formula for 0 to 124. Higher numbers wrap below
			' channel 0.
			Case 2, 3 ' GSM_E, GSM_R
				If RFChanNum <= 124 Then
					CenterFreq = 890.0 + 0.2 * RFChanNum
				Else
					' Example: channel 975 gives 890.0 + 0.2 * (975 - 1024) = 890.0 - 9.8 = 880.2.
					' With m_UserEquip 0 that becomes 925.2 after the 45 MHz offset.
					CenterFreq = 890.0 + 0.2 * (RFChanNum - 1024)
				End If
			Case 1 ' GSM_DCS
				' Channel 512 is the first band-1 channel, so it maps to 1710.2. At 885 the result
				' is 1710.2 + 74.6 = 1784.8.
				CenterFreq = 1710.2 + 0.2 * (RFChanNum - 512)
			Case 7 ' GSM_PCS
				' Band 7 also starts at channel 512 but from 1850.2, so channel 810 gives 1850.2 +
				' 59.6 = 1909.8. With m_UserEquip 0, adding 80 gives 1989.8.
				CenterFreq = 1850.2 + 0.2 * (RFChanNum - 512)
			Case 4 ' GSM_450
				' Band 4 starts at channel 259 = 450.6. Its last channel, 293, gives 450.6 + 6.8 =
				' 457.4, and with m_UserEquip 0 that becomes 467.4.
				CenterFreq = 450.6 + 0.2 * (RFChanNum - 259)
			Case 5 ' GSM_480
				' Band 5 starts at channel 306 = 479.0, so channel 340 gives 479.0 + 6.8 = 485.8.
				CenterFreq = 479.0 + 0.2 * (RFChanNum - 306)
			Case 6 ' GSM_850
				' Band 6 starts at channel 128 = 824.2. With m_UserEquip 0 it takes the Case Else
				' offset below, so channel 128 becomes 869.2.
				CenterFreq = 824.2 + 0.2 * (RFChanNum - 128)
		End Select

		' Cell is 45 MHz up from Mobile
		If m_UserEquip = 0 Then
			' Duplex offsets by band index are 45 MHz for 0, 2 and 3, 95 MHz for 1, and 80 MHz
			' for 7, 10 MHz for 4 and 5. Case Else gives 45 MHz to the remaining band 6. The
			' offset is added only when m_UserEquip is 0.
			Select Case m_OperBand(Channel)
				Case 0, 2, 3 ' GSM_P, GSM_R, GSM_E = +45 MHz
					CenterFreq = CenterFreq + 45.0
				Case 1 ' DCS = 95 MHz
					CenterFreq = CenterFreq + 95.0
				Case 7 ' PCS = 80 MHz
					CenterFreq = CenterFreq + 80.0
				Case 4, 5 ' GSM_450, GSM_480 = 10 MHz
					CenterFreq = CenterFreq + 10.0
				Case Else
					CenterFreq = CenterFreq + 45.0
			End Select
		End If

		' Rounds to the nearest KHz (rounds to nearest 1000th of a Mhz)
		Dim CenterFreqTemp As Long
		' Multiplying by 1000 and converting with CInt rounds to a whole kHz, removing the
		' floating-point residue left by the repeated 0.2 steps. For example, 1805.1999999 becomes
		' 1805200 and then 1805.2 after the divide below.
		CenterFreqTemp = CInt(CenterFreq * 1000) ' changes to KHZ to round
		' rounds off to Mhz
		m_CarrierFreq(Channel) = CenterFreqTemp / 1000
	End Sub


	''' <summary>
	''' Returns True when RFChan lies inside any inclusive range of the channel's current band.
	''' Otherwise it returns False and sets ValidValue to the lowest number of the first range. The
	''' caller must make sure the band is known, since an empty range list would fail when reading
	''' the first item.
	''' </summary>
	Private Function CheckChannelRange(ByVal iChannel As Integer, ByVal RFChan As Integer, ByRef ValidValue As Integer) As Boolean
		' should return the pairs of valid ranges in this arraylist
		Dim ValidRanges As New ArrayList

		' Building the ranges through RFChanRanges keeps validation and the published ranges from
		' ever differing.
		ValidRanges = RFChanRanges(iChannel)

		' pairs are a lower bound and an upper bound that should be contigious
		Dim iIndex As Integer
		' The step of 2 pairs each lower bound with the next item as its upper bound. With band
		' 2's list of 0, 124, 975 and 1023, the loop tests 0 to 124 and then 975 to 1023.
		For iIndex = 0 To ValidRanges.Count - 1 Step 2
			' Band should be pairs by now so just use them in pairs from the array
			If RFChan >= CInt(ValidRanges(iIndex)) And RFChan <= CInt(ValidRanges(iIndex + 1)) Then
				' On a match ValidValue is set to 0 only so the ByRef argument always gets a
				' value. The caller ignores it when the result is True.
				CheckChannelRange = True
				ValidValue = 0
				Exit Function
			End If
		Next

		' if the channel was not a match in any of the ranges then we want to suggest
		' a valid value by returning the Low end of the first band in the list

		CheckChannelRange = False
		' For band 3, any number outside 0 to 124 and 955 to 1023 is replaced by 0. For band 7, a
		' number such as 900 is replaced by 512.
		ValidValue = CInt(ValidRanges(0)) ' The low end of the first band.
	End Function

	''' <summary>
	''' Each fading profile case follows the same order. First the fader is forced to dual channel.
	''' Then both channels are reset while keeping their carrier frequencies. Then, per channel, it
	''' sets mobile velocity, enables and types the needed paths, disables the rest up to path 11,
	''' and writes relative loss and delay per path.
	''' </summary>
	Private Sub SetupTestChPdp()
		' No Case Else is needed here because the FadingProfile setter only accepts 0 to 20, and
		' each of those has a case.
		Select Case m_iFadingProfile
			' Cases 0 and 4 write the same 6-path losses and delays and differ only in velocity (3
			' or 1.5). Case 8 repeats the same table at 50.
			Case 0
				' TU Low 1, 6-Path
				' ChanMobileVelocity 	3 km/h
				'                      	1|2|3|4|5|6
				' PathEnabled        	Y|Y|Y|Y|Y|Y
				' PathStatus         	R|R|R|R|R|R
				' PathRelPathLoss   	3|0|2|6|8|10
				' PathDelayValue   	0|0.2|0.5|1.6|2.3|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					' Only a single-channel setting is changed to dual. Any other reading is left
					' as it is, so a mode that is already dual is not rewritten.
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				' Channel reset must come before the parameter writes below, since
				' ChanResetToDefault would otherwise wipe them. ChReset restores only the carrier
				' frequency.
				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				' The same settings are written to both channels so the two paths through the
				' fader match.
				For iChan = 0 To 1
					' Channel velocity is written as a number (3 here). The description for this
					' index shows the same figure.
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 3

					Dim iPath As Integer
					' Paths 0 to 5 are the six active taps, all set to the RayleighClt modulation
					' type.
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					' Paths 6 to 11 are turned off for 6-path profiles. Each is written only when
					' it reads "True", so paths already off are not written again.
					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					' Relative losses for the six taps run from 3 down to 0 and then up to 10. The
					' second tap, at 0, is the strongest.
					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 10

					' Delays rise from 0 to 5 across the six taps; path 0 is always the 0
					' reference.
					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 1.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 2.3
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 5
				Next


			' Same as case 0 except taps 3 and 5 use delays 0.6 and 2.4 instead of 0.5 and 2.3.
			' The same difference separates case 5 from case 4 and case 9 from case 8.
			Case 1
				' TU Low 2, 6-Path
				' ChanMobileVelocity 	3 km/h
				'                      	1|2|3|4|5|6
				' PathEnabled        	Y|Y|Y|Y|Y|Y
				' PathStatus         	R|R|R|R|R|R
				' PathRelPathLoss   	3|0|2|6|8|10
				' PathDelayValue   	0|0.2|0.6|1.6|2.4|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 3

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 1.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 5
				Next

			' 12-path profiles enable all paths 0 to 11, so no disabling loop is needed. Cases 6
			' and 10 repeat this table at 1.5 and 50.
			Case 2
				' TU Low 1, 12-Path
				' ChanMobileVelocity 	3 km/h
				'                      	1|2|3|4|5|6|7|8|9|10|11|12
				' PathEnabled        	Y|Y|Y|Y|Y|Y|Y|Y|Y| Y| Y| Y
				' PathStatus         	R|R|R|R|R|R|R|R|R| R| R| R
				' PathRelPathLoss   	4|3|0|2.6|3|5|7|5|6.5|8.6|11|10
				' PathDelayValue   	0|0.1|0.3|0.5|0.8|1.1|1.3|1.7|2.3|3.1|3.2|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 3

					Dim iPath As Integer
					' Every path up to 11 is enabled and set to RayleighClt.
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 2.6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 6.5
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 8.6
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 11
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1.1
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.3
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 1.7
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 2.3
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 3.1
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 5
				Next

			Case 3
				' TU Low 2, 12-Path
				' ChanMobileVelocity 	3 km/h
				'                      	1|2|3|4|5|6|7|8|9|10|11|12
				' PathEnabled        	Y|Y|Y|Y|Y|Y|Y|Y|Y| Y| Y| Y
				' PathStatus         	R|R|R|R|R|R|R|R|R| R| R| R
				' PathRelPathLoss   	4|3|0|2|3|5|7|5|6|9|11|10
				' PathDelayValue   	0|0.2|0.4|0.6|0.8|1.2|1.4|1.8|2.4|3|3.2|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 3

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 9
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 11
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1.2
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.4
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 1.8
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 3
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 5
				Next

			' Same taps as case 0, at velocity 1.5.
			Case 4
				' TU Low 1, 6-Path
				' ChanMobileVelocity 	1.5 km/h
				'                      	1|2|3|4|5|6
				' PathEnabled        	Y|Y|Y|Y|Y|Y
				' PathStatus         	R|R|R|R|R|R
				' PathRelPathLoss   	3|0|2|6|8|10
				' PathDelayValue   	0|0.2|0.5|1.6|2.3|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 1.5

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 1.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 2.3
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 5
				Next

			' Same taps as case 1, at velocity 1.5.
			Case 5
				' TU Low 2, 6-Path
				' ChanMobileVelocity 	1.5 km/h
				'                      	1|2|3|4|5|6
				' PathEnabled        	Y|Y|Y|Y|Y|Y
				' PathStatus         	R|R|R|R|R|R
				' PathRelPathLoss   	3|0|2|6|8|10
				' PathDelayValue   	0|0.2|0.6|1.6|2.4|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 1.5

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 1.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 5
				Next

			' Same 12-path table as case 2, at velocity 1.5.
			Case 6
				' TU Low 1, 12-Path
				' ChanMobileVelocity 	1.5 km/h
				'                      	1|2|3|4|5|6|7|8|9|10|11|12
				' PathEnabled        	Y|Y|Y|Y|Y|Y|Y|Y|Y| Y| Y| Y
				' PathStatus         	R|R|R|R|R|R|R|R|R| R| R| R
				' PathRelPathLoss   	4|3|0|2.6|3|5|7|5|6.5|8.6|11|10
				' PathDelayValue   	0|0.1|0.3|0.5|0.8|1.1|1.3|1.7|2.3|3.1|3.2|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 1.5

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 2.6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 6.5
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 8.6
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 11
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1.1
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.3
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 1.7
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 2.3
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 3.1
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 5
				Next


			' Same 12-path table as case 3, at velocity 1.5.
			Case 7
				' TU Low 2, 12-Path
				' ChanMobileVelocity 	1.5 km/h
				'                      	1|2|3|4|5|6|7|8|9|10|11|12
				' PathEnabled        	Y|Y|Y|Y|Y|Y|Y|Y|Y| Y| Y| Y
				' PathStatus         	R|R|R|R|R|R|R|R|R| R| R| R
				' PathRelPathLoss   	4|3|0|2|3|5|7|5|6|9|11|10
				' PathDelayValue   	0|0.2|0.4|0.6|0.8|1.2|1.4|1.8|2.4|3|3.2|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 1.5

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 9
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 11
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1.2
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.4
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 1.8
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 3
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 5
				Next

			' Same 6-path table as case 0, at velocity 50.
			Case 8
				' TU High 1, 6-Path
				' ChanMobileVelocity 	50 km/h
				'                      1|2|3|4|5|6
				' PathEnabled        Y|Y|Y|Y|Y|Y
				' PathStatus         R|R|R|R|R|R
				' PathRelPathLoss    3|0|2|6|8|10
				' PathDelayValue     0|0.2|0.5|1.6|2.3|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 50

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 1.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 2.3
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 5
				Next

			' Same 6-path table as case 1, at velocity 50.
			Case 9
				' TU High 2, 6-Path
				' ChanMobileVelocity 	50 km/h
				'                      1|2|3|4|5|6
				' PathEnabled        Y|Y|Y|Y|Y|Y
				' PathStatus         R|R|R|R|R|R
				' PathRelPathLoss    3|0|2|6|8|10
				' PathDelayValue     0|0.2|0.6|1.6|2.4|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 50

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 1.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 5
				Next

			' Same 12-path table as case 2, at velocity 50.
			Case 10
				' TU High 1, 12-Path
				' ChanMobileVelocity 	50 km/h
				'                      1|2|3|4|5|6|7|8|9|10|11|12
				' PathEnabled        Y|Y|Y|Y|Y|Y|Y|Y|Y| Y| Y| Y
				' PathStatus         R|R|R|R|R|R|R|R|R| R| R| R
				' PathRelPathLoss    4|3|0|2.6|3|5|7|5|6.5|8.6|11|10
				' PathDelayValue     0|0.1|0.3|0.5|0.8|1.1|1.3|1.7|2.3|3.1|3.2|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 50

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 2.6
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 6.5
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 8.6
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 11
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1.1
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.3
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 1.7
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 2.3
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 3.1
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 5
				Next

			' Same 12-path table as case 3, at velocity 50.
			Case 11
				' TU High 2, 12-Path
				' ChanMobileVelocity 	50 km/h
				'                      1|2|3|4|5|6|7|8|9|10|11|12
				' PathEnabled        Y|Y|Y|Y|Y|Y|Y|Y|Y| Y| Y| Y
				' PathStatus         R|R|R|R|R|R|R|R|R| R| R| R
				' PathRelPathLoss    4|3|0|2|3|5|7|5|6|9|11|10
				' PathDelayValue     0|0.2|0.4|0.6|0.8|1.2|1.4|1.8|2.4|3|3.2|5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 50

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 3
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 5
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 9
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 11
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 10

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1.2
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.4
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 1.8
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 3
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 5
				Next

			' Rural profiles give path 0 a RicianCLT status with a K value and a line-of-sight
			' angle of 0. The other active paths stay RayleighClt. Case 14 repeats this setup at
			' 130.
			Case 12
				' RURAL AREA, 6-Path
				' ChanMobileVelocity	250 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R
			    ' PathRicianK 	    6.9|X|X|X|X|X
			    ' PathAOA 	        X|0|X|X|X|X
				' PathRelPathLoss	0|4|8|12|16|20
				' PathDelayValue    0|0.1|0.2|0.3|0.4|0.5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 250

					' Path 0 is enabled separately because, unlike the later taps, it needs the
					' extra Rician parameters below.
					APIInterface.PathParameter("PathEnabled", 0, iChan, -1) = "True"
					' RicianCLT is written only for path 0. The loop below sets paths 1 to 5 to
					' RayleighClt.
					APIInterface.PathParameter("PathStatus", 0, iChan, -1) = APIConv.ModTypeToString(ModulationType.RicianCLT)
					' K is 6.9 for the 6-path rural profiles (cases 12 and 14) and 8.3 for the
					' 4-path ones (cases 13 and 15).
					APIInterface.PathParameter("PathRicianK", 0, iChan, -1) = 6.9
					' The line-of-sight angle key is PathLOSAOA. Every rural case writes 0 for it.
					APIInterface.PathParameter("PathLOSAOA", 0, iChan, -1) = 0

					Dim iPath As Integer
					' The loop starts at 1 because path 0 was already enabled and typed above.
					For iPath = 1 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					' Paths 6 to 11 are turned off, the same as in the other 6-path profiles.
					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 12
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 16
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 20

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 0.5
				Next

			' 4-path rural profile: path 0 is Rician with K 8.3, paths 1 to 3 are Rayleigh, and
			' paths 4 to 11 are turned off. Case 15 repeats it at 130.
			Case 13
				' RURAL AREA, 4-Path
				' ChanMobileVelocity	250 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R
			    ' PathRicianK 	    8.3|X|X|X
			    ' PathAOA 	        X|0|X|X
				' PathRelPathLoss	0|2|10|20
				' PathDelayValue    0|0.2|0.4|0.6

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 250

					APIInterface.PathParameter("PathEnabled", 0, iChan, -1) = "True"
					APIInterface.PathParameter("PathStatus", 0, iChan, -1) = APIConv.ModTypeToString(ModulationType.RicianCLT)
					APIInterface.PathParameter("PathRicianK", 0, iChan, -1) = 8.3
					APIInterface.PathParameter("PathLOSAOA", 0, iChan, -1) = 0

					Dim iPath As Integer
					' Only paths 1 to 3 join path 0, giving four active taps.
					For iPath = 1 To 3
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					' Disabling starts at path 4 rather than 6 because this profile uses only four
					' taps.
					For iPath = 4 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 10
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 20

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
				Next

			' Same setup as case 12, at velocity 130.
			Case 14
				' Rural area 6-path
				' ChanMobileVelocity	130 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R
			    ' PathRicianK   	6.9|X|X|X|X|X
			    ' PathAOA	        X|0|X|X|X|X
				' PathRelPathLoss	0|4|8|12|16|20
				' PathDelayValue    0|0.1|0.2|0.3|0.4|0.5

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 130

					APIInterface.PathParameter("PathEnabled", 0, iChan, -1) = "True"
					APIInterface.PathParameter("PathStatus", 0, iChan, -1) = APIConv.ModTypeToString(ModulationType.RicianCLT)
					APIInterface.PathParameter("PathRicianK", 0, iChan, -1) = 6.9
					APIInterface.PathParameter("PathLOSAOA", 0, iChan, -1) = 0

					Dim iPath As Integer
					For iPath = 1 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 12
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 16
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 20

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 0.5
				Next

			' Same setup as case 13, at velocity 130.
			Case 15
				' Ruraul Area 4-path
				' ChanMobileVelocity	130 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R
			    ' PathRicianK 	    8.3|X|X|X
			    ' PathAOA	        X|0|X|X
				' PathRelPathLoss	0|2|10|20
				' PathDelayValue    0|0.2|0.4|0.6

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 130

					APIInterface.PathParameter("PathEnabled", 0, iChan, -1) = "True"
					APIInterface.PathParameter("PathStatus", 0, iChan, -1) = APIConv.ModTypeToString(ModulationType.RicianCLT)
					APIInterface.PathParameter("PathRicianK", 0, iChan, -1) = 8.3
					APIInterface.PathParameter("PathLOSAOA", 0, iChan, -1) = 0

					Dim iPath As Integer
					For iPath = 1 To 3
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 4 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 10
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 20

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
				Next

			' Hilly-terrain profiles use all-Rayleigh taps with a second cluster of delays
			' starting at 15. Case 16 uses six taps.
			Case 16
				' HT 1, 6-Path
				' ChanMobileVelocity	100 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R
				' PathRelPathLoss	0|1.5|4.5|7.5|8|17.7
				' PathDelayValue    0|0.1|0.3|0.5|15|17.2

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 100

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 1.5
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 4.5
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 7.5
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 17.7

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.5
					' Taps 4 and 5 jump from 0.5 to 15 and 17.2, forming the delayed cluster.
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 15
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 17.2
				Next

			' Same form as case 16, with losses 0, 2, 4, 7, 6 and 12 and early delays in 0.2
			' steps.
			Case 17
				' HT 2, 6-Path
				' ChanMobileVelocity	100 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R
				' PathRelPathLoss	0|2|4|7|6|12
				' PathDelayValue    0|0.2|0.4|0.6|15|17.2

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 100

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 2
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 7
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 12

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 15
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 17.2
				Next

			' 12-path hilly terrain: the first seven taps have delays up to 1.3 and the last five
			' have delays from 15 to 20.
			Case 18
				' HT 1, 12-Path
				' ChanMobileVelocity	100 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R|R|R|R|R|R|R
				' PathRelPathLoss   10|8|6|4|0|0|4|8|9|10|12|14
				' PathDelayValue    0|0.1|0.3|0.5|0.7|1|1.3|15|15.2|15.7|17.2|20

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 100

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 10
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 9
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 10
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 12
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 14

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.1
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.3
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.5
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.7
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 1
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 1.3
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 15
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 15.2
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 15.7
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 17.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 20
				Next

			' Same losses as case 18. The early delays step by 0.2 up to 0.8 and then go to 2 and
			' 2.4, and the late cluster uses 15.8 in place of 15.7.
			Case 19
				' HT 2, 12-Path
				' ChanMobileVelocity	100 km/h
			    ' PathEnabled 	    Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y
			    ' PathStatus 	    R|R|R|R|R|R|R|R|R|R|R|R
				' PathRelPathLoss   10|8|6|4|0|0|4|8|9|10|12|14
				' PathDelayValue    0|0.2|0.4|0.6|0.8|2|2.4|15|15.2|15.8|17.2|20

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 100

					Dim iPath As Integer
					For iPath = 0 To 11
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next

					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 10
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 6
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 6, iChan, -1) = 4
					APIInterface.PathParameter("PathRelPathLoss", 7, iChan, -1) = 8
					APIInterface.PathParameter("PathRelPathLoss", 8, iChan, -1) = 9
					APIInterface.PathParameter("PathRelPathLoss", 9, iChan, -1) = 10
					APIInterface.PathParameter("PathRelPathLoss", 10, iChan, -1) = 12
					APIInterface.PathParameter("PathRelPathLoss", 11, iChan, -1) = 14

					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 0.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 0.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 0.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 0.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 2
					APIInterface.PathParameter("PathDelayValue", 6, iChan, -1) = 2.4
					APIInterface.PathParameter("PathDelayValue", 7, iChan, -1) = 15
					APIInterface.PathParameter("PathDelayValue", 8, iChan, -1) = 15.2
					APIInterface.PathParameter("PathDelayValue", 9, iChan, -1) = 15.8
					APIInterface.PathParameter("PathDelayValue", 10, iChan, -1) = 17.2
					APIInterface.PathParameter("PathDelayValue", 11, iChan, -1) = 20
				Next

			' Six taps of equal strength spaced 3.2 apart, at velocity 50.
			Case 20
				' Equilization Test Case
				' ChanMobileVelocity 	50 km/h
				'                      1|2|3|4|5|6
				' PathEnabled        Y|Y|Y|Y|Y|Y
				' PathStatus         R|R|R|R|R|R
				' PathRelPathLoss    0|0|0|0|0|0
				' PathDelayValue     0|3.2|6.4|9.6|12.8|16

				' set faderchanconfig to dual channel
				If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
					APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
				End If

				ChReset(0)
				ChReset(1)

				Dim iChan As Integer
				For iChan = 0 To 1
					APIInterface.ChannelParameter("ChanMobileVelocity", iChan, -1) = 50

					Dim iPath As Integer
					For iPath = 0 To 5
						APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
						APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.RayleighClt)
					Next
					' now turn off all unused paths
					For iPath = 6 To 11
						If APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
							APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
						End If
					Next

					' Every tap gets loss 0, so all six have equal weight.
					APIInterface.PathParameter("PathRelPathLoss", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 1, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 2, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 3, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 4, iChan, -1) = 0
					APIInterface.PathParameter("PathRelPathLoss", 5, iChan, -1) = 0

					' Delays rise in even 3.2 steps: 0, 3.2, 6.4, 9.6, 12.8 and 16.
					APIInterface.PathParameter("PathDelayValue", 0, iChan, -1) = 0
					APIInterface.PathParameter("PathDelayValue", 1, iChan, -1) = 3.2
					APIInterface.PathParameter("PathDelayValue", 2, iChan, -1) = 6.4
					APIInterface.PathParameter("PathDelayValue", 3, iChan, -1) = 9.6
					APIInterface.PathParameter("PathDelayValue", 4, iChan, -1) = 12.8
					APIInterface.PathParameter("PathDelayValue", 5, iChan, -1) = 16
				Next
		End Select
	End Sub

	' clears all internal data
	Private Sub resetInternals()
		' GSM Bands 4 and 6, just enough to hold either UE or BTS
		' band class
		' P-GSM900 = 0
		' DCS1800 = 1
		' E-GSM900 = 2
		' R-GSM900 = 3
		' GSM 450 = 4
		' GSM 480 = 5
		' GSM 850 = 6
		' GSM 1900 = 7

		' Channel scan to set the band and chan numbers for each channel
		Dim iChan As Integer
		' Both channels start on band 0, so none starts in the unknown (-1) state.
		For iChan = 0 To 1
			m_OperBand(iChan) = 0
		Next

		' set the channel numbers according to the spec's recommendations
		' *** m_RFChanNumDn is for BTS and m_RFChanNumUp is for UE ***
		For iChan = 0 To 1
			' Each band's start value equals the low end of the first range RFChanRanges gives for
			' it: 1, 512, 0, 0, 259, 306, 128 and 512. A fresh object therefore always passes
			' CheckChannelRange.
			m_RFChanNumUp(0, iChan) = 1
			m_RFChanNumDn(0, iChan) = 1
		Next

		For iChan = 0 To 1
			' Band 1 and band 7 both start at 512, but CalcCarrFreq maps that number to 1710.2 and
			' 1850.2 respectively.
			m_RFChanNumUp(1, iChan) = 512
			m_RFChanNumDn(1, iChan) = 512
		Next

		For iChan = 0 To 1
			' Bands 2 and 3 start at 0, which lies in their first range, 0 to 124.
			m_RFChanNumUp(2, iChan) = 0
			m_RFChanNumDn(2, iChan) = 0
		Next

		For iChan = 0 To 1
			m_RFChanNumUp(3, iChan) = 0
			m_RFChanNumDn(3, iChan) = 0
		Next

		For iChan = 0 To 1
			' Bands 4 and 5 start at 259 and 306, the first channel numbers in their ranges.
			m_RFChanNumUp(4, iChan) = 259
			m_RFChanNumDn(4, iChan) = 259
		Next

		For iChan = 0 To 1
			m_RFChanNumUp(5, iChan) = 306
			m_RFChanNumDn(5, iChan) = 306
		Next

		For iChan = 0 To 1
			' Band 6 starts at 128, which CalcCarrFreq maps to 824.2 before any offset.
			m_RFChanNumUp(6, iChan) = 128
			m_RFChanNumDn(6, iChan) = 128
		Next

		For iChan = 0 To 1
			' Both tables get the same start values, so switching m_UserEquip on a fresh object
			' does not change the channel number.
			m_RFChanNumUp(7, iChan) = 512
			m_RFChanNumDn(7, iChan) = 512
		Next


		' m_UserEquip must be set before the loop below, because CalcCarrFreq reads it to choose
		' the table and whether to add the duplex offset.
		m_UserEquip = 0

		' set frequencies to suit rfchannelnumbers
		For iChan = 0 To 1
			' With band 0, channel 1 and m_UserEquip 0, each channel gets 890.0 + 0.2 = 890.2,
			' plus 45, giving 935.2 MHz.
			CalcCarrFreq(iChan)
		Next
	End Sub

	''' <summary>
	''' Returns hardware channel ChNum to its defaults but keeps its carrier frequency. The value
	''' kept is either the test assistant's assigned frequency or the channel's current one.
	''' </summary>
	Private Sub ChReset(ByVal ChNum As Integer)
		' The unit number selects this unit's entry in TestAssistant, the source of any assigned
		' carrier frequency.
		Dim iUnitNum As Integer = APIInterface.UnitNum
		Dim TempCarrFreq As String

		' An empty assigned value, or the text "Unknown", means no frequency is assigned. In that
		' case the channel's current frequency is kept.
		If TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = "" OrElse TestAssistant(iUnitNum).TestAsstAssignCarrierFrq = "Unknown" Then
			' The value must be read before the reset below, since the reset would replace it with
			' the default.
			TempCarrFreq = APIInterface.ChannelParameter("ChanCarrierFreq", ChNum, -1)
		Else
			' An assigned frequency takes priority over whatever the channel currently holds.
			TempCarrFreq = TestAssistant(iUnitNum).TestAsstAssignCarrierFrq
		End If
		' The reset is triggered by writing the text "true" to the ChanResetToDefault parameter.
		APIInterface.ChannelParameter("ChanResetToDefault", ChNum, -1) = "true"
		' The saved frequency is written back after the reset, so only fading settings return to
		' their defaults.
		APIInterface.ChannelParameter("ChanCarrierFreq", ChNum, -1) = TempCarrFreq
	End Sub

End Class	' clsTestAsstGSM
