' Deletes the firmware backup directory named by the last command-line argument, writing progress
' to the Windows event log through a trace listener. Each top-level file is made writable and
' deleted, then the directory is removed recursively. Any exception stops the cleanup, shows a
' message box and logs the exception text.
Option Explicit On

Module MainMod

  Private Const FIRMWARE_BACKUP_DIR As String = "C:\Program Files\Example Instruments\SR5500 TestKit\Firmware\"

  <STAThread()> _
  Public Sub Main(ByVal sParam() As String)

    Dim iCounter As Integer
    Dim iFileCounter As Integer
    Dim sFiles() As String
    Dim sFirmwareBackupDir As String
    Dim evtLog As New System.Diagnostics.EventLogTraceListener("FwCleanupTraceLog")
    Try
      ' Set trace log for this application so we can monitor progress of creating runtime file set
      System.Diagnostics.Trace.Listeners.Add(evtLog)
      System.Diagnostics.Trace.WriteLine("FwCleanup was launched.")
      ' Only the last argument is kept. With no arguments the path stays Nothing, Directory.Exists
      ' returns False, and the "does not exist" branch runs.
      For iCounter = 0 To sParam.Length - 1
        sFirmwareBackupDir = sParam(iCounter)
      Next
      System.Diagnostics.Trace.WriteLine("sFirmwareBackupDir=" & Chr(34) & sFirmwareBackupDir & Chr(34))
      If IO.Directory.Exists(sFirmwareBackupDir) Then
        System.Diagnostics.Trace.WriteLine("About to delete firmware files in " & Chr(34) & sFirmwareBackupDir & Chr(34))
        sFiles = IO.Directory.GetFiles(sFirmwareBackupDir)
        ' An empty directory gives UBound of -1, so this loop runs zero times.
        For iFileCounter = 0 To UBound(sFiles)
          ' Clearing read-only attributes first keeps File.Delete from throwing on read-only
          ' files.
          IO.File.SetAttributes(sFiles(iFileCounter), IO.FileAttributes.Normal)
          IO.File.Delete(sFiles(iFileCounter))
          System.Diagnostics.Trace.WriteLine(Chr(34) & sFiles(iFileCounter) & Chr(34) & " was deleted.")
        Next
        ' Recursive deletion also removes subdirectories, which GetFiles did not list.
        IO.Directory.Delete(sFirmwareBackupDir, True)
        System.Diagnostics.Trace.WriteLine(Chr(34) & sFirmwareBackupDir & Chr(34) & " directory was deleted.")
      Else
        System.Diagnostics.Trace.WriteLine(Chr(34) & sFirmwareBackupDir & Chr(34) & " does not exist.")
      End If
    Catch ex As Exception
      MsgBox("Unexpected error occurred during firmware uninstall." & vbNewLine & "See event log for more information.")
      System.Diagnostics.Trace.WriteLine(ex.ToString)
    End Try

  End Sub
End Module
