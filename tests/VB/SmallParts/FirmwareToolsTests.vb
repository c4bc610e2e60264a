Imports System.IO

' FwBackup and FwCleanup are console programs started by the installer: they are run here as
' their users run them, under Mono, with the folder as the last argument.
Public Class FirmwareToolsTests

    Private Shared Function Run(exe As String, workDir As String, arg As String) As Integer
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """ """ & arg & """")
        psi.WorkingDirectory = workDir
        psi.UseShellExecute = False
        ' Started as the README starts them: without MONO_IOMAP, which maps the drive letter of
        ' FwBackup's fixed folder away.
        psi.EnvironmentVariables.Remove("MONO_IOMAP")
        Using p = Process.Start(psi)
            Assert.True(p.WaitForExit(60000))
            Return p.ExitCode
        End Using
    End Function

    Private Shared Function NewTempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "fwtools_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact>
    Public Sub FwCleanupDeletesTheFilesAndTheFolder()
        Dim work = NewTempDir()
        Dim target = Path.Combine(work, "Firmware")
        Directory.CreateDirectory(Path.Combine(target, "sub"))
        File.WriteAllText(Path.Combine(target, "PM5500_a.bin"), "a")
        File.WriteAllText(Path.Combine(target, "ro.txt"), "b")
        File.SetAttributes(Path.Combine(target, "ro.txt"), FileAttributes.ReadOnly)
        Assert.Equal(0, Run("FwCleanup.exe", work, target))
        Assert.False(Directory.Exists(target))
        Directory.Delete(work, True)
    End Sub

    <Fact>
    Public Sub FwBackupReplacesThePM5500FilesOfItsFirmwareFolder()
        Dim work = NewTempDir()
        Dim backup = Path.Combine(work, "bak")
        Directory.CreateDirectory(backup)
        File.WriteAllText(Path.Combine(backup, "PM5500_v1.bin"), "v1")
        Assert.Equal(0, Run("FwBackup.exe", work, backup))
        File.Delete(Path.Combine(backup, "PM5500_v1.bin"))
        File.WriteAllText(Path.Combine(backup, "PM5500_v2.bin"), "v2")
        File.WriteAllText(Path.Combine(backup, "readme.txt"), "x")
        Assert.Equal(0, Run("FwBackup.exe", work, backup))
        ' The program's fixed firmware folder is a folder of that name in the working directory on
        ' this system; the shell lists it, whatever MONO_IOMAP makes of its backslashes here.
        Dim psi As New ProcessStartInfo("sh", "-c ""ls -A C*; cat C*/PM5500_v2.bin; rm -rf C*""")
        psi.WorkingDirectory = work
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p = Process.Start(psi)
            Assert.Equal("PM5500_v2.bin" & vbLf & "v2", p.StandardOutput.ReadToEnd())
        End Using
        Directory.Delete(work, True)
    End Sub

End Class
