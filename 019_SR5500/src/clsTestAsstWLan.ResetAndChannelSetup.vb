Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class clsTestAsstWLan
    Inherits clsTestAsstBase

    '************************************************************************
    ' Arrays Dimensioned to number of UUT operating bands

    ' Arrays Dimensioned to number of UUT operating bands
    ' and maximum users sharing a channel

    'Other user info variables

    ''' <summary>
    ''' The arrays must be dimensioned first: band index reaches 2 and user index reaches 1.
    ''' </summary>
    Private Sub resetInternals()

        'Objective: Reset the private variables of the data collection functions
        'Calling Params: None
        'Returns/Output: m_variables (ref)

        Dim intBand As Integer, intUser As Integer

        For intBand = 0 To 1
            m_OperBand(intBand) = 0
        Next intBand

        For intUser = 0 To 1
            m_RFChanNumLower(0, intUser) = 1
        Next intUser

        For intUser = 0 To 1
            m_RFChanNumUpper(0, intUser) = 36
        Next intUser

        For intUser = 0 To 1
            m_RFChanNumUpper(1, intUser) = 52
        Next intUser

        For intUser = 0 To 1
            m_RFChanNumUpper(2, intUser) = 149
        Next intUser

        For intUser = 0 To 1
            ' Runs after the channel numbers above are set, so each user's frequency comes from
            ' the new defaults.
            CalcCarrFreq(intUser)
        Next intUser

        m_UserEquip = 0

    End Sub

    ''' <summary>
    ''' Programs both emulator channels with m_iFadingProfile as an exponentially decaying Rayleigh
    ''' power delay profile: path k lies at k * Ts with a relative loss of 10 log10(e) * k * Ts / Trms
    ''' dB. The number of paths, Trms and the rate (Ts = 1 / Rate) are those of the profile's
    ''' description; a profile without a rate (JTC 94', HIPERLAN/2) takes Ts = Trms. A channel has
    ''' 12 paths, so a longer profile keeps its first 12.
    ''' </summary>
    Private Sub SetupTestChPdp()
        Dim sDesc As String = FadingProfileDescription(m_iFadingProfile)
        Dim iPaths As Integer = CInt(DescriptionValue(sDesc, "Number of Paths ="))
        If iPaths = 0 Then Exit Sub
        Dim dTrms As Double = DescriptionValue(sDesc, "Trms =") + DescriptionValue(sDesc, "Rms delay spread =")
        Dim dRate As Double = DescriptionValue(sDesc, "Rate =")
        Dim dTs As Double = dTrms / 1000
        If dRate > 0 Then dTs = 1 / dRate

        If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
        End If
        ChReset(0)
        ChReset(1)
        For iChan As Integer = 0 To 1
            For iPath As Integer = 0 To 11
                If iPath < iPaths Then
                    APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True"
                    APIInterface.PathParameter("PathStatus", iPath, iChan, -1) = APIConv.ModTypeToString(ModulationType.Rayleigh)
                    APIInterface.PathParameter("PathRelPathLoss", iPath, iChan, -1) = Math.Round(10 * Math.Log10(Math.E) * iPath * dTs * 1000 / dTrms, 2).ToString
                    APIInterface.PathParameter("PathDelayValue", iPath, iChan, -1) = Math.Round(iPath * dTs, 3).ToString
                ElseIf APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "True" Then
                    APIInterface.PathParameter("PathEnabled", iPath, iChan, -1) = "False"
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The number after sKey on the description line that starts with it (units and "~" dropped);
    ''' 0 when no line does.
    ''' </summary>
    Private Shared Function DescriptionValue(ByVal sDesc As String, ByVal sKey As String) As Double
        For Each sLine As String In sDesc.Split(New String() {vbCrLf}, StringSplitOptions.None)
            If sLine.StartsWith(sKey) Then Return Val(sLine.Substring(sKey.Length).Replace("~", "").Trim)
        Next
        Return 0
    End Function

    Private Sub ChReset(ByVal ChNum As Integer)

        'Objective: Returns a channel to the defaults
        'Calling Params:
        '   ChNum
        'Returns/Output: m_variables (ref)

        Dim strCarrFreq As String
        Dim intUnitNum As Integer = MainMod.APIInterface.UnitNum

        With MainMod.APIInterface
            If (MainMod.TestAssistant(intUnitNum).TestAsstAssignCarrierFrq = "" OrElse MainMod.TestAssistant(intUnitNum).TestAsstAssignCarrierFrq = "Unknown") Then
                ' No assigned frequency is on record, so the channel's present carrier frequency
                ' is read before the reset below.
                strCarrFreq = .ChannelParameter("ChanCarrierFreq", ChNum, -1)
            Else
                strCarrFreq = MainMod.TestAssistant(intUnitNum).TestAsstAssignCarrierFrq
            End If
            ' The reset may replace the carrier frequency, so the value kept above is written back
            ' after it; these two writes must stay in this order.
            .ChannelParameter("ChanResetToDefault", ChNum, -1) = "true"
            .ChannelParameter("ChanCarrierFreq", ChNum, -1) = strCarrFreq
        End With

    End Sub

End Class
