''' <summary>
''' Summary description for clsTestAsstBase.
''' </summary>
Public MustInherit Class clsTestAsstBase
    Protected ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

	Public Enum RFFreqBand
		LowerBand = 0
		MidBand = 1
		UpperBand = 2
	End Enum

	''' <summary>
	''' UserEquip values: -1 while the technology is None, then the place in UserEquipList
	''' (0 Mobile, 1 BTS). clsFile saves them as "Mobile" or "BaseStation".
	''' </summary>
	Public Enum EquipmentTypes
		UnKnown = -1
		ChannelSimulator = 0
		BaseStationEmul = 1
	End Enum

	''' <summary>
	''' Technology codes of the settings file (schema 1.1.0 and later); 0 is no technology.
	''' </summary>
	Public Enum TechNologies
		None = 0
		LTEEUTRA = 1
		WCDMAEUTRA = 2
		HSDPA = 3
		HSUPA = 4
		EVDO = 5
	End Enum

	''' <summary>
	''' Technology modes that fix how a carrier is entered: CDMA2000 1x (clsTestManager's lower-band
	''' code 1) takes a frequency only.
	''' </summary>
	Public Enum TechMode
		C1xMode = 1
	End Enum
	''' <summary>
	''' Every derived class starts at LowerBand until its own code changes the band.
	''' </summary>
	Protected m_enumFreqBand As RFFreqBand = RFFreqBand.LowerBand
	''' <summary>
	''' Count of channels behind the iChannel-indexed members below.
	''' </summary>
	Protected Friend Const NUM_CHANNELS As Integer = 2

#Region "Common properties"
	Public MustOverride Property RFFreqMode() As RFFreqBand
	Public MustOverride Property UserEquip() As Integer
	''' <summary>
	''' Default property, so obj(iChannel) reads the band class for that channel.
	''' </summary>
	Default Public MustOverride Property BandClass(ByVal iChannel As Integer) As Integer
	Public MustOverride Property RFChanNum(ByVal iChannel As Integer) As Integer
	Public MustOverride Property CarrierFreq(ByVal iChannel As Integer) As Double
	Public MustOverride Property FadingProfile() As Integer
#End Region

#Region "Common methods"
	Public MustOverride Function UserEquipList() As ArrayList
	Public MustOverride Function BandClassList() As ArrayList
	Public MustOverride Function RFChanRanges(ByVal iChannel As Integer) As ArrayList
	Public MustOverride Function FadingProfileList() As ArrayList
	Public MustOverride Function FadingProfileDescription(ByVal iProfileNum As Integer) As String

	Public MustOverride Sub ConfigureTest()
	Public MustOverride Sub ResetParameters(ByVal enumNewBand As RFFreqBand)
#End Region

End Class
