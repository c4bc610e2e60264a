Option Strict On
Option Explicit On
Imports SR5500.clsTestAsstBase

''' <summary>
''' Holds one band and one technology code, and routes property reads, writes and list queries to
''' the matching per-technology helper. Set the band first and the technology code after it, because
''' a band change rewrites the code. ConfigureTest throws while the code is None. The code is read
''' against the current band on every call, so the same stored number can reach different helpers in
''' different bands.
''' </summary>
Public Class clsTestManager
    ''' <summary>
    ''' Technology codes for the lower band. The three technology enums reuse the same numbers for
    ''' different technologies, so a code means something only together with the band. A Select Case
    ''' that mixes these enums compares plain integers, so entries from different enums with equal
    ''' values match the same code.
    ''' </summary>
    Public Enum enumUserTechLow
        ''' <summary>
        ''' 0 is the None code in all three technology enums, so 0 means no technology whichever
        ''' band is active. RFFreqMode and ResetParameters keep 0 as 0 in every remap. With None,
        ''' members return placeholders (-1, Nothing, an empty string) or throw, depending on the
        ''' member.
        ''' </summary>
        None = 0
        ''' <summary>
        ''' In the lower band, codes 1 to 5 route to the CDMA2000, UMTS, Wireless LAN, GSM and WiMAX
        ''' helpers in that order. Code 2 is shown by TechnologyList as "UMTS" and reaches
        ''' m_objUmtsTstAsst.
        ''' </summary>
        CDMA2000 = 1
        WCDMA = 2
        WirelessLAN = 3
        GSM = 4
        WiMAX = 5
    End Enum

    ''' <summary>
    ''' The mid band has one real technology. Its code 1 equals enumUserTechLow.CDMA2000 and
    ''' enumUserTechHigh.WirelessLAN, so a band switch out of the mid band has to look at the old
    ''' band, not only the number, to know that 1 meant WiMAX.
    ''' </summary>
    Public Enum enumUserTechMid
        None = 0
        WiMAX = 1
    End Enum

    ''' <summary>
    ''' In the upper band 1 is Wireless LAN and 2 is WiMAX. Code 2 equals enumUserTechLow.WCDMA, so
    ''' an upper WiMAX code read as a lower-band code would pick the UMTS helper. The remaps in
    ''' RFFreqMode and ResetParameters turn it into 5 before the band field changes to lower.
    ''' </summary>
    Public Enum enumUserTechHigh
        None = 0
        WirelessLAN = 1
        WiMAX = 2
    End Enum

    ''' <summary>
    ''' The band-class enums are compared with helper BandClass values in AbbreviatedBandClass. -1
    ''' is the unknown entry, the same value the None technology uses as its placeholder.
    ''' </summary>
    Enum WLANBC As Integer
        ''' <summary>
        ''' In AbbreviatedBandClass the lower band labels only value 0 (enum11b) and the upper band
        ''' labels only 1 to 3. The same stored value can therefore read as a label in one band and
        ''' as "Unknown" in the other.
        ''' </summary>
        enumBandUnknown = -1
        enum11b = 0
        enum11aLower = 1
        emum11aMiddle = 2
        emun11aUpper = 3
    End Enum

    ''' <summary>
    ''' Values 0 to 7 are compared with the GSM helper's BandClass in AbbreviatedBandClass. -1 and
    ''' any value outside 0..7 fall to Case Else and read "Unknown".
    ''' </summary>
    Enum GSMBC As Integer
        enumBandUnknown = -1
        enumPGSM900 = 0
        enumDCS1800 = 1
        enumEGSM900 = 2
        enumRGSM900 = 3
        enumGSM450 = 4
        enumGSM480 = 5
        enumGSM850AndMXM850 = 6
        enumPCS1900AndMXM1900 = 7
    End Enum

    ''' <summary>
    ''' AbbreviatedBandClass labels value n from 0 to 9 as "BCn"; for example cdmaBC81800MHz = 8
    ''' gives "BC8". -1 and anything above 9 give "Unknown".
    ''' </summary>
    Enum CDMA2000BC As Integer
        cdmaBCUnknown = -1
        cdmaBC0Cellular = 0
        cdmaBC1PCS = 1
        cdmaBC2TACS = 2
        cdmaBC3JTACS = 3
        cdmaBC4KoreanPCS = 4
        cdmaBC5NMT450 = 5
        cdmaBC6IMT2000 = 6
        cdmaBC7NACell = 7
        cdmaBC81800MHz = 8
        cdmaBC9_900MHz = 9
    End Enum

    ''' <summary>
    ''' These values are offset by one from their labels: enumOperBand1 = 0 reads "Op. Band 1" and
    ''' enumOperBand3 = 2 reads "Op. Band 3" in AbbreviatedBandClass.
    ''' </summary>
    Enum WCDMABC As Integer
        enumOperBandUnknown = -1
        enumOperBand1 = 0
        enumOperBand2 = 1
        enumOperBand3 = 2
    End Enum

    Enum WCDMAFreqRange As Integer
        enumLowRange = 0
        enumMidRange = 1
        enumHighRange = 2
    End Enum

    Enum enumUDT As Integer
        enumNone = 0
        enumMobile = 1
        enumBTS = 2
    End Enum

#Region " Components Class References "

    ''' <summary>
    ''' One helper per technology. These fields are never reassigned, so settings held by an
    ''' inactive helper are still there when its technology is chosen again.
    ''' </summary>
    Private m_objCDMA2000TstAsst As New clsTestAsstCDMA2000
    ''' <summary>
    ''' In the dispatching members, the CDMA2000, UMTS and GSM helpers are reached only in the lower
    ''' band. The Wireless LAN helper is reached in the lower and upper bands, and the WiMAX helper
    ''' in all three. RFFreqMode and ResetParameters still pass the band to all five.
    ''' </summary>
    Private m_objUmtsTstAsst As New clsTestAsstUmts
    Private m_objWLanTstAsst As New clsTestAsstWLan
    Private m_objGSMTstAsst As New clsTestAsstGSM
    Private m_objWiMAXTstAsst As New clsTestAsstWiMAX

