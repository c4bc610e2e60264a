Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class ChannelTests
        <Fact>
        Public Sub SetsLevelsAndBypassAndRefusesAnOutOfRangeLevel()
            Using unit As New StandIn("127.0.1.12"), program As New Program("127.0.1.12")
                program.Connect()

                program.Type(program.Form.txtCh1SetOutput, "-30")
                Program.WaitFor(Function() unit.Query("chan1:pow?") = "-30", 10)
                program.Type(program.Form.txtCh1SetInput, "-12")
                Program.WaitFor(Function() unit.Query("chan1:ipow?") = "-12", 10)
                Assert.Equal("-12.00", program.Run(Function() program.Form.txtCh1SetInput.Text))

                program.Type(program.Form.txtCh1SetOutput, "99")
                Assert.Contains("Value 99 is not in range", program.CloseMessage())
                Assert.Equal("-30", unit.Query("chan1:pow?"))

                program.Run(Sub() program.Form.cmdCh1Bypass.PerformClick())
                Assert.Equal("True", MainMod.APIInterface.ChannelParameter("ChanBypassed", 0, 0))
                program.Run(Sub() program.Form.cmdCh1Bypass.PerformClick())

                program.ClickAndWait("MenuViewInstrumentMode")
                Dim view As frmViewSystemMode = program.WaitForForm(Of frmViewSystemMode)()
                program.Run(Sub() view.rbnChPra1.Checked = True)
                program.Type(view.txtbChPra1_1, "-40")
                Program.WaitFor(Function() unit.Query("chan1:pow?") = "-40", 10)
                program.Type(view.txtbChPra1_1, "10")
                Assert.Contains("range", program.CloseMessage())
                Assert.Equal("-40", unit.Query("chan1:pow?"))
            End Using
        End Sub

        ''' <summary>The channel mode and crest factor set in the system configuration reach the unit.</summary>
        <Fact>
        Public Sub SystemConfigurationSetsTheChannelModeAndTheCrestFactor()
            Using unit As New StandIn("127.0.1.20"), program As New Program("127.0.1.20")
                program.Connect()
                Assert.Equal("12", unit.Query("chan2:npat?"))

                program.Click("MenuConfigSystem")
                Dim config As frmSystemConfig = program.WaitForForm(Of frmSystemConfig)()
                program.Run(Sub()
                                config.cmbChanConfigU1.SelectedIndex = config.cmbChanConfigU1.FindStringExact("Single")
                                config.txtbcCh1CrestFacU1.Text = "18"
                            End Sub)
                program.Post(Sub() config.cmdOK.PerformClick())
                Assert.Contains("The Channel Configuration was changed", program.Answer("OK"))
                Program.WaitFor(Function() Not program.Run(Function() config.Visible), 30)
                Assert.Equal("Single", MainMod.APIInterface.Parameter("FaderChanConfig", 0))
                Program.WaitFor(Function() unit.Query("chan1:cres?") = "18", 10)
                ' The unit has forgotten its second channel: the query has no reply.
                Assert.False(IsNumeric(unit.Query("chan2:npat?")))
            End Using
        End Sub

        ''' <summary>After a change to single channel mode the views close without touching the channel 2 that is gone.</summary>
        <Fact>
        Public Sub ViewsSwitchInSingleChannelMode()
            Using unit As New StandIn("127.0.1.60"), program As New Program("127.0.1.60")
                program.Connect()
                program.ClickAndWait("MenuViewInstrumentMode")
                program.Click("MenuConfigSystem")
                Dim config As frmSystemConfig = program.WaitForForm(Of frmSystemConfig)()
                program.Run(Sub() config.cmbChanConfigU1.SelectedIndex = config.cmbChanConfigU1.FindStringExact("Single"))
                program.Post(Sub() config.cmdOK.PerformClick())
                program.Answer("OK")
                program.AssertNoMessage()

                For Each view As String In New String() {"MenuViewTable", "MenuViewInstrumentMode"}
                    program.ClickAndWait(view)
                    program.AssertNoMessage()
                    Assert.Equal(view, program.Run(Function() program.Form.sCurrenView()))
                    Assert.True(program.Run(Function() program.Form.CurrentChild.Visible))
                Next
            End Using
        End Sub
    End Class
End Namespace
