Imports System.IO

' FwBackup and FwCleanup are console programs started by the installer: they are run here as
' their users run them, under Mono, with the folder as the last argument.
Public Class FirmwareToolsTests

    Private Shared Function Run(exe As String, workDir As String, arg As String) As Integer
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """ """ & arg & """")
        psi.WorkingDirectory = workDir
        psi.UseShellExecute = False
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
    Public Sub FwBackupCopiesOnlyThePM5500FilesIntoItsFirmwareFolder()
        Dim work = NewTempDir()
        Dim backup = Path.Combine(work, "bak")
        Directory.CreateDirectory(backup)
        File.WriteAllText(Path.Combine(backup, "PM5500_app.bin"), "new")
        File.WriteAllText(Path.Combine(backup, "readme.txt"), "x")
        ' The program's fixed firmware folder; on this system it is a folder of that name in
        ' the working directory. An old image there is replaced.
        Dim ftpRoot = Path.Combine(work, "C:\Inetpub\ftproot\Miroria\SR5500\")
        Directory.CreateDirectory(ftpRoot)
        File.WriteAllText(Path.Combine(ftpRoot, "PM5500_old.bin"), "old")
        Assert.Equal(0, Run("FwBackup.exe", work, backup))
        Assert.Equal(New String() {"PM5500_app.bin"}, Directory.GetFiles(ftpRoot).Select(Function(f) Path.GetFileName(f)).ToArray())
        Assert.Equal("new", File.ReadAllText(Path.Combine(ftpRoot, "PM5500_app.bin")))
        Directory.Delete(work, True)
    End Sub

End Class
