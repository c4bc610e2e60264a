Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports SR5500
Imports SR5500.Tests.VB.Remote

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class FileTests

        ''' <summary>Types a path into the program's open or save dialog and confirms it.</summary>
        Private Shared Sub Answer(ByVal program As Program, ByVal dialog As FileDialog, ByVal path As String)
            Dim field As FieldInfo = GetType(FileDialog).GetField("form", BindingFlags.Instance Or BindingFlags.NonPublic)
            Program.WaitFor(Function() program.Run(Function() CType(field.GetValue(dialog), Form).Visible), 30)
            Dim name As ComboBox = program.Run(Function() CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), ComboBox))
            Dim open As Button = program.Run(Function() CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), Button))
            ' Mono's dialog refuses every name while the folder it remembers is gone: it is put in the
            ' file's folder first, as its Look-in list does. The click that picks the file doesn't
            ' wait: a message that it may bring would hold the call; the dialog's end is waited for.
            Dim view As Object = GetType(FileDialog).GetField("mwfFileView", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
            program.Run(Sub() view.GetType().GetMethod("ChangeDirectory", New Type() {GetType(Object), GetType(String)}).Invoke(view, New Object() {Nothing, System.IO.Path.GetDirectoryName(path)}))
            program.Post(Sub()
                             name.Text = path
                             open.PerformClick()
                         End Sub)
            Program.WaitFor(Function() Not program.Run(Function() CType(field.GetValue(dialog), Form).Visible), 30)
        End Sub

        ''' <summary>Cancels the program's open or save dialog.</summary>
        Private Shared Sub Cancel(ByVal program As Program, ByVal dialog As FileDialog)
            Dim field As FieldInfo = GetType(FileDialog).GetField("form", BindingFlags.Instance Or BindingFlags.NonPublic)
            Program.WaitFor(Function() program.Run(Function() CType(field.GetValue(dialog), Form).Visible), 30)
            program.Post(Sub() CType(field.GetValue(dialog), Form).CancelButton.PerformClick())
            Program.WaitFor(Function() Not program.Run(Function() CType(field.GetValue(dialog), Form).Visible), 30)
            program.Run(Sub() Return)
        End Sub

        Private Shared Function OutputLevel() As Double
            Return CDbl(MainMod.APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1))
        End Function

        <Fact>
        Public Sub SavedSettingsComeBackFromTheFileAndTheRecentList()
            Dim file As String = Path.Combine(Path.GetTempPath(), "Jobs1Files" & Guid.NewGuid().ToString("N") & ".wce")
            Try
                Using unit As New StandIn("127.0.1.19"), program As New Program("127.0.1.19")
                    program.Connect()
                    program.Type(program.Form.txtCh1SetOutput, "-45")
                    Program.WaitFor(Function() unit.Query("chan1:pow?") = "-45", 10)

                    program.Click("MenuFileSaveAs")
                    Answer(program, program.Form.fdlgSaveSettings, file)
                    program.AssertNoMessage()
                    Assert.True(System.IO.File.Exists(file))
                    Assert.Equal(file, program.Run(Function() program.Form.UltraToolbarsManager1.Tools("menuRecentFile1").SharedProps.Caption))

                    program.Click("MenuFileNew")
                    program.AssertNoMessage()
                    Program.WaitFor(Function() OutputLevel() <> -45, 30)
                    Program.WaitFor(Function() unit.Query("chan1:pow?") <> "-45", 10)

                    program.Click("menuRecentFile1")
                    program.AssertNoMessage()
                    Program.WaitFor(Function() OutputLevel() = -45, 30)
                    Program.WaitFor(Function() unit.Query("chan1:pow?") = "-45", 10)

                    program.Type(program.Form.txtCh1SetOutput, "-50")
                    program.ClickAndWait("MenuFileSave")
                    program.Click("MenuFileNew")
                    program.AssertNoMessage()
                    Program.WaitFor(Function() OutputLevel() <> -50, 30)
                    program.Click("MenuFileOpen")
                    Answer(program, program.Form.fdlgOpenSettings, file)
                    program.AssertNoMessage()
                    Program.WaitFor(Function() OutputLevel() = -50, 30)
                End Using
            Finally
                System.IO.File.Delete(file)
            End Try
        End Sub

        ''' <summary>Test assistant settings that follow a DEE options element in a file are read back for their own unit.</summary>
        <Fact>
        Public Sub TestkitSettingsAfterADEEOptionsElementKeepTheirUnit()
            Dim file As String = Path.Combine(Path.GetTempPath(), "Jobs1Files" & Guid.NewGuid().ToString("N") & ".wce")
            Try
                Using unit As New StandIn("127.0.1.85"), program As New Program("127.0.1.85")
                    program.Connect()
                    program.Run(Sub()
                                    MainMod.FileManager.FileName = file
                                    MainMod.FileManager.Save()
                                End Sub)
                    ' The second unit's settings name another technology and follow a DEE options element.
                    Dim xml As String = System.IO.File.ReadAllText(file)
                    Dim at As Integer = xml.IndexOf("<Technology>", xml.IndexOf("""Unit 1"""))
                    xml = xml.Substring(0, at) & "<Technology>2" & xml.Substring(xml.IndexOf("</Technology>", at))
                    System.IO.File.WriteAllText(file, xml.Replace("<SoftwareOptions InstrumentHandle=""Unit 1"">", "<SoftwareOptions InstrumentHandle=""Unit 1""><DEESoftwareOptions />"))
                    Dim technology As Integer = MainMod.TestAssistant(0).Technology
                    program.Run(Sub() MainMod.FileManager.Open(file))
                    program.AssertNoMessage()
                    Assert.Equal(technology, MainMod.TestAssistant(0).Technology)
                    Assert.NotEqual(technology, MainMod.TestAssistant(1).Technology)
                End Using
            Finally
                System.IO.File.Delete(file)
            End Try
        End Sub

        ''' <summary>A file of schema 1.3.0 numbers its channels from 1: its second channel's settings are read back for the second channel.</summary>
        <Fact>
        Public Sub ChannelsOfASchema13FileKeepTheirChannel()
            Dim file As String = Path.Combine(Path.GetTempPath(), "Jobs1Files" & Guid.NewGuid().ToString("N") & ".wce")
            Try
                Using unit As New StandIn("127.0.1.133"), program As New Program("127.0.1.133")
                    program.Connect()
                    program.Run(Sub()
                                    MainMod.FileManager.FileName = file
                                    MainMod.FileManager.Save()
                                End Sub)
                    ' Each unit's second channel becomes "2" with other interferer units, its first "1".
                    Dim xml As String = System.IO.File.ReadAllText(file).Replace("<SchemaVersion>1.20.0<", "<SchemaVersion>1.3.0<")
                    xml = Regex.Replace(xml, "FaderChannelIndex=""1""(.*?)>C/N<", "FaderChannelIndex=""2""$1>C/No<", RegexOptions.Singleline)
                    System.IO.File.WriteAllText(file, xml.Replace("FaderChannelIndex=""0""", "FaderChannelIndex=""1"""))
                    program.Run(Sub() MainMod.FileManager.Open(file))
                    program.AssertNoMessage()
                    Assert.Equal("C/N", MainMod.APIInterface.InterferenceParameter("InterfPowerUnits", 0))
                    Assert.Equal("C/No", MainMod.APIInterface.InterferenceParameter("InterfPowerUnits", 1))
                End Using
            Finally
                System.IO.File.Delete(file)
            End Try
        End Sub

        ''' <summary>Counting the states in a state file leaves the file free for others to open.</summary>
        <Fact>
        Public Sub CountingTheStatesOfAFileLeavesItFree()
            Dim file As String = Path.Combine(Path.GetTempPath(), "Jobs1Files" & Guid.NewGuid().ToString("N") & ".ssx")
            Try
                System.IO.File.WriteAllText(file, "<States><Instrument InstrumentHandle=""0"" /><Instrument InstrumentHandle=""2"" /></States>")
                Assert.Equal(3, clsFile.GetNumStatesFromSSXFile(file))
                Using stream As New FileStream(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
            Finally
                System.IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub CancelledSavesLeaveTheChangesUnsaved()
            Using unit As New StandIn("127.0.1.72"), program As New Program("127.0.1.72")
                program.Connect()
                program.Type(program.Form.txtCh1SetOutput, "-45")
                Program.WaitFor(Function() unit.Query("chan1:pow?") = "-45", 10)
                For Each key As String In New String() {"MenuFileSave", "MenuFileSaveAs"}
                    program.Click(key)
                    Cancel(program, program.Form.fdlgSaveSettings)
                    Assert.True(MainMod.APIInterface.IsDirty, key)
                Next
            End Using
        End Sub
    End Class
End Namespace
