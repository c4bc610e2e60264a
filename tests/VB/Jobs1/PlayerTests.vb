Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class PlayerTests

        Private Shared Function States(ByVal ParamArray units As StandIn()) As String
            Return String.Join(",", units.Select(Function(u) u.Query("emul:stat?")))
        End Function

        <Fact>
        Public Sub PlaysPausesAndStopsAllUnitsAndShowsAStopByTheProgram()
            Using unit1 As New StandIn("127.0.1.16"), unit2 As New StandIn("127.0.1.17"), program As New Program("127.0.1.16", "127.0.1.17")
                program.Connect()

                program.ClickAndWait("MenuExecutePlay")
                program.AssertNoMessage()
                Program.WaitFor(Function() States(unit1, unit2) = "PLAY,PLAY", 10)
                Assert.Equal("Playing", program.Run(Function() program.Form.txtPlayerStatus.Text))
                ' The box shows its text: drawn to a bitmap, it holds pixels of its text colour.
                Dim box As Label = program.Form.txtPlayerStatus
                Using drawn As New Bitmap(box.Width, box.Height)
                    program.Run(Sub() box.DrawToBitmap(drawn, New Rectangle(Point.Empty, box.Size)))
                    Assert.True(Enumerable.Range(0, drawn.Width * drawn.Height).Any(Function(i) drawn.GetPixel(i Mod drawn.Width, i \ drawn.Width).ToArgb() = box.ForeColor.ToArgb()))
                End Using
                program.ClickAndWait("MenuExecutePause")
                Program.WaitFor(Function() States(unit1, unit2) = "PAUSE,PAUSE", 10)
                Assert.Equal("Paused", program.Run(Function() program.Form.txtPlayerStatus.Text))
                program.ClickAndWait("MenuExecuteStop")
                Program.WaitFor(Function() States(unit1, unit2) = "STOP,STOP", 10)
                Assert.Equal("Stopped", program.Run(Function() program.Form.txtPlayerStatus.Text))

                ' A new carrier frequency stops the emulation (EmulationStopped).
                program.ClickAndWait("MenuExecutePlay")
                Program.WaitFor(Function() States(unit1, unit2) = "PLAY,PLAY", 10)
                program.Post(Sub() program.Form.cmdCh1Adjust.PerformClick())
                Dim carrier As frmAdjustCarrier = program.WaitForForm(Of frmAdjustCarrier)()
                program.Post(Sub()
                                 carrier.optFreq.Checked = True
                                 carrier.txtFreq.Text = "1000"
                                 carrier.cmdOK.PerformClick()
                             End Sub)
                program.AssertNoMessage()
                Program.WaitFor(Function() Not program.Run(Function() Application.OpenForms.Cast(Of Form)().Contains(carrier)), 10)
                Assert.Equal("Stopped", program.Run(Function() program.Form.txtPlayerStatus.Text))
                Assert.Equal("STOP,STOP", States(unit1, unit2))
                Assert.Equal(1000.0, CDbl(MainMod.APIInterface.ChannelParameter("ChanCarrierFreq", 0, -1)))
            End Using
        End Sub
    End Class
End Namespace
