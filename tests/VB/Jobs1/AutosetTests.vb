Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class AutosetTests
        <Fact>
        Public Sub AutosetShowsItsProgressAndTheMeasuredLevels()
            Using unit As New StandIn("127.0.1.18"), program As New Program("127.0.1.18")
                program.Connect()
                ' The signal that the test bench feeds to channel 1.
                unit.Query("sim:chan1:sig -17")

                program.Post(Sub() program.Form.cmdCh1Autoset.PerformClick())
                Dim progress As frmProgress = program.WaitForForm(Of frmProgress)()
                Assert.Equal("Channel 1 Autoset Status", program.Run(Function() progress.Text))
                Program.WaitFor(Function() Not program.Run(Function() Application.OpenForms.Cast(Of Form)().Contains(progress)), 30)
                ' The window closed on its own thread: its X window is gone too.
                Assert.False(program.Run(Function() progress.IsHandleCreated))
                program.AssertNoMessage()
                Assert.Equal(-17.0, CDbl(MainMod.APIInterface.ChannelParameter("ChanSetInputLevel", 0, 0)))
                Assert.Equal("-17.00", program.Run(Function() program.Form.txtCh1SetInput.Text))
                Program.WaitFor(Function() program.Run(Function() program.Form.lblCh1MeasInput.Text).EndsWith("-17.00"), 20)
                ' Measured continuously: no trigger mark before the level.
                Assert.Equal("-17.00", program.Run(Function() program.Form.lblCh1MeasInput.Text))
                Assert.Equal("-60.00", program.Run(Function() program.Form.lblCh1MeasOutput.Text))
            End Using
        End Sub

        <Fact>
        Public Sub AbortInTheStatusWindowCancelsARunningAutoset()
            Using unit As New StandIn("127.0.1.21"), program As New Program("127.0.1.21")
                program.Connect()
                unit.Query("sim:chan1:sig -12")
                ' A measurement every half second, so that the click comes while the unit averages.
                MainMod.APIInterface.Fader.Unit(0).AsyncCmdTimeInterval = 500

                program.Post(Sub() program.Form.cmdCh1Autoset.PerformClick())
                Dim progress As frmProgress = program.WaitForForm(Of frmProgress)()
                Program.WaitFor(Function() program.Run(Function() progress.lblAutosetStatus.Text) = "Averaging", 30)
                Assert.Equal("Aborting ...", program.Run(Function()
                                                            progress.cmdCancelAutoset.PerformClick()
                                                            Return progress.lblAutosetStatus.Text
                                                        End Function))
                ' A new signal after the cancel: an autoset that went on would average it into the input level.
                unit.Query("sim:chan1:sig -15")
                Program.WaitFor(Function() program.Run(Function() progress.cmdCancelAutoset.Enabled), 30)
                Assert.Equal({"Autoset was aborted", "Exit"}, program.Run(Function() {progress.lblAutosetStatus.Text, progress.cmdCancelAutoset.Text.Replace("&", "")}))
                program.Run(Sub() progress.cmdCancelAutoset.PerformClick())
                Assert.False(program.Run(Function() Application.OpenForms.Cast(Of Form)().Contains(progress)))
                program.AssertNoMessage()
                ' The real-time display goes on, and the input level stays where the autoset stopped.
                Program.WaitFor(Function() program.Run(Function() program.Form.lblCh1MeasInput.Text).EndsWith("-15.00"), 20)
                Assert.Equal("-12.00", program.Run(Function() program.Form.txtCh1SetInput.Text))
                Assert.Equal(-12.0, CDbl(MainMod.APIInterface.ChannelParameter("ChanSetInputLevel", 0, 0)))
            End Using
        End Sub
    End Class
End Namespace
