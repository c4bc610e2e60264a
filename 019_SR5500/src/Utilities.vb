' Shared helpers for per-unit trace and communication logs, error reporting, the coupled-parameter
' log window and form centring. Writer slots are indexed by unit number 0 to 3: StartTraces
' attaches an instrument's listeners to them and opens files, Trace writes to them, and EndTraces
' detaches and empties them. Errors are traced and then shown in a blocking form or message box.
' Coupled-parameter messages feed one log form shown modally on its own thread, which is torn down
' when the form closes so a later message can build a new one.
Imports System.Threading
Imports System.ComponentModel


Public Class Utilities
    Public Const DEBUG_PDP_VALUES As Boolean = False
    Public Const DEBUG_MONITOR_USAGE As Boolean = False
    Public Const DEBUG_QUEUE_SIZES As Boolean = False
    Public Const DEBUG_TRACE_RAW_PDP_DATA As Boolean = False
    Public Const DEBUG_DEE As Boolean = False
    
    ''' <summary>
    ''' A smaller value marks a more important message, because Trace writes only when the level is
    ''' at or below TraceLevel; with the default Medium, Low and Medium messages are written and
    ''' High ones are dropped.
    ''' </summary>
    Enum TraceLevels
        Low
        Medium
        High
    End Enum
    Private Shared m_objTraceWriterUnit1 As New clsMyTextWriter()
    Private Shared m_objTraceWriterUnit2 As New clsMyTextWriter()
    Private Shared m_objTraceWriterUnit3 As New clsMyTextWriter()
    Private Shared m_objTraceWriterUnit4 As New clsMyTextWriter()
    Private Shared m_TraceLevel As TraceLevels = TraceLevels.Medium
    ''' <summary>
    ''' Indexed by unit number, so units run from 0 to 3; EndTraces sets an entry to Nothing, which
    ''' Trace checks for.
    ''' </summary>
    Private Shared m_objTraceWriter() As clsMyTextWriter = {m_objTraceWriterUnit1, m_objTraceWriterUnit2, m_objTraceWriterUnit3, _
                                                            m_objTraceWriterUnit4}
    Private Shared m_objCommLogWriterUnit1 As New clsMyTextWriter()
    Private Shared m_objCommLogWriterUnit2 As New clsMyTextWriter()
    Private Shared m_objCommLogWriterUnit3 As New clsMyTextWriter()
    Private Shared m_objCommLogWriterUnit4 As New clsMyTextWriter()
    Private Shared m_objCommLogWriter() As clsMyTextWriter = {m_objCommLogWriterUnit1, m_objCommLogWriterUnit2, m_objCommLogWriterUnit3, _
                                                              m_objCommLogWriterUnit4}
    Friend Shared m_Counter As Integer = 0
    Friend Shared WithEvents m_frmCoupledParamMessage As frmCoupledParamLog
    Private Shared WithEvents frmMessage As frmMessage
    Private Shared m_sErrMsg As String
    Private Shared m_sErrMsgFirst As String
    Private Shared CoupledParamMessageThread As Thread

    Friend Shared Property sErrMsg() As String
        Get
            Return m_sErrMsg
        End Get
        Set(ByVal Value As String)
            m_sErrMsg = Value
        End Set
    End Property

    Public Shared ReadOnly Property CommTraceWriter(ByVal iUnitNum As Integer) As clsMyTextWriter
        Get
            Return m_objCommLogWriter(iUnitNum)
        End Get
    End Property


    Public Shared ReadOnly Property TraceWriter(ByVal iUnitNum As Integer) As clsMyTextWriter
        Get
            Return m_objTraceWriter(iUnitNum)
        End Get
    End Property
    Public Shared Property TraceLevel() As TraceLevels
        Get
            Return m_TraceLevel
        End Get
        Set(ByVal Value As TraceLevels)
            m_TraceLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' Turns every lone CR, lone LF or CR LF pair into exactly one CR LF, so "a" CR "b" LF "c" CR
    ''' LF "d" comes back as a, b, c and d separated by three CR LF pairs. The early return for an
    ''' empty message matters because the loop reads msg(0) before any length check.
    ''' </summary>
    Public Shared Function reformatAPIErrorMessage(ByVal msg As String) As String
        If msg = "" Then Return ""

        Dim i As Integer = 0
        Dim c As Integer = msg.Length()
        Dim m As String = ""
        While 1
            If msg(i) = vbCr Then
                m = m + vbCr + vbLf
                i = i + 1
                If (i = c) Then Exit While
                If (msg(i) = vbLf) Then
                    i = i + 1
                    If (i = c) Then Exit While
                End If
            ElseIf msg(i) = vbLf Then
                m = m + vbCr + vbLf
                i = i + 1
                If (i = c) Then
                    Exit While
                End If
            Else
                m = m + msg(i)
                i = i + 1
                If (i = c) Then
                    Exit While
                End If
            End If

        End While

        reformatAPIErrorMessage = m
    End Function

    ''' <summary>
    ''' Drops the message when condition is False, when level ranks below the global TraceLevel, or
    ''' when the unit's writer slot is empty. Any exception from the lookup or the write, such as an
    ''' index outside 0 to 3, is swallowed so tracing never interrupts the caller.
    ''' </summary>
    Public Shared Sub Trace(ByVal iUnitNum As Integer, ByVal condition As Boolean, ByVal text As String, Optional ByVal level As TraceLevels = TraceLevels.Medium)
        If condition = False Then Exit Sub
        If Not m_objTraceWriter Is Nothing Then
            If level <= m_TraceLevel Then
                Try
                    If (Not IsNothing(m_objTraceWriter(iUnitNum))) Then
                        m_objTraceWriter(iUnitNum).WriteLine(DateString & " " & TimeString & " GUI (Unit " & iUnitNum.ToString() + ") --> " & text)
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Public Shared Sub MiroriaErrorMessage(ByVal iUnitNum As Integer, ByVal sErrMsg As String, Optional ByVal bDetailed As Boolean = False, Optional ByVal sStackTraceMsg As String = "", Optional ByVal sCommTrace As String = "")
        ' The unit prefix is added only when more than one unit is configured: -1 means no prefix,
        ' 100 means all units, and any other value is shown one-based, so unit 2 appears as "Unit
        ' 3 : ".
        If iUnitNum <> -1 And MainMod.NumberOfUnits > 1 Then
            If iUnitNum = 100 Then
                sErrMsg = "All Units : " + sErrMsg
            Else
                sErrMsg = "Unit " + (iUnitNum + 1).ToString + " : " + sErrMsg
            End If
        End If

        If bDetailed Then
            ' The constructor is picked by which extra texts are present; a comm trace given
            ' without a stack trace is not passed on, and the form gets the message alone.
            If (sStackTraceMsg <> "") And (sCommTrace <> "") Then
                frmMessage = New frmMessage(sErrMsg, sStackTraceMsg, sCommTrace)
            ElseIf (sStackTraceMsg <> "") And (sCommTrace = "") Then
                frmMessage = New frmMessage(sErrMsg, sStackTraceMsg)

            ElseIf (sStackTraceMsg = "") And (sCommTrace = "") Then
                frmMessage = New frmMessage(sErrMsg)
            Else
                frmMessage = New frmMessage(sErrMsg)
            End If
            ' Units 1 to 3 trace to their own log; unit 0, -1, 100 or any other value writes the
            ' same text to every configured unit's log.
            If (iUnitNum <> 0) And (iUnitNum < 4) And (iUnitNum >= 0) Then
                Utilities.Trace(iUnitNum, True, "Utilities.MiroriaErrorMessage: sErrMsg=" + sErrMsg + Chr(13) + Chr(10) + "sStackTraceMsg=" + sStackTraceMsg)
            Else
                For iii As Integer = 0 To MainMod.NumberOfUnits - 1
                    Utilities.Trace(iii, True, "Utilities.MiroriaErrorMessage: sErrMsg=" + sErrMsg + Chr(13) + Chr(10) + "sStackTraceMsg=" + sStackTraceMsg)
                Next
            End If

            frmMessage.TopMost = True
            frmMessage.ShowDialog()
            frmMessage.Dispose()

        Else
            If (iUnitNum <> 0) And (iUnitNum < 4) And (iUnitNum >= 0) Then
                Utilities.Trace(iUnitNum, True, "Utilities.MiroriaErrorMessage: sErrMsg=" + sErrMsg + Chr(13) + Chr(10) + "sStackTraceMsg=" + sStackTraceMsg)
            Else
                For iii As Integer = 0 To MainMod.NumberOfUnits - 1
                    Utilities.Trace(iii, True, "Utilities.MiroriaErrorMessage: sErrMsg=" + sErrMsg + Chr(13) + Chr(10) + "sStackTraceMsg=" + sStackTraceMsg)
                Next
            End If

            MessageBox.Show(sErrMsg, "Error")
        End If
    End Sub
    ''' <summary>
    ''' Always traces to the unit's log first, then shows the text in the shared log form unless
    ''' messages are ignored globally or this unit's configuration turns display off.
    ''' </summary>
    Public Shared Sub CoupledParamMessage(ByVal ErrMsg As String, ByVal iUnitNum As Integer, ByVal sUnitNum As String)
        sErrMsg = ErrMsg
        Utilities.Trace(iUnitNum, True, "Utilities.CoupledParamMessage: sErrMsg=" + sErrMsg)
        If MainMod.CoupledParamMessageIgnoreCopletely = True Then
            Exit Sub
        End If
        If (MainMod.ConfigOptions(iUnitNum).DisplayCoupledParameterMessage) Then
            ' Form and thread are created together, and only when both references are empty;
            ' startCoupledParamMessageThread clears them when the window ends, so the next message
            ' builds a fresh pair.
            If m_frmCoupledParamMessage Is Nothing And CoupledParamMessageThread Is Nothing Then
                m_frmCoupledParamMessage = New frmCoupledParamLog
                CoupledParamMessageThread = New Thread(AddressOf startCoupledParamMessageThread)
            End If
            Dim frmLog As frmCoupledParamLog = m_frmCoupledParamMessage
            Dim thrLog As Thread = CoupledParamMessageThread
            If frmLog Is Nothing Or thrLog Is Nothing Then Exit Sub
            ' A thread not yet started is started, which shows the form, and the line is added; a
            ' suspended thread is resumed without adding this line; otherwise the line is appended
            ' to the open form.
            If Not thrLog.IsAlive Then
                thrLog.Start()
                frmLog.AddLine(sErrMsg, sUnitNum)
            ElseIf (thrLog.ThreadState = ThreadState.Suspended) Then
                thrLog.Resume()
            Else
                frmLog.AddLine(sErrMsg, sUnitNum)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Suite-wide variant: traces to every configured unit's log and, unless suite messages are
    ''' ignored, feeds the same shared form and thread without any per-unit display check.
    ''' </summary>
    Public Shared Sub CoupledParamSuiteMessage(ByVal ErrMsg As String, ByVal sUnitNum As String)
        sErrMsg = ErrMsg
        For iii As Integer = 0 To MainMod.NumberOfUnits - 1
            Utilities.Trace(iii, True, "Utilities.CoupledParamMessage: sErrMsg=" + sErrMsg)
        Next
        If MainMod.CoupledParamSuiteMessageIgnore = True Then
            Exit Sub
        End If

        If m_frmCoupledParamMessage Is Nothing And CoupledParamMessageThread Is Nothing Then
            m_frmCoupledParamMessage = New frmCoupledParamLog
            CoupledParamMessageThread = New Thread(AddressOf startCoupledParamMessageThread)
        End If
        Dim frmLog As frmCoupledParamLog = m_frmCoupledParamMessage
        Dim thrLog As Thread = CoupledParamMessageThread
        If frmLog Is Nothing Or thrLog Is Nothing Then Exit Sub
        If Not thrLog.IsAlive Then
            thrLog.Start()
            frmLog.AddLine(sErrMsg, sUnitNum)
        ElseIf (thrLog.ThreadState = ThreadState.Suspended) Then
            thrLog.Resume()
        Else
            frmLog.AddLine(sErrMsg, sUnitNum)
        End If
    End Sub
    ''' <summary>
    ''' The DontShow choice is copied to the display option of all four units, so ticking it
    ''' suppresses later coupled-parameter windows for every unit and clearing it enables them
    ''' again.
    ''' </summary>
    Friend Shared Sub m_frmCoupledParamMessage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_frmCoupledParamMessage.Closing
        If m_frmCoupledParamMessage IsNot Nothing Then
            For iii As Integer = 0 To 3
                If m_frmCoupledParamMessage.DontShow Then
                    MainMod.ConfigOptions(iii).DisplayCoupledParameterMessage = False
                Else
                    MainMod.ConfigOptions(iii).DisplayCoupledParameterMessage = True
                End If
            Next
        End If

    End Sub

    Friend Shared Sub m_frmCoupledParamMessage_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_frmCoupledParamMessage.Closed
        m_frmCoupledParamMessage = Nothing
    End Sub
    ''' <summary>
    ''' Connects the instrument's driver and communication tracing to this unit's two writers and
    ''' opens their log files next to the executable, each starting with a new-session banner.
    ''' </summary>
    Public Shared Sub StartTraces(ByVal objFader As Miroria.WirelessChEmulator.SR5500, ByVal iUnitNum As Integer)
        objFader.Operation.Listener = New Miroria.WirelessChEmulator.Framework.MiroriaTraceListener("trListen", m_objTraceWriter(iUnitNum), Diagnostics.TraceLevel.Verbose)
        objFader.Operation.IsDriverTraceEnabled = True
        objFader.Operation.Listener.ReportToConsole = True
        objFader.Operation.Listener.ReportTime = True

        'If two applications with the same class instance are running the fader API, write their traces to separate files.
        '====================================================================================================================
        Dim strInstanceNum As String
        ' Instance 0 adds no number to the file names, so instance 0 and unit 1 give
        ' TraceLogUnit1.log while instance 2 and unit 1 give TraceLog2Unit1.log.
        If InstanceNum = 0 Then
            strInstanceNum = ""
        Else
            strInstanceNum = InstanceNum.ToString()
        End If
        m_objTraceWriter(iUnitNum).StartTraceToFile(Application.StartupPath & "\TraceLog" & strInstanceNum & "Unit" & iUnitNum.ToString() & ".log")
        m_objTraceWriter(iUnitNum).WriteLine("******************************************************************")
        m_objTraceWriter(iUnitNum).WriteLine("                     New Session Started                          ")
        m_objTraceWriter(iUnitNum).WriteLine("                     " & DateString & " " & TimeString)
        m_objTraceWriter(iUnitNum).WriteLine("******************************************************************")
        objFader.Comm.Listener = New Miroria.Communication.MiroriaIOTraceListener("trCommListen", m_objCommLogWriter(iUnitNum), Diagnostics.TraceLevel.Verbose)
        objFader.Comm.IsCommTraceEnabled = True
        objFader.Comm.Listener.ReportTime = True
        objFader.Comm.Listener.ReportToConsole = True

        m_objCommLogWriter(iUnitNum).StartTraceToFile(Application.StartupPath & "\CommLog" & strInstanceNum & "Unit" & iUnitNum.ToString() & ".log")

        m_objCommLogWriter(iUnitNum).WriteLine("******************************************************************")
        m_objCommLogWriter(iUnitNum).WriteLine("                     New Session Started                          ")
        m_objCommLogWriter(iUnitNum).WriteLine("                     " & DateString & " " & TimeString)
        m_objCommLogWriter(iUnitNum).WriteLine("******************************************************************")
    End Sub

    ''' <summary>
    ''' Disables both trace paths on the instrument, closes the files and empties this unit's writer
    ''' slots; after that Trace silently skips the unit.
    ''' </summary>
    Public Shared Sub EndTraces(ByVal objFader As Miroria.WirelessChEmulator.SR5500, ByVal iUnitNum As Integer)
        objFader.Operation.IsDriverTraceEnabled = False
        objFader.Operation.Listener = Nothing
        m_objTraceWriter(iUnitNum).StopTraceToFile()
        m_objTraceWriter(iUnitNum) = Nothing
        objFader.Comm.IsCommTraceEnabled = False
        objFader.Comm.Listener = Nothing
        m_objCommLogWriter(iUnitNum).StopTraceToFile()
        m_objCommLogWriter(iUnitNum) = Nothing
    End Sub

    ''' <summary>
    ''' Centres on the primary screen's full bounds; the divisions yield Doubles that are rounded
    ''' when assigned to Integer, so a 1080-pixel screen and a 401-pixel form give Top = 540 - 200.5
    ''' = 339.5, rounded to 340.
    ''' </summary>
    Public Shared Sub CenterPopScreen(ByRef objFrm As Form)
        Dim intDesktopH As Integer, intDesktopW As Integer
        intDesktopH = Screen.PrimaryScreen.Bounds.Height()
        intDesktopW = Screen.PrimaryScreen.Bounds.Width()
        objFrm.Top = intDesktopH / 2 - objFrm.Height / 2
        objFrm.Left = intDesktopW / 2 - objFrm.Width / 2
    End Sub
    Private Shared Sub frmMessage_IAmClosing() Handles frmMessage.IAmClosing

    End Sub
    Private Shared Sub startCoupledParamMessageThread()
        Try
            m_frmCoupledParamMessage.ShowDialog(MainForm)
        Catch ex As Exception When Type.GetType("Mono.Runtime") IsNot Nothing
            ' Mono's X11 driver lets each thread's loop take the X events of any window, and one of
            ' the main window's taken while it repaints can end this modal loop. The log stays up:
            ' a loop of this thread runs it until it is closed.
            Do While m_frmCoupledParamMessage IsNot Nothing AndAlso m_frmCoupledParamMessage.Visible
                Try
                    Application.Run(m_frmCoupledParamMessage)
                Catch exAgain As Exception
                End Try
            Loop
        End Try
        ' Clearing both references lets the next coupled-parameter message create a new form and
        ' thread; Abort targets this running thread, and the Finally still clears the thread
        ' reference when that raises its exception.
        Try
            m_frmCoupledParamMessage = Nothing
            CoupledParamMessageThread.Abort()
        Catch ex As Exception

        Finally
            CoupledParamMessageThread = Nothing
        End Try

    End Sub


End Class
