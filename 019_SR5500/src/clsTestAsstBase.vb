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
