Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs2

    <Collection("UltraLicense")>
    Public Class PlayerTests

        ''' <summary>Job 8: while the unit plays, its real-time data reaches the player's charts and the power displays; the view shows its active chart when it opens.</summary>
        <Fact>
        Public Sub PlayerViewShowsTheUnitsRealTimeData()
            Using unit As New StandIn("127.0.1.30"), program As New MainProgram(New String() {"127.0.1.30"})
                Dim hardware As clsHardwareManager = MainMod.APIInterface.HardwareManager
                program.Connect()
                ' The unit has no ASA password: Connect shows so and leaves its real-time server off;
                ' the program starts it again as a file open or the RT-thread view does.
                program.Run(Sub() hardware.RestartRTThreads(True, 0))
                program.Click("MenuViewPlayer")
                program.Click("MenuExecutePlay")
                Dim chart As SysaVo.ChartFX.Chart = CType(hardware(0).PlayerView.ChartControls(0), SysaVo.ChartFX.Chart)
                MainProgram.WaitFor(Function() program.Run(Function() program.Form.CurrentChild Is hardware(0).PlayerView AndAlso chart.Visible AndAlso
                                                              Enumerable.Range(0, 1000).Any(Function(i) chart.Value(0, i) < 1.0E+100) AndAlso
                                                              IsNumeric(program.Form.lblCh1MeasOutput.Text)), 30)
                ' Opened again from the Views panel after another view, it shows its chart again.
                program.Run(Sub() program.Form.cmdTableView.PerformClick())
                program.Run(Sub() program.Form.cmdPlayerView.PerformClick())
                Assert.True(program.Run(Function() program.Form.CurrentChild Is hardware(0).PlayerView AndAlso chart.Visible))
                program.Click("MenuExecuteStop")
            End Using
        End Sub

    End Class

End Namespace
