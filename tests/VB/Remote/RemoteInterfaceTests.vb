Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Miroria.WirelessChEmulator
Imports SR5500_Remote_Interface

Namespace Remote

    ''' <summary>
    ''' The remote interface as its Main starts it (-ip, -port), against the instrument stand-in
    ''' on 127.0.1.2, with one client on its listen port.
    ''' </summary>
    Public NotInheritable Class RemoteInterfaceFixture
        Implements IDisposable

        Public Const Port As Integer = 6112
        Public ReadOnly StandIn As New StandIn("127.0.1.2")
        Public ReadOnly Form As frmRemoteInterface
        Private ReadOnly m_main As Thread
        Private m_client As TcpClient
        Private m_stream As NetworkStream

        Public Sub New()
            m_main = New Thread(Sub() frmRemoteInterface.Main(New String() {"-ip:" & StandIn.Address, "-port:" & Port}))
            m_main.IsBackground = True
            m_main.Start()
            Connect()
            Form = Application.OpenForms.OfType(Of frmRemoteInterface)().Single()
        End Sub

        Private Sub Connect()
            For i As Integer = 0 To 299
                Try
                    m_client = New TcpClient("127.0.0.1", Port)
                    Exit For
                Catch ex As SocketException
                    Thread.Sleep(100)
                End Try
            Next
            m_stream = m_client.GetStream()
            m_stream.ReadTimeout = 20000
            ReadToPrompt()
        End Sub

        ''' <summary>Sends one command line and, once it is echoed, drops the connection with a reset, then connects again.</summary>
        Public Sub SendAndReset(ByVal command As String)
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(command & vbCr & vbLf)
            m_stream.Write(bytes, 0, bytes.Length)
            Dim echoed As Integer = 0
            Do While echoed < command.Length
                echoed += m_stream.Read(bytes, 0, bytes.Length)
            Loop
            m_client.LingerState = New LingerOption(True, 0)
            m_client.Close()
            Connect()
        End Sub

        ''' <summary>Sends one command line and gives the reply that comes after its echo ("" if none).</summary>
        Public Function Send(ByVal command As String) As String
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(command & vbCr & vbLf)
            m_stream.Write(bytes, 0, bytes.Length)
            Dim lines() As String = ReadToPrompt().Split(New String() {vbCrLf}, StringSplitOptions.None)
            Return If(lines.Length > 2, lines(1), "")
        End Function

        Private Function ReadToPrompt() As String
            Dim text As New StringBuilder
            Dim buffer(1023) As Byte
            Do Until text.ToString().EndsWith("SR5500> ")
                Dim n As Integer = m_stream.Read(buffer, 0, buffer.Length)
                If n = 0 Then Exit Do
                text.Append(Encoding.ASCII.GetString(buffer, 0, n))
            Loop
            Return text.ToString()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_client.Close()
            Form.Invoke(New MethodInvoker(AddressOf Form.Close))
            m_main.Join(30000)
            StandIn.Dispose()
        End Sub
    End Class

    Public Class RemoteInterfaceTests
        Implements IClassFixture(Of RemoteInterfaceFixture)

        Private ReadOnly m_remote As RemoteInterfaceFixture

        Public Sub New(ByVal remote As RemoteInterfaceFixture)
            m_remote = remote
        End Sub

        ''' <summary>
        ''' The stand-in has no service agreement (ASA) password: the driver reports it on connect
        ''' and stays connected, so the levels that a client sets reach the unit.
        ''' </summary>
        <Fact>
        Public Sub ChannelLevelsReachTheUnit()
            Assert.True(m_remote.Form.myInstr.Comm.IsConnected)
            Assert.False(m_remote.Form.myInstr.Identity.IsASAValid)
            m_remote.Send("CHAN1:POW -45")
            m_remote.Send("chan2:ipow -12.5")
            Assert.Equal("No error", m_remote.Send("ERR?"))
            Assert.Equal(-45.0, Double.Parse(m_remote.StandIn.Query("chan1:pow?"), Globalization.CultureInfo.InvariantCulture))
            Assert.Equal(-12.5, Double.Parse(m_remote.StandIn.Query("chan2:ipow?"), Globalization.CultureInfo.InvariantCulture))
        End Sub

        ''' <summary>BAUT starts an autoset on the unit; AST? follows it until it completes.</summary>
        <Fact>
        Public Sub AutosetRunsUntilAstReportsComplete()
            m_remote.Send("CHAN1:BAUT")
            Dim status As String = m_remote.Send("AST?")
            Dim waited As Integer = 0
            Do While status = "InProgress" AndAlso waited < 300
                Thread.Sleep(100)
                waited += 1
                status = m_remote.Send("AST?")
            Loop
            Assert.Equal("Complete", status)
            Assert.Equal("No error", m_remote.Send("ERR?"))
        End Sub

        ''' <summary>FREC loads a configuration file (instrument handle "myFader") into the unit.</summary>
        <Fact>
        Public Sub FrecLoadsTheConfigurationFile()
            Dim saved As New Miroria.WirelessChEmulator.SR5500()
            saved.AddChannel(ChanInputSourceType.Analog, ChanOutputSinkType.None, 12)
            saved.AddChannel(ChanInputSourceType.None, ChanOutputSinkType.Analog, 12)
            saved.Channel(1).ChanOutputLevel = -77
            Dim file As String = Path.Combine(Path.GetTempPath(), "Remote" & Guid.NewGuid().ToString("N") & ".xml")
            Using strm As New FileStream(file, FileMode.Create)
                saved.SaveConfigFile(strm, "myFader")
            End Using
            Try
                m_remote.Send("FREC " & file)
                Assert.Equal("No error", m_remote.Send("ERR?"))
                Assert.Equal(-77.0, m_remote.Form.myInstr.Channel(1).ChanOutputLevel)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        ''' <summary>The API Panel button opens the driver's front panel on the unit.</summary>
        <Fact>
        Public Sub ApiPanelButtonOpensTheFrontPanel()
            Dim button As Button = m_remote.Form.Controls.OfType(Of Button)().Single(Function(b) b.Name = "btnAPIPanel")
            ' A panel that an earlier test's program opened without an owner may still be listed.
            Dim before As Form() = Application.OpenForms.OfType(Of API_viewer.API_viewer_Form)().ToArray()
            m_remote.Form.Invoke(New MethodInvoker(AddressOf button.PerformClick))
            Dim panel As Form = Application.OpenForms.OfType(Of API_viewer.API_viewer_Form)().Except(before).Single()
            panel.Invoke(New MethodInvoker(AddressOf panel.Close))
        End Sub

        ''' <summary>A client that resets its connection before the reply leaves the server serving the next one.</summary>
        <Fact>
        Public Sub ServesTheNextClientAfterAConnectionReset()
            m_remote.SendAndReset("FREC " & Path.Combine(Path.GetTempPath(), "NoSuchRemoteFile.xml"))
            Assert.Equal("File name not found", m_remote.Send("ERR?"))
        End Sub

        ''' <summary>Each failing command leaves its error; ERR? gives them in order, then "No error".</summary>
        <Fact>
        Public Sub FailingCommandsLeaveTheirErrorsForErrQuery()
            m_remote.Send("CHAN1:POW -20")
            m_remote.Send("CHAN1:POW low")
            m_remote.Send("CHAN3:POW -40")
            m_remote.Send("FREC " & Path.Combine(Path.GetTempPath(), "NoSuchRemoteFile.xml"))
            Assert.Equal("Data out of range", m_remote.Send("ERR?"))
            Assert.Equal("Parameter error", m_remote.Send("ERR?"))
            Assert.Equal("Command error", m_remote.Send("ERR?"))
            Assert.Equal("File name not found", m_remote.Send("ERR?"))
            Assert.Equal("No error", m_remote.Send("ERR?"))
        End Sub
    End Class

End Namespace
