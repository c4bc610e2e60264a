Imports SR5500
Imports SR5500.Tests.VB.Remote
Imports SR5500.Tests.VB.GridControlTests.GridInput

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class InterfererTests

        ''' <summary>Picks an entry of a validating list box as the user does.</summary>
        Private Shared Sub Pick(ByVal program As Program, ByVal list As ComboBox, ByVal value As String)
            program.Post(Sub()
                             list.SelectedIndex = list.Items.IndexOf(value)
                             Send(list, "OnSelectionChangeCommitted", EventArgs.Empty)
                         End Sub)
        End Sub

        <Fact>
        Public Sub ModeRatioAndBandwidthReachTheUnit()
            Using unit As New StandIn("127.0.1.15"), program As New Program("127.0.1.15")
                program.Connect()
                program.ClickAndWait("MenuViewInterference")
                Dim view As frmViewInterferer = program.WaitForForm(Of frmViewInterferer)()

                Pick(program, view.cmbInterferer, "AWGN")
                program.AssertNoMessage()
                Program.WaitFor(Function() unit.Query("chan1:int:mode?") <> "0", 10)
                program.Type(view.txtRatio, "12")
                program.AssertNoMessage()
                Program.WaitFor(Function() unit.Query("chan1:int:ctoi?") = "12", 10)
                Dim bandwidth As String = program.Run(Function() CStr(view.cmbAWGNBW.Items(view.cmbAWGNBW.Items.Count - 1)))
                Pick(program, view.cmbAWGNBW, bandwidth)
                program.AssertNoMessage()
                Assert.Equal(bandwidth, MainMod.APIInterface.InterferenceParameter("InterfAWGNBandWidth", 0, 0))
            End Using
        End Sub
    End Class
End Namespace
