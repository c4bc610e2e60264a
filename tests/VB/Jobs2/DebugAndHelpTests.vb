Imports System.IO
Imports SR5500
Imports SR5500.Tests.VB.Remote
Imports SR5500.Tests.VB.Jobs2.MainProgram

Namespace Jobs2

    <Collection("UltraLicense")>
    Public Class DebugAndHelpTests

        ''' <summary>Job 12: with the debug password in the registry the Debug menu's windows show the unit's traffic and answer a raw command.</summary>
        <Fact>
        Public Sub DebugWindowsShowTheUnitsTraceAndCommunication()
            Using unit As New StandIn("127.0.1.43"), program As New MainProgram(New String() {"127.0.1.43"}, "DEBUG")
                Assert.True(program.Run(Function() program.Form.UltraToolbarsManager1.Tools("MenuDebug").SharedProps.Visible))
                program.Click("MenuDebugDriverTraceUnit1")
                Dim trace As frmTrace = program.WaitForForm(Of frmTrace)()
                ' The communication log is opened once connected: Mono's text box takes a minute
                ' to show the traffic of the connect's refresh, and the window would not answer.
                program.Connect()
                program.Click("MenuDebugCommLogUnit1")
                Dim commLog As frmCommMonitor = program.WaitForForm(Of frmCommMonitor)()
                program.Run(Sub()
                                commLog.txtCommand.Text = "*idn?"
                                Raise(commLog.txtCommand, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                            End Sub)
                WaitFor(Function() program.Run(Function() commLog.txtBuffer.Text).Contains("Miroria Communications,SR5500,SR5500-000043"), 30)
                Assert.NotEqual("", program.Run(Function() trace.txtBuffer.Text))

                program.Click("MenuDebugCommLogAllUnits")
                program.WaitForForm(Of frmCommMonitorAllUnits)()
                program.Click("MenuDebugDriverTraceAllUnits")
                program.WaitForForm(Of frmTraceAllUnits)()
                program.Click("MenuDebugRTTread")
                program.WaitForForm(Of frmRTTread)()
                program.Click("MenuDebugAPIFrontPanelUnit1")
                WaitFor(Function() program.Run(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso f.Text = "APIFrontPanel Unit1")), 30)

                ' The stored ASA warning choices of the unit are cleared.
                Dim mac As String = MainMod.APIInterface.Parameter("MACAddress", 0)
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Miroria Communications\ASA Warning\" & mac & "\Jobs2").SetValue("Expiration Warning", "False")
                program.Click("MenuDebugMACUnit1")
                WaitFor(Function() Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Miroria Communications\ASA Warning\" & mac) Is Nothing, 30)

                program.Click("DebugMenuDebugFlag")
                Dim flags As frmDebug = program.WaitForForm(Of frmDebug)()
                program.Run(Sub() flags.chbSyncDebug.Checked = Not MainMod.SyncDebug)
                Dim wanted As Boolean = program.Run(Function() flags.chbSyncDebug.Checked)
                program.Press(flags.btnOK)
                WaitFor(Function() Not program.Run(Function() flags.Visible), 30)
                Assert.Equal(wanted, MainMod.SyncDebug)
            End Using
        End Sub

        ''' <summary>Job 13: Help shows the about box; the firmware upgrade reads the unit's version and refuses a missing firmware file.</summary>
        <Fact>
        Public Sub HelpShowsAboutAndTheFirmwareUpgrade()
            Using unit As New StandIn("127.0.1.44"), program As New MainProgram(New String() {"127.0.1.44"})
                program.Click("MenuHelpAbout")
                Dim about As frmAbout = program.WaitForForm(Of frmAbout)()
                program.Run(Sub() about.Close())
                program.Connect()
                program.Click("MenuFileUpgrade")
                Dim upgrade As frmUpgrade = program.WaitForForm(Of frmUpgrade)()
                Assert.Contains("Unit 1: firmware 1.30.02", program.Run(Function() upgrade.Controls.OfType(Of ListBox)().Single().Items(0).ToString()))
                program.Press(program.Run(Function() upgrade.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Upgrade")))
                Assert.Contains("could not be found", program.CloseMessage())
                program.Run(Sub() upgrade.Close())
            End Using
        End Sub

        ''' <summary>Driver Trace All Units: the trace level chosen in its box is the program's trace level, and "On Top" is taken off.</summary>
        <Fact>
        Public Sub DriverTraceAllUnitsSetsTheTraceLevel()
            Using unit As New StandIn("127.0.1.65"), program As New MainProgram(New String() {"127.0.1.65"}, "DEBUG")
                program.Click("MenuDebugDriverTraceAllUnits")
                Dim trace As frmTraceAllUnits = program.WaitForForm(Of frmTraceAllUnits)()
                program.Run(Sub() Choose(trace.cboTraceLevel, "High"))
                Assert.Equal(Utilities.TraceLevels.High, Utilities.TraceLevel)
                program.Run(Sub() Choose(trace.cboTraceLevel, "Low"))
                Assert.Equal(Utilities.TraceLevels.Low, Utilities.TraceLevel)
                program.Run(Sub() Raise(trace.chkTopMost, "OnClick", EventArgs.Empty))
                Assert.False(program.Run(Function() trace.TopMost))
            End Using
        End Sub

        ''' <summary>The firmware upgrade puts the user's file in the firmware folder that FwBackup fills (in the working folder here) and points the unit at this PC.</summary>
        <Fact>
        Public Sub FirmwareUpgradePlacesTheFileAndPointsTheUnitAtThisPC()
            Dim work As String = Path.Combine(Path.GetTempPath(), "upgrade_" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(work)
            Dim before As String = Environment.CurrentDirectory
            Environment.CurrentDirectory = work
            Try
                File.WriteAllText(Path.Combine(work, "PM5500_9_99.bin"), "firmware 9.99")
                Using unit As New StandIn("127.0.1.66"), program As New MainProgram(New String() {"127.0.1.66"})
                    program.Connect()
                    program.Click("MenuFileUpgrade")
                    Dim upgrade As frmUpgrade = program.WaitForForm(Of frmUpgrade)()
                    program.Run(Sub() upgrade.Controls.OfType(Of TextBox)().Single().Text = Path.Combine(work, "PM5500_9_99.bin"))
                    program.Press(program.Run(Function() upgrade.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Upgrade")))
                    Assert.Contains("placed on this PC's FTP server", program.CloseMessage())
                    Assert.Equal(IPUtilities.getListOfIPs()(0), unit.Query("res:ftp:host?"))
                End Using
                ' The folder's name holds backslashes here, which MONO_IOMAP would map: the shell reads it.
                Dim psi As New ProcessStartInfo("sh", "-c ""cat C*/PM5500_9_99.bin""")
                psi.WorkingDirectory = work
                psi.UseShellExecute = False
                psi.RedirectStandardOutput = True
                Using p = Process.Start(psi)
                    Assert.Equal("firmware 9.99", p.StandardOutput.ReadToEnd())
                End Using
            Finally
                Environment.CurrentDirectory = before
                Process.Start("rm", "-rf """ & work & """").WaitForExit()
            End Try
        End Sub

    End Class

End Namespace
