Imports System.Reflection
Imports System.Threading
Imports Infragistics.Win.UltraWinToolbars
Imports SR5500

Namespace App

    ''' <summary>
    ''' The program as its users start it: MainMod.Main on its own STA thread, behind the test's own
    ''' licence grant, with "-ami Tests" so that it keeps its settings under the registry key
    ''' SR5500_Tests. Modal windows that open while a test waits are recorded and closed.
    ''' </summary>
    Friend NotInheritable Class MainApp
        Implements IDisposable

        Private ReadOnly m_Thread As Thread
        Private m_ExitCode As Integer = -1
        Private m_Failure As Exception
        Private ReadOnly m_Closed As New List(Of String)
        Private ReadOnly m_Seen As New HashSet(Of Form)
        Private m_WatchModals As Boolean = True

        Public ReadOnly Form As frmMain
        ''' <summary>Called on a modal window's thread before it is closed; True leaves it to the handler.</summary>
        Public ModalHandler As Func(Of Form, Boolean)

        Public Sub New()
            Infragistics.Shared.UltraLicenseProvider.GrantedForTests = True
            ' The program runs Main once per process. What a new process gives it, and an earlier
            ' run in this one took away (the window's open flag, trace writers with no file
            ' open), is given back here.
            MainMod.IsMainFormOpen = True
            MainMod.MainForm = Nothing
            For Each name As String In {"m_objTraceWriter", "m_objCommLogWriter"}
                Dim writers() As clsMyTextWriter = CType(GetType(Utilities).GetField(name, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), clsMyTextWriter())
                For i As Integer = 0 To writers.Length - 1
                    If writers(i) IsNot Nothing Then writers(i).StopTraceToFile()
                    writers(i) = New clsMyTextWriter()
                Next
            Next
            m_Thread = New Thread(AddressOf RunMain)
            m_Thread.SetApartmentState(ApartmentState.STA)
            m_Thread.IsBackground = True
            m_Thread.Start()
            Dim watcher As New Thread(AddressOf WatchModals)
            watcher.IsBackground = True
            watcher.Start()

            Dim deadline As Date = Date.Now.AddSeconds(90)
            Do
                Dim candidate As frmMain = MainMod.MainForm
                If candidate IsNot Nothing AndAlso candidate.IsHandleCreated AndAlso candidate.Visible Then
                    Form = candidate
                    Exit Do
                End If
                If Not m_Thread.IsAlive Then Throw New Exception("Main ended before its window opened (exit code " & m_ExitCode & ")", m_Failure)
                If Date.Now > deadline Then Throw New TimeoutException("The main window did not open; modal windows closed: " & String.Join(", ", m_Closed))
                Thread.Sleep(100)
            Loop
            ' Returns once frmMain_Load has run and Application.Run pumps messages.
            Ui(Sub() Application.DoEvents())
        End Sub

        Private Sub RunMain()
            Try
                m_ExitCode = MainMod.Main(New String() {"-ami", "Tests"})
            Catch ex As Exception
                m_Failure = ex
            End Try
        End Sub

        ''' <summary>Closes any modal window (message box, dialog) that opens, and records its type.</summary>
        Private Sub WatchModals()
            Do While m_WatchModals
                Try
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' The progress bar closes itself when its job ends.
                        If f.Modal AndAlso f.IsHandleCreated AndAlso Not TypeOf f Is frmMain AndAlso Not TypeOf f Is frmProgressBar_Friend Then
                            Dim isNew As Boolean
                            SyncLock m_Closed
                                isNew = m_Seen.Add(f)
                                If isNew Then m_Closed.Add(f.GetType().Name & ": " & f.Text & AllText(f))
                            End SyncLock
                            Dim handler As Func(Of Form, Boolean) = ModalHandler
                            If isNew AndAlso handler IsNot Nothing AndAlso CBool(f.Invoke(handler, f)) Then Continue For
                            f.BeginInvoke(New Action(AddressOf f.Close))
                            Thread.Sleep(300)
                        End If
                    Next
                Catch ex As InvalidOperationException
                    ' The list of open forms changed while it was read.
                End Try
                Thread.Sleep(200)
            Loop
        End Sub

        Private Shared Function AllText(ByVal parent As Control) As String
            Dim text As String = ""
            For Each child As Control In parent.Controls
                text &= " | " & child.Text & AllText(child)
            Next
            Return text
        End Function

        ''' <summary>The modal windows closed so far, as "type: caption".</summary>
        Public Function TakeClosedModals() As List(Of String)
            SyncLock m_Closed
                Dim result As New List(Of String)(m_Closed)
                m_Closed.Clear()
                Return result
            End SyncLock
        End Function

        Public Sub Ui(ByVal action As Action)
            If Not Form.IsHandleCreated Then Throw New InvalidOperationException("The main window is gone; modal windows closed: " & String.Join(", ", m_Closed))
            Dim done As IAsyncResult = Form.BeginInvoke(action)
            If Not done.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("The window's thread did not answer")
            Form.EndInvoke(done)
        End Sub

        Public Function Ui(Of T)(ByVal getter As Func(Of T)) As T
            Dim result As T
            Ui(Sub() result = getter())
            Return result
        End Function

        ''' <summary>Clicks a tool of the main window's tool bar and menus (MainMenu_ToolClick).</summary>
        Public Sub ClickTool(ByVal key As String)
            Ui(Sub()
                   Dim tool As ToolBase = Form.UltraToolbarsManager1.Tools(key)
                   Dim handler As MethodInfo = GetType(frmMain).GetMethod("MainMenu_ToolClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                   Try
                       handler.Invoke(Form, New Object() {Form.UltraToolbarsManager1, New ToolClickEventArgs(tool)})
                   Catch ex As TargetInvocationException
                       Throw New Exception(key & ": " & ex.InnerException.Message, ex.InnerException)
                   End Try
               End Sub)
        End Sub

        ''' <summary>Closes the main window as the user does and returns Main's exit code.</summary>
        Public Function Close() As Integer
            If m_Thread.IsAlive AndAlso Form.IsHandleCreated Then
                Ui(Sub()
                       MainMod.APIInterface.IsDirty = False
                       Form.Close()
                   End Sub)
            End If
            If Not m_Thread.Join(60000) Then Throw New TimeoutException("Main did not end after its window closed; modal windows closed: " & String.Join(", ", m_Closed))
            If m_Failure IsNot Nothing Then Throw New Exception("Main failed", m_Failure)
            Return m_ExitCode
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If m_Thread.IsAlive AndAlso Form.IsHandleCreated Then Close()
            Finally
                m_WatchModals = False
                Infragistics.Shared.UltraLicenseProvider.GrantedForTests = False
            End Try
        End Sub
    End Class

End Namespace
