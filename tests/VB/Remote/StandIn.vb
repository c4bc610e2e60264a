Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

Namespace Remote

    ''' <summary>The instrument stand-in (stubs/SR5500Instrument) running on one loopback address.</summary>
    Public NotInheritable Class StandIn
        Implements IDisposable

        Private ReadOnly m_process As Process
        Public ReadOnly Address As String

        ''' <param name="arguments">The stand-in's further arguments (options, reference, serial device).</param>
        Public Sub New(ByVal address As String, Optional ByVal arguments As String = "")
            Me.Address = address
            Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SR5500Instrument.exe")
            Dim info As New ProcessStartInfo("mono", """" & exe & """ " & address & " " & arguments)
            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            m_process = Process.Start(info)
            AddHandler m_process.OutputDataReceived, Sub(s, e) Return
            m_process.BeginOutputReadLine()
            For i As Integer = 0 To 99
                If m_process.HasExited Then Exit For
                Try
                    Using New TcpClient(address, 6000)
                    End Using
                    Return
                Catch ex As SocketException
                    Thread.Sleep(100)
                End Try
            Next
            Dispose()
            Throw New InvalidOperationException("The stand-in did not start on " & address)
        End Sub

        ''' <summary>Asks the unit one query on its own shell and gives its reply.</summary>
        Public Function Query(ByVal command As String) As String
            Using client As New TcpClient(Address, 6000)
                Dim stream As NetworkStream = client.GetStream()
                stream.ReadTimeout = 10000
                ReadToPrompt(stream)
                Dim bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(command & vbCrLf)
                stream.Write(bytes, 0, bytes.Length)
                Dim lines() As String = ReadToPrompt(stream).Split(New String() {vbCrLf}, StringSplitOptions.None)
                Return If(lines.Length > 2, lines(1), "")
            End Using
        End Function

        Private Shared Function ReadToPrompt(ByVal stream As NetworkStream) As String
            Dim text As New System.Text.StringBuilder
            Dim buffer(1023) As Byte
            Do Until text.ToString().EndsWith("SR5500> ")
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                If n = 0 Then Exit Do
                text.Append(System.Text.Encoding.ASCII.GetString(buffer, 0, n))
            Loop
            Return text.ToString()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not m_process.HasExited Then m_process.Kill()
            m_process.WaitForExit()
            m_process.Dispose()
        End Sub
    End Class

End Namespace
