Imports SR5500

''' <summary>
''' The main program's objects, built as MainMod.Main builds them: the API over the driver's suite
''' (four units, none connected) and the file manager over its hardware manager.
''' </summary>
<Collection("UltraLicense")>
Public Class APIInterfaceTests

    <Fact>
    Public Sub WritesAndReadsAChannelParameter()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        Dim objFile As New clsFile(api.HardwareManager)
        Assert.NotNull(objFile)

        api.ChannelParameter("ChanSetOutputLevel", 0, 0) = "-45"

        Assert.True(api.WasValid)
        Assert.Equal(-45.0, CDbl(api.ChannelParameter("ChanSetOutputLevel", 0, 0)))
    End Sub

End Class
