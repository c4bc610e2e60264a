Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Threading.Thread

Imports Miroria.Communication
Imports Miroria.WirelessChEmulator
Imports Miroria.WirelessChEmulator.DriverFunction
Imports Miroria.WirelessChEmulator.Errors
Imports Miroria.WirelessChEmulator.Framework
Imports System.ComponentModel

Imports Microsoft.Win32

Public Class frmRemoteInterface
    Inherits System.Windows.Forms.Form

    Private Shared splashScreen As Splash
    Private Shared frm As frmRemoteInterface

    Public WithEvents instrOperation As Miroria.WirelessChEmulator.DriverFunction.DriverOperation

    Private Shared m_iPort As Int32 = 6002
    Private Shared m_objIPAddr As IPAddress
    Private Shared m_iInstanceNum As Int32

#Region "class level constants"

    'Constants used to reference commands by command number
    Private Const CMD_Q_ERR As Int32 = 1
    Private Const CMD_FREC As Int32 = 2
    Private Const CMD_Q_AST As Int32 = 3
    Private Const CMD_CH1_POW As Int32 = 10
    Private Const CMD_CH2_POW As Int32 = 11
    Private Const CMD_CH1_IPOW As Int32 = 12
    Private Const CMD_CH2_IPOW As Int32 = 13
    Private Const CMD_CH1_BAUT As Int32 = 14
    Private Const CMD_CH2_BAUT As Int32 = 15
    Private Const CMD_CH1_AAB As Int32 = 16
    Private Const CMD_CH2_AAB As Int32 = 17

#End Region


#Region "class level variables"

    Private param As String
    Private remoteStream As NetworkStream
    Private errQ As Queue = New Queue
    Private errEnum As IEnumerator = errQ.GetEnumerator
    Private EnableMonitorMessages As Boolean
    Dim sr5500IpAddress As String
    Public myInstr As Instrument

    'Constants to represent the error conditions
    Private Const ERR_NO_ERROR As String = "No error"
    Private Const ERR_NONEXIST_FILE As String = "File name not found"
    Private Const ERR_API_INIT_FAIL As String = "API initialization failure"
    Private Const ERR_COMM_FAIL As String = "SR5500 communications failure"
    Private Const ERR_CONN_FAIL As String = "SR5500 connection failure"
    Private Const ERR_FILE_RECALL_FAIL As String = "File load failure"
    Private Const ERR_PARAM_OOR As String = "Data out of range"
    Private Const ERR_PARAM_ERR As String = "Parameter error"
    Private Const ERR_COMMAND_ERR As String = "Command error"
    Private Const ERR_EXECUTION_ERR As String = "Execution error"
    'The Thread object.

    Private tcpThread As System.Threading.Thread
    Private server As TcpListener
    Private client As TcpClient

    Public Const RegistryKeyRoot As String = "SOFTWARE\Miroria Communications\SR5500"
    Private Const Communication_Setting As String = "Communication"
    Private Shared m_bCmdLine As Boolean = False
#End Region