#End Region

    ''' <summary>
    ''' m_iTech is read against m_enumFreqBand, so the same number names a different technology in
    ''' each band. For example, 2 is WCDMA in the lower band (enumUserTechLow) and WiMAX in the
    ''' upper band (enumUserTechHigh). In the mid band 2 is not a code at all, and every member that
    ''' dispatches on it throws. Change the band first, then the technology.
    ''' </summary>
    Private m_iTech As Integer = 0
    ''' <summary>
    ''' A new instance starts in the lower band with code 0, the lower-band None. New does not pass
    ''' this band to the helpers. The RFFreqMode setter and ResetParameters do.
    ''' </summary>
    Private m_enumFreqBand As RFFreqBand = RFFreqBand.LowerBand
    ''' <summary>
    ''' The upper bound of 1 gives two slots, one for each channel index 0 and 1. These values are
    ''' used as the carrier frequency only while the technology is None; otherwise the helper's
    ''' value is used.
    ''' </summary>
    Private m_dCarrierFreqForNoTech(1) As Double
    ''' <summary>
    ''' Starts as an empty string and is changed in this class only through
    ''' TestAsstAssignCarrierFrq.
    ''' </summary>
    Private m_TestAsstAssignedCarrFrq As String = ""

    ''' <summary>
    ''' Both slots start at 900, the value ResetParameters also uses for the lower band, which is
    ''' the initial band.
    ''' </summary>
    Public Sub New()
        ' Filling both slots here lets CarrierFreq return 900 for channel 0 or 1 on a fresh
        ' instance with technology None, without a ResetParameters call first.
        For i As Integer = 0 To 1
            Me.m_dCarrierFreqForNoTech(i) = 900
        Next
    End Sub

#Region "System Properties "

    ''' <summary>
    ''' The getter returns the stored band. The setter remaps m_iTech and passes the band to the
    ''' helpers, but unlike ResetParameters it leaves m_dCarrierFreqForNoTech alone and calls no
    ''' helper ResetParameters. After a switch from lower to upper with no technology,
    ''' CarrierFreq(0) still returns 900, not the 4100 that ResetParameters(UpperBand) would set.
    ''' </summary>
    Public Property RFFreqMode() As RFFreqBand
        Get
            Return Me.m_enumFreqBand
        End Get
        Set(ByVal Value As RFFreqBand)
            ' Technology codes are remapped only when the band actually changes; setting the band
            ' it already has leaves m_iTech untouched. The remap reads codes of the old band, so
            ' it has to run before m_enumFreqBand is overwritten. A code not listed in the Select
            ' keeps its number.
            If Me.m_enumFreqBand <> RFFreqBand.UpperBand And Value = RFFreqBand.UpperBand Then
                ' CDMA2000, WCDMA and GSM have no upper-band entry and become None. Wireless LAN 3
                ' becomes 1, and WiMAX 5 becomes 2.
                Select Case Me.m_iTech
                    ' Trace from the mid band with WiMAX: m_iTech is 1, which matches this list
                    ' because enumUserTechLow.CDMA2000 is also 1, and the inner If turns it into
                    ' 2, upper WiMAX. From the lower band the same 1 means CDMA2000 and becomes 0.
                    Case enumUserTechLow.CDMA2000, enumUserTechLow.None, enumUserTechLow.WCDMA, enumUserTechLow.GSM, enumUserTechLow.None
                        If Me.m_enumFreqBand = RFFreqBand.MidBand AndAlso Me.m_iTech = enumUserTechMid.WiMAX Then
                            Me.m_iTech = enumUserTechHigh.WiMAX
                        Else
                            Me.m_iTech = enumUserTechHigh.None
                        End If
                    ' A valid mid-band code (0 or 1) is taken by the first case, so this case
                    ' serves lower-band Wireless LAN coming from code 3.
                    Case enumUserTechLow.WirelessLAN
                        Me.m_iTech = enumUserTechHigh.WirelessLAN
                    Case enumUserTechLow.WiMAX, enumUserTechMid.WiMAX
                        Me.m_iTech = enumUserTechHigh.WiMAX
                End Select
            ElseIf Me.m_enumFreqBand <> RFFreqBand.LowerBand And Value = RFFreqBand.LowerBand Then
                ' Leaving the upper or mid band for the lower band. Both None codes are 0, so the
                ' first case keeps 0 as 0.
                Select Case Me.m_iTech
                    Case enumUserTechMid.None, enumUserTechLow.None
                        Me.m_iTech = enumUserTechLow.None
                    ' Value 1 is upper Wireless LAN or mid WiMAX, and only the old band tells them
                    ' apart. Mid 1 becomes 5 (WiMAX) and upper 1 becomes 3 (Wireless LAN).
                    Case enumUserTechMid.WiMAX
                        If Me.m_enumFreqBand = RFFreqBand.MidBand Then
                            Me.m_iTech = enumUserTechLow.WiMAX
                        Else
                            Me.m_iTech = enumUserTechLow.WirelessLAN
                        End If
                    ' Upper WiMAX 2 lands here and becomes 5. Exit Select ends the Select just as
                    ' reaching End Select would.
                    Case enumUserTechLow.WiMAX, enumUserTechHigh.WiMAX
                        Me.m_iTech = enumUserTechLow.WiMAX
                        Exit Select
                End Select
            ElseIf Me.m_enumFreqBand <> RFFreqBand.MidBand And Value = RFFreqBand.MidBand Then
                ' Leaving the lower or upper band for the mid band, where only WiMAX exists. Lower
                ' WCDMA 2 and upper Wireless LAN 1 match this list and become 0. Upper WiMAX 2
                ' also matches it, and the inner If makes it 1. Lower WiMAX 5 goes to the next
                ' case and becomes 1.
                Select Case Me.m_iTech
                    Case enumUserTechLow.CDMA2000, enumUserTechLow.None, enumUserTechLow.WCDMA, enumUserTechLow.GSM, enumUserTechLow.WirelessLAN, enumUserTechLow.None
                        If Me.m_enumFreqBand = RFFreqBand.UpperBand AndAlso Me.m_iTech = enumUserTechHigh.WiMAX Then
                            Me.m_iTech = enumUserTechMid.WiMAX
                        Else
                            Me.m_iTech = enumUserTechMid.None
                        End If
                    Case enumUserTechLow.WiMAX, enumUserTechHigh.WiMAX
                        Me.m_iTech = enumUserTechMid.WiMAX
                End Select
            End If
            ' Every helper gets the new band, not only the active one, so a later technology
            ' switch finds its helper already on the current band.
            Me.m_enumFreqBand = Value
            ' Forwarding runs after the remap and after m_enumFreqBand is stored. It runs even
            ' when the band did not change, so setting the same band again still pushes it to all
            ' five helpers while leaving m_iTech as it was.
            m_objCDMA2000TstAsst.RFFreqMode = Value
            m_objUmtsTstAsst.RFFreqMode = Value
            m_objWLanTstAsst.RFFreqMode = Value
            m_objGSMTstAsst.RFFreqMode = Value
            m_objWiMAXTstAsst.RFFreqMode = Value
        End Set
    End Property

    ''' <summary>
    ''' No check is made here. The value is interpreted against the current band when it is next
    ''' used, and a code outside that band's enum makes the dispatching members throw "not
    ''' recognized". Set RFFreqMode or call ResetParameters before setting this, because both
    ''' rewrite m_iTech.
    ''' </summary>
    Public Property Technology() As Integer
        Get
            Return Me.m_iTech
        End Get
        Set(ByVal Value As Integer)
            Me.m_iTech = Value
        End Set
    End Property


#End Region

#Region "System Methods"
    Private Sub RegistrySettingsLoad()

    End Sub
    ''' <summary>
    ''' Forwards to the helper of the active technology. With technology None the value is -1, and
    ''' the setter accepts only -1, so writing back a value that was read never throws. If the band
    ''' matches none of the three branches, no Return runs and the getter yields 0, the Integer
    ''' default.
    ''' </summary>
    Public Property UserEquip() As Integer
        Get
            ' Dispatch is two-level: band first, then code. With m_iTech = 1 this getter reads the
            ' CDMA2000 helper in the lower band, the Wireless LAN helper in the upper band and the
            ' WiMAX helper in the mid band. The same layout is repeated in the per-technology
            ' members below.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        Return -1
                    Case enumUserTechLow.CDMA2000
                        Return Me.m_objCDMA2000TstAsst.UserEquip
                    Case enumUserTechLow.WCDMA
                        Return Me.m_objUmtsTstAsst.UserEquip
                    Case enumUserTechLow.WirelessLAN
                        Return Me.m_objWLanTstAsst.UserEquip
                    Case enumUserTechLow.GSM
                        Return Me.m_objGSMTstAsst.UserEquip
                    Case enumUserTechLow.WiMAX
                        Return Me.m_objWiMAXTstAsst.UserEquip
                    Case Else
                        ' Reached by a code outside 0..5, for example 6 or -1 stored through
                        ' Technology. The message includes the code, so the rejected value appears
                        ' in the exception text.
                        Throw New System.Exception("In clsTestManager.UserEquip.Get (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                ' The upper band knows only codes 0, 1 and 2. A lower-band code such as 4 (GSM)
                ' that was stored directly through Technology falls to Case Else and throws.
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        Return -1
                    Case enumUserTechHigh.WirelessLAN
                        Return Me.m_objWLanTstAsst.UserEquip
                    Case enumUserTechHigh.WiMAX
                        Return Me.m_objWiMAXTstAsst.UserEquip
                    Case Else
                        Throw New System.Exception("In clsTestManager.UserEquip.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                ' The mid band knows only 0 and 1, so even upper WiMAX 2 throws here unless
                ' RFFreqMode or ResetParameters has turned it into 1.
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        Return -1
                    Case enumUserTechMid.WiMAX
                        Return Me.m_objWiMAXTstAsst.UserEquip
                    Case Else
                        Throw New System.Exception("In clsTestManager.UserEquip.Get (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Setting -1 while the technology is None stores nothing and does not throw. Any other
            ' value throws, because there is no helper to hold it.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                ' The setter uses the same band-and-code routing as the getter, so a value written
                ' here is read back from the same helper while band and technology stay the same.
                ' Values for a real technology go to the helper without a range check in this
                ' class.
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.UserEquip.Set (LowerBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  UserEquip = " & Value.ToString & _
                                                       "  This value is invalid for this technology.")
                        End If
                    Case enumUserTechLow.CDMA2000
                        Me.m_objCDMA2000TstAsst.UserEquip = Value
                    Case enumUserTechLow.WCDMA
                        Me.m_objUmtsTstAsst.UserEquip = Value
                    Case enumUserTechLow.WirelessLAN
                        Me.m_objWLanTstAsst.UserEquip = Value
                    Case enumUserTechLow.GSM
                        Me.m_objGSMTstAsst.UserEquip = Value
                    Case enumUserTechLow.WiMAX
                        Me.m_objWiMAXTstAsst.UserEquip = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.UserEquip.Set (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.UserEquip.Set (UpperBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  UserEquip = " & Value.ToString & _
                                                       "  This value is invalid for this technology.")
                        End If
                    Case enumUserTechHigh.WirelessLAN
                        Me.m_objWLanTstAsst.UserEquip = Value
                    Case enumUserTechHigh.WiMAX
                        Me.m_objWiMAXTstAsst.UserEquip = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.UserEquip.Set (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.UserEquip.Set (UpperBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  UserEquip = " & Value.ToString & _
                                                       "  This value is invalid for this technology.")
                        End If
                    Case enumUserTechMid.WiMAX
                        Me.m_objWiMAXTstAsst.UserEquip = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.UserEquip.Set (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because this is the Default property, obj(i) on this class reads or writes BandClass(i).
    ''' iChannel is passed to the helper unchecked here.
    ''' </summary>
    Default Public Property BandClass(ByVal iChannel As Integer) As Integer
        Get
            ' Same routing as UserEquip, and as there, a band outside the three returns 0.
            ' AbbreviatedBandClass reads the same helper values to build its labels; for example
            ' lower-band GSM with BandClass(0) = 1 gives "DCS1800".
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        Return -1
                    Case enumUserTechLow.CDMA2000
                        Return Me.m_objCDMA2000TstAsst.BandClass(iChannel)
                    Case enumUserTechLow.WCDMA
                        Return Me.m_objUmtsTstAsst.BandClass(iChannel)
                    Case enumUserTechLow.WirelessLAN
                        Return Me.m_objWLanTstAsst.BandClass(iChannel)
                    Case enumUserTechLow.GSM
                        Return Me.m_objGSMTstAsst.BandClass(iChannel)
                    Case enumUserTechLow.WiMAX
                        Return Me.m_objWiMAXTstAsst.BandClass(iChannel)

                    Case Else
                        Throw New System.Exception("In clsTestManager.BandClass.Get (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        Return -1
                    Case enumUserTechHigh.WirelessLAN
                        Return Me.m_objWLanTstAsst.BandClass(iChannel)
                    Case enumUserTechHigh.WiMAX
                        Return Me.m_objWiMAXTstAsst.BandClass(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.BandClass.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        Return -1
                    Case enumUserTechMid.WiMAX
                        Return Me.m_objWiMAXTstAsst.BandClass(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.BandClass.Get (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Get
        Set(ByVal Value As Integer)
            ' For CDMA2000, WCDMA, Wireless LAN and GSM the value is written through to the
            ' helper. Any range check on iChannel or on the value is the helper's, since none is
            ' made here.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (LowerBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case enumUserTechLow.CDMA2000
                        Me.m_objCDMA2000TstAsst.BandClass(iChannel) = Value
                    Case enumUserTechLow.WCDMA
                        Me.m_objUmtsTstAsst.BandClass(iChannel) = Value
                    Case enumUserTechLow.WirelessLAN
                        Me.m_objWLanTstAsst.BandClass(iChannel) = Value
                    Case enumUserTechLow.GSM
                        Me.m_objGSMTstAsst.BandClass(iChannel) = Value
                    ' A WiMAX band class cannot be set through this class in any band. Only -1 is
                    ' accepted and nothing is stored, while the getter still reads the WiMAX
                    ' helper.
                    Case enumUserTechLow.WiMAX
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (LowerBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case Else
                        Throw New System.Exception("In clsTestManager.BandClass.Set (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                ' Upper band: only Wireless LAN stores a value. None and WiMAX accept -1 and store
                ' nothing.
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (UpperBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case enumUserTechHigh.WirelessLAN
                        Me.m_objWLanTstAsst.BandClass(iChannel) = Value
                    ' As in the lower band, WiMAX accepts only -1 here and stores nothing.
                    Case enumUserTechHigh.WiMAX
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (LowerBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case Else
                        Throw New System.Exception("In clsTestManager.BandClass.Set (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                ' In the mid band no branch stores a value. None and WiMAX both accept -1 and drop
                ' it, and any other value throws, so a mid-band BandClass can be read but not
                ' changed through this class.
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (MidBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    ' As in the other bands, WiMAX accepts only -1 here and stores nothing.
                    Case enumUserTechMid.WiMAX
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (MidBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case Else
                        Throw New System.Exception("In clsTestManager.BandClass.Set (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the helpers' RFChanNum. With technology None it uses the same -1
    ''' placeholder as UserEquip and BandClass.
    ''' </summary>
    Public Property ChanNumber(ByVal iChannel As Integer) As Integer
        Get
            ' ChanNumber maps to the helpers' RFChanNum with the same routing as BandClass. For
            ' example, lower-band Wireless LAN with ChanNumber(1) returns
            ' m_objWLanTstAsst.RFChanNum(1). A band outside the three returns 0.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        Return -1
                    Case enumUserTechLow.CDMA2000
                        Return Me.m_objCDMA2000TstAsst.RFChanNum(iChannel)
                    Case enumUserTechLow.WCDMA
                        Return Me.m_objUmtsTstAsst.RFChanNum(iChannel)
                    Case enumUserTechLow.WirelessLAN
                        Return Me.m_objWLanTstAsst.RFChanNum(iChannel)
                    Case enumUserTechLow.GSM
                        Return Me.m_objGSMTstAsst.RFChanNum(iChannel)
                    Case enumUserTechLow.WiMAX
                        Return Me.m_objWiMAXTstAsst.RFChanNum(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.ChanNumber.Get (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        Return -1
                    Case enumUserTechHigh.WirelessLAN
                        Return Me.m_objWLanTstAsst.RFChanNum(iChannel)
                    Case enumUserTechHigh.WiMAX
                        Return Me.m_objWiMAXTstAsst.RFChanNum(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.UserEquip.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        Return -1
                    Case enumUserTechMid.WiMAX
                        Return Me.m_objWiMAXTstAsst.RFChanNum(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.ChanNumber.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Lower band: CDMA2000, WCDMA, Wireless LAN and GSM store into the helper's RFChanNum.
            ' None and WiMAX accept only -1.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.ChanNumber.Set (LowerBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' channel number to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case enumUserTechLow.CDMA2000
                        Me.m_objCDMA2000TstAsst.RFChanNum(iChannel) = Value
                    Case enumUserTechLow.WCDMA
                        Me.m_objUmtsTstAsst.RFChanNum(iChannel) = Value
                    Case enumUserTechLow.WirelessLAN
                        Me.m_objWLanTstAsst.RFChanNum(iChannel) = Value
                    Case enumUserTechLow.GSM
                        Me.m_objGSMTstAsst.RFChanNum(iChannel) = Value
                    ' As with BandClass, a WiMAX channel number cannot be set here. Only -1 passes
                    ' and nothing is stored.
                    Case enumUserTechLow.WiMAX
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.ChanNumber.Set (LowerBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' channel number to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case Else
                        Throw New System.Exception("In clsTestManager.ChanNumber.Set (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                ' Upper band: Wireless LAN stores the value. None and WiMAX accept only -1.
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.ChanNumber.Set (UpperBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' channel number to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case enumUserTechHigh.WirelessLAN
                        Me.m_objWLanTstAsst.RFChanNum(iChannel) = Value
                    ' Only -1 passes here, and it is not stored.
                    Case enumUserTechHigh.WiMAX
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (UpperBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case Else
                        Throw New System.Exception("In clsTestManager.ChanNumber.Set (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology is uunrecognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                ' Mid band: as in BandClass, neither case stores anything, so the mid-band channel
                ' number cannot be changed through this class.
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.ChanNumber.Set (MidBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' channel number to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case enumUserTechMid.WiMAX
                        If Value <> -1 Then
                            Throw New System.Exception("In clsTestManager.BandClass.Set (MidBand case):  m_iTech = " & _
                                                       Me.m_iTech.ToString & ".  Can not 'Set' band class to Value = " & _
                                                       Value.ToString & " for this technology.")
                        End If
                    Case Else
                        Throw New System.Exception("In clsTestManager.ChanNumber.Set (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology is uunrecognized.")
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' With technology None the value comes from the local two-slot fallback array instead of a
    ''' helper. That is why iChannel is checked against 0..1 here, and an ApplicationException is
    ''' thrown outside that range. The other failures in this property throw System.Exception, so a
    ''' caller must handle both. Unlike BandClass and ChanNumber, the WiMAX carrier frequency is
    ''' forwarded in every band.
    ''' </summary>
    Public Property CarrierFreq(ByVal iChannel As Integer) As Double
        Get
            ' Trace: a fresh instance is in the lower band with technology None, so CarrierFreq(0)
            ' passes the range check and returns 900 from the local array. Once a technology is
            ' chosen, the same call returns the helper's value. The local 900 is left untouched
            ' and comes back when the technology returns to None.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        ' The range check must come before the array index. Without it, iChannel =
                        ' 2 would throw IndexOutOfRangeException instead of this message.
                        If iChannel < 0 Or iChannel > 1 Then
                            Throw New ApplicationException( _
                                "Channel out of range.  Valid range is (0," & CStr(1) & ").")
                        End If
                        Return Me.m_dCarrierFreqForNoTech(iChannel)
                    Case enumUserTechLow.CDMA2000
                        Return Me.m_objCDMA2000TstAsst.CarrierFreq(iChannel)
                    Case enumUserTechLow.WCDMA
                        Return Me.m_objUmtsTstAsst.CarrierFreq(iChannel)
                    Case enumUserTechLow.WirelessLAN
                        Return Me.m_objWLanTstAsst.CarrierFreq(iChannel)
                    Case enumUserTechLow.GSM
                        Return Me.m_objGSMTstAsst.CarrierFreq(iChannel)
                    Case enumUserTechLow.WiMAX
                        Return Me.m_objWiMAXTstAsst.CarrierFreq(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.CarrierFreq.Get (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                ' Upper-band None uses the same two slots as the lower band. They hold 4100 only
                ' after ResetParameters(UpperBand), since the RFFreqMode setter does not refill
                ' them.
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        If iChannel < 0 Or iChannel > 1 Then
                            Throw New ApplicationException( _
                                "Channel out of range.  Valid range is (0," & CStr(1) & ").")
                        End If
                        Return Me.m_dCarrierFreqForNoTech(iChannel)
                    Case enumUserTechHigh.WirelessLAN
                        Return Me.m_objWLanTstAsst.CarrierFreq(iChannel)
                    Case enumUserTechHigh.WiMAX
                        Return Me.m_objWiMAXTstAsst.CarrierFreq(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.CarrierFreq.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                ' Mid-band None reads the same slots; after ResetParameters(MidBand) both read
                ' 3500.
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        If iChannel < 0 Or iChannel > 1 Then
                            Throw New ApplicationException( _
                                "Channel out of range.  Valid range is (0," & CStr(1) & ").")
                        End If
                        Return Me.m_dCarrierFreqForNoTech(iChannel)
                    Case enumUserTechMid.WiMAX
                        Return Me.m_objWiMAXTstAsst.CarrierFreq(iChannel)
                    Case Else
                        Throw New System.Exception("In clsTestManager.CarrierFreq.Get (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Get
        Set(ByVal Value As Double)
            ' The setter routes like the getter. With None the value goes to the local slot after
            ' the same 0..1 check; otherwise it goes to the helper of the active technology, WiMAX
            ' included, in every band.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        If iChannel < 0 Or iChannel > 1 Then
                            Throw New ApplicationException( _
                                "Channel out of range.  Valid range is (0," & CStr(1) & ").")
                        End If
                        ' A value written here lasts only until the next ResetParameters, which
                        ' refills both slots with the band default.
                        Me.m_dCarrierFreqForNoTech(iChannel) = Value
                    Case enumUserTechLow.CDMA2000
                        Me.m_objCDMA2000TstAsst.CarrierFreq(iChannel) = Value
                    Case enumUserTechLow.WCDMA
                        Me.m_objUmtsTstAsst.CarrierFreq(iChannel) = Value
                    Case enumUserTechLow.WirelessLAN
                        Me.m_objWLanTstAsst.CarrierFreq(iChannel) = Value
                    Case enumUserTechLow.GSM
                        Me.m_objGSMTstAsst.CarrierFreq(iChannel) = Value
                    Case enumUserTechLow.WiMAX
                        Me.m_objWiMAXTstAsst.CarrierFreq(iChannel) = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.CarrierFreq.Set (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        If iChannel < 0 Or iChannel > 1 Then
                            Throw New ApplicationException( _
                                "Channel out of range.  Valid range is (0," & CStr(1) & ").")
                        End If
                        ' Upper-band None writes the same slots as lower and mid None. A value set
                        ' here is still read after a band switch through RFFreqMode with
                        ' technology None, because that switch keeps 0 as 0 and leaves the slots
                        ' alone.
                        Me.m_dCarrierFreqForNoTech(iChannel) = Value
                    Case enumUserTechHigh.WirelessLAN
                        Me.m_objWLanTstAsst.CarrierFreq(iChannel) = Value
                    Case enumUserTechHigh.WiMAX
                        Me.m_objWiMAXTstAsst.CarrierFreq(iChannel) = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.CarrierFreq.Set (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        If iChannel < 0 Or iChannel > 1 Then
                            Throw New ApplicationException( _
                                "Channel out of range.  Valid range is (0," & CStr(1) & ").")
                        End If
                        Me.m_dCarrierFreqForNoTech(iChannel) = Value
                    Case enumUserTechMid.WiMAX
                        Me.m_objWiMAXTstAsst.CarrierFreq(iChannel) = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.CarrierFreq.Set (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain string store with no validation. Neither CopyFrom nor ResetParameters touches it.
    ''' </summary>
    Public Property TestAsstAssignCarrierFrq() As String
        Get
            Return (Me.m_TestAsstAssignedCarrFrq)
        End Get
        Set(ByVal Value As String)
            Me.m_TestAsstAssignedCarrFrq = Value
        End Set
    End Property
#End Region

#Region "Mode-Dependent Properties"
    ''' <summary>
    ''' Unlike the other per-technology properties, technology None has no placeholder value here:
    ''' both get and set throw, so callers must check the technology first.
    ''' </summary>
    Public Property FadingProfile() As Integer
        Get
            ' The routing matches the other properties, but None throws instead of returning a
            ' placeholder. The mid-band branch is tested before the upper one here; the bands
            ' exclude each other, so the order has no effect.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        Throw New System.Exception("In clsTestManager.FadingProfile.Get (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  Can not 'Get' the fading profile for this technology.")
                    Case enumUserTechLow.CDMA2000
                        Return Me.m_objCDMA2000TstAsst.FadingProfile
                    Case enumUserTechLow.WCDMA
                        Return Me.m_objUmtsTstAsst.FadingProfile
                    Case enumUserTechLow.WirelessLAN
                        Return Me.m_objWLanTstAsst.FadingProfile
                    Case enumUserTechLow.GSM
                        Return Me.m_objGSMTstAsst.FadingProfile
                    Case enumUserTechLow.WiMAX
                        Return Me.m_objWiMAXTstAsst.FadingProfile
                    Case Else
                        Throw New System.Exception("In clsTestManager.FadingProfile.Get (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        Throw New System.Exception("In clsTestManager.FadingProfile.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  Can not 'Get' the fading profile of this technology.")
                    Case enumUserTechMid.WiMAX
                        Return Me.m_objWiMAXTstAsst.FadingProfile
                    Case Else
                        Throw New System.Exception("In clsTestManager.FadingProfile.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        Throw New System.Exception("In clsTestManager.FadingProfile.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  Can not 'Get' the fading profile of this technology.")
                    Case enumUserTechHigh.WirelessLAN
                        Return Me.m_objWLanTstAsst.FadingProfile
                    Case enumUserTechHigh.WiMAX
                        Return Me.m_objWiMAXTstAsst.FadingProfile
                    Case Else
                        Throw New System.Exception("In clsTestManager.FadingProfile.Get (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            Else
                ' Shows a message box and falls through, so the getter returns 0.
                MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

            End If
        End Get
        Set(ByVal Value As Integer)
            ' This setter has no final Else, so with a band that is none of the three the value is
            ' not stored anywhere.
            If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
                ' Setter routing: None throws, known codes forward to the helper, and unknown
                ' codes throw. The band tests run upper before mid, unlike the getter, with the
                ' same outcome.
                Select Case Me.m_iTech
                    Case enumUserTechLow.None
                        Throw New System.Exception("In clsTestManager.FadingProfile.Set (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  Can not 'Set' the fading profile for this technology.")
                    Case enumUserTechLow.CDMA2000
                        Me.m_objCDMA2000TstAsst.FadingProfile = Value
                    Case enumUserTechLow.WCDMA
                        Me.m_objUmtsTstAsst.FadingProfile = Value
                    Case enumUserTechLow.WirelessLAN
                        Me.m_objWLanTstAsst.FadingProfile = Value
                    Case enumUserTechLow.GSM
                        Me.m_objGSMTstAsst.FadingProfile = Value
                    Case enumUserTechLow.WiMAX
                        Me.m_objWiMAXTstAsst.FadingProfile = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.FadingProfile.Set (LowerBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
                Select Case Me.m_iTech
                    Case enumUserTechHigh.None
                        Throw New System.Exception("In clsTestManager.FadingProfile.Set (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  Can not 'Set' the fading profile of this technology.")
                    Case enumUserTechHigh.WirelessLAN
                        Me.m_objWLanTstAsst.FadingProfile = Value
                    Case enumUserTechHigh.WiMAX
                        Me.m_objWiMAXTstAsst.FadingProfile = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.FadingProfile.Set (UpperBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
                Select Case Me.m_iTech
                    Case enumUserTechMid.None
                        Throw New System.Exception("In clsTestManager.FadingProfile.Set (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  Can not 'Set' the fading profile of this technology.")
                    Case enumUserTechMid.WiMAX
                        Me.m_objWiMAXTstAsst.FadingProfile = Value
                    Case Else
                        Throw New System.Exception("In clsTestManager.FadingProfile.Set (MidBand case):  m_iTech = " & _
                                                   Me.m_iTech.ToString & ".  This technology was not recognized.")
                End Select
            End If
        End Set
    End Property

#End Region

#Region "Lists"
    ''' <summary>
    ''' Each name's position in the returned list equals that technology's enum value in the current
    ''' band. Lower: 0 None to 5 WiMAX. Upper: 0 None, 1 Wireless LAN, 2 WiMAX. Mid: 0 None, 1
    ''' WiMAX. A selected index can therefore be passed straight to Technology, so keep this order
    ''' in step with the enums. For a band that is none of the three, the list is empty.
    ''' </summary>
    Public Function TechnologyList() As ArrayList
        ' A new ArrayList is built on every call, so a caller can change the returned list without
        ' affecting later calls.
        Dim listTechnologies As ArrayList = New ArrayList

        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            listTechnologies.Add("None")
            listTechnologies.Add("CDMA2000")
            listTechnologies.Add("UMTS")
            listTechnologies.Add("Wireless LAN")
            listTechnologies.Add("GSM")
            listTechnologies.Add("WiMAX (802.16)")
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            listTechnologies.Add("None")
            listTechnologies.Add("Wireless LAN")
            listTechnologies.Add("WiMAX (802.16)")
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            listTechnologies.Add("None")
            listTechnologies.Add("WiMAX (802.16)")
        End If

        Return listTechnologies
    End Function

    ''' <summary>
    ''' With technology None this returns Nothing, not an empty list, so callers must test for
    ''' Nothing before enumerating. A band that matches no branch also gives Nothing.
    ''' </summary>
    Public Function UserEquipList() As ArrayList
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            ' The list comes from the helper of the active technology; for example code 4 returns
            ' m_objGSMTstAsst.UserEquipList. The result is passed on as the helper returns it,
            ' with no copy made here.
            Select Case Me.m_iTech
                Case enumUserTechLow.None
                    Return Nothing
                Case enumUserTechLow.CDMA2000
                    Return Me.m_objCDMA2000TstAsst.UserEquipList
                Case enumUserTechLow.WCDMA
                    Return Me.m_objUmtsTstAsst.UserEquipList
                Case enumUserTechLow.WirelessLAN
                    Return Me.m_objWLanTstAsst.UserEquipList
                Case enumUserTechLow.GSM
                    Return Me.m_objGSMTstAsst.UserEquipList
                Case enumUserTechLow.WiMAX
                    Return Me.m_objWiMAXTstAsst.UserEquipList
                Case Else
                    Throw New System.Exception("In clsTestManager.UserEquipList (LowerBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            Select Case Me.m_iTech
                Case enumUserTechHigh.None
                    Return Nothing
                Case enumUserTechHigh.WirelessLAN
                    Return Me.m_objWLanTstAsst.UserEquipList
                Case enumUserTechHigh.WiMAX
                    Return Me.m_objWiMAXTstAsst.UserEquipList
                Case Else
                    Throw New System.Exception("In clsTestManager.UserEquipList (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                Case enumUserTechMid.None
                    Return Nothing
                Case enumUserTechMid.WiMAX
                    Return Me.m_objWiMAXTstAsst.UserEquipList
                Case Else
                    Throw New System.Exception("In clsTestManager.UserEquipList (MidBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        End If

    End Function

    ''' <summary>
    ''' Uses the same None convention as UserEquipList. For an unrecognised band, a message box is
    ''' shown and Nothing is returned.
    ''' </summary>
    Public Function BandClassList() As ArrayList
        ' Same routing as UserEquipList. The list is read from the same helper that the BandClass
        ' property forwards to for the current band and code.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            Select Case Me.m_iTech
                Case enumUserTechLow.None
                    Return Nothing
                Case enumUserTechLow.CDMA2000
                    Return Me.m_objCDMA2000TstAsst.BandClassList
                Case enumUserTechLow.WCDMA
                    Return Me.m_objUmtsTstAsst.BandClassList
                Case enumUserTechLow.WirelessLAN
                    Return Me.m_objWLanTstAsst.BandClassList
                Case enumUserTechLow.GSM
                    Return Me.m_objGSMTstAsst.BandClassList
                Case enumUserTechLow.WiMAX
                    Return Me.m_objWiMAXTstAsst.BandClassList
                Case Else
                    Throw New System.Exception("In clsTestManager.BandClassList (LowerBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            Select Case Me.m_iTech
                Case enumUserTechHigh.None
                    Return Nothing
                Case enumUserTechHigh.WirelessLAN
                    Return Me.m_objWLanTstAsst.BandClassList
                Case enumUserTechHigh.WiMAX
                    Return Me.m_objWiMAXTstAsst.BandClassList
                Case Else
                    Throw New System.Exception("In clsTestManager.BandClassList (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                Case enumUserTechMid.None
                    Return Nothing
                Case enumUserTechMid.WiMAX
                    Return Me.m_objWiMAXTstAsst.BandClassList
                Case Else
                    Throw New System.Exception("In clsTestManager.BandClassList (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        Else
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

        End If

    End Function

    ''' <summary>
    ''' With technology None the result is a two-element list holding -1 and -1, never Nothing, so
    ''' callers can always read indices 0 and 1. An unrecognised band shows a message box and
    ''' returns Nothing.
    ''' </summary>
    Public Function RFChanRanges(ByVal iChannel As Integer) As ArrayList
        ' iChannel is passed to the helper's RFChanRanges unchecked. With None it is ignored.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            Select Case Me.m_iTech
                Case enumUserTechLow.None
                    ' A new two-element list is built on every call. Its -1 entries match the -1
                    ' that ChanNumber returns for None.
                    Dim myAL As New ArrayList
                    myAL.Add(-1)
                    myAL.Add(-1)
                    Return myAL
                Case enumUserTechLow.CDMA2000
                    Return Me.m_objCDMA2000TstAsst.RFChanRanges(iChannel)
                Case enumUserTechLow.WCDMA
                    Return Me.m_objUmtsTstAsst.RFChanRanges(iChannel)
                Case enumUserTechLow.WirelessLAN
                    Return Me.m_objWLanTstAsst.RFChanRanges(iChannel)
                Case enumUserTechLow.GSM
                    Return Me.m_objGSMTstAsst.RFChanRanges(iChannel)
                Case enumUserTechLow.WiMAX
                    Return Me.m_objWiMAXTstAsst.RFChanRanges(iChannel)
                Case Else
                    Throw New System.Exception("In clsTestManager.RFChanRanges (LowerBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            Select Case Me.m_iTech
                Case enumUserTechHigh.None
                    Dim myAL As New ArrayList
                    myAL.Add(-1)
                    myAL.Add(-1)
                    Return myAL
                Case enumUserTechHigh.WirelessLAN
                    Return Me.m_objWLanTstAsst.RFChanRanges(iChannel)
                Case enumUserTechHigh.WiMAX
                    Return Me.m_objWiMAXTstAsst.RFChanRanges(iChannel)
                Case Else
                    Throw New System.Exception("In clsTestManager.RFChanRanges (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                ' enumUserTechHigh.None and enumUserTechMid.None are both 0, so this case matches
                ' the mid-band None.
                Case enumUserTechHigh.None
                    Dim myAL As New ArrayList
                    myAL.Add(-1)
                    myAL.Add(-1)
                    Return myAL
                Case enumUserTechMid.WiMAX
                    Return Me.m_objWiMAXTstAsst.RFChanRanges(iChannel)
                Case Else
                    Throw New System.Exception("In clsTestManager.RFChanRanges (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        Else
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

        End If
    End Function

    ''' <summary>
    ''' Technology None gives Nothing, as in UserEquipList.
    ''' </summary>
    Public Function FadingProfileList() As ArrayList
        ' FadingProfile throws for None, while this list returns Nothing and
        ' FadingProfileDescription returns an empty string, so a None check is needed before using
        ' any of the three.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            Select Case Me.m_iTech
                Case enumUserTechLow.None
                    Return Nothing
                Case enumUserTechLow.CDMA2000
                    Return Me.m_objCDMA2000TstAsst.FadingProfileList
                Case enumUserTechLow.WCDMA
                    Return Me.m_objUmtsTstAsst.FadingProfileList
                Case enumUserTechLow.WirelessLAN
                    Return Me.m_objWLanTstAsst.FadingProfileList
                Case enumUserTechLow.GSM
                    Return Me.m_objGSMTstAsst.FadingProfileList
                Case enumUserTechLow.WiMAX
                    Return Me.m_objWiMAXTstAsst.FadingProfileList
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileList (LowerBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            Select Case Me.m_iTech
                Case enumUserTechHigh.None
                    Return Nothing
                Case enumUserTechHigh.WirelessLAN
                    Return Me.m_objWLanTstAsst.FadingProfileList
                Case enumUserTechHigh.WiMAX
                    Return Me.m_objWiMAXTstAsst.FadingProfileList
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileList (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                Case enumUserTechMid.None
                    Return Nothing
                Case enumUserTechMid.WiMAX
                    Return Me.m_objWiMAXTstAsst.FadingProfileList
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileList (MidBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        Else
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

        End If

    End Function
    ''' <summary>
    ''' Technology None gives an empty string rather than Nothing. An unrecognised band shows a
    ''' message box and returns Nothing.
    ''' </summary>
    Public Function FadingProfileDescription(ByVal iFadingProfile As Integer) As String
        ' iFadingProfile is passed to the helper unchanged. With None it is ignored and an empty
        ' string comes back.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            Select Case Me.m_iTech
                Case enumUserTechLow.None
                    Return ""
                Case enumUserTechLow.CDMA2000
                    Return Me.m_objCDMA2000TstAsst.FadingProfileDescription(iFadingProfile)
                Case enumUserTechLow.WCDMA
                    Return Me.m_objUmtsTstAsst.FadingProfileDescription(iFadingProfile)
                Case enumUserTechLow.WirelessLAN
                    Return Me.m_objWLanTstAsst.FadingProfileDescription(iFadingProfile)
                Case enumUserTechLow.GSM
                    Return Me.m_objGSMTstAsst.FadingProfileDescription(iFadingProfile)
                Case enumUserTechLow.WiMAX
                    Return Me.m_objWiMAXTstAsst.FadingProfileDescription(iFadingProfile)
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileDescription (LowerBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            Select Case Me.m_iTech
                Case enumUserTechHigh.None
                    Return ""
                Case enumUserTechHigh.WirelessLAN
                    Return Me.m_objWLanTstAsst.FadingProfileDescription(iFadingProfile)
                Case enumUserTechHigh.WiMAX
                    Return Me.m_objWiMAXTstAsst.FadingProfileDescription(iFadingProfile)
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileDescription (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                Case enumUserTechMid.None
                    Return ""
                Case enumUserTechMid.WiMAX
                    Return Me.m_objWiMAXTstAsst.FadingProfileDescription(iFadingProfile)
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileDescription (MidBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        Else
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

        End If
    End Function
#End Region

#Region "Member Functions"
    ''' <summary>
    ''' Sends the stored settings of the active technology through its helper; the other four
    ''' helpers are not configured. Technology None throws, so choose a technology before calling.
    ''' </summary>
    Public Sub ConfigureTest()
        ' Trace: lower band with code 2 calls m_objUmtsTstAsst.ConfigureTest(), the helper that
        ' UserEquip, BandClass, ChanNumber, CarrierFreq and FadingProfile wrote to for that code.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            Select Case Me.m_iTech
                Case enumUserTechLow.None
                    Throw New System.Exception("In clsTestManager.ConfigureTest (LowerBand case):  m_iTech = " & _
                                         Me.m_iTech.ToString & ".  Call to ConfigureTest is invalid for this technology.")
                Case enumUserTechLow.CDMA2000
                    Me.m_objCDMA2000TstAsst.ConfigureTest()
                Case enumUserTechLow.WCDMA
                    Me.m_objUmtsTstAsst.ConfigureTest()
                Case enumUserTechLow.WirelessLAN
                    Me.m_objWLanTstAsst.ConfigureTest()
                Case enumUserTechLow.GSM
                    Me.m_objGSMTstAsst.ConfigureTest()
                Case enumUserTechLow.WiMAX
                    Me.m_objWiMAXTstAsst.ConfigureTest()
                Case Else
                    Throw New System.Exception("In clsTestManager.ConfigureTest (LowerBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            ' Upper band: only Wireless LAN and WiMAX can be configured. Code 0 and codes above 2
            ' throw.
            Select Case Me.m_iTech
                Case enumUserTechHigh.None
                    Throw New System.Exception("In clsTestManager.ConfigureTest (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  Call to ConfigureTest is invalid for this technology.")
                Case enumUserTechHigh.WirelessLAN
                    Me.m_objWLanTstAsst.ConfigureTest()
                Case enumUserTechHigh.WiMAX
                    Me.m_objWiMAXTstAsst.ConfigureTest()
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileDescription (UpperBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                Case enumUserTechMid.None
                    ' Mid band: WiMAX is the one configurable technology, and 0 throws as in the
                    ' other bands.
                    Throw New System.Exception("In clsTestManager.ConfigureTest (MidBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  Call to ConfigureTest is invalid for this technology.")
                Case enumUserTechMid.WiMAX
                    Me.m_objWiMAXTstAsst.ConfigureTest()
                Case Else
                    Throw New System.Exception("In clsTestManager.FadingProfileDescription (MidBand case):  m_iTech = " & _
                                               Me.m_iTech.ToString & ".  This technology was not recognized.")
            End Select
        Else
            ' With a band outside the three, a message box appears and no helper is configured.
            ' The caller gets no exception.
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

        End If

    End Sub
    ''' <summary>
    ''' Copies the helper state first, then writes m_iTech and m_enumFreqBand straight into the
    ''' fields. The technology code is therefore taken as it is, without the remapping the
    ''' RFFreqMode setter would apply. In this method the helpers receive the band only through
    ''' their own CopyFrom. The private fields of the other instance can be read because it is the
    ''' same class. A Nothing argument fails on the first call, before any field here has been
    ''' changed.
    ''' </summary>
    Public Sub CopyFrom(ByVal objTestManager As clsTestManager)
        ' The helpers are copied in a fixed order before the scalar fields. If one helper's
        ' CopyFrom throws, the helpers before it already hold the source's state, while m_iTech,
        ' the band and the fallback slots here are still the old ones.
        Me.m_objCDMA2000TstAsst.CopyFrom(objTestManager.m_objCDMA2000TstAsst)
        Me.m_objUmtsTstAsst.CopyFrom(objTestManager.m_objUmtsTstAsst)
        Me.m_objWLanTstAsst.CopyFrom(objTestManager.m_objWLanTstAsst)
        Me.m_objGSMTstAsst.CopyFrom(objTestManager.m_objGSMTstAsst)
        Me.m_objWiMAXTstAsst.CopyFrom(objTestManager.m_objWiMAXTstAsst)
        ' m_iTech and the band are copied as a pair, so the code keeps the meaning it had in the
        ' source. Copying only one of them could leave a code that the other band reads as a
        ' different technology.
        Me.m_iTech = objTestManager.m_iTech
        Me.m_enumFreqBand = objTestManager.m_enumFreqBand
        ' The fallback slots are Doubles copied element by element, so later writes through either
        ' instance's CarrierFreq do not affect the other.
        For i As Integer = 0 To 1
            Me.m_dCarrierFreqForNoTech(i) = objTestManager.m_dCarrierFreqForNoTech(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns a short label for the band class stored in the active helper. WiMAX always gives
    ''' "Unknown". Technology None matches no case and returns Nothing, the String default. An
    ''' unrecognised band shows a message box and returns Nothing.
    ''' </summary>
    Public Function AbbreviatedBandClass(ByVal iChannel As Integer) As String
        ' Trace: lower band, GSM (code 4), with the GSM helper's BandClass(0) = 2, returns
        ' "E-GSM900". iChannel is passed to the helper's BandClass unchecked.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            Select Case Me.m_iTech
                Case enumUserTechLow.CDMA2000
                    ' CDMA2000 values 0 to 9 map one to one onto "BC0" through "BC9". The unknown
                    ' value -1 falls to Case Else.
                    Select Case Me.m_objCDMA2000TstAsst.BandClass(iChannel)
                        Case CDMA2000BC.cdmaBC0Cellular
                            Return "BC0"
                        Case CDMA2000BC.cdmaBC1PCS
                            Return "BC1"
                        Case CDMA2000BC.cdmaBC2TACS
                            Return "BC2"
                        Case CDMA2000BC.cdmaBC3JTACS
                            Return "BC3"
                        Case CDMA2000BC.cdmaBC4KoreanPCS
                            Return "BC4"
                        Case CDMA2000BC.cdmaBC5NMT450
                            Return "BC5"
                        Case CDMA2000BC.cdmaBC6IMT2000
                            Return "BC6"
                        Case CDMA2000BC.cdmaBC7NACell
                            Return "BC7"
                        Case CDMA2000BC.cdmaBC81800MHz
                            Return "BC8"
                        Case CDMA2000BC.cdmaBC9_900MHz
                            Return "BC9"
                        Case Else
                            Return "Unknown"
                    End Select
                Case enumUserTechLow.WCDMA
                    ' WCDMA values 0..2 read as operating bands 1..3, for example 1 gives "Op.
                    ' Band 2".
                    Select Case Me.m_objUmtsTstAsst.BandClass(iChannel)
                        Case WCDMABC.enumOperBand1
                            Return "Op. Band 1"
                        Case WCDMABC.enumOperBand2
                            Return "Op. Band 2"
                        Case WCDMABC.enumOperBand3
                            Return "Op. Band 3"
                        Case Else
                            Return "Unknown"
                    End Select
                ' In the lower band only 802.11b has a label. The 802.11a sub-bands are labelled
                ' in the upper-band branch.
                Case enumUserTechLow.WirelessLAN
                    Select Case Me.m_objWLanTstAsst.BandClass(iChannel)
                        Case WLANBC.enum11b
                            Return "802.11b/g"
                        Case Else
                            Return "Unknown"
                    End Select
                Case enumUserTechLow.GSM
                    Select Case Me.m_objGSMTstAsst.BandClass(iChannel)
                        Case GSMBC.enumPGSM900
                            Return "P-GSM900"
                        Case GSMBC.enumDCS1800
                            Return "DCS1800"
                        Case GSMBC.enumEGSM900
                            Return "E-GSM900"
                        Case GSMBC.enumRGSM900
                            Return "R-GSM900"
                        Case GSMBC.enumGSM450
                            Return "GSM 450"
                        Case GSMBC.enumGSM480
                            Return "GSM 480"
                        ' The GSM 850 and PCS 1900 values are both labelled by their MXM names.
                        Case GSMBC.enumGSM850AndMXM850
                            Return "MXM 850"
                        Case GSMBC.enumPCS1900AndMXM1900
                            Return "MXM 1900"
                        Case Else
                            Return "Unknown"
                    End Select
                ' The WiMAX helper's BandClass is not read, so iChannel has no effect for WiMAX.
                Case enumUserTechLow.WiMAX
                    Return "Unknown"
            End Select
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            Select Case Me.m_iTech
                Case enumUserTechMid.WiMAX
                    Return "Unknown"
            End Select

        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            ' Trace: upper-band Wireless LAN with BandClass(0) = 2 returns "802.11a-M". A stored 0
            ' reads "Unknown" here.
            Select Case Me.m_iTech
                Case enumUserTechHigh.WiMAX
                    Return "Unknown"
                Case enumUserTechHigh.WirelessLAN
                    Select Case Me.m_objWLanTstAsst.BandClass(iChannel)
                        Case WLANBC.enum11aLower
                            Return "802.11a-L"
                        Case WLANBC.emum11aMiddle
                            Return "802.11a-M"
                        Case WLANBC.emun11aUpper
                            Return "802.11a-U"
                        Case Else
                            Return "Unknown"
                    End Select
            End Select
        Else
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)

        End If
    End Function

    ''' <summary>
    ''' Works like the RFFreqMode setter, but every Select has a Case Else, so unknown codes become
    ''' None and m_iTech always ends as a code of the new band. It also resets the helpers and the
    ''' fallback carrier frequencies. The remap compares the old band with the new one, so it must
    ''' run before the new band is stored.
    ''' </summary>
    Overloads Sub ResetParameters(ByVal enumNewBand As RFFreqBand, _
                                  Optional ByVal bFroceLower As Boolean = False)
        ' Lower 3 (Wireless LAN) becomes upper 1, and lower 5 (WiMAX) becomes upper 2. CDMA2000,
        ' WCDMA and GSM have no upper-band entry and become None.
        If Me.m_enumFreqBand <> RFFreqBand.UpperBand AndAlso enumNewBand = RFFreqBand.UpperBand Then
            ' Same upper-band remap as the RFFreqMode setter, plus a Case Else. Trace: a code 7
            ' stored through Technology becomes 0 here, where the setter would keep 7.
            Select Case Me.m_iTech
                Case enumUserTechLow.CDMA2000, enumUserTechLow.None, enumUserTechLow.WCDMA, enumUserTechLow.GSM, enumUserTechLow.None
                    ' Needed because 1 is both lower CDMA2000 and mid WiMAX: from the mid band 1
                    ' becomes 2, and from the lower band it becomes 0.
                    If Me.m_enumFreqBand = RFFreqBand.MidBand AndAlso Me.m_iTech = enumUserTechMid.WiMAX Then
                        Me.m_iTech = enumUserTechHigh.WiMAX
                    Else
                        Me.m_iTech = enumUserTechHigh.None
                    End If
                Case enumUserTechLow.WirelessLAN
                    Me.m_iTech = enumUserTechHigh.WirelessLAN
                Case enumUserTechLow.WiMAX, enumUserTechMid.WiMAX
                    Me.m_iTech = enumUserTechHigh.WiMAX
                Case Else
                    Me.m_iTech = enumUserTechHigh.None
            End Select
        ElseIf Me.m_enumFreqBand <> RFFreqBand.LowerBand AndAlso enumNewBand = RFFreqBand.LowerBand Then
            ' Lower-band remap. Mid WiMAX 1 becomes 5 and upper Wireless LAN 1 becomes 3 through
            ' the case below, upper WiMAX 2 becomes 5, and any other code becomes 0.
            Select Case Me.m_iTech
                Case enumUserTechMid.None, enumUserTechLow.None
                    Me.m_iTech = enumUserTechLow.None
                Case enumUserTechMid.WiMAX
                    If Me.m_enumFreqBand = RFFreqBand.MidBand Then
                        Me.m_iTech = enumUserTechLow.WiMAX
                    Else
                        Me.m_iTech = enumUserTechLow.WirelessLAN
                    End If
                ' Upper WiMAX 2 matches here and becomes 5.
                Case enumUserTechHigh.WiMAX, enumUserTechMid.WiMAX
                    Me.m_iTech = enumUserTechLow.WiMAX
                Case Else
                    Me.m_iTech = enumUserTechLow.None
            End Select
        ElseIf Me.m_enumFreqBand <> RFFreqBand.MidBand AndAlso enumNewBand = RFFreqBand.MidBand Then
            ' Any code not listed becomes 0 (None), the only other mid-band code.
            Select Case Me.m_iTech
                Case enumUserTechLow.None, enumUserTechLow.None
                    Me.m_iTech = enumUserTechMid.None
                ' The band is checked together with the code because 2 and 5 mean different things
                ' per band. Upper 2 (WiMAX) and lower 5 (WiMAX) become 1, while lower 2 (WCDMA)
                ' matches this case but becomes 0.
                Case enumUserTechHigh.WiMAX, enumUserTechLow.WiMAX
                    If (Me.m_enumFreqBand = RFFreqBand.UpperBand AndAlso Me.m_iTech = enumUserTechHigh.WiMAX) OrElse _
                       (Me.m_enumFreqBand <> RFFreqBand.UpperBand AndAlso Me.m_iTech = enumUserTechLow.WiMAX) Then
                        Me.m_iTech = enumUserTechMid.WiMAX
                    Else
                        Me.m_iTech = enumUserTechMid.None
                    End If
                Case Else
                    Me.m_iTech = enumUserTechMid.None
            End Select
        ElseIf bFroceLower Then
            ' Reached only when none of the three band changes above applies, for example when
            ' enumNewBand equals the current band. Codes are mapped to lower-band values: 0 stays
            ' 0, 1 becomes 3, 2 becomes 5, and any other code, 5 included, becomes 0. The band
            ' stored afterwards is still enumNewBand.
            Select Case Me.m_iTech
                Case enumUserTechLow.None, enumUserTechLow.None
                    Me.m_iTech = enumUserTechLow.None
                Case enumUserTechHigh.WirelessLAN
                    Me.m_iTech = enumUserTechLow.WirelessLAN
                Case enumUserTechHigh.WiMAX, enumUserTechMid.WiMAX
                    Me.m_iTech = enumUserTechLow.WiMAX
                Case Else
                    Me.m_iTech = enumUserTechLow.None
            End Select
        End If
        Me.m_enumFreqBand = enumNewBand
        ' All five helpers are reset, not only the active one, in the same way RFFreqMode passes
        ' the band to all of them.
        m_objCDMA2000TstAsst.ResetParameters(enumNewBand)
        m_objUmtsTstAsst.ResetParameters(enumNewBand)
        m_objWLanTstAsst.ResetParameters(enumNewBand)
        m_objGSMTstAsst.ResetParameters(enumNewBand)
        m_objWiMAXTstAsst.ResetParameters(enumNewBand)

        ' This runs after the band is stored, so it picks the default for the new band, in both
        ' slots: 900 for lower, 4100 for upper, 3500 for mid. Any fallback carrier frequency set
        ' earlier is overwritten.
        If Me.m_enumFreqBand = RFFreqBand.LowerBand Then
            For i As Integer = 0 To 1
                Me.m_dCarrierFreqForNoTech(i) = 900
            Next
        ElseIf Me.m_enumFreqBand = RFFreqBand.UpperBand Then
            For i As Integer = 0 To 1
                Me.m_dCarrierFreqForNoTech(i) = 4100
            Next
        ElseIf Me.m_enumFreqBand = RFFreqBand.MidBand Then
            For i As Integer = 0 To 1
                Me.m_dCarrierFreqForNoTech(i) = 3500
            Next
        Else
            ' With a band outside the three, the slots keep their previous values. The band field
            ' has already been set, so later members also see that band.
            MessageBox.Show("This frq band does not exist : " & Me.m_enumFreqBand.ToString)
        End If

    End Sub
#End Region

End Class
