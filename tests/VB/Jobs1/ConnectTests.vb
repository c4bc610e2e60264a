Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class ConnectTests
        <Fact>
        Public Sub ConnectsAndDisconnectsTwoUnits()
            Using unit1 As New StandIn("127.0.1.10"), unit2 As New StandIn("127.0.1.11"), program As New Program("127.0.1.10", "127.0.1.11")
                Assert.Equal("Status: Not Connected", program.StatusPanel(7))
                program.Click("MenuExecuteConnect")
                Dim messages As String = program.CloseMessages()
                Assert.Contains("Unit 1 : ""Annual Service Agreement(ASA) Password was not found.""", messages)
                Assert.Contains("Unit 2 : ""Annual Service Agreement(ASA) Password was not found.""", messages)
                Program.WaitFor(Function() program.StatusPanel(7) = "Status: Connected", 30)
                Assert.True(MainMod.APIInterface.HardwareManager.IsConnected(1))

                program.ClickAndWait("MenuExecuteConnect")
                Assert.Equal("Status: Not Connected", program.StatusPanel(7))
                Assert.False(MainMod.APIInterface.HardwareManager.IsConnected(0))
            End Using
        End Sub
    End Class
End Namespace
