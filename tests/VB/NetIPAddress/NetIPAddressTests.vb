Imports NetIPAddress

Public Class NetIPAddressTests

    <Fact>
    Public Sub TakesAndReturnsAnAddress()
        Using ctl As New NetIPAddress.NetIPAddress()
            ctl.IPAddress = "127.0.0.2"
            Assert.Equal("127.0.0.2", ctl.IPAddress)
            ctl.IPAddress = ""
            Assert.Equal("", ctl.IPAddress)
        End Using
    End Sub

    <Fact>
    Public Sub RejectsABadAddress()
        Using ctl As New NetIPAddress.NetIPAddress()
            Assert.Throws(Of ArgumentException)(Sub() ctl.IPAddress = "300.1.2.3")
            Assert.Throws(Of ArgumentException)(Sub() ctl.IPAddress = "10.x.0.1")
        End Using
    End Sub

End Class
