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

        Public Sub New(ByVal address As String)
            Me.Address = address
            Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SR5500Instrument.exe")
            Dim info As New ProcessStartInfo("mono", """" & exe & """ " & address)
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

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not m_process.HasExited Then m_process.Kill()
            m_process.WaitForExit()
            m_process.Dispose()
        End Sub
    End Class

End Namespace
