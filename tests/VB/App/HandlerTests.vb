Imports System.IO
Imports System.Reflection
Imports SR5500

Namespace App

    ''' <summary>frmMain's handlers of its controls' and its hardware manager's and file's events.</summary>
    <Collection("UltraLicense")>
    Public Class HandlerTests

        <Fact>
        Public Sub ConnectingAndDisconnectingShowTheStateInTheStatusBar()
            Using instrument As New Remote.StandIn("127.0.0.41"), app As New MainApp()
                app.Ui(Sub()
                           MainMod.NumberOfUnits = 1
                           MainMod.APIInterface.CommParameter("IPAddress", 0) = "127.0.0.41"
                       End Sub)

                app.ClickTool("MenuExecuteConnect")
                Assert.True(app.Ui(Function() MainMod.APIInterface.HardwareManager.IsConnected), String.Join(", ", app.TakeClosedModals()))
                Assert.Equal("Status: Connected", app.Ui(Function() app.Form.UltraStatusBar1.Panels(7).Text))

                app.ClickTool("MenuExecuteConnect")
                Assert.Equal("Status: Not Connected", app.Ui(Function() app.Form.UltraStatusBar1.Panels(7).Text))
            End Using
        End Sub

        <Fact>
        Public Sub PressingAndReleasingAnArrowStepsTheSetLevelInTheAPI()
            Using app As New MainApp()
                Dim before As Double = app.Ui(Function() CDbl(MainMod.APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)))
                Dim press As MethodInfo = GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim release As MethodInfo = GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim args As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)

                app.Ui(Sub() press.Invoke(app.Form.cmdCh1OutputUp, New Object() {args}))
                app.Ui(Sub() release.Invoke(app.Form.cmdCh1OutputUp, New Object() {args}))

                Assert.Equal(before + 0.1, app.Ui(Function() CDbl(MainMod.APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1))), 3)
                Assert.Equal(before + 0.1, app.Ui(Function() CDbl(app.Form.txtCh1SetOutput.Text)), 3)
                Assert.Empty(app.TakeClosedModals())
            End Using
        End Sub

        <Fact>
        Public Sub SavingAFileMakesItTheFirstRecentFileTool()
            Dim file As String = Path.Combine(Path.GetTempPath(), "SR5500RecentProbe" & Guid.NewGuid().ToString("N") & ".wce")
            Using app As New MainApp()
                ' The save dialog is given the file's name and its Save button pressed.
                app.ModalHandler = Function(dialog)
                                       Dim nameBox As ComboBox = AllControls(dialog).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                       Dim save As Button = AllControls(dialog).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Save")
                                       If nameBox Is Nothing OrElse save Is Nothing Then Return False
                                       nameBox.Text = file
                                       save.PerformClick()
                                       Return True
                                   End Function
                app.ClickTool("MenuFileSaveAs")
                app.ModalHandler = Nothing

                Assert.True(IO.File.Exists(file), String.Join(", ", app.TakeClosedModals()))
                Assert.Equal(file, app.Ui(Function() app.Form.UltraToolbarsManager1.Tools("menuRecentFile1").SharedProps.Caption))
                Assert.True(app.Ui(Function() app.Form.UltraToolbarsManager1.Tools("menuRecentFile1").SharedProps.Visible))
            End Using
            IO.File.Delete(file)
        End Sub

        Private Shared Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
            For Each child As Control In parent.Controls
                Yield child
                For Each grandChild As Control In AllControls(child)
                    Yield grandChild
                Next
            Next
        End Function

    End Class

End Namespace