#Region " Main Form Main-Entry Point "

    '**************************************************************************
    ' Procedure: Main()
    ' Purpose:  
    '**************************************************************************
    <MTAThread()> _
    Public Shared Function Main(ByVal CmdArgs() As String) As Integer
        Try
            Dim idx As Int32
            Dim j As Int32

            If Not (CmdArgs Is Nothing) AndAlso (CmdArgs.GetUpperBound(0) >= 0) Then
                m_bCmdLine = True
                Dim strCmdLine As String

                For idx = 0 To CmdArgs.GetUpperBound(0)
                    strCmdLine = strCmdLine + CmdArgs(idx) + vbCr + vbLf
                Next

                Dim strErr As String
                strErr = ""

                Dim strIpAddr As String
                Dim arrTmp() As String
                Dim i As Int32

                For idx = 0 To CmdArgs.GetUpperBound(0)
                    If LCase(CmdArgs(idx)).StartsWith("-ip") Then
                        j = CmdArgs(idx).IndexOf(":")

                        If j <> -1 Then
                            If CmdArgs(idx).EndsWith(":") Then
                                strErr = strErr + "Found the '-ip' command line switch but no ip address was specified." + vbCr + vbLf
                            Else
                                strIpAddr = CmdArgs(idx).Substring(j + 1, CmdArgs(idx).Length - j - 1)

                                arrTmp = strIpAddr.Split(".")

                                If arrTmp Is Nothing Then
                                    strErr = strErr + "Error parsing the ip address.  The specified ip address was '" + strIpAddr + "'" + vbCr + vbLf
                                Else
                                    If arrTmp.GetUpperBound(0) < 3 Then
                                        strErr = strErr + "Error parsing the ip address.  The specified ip address could not be parsed to 4 ip digits.  The ip address must be 4 ip digits each between 0 and 255.  The specified ip address was '" + strIpAddr + "'" + vbCr + vbLf
                                    Else
                                        For i = 0 To 3
                                            If Not IsNumeric(arrTmp(i)) Then
                                                strErr = strErr + "Error parsing the ip address.  One or more of the ip digits is not a numeric value.  The ip address must be 4 ip digits each between 0 and 255.  The specified ip address was '" + strIpAddr + "'" + vbCr + vbLf
                                                Exit For
                                            ElseIf CInt(arrTmp(i)) < 0 Or CInt(arrTmp(i)) > 255 Then
                                                strErr = strErr + "Error parsing the ip address.  One or more of the ip digits is not a value between 0 and 255.  The ip address must be 4 ip digits each between 0 and 255.  The specified ip address was '" + strIpAddr + "'" + vbCr + vbLf
                                                Exit For
                                            End If
                                        Next

                                        If i = 4 Then
                                            Try
                                                m_objIPAddr = IPAddress.Parse(strIpAddr)
                                            Catch objEx As Exception
                                                strErr = strErr + "Error parsing the ip address: " + objEx.Message + vbCr + vbLf
                                            End Try
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            strErr = strErr + "Found the '-ip' command line switch, but couldn't find the ':' to locate the ip address." + vbCr + vbLf
                        End If
                    ElseIf LCase(CmdArgs(idx)).StartsWith("-port") Then
                        j = CmdArgs(idx).IndexOf(":")

                        If j <> -1 Then
                            If CmdArgs(idx).EndsWith(":") Then
                                strErr = strErr + "Found the '-port' command line switch but no port number was specified." + vbCr + vbLf
                            Else
                                Dim strPort As String

                                strPort = CmdArgs(idx).Substring(j + 1, CmdArgs(idx).Length - j - 1)

                                If Not IsNumeric(strPort) Then
                                    strErr = strErr + "Error parsing the port number.  The specified port number is not a numeric value.  The port number must be a value between 0 and 65535.  The specified port number was '" + strPort + "'" + vbCr + vbLf
                                ElseIf CInt(strPort) < 0 Or CInt(strPort) > 65535 Then
                                    strErr = strErr + "Error parsing the port number.  The specified port number is out of range.  The port number must be a value between 0 and 65535.  The specified port number was '" + strPort + "'" + vbCr + vbLf
                                Else
                                    m_iPort = CInt(strPort)
                                End If
                            End If

                        Else
                            strErr = strErr + "Found the '-port' command line switch, but couldn't find the ':' to locate the port number." + vbCr + vbLf
                        End If
                    Else
                        strErr = strErr + "Found unknown command line switch: '" + CmdArgs(idx) + vbCr + vbLf
                    End If

                Next

                If strErr <> "" Then
                    MsgBox(strErr)
                    Return 1
                End If
            End If

            Dim arrProc() As System.Diagnostics.Process
            arrProc = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)

            If arrProc.GetUpperBound(0) = 0 Then
                m_iInstanceNum = 0
            Else
                If m_bCmdLine = False Then
                    Try
                        AppActivate("SR5500 Remote Command Interface")
                    Catch objEx As Exception
                        MsgBox("Running multiple instances of SR5500 Remote Command Interface are not allowed.")
                    End Try
                    Return 1
                Else
                    If Not calcInstanceNum(arrProc, m_iInstanceNum) Then
                        Return 1
                    End If
                End If
            End If

            splashScreen = New Splash()
            splashScreen.Show()
            Application.DoEvents()

            frm = New frmRemoteInterface
            Try
                Application.Run(frm)
            Finally
                CleanUp()
            End Try
        Catch ex As Exception
            MsgBox("An unexpected error occured in the application. If program is still resident in memory, please kill the process by going to the task manager. Please contact Miroria communications for more details with the following information:" + vbCr + vbLf + vbCr + vbLf + ex.ToString)
        End Try
    End Function

    Public Shared Sub CleanUp()
        splashScreen = New Splash()
        splashScreen.LabelSpashText.Text = "Cleaning up...."

        If Not frm.client Is Nothing Then
            Dim strm As NetworkStream
            Dim bGetStr As Boolean
            bGetStr = False

            Try
                strm = frm.client.GetStream()
                bGetStr = True
            Catch ex As Exception
                bGetStr = False
            End Try

            frm.client.Close()

            If Not (strm Is Nothing And bGetStr = False) Then
                strm.Close()
            End If

            strm = Nothing
            frm.client = Nothing
        End If

        If Not frm.server Is Nothing Then
            frm.server.Stop()
            frm.server = Nothing
        End If

        If Not frm.myInstr Is Nothing Then
            frm.myInstr.Comm.DisConnect()
        End If

        If Not frm.tcpThread Is Nothing AndAlso frm.tcpThread.IsAlive Then
            frm.tcpThread.Abort()
            frm.tcpThread = Nothing
        End If
    End Sub

#End Region

