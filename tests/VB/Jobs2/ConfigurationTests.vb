Imports System.IO
Imports Microsoft.Win32
Imports SR5500
Imports SR5500.Tests.VB.Remote
Imports SR5500.Tests.VB.Jobs2.MainProgram

Namespace Jobs2

    ''' <summary>Job 11: the Configuration dialogs, against stand-ins on 127.0.1.37-127.0.1.46.</summary>
    <Collection("UltraLicense")>
    Public Class ConfigurationTests

        <Fact>
        Public Sub SystemConfigurationSetsTheUnitsTheirAddressesSyncAndCorrelation()
            Using unit1 As New StandIn("127.0.1.37"), unit2 As New StandIn("127.0.1.38"), program As New MainProgram(New String() {"127.0.1.37"})
                program.Click("MenuConfigSystem")
                Dim config As frmSystemConfig = program.WaitForForm(Of frmSystemConfig)()
                program.Run(Sub()
                                config.cmbNumOfUnits.SelectedIndex = config.cmbNumOfUnits.FindStringExact("2")
                                config.cntIPU2.IPAddress = "127.0.1.38"
                                config.cmbSyncMode.SelectedIndex = 1
                                config.rbtnPPSAll.Checked = False
                            End Sub)
                program.Press(config.cmdOK)
                WaitFor(Function() Not program.Run(Function() config.Visible), 30)
                Assert.Equal(2, MainMod.NumberOfUnits)
                Assert.Equal("127.0.1.38", MainMod.APIInterface.CommParameter("IPAddress", 1))
                Assert.False(MainMod.SyncAfterConnection)
                Assert.False(MainMod.PlayPauseStopAll)
                ' Units that run unsynchronized are uncorrelated: each unit's own correlation applies.
                Assert.Equal(APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.OTAPfo), MainMod.APIInterface.SuiteParamete("SuiteCorrType"))
                program.Connect()
                Assert.True(MainMod.APIInterface.HardwareManager.IsConnected(1))
            End Using
            Using settings As RegistryKey = MainProgram.Settings()
                Assert.Equal("2", settings.OpenSubKey("Number of Units").GetValue("Number Of Available Units"))
                Assert.Equal("127.0.1.38", settings.OpenSubKey("Unit 2 Info\Communication").GetValue("IP Address"))
            End Using
        End Sub

        ''' <summary>The correlation entered between the units' channels becomes the suite's matrix.</summary>
        <Fact>
        Public Sub CorrelationBetweenUnitsSetsTheSuitesMatrix()
            Using unit1 As New StandIn("127.0.1.45"), unit2 As New StandIn("127.0.1.46"), program As New MainProgram(New String() {"127.0.1.45", "127.0.1.46"})
                program.Click("MenuConfigCorrCoefUnits")
                Dim correlation As frmCorCoefBetweenUnits = program.WaitForForm(Of frmCorCoefBetweenUnits)()
                program.Run(Sub() correlation.txtbcCorCoefCh02Ch01.Text = "0.3")
                program.Press(correlation.btnOK)
                WaitFor(Function() Not program.Run(Function() correlation.Visible), 30)
                Assert.Equal(New Double() {0.3, 0, 0, 0, 0, 0}, APIConv.StringToSuiteCorrCoefMatrix(MainMod.APIInterface.SuiteParamete("SuiteCorrCoefMatrix")).Take(6))
            End Using
        End Sub

        ''' <summary>Each unit's tab shows that unit's frequency, which OK writes back.</summary>
        <Fact>
        Public Sub IF_RFSetupShowsEachUnitsOwnFrequency()
            Using unit1 As New StandIn("127.0.1.70"), unit2 As New StandIn("127.0.1.71"), program As New MainProgram(New String() {"127.0.1.70", "127.0.1.71"}, "DEBUG")
                Dim api As APIInterface = MainMod.APIInterface
                program.Connect()
                api.ChannelParameter("ChanCarrierFreq", 0, 0) = "1850"
                api.ChannelParameter("ChanCarrierFreq", 0, 1) = "1900"
                program.Click("MenuDebugIF_RFSetup")
                Dim ifRf As frmIF_RFSetup = program.WaitForForm(Of frmIF_RFSetup)()
                Assert.Equal({1850.0, 1900.0}, program.Run(Function() {CDbl(ifRf.txtbRFFrqCh1U1.Text), CDbl(ifRf.txtbRFFrqCh1U2.Text)}))
                program.Press(ifRf.btnCancel)
            End Using
        End Sub

        ''' <summary>
        ''' The unit's LAN settings are read and written over the serial line: a pseudo-terminal pair
        ''' made by socat stands for the cable, one end the unit's serial device, the other COM1.
        ''' </summary>
        <Fact>
        Public Sub CommunicationSettingsSetTheUnitsAddressOverSerial()
            Dim cable As String = Path.Combine(Path.GetTempPath(), "sr5500-cable-")
            ' A killed socat leaves its links, which may name another pseudo-terminal by now.
            File.Delete(cable & "unit")
            File.Delete(cable & "com1")
            Using socat As Process = Process.Start("socat", "PTY,link=" & cable & "unit,raw,echo=0,ignoreeof PTY,link=" & cable & "com1,raw,echo=0,ignoreeof")
                WaitFor(Function() File.Exists(cable & "unit") AndAlso File.Exists(cable & "com1"), 10)
                Environment.SetEnvironmentVariable("TAS_COM1", cable & "com1")
                Try
                    SetAddressOverSerial(cable & "unit")
                Finally
                    socat.Kill()
                End Try
            End Using
        End Sub

        Private Shared Sub SetAddressOverSerial(ByVal unitDevice As String)
            Using unit As New StandIn("127.0.1.39", "11111 INT " & unitDevice), program As New MainProgram(New String() {"127.0.1.39"})
                program.Click("MenuConfigCommOpts")
                Dim comm As frmCommunicationSettings = program.WaitForForm(Of frmCommunicationSettings)()
                program.Press(comm.cmdTcpIpSetting)
                Dim ipConfig As frmIPConfig = program.WaitForForm(Of frmIPConfig)()
                Assert.Equal("127.0.1.39", program.Run(Function() ipConfig.ipAddress.IPAddress))
                program.Run(Sub() ipConfig.ipAddress.IPAddress = "127.0.1.42")
                program.Press(ipConfig.cmdOK)
                Assert.Equal("The TCP/IP settings of the SR5500 have been configured successfully.", program.CloseMessage(60))
                Assert.Equal("127.0.1.42", unit.Query("comm:lan:ipad?").Replace("""", ""))
                program.Press(comm.cmdCancel)
                WaitFor(Function() Not program.Run(Function() comm.Visible), 30)
            End Using
        End Sub

        <Fact>
        Public Sub PasswordUtilitySaysTheUnitRefusedThePassword()
            Using unit As New StandIn("127.0.1.40"), program As New MainProgram(New String() {"127.0.1.40"})
                program.Connect()
                program.Click("MenuToolsPassword")
                Dim utility As frmPasswordUtility = program.WaitForForm(Of frmPasswordUtility)()
                program.Run(Sub()
                                utility.rbtEthernetConn.Checked = True
                                utility.rbnPassword.Checked = True
                                utility.txtbPassword.Text = "0123456789abcdef"
                            End Sub)
                program.Press(utility.cmdSend)
                Assert.StartsWith("You have entered an invalied ""Annual Service Agreement(ASA) Password""", program.CloseMessage())
                program.Press(utility.cmdCancel)
                WaitFor(Function() Not program.Run(Function() utility.Visible), 30)
            End Using
        End Sub

        ''' <summary>The unit dialogs of the Configuration and Debug menus write and show the unit's settings.</summary>
        <Fact>
        Public Sub UnitDialogsWriteAndShowTheUnitsSettings()
            Using unit As New StandIn("127.0.1.41"), program As New MainProgram(New String() {"127.0.1.41"}, "DEBUG")
                Dim api As APIInterface = MainMod.APIInterface
                program.Connect()

                program.Click("MenuToolsPowerMeterParams")
                Dim powerMeter As frmPowerMeterParms = program.WaitForForm(Of frmPowerMeterParms)()
                program.Run(Sub() powerMeter.txtCh1TrigThreshU1.Text = "-25")
                program.Press(powerMeter.cmdOK)
                WaitFor(Function() Not program.Run(Function() powerMeter.Visible), 30)
                Assert.Equal(-25.0, CDbl(api.ChannelParameter("ChanMeasTrigThresh", 0, 0)))

                program.Press(program.Form.cmdCh1Adjust)
                Dim carrier As frmAdjustCarrier = program.WaitForForm(Of frmAdjustCarrier)()
                program.Run(Sub()
                                carrier.optFreq.Checked = True
                                Raise(carrier.txtFreq, "OnEnter", EventArgs.Empty)
                                carrier.txtFreq.Text = "1850"
                            End Sub)
                program.Press(carrier.cmdOK)
                WaitFor(Function() Not program.Run(Function() carrier.Visible), 30)
                Assert.Equal(1850.0, CDbl(api.ChannelParameter("ChanCarrierFreq", 0, 0)))

                program.Click("MenuDebugIF_RFSetup")
                Dim ifRf As frmIF_RFSetup = program.WaitForForm(Of frmIF_RFSetup)()
                program.Run(Sub() ifRf.txtbRFFrqCh1U1.Text = "1900")
                program.Press(ifRf.btnOK)
                WaitFor(Function() Not program.Run(Function() ifRf.Visible), 30)
                Assert.Equal(1900.0, CDbl(api.ChannelParameter("ChanCarrierFreq", 0, 0)))

                program.Click("btnHardwareInfo")
                Dim options As frmInstrumentOptions = program.WaitForForm(Of frmInstrumentOptions)()
                WaitFor(Function() program.Run(Function() options.gridInstrOpts.CellText(1, 1)) = "127.0.1.41", 30)
                Assert.Equal("Not Available", program.Run(Function() options.gridInstrOpts.CellText(3, 1)))
                ' The module versions come as the unit sends them, a space after each: one " - " line each.
                Assert.EndsWith("RF-1.02 ", CStr(api.Parameter("FaderModuleVersion", 0)))
                program.Press(options.btnModuleVerU1)
                Assert.Equal("SR5500 Module-Versions-Report :" & vbCr & " - DSP-1.04" & vbCr & " - FPGA-2.11" & vbCr & " - RF-1.02" & vbCr, program.CloseMessage())
                program.Press(options.btnClose)

                program.Click("DebugMenuMultiMeasurement")
                Dim measurement As frmMultiMeasurement = program.WaitForForm(Of frmMultiMeasurement)()
                program.Press(measurement.btnManualRefresh)
                WaitFor(Function() IsNumeric(program.Run(Function() measurement.lblCh1MeasOutputU1.Text)), 30)
                program.Run(Sub() measurement.Close())
            End Using
        End Sub

    End Class

End Namespace
