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