#Region "boilerplate constructor, destructor, and form event handling code"
    '**************************************************************************
    ' Procedure: New()
    ' Purpose:  Constructor for the Form1 class.
    '**************************************************************************
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "form-level helper subs and functions"

    '**************************************************************************
    ' Procedure: formResize()
    ' Purpose:  Handles the moving, sizing of the form's components when a 
    '           form load and resize events occur.
    '**************************************************************************
    Private Sub formResize()
        lblCommMonitor.Location = New System.Drawing.Point(8, 8)
        chkEnableMessages.Location = New System.Drawing.Point(Me.ClientSize.Width - chkEnableMessages.Width, 8)
        txtMonitor.Location = New Point(8, 8 + lblCommMonitor.Height)
        txtMonitor.Size = New System.Drawing.Size(Me.ClientSize.Width - 16, _
                                Me.ClientSize.Height - 8 - lblCommMonitor.Height - 8 - cmdSaveMonitor.Height - 8 - lblClientServerStatus.Height - 8 - lblSR5500Status.Height - 8 - btnAPIPanel.Height - 8)

        cmdSaveMonitor.Location = New Point(Me.ClientSize.Width - cmdSaveMonitor.Width - 8, Me.txtMonitor.Top + Me.txtMonitor.Height + 8)

        lblRemoteIPLabel.Location = New Point(8, cmdSaveMonitor.Top + (cmdSaveMonitor.Height - lblRemoteIPLabel.Height) / 2)
        lblRemoteIP.Location = New Point(lblRemoteIPLabel.Left + lblRemoteIPLabel.Width, lblRemoteIPLabel.Top)
        lblPortLabel.Location = New Point(lblRemoteIP.Left + lblRemoteIP.Width + 12, lblRemoteIPLabel.Top)
        lblPort.Location = New Point(lblPortLabel.Left + lblPortLabel.Width, lblRemoteIPLabel.Top)

        lblClientServerStatusLabel.Location = New Point(8, cmdSaveMonitor.Top + cmdSaveMonitor.Height + 8)
        lblClientServerStatus.Location = New Point(lblClientServerStatusLabel.Left + lblClientServerStatusLabel.Width, lblClientServerStatusLabel.Top)
        lblClientServerStatus.Width = Me.ClientSize.Width - lblClientServerStatusLabel.Width - 16

        lblSR5500StatusLabel.Location = New Point(8, lblClientServerStatusLabel.Top + lblClientServerStatusLabel.Height + 8)
        lblSR5500Status.Location = New Point(lblSR5500StatusLabel.Left + lblSR5500StatusLabel.Width, lblSR5500StatusLabel.Top)
        lblSR5500Status.Width = Me.ClientSize.Width - lblSR5500StatusLabel.Width - 16

        btnAPIPanel.Location = New Point(Me.ClientSize.Width / 2 - btnAPIPanel.Width / 2, lblSR5500Status.Top + lblSR5500Status.Height + 8)
    End Sub


    '**************************************************************************
    ' Procedure: Form1_Load()
    ' Purpose:  Form1 load events are handled here.  
    '**************************************************************************
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strStat As String

            'Force a resize event so that the form looks good
            formResize()

            If m_bCmdLine Then
                lblPort.Text = CStr(m_iPort)
                If Not m_objIPAddr Is Nothing Then lblRemoteIP.Text = m_objIPAddr.ToString

                If m_iInstanceNum <> 0 Then
                    Me.Text = "SR5500 Remote Command Interface (" & m_iInstanceNum.ToString & ")"
                End If
            Else
                lblPort.Visible = False
                lblRemoteIP.Visible = False
                lblPortLabel.Visible = False
                lblRemoteIPLabel.Visible = False
            End If

            'Clear out the error queue
            errQ.Clear()

            'Try and initialize the API
            If ApiInitialize() Then
                'The API initialized ok, so try and connect 
                'to the SR5500
                strStat = SR5500Connect()

                If strStat = ERR_NO_ERROR Then
                    lblSR5500Status.ForeColor = System.Drawing.Color.Green
                    lblSR5500Status.Text = "Connected to the SR5500"
                Else
                    'Error connecting to the SR5500
                    lblSR5500Status.ForeColor = System.Drawing.Color.Red
                    lblSR5500Status.Text = strStat + " - Not connected to the SR5500"
                End If
            Else
                'Error initializing the API
                lblSR5500Status.ForeColor = System.Drawing.Color.Red
                lblSR5500Status.Text = "API initialization failure!"

            End If

            ' Write a thread marker to the trace.
            DebugToMonitor("Starting new thread")
            tcpThread = New System.Threading.Thread(AddressOf tcpThreadBody)

            tcpThread.Name = "TCP Server Thread"

            tcpThread.ApartmentState = System.Threading.ApartmentState.MTA

            tcpThread.Start()

            splashScreen.Dispose()

            If Not splashScreen Is Nothing Then
                splashScreen = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
            Call WriteToMonitor(ex.ToString + vbCr + vbLf)
        End Try

    End Sub


    '**************************************************************************
    ' Procedure: SR5500Connect()
    ' Purpose:  Attempts to connect to the SR5500
    ' Returns:  An error message, if appropriate
    '**************************************************************************
    Public Function SR5500Connect() As String
        Dim errMsg As String

        Try
            myInstr.Comm.Connect()
            errMsg = ERR_NO_ERROR
        Catch ex As CommFailedException
            MessageToMonitor("A communications failure occured with the SR5500")
            EnQueueError(ERR_COMM_FAIL)
            errMsg = ERR_COMM_FAIL

        Catch ex As ConnectionException
        Catch ex As Exception
            MessageToMonitor("A connection failure occured with the SR5500")
            EnQueueError(ERR_CONN_FAIL)
            errMsg = ERR_CONN_FAIL
        End Try

        Return errMsg
    End Function

    '**************************************************************************
    ' Procedure: ApiInitialize()
    ' Purpose: Initializes the API 
    ' Returns: True if initialization completed normally, false if there were problems
    '**************************************************************************
    Public Function ApiInitialize() As Boolean
        Try
            'Create the instrument object in the API and establish the
            'communications settings.
            myInstr = New Miroria.WirelessChEmulator.SR5500()

            'Configure the Miroria.WirelessChEmulator.DriverFunction.DriverOperation event
            'handlers to process API progress messages.  Note that by just
            'instantiating the API, a DriverOperation object gets created, so
            'we reference it here.
            instrOperation = myInstr.Operation

            'Set the trace file names and enable other advanced API capabilities
            Dim commfilestr As String
            Dim tracefilestr As String

            If m_iInstanceNum = 0 Then
                commfilestr = "Commlog.txt"
                tracefilestr = "DriverTrace.txt"
            Else
                commfilestr = "Commlog" + m_iInstanceNum.ToString + ".txt"
                tracefilestr = "DriverTrace" + m_iInstanceNum.ToString + ".txt"
            End If
            ' ============== Enable advanced API Features ================
            myInstr.Comm.Listener = New MiroriaIOTraceListener("Comm Listener", commfilestr, TraceLevel.Verbose)
            myInstr.Comm.Listener.ReportTime = True
            myInstr.Comm.IsCommTraceEnabled = True

            myInstr.Operation.Listener = New MiroriaTraceListener("Driver Trace Listener", tracefilestr, TraceLevel.Verbose)
            myInstr.Operation.Listener.ReportTime = True
            myInstr.Operation.IsDriverTraceEnabled = True

            If Not m_bCmdLine Then
                GetRegIPSetting()
                If sr5500IpAddress = Nothing Then
                    Dim msg As String
                    msg = "Registry settings corrupt. Please (re)install TestKit and Remote Command Interface Application."
                    MsgBox(msg)
                    Throw New Exception(msg)
                End If

                myInstr.Comm.IPAddress = sr5500IpAddress
            Else
                myInstr.Comm.IPAddress = m_objIPAddr.ToString
            End If

            myInstr.ClearChannels()

            myInstr.AddChannel(ChanInputSourceType.Analog, ChanOutputSinkType.None, 12)
            myInstr.AddChannel(ChanInputSourceType.None, ChanOutputSinkType.Analog, 12)

            Return True
        Catch ex As Exception
            MessageToMonitor("An error ocurred while initializing the SR5500 API")
            EnQueueError(ERR_API_INIT_FAIL)
            Return False
        End Try
    End Function

    '*************************************************************************
    ' Procedure: RemoteFileOpen()
    ' Purpose:  Recalls the specified setting file.  Puts up the activity progres
    '           bar while loading.
    ' In: sFileName - Filename to be loaded.
    '*************************************************************************
    Sub RemoteFileOpen(ByVal sFileName As String)
        If InvokeRequired AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Under Mono the loops of two threads take each other's X events, and the splash's loop on
            ' the server thread could stall the window's: the recall runs on the window's thread.
            Invoke(New Action(Of String)(AddressOf RemoteFileOpen), sFileName)
            Return
        End If
        splashScreen = New Splash()
        splashScreen.LabelSpashText.Text = "Recalling file...."
        splashScreen.Show()
        splashScreen.Activate()
        Application.DoEvents()

        Try
            If IO.File.Exists(sFileName) Then
                Miroria.WirelessChEmulator.SR5500.LoadConfigFile(myInstr, sFileName, "myFader")
                MessageToMonitor("File " & sFileName & " successfully recalled")
            Else
                MessageToMonitor("File " & sFileName & " does not exist.")
                EnQueueError(ERR_NONEXIST_FILE)
            End If
        Catch ex As ConfigFileException
            MessageToMonitor("An error ocurred during file recall!")
            EnQueueError(ERR_FILE_RECALL_FAIL)
        Catch ex As Exception
            MessageToMonitor("An error ocurred during file recall!")
            EnQueueError(ERR_FILE_RECALL_FAIL)
        Finally
            splashScreen.Dispose()

            If Not splashScreen Is Nothing Then
                splashScreen = Nothing
            End If
        End Try
    End Sub

    '**************************************************************************
    ' Procedure: EnQueueError
    ' Purpose:  Puts an error message on the error queue
    ' Parameters:  errName - A string containing the error message
    '**************************************************************************
    Private Sub EnQueueError(ByVal errName As String)

        Try
            Monitor.Enter(errQ)
            errQ.Enqueue(errName)

        Catch ex As Exception
        Finally
            Monitor.Exit(errQ)
        End Try

    End Sub

    '**************************************************************************
    ' Procedure: DeQueueError
    ' Purpose:  Gets an error message off the error queue
    ' Returns: String, containing the next error message
    '**************************************************************************
    Private Function DeQueueError() As String

        Try
            Monitor.Enter(errQ)
            'Get an error message off the queue   
            If errQ.Count > 0 Then
                Return CType(errQ.Dequeue(), String)
            Else
                Return ERR_NO_ERROR
            End If
        Finally
            Monitor.Exit(errQ)
        End Try

    End Function

    '**************************************************************************
    ' Procedure: ParseInputData
    ' Purpose: Takes the input data string and parses it into the corresponding 
    '          command code.  Also sets the class-level parameter variable.
    ' Parameters: inData:   The string to be parsed
    ' Returns:   The command code corresponding to inData.  Returns -1 if inData
    '            is not a recognized command code.
    '**************************************************************************
    Private Function ParseInputData(ByVal inData As String) As Int32
        'The parameter keeps its case: a file name may need it
        Dim origData As String = inData
        inData = inData.ToUpper
        Dim cmdNumber As Int32 = -1
        param = "NONE"
        Dim j As Int32
        Dim k As Int32
        Dim hasParam As Boolean = True

        'The following are read commands
        If inData.IndexOf("ERR?") <> -1 Then
            j = inData.IndexOf("ERR?")
            k = j + 4
            cmdNumber = CMD_Q_ERR
            hasParam = False
            ' The following are write commands
        ElseIf inData.IndexOf("FREC") <> -1 Then
            j = inData.IndexOf("FREC")
            k = j + 4
            cmdNumber = CMD_FREC
        ElseIf inData.IndexOf("AST?") <> -1 Then
            j = inData.IndexOf("AST?")
            k = j + 4
            cmdNumber = CMD_Q_AST
            hasParam = False
        ElseIf inData.IndexOf("CHAN1:POW") <> -1 Then
            j = inData.IndexOf("CHAN1:POW")
            k = j + 9
            cmdNumber = CMD_CH1_POW
        ElseIf inData.IndexOf("CHAN2:POW") <> -1 Then
            j = inData.IndexOf("CHAN2:POW")
            k = j + 9
            cmdNumber = CMD_CH2_POW
        ElseIf inData.IndexOf("CHAN1:IPOW") <> -1 Then
            j = inData.IndexOf("CHAN1:IPOW")
            k = j + 10
            cmdNumber = CMD_CH1_IPOW
        ElseIf inData.IndexOf("CHAN2:IPOW") <> -1 Then
            j = inData.IndexOf("CHAN2:IPOW")
            k = j + 10
            cmdNumber = CMD_CH2_IPOW
        ElseIf inData.IndexOf("CHAN1:BAUT") <> -1 Then
            j = inData.IndexOf("CHAN1:BAUT")
            k = j + 10
            cmdNumber = CMD_CH1_BAUT
        ElseIf inData.IndexOf("CHAN2:BAUT") <> -1 Then
            j = inData.IndexOf("CHAN2:BAUT")
            k = j + 10
            cmdNumber = CMD_CH2_BAUT
        ElseIf inData.IndexOf("CHAN1:AAB") <> -1 Then
            j = inData.IndexOf("CHAN1:AAB")
            k = j + 9
            cmdNumber = CMD_CH1_AAB
        ElseIf inData.IndexOf("CHAN2:AAB") <> -1 Then
            j = inData.IndexOf("CHAN2:AAB")
            k = j + 9
            cmdNumber = CMD_CH2_AAB
        Else
            hasParam = False
        End If
        If hasParam Then
            param = origData.Substring(k)
            param = param.Trim(" "c)
            param = param.Trim(Chr(10))
        End If
        DebugToMonitor("CMD: " + cmdNumber.ToString + " Param: " & param)
        Return cmdNumber
    End Function

    '**************************************************************************
    ' Procedure: ExecuteCommand
    ' Purpose: Takes the command code and executes the command
    ' In: cmdNumber:  The command code
    '**************************************************************************
    Private Function ExecuteCommand(ByVal cmdNumber As Int32) As Int32
        Try
            If cmdNumber = CMD_Q_ERR Then
                'Check the error queue - if there's an error message, put it
                'on the monitor.  Also transmit the string to the client.
                Dim s As String
                Dim outData() As Byte
                s = DeQueueError()
                outData = System.Text.Encoding.ASCII.GetBytes(vbCrLf + s)
                remoteStream.Write(outData, 0, outData.Length)
                ServerToMonitor(s)
            ElseIf cmdNumber = CMD_FREC Then
                '**********************************************************
                'The class level variable param contains the path and
                'filename of the setting file to be loaded
                '**********************************************************
                RemoteFileOpen(param)
            ElseIf cmdNumber = CMD_Q_AST Then
                'Check to see if an autoset is in progress.
                'Return the autoset status to the client.
                Dim s As String
                Dim outData() As Byte
                Dim asi As DriverAutosetCmdInfo
                asi = myInstr.AsyncCmdInfo()
                If asi.CommandStatus = CommandStatusType.CommandError Then
                    s = asi.AutosetStatus.ToString
                Else
                    s = asi.CommandStatus.ToString
                End If
                outData = System.Text.Encoding.ASCII.GetBytes(vbCrLf + s)
                remoteStream.Write(outData, 0, outData.Length)
                ServerToMonitor(s)
            ElseIf cmdNumber = CMD_CH1_POW Then
                Dim p As Double
                p = CDbl(param)
                myInstr.Channel(0).ChanOutputLevel = p
            ElseIf cmdNumber = CMD_CH2_POW Then
                Dim p As Double
                p = CDbl(param)
                myInstr.Channel(1).ChanOutputLevel = p
            ElseIf cmdNumber = CMD_CH1_IPOW Then
                Dim p As Double
                p = CDbl(param)
                myInstr.Channel(0).ChanInputLevel = p
            ElseIf cmdNumber = CMD_CH2_IPOW Then
                Dim p As Double
                p = CDbl(param)
                myInstr.Channel(1).ChanInputLevel = p
            ElseIf cmdNumber = CMD_CH1_BAUT Then
                'Begin the autoset process on channel 1.  Note that the autoset state
                'can be queried via command "AST?"
                myInstr.Channel(0).BeginAutoSet()
            ElseIf cmdNumber = CMD_CH2_BAUT Then
                'Begin the autoset process on channel 2.  Note that the autoset state
                'can be queried via command "AST?"
                myInstr.Channel(1).BeginAutoSet()
            ElseIf cmdNumber = CMD_CH1_AAB Then
                'Cancel an autoset action on the specified channel
                myInstr.Channel(0).CancelAutoSet()
            ElseIf cmdNumber = CMD_CH2_AAB Then
                'Cancel an autoset action on the specified channel
                myInstr.Channel(1).CancelAutoSet()
            Else
                WriteToMonitor("FATAL ERROR!" + vbCr + vbLf)
            End If
        Catch ex As PropOutOfRangeException
            MessageToMonitor("Data out of range error")
            EnQueueError(ERR_PARAM_OOR)
        Catch ex As InvalidCastException
            MessageToMonitor("Invalid parameter error!")
            EnQueueError(ERR_PARAM_ERR)
        Catch ex As Exception
            MessageToMonitor("An error ocurred during command execution!")
            EnQueueError(ERR_EXECUTION_ERR)
        Finally
        End Try
    End Function

    '**************************************************************************
    ' Procedure: tcpThreadBody()
    ' Purpose: This sub is executed by the separate thread.
    '          This thread's purpose is to get an input stream from the 
    '          client, and parse it as if it came from the keyboard.  Thereby,
    '          the client's have the same access as the keyboard.  All
    '          strings coming in from the client should terminated by CRLF
    '          Strings to the client also need to be terminated by CRLF
    '**************************************************************************
    Private Sub tcpThreadBody()
        'The thread body will be a Sub with no arguments or return value. 
        'When it returns, the thread will terminate. 
        Try
            Dim cmdNum As Int32
            Dim chars As IEnumerator
            Dim curChar As Char
            Dim bytes() As Byte
            Dim cnt As Int32
            Dim inData As String = Nothing
            Dim msg As String = Nothing
            Dim outData() As Byte

            RetrieveIpAddress()

            ' Create the server
            If m_bCmdLine Then
                server = New TcpListener(IPAddress.Any, m_iPort)
            Else
                server = New TcpListener(IPAddress.Any, 6002)
            End If
            server.Start()

            ' Buffer for reading data
            bytes = New [Byte](1024) {}

            Do
                MessageToMonitor("Waiting for a client connection...")
                SetClientStatus(System.Drawing.Color.Red, "Waiting for a client connection...")
                client = server.AcceptTcpClient()
                MessageToMonitor("Client connected.")
                SetClientStatus(System.Drawing.Color.Green, "Client connected.")
                inData = Nothing
                msg = Nothing
                remoteStream = client.GetStream()
                Dim strmBytes() As Byte

                Try
                    'Give user a prompt
                    outData = System.Text.Encoding.ASCII.GetBytes("SR5500> ")
                    remoteStream.Write(outData, 0, outData.Length)

                    'Read the client's request string into the buffer
                    cnt = remoteStream.Read(bytes, 0, bytes.Length)
                    Dim bEnterHit As Boolean
                    bEnterHit = False
                    Do While cnt <> 0
                        inData = System.Text.Encoding.ASCII.GetString(bytes, 0, cnt)
                        chars = inData.GetEnumerator()
                        Do While chars.MoveNext()
                            curChar = CType(chars.Current, Char)
                            If curChar = vbCr And Not (msg = Nothing) Then
                                'User has pressed the enter key.  Parse and execute the
                                'commands.
                                ClientToMonitor(String.Format("{0}", msg))
                                cmdNum = ParseInputData(msg)

                                If cmdNum = -1 Then
                                    MessageToMonitor(ERR_COMMAND_ERR)
                                    EnQueueError(ERR_COMMAND_ERR)
                                Else
                                    ExecuteCommand(cmdNum)
                                End If

                                strmBytes = System.Text.Encoding.ASCII.GetBytes(vbCrLf + "SR5500> ")
                                remoteStream.Write(strmBytes, 0, strmBytes.Length)
                                msg = Nothing
                                bEnterHit = True
                            End If
                            If (curChar = vbBack And Not (msg = Nothing) AndAlso msg.Length > 0) Then
                                'User has pressed the backspace key. Back up the received input,
                                'remove the backspace character as well as the one before it. Also
                                'send appropriate characters to the client to remove the backspaced
                                'characters from the client terminal.
                                msg = msg.Remove(msg.Length - 1, 1)
                                strmBytes = System.Text.Encoding.ASCII.GetBytes(vbBack & " " & vbBack)
                                remoteStream.Write(strmBytes, 0, strmBytes.Length)
                            End If
                            If Not (curChar = vbCr) And Not (curChar = vbLf) And Not (curChar = vbBack) Then
                                msg = msg + curChar
                                strmBytes = System.Text.Encoding.ASCII.GetBytes(curChar)
                                remoteStream.Write(strmBytes, 0, strmBytes.Length)
                            End If
                        Loop

                        cnt = remoteStream.Read(bytes, 0, bytes.Length)
                    Loop
                Catch objExc As IOException
                    Trace.Write("Info: Client connection lost")
                Catch objExc As ObjectDisposedException
                    Trace.Write("Info: Client connection closed")
                End Try
                If Me.IsDisposed Then Exit Do
                'If the code gets here, the client has disconnected,
                'so close the stream and socket object and look for another connection
                client.Close()
            Loop
        Catch objExc As ThreadAbortException
            Trace.Write("Info: Aborting Thread")
        Catch objExc As SocketException
            Trace.Write("Info: Aborting thread (socket closed)")
        End Try
    End Sub

