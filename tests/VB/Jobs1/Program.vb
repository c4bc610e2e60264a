Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinToolbars
Imports SR5500

Namespace Jobs1

    ''' <summary>
    ''' The main program started as its users start it (MainMod.Main, registry name "Jobs1") on a
    ''' thread of its own, so that the test works its window and dialogs from outside. The units'
    ''' addresses are written to the program's own registry settings before the start.
    ''' </summary>
    Public NotInheritable Class Program
        Implements IDisposable

        Private Const KEY As String = "SOFTWARE\Miroria Communications\SR5500_Jobs1"
        Private ReadOnly m_thread As Thread
        Private m_failure As Exception
        Public ReadOnly Form As frmMain

        Public Sub New(ByVal ParamArray unitIPs As String())
            Jobs2.MainProgram.DeleteSettings(KEY)
            Using root As RegistryKey = Registry.LocalMachine.CreateSubKey(KEY)
                ' Units run unsynchronized: with "Synchronize All" the start asks the driver to sync
                ' units that are not connected yet, which it refuses with a message.
                root.CreateSubKey("Sync All Units").SetValue("Synchronize All", "False")
                root.CreateSubKey("Number of Units").SetValue("Number Of Available Units", CStr(unitIPs.Length))
                For i As Integer = 0 To unitIPs.Length - 1
                    Dim unitKey As RegistryKey = If(i = 0, root, root.CreateSubKey("Unit " & (i + 1) & " Info"))
                    unitKey.CreateSubKey("Communication").SetValue("IP Address", unitIPs(i))
                Next
            End Using
            Infragistics.Shared.UltraLicenseProvider.GrantedForTests = True
            ' A new process starts with the main window counted as open and the units' trace writers
            ' in place and their files closed; an earlier program in this test process left them
            ' otherwise.
            MainMod.IsMainFormOpen = True
            MainMod.MainForm = Nothing
            Jobs2.MainProgram.ResetTraceWriters()
            m_thread = New Thread(Sub()
                                      Try
                                          MainMod.Main(New String() {"-ami", "Jobs1"})
                                      Catch ex As Exception
                                          m_failure = ex
                                      End Try
                                  End Sub)
            m_thread.SetApartmentState(ApartmentState.STA)
            m_thread.IsBackground = True
            m_thread.Start()
            Try
                WaitFor(Function() MainMod.MainForm IsNot Nothing AndAlso MainMod.MainForm.IsHandleCreated AndAlso Run(Function() MainMod.MainForm.Visible), 60)
            Catch ex As TimeoutException
                Throw New TimeoutException(m_failure?.ToString() & " Open forms: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & " '" & f.Text & "' " & f.Visible & Texts(f))), ex)
            End Try
            Form = MainMod.MainForm
        End Sub

        Private Shared Function Texts(ByVal c As Control) As String
            Dim s As String = ""
            For Each child As Control In c.Controls
                s &= " [" & child.Text & "]" & Texts(child)
            Next
            Return s
        End Function

        Public Function Run(Of T)(ByVal f As Func(Of T)) As T
            Return CType(Jobs2.MainProgram.Await(MainMod.MainForm, f), T)
        End Function

        Public Sub Run(ByVal a As Action)
            Jobs2.MainProgram.Await(Form, a)
        End Sub

        ''' <summary>Runs a on the program's window thread without waiting (a may open a modal dialog).</summary>
        Public Sub Post(ByVal a As Action)
            Form.BeginInvoke(a)
        End Sub

        ''' <summary>Execute > Connect, its messages closed, until the status bar reads Connected.</summary>
        Public Sub Connect()
            Click("MenuExecuteConnect")
            CloseMessages()
            WaitFor(Function() StatusPanel(7) = "Status: Connected", 30)
        End Sub

        ''' <summary>Clicks a menu tool as the toolbar does; returns at once, as the tool may open a modal dialog.</summary>
        Public Sub Click(ByVal key As String)
            Dim handler As MethodInfo = GetType(frmMain).GetMethod("MainMenu_ToolClick", BindingFlags.Instance Or BindingFlags.NonPublic)
            Form.BeginInvoke(New Action(Sub() handler.Invoke(Form, New Object() {Form.UltraToolbarsManager1, New ToolClickEventArgs(Form.UltraToolbarsManager1.Tools(key))})))
        End Sub

        ''' <summary>Clicks and waits until the window thread has handled the click.</summary>
        Public Sub ClickAndWait(ByVal key As String)
            Click(key)
            Run(Sub() Return)
        End Sub

        Public Function WaitForForm(Of T As Form)(Optional ByVal seconds As Integer = 30) As T
            Dim found As T = Nothing
            WaitFor(Function()
                        found = Run(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible))
                        Return found IsNot Nothing
                    End Function, seconds)
            Return found
        End Function

        ''' <summary>Waits for the program's message (its frmMessage or a message box), closes it and returns its texts.</summary>
        Public Function CloseMessage(Optional ByVal seconds As Integer = 30) As String
            Dim message As Form = Nothing
            WaitFor(Function()
                        message = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(
                            Function(f) f.Visible AndAlso (TypeOf f Is frmMessage OrElse f.GetType().Name = "MessageBoxForm")))
                        Return message IsNot Nothing
                    End Function, seconds)
            Return Run(Function()
                           Dim text As String = message.Text & Texts(message)
                           message.Close()
                           Return text
                       End Function)
        End Function

        ''' <summary>Waits for the program's message box and presses its button with that text; returns the message.</summary>
        Public Function Answer(ByVal button As String, Optional ByVal seconds As Integer = 30) As String
            Dim message As Form = Nothing
            WaitFor(Function()
                        message = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm"))
                        Return message IsNot Nothing
                    End Function, seconds)
            Return Run(Function()
                           Dim text As String = CStr(message.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(message))
                           AllControls(message).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                           Return text
                       End Function)
        End Function

        ''' <summary>Closes the messages that come until none comes for the given time; returns their texts.</summary>
        Public Function CloseMessages(Optional ByVal seconds As Integer = 5) As String
            Dim text As String = ""
            Try
                While True
                    text &= CloseMessage(seconds) & vbLf
                End While
            Catch ex As TimeoutException
            End Try
            Return text
        End Function

        ''' <summary>Types a value into a validating text box and presses Enter; returns at once.</summary>
        Public Sub Type(ByVal box As TextBox, ByVal value As String)
            Dim keyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
            Form.BeginInvoke(New Action(Sub()
                                            box.Focus()
                                            box.Text = value
                                            keyPress.Invoke(box, New Object() {New KeyPressEventArgs(ChrW(13))})
                                        End Sub))
        End Sub

        ''' <summary>Fails with the message's text if the program shows one within the given time.</summary>
        Public Sub AssertNoMessage(Optional ByVal seconds As Integer = 3)
            Dim text As String = CloseMessages(seconds)
            Assert.True(text = "", text)
        End Sub

        Public Function StatusPanel(ByVal i As Integer) As String
            Return Run(Function() Form.UltraStatusBar1.Panels(i).Text)
        End Function

        Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer)
            Dim until As Date = Date.Now.AddSeconds(seconds)
            While Not condition()
                If Date.Now > until Then Throw New TimeoutException("Waited " & seconds & " s in vain")
                Thread.Sleep(100)
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
                Form.BeginInvoke(New Action(Sub()
                                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                    If f IsNot Form AndAlso f.Modal Then f.Close()
                                                Next
                                            End Sub))
                Jobs2.MainProgram.PostClose(Form)
            End If
            ' Closing may still ask something (a message box): it is answered Yes/OK on its own
            ' thread, as the main window may be gone by then.
            For i As Integer = 1 To 120
                If m_thread.Join(500) Then Return
                If Form IsNot Nothing Then Jobs2.MainProgram.PostClose(Form)
                For Each f As Form In Jobs2.MainProgram.OpenForms()
                    If f IsNot Form AndAlso f.Visible AndAlso f.IsHandleCreated Then
                        f.BeginInvoke(New Action(Sub()
                                                     If Not f.Visible Then Return
                                                     Dim answer As Button = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
                                                     If answer IsNot Nothing Then answer.PerformClick() Else f.Close()
                                                 End Sub))
                    End If
                Next
            Next
            Dim open As String = String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & " '" & f.Text & "'" & Texts(f)))
            ' A program's thread left running takes the X events of the next program's windows.
            m_thread.Abort()
            Throw New TimeoutException("The program did not end; open: " & open)
        End Sub

        Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
            Return c.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
        End Function
    End Class

End Namespace
