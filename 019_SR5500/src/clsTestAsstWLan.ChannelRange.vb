' Tests an RF channel against the allowed ranges stored for a channel entry.
Option Strict On
Imports SR5500.DsSR5500.WLanBaseMacDataTable
Imports SR5500.TestProcessor
Imports TestKitCustomControlLib.clsHardware
Imports SR5500.HardwareManager


Partial Public Class clsTestAsstWLan
    Inherits clsTestAsstBase

#Region " Form control subroutines "


    Private Function CheckChannelRange(ByVal iChannel As Integer, ByVal RFChan As Integer, ByRef ValidValue As Integer) As Boolean
        Dim alRanges As New ArrayList
        Dim j As Integer
        alRanges = RFChanRanges(iChannel)
        ' Bounds come as inclusive low/high pairs, e.g. {1,13,36,64}; RFChan 20 fits neither pair.
        For j = 0 To alRanges.Count - 1 Step 2
            If RFChan >= CInt(alRanges(j)) And RFChan <= CInt(alRanges(j + 1)) Then
                CheckChannelRange = True
                ValidValue = 0
                Return CheckChannelRange
            End If
        Next
        CheckChannelRange = False
        ' Without a match, the first low bound (1 above) is offered as ValidValue; a match gives
        ' 0.
        ValidValue = CInt(alRanges(0))
    End Function

#End Region

End Class