#End Region

#Region "form-level monitor message to screen code"
    '**************************************************************************
    ' Procedure: WriteToMonitor
    ' Purpose:  Puts the message indicated by the parameter on the monitor control
    ' Parameters:  s - A string containing the message to put on the monitor
    '**************************************************************************
    Private Sub WriteToMonitor(ByVal s As String)

        'The server thread writes here too: the text box is changed on its own thread
        If txtMonitor.InvokeRequired Then
            txtMonitor.BeginInvoke(New Action(Of String)(AddressOf WriteToMonitor), s)
            Return
        End If

        Try
            Monitor.Enter(Me)
            txtMonitor.AppendText(s)
            txtMonitor.Select(txtMonitor.TextLength, 0)
            txtMonitor.ScrollToCaret()
        Catch ex As Exception
        Finally
            Monitor.Exit(Me)
        End Try

    End Sub

    '**************************************************************************
    ' Procedure: MessageToMonitor
    ' Purpose:  Puts the message indicated by the parameter on the monitor control
    ' Parameters:  s - A string containing the message to put on the monitor
    '**************************************************************************
    Private Sub MessageToMonitor(ByVal s As String)

        If EnableMonitorMessages Then
            WriteToMonitor("Message: " + s + vbCr + vbLf)
        End If

    End Sub

    '**************************************************************************
    ' Procedure: ClientToMonitor
    ' Purpose:  Puts a message received from the client onto the monitor control
    ' Parameters:  s - A string containing the message to put on the monitor
    '**************************************************************************
    Private Sub ClientToMonitor(ByVal s As String)

        WriteToMonitor("Client> " + s + vbCr + vbLf)

    End Sub

    '**************************************************************************
    ' Procedure: ServerToMonitor
    ' Purpose:  Puts a message sent to the client onto the monitor control
    ' Parameters:  s - A string containing the message to put on the monitor
    '**************************************************************************
    Private Sub ServerToMonitor(ByVal s As String)

        WriteToMonitor("Server> " + s + vbCr + vbLf)
    End Sub

    '**************************************************************************
    ' Procedure: DebugToMonitor 
    ' Purpose:  Puts a debug message onto the monitor if debug is enabled
    ' Parameters:  s - A string containing the message to put on the monitor
    '**************************************************************************
    Private Sub DebugToMonitor(ByVal s As String)
    End Sub

    Private Sub SetClientStatus(ByVal clr As System.Drawing.Color, ByVal s As String)
        If lblClientServerStatus.InvokeRequired Then
            lblClientServerStatus.BeginInvoke(New Action(Of System.Drawing.Color, String)(AddressOf SetClientStatus), clr, s)
        Else
            lblClientServerStatus.ForeColor = clr
            lblClientServerStatus.Text = s
        End If
    End Sub

    Private Sub RetrieveIpAddress()

        Try
            Dim ipArr() As System.Net.IPAddress
            Dim ipHost2 As System.Net.IPHostEntry
            Dim idx As Int32
            Dim hname As String

            Dim objAL As New Collections.ArrayList
            hname = Dns.GetHostName()
            ipHost2 = Dns.GetHostByName(hname)
            ipArr = ipHost2.AddressList

            Trace.Write(vbCr + "IP address list : ")

            For idx = 0 To ipArr.Length - 1
                Trace.Write(String.Format("{0}", ipArr(idx)))
            Next

            sIpAddress = String.Format("{0}", ipArr(ipArr.Length - 1))
        Catch objEx As Exception
            MsgBox("An error occurred while trying to fetch the IP(s) of this machine." + vbCr + vbLf + vbCr + vbLf + objEx.Message)
        End Try
    End Sub

    Dim sIpAddress As String

    Private Sub GetRegIPSetting()
        Dim rootKey As RegistryKey = Registry.LocalMachine.OpenSubKey(RegistryKeyRoot)
        If rootKey Is Nothing Then Return
        Dim commKey As RegistryKey = rootKey.OpenSubKey(Communication_Setting)
        If Not commKey Is Nothing Then
            sr5500IpAddress = CStr(commKey.GetValue("IP Address"))
            commKey.Close()
        End If
        rootKey.Close()
    End Sub
