Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinToolbars
Imports SR5500

Namespace Jobs2

    ''' <summary>
    ''' The main program as its users start it: MainMod.Main with a registry name of its own, run on
    ''' a thread of its own so that the test can work its window (and the modal dialogs it opens)
    ''' from outside. Its settings are written to that registry key before the start.
    ''' </summary>
    Public NotInheritable Class MainProgram
        Implements IDisposable

        Public Const RegistryName As String = "Jobs2"
        Private ReadOnly m_thread As Thread
        Private m_failure As Exception
        Public ReadOnly Form As frmMain

        Public Shared Function Settings() As RegistryKey
            Return Registry.LocalMachine.CreateSubKey("SOFTWARE\Miroria Communications\SR5500_" & RegistryName)
        End Function

        ''' <summary>Starts the program with these unit addresses (unit 1 first) and debug password.</summary>
        Public Sub New(ByVal unitIPs As String(), Optional ByVal debugPassword As String = "")
            DeleteSettings("SOFTWARE\Miroria Communications\SR5500_" & RegistryName)
            Using root As RegistryKey = Settings()
                root.CreateSubKey("Number of Units").SetValue("Number Of Available Units", CStr(unitIPs.Length))
                root.CreateSubKey("Software Configuration").SetValue("Debug Password", debugPassword)
                root.CreateSubKey("My IP").SetValue("IP of this PC", IPUtilities.getListOfIPs()(0))
                For i As Integer = 0 To unitIPs.Length - 1
                    Dim unitKey As RegistryKey = If(i = 0, root, root.CreateSubKey("Unit " & (i + 1) & " Info"))
                    unitKey.CreateSubKey("Communication").SetValue("IP Address", unitIPs(i))
                Next
            End Using
            Infragistics.Shared.UltraLicenseProvider.GrantedForTests = True
            ' A new process starts with the main window counted as open; an earlier program in this
            ' test process left it closed.
            MainMod.IsMainFormOpen = True
            MainMod.MainForm = Nothing
            ResetTraceWriters()
            m_thread = New Thread(Sub()
                                      Try
                                          MainMod.Main(New String() {"-ami", RegistryName})
                                      Catch ex As Exception
                                          m_failure = ex
                                      End Try
                                  End Sub)
            m_thread.SetApartmentState(ApartmentState.STA)
            m_thread.IsBackground = True
            m_thread.Start()
            WaitFor(Function() m_failure IsNot Nothing OrElse Not m_thread.IsAlive OrElse
                        (MainMod.MainForm IsNot Nothing AndAlso MainMod.MainForm.IsHandleCreated AndAlso Run(Function() MainMod.MainForm.Visible)), 60)
            If m_failure IsNot Nothing Then Throw New InvalidOperationException("The program failed to start", m_failure)
            Form = MainMod.MainForm
        End Sub

        ''' <summary>
        ''' Deletes a program's registry key. Mono writes a key's values to disk a few seconds after an
        ''' earlier program set them, which may bring back a subkey while the tree is deleted: it is tried again.
        ''' </summary>
        Friend Shared Sub DeleteSettings(ByVal key As String)
            For attempt As Integer = 1 To 10
                Try
                    Registry.LocalMachine.DeleteSubKeyTree(key, False)
                    Return
                Catch ex As InvalidOperationException When attempt < 10
                    Thread.Sleep(1000)
                End Try
            Next
        End Sub

        ''' <summary>Runs f on the program's window thread.</summary>
        Public Function Run(Of T)(ByVal f As Func(Of T)) As T
            Return CType(Await(MainMod.MainForm, f), T)
        End Function

        Public Sub Run(ByVal a As Action)
            Await(Form, a)
        End Sub

        ''' <summary>Runs d on the window's thread and waits a minute at most: a message that d brings up holds it.</summary>
        Friend Shared Function Await(ByVal window As Control, ByVal d As [Delegate]) As Object
            Dim done As IAsyncResult = window.BeginInvoke(d)
            If Not done.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("The window's thread did not answer in a minute; open: " & OpenWindows())
            Return window.EndInvoke(done)
        End Function

        ''' <summary>
        ''' Closes the main window from the program's own message loop, as its user can: a handler whose
        ''' dialog has just ended still runs on in that dialog's loop, and is not cut short.
        ''' </summary>
        Friend Shared Sub CloseOutsideDialogs(ByVal window As Form)
            If window.IsDisposed OrElse New StackTrace().GetFrames().Count(Function(f) f.GetMethod().Name = "RunLoop") > 1 Then Return
            MainMod.APIInterface.IsDirty = False
            window.Close()
        End Sub

        ''' <summary>Asks the main window to close (see CloseOutsideDialogs) from another thread, while it is there.</summary>
        Friend Shared Sub PostClose(ByVal window As Form)
            Try
                If Not window.IsDisposed Then window.BeginInvoke(New Action(Sub() CloseOutsideDialogs(window)))
            Catch ex As InvalidOperationException
            End Try
        End Sub

        ''' <summary>The open windows, read from another thread: while one opens or closes the list is empty this time.</summary>
        Friend Shared Function OpenForms() As Form()
            Try
                Return Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As InvalidOperationException
                Return New Form() {}
            End Try
        End Function

        ''' <summary>Clicks a menu tool, as the toolbar does; returns at once (the tool may open a modal dialog).</summary>
        Public Sub Click(ByVal key As String)
            Dim handler As MethodInfo = GetType(frmMain).GetMethod("MainMenu_ToolClick", BindingFlags.Instance Or BindingFlags.NonPublic)
            Form.BeginInvoke(New Action(Sub() handler.Invoke(Form, New Object() {Form.UltraToolbarsManager1, New ToolClickEventArgs(Form.UltraToolbarsManager1.Tools(key))})))
        End Sub

        ''' <summary>Presses a button as its user does; returns at once.</summary>
        Public Sub Press(ByVal button As IButtonControl)
            WaitFor(Function() Run(Function() CType(button, Control).Enabled), 30)
            Form.BeginInvoke(New Action(Sub() button.PerformClick()))
        End Sub

        ''' <summary>Picks a file in the open-file dialog that the program shows.</summary>
        Public Sub ChooseFile(ByVal file As String)
            Dim dialog As Form = Nothing
            WaitFor(Function()
                        dialog = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().FullName.Contains("DialogForm")))
                        Return dialog IsNot Nothing
                    End Function, 30)
            Run(Sub()
                    Dim name As ComboBox = dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso Not c.GetType().Name.StartsWith("Dir"))
                    Dim open As Button = dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open")
                    ' Mono's dialog refuses every name while the folder it remembers is gone: it goes
                    ' to the file's folder first. The click that picks the file doesn't wait, as a
                    ' message it may bring would hold this call.
                    name.Text = System.IO.Path.GetDirectoryName(file)
                    open.PerformClick()
                    name.Text = file
                    dialog.BeginInvoke(New Action(AddressOf open.PerformClick))
                End Sub)
        End Sub

        ''' <summary>Waits for the program's next message (a message box or its own message window), closes it and gives its text.</summary>
        Public Function CloseMessage(Optional ByVal seconds As Integer = 30) As String
            Dim message As Form = Nothing
            WaitFor(Function()
                        message = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso (TypeOf f Is frmMessage OrElse f.GetType().Name = "MessageBoxForm")))
                        Return message IsNot Nothing
                    End Function, seconds)
            Return Run(Function()
                           Dim text As String = If(TypeOf message Is frmMessage, String.Join(" | ", message.Controls.OfType(Of TextBoxBase)().Select(Function(c) c.Text)),
                                                   CStr(message.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(message)))
                           message.Close()
                           Return text
                       End Function)
        End Function

        ''' <summary>Raises a control's event as its user's action does (its On... method).</summary>
        Public Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
            target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
        End Sub

        ''' <summary>Picks an entry of a list as its user does.</summary>
        Public Shared Sub Choose(ByVal combo As ComboBox, ByVal item As String)
            combo.SelectedIndex = combo.FindStringExact(item)
            Raise(combo, "OnSelectionChangeCommitted", EventArgs.Empty)
        End Sub

        ''' <summary>The open window of that type, once it is there.</summary>
        Public Function WaitForForm(Of T As Form)(Optional ByVal seconds As Integer = 30) As T
            Dim found As T = Nothing
            WaitFor(Function()
                        found = Run(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible))
                        Return found IsNot Nothing
                    End Function, seconds)
            Return found
        End Function

        ''' <summary>Waits for the window of that type and closes it, as its user does.</summary>
        Public Sub Dismiss(Of T As Form)(Optional ByVal seconds As Integer = 30)
            Dim found As T = WaitForForm(Of T)(seconds)
            Run(Sub() found.Close())
        End Sub

        ''' <summary>Connects the units from the Execute menu and closes the ASA message that the unit's missing password brings.</summary>
        Public Sub Connect()
            Click("MenuExecuteConnect")
            Dismiss(Of frmMessage)()
            WaitFor(Function() MainMod.APIInterface.HardwareManager.IsConnected, 30)
        End Sub

        Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer)
            Dim until As Date = Date.Now.AddSeconds(seconds)
            While Not condition()
                If Date.Now > until Then Throw New TimeoutException("Waited " & seconds & " s in vain; open: " & OpenWindows())
                Thread.Sleep(100)
            End While
        End Sub

        ''' <summary>What the open windows say (for a failure's message).</summary>
        Public Shared Function OpenWindows() As String
            Dim text As New System.Text.StringBuilder
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                text.Append("[" & f.Name & ": " & f.Text & " " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)))
                For Each c As Control In f.Controls
                    If TypeOf c Is TextBoxBase OrElse TypeOf c Is Label Then text.Append(" | " & c.Text)
                Next
                text.Append("] ")
            Next
            Return text.ToString()
        End Function

        ' The program runs once a process: on exit it drops its trace writers and leaves their
        ' files to the end of the process. A new process would have them again, so the next
        ' program started in this test process gets them back, closed.
        Friend Shared Sub ResetTraceWriters()
            For Each kind As String In New String() {"m_objTraceWriter", "m_objCommLogWriter"}
                Dim slots As Array = CType(GetType(Utilities).GetField(kind, BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Array)
                For i As Integer = 0 To slots.Length - 1
                    Dim writer As clsMyTextWriter = CType(GetType(Utilities).GetField(kind & "Unit" & (i + 1), BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), clsMyTextWriter)
                    writer.StopTraceToFile()
                    slots.SetValue(writer, i)
                Next
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
                ' Dialogs first, each out of its own modal loop, then the main window.
                For i As Integer = 1 To 10
                    If Not Run(Function()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                   If dialog IsNot Nothing Then Form.BeginInvoke(New Action(AddressOf dialog.Close))
                                   Return dialog IsNot Nothing
                               End Function) Then Exit For
                    Thread.Sleep(500)
                Next
                ' Then the units are disconnected (Execute > Connect again), as before leaving the program.
                If MainMod.APIInterface.HardwareManager.IsConnected Then
                    Click("MenuExecuteConnect")
                    WaitFor(Function() Not MainMod.APIInterface.HardwareManager.IsConnected, 30)
                    Thread.Sleep(500)
                End If
                PostClose(Form)
            End If
            ' Messages that the program shows while it shuts down are closed as its user would.
            Dim ended As Boolean = False
            For i As Integer = 1 To 120
                ended = m_thread.Join(500)
                If ended Then Exit For
                PostClose(Form)
                For Each message As Form In OpenForms()
                    If message.GetType().Name = "MessageBoxForm" OrElse TypeOf message Is frmMessage Then message.BeginInvoke(New Action(AddressOf message.Close))
                Next
            Next
            ResetTraceWriters()
            If ended Then Return
            Dim open As String = OpenWindows()
            ' A program's thread left running takes the X events of the next program's windows.
            m_thread.Abort()
            Throw New TimeoutException("The program did not end; open: " & open)
        End Sub
    End Class

End Namespace
