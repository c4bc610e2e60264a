Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml
Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs2

    <Collection("UltraLicense")>
    Public Class DEETests

        ''' <summary>A state file (.ssx) of the unit's own settings with these output levels, one state each.</summary>
        Private Shared Function WriteStateFile(ByVal file As String, ByVal ParamArray outputLevels As Double()) As String
            Dim config As New MemoryStream
            CType(MainMod.APIInterface.API.Unit(0), Global.Miroria.WirelessChEmulator.SR5500).SaveConfigFile(config, "0")
            config.Position = 0
            Dim doc As New XmlDocument
            doc.Load(config)
            Dim first As XmlElement = CType(doc.GetElementsByTagName("Instrument")(0), XmlElement)
            For k As Integer = outputLevels.Length - 1 To 0 Step -1
                Dim state As XmlElement = If(k = 0, first, CType(first.CloneNode(True), XmlElement))
                state.SetAttribute("InstrumentHandle", CStr(k))
                For Each channel As XmlElement In state.GetElementsByTagName("WChEChannel")
                    channel.SetAttribute("ChanOutputLevel", CStr(outputLevels(k)))
                    ' The compiler starts from a new unit (900 MHz); another carrier would move the
                    ' fading paths' Doppler frequency, a coupled change that ends the compile.
                    channel.SetAttribute("CarrierFrequency", "900000000")
                Next
                If k > 0 Then first.ParentNode.InsertAfter(state, first)
            Next
            doc.Save(file)
            Return file
        End Function

        ''' <summary>Job 9: a state file is picked, compiled in the compile window, armed and played in a loop; the view shows the unit's state and loop numbers.</summary>
        <Fact>
        Public Sub DEEViewCompilesArmsAndLoopsAStateFile()
            Dim pc As String = IPUtilities.getListOfIPs()(0)
            Using unit As New StandIn("127.0.1.31"), program As New MainProgram(New String() {"127.0.1.31"}),
                  ftp As New FtpServer(pc, Directory.GetCurrentDirectory())
                program.Connect()
                Dim ssx As String = WriteStateFile(Path.Combine(Path.GetTempPath(), "Jobs2States.ssx"), -60, -50, -55)
                program.Click("MenuViewDEE")
                Dim dee As frmViewDEE = program.WaitForForm(Of frmViewDEE)()
                program.Press(dee.cmdBrowseU1)
                program.ChooseFile(ssx)
                MainProgram.WaitFor(Function() program.Run(Function() dee.lblTotStates.Text) = "3", 30)
                program.Press(dee.cmdPlayLoop)
                program.Press(dee.cmdArm)
                Dim compile As frmDEECompile = program.WaitForForm(Of frmDEECompile)()
                MainProgram.WaitFor(Function() program.Run(Function() compile.cmdEnterDEE.Enabled), 30)
                Assert.Contains("Compile completed with 0 error(s)", program.Run(Function() compile.rtbErrors.Text))
                program.Press(compile.cmdEnterDEE)
                MainProgram.WaitFor(Function() program.Run(Function() dee.lblStatusDisp.Text) = "Enabled", 30)
                program.Click("MenuExecutePlay")
                MainProgram.WaitFor(Function() program.Run(Function() dee.lblStateDisp.Text) = "3", 30)
                MainProgram.WaitFor(Function() program.Run(Function() dee.lblLoopNum.Text) = "2", 30)
                program.Click("MenuExecuteStop")
                program.Press(dee.cmdDisarm)
                MainProgram.WaitFor(Function() program.Run(Function() dee.lblStatusDisp.Text) = "Disabled", 30)
                File.Delete(ssx)
                File.Delete(Path.Combine(Directory.GetCurrentDirectory(), "Ins0_Unit1_default_SR5500API_NoWCEFile.smc"))
            End Using
        End Sub

        ''' <summary>Arming refused because the PC's address is not one of this machine's: the multi-instrument panel is enabled again and the unit numbered back to 0.</summary>
        <Fact>
        Public Sub DEEArmRefusedForAnAddressNotOfThisPCUndoesTheMultiInstrumentSetup()
            Using unit As New StandIn("127.0.1.97"), program As New MainProgram(New String() {"127.0.1.97"}, "DEBUG")
                program.Connect()
                Dim ssx As String = WriteStateFile(Path.Combine(Path.GetTempPath(), "Jobs2Refused.ssx"), -60, -50)
                program.Click("MenuViewDEE")
                Dim dee As frmViewDEE = program.WaitForForm(Of frmViewDEE)()
                program.Press(dee.cmdBrowseU1)
                program.ChooseFile(ssx)
                MainProgram.WaitFor(Function() program.Run(Function() dee.lblTotStates.Text) = "2", 30)
                program.Form.BeginInvoke(New Action(Sub()
                                                        MainProgram.Raise(dee.lblOf, "OnClick", EventArgs.Empty)
                                                        dee.txtbPritatroPass.Text = "MultiInstSyncAct"
                                                    End Sub))
                Assert.StartsWith("DEE for multi instance of GUI in sync mode with single unit setup", program.CloseMessage())
                program.Run(Sub()
                                dee.chkbMultiInsSync.Checked = True
                                dee.rbtSecMultiInsSync.Checked = True
                                dee.chbLastGroup.Checked = False
                                MainMod.IPOfThisMachine = "192.0.2.1"
                            End Sub)
                program.Press(dee.cmdArm)
                Dim compile As frmDEECompile = program.WaitForForm(Of frmDEECompile)()
                MainProgram.WaitFor(Function() program.Run(Function() compile.cmdEnterDEE.Enabled), 30)
                program.Press(compile.cmdEnterDEE)
                MainProgram.WaitFor(Function() unit.Query("unit:num?") = "4", 30)
                Assert.StartsWith("The IP Address that is set for this PC is not on the list", program.CloseMessage())
                MainProgram.WaitFor(Function() program.Run(Function() dee.pnlMultiInsSync.Enabled), 30)
                Assert.Equal("0", unit.Query("unit:num?"))
                File.Delete(ssx)
                File.Delete(Path.Combine(Directory.GetCurrentDirectory(), "Ins0_Unit1_default_SR5500API_NoWCEFile.smc"))
            End Using
        End Sub

    End Class

    ''' <summary>An anonymous FTP server (Debian's python3-pyftpdlib) serving a folder, as the PC serves the compiled DEE files.</summary>
    Public NotInheritable Class FtpServer
        Implements IDisposable

        Private ReadOnly m_process As Process

        Public Sub New(ByVal address As String, ByVal folder As String)
            Dim info As New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i " & address & " -p 21 -d """ & folder & """")
            info.UseShellExecute = False
            info.RedirectStandardError = True
            m_process = Process.Start(info)
            AddHandler m_process.ErrorDataReceived, Sub(s, e) Return
            m_process.BeginErrorReadLine()
            MainProgram.WaitFor(Function()
                                    Try
                                        Using New TcpClient(address, 21)
                                        End Using
                                        Return True
                                    Catch ex As SocketException
                                        Return m_process.HasExited
                                    End Try
                                End Function, 10)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not m_process.HasExited Then m_process.Kill()
            m_process.WaitForExit()
            m_process.Dispose()
        End Sub
    End Class

End Namespace