#End Region

#Region "event handler for asynchronous communication events"
    '**************************************************************************
    '  Procedure: chkEnableMessabes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) 
    '  Purpose:  Handles a click of the checkbox, 
    '**************************************************************************
    Private Sub chkEnableMessabes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableMessages.CheckedChanged
        If EnableMonitorMessages Then
            EnableMonitorMessages = False
        Else
            EnableMonitorMessages = True
        End If
    End Sub

    '**************************************************************************
    '  Procedure: instrOperation_OnProgressWrite(ByVal sender As Object, ByVal args As Miroria.WirelessChEmulator.DriverFunction.ProgressEventArgs) 
    '  Purpose:  Writes progress messages to the splash screen.  Also loops
    '            DoEvents so that the GUI is responsive.
    '**************************************************************************
    Private Sub instrOperation_OnProgressWrite(ByVal sender As Object, ByVal args As Miroria.WirelessChEmulator.DriverFunction.ProgressEventArgs) Handles instrOperation.OnProgressWrite
        splashScreen.LabelSpashText.Text = args.Message
        splashScreen.progBar.Value = CInt(args.PercentComplete)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

#Region "Form-level GUI component event handling code"
    '**************************************************************************
    '  Procedure: cmdSaveMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    '  Purpose:  Handles click of the Save Monitor to File button
    '**************************************************************************
    Private Sub cmdSaveMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveMonitor.Click
        Dim dlg As New SaveFileDialog()
        dlg.Filter = "Log files (*.log)|*.log|Text files (*.txt)|*.txt|All files (*.*)|*.*"
        dlg.FileName = "Monitor.log"

        If (dlg.ShowDialog() = DialogResult.OK And dlg.FileName.Length > 0) Then
            Me.txtMonitor.SaveFile(dlg.FileName, RichTextBoxStreamType.PlainText)
        End If
    End Sub

    '**************************************************************************
    '  Procedure: Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
    '  Purpose:  Handles a resize of the form
    '  Calls:   formResize()
    '**************************************************************************
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        formResize()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "code for calcing the instance number"
    Public Shared Function calcInstanceNum(ByVal pList() As Process, ByRef iInstNum As Int32) As Boolean
        Dim idx As Int32
        Dim pnums() As Boolean

        Dim i As Int32
        Dim j As Int32
        Dim k As Int32

        For idx = 0 To pList.GetUpperBound(0)
            If pList(idx).MainWindowTitle <> "" Then
                i = pList(idx).MainWindowTitle.IndexOf("(")
                j = pList(idx).MainWindowTitle.IndexOf(")")
                If i <> -1 And j <> -1 Then
                    Dim strNum As String
                    strNum = pList(idx).MainWindowTitle.Substring(i + 1, j - i - 1)

                    If Not IsNumeric(strNum) Then
                        MsgBox("Error parsing process index from the process array.  Process.MainWindowTitle=" + Chr(34) + pList(idx).MainWindowTitle + Chr(34) + ".  Item enclosed in () is not a valid index.  This instance will be aborted.")
                        Return False
                    End If

                    k = CInt(strNum)

                    If pnums Is Nothing Then
                        ReDim pnums(k)
                        pnums(k) = True
                    ElseIf pnums.GetUpperBound(0) < k Then
                        ReDim Preserve pnums(k)
                        pnums(k) = True
                    Else
                        pnums(k) = True
                    End If
                Else
                    If pnums Is Nothing Then
                        ReDim pnums(0)
                        pnums(0) = True
                    ElseIf pnums.GetUpperBound(0) < 0 Then
                        ReDim pnums(0)
                        pnums(0) = True
                    Else
                        pnums(0) = True
                    End If
                End If
            End If
        Next

        Dim str As String
        str = ""

        If pnums Is Nothing Then ReDim pnums(0)

        For idx = 0 To pnums.GetUpperBound(0)
            str += "pnums(" + idx.ToString + ")=" + pnums(idx).ToString + vbCr + vbLf
        Next

        For idx = 1 To pnums.GetUpperBound(0)
            If Not pnums(idx) Then Exit For
        Next

        iInstNum = idx

        Return True
    End Function
#End Region

#Region "code for API panel"

    Private Sub btnAPIPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPIPanel.Click

        myInstr.LaunchAPIFrontPanel()

    End Sub

#End Region
End Class
