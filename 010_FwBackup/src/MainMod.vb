' Refreshes firmware files in a fixed FTP root folder from a backup directory named on the command
' line, logging each step through a trace listener that writes to the event log. Main first
' empties the FTP root of matching files, or creates the folder if it is absent. It then copies
' matching files from the backup directory and sets their attributes to Normal. Any exception is
' shown in a message box and written to the trace.
Imports System.IO

Friend Module MainMod
    Const FTP_ROOT_PATH As String = "C:\Inetpub\ftproot\Miroria\SR5500\"

    Sub Main(ByVal params() As String)
        Dim aFilesToCopy() As String
        Dim sFWPath As String
        Dim i As Integer

        ' Init event log
        Dim evTrace As System.Diagnostics.EventLogTraceListener = New System.Diagnostics.EventLogTraceListener("FwBackupTraceLog") ' Initializes a EventLogTraceListener instance with the source of the trace output written to the EventLogTraceListener.


        Try

            Trace.Listeners.Add(evTrace) ' Adds the traceListener listener to the Listeners collection
            Trace.WriteLine("FwBackup was launched.")
            Dim sFirmwareBackupDir As String
            Dim oParam As String
            ' Only the last argument is kept; with no arguments the path stays Nothing,
            ' Directory.Exists returns False and the failure branch runs.
            For Each oParam In params
                sFirmwareBackupDir = oParam
            Next

            Trace.WriteLine("sFirmwareBackupDir=" & Chr(34) & sFirmwareBackupDir & Chr(34))
            If Directory.Exists(FTP_ROOT_PATH) Then
                Dim saFolders() As String
                Trace.WriteLine("About to delete Firmware Files in " & Chr(34) & FTP_ROOT_PATH & Chr(34))
                saFolders = Directory.GetFiles(FTP_ROOT_PATH)
                For i = 0 To UBound(saFolders)
                    ' InStr returns 0 when the text is absent, so any nonzero result means the
                    ' uppercased full path contains PM5500, in any letter case.
                    If 0 <> InStr(saFolders(i).ToUpper, "PM5500") Then
                        ' Clearing attributes first lets File.Delete remove read-only files, which
                        ' would otherwise throw.
                        File.SetAttributes(saFolders(i), FileAttributes.Normal)
                        File.Delete(saFolders(i))
                        Trace.WriteLine(Chr(34) & saFolders(i) & Chr(34) & " was deleted.")
                    End If
                Next
                Trace.WriteLine("Deleted Firmware Files in " & Chr(34) & FTP_ROOT_PATH & Chr(34))

            Else
                Trace.WriteLine("Creating " & Chr(34) & FTP_ROOT_PATH & Chr(34))
                Directory.CreateDirectory(FTP_ROOT_PATH)
            End If

            If Directory.Exists(sFirmwareBackupDir) Then
                Trace.WriteLine("About to copy Files from " & Chr(34) & sFirmwareBackupDir & Chr(34) & " to " & Chr(34) & FTP_ROOT_PATH & Chr(34))
                ReDim aFilesToCopy(0)
                aFilesToCopy = Directory.GetFiles(sFirmwareBackupDir)
                ' An empty backup directory ends Main here, after the old firmware files were
                ' already deleted.
                If aFilesToCopy.Length <= 0 Then
                    Trace.WriteLine("Firmware backup files were not installed during the installation.")
                    MsgBox("Unexpected error occurred during installation: Firmware files were not installed.")
                    Exit Sub
                End If

                For i = 0 To UBound(aFilesToCopy)
                    If 0 <> InStr(aFilesToCopy(i).ToUpper, "PM5500") Then
                        sFWPath = aFilesToCopy(i)
                        ' Cuts the backup directory prefix to get the relative name; with backup
                        ' "D:\Bk\" and file "D:\Bk\PM5500.bin" the target becomes FTP_ROOT_PATH &
                        ' "PM5500.bin".
                        sFWPath = aFilesToCopy(i).Substring(sFirmwareBackupDir.Length)
                        ' File.Copy without an overwrite flag throws if the target exists, which
                        ' the earlier deletion of matching files prevents.
                        File.Copy(aFilesToCopy(i), FTP_ROOT_PATH & sFWPath)
                        Trace.WriteLine("Copied " & Chr(34) & aFilesToCopy(i) & Chr(34) & " to " & Chr(34) & FTP_ROOT_PATH & sFWPath & Chr(34))
                    End If

                Next
                Trace.WriteLine("Copied Files from " & Chr(34) & sFirmwareBackupDir & Chr(34) & " to " & Chr(34) & FTP_ROOT_PATH & Chr(34))

                Dim sFolders() As String
                ReDim sFolders(0)
                Trace.WriteLine("Setting file attributes to normal in " & Chr(34) & FTP_ROOT_PATH & Chr(34))
                sFolders = Directory.GetFiles(FTP_ROOT_PATH)
                ' Copied files keep their source attributes, so this resets them to Normal in the
                ' FTP root.
                For i = 0 To UBound(sFolders)
                    If 0 <> InStr(sFolders(i).ToUpper, "PM5500") Then
                        File.SetAttributes(sFolders(i), FileAttributes.Normal)
                    End If
                Next
            Else
                Trace.WriteLine("Install failed to create backup directory " & Chr(34) & sFirmwareBackupDir & Chr(34))
                MsgBox("Install failed to create backup directory " & Chr(34) & sFirmwareBackupDir & Chr(34))
            End If
        Catch ex As System.Exception
            MsgBox("Unexpected error occurred during firmware install." + Chr(13) + Chr(10) + "See event log for more information.")
            ' The full exception text goes only to the trace, while the user sees the short
            ' message above.
            Trace.WriteLine(ex.ToString)
        End Try
    End Sub

End Module
