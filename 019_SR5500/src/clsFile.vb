' Saves the emulator's multi-unit setup to XML configuration files, loads it back, and keeps a
' list of recent files. Saving builds a MiroriaSystemSchema dataset from the TestAssistant and
' APIInterface settings of each unit and passes it to the Fader, which writes it with the hardware
' configuration. Opening stops the real-time threads and has the Fader load the suite file under a
' lock. It then reads the testkit-only elements back into TestAssistant with an XmlTextReader and
' restarts the threads in a Finally block. A successful SaveAs or Open moves the file name to the
' end of the recent list, raises RefreshRecentFileList and clears IsDirty. While Open runs, a
' progress form on its own thread is fed through the shared ProgressbarVal and ProgressbarLabel
' values.
Option Strict On
Option Explicit On 
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports Miroria.WirelessChEmulator
Imports Miroria.WirelessChEmulator.Errors

''' <summary>
''' Save, SaveAs, Open and OpenTestkitOnlyData share the current file name. OpenTestkitOnlyData
''' takes no file name and reads whatever m_sCurrFileName holds, so Open must set that name before
''' calling it.
''' </summary>
Public Class clsFile
    ''' <summary>
    ''' An auto-property initializer runs once, when the object is constructed, so later changes to
    ''' MainMod.APIInterface are not seen through this property.
    ''' </summary>
    Private ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

    ''' <summary>
    ''' Raised only after a successful SaveAs or Open, once m_lstFiles has been rebuilt, so handlers
    ''' can read RecentFileList again.
    ''' </summary>
    Public Event RefreshRecentFileList()

    ''' <summary>
    ''' Empty until SaveAs or Open (or the FileName setter) assigns it. Save writes to this name as
    ''' it stands.
    ''' </summary>
    Private m_sCurrFileName As String = ""
    ''' <summary>
    ''' Oldest entry first, newest last. UpdateRecentFileList keeps it at MAX_RECENT_FILES entries
    ''' or fewer and never holds the current name twice.
    ''' </summary>
    Private m_lstFiles As New ArrayList
    ''' <summary>
    ''' Scratch list that only UpdateRecentFileList fills and reads. It holds the old entries minus
    ''' the current name.
    ''' </summary>
    Private m_lstSwapFiles As New ArrayList
    ''' <summary>
    ''' While True, SaveAs opens its dialog in DEBUG_MODE_FILE_PATH. The shown code never changes
    ''' this value.
    ''' </summary>
    Private m_bDebugMode As Boolean = True
    Private m_HardwareManager As clsHardwareManager

    Private Const DEBUG_MODE_FILE_PATH As String = "C:\Develop\Taskit\SR5500\Files"
    ''' <summary>
    ''' Caps the recent list: eight older names plus the current one.
    ''' </summary>
    Private Const MAX_RECENT_FILES As Integer = 9
    ''' <summary>
    ''' The suite save loop and the per-unit carrier-frequency arrays in OpenTestkitOnlyData are
    ''' sized by this constant, not by SR5500.NumberOfUnits.
    ''' </summary>
    Private Const NUM_UNIT As Integer = 4           ' Number of maximum Instrument unit

    Public Sub New(ByVal objHardwareManager As clsHardwareManager)
        m_HardwareManager = objHardwareManager
    End Sub

    ''' <summary>
    ''' Returns the stored ArrayList itself, not a copy, so a caller that edits it edits the recent
    ''' list.
    ''' </summary>
    Public ReadOnly Property RecentFileList() As ArrayList
        Get
            Return m_lstFiles
        End Get
    End Property

    ''' <summary>
    ''' Writes the whole suite to the current name with no dialog. It does no validation, leaves the
    ''' recent list alone and does not touch IsDirty.
    ''' </summary>
    Public Sub Save()
        NewSaveXmlData(m_sCurrFileName)
    End Sub

    ''' <summary>
    ''' Configures and shows the dialog, writes the suite file, validates what was written, then
    ''' updates the recent list and clears the dirty flag. Nothing after the dialog runs if the user
    ''' cancels.
    ''' </summary>
    Public Sub SaveAs(ByVal objFileSaveDialog As SaveFileDialog)
        objFileSaveDialog.CheckPathExists = True
        objFileSaveDialog.DefaultExt = "wce"
        objFileSaveDialog.ValidateNames = True
        objFileSaveDialog.Title = "SR5500 Teskit: Save As"
        objFileSaveDialog.OverwritePrompt = True

        ' The dialog starts in the fixed path while debug mode is on, and otherwise in a path
        ' built from the executable path.
        If m_bDebugMode Then
            objFileSaveDialog.InitialDirectory = DEBUG_MODE_FILE_PATH
        Else
            objFileSaveDialog.InitialDirectory = Application.ExecutablePath & "\Files"
        End If

        objFileSaveDialog.FileName = m_sCurrFileName
        ' When no file has been opened or saved yet, the dialog suggests "CurrentSetup".
        If m_sCurrFileName.Length = 0 Then objFileSaveDialog.FileName = "CurrentSetup"
        ' A cancel returns here with the current name, the file and IsDirty all unchanged. Any
        ' other dialog result goes on to save.
        If objFileSaveDialog.ShowDialog = DialogResult.Cancel Then Exit Sub
        m_sCurrFileName = objFileSaveDialog.FileName
        ' The dialog is disposed only on the accepted path. After a cancel it is left to the
        ' caller.
        objFileSaveDialog.Dispose()

        ' The file must exist before the next step can validate it, so writing comes first.
        NewSaveXmlData(m_sCurrFileName)

        ' Validation reads back the file just written. Errors are only shown: the file stays on
        ' disk and the method goes on to update the recent list and clear IsDirty.
        Try
            Miroria.WirelessChEmulator.SR5500.ValidateConfigFile(m_sCurrFileName)
        Catch ex As ConfigFileException
            Utilities.MiroriaErrorMessage(-1, "A Configuration File error was detected in the saved file: " & ex.Message, True, ex.ToString)
        Catch ex As Exception
            Utilities.MiroriaErrorMessage(-1, "An Error occurred in the saved file: " & ex.Message, True, ex.ToString)
        End Try

        ' The saved name moves to the end of the recent list before listeners are told to refresh.
        UpdateRecentFileList()
        RaiseEvent RefreshRecentFileList()
        ' Cleared even when validation reported an error, because the file was still written.
        APIInterface.IsDirty = False
    End Sub

    ' Save the current setting to the XML file
    Private Sub NewSaveXmlData(ByVal saveStream As Stream, ByVal iUnitNum As Integer)

        ' Single-unit variant. It builds a schema that holds only unit iUnitNum and writes it to
        ' saveStream through that unit's own SR5500 SaveConfigFile, not through the suite save.
        Dim sMiroriaHWVersion As String
        Dim dChanBitRate As Double
        Dim sChanBitRateUnits As String
        Dim sChanBitRateString As String

        Dim MiroriaSystemXMLFile As MiroriaSystemSchema
        MiroriaSystemXMLFile = New MiroriaSystemSchema
        ' UnKnown and ChannelSimulator both map to "Mobile", and BaseStationEmul maps to
        ' "BaseStation". Any other value leaves the string Nothing. OpenTestkitOnlyData's UDT case
        ' turns "Mobile" back into ChannelSimulator.
        Select Case TestAssistant(iUnitNum).UserEquip
            Case clsTestAsstBase.EquipmentTypes.UnKnown
                sMiroriaHWVersion = "Mobile"
            Case clsTestAsstBase.EquipmentTypes.ChannelSimulator
                sMiroriaHWVersion = "Mobile"
            Case clsTestAsstBase.EquipmentTypes.BaseStationEmul
                sMiroriaHWVersion = "BaseStation"
        End Select

        ' The tables start empty, so the index-0 rows used below are exactly the rows added just
        ' after this call.
        MiroriaSystemXMLFile.Clear()

        ' "1.20.0" is the schema version written to the file. On load, it makes
        ' OpenTestkitOnlyData use the newer technology codes and 0-based channel numbers.
        MiroriaSystemXMLFile.MiroriaSystem.AddMiroriaSystemRow("1.20.0")
        ' The label "Unit n" is what OpenTestkitOnlyData parses to find the unit: it takes the
        ' single digit after "Unit ".
        MiroriaSystemXMLFile.SoftwareOptions.AddSoftwareOptionsRow("Unit " & iUnitNum.ToString, MiroriaSystemXMLFile.MiroriaSystem(0))

        MiroriaSystemXMLFile.Testkit5500SoftwareOptions.AddTestkit5500SoftwareOptionsRow(TestAssistant(iUnitNum).Technology.ToString, sMiroriaHWVersion, MiroriaSystemXMLFile.SoftwareOptions(0))

        'Channel 1
        sChanBitRateString = APIInterface.InterferenceParameter("InterfBitRate", 0, iUnitNum)
        ' A missing or non-numeric bit rate falls back to 9.6 so the channel row can still be
        ' written.
        If IsNumeric(sChanBitRateString) = False Then
            dChanBitRate = 9.6
        Else
            dChanBitRate = CDbl(sChanBitRateString)
        End If

        sChanBitRateUnits = APIInterface.InterferenceParameter("InterfPowerUnits", 0, iUnitNum)

        ' Channel rows are numbered 0 and 1 and hang under the unit's Testkit5500SoftwareOptions
        ' row. The band class goes through CInt here, but the suite version below passes it
        ' without conversion.
        MiroriaSystemXMLFile.TestKit5500Channel.AddTestKit5500ChannelRow(0, CInt(TestAssistant(iUnitNum).BandClass(0)), TestAssistant(iUnitNum).ChanNumber(0), dChanBitRate, sChanBitRateUnits, MiroriaSystemXMLFile.Testkit5500SoftwareOptions(0))

        ' In SingleChannel mode the channel 2 values are not read, so the second row repeats
        ' channel 1's bit rate and units. For example, a channel 1 rate of "19.2" with a single
        ' channel gives 19.2 in both rows.
        If m_HardwareManager.ChannelConfig(iUnitNum) <> clsHardwareManager.ChannelConfigModes.SingleChannel Then
            'Channel 2
            sChanBitRateString = APIInterface.InterferenceParameter("InterfBitRate", 1, iUnitNum)
            If IsNumeric(sChanBitRateString) = False Then
                dChanBitRate = 9.6
            Else
                dChanBitRate = CDbl(sChanBitRateString)
            End If
            sChanBitRateUnits = APIInterface.InterferenceParameter("InterfPowerUnits", 1, iUnitNum)
        End If

        ' A second channel row is always written, even in single-channel mode, so every unit has
        ' rows for channels 0 and 1.
        MiroriaSystemXMLFile.TestKit5500Channel.AddTestKit5500ChannelRow(1, CInt(TestAssistant(iUnitNum).BandClass(1)), TestAssistant(iUnitNum).ChanNumber(1), dChanBitRate, sChanBitRateUnits, MiroriaSystemXMLFile.Testkit5500SoftwareOptions(0))

        Try
            ' Locking on the Fader object keeps this write from overlapping Open's load or any
            ' other code that locks the same object.
            SyncLock m_HardwareManager.Fader
                ' The test is for the exact type. A plain MemoryStream gets the overload without a
                ' file name, while any other stream type, including a subclass of MemoryStream, is
                ' saved with m_sCurrFileName as well.
                If saveStream.GetType() Is GetType(MemoryStream) Then
                    CType(m_HardwareManager.Fader.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).SaveConfigFile(saveStream, "myFader", MiroriaSystemXMLFile)
                Else
                    CType(m_HardwareManager.Fader.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).SaveConfigFile(saveStream, "myFader", MiroriaSystemXMLFile, m_sCurrFileName)
                End If
            End SyncLock
        Catch ex As Exception
            ' Errors are shown with the unit number and not rethrown, so the caller cannot tell
            ' that the save failed.
            Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString)
        End Try

    End Sub

    ' Save the current setting to the XML file
    Private Sub NewSaveXmlData(ByVal FileName As String)

        ' Suite variant used by Save and SaveAs. It builds one schema with rows for all NUM_UNIT
        ' units under a single MiroriaSystem row, and the Fader writes it to FileName with
        ' SaveSuiteConfigFile.
        Dim sMiroriaHWVersion As String
        Dim dChanBitRate As Double
        Dim sChanBitRateUnits As String
        Dim sChanBitRateString As String
        Dim iUnitNum As Integer

        Dim MiroriaSystemXMLFile As MiroriaSystemSchema
        MiroriaSystemXMLFile = New MiroriaSystemSchema()
        MiroriaSystemXMLFile.Clear()

        MiroriaSystemXMLFile.MiroriaSystem.AddMiroriaSystemRow("1.20.0")

        ' All four units are written whether or not they are active, so the file always has four
        ' SoftwareOptions sections.
        For iUnitNum = 0 To NUM_UNIT - 1

            ' sMiroriaHWVersion is declared outside the loop. An unlisted UserEquip therefore
            ' keeps the string set for the previous unit, or Nothing for unit 0.
            Select Case TestAssistant(iUnitNum).UserEquip
                Case clsTestAsstBase.EquipmentTypes.UnKnown
                    sMiroriaHWVersion = "Mobile"
                Case clsTestAsstBase.EquipmentTypes.ChannelSimulator
                    sMiroriaHWVersion = "Mobile"
                Case clsTestAsstBase.EquipmentTypes.BaseStationEmul
                    sMiroriaHWVersion = "BaseStation"
            End Select

            ' One SoftwareOptions row is added per unit, labelled "Unit 0" to "Unit 3".
            MiroriaSystemXMLFile.SoftwareOptions.AddSoftwareOptionsRow("Unit " & iUnitNum.ToString, MiroriaSystemXMLFile.MiroriaSystem(0))

            ' Indexing with Count - 1 picks the row just added, so each unit's options and channel
            ' rows nest under that unit's own parent row and not under the first one.
            MiroriaSystemXMLFile.Testkit5500SoftwareOptions.AddTestkit5500SoftwareOptionsRow(TestAssistant(iUnitNum).Technology.ToString, sMiroriaHWVersion, MiroriaSystemXMLFile.SoftwareOptions(MiroriaSystemXMLFile.SoftwareOptions.Count - 1))

            'Channel 1
            sChanBitRateString = APIInterface.InterferenceParameter("InterfBitRate", 0, iUnitNum)
            If IsNumeric(sChanBitRateString) = False Then
                ' As in the single-unit variant, a missing or non-numeric bit rate falls back to
                ' 9.6.
                dChanBitRate = CDbl(Format(9.6, "0.0"))
            Else
                dChanBitRate = CDbl(sChanBitRateString)
            End If

            sChanBitRateUnits = APIInterface.InterferenceParameter("InterfPowerUnits", 0, iUnitNum)

            MiroriaSystemXMLFile.TestKit5500Channel.AddTestKit5500ChannelRow(0, TestAssistant(iUnitNum).BandClass(0), TestAssistant(iUnitNum).ChanNumber(0), dChanBitRate, sChanBitRateUnits, MiroriaSystemXMLFile.Testkit5500SoftwareOptions(MiroriaSystemXMLFile.Testkit5500SoftwareOptions.Count - 1))

            ' Same single-channel rule as above: without a second channel, row 1 repeats channel
            ' 1's rate and units.
            If m_HardwareManager.ChannelConfig(iUnitNum) <> clsHardwareManager.ChannelConfigModes.SingleChannel Then
                'Channel 2
                sChanBitRateString = APIInterface.InterferenceParameter("InterfBitRate", 1, iUnitNum)
                If IsNumeric(sChanBitRateString) = False Then
                    dChanBitRate = CDbl(Format(9.6, "0.0"))
                Else
                    dChanBitRate = CDbl(sChanBitRateString)
                End If
                sChanBitRateUnits = APIInterface.InterferenceParameter("InterfPowerUnits", 1, iUnitNum)
            End If

            ' Channel 1 is always added for every unit, so each unit ends up with exactly two
            ' channel rows.
            MiroriaSystemXMLFile.TestKit5500Channel.AddTestKit5500ChannelRow(1, TestAssistant(iUnitNum).BandClass(1), TestAssistant(iUnitNum).ChanNumber(1), dChanBitRate, sChanBitRateUnits, MiroriaSystemXMLFile.Testkit5500SoftwareOptions(MiroriaSystemXMLFile.Testkit5500SoftwareOptions.Count - 1))

        Next

        Try
            ' The Fader lock is held for the whole write. Errors are shown and swallowed, so
            ' SaveAs still goes on to validate the file.
            SyncLock m_HardwareManager.Fader()
                m_HardwareManager.Fader.SaveSuiteConfigFile(FileName, "myFader", MiroriaSystemXMLFile)
            End SyncLock
        Catch ex As Exception
            Utilities.MiroriaErrorMessage(- 1, ex.Message, True, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Scans every Instrument element, takes the largest numeric InstrumentHandle attribute and
    ''' returns that value plus one. For example, handles 0, 2 and 1 give 3. The maximum starts at
    ''' 0, so a file with no numeric handles, or only negative ones, gives 1. The method is Shared
    ''' and touches no instance state.
    ''' </summary>
    Public Shared Function GetNumStatesFromSSXFile(ByVal sFileName As String) As Integer
        ' File must exist to get to this point
        Dim sSSXFile As New XmlTextReader(sFileName)
        Dim iMaxStateNum As Integer
        ' With no resolver, external DTDs or entities named in the file are not fetched.
        sSSXFile.XmlResolver = Nothing
        ' Whitespace-only nodes are skipped, so the loop only meets elements and other real nodes.
        sSSXFile.WhitespaceHandling = WhitespaceHandling.None
        Dim StateNumStr As String
        Dim StateNum As Integer

        Do While (sSSXFile.Read())
            If (sSSXFile.NodeType = XmlNodeType.Element) Then
                If StrComp(sSSXFile.Name, "Instrument") = 0 Then
                    If sSSXFile.HasAttributes Then
                        sSSXFile.ReadAttributeValue()
                        sSSXFile.MoveToAttribute("InstrumentHandle")
                        ' GetAttribute reads by name whatever the reader's position. A missing
                        ' attribute returns Nothing, which IsNumeric rejects, so that element is
                        ' ignored.
                        StateNumStr = sSSXFile.GetAttribute("InstrumentHandle")
                        If IsNumeric(StateNumStr) Then
                            StateNum = CInt(StateNumStr)
                            If StateNum > iMaxStateNum Then
                                iMaxStateNum = StateNum
                            End If
                        End If
                    End If
                End If
            End If
        Loop
        ' The reader is closed after the loop has read to the end of the document.
        sSSXFile.Close()

        Return iMaxStateNum + 1

    End Function

    ''' <summary>
    ''' Runs the progress form, stops each unit's real-time threads, has the Fader load the suite
    ''' file and calls PostFileOpen. It then reads the testkit-only data and restarts the threads.
    ''' Every caught error exits early, but the inner Finally still restarts the threads and the
    ''' outer Finally still closes the progress form.
    ''' </summary>
    Public Sub Open(Optional ByVal sFileName As String = "")

        Dim iLp As Integer
        Dim iLp2 As Integer
        Dim iLp3 As Integer

        Dim ChanStateExists As Boolean = False

        Try

            ' A new Thread object is created on each call, because a Thread can be started only
            ' once.
            m_ProgressBarThread = New System.Threading.Thread(AddressOf ProgressBar)

            ' The Join waits at most one second, giving the dialog time to appear before loading
            ' begins. ShowDialog blocks the progress thread, so that thread is normally still
            ' running when the Join returns.
            startProgressBar()
            m_ProgressBarThread.Join(1000)

            ' m_NumOfUnits was captured when this object was built, while the later loops read
            ' SR5500.NumberOfUnits at the time they run.
            For iLp = 0 To m_NumOfUnits - 1
                Utilities.Trace(iLp, True, "GUI: clsFile.Open() was entered.", Utilities.TraceLevels.Medium)
            Next

            ' An empty name loads nothing and leaves the recent list and IsDirty untouched. The
            ' outer Finally still closes the progress form.
            If sFileName = "" Then
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "GUI: clsFile.Open() exiting.  sFileName was null string.", Utilities.TraceLevels.Medium)
                Next
                Exit Sub
            End If

            Try
                ' The coupled-parameter message is turned off for units 0 to 3 while the file
                ' loads. The inner Finally turns it back on for the same four units.
                For iLp = 0 To 3
                    ConfigOptions(iLp).DisplayCoupledParameterMessage = False
                Next iLp

                'Disable the GUI operation - only in connect mode
                If m_hardwareManager.IsConnected = True Then
                    UIlock = True
                End If

                ' Each unit's real-time threads are stopped before the load and restarted in the
                ' inner Finally, even when the load throws.
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFile.Open: calling StopRTThreads.", Utilities.TraceLevels.Medium)
                    m_HardwareManager.StopRTThreads(iLp)
                    Utilities.Trace(iLp, True, "clsFile.Open: Calling Miroria.WirelessChEmulator.SR5500.LoadConfigFile()", Utilities.TraceLevels.Medium)
                Next

                Try
                    ' The same Fader lock as the save paths, so a load and a save cannot overlap.
                    SyncLock m_HardwareManager.Fader()
                        ' The bar moves to 10 before the load and to 80 in the Finally, so it
                        ' reaches 80 even when the load throws.
                        SetProgressbarParam(10, "Load The Configuration File")
                        m_hardwareManager.Fader.LoadSuiteConfigFile(sFileName, "myFader")
                    End SyncLock
                Finally
                    SetProgressbarParam(80, "Exit The Hardware Manager")
                End Try


                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFile.Open: Returned from Miroria.WirelessChEmulator.SR5500.LoadConfigFile()", Utilities.TraceLevels.Medium)
                Next

                ' PostFileOpen runs after the Fader has the new configuration and before the
                ' testkit data is read.
                m_HardwareManager.PostFileOpen()

                ' The name is stored only after the load succeeded. OpenTestkitOnlyData reads
                ' m_sCurrFileName, so this line must come before it. A failed load keeps the
                ' previous name.
                FileName = sFileName

                ' Get the data that is Testkit only
                OpenTestkitOnlyData()
            Catch ex As CommFailedException
                ' After a communication failure the instrument is disconnected. Like every catch
                ' below, this exits before the recent list and IsDirty are updated.
                Utilities.MiroriaErrorMessage(100, "Communicaton Error Occured. You will be disconnected from the instrument.", True, ex.ToString)
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFile.Open: CommFailedException: " & ex.ToString & vbCrLf & ex.Source, Utilities.TraceLevels.Medium)
                Next
                m_hardwareManager.Disconnect()
                Exit Sub
            Catch ex As ConfigFileException
                ' A configuration-file error is shown, traced for each unit and ends the open.
                Utilities.MiroriaErrorMessage(-1, "Configuration File Error Occurred.", True, ex.ToString)
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFileOpen: ConfigFileException: " & ex.ToString & vbCrLf & ex.Source, Utilities.TraceLevels.Medium)
                Next
                Exit Sub
            Catch ex As PropOutOfRangeException
                ' A parameter out of range shows the exception's own message and ends the open.
                Utilities.MiroriaErrorMessage(-1, ex.Message, True, ex.ToString)
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFileOpen: Exception: " & ex.ToString & vbCrLf & ex.Source, Utilities.TraceLevels.Medium)
                Next
                Exit Sub
            Catch ex As MiroriaException
                ' Catch clauses are tried in order, so the exception types above are handled
                ' first. Any other MiroriaException gets this fixed text, with its own message
                ' passed as a separate argument.
                Dim sMessage As String = "Can not load the suite file.  The TestKit is currently in Unsynchronized mode with one active instrument.  The file is in Synchronized mode and requires more than one active instruments in order to synchronize.  Please activate more than one instruments in the system and try loading the file again."
                Utilities.MiroriaErrorMessage(-1, sMessage, True, ex.StackTrace, ex.Message)
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFileOpen: Exception: " & ex.ToString & vbCrLf & ex.StackTrace, Utilities.TraceLevels.Medium)
                Next
                Exit Sub
            Catch ex As Exception
                ' The message is chosen by searching the exception's text for "does not exist";
                ' every other error gets the general text.
                If ex.ToString.IndexOf("does not exist") = -1 Then
                    Utilities.MiroriaErrorMessage(-1, "An unexpected error occurred while opening the file.", True, ex.ToString)
                Else
                    Utilities.MiroriaErrorMessage(-1, "The file name or path does not exit.", True, ex.ToString)
                End If
                For iLp = 0 To SR5500.NumberOfUnits - 1
                    Utilities.Trace(iLp, True, "clsFileOpen: Exception: " & ex.ToString & vbCrLf & ex.Source, Utilities.TraceLevels.Medium)
                Next
                Exit Sub
            Finally

                ' Runs after success and after every catch's Exit Sub, so the real-time threads
                ' are always restarted once the load was attempted.
                For iLp3 = 0 To SR5500.NumberOfUnits - 1
                    m_hardwareManager.RestartRTThreads(True, iLp3)
                Next iLp3

                For iLp2 = 0 To 3
                    ConfigOptions(iLp2).DisplayCoupledParameterMessage = True
                Next iLp2
                'Reenable the GUI operation
                If IsMainFormOpen = True Then
                    UILock = False
                End If

            End Try

            ' Reached only when the load and OpenTestkitOnlyData did not throw. The opened name
            ' moves to the end of the recent list before listeners refresh.
            UpdateRecentFileList()
            RaiseEvent RefreshRecentFileList()

            ' A freshly loaded file matches what is on disk, so nothing is marked as changed.
            APIInterface.IsDirty = False

            If IsMainFormOpen Then
                MainForm.Activate()
            End If

        Finally
            ' Covers every path, including the early exit on an empty name, so the progress thread
            ' is never left waiting.
            finishProgressBar()
        End Try

    End Sub

    ''' <summary>
    ''' Copies unit iCopyFromUnit's configuration into destInstr through an in-memory stream: save,
    ''' validate, then load. Each stage shows a message box and stops on error, so destInstr is
    ''' loaded only when the first two stages succeed.
    ''' </summary>
    Friend Sub CloneFader_NoOverhead(ByRef destInstr As Instrument, ByVal iCopyFromUnit As Integer)

        Dim memStream As New IO.MemoryStream()

        Try
            CType(m_HardwareManager.Fader.Unit(iCopyFromUnit), Miroria.WirelessChEmulator.SR5500).SaveConfigFile(memStream, "myFader")
        Catch ex As Exception
            MsgBox("An error occurred while saving unit configuration to a memory stream." & vbCrLf & vbCrLf & ex.Message)
            Exit Sub
        End Try
        ' The save left the position at the end of the stream. Validation must start reading from
        ' the first byte.
        memStream.Position = 0

        Try
            Miroria.WirelessChEmulator.SR5500.ValidateConfigFile(memStream)
        Catch ex As Exception
            MsgBox("An error occurred while validating unit content of the memory stream." & vbCrLf & vbCrLf & ex.Message)
            Exit Sub
        End Try
        ' Validation read to the end as well, so the stream is rewound again before loading.
        memStream.Position = 0

        Try
            Miroria.WirelessChEmulator.SR5500.LoadConfigFile(destInstr, memStream, "myFader")
        Catch ex As Exception
            MsgBox("An error occurred while loading unit configuration from the memory stream." & vbCrLf & vbCrLf & ex.Message)
        Finally
        End Try
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' Setting the name loads nothing. It only changes which file Save writes to and which file
    ''' OpenTestkitOnlyData reads.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return m_sCurrFileName
        End Get
        Set(ByVal Value As String)
            m_sCurrFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the recent-list cap so callers can size their own lists.
    ''' </summary>
    Public ReadOnly Property MaxRecentFiles() As Integer
        Get
            Return MAX_RECENT_FILES
        End Get
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Works in four stages. It forces the multi-unit setup to the lower band, records each unit's
    ''' carrier frequencies, reads the testkit elements of m_sCurrFileName into TestAssistant, then
    ''' restores changed frequencies and the band. It returns False only when the XML read throws.
    ''' An unparsable unit label returns True early and skips the restore stage.
    ''' </summary>
    Private Function OpenTestkitOnlyData() As Boolean

        Dim iUnitNum As Integer
        Dim iChanNum As Integer
        Dim iNumUnits As Integer
        Dim iState As Integer
        Dim sChanCat As String
        ' Indexed by unit 0 to 3, matching NUM_UNIT. They hold the frequencies taken before
        ' parsing, for comparison afterwards.
        Dim dFreqCh1(NUM_UNIT - 1), dFreqCh2(NUM_UNIT - 1) As Double

        Dim bRetVal As Boolean = True

        ' This is the last unit index, not a count: two units give 1, and a single unit gives 0,
        ' which skips the band check below.
        iNumUnits = SR5500.NumberOfUnits - 1

        Dim myReader As XmlTextReader
        Dim bTestKit As Boolean
        Dim bTestKitCorrectFader As Boolean = False
        Dim iFaderNum As Integer
        Dim sTempValue As String
        Dim sTechnology As String
        Dim sSchemeVersion As String
        Dim sFaderName As String

        'check if the ini file's theother RFFreqBand,"UpperBand" selcted or not
        Dim m_chkUpper As Integer
        ' Only with more than one unit: each unit found in Upper or Mid mode gets the message and
        ' is set to Low. The message text says "upper band" in both cases.
        If iNumUnits > 0 Then
            For m_chkUpper = 0 To iNumUnits
                If APIInterface.Parameter("FaderRFFreqMode", m_chkUpper) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Upper) Then
                    Utilities.MiroriaErrorMessage(-1, "One of the units is in upper band." & vbCrLf & "Upper band is not supported for the Multi-Unit setup." & vbCrLf & "All the units will switch to lower band.", True, "")
                    For iState = 0 To iNumUnits
                        APIInterface.Parameter("FaderRFFreqMode", m_chkUpper) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Low)
                    Next
                ElseIf APIInterface.Parameter("FaderRFFreqMode", m_chkUpper) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Mid) Then
                    Utilities.MiroriaErrorMessage(-1, "One of the units is in upper band." & vbCrLf & "Upper band is not supported for the Multi-Unit setup." & vbCrLf & "All the units will switch to lower band.", True, "")
                    For iState = 0 To iNumUnits
                        APIInterface.Parameter("FaderRFFreqMode", m_chkUpper) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Low)
                    Next
                End If
            Next
        End If

        Dim m_tempRFFreqMode As RFFrequencyModeType
        ' The hardware band is recorded before parsing. The final loop compares against it to see
        ' whether the band changed meanwhile.
        m_tempRFFreqMode = m_hardwareManager.RFFreqMode

        ' Runs for all four units. It copies the API band into TestAssistant, because the
        ' Technology case later decodes codes by that band.
        For iFaderNum = 0 To NUM_UNIT - 1
            ' Get Frequency
            If APIInterface.Parameter("FaderRFFreqMode", iFaderNum) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Low) Then
                TestAssistant(iFaderNum).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
            ElseIf APIInterface.Parameter("FaderRFFreqMode", iFaderNum) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Mid) Then
                TestAssistant(iFaderNum).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand
            ElseIf APIInterface.Parameter("FaderRFFreqMode", iFaderNum) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Upper) Then
                TestAssistant(iFaderNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand
            Else
                MessageBox.Show("This frequency band is not defined")
            End If

            Try
                ' If the conversion fails, the error is shown and the recorded frequency stays 0.
                dFreqCh1(iFaderNum) = CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", 0, iFaderNum))
                TestAssistant(iFaderNum).CarrierFreq(0) = dFreqCh1(iFaderNum)
            Catch ex As Exception
                Utilities.MiroriaErrorMessage(iFaderNum, "clsFile.OpenTestkitOnlyData: error converting carrier frequency on channel 1 to type double." & vbCrLf & ex.ToString)
            End Try

            'Gets the 2nd channel's carrier frequency
            If APIInterface.Parameter("FaderChanConfig", iFaderNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) _
            Or APIInterface.Parameter("FaderChanConfig", iFaderNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
            Or APIInterface.Parameter("FaderChanConfig", iFaderNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                Try
                    dFreqCh2(iFaderNum) = CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", 1, iFaderNum))
                    TestAssistant(iFaderNum).CarrierFreq(1) = dFreqCh2(iFaderNum)
                Catch ex As Exception
                    Utilities.MiroriaErrorMessage(iFaderNum, "clsFile.OpenTestkitOnlyData: error converting carrier frequency on channel 2 to type double.")
                End Try
            Else
                ' In any other channel configuration the second slot copies channel 1's frequency,
                ' so both entries hold the same value.
                Try
                    dFreqCh2(iFaderNum) = CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", 0, iFaderNum))
                    TestAssistant(iFaderNum).CarrierFreq(1) = dFreqCh2(iFaderNum)
                Catch ex As Exception
                    Utilities.MiroriaErrorMessage(iFaderNum, "clsFile.OpenTestkitOnlyData: error converting carrier frequency on channel 2 to type double.")
                End Try
            End If
            ' end frequency
        Next

        '----------------------------------------------------------------------------
        ' Open XML File
        '----------------------------------------------------------------------------

        myReader = New XmlTextReader(m_sCurrFileName)
        ' As in GetNumStatesFromSSXFile, external resources are not fetched and whitespace nodes
        ' are skipped.
        myReader.XmlResolver = Nothing
        myReader.WhitespaceHandling = WhitespaceHandling.None
        bTestKit = False


        Try

            iUnitNum = 0
            iChanNum = 0
            bTestKitCorrectFader = False

            ' The first Read is made before the loop, and the loop's own Read moves past it, so
            ' the first node of the document is never examined.
            myReader.Read()
            Do While (myReader.Read())
                Select Case myReader.NodeType
                    Case XmlNodeType.Element
                        Select Case myReader.Name
                            Case "MiroriaSystem"
                                If myReader.IsEmptyElement Then

                                End If
                            ' Closing a subtree reader jumps over the whole element, children
                            ' included, and leaves the reader on its end, so the loop's Read
                            ' goes on with the node that follows.
                            Case "DEESoftwareOptions"
                                ' This and the next case skip their whole element without reading
                                ' anything from it.
                                myReader.ReadSubtree().Close()
                                If myReader.IsEmptyElement Then

                                End If
                            Case "GenericSoftware"
                                myReader.ReadSubtree().Close()
                                If myReader.IsEmptyElement Then

                                End If
                            ' The version text must come before the Technology and
                            ' TestKit5500Channel elements, because both cases decode their values
                            ' by it.
                            Case "SchemaVersion"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sSchemeVersion = myReader.Value
                                End If

                            ' The first attribute becomes the fader name. A name containing
                            ' "myFader" ends the loop, so nothing after it is read. An empty
                            ' element or one without attributes sets the name to "Empty".
                            Case "SoftwareOptions"
                                If Not myReader.IsEmptyElement Then
                                    If myReader.HasAttributes Then 'Attributes live inside not empty tags.
                                        myReader.ReadAttributeValue()
                                        myReader.MoveToAttribute(0)
                                        sFaderName = myReader.GetAttribute(0)

                                        If sFaderName.IndexOf("myFader") <> -1 Then
                                            Exit Do
                                        End If
                                    Else
                                        sFaderName = "Empty"
                                    End If
                                Else
                                    sFaderName = "Empty"
                                End If
                            Case "Testkit5500SoftwareOptions"
                                Try
                                    ' A name without "Unit" (such as "Empty") selects unit 0 and
                                    ' marks the section as not belonging to a unit, so its closing
                                    ' tag ends the loop. If no SoftwareOptions element came first,
                                    ' sFaderName is Nothing and IndexOf throws, which shows the
                                    ' message and returns True.
                                    If sFaderName.IndexOf("Unit") = -1 Then
                                        iUnitNum = 0
                                        bTestKitCorrectFader = False
                                        Exit Try
                                    End If
                                    ' Only the one character after "Unit " is read. For example,
                                    ' "Unit 2" gives 2, and "Unit 12" would give 1.
                                    iUnitNum = CInt(sFaderName.Substring(sFaderName.IndexOf("Unit ") + 5, 1))
                                    bTestKitCorrectFader = True

                                Catch exp As Exception
                                    MessageBox.Show(exp.Message)
                                    Return bRetVal
                                End Try


                                If Not myReader.IsEmptyElement Then
                                    bTestKit = True
                                End If
                            Case "Technology"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sTechnology = myReader.Value
                                    ' StrComp compares the version strings character by character.
                                    ' "1.20.0" counts as newer than "1.1.0" because '2' > '1' at
                                    ' the third character.
                                    If StrComp(sSchemeVersion, "1.1.0") < 0 Then

                                        ' Technology codes depend on the version. In files older
                                        ' than 1.1.0, 0 is LTEEUTRA; in newer files 0 is None and
                                        ' the lower-band list shifts up by one. So code 2 means
                                        ' HSDPA in an old file but WCDMAEUTRA in a new one. An old
                                        ' file in MidBand matches no branch and leaves Technology
                                        ' as it was.
                                        If TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand Then

                                            Select Case CInt(sTechnology)
                                                Case 0
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.LTEEUTRA
                                                Case 1
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.WCDMAEUTRA
                                                Case 2
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.HSDPA
                                                Case 3
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.HSUPA
                                                Case Else
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.None
                                            End Select

                                        ElseIf TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then

                                            If CInt(sTechnology) = 0 Then
                                                TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.LTEEUTRA
                                            Else
                                                TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.None
                                            End If

                                        End If

                                    Else

                                        ' A code not listed for the unit's band has no Case Else,
                                        ' so Technology keeps its previous value.
                                        If TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand Then

                                            Select Case CInt(sTechnology)
                                                Case 0
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.None
                                                    Exit Select
                                                Case 1
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.LTEEUTRA
                                                    Exit Select
                                                Case 2
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.WCDMAEUTRA
                                                    Exit Select
                                                Case 3
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.HSDPA
                                                    Exit Select
                                                Case 4
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.HSUPA
                                                    Exit Select
                                                Case 5
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.EVDO
                                                    Exit Select
                                            End Select

                                        ElseIf TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand Then

                                            Select Case CInt(sTechnology)
                                                Case 0
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.None
                                                    Exit Select
                                                Case 1
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.LTEEUTRA
                                                    Exit Select
                                            End Select

                                        ElseIf TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then

                                            Select Case CInt(sTechnology)
                                                Case 0
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.None
                                                    Exit Select
                                                Case 1
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.LTEEUTRA
                                                    Exit Select
                                                Case 2
                                                    TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.WCDMAEUTRA
                                                    Exit Select
                                            End Select

                                        Else
                                            MessageBox.Show("This frequency band doen NOT exist : " & TestAssistant(iUnitNum).RFFreqMode.ToString)
                                        End If

                                    End If
                                End If
                            ' Technology must already be set for this unit. None forces UnKnown
                            ' whatever the text says; otherwise "Mobile" gives ChannelSimulator
                            ' and any other text gives BaseStationEmul.
                            Case "UDT"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sTempValue = myReader.Value
                                    If TestAssistant(iUnitNum).Technology = clsTestAsstBase.TechNologies.None Then
                                        TestAssistant(iUnitNum).UserEquip = clsTestAsstBase.EquipmentTypes.UnKnown
                                    ElseIf sTempValue = "Mobile" Then
                                        TestAssistant(iUnitNum).UserEquip = clsTestAsstBase.EquipmentTypes.ChannelSimulator
                                    Else
                                        TestAssistant(iUnitNum).UserEquip = clsTestAsstBase.EquipmentTypes.BaseStationEmul
                                    End If
                                End If
                            Case "TestKit5500Channel"
                                If Not myReader.IsEmptyElement Then
                                    If myReader.HasAttributes Then
                                        myReader.ReadAttributeValue()
                                        myReader.MoveToAttribute(0)
                                        sChanCat = myReader.GetAttribute(0)
                                        ' Version compares numerically, unlike the StrComp used
                                        ' above. Files below 1.20.0, or with no version, number
                                        ' channels from 1, so "2" becomes index 1. Files of 1.20.0
                                        ' or later, as the save code writes them, already use 0
                                        ' and 1.
                                        If String.IsNullOrEmpty(sSchemeVersion) OrElse New Version(sSchemeVersion) < New Version("1.20.0") Then
                                            iChanNum = CInt(sChanCat) - 1
                                        Else
                                            iChanNum = CInt(sChanCat)
                                        End If
                                    End If
                                End If
                            Case "BandClass"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sTempValue = myReader.Value
                                    ' Stored for the unit and channel set by the most recent
                                    ' Testkit5500SoftwareOptions and TestKit5500Channel elements.
                                    TestAssistant(iUnitNum).BandClass(iChanNum) = CInt(sTempValue)
                                End If
                            Case "ChannelNum"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sTempValue = myReader.Value
                                    TestAssistant(iUnitNum).ChanNumber(iChanNum) = CInt(sTempValue)
                                End If
                            Case "InterfererUnit"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sTempValue = myReader.Value
                                    ' The units are applied for channel iChanNum with -1 as the
                                    ' unit argument, not iUnitNum.
                                    APIInterface.InterferenceParameter("InterfPowerUnits", iChanNum, -1) = sTempValue
                                End If
                            Case "BitRate"
                                If Not myReader.IsEmptyElement Then
                                    myReader.Read()
                                    sTempValue = myReader.Value
                                    ' The rate goes to the API object chosen by channel and the
                                    ' hardware manager's current UnitNum, not the unit being
                                    ' parsed.
                                    APIInterface(iChanNum, m_hardwareManager.APIInterface.UnitNum).BitRate_dummySet(sTempValue)
                                End If

                        End Select
                    Case XmlNodeType.EndElement
                        If myReader.Name = "Testkit5500SoftwareOptions" Then
                            ' Additional data that is not part of the testkit may follow the
                            ' SR5500 testkit data in a multi-unit setup.
                            If Not bTestKitCorrectFader Then
                                Exit Do
                            End If
                        End If
                End Select
            Loop
        Catch exp As Exception
            ' A read error is shown, the result becomes False and the restore loop is skipped. The
            ' Finally still closes the reader.
            Utilities.MiroriaErrorMessage(- 1, "Error while reading TestKit XML data from file: " & exp.Message, True, exp.ToString())
            bRetVal = False
            Return bRetVal
        Finally
            myReader.Close()
            myReader = Nothing
        End Try

        ' Covers active units only (0 to iNumUnits). If the hardware band differs from the value
        ' recorded before parsing, every unit's TestAssistant band follows the new hardware band.
        For iUnitNum = 0 To iNumUnits

            If m_tempRFFreqMode <> m_hardwareManager.RFFreqMode Then
                If m_hardwareManager.RFFreqMode = RFFrequencyModeType.RadioFrequencyMode_Low Then
                    TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
                ElseIf m_hardwareManager.RFFreqMode = RFFrequencyModeType.RadioFrequencyMode_Mid Then
                    TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand
                ElseIf m_hardwareManager.RFFreqMode = RFFrequencyModeType.RadioFrequencyMode_Upper Then
                    TestAssistant(iUnitNum).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand
                Else
                    MessageBox.Show("This  Freq band does not exist : " & m_hardwareManager.RFFreqMode.ToString)
                End If
            End If

            ' A channel 1 frequency that changed while the file was read is put back to the value
            ' recorded earlier. A band class of -1 reads as "Unknown"; any other value is used as
            ' an index into BandClassList.
            If TestAssistant(iUnitNum).CarrierFreq(0) <> dFreqCh1(iUnitNum) Then
                Dim bclasslist As ArrayList = TestAssistant(iUnitNum).BandClassList
                Dim sBandClass As String
                If TestAssistant(iUnitNum).BandClass(0) = -1 Then
                    sBandClass = "Unknown"
                Else
                    sBandClass = CStr(bclasslist(TestAssistant(iUnitNum).BandClass(0)))
                End If

                Dim sChanNum As String
                If TestAssistant(iUnitNum).ChanNumber(0) = -1 Then
                    sChanNum = "Unknown"
                Else
                    Dim iTempValue As Integer
                    iTempValue = TestAssistant(iUnitNum).ChanNumber(0)
                    sChanNum = iTempValue.ToString
                End If
                TestAssistant(iUnitNum).CarrierFreq(0) = dFreqCh1(iUnitNum)
            End If

            ' The second channel is handled the same way, with FaderChanConfig read using -1 as
            ' the unit.
            If APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) _
                Or APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
                Or APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) _
                And TestAssistant(iUnitNum).CarrierFreq(1) <> dFreqCh2(iUnitNum) Then

                Dim bclasslist As ArrayList = TestAssistant(iUnitNum).BandClassList
                Dim sBandClass As String
                If TestAssistant(iUnitNum).BandClass(1) = -1 Then
                    sBandClass = "Unknown"
                Else
                    sBandClass = CStr(bclasslist(TestAssistant(iUnitNum).BandClass(1)))
                End If

                Dim sChanNum As String
                If TestAssistant(iUnitNum).ChanNumber(1) = -1 Then
                    sChanNum = "Unknown"
                Else
                    Dim iTempValue As Integer
                    iTempValue = TestAssistant(iUnitNum).ChanNumber(1)
                    sChanNum = iTempValue.ToString
                End If
                TestAssistant(iUnitNum).CarrierFreq(1) = dFreqCh2(iUnitNum)
            End If
        Next

        Return bRetVal

    End Function

    ''' <summary>
    ''' Takes the file name as a parameter and calls LoadSuiteConfigFile itself, between recording
    ''' and restoring each unit's carrier frequencies. It reads no testkit XML, and its arrays are
    ''' sized by SR5500.NumberOfUnits.
    ''' </summary>
    Private Function OpenTestkitOnlyData_old(ByVal FileName As String) As Boolean

        '------------------------------------------------------------
        ' Carrier Frequency of each state, SR5500, and channel
        Dim dFreqCh1(), dFreqCh2() As Double

        ReDim dFreqCh1(SR5500.NumberOfUnits - 1)
        ReDim dFreqCh2(SR5500.NumberOfUnits - 1)
        Dim bRetVal As Boolean = True

        Dim m_tempRFFreqMode As RFFrequencyModeType
        m_tempRFFreqMode = m_hardwareManager.RFFreqMode

        Dim iState As Integer

        ' Same recording step as in OpenTestkitOnlyData: the API band is copied into
        ' TestAssistant, channel 1's frequency is recorded, and channel 2's frequency is recorded,
        ' or copied from channel 1 when there is no second channel.
        For iState = 0 To SR5500.NumberOfUnits - 1
            ' Get Frequency
            If APIInterface.Parameter("FaderRFFreqMode", iState) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Low) Then
                TestAssistant(iState).RFFreqMode = clsTestAsstBase.RFFreqBand.LowerBand
            ElseIf APIInterface.Parameter("FaderRFFreqMode", iState) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Mid) Then
                TestAssistant(iState).RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand
            ElseIf APIInterface.Parameter("FaderRFFreqMode", iState) = APIConv.RFFreqModeToString(RFFrequencyModeType.RadioFrequencyMode_Upper) Then
                TestAssistant(iState).RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand

            Else
                MessageBox.Show("This frq band does not exist : " & APIInterface.Parameter("FaderRFFreqMode", iState))
            End If

            Try
                dFreqCh1(iState) = CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", 0, iState))
                TestAssistant(iState).CarrierFreq(0) = dFreqCh1(iState)
            Catch ex As Exception
                Utilities.MiroriaErrorMessage(iState, "clsFile.OpenTestkitOnlyData: error converting carrier frequency on channel 1 to type double.")
            End Try

            'Gets the 2nd channel's carrier frequency
            If APIInterface.Parameter("FaderChanConfig", iState) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) _
            Or APIInterface.Parameter("FaderChanConfig", iState) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
            Or APIInterface.Parameter("FaderChanConfig", iState) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                Try
                    dFreqCh2(iState) = CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", 1, iState))
                    TestAssistant(iState).CarrierFreq(1) = dFreqCh2(iState)
                Catch ex As Exception
                    Utilities.MiroriaErrorMessage(iState, "clsFile.OpenTestkitOnlyData: error converting carrier frequency on channel 2 to type double.")
                End Try
            Else
                Try
                    dFreqCh2(iState) = CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", 0, iState))
                    TestAssistant(iState).CarrierFreq(1) = dFreqCh2(iState)
                Catch ex As Exception
                    Utilities.MiroriaErrorMessage(iState, "clsFile.OpenTestkitOnlyData: error converting carrier frequency on channel 2 to type double.")
                End Try
            End If

            ' end frequency
        Next


        ' The load runs between recording and restoring, so any carrier frequency the load changes
        ' is put back by the next loop.
        m_hardwareManager.Fader.LoadSuiteConfigFile(FileName, "myFader")

        For iState = 0 To SR5500.NumberOfUnits - 1
            ' Get Frequency
            If TestAssistant(iState).CarrierFreq(0) <> dFreqCh1(iState) Then

                Dim bclasslist As ArrayList = TestAssistant(iState).BandClassList
                Dim sBandClass As String
                If TestAssistant(iState).BandClass(0) = -1 Then
                    sBandClass = "Unknown"
                Else
                    sBandClass = CStr(bclasslist(TestAssistant(iState).BandClass(0)))
                End If

                Dim sChanNum As String
                If TestAssistant(iState).ChanNumber(0) = -1 Then
                    sChanNum = "Unknown"
                Else
                    Dim iTempValue As Integer
                    iTempValue = TestAssistant(iState).ChanNumber(0)
                    sChanNum = iTempValue.ToString
                End If


                TestAssistant(iState).CarrierFreq(0) = dFreqCh1(iState)

            End If

            ' end frequency
            ' *****************************************************************
            ' Second Frequency
            If APIInterface.Parameter("FaderChanConfig", iState) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) _
            Or APIInterface.Parameter("FaderChanConfig", iState) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) _
            Or APIInterface.Parameter("FaderChanConfig", iState) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) _
            And TestAssistant(iState).CarrierFreq(1) <> dFreqCh2(iState) Then

                Dim bclasslist As ArrayList = TestAssistant(iState).BandClassList
                Dim sBandClass As String
                If TestAssistant(iState).BandClass(1) = -1 Then
                    sBandClass = "Unknown"
                Else
                    sBandClass = CStr(bclasslist(TestAssistant(iState).BandClass(1)))
                End If

                Dim sChanNum As String
                If TestAssistant(iState).ChanNumber(1) = -1 Then
                    sChanNum = "Unknown"
                Else
                    Dim iTempValue As Integer
                    iTempValue = TestAssistant(iState).ChanNumber(1)
                    sChanNum = iTempValue.ToString
                End If

                ' The second channel is restored only under the channel-configuration condition
                ' above.
                TestAssistant(iState).CarrierFreq(1) = dFreqCh2(iState)

            End If

        Next
        ' end frequency
        ' *****************************************************************

        Return bRetVal

    End Function


    Private Sub UpdateRecentFileList()

        Dim iLp As Integer
        m_lstSwapFiles.Clear()

        For iLp = 0 To m_lstFiles.Count - 1
            ' The match is an exact StrComp comparison, so the same file reached by a differently
            ' written path counts as a separate entry.
            If StrComp(m_sCurrFileName, CStr(m_lstFiles(iLp))) <> 0 Then
                m_lstSwapFiles.Add(m_lstFiles(iLp))
            End If
        Next

        ' This uses the count before removal. A full list with current E gives eight scratch
        ' entries, and the copy from index 8 - 8 = 0 keeps all of them before E is added back.
        If m_lstFiles.Count < MAX_RECENT_FILES Then

            m_lstFiles.Clear()
            For iLp = 0 To m_lstSwapFiles.Count - 1
                m_lstFiles.Add(m_lstSwapFiles(iLp))
            Next
            m_lstFiles.Add(m_sCurrFileName)

        Else

            m_lstFiles.Clear()
            ' Only the last MAX_RECENT_FILES - 1 scratch entries are kept, which drops the oldest
            ' ones so that adding the current name gives nine.
            For iLp = m_lstSwapFiles.Count - (MAX_RECENT_FILES - 1) To m_lstSwapFiles.Count - 1
                m_lstFiles.Add(m_lstSwapFiles(iLp))
            Next
            m_lstFiles.Add(m_sCurrFileName)

        End If

    End Sub

#End Region

#Region "ProgressBarForFileOpen"
    Friend m_Value As Integer
    ''' <summary>
    ''' The form is created on the progress thread inside ProgressBar, so it is Nothing until that
    ''' thread has started.
    ''' </summary>
    Friend m_ProgressBar As frmProgressBar_Friend
    Private m_ProgressBarThread As Thread
    ''' <summary>
    ''' Read once, when this object is created; it sets the second argument passed to the progress
    ''' form.
    ''' </summary>
    Private m_NumOfUnits As Integer = NumberOfUnits
    ''' <summary>
    ''' Runs on m_ProgressBarThread. ShowDialog blocks this thread until the form closes, and only
    ''' then does the thread end.
    ''' </summary>
    Private Sub ProgressBar()

        ' The second argument is 5 minus the unit count: four units give 1, and one unit gives 4.
        m_ProgressBar = New frmProgressBar_Friend(540, 1 * (5 - m_NumOfUnits))
        m_ProgressBar.ShowDialog()

        ' The form is disposed and the shared progress values reset however the dialog closes.
        m_ProgressBar.Dispose()
        ProgressbarVal = 0
        ProgressbarLabel = ""

    End Sub
    ''' <summary>
    ''' The thread is started only if it is not already running. Open creates a new Thread before
    ''' each call, so Start is not called twice on the same object.
    ''' </summary>
    Private Sub startProgressBar()
        If Not (m_ProgressBarThread.IsAlive) Then
            m_ProgressBarThread.Start()
            setProgressbarParam(5, "Setup ...")
        End If
    End Sub
    Private ReadOnly m_ProgressParamLock As New Object()
    Private Sub setProgressbarParam(ByVal val As Integer, ByVal lbl As String)
        ' Lets a progress update start the thread if Open has not yet done so. The recursive call
        ' ends because the thread is no longer Unstarted.
        If (m_ProgressBarThread.ThreadState And System.Threading.ThreadState.Unstarted) <> 0 Then
            m_ProgressBarThread.Start()
            setProgressbarParam(5, "Setup ...")
        End If
        ' The shared value and label change together under a lock. The value only ever
        ' increases: a request for 10 after 80 is ignored, and the label then stays as it was.
        SyncLock m_ProgressParamLock
            If ProgressbarVal < val Then
                ProgressbarVal = val
                ProgressbarLabel = lbl
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Sets 100, then Join blocks until the progress thread returns from ShowDialog. If the thread
    ''' has already ended, nothing is done here, because ProgressBar has already reset the shared
    ''' values.
    ''' </summary>
    Private Sub finishProgressBar()
        If m_ProgressBarThread.IsAlive Then
            setProgressbarParam(100, "Progress Complete")
            m_ProgressBarThread.Join()
            m_ProgressBarThread.Abort()
        End If
    End Sub
#End Region

End Class
