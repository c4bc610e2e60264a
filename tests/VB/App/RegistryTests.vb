Imports SR5500

Namespace App

    ''' <summary>RegistrySettingsSave on closing, RegistrySettingsLoad on the next start.</summary>
    <Collection("UltraLicense")>
    Public Class RegistryTests

        <Fact>
        Public Sub TheNextStartKeepsTheNumberOfUnitsAndTheirAddresses()
            Dim addresses() As String = {"127.0.0.61", "127.0.0.62", "127.0.0.63", "127.0.0.64"}
            Using app As New MainApp()
                app.Ui(Sub()
                           MainMod.NumberOfUnits = 3
                           For unit As Integer = 0 To 3
                               MainMod.APIInterface.CommParameter("IPAddress", unit) = addresses(unit)
                           Next
                       End Sub)
                Assert.Equal(0, app.Close())
            End Using

            Using app As New MainApp()
                Assert.Equal(3, MainMod.NumberOfUnits)
                For unit As Integer = 0 To 3
                    Assert.Equal(addresses(unit), MainMod.APIInterface.CommParameter("IPAddress", unit))
                Next
                app.Ui(Sub() MainMod.NumberOfUnits = 1)
            End Using
        End Sub

    End Class

End Namespace
