Imports SR5500

Namespace App

    ''' <summary>The views and dialogs that the main window's tools open (MainMenu_ToolClick).</summary>
    <Collection("UltraLicense")>
    Public Class ViewTests

        <Fact>
        Public Sub EachViewOfTheViewMenuOpensAsTheMainWindowsChild()
            Dim views As New Dictionary(Of String, Type) From {
                {"MenuViewTable", GetType(frmViewTable)},
                {"MenuViewPlayer", GetType(frmViewPlayer)},
                {"MenuViewInterference", GetType(frmViewInterferer)},
                {"MenuViewDEE", GetType(frmViewDEE)},
                {"MenuViewInstrumentMode", GetType(frmViewSystemMode)},
                {"MenuViewSummaryMode", GetType(frmViewTableSummary)}}
            Using app As New MainApp()
                For Each view As KeyValuePair(Of String, Type) In views
                    app.ClickTool(view.Key)
                    Dim child As Form = app.Ui(Function() app.Form.ActiveMdiChild)
                    Assert.True(child IsNot Nothing AndAlso child.GetType() Is view.Value, view.Key & " showed " & If(child Is Nothing, "nothing", child.GetType().Name))
                    Assert.True(app.Ui(Function() child.Visible), view.Key)
                Next
                Assert.Empty(app.TakeClosedModals())
            End Using
        End Sub

        <Fact>
        Public Sub EachDialogToolOpensItsDialog()
            Dim dialogs As New Dictionary(Of String, String) From {
                {"MenuConfigSystem", "frmSystemConfig"}, {"MenuConfigCommOpts", "frmCommunicationSettings"},
                {"MenuToolsPowerMeterParams", "frmPowerMeterParms"}, {"MenuToolsTableFormat", "frmTableOpts"},
                {"MenuConfigCorrCoefUnits", "frmCorCoefBetweenUnits"}, {"MenuToolsTestAssistant", "frmTestAssistant"},
                {"MenuHelpAbout", "frmAbout"}, {"btnHardwareInfo", "frmInstrumentOptions"},
                {"menuInstrumentOptions", "frmInstrumentOptions"}, {"MenuToolsPassword", "frmPasswordUtility"},
                {"MenuFileUpgrade", "frmUpgrade"}, {"MenuDebugUpgradeUnits", "frmUpgrade_Debug"},
                {"DebugMenuMultiMeasurement", "frmMultiMeasurement"}, {"MenuDebugIF_RFSetup", "frmIF_RFSetup"},
                {"DebugMenuDebugFlag", "frmDebug"}}
            Using app As New MainApp()
                For Each dialog As KeyValuePair(Of String, String) In dialogs
                    app.ClickTool(dialog.Key)
                    Dim closed As List(Of String) = app.TakeClosedModals()
                    Assert.True(closed.Count = 1 AndAlso closed(0).StartsWith(dialog.Value & ":"), dialog.Key & " showed: " & String.Join(", ", closed.Select(Function(c) c.Substring(0, Math.Min(c.Length, 300)))))
                Next
            End Using
        End Sub

        <Fact>
        Public Sub TheTableViewOpensTheBirthDeathBinsAndTheirWizard()
            Using app As New MainApp()
                app.ClickTool("MenuViewTable")
                ' The bins dialog stays open until its wizard has been opened from it.
                app.ModalHandler = Function(f)
                                       Dim bins As frmBirthDeathBins = TryCast(f, frmBirthDeathBins)
                                       If bins Is Nothing Then Return False
                                       bins.BeginInvoke(New Action(Sub()
                                                                       bins.cmdBDWizard.PerformClick()
                                                                       bins.Close()
                                                                   End Sub))
                                       Return True
                                   End Function
                app.Ui(Sub() CType(app.Form.ActiveMdiChild, frmViewTable).cmdBirthDeathCh1.PerformClick())
                Dim opened As String = String.Join(", ", app.TakeClosedModals().Select(Function(c) c.Substring(0, c.IndexOf(":"))))
                Assert.Equal("frmBirthDeathBins, frmBirthDeathWizard", opened)
            End Using
        End Sub

        <Fact>
        Public Sub TraceAndMonitorWindowsOpenAndShowWhatIsTraced()
            Using app As New MainApp()
                For Each key As String In {"MenuDebugDriverTraceUnit1", "MenuDebugCommLogUnit1", "MenuDebugDriverTraceAllUnits", "MenuDebugCommLogAllUnits", "MenuDebugRTTread", "MenuDebugCorrCoef2Unit4Ch"}
                    app.ClickTool(key)
                Next
                app.ClickTool("MenuDebugDriverTraceUnit1")
                Dim names As String = app.Ui(Function() String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name)))
                For Each name As String In {"frmTrace", "frmCommMonitorAllUnits", "frmRTTread", "frmCorrCoef2Unit4Ch"}
                    Assert.Contains(name, names.Split(","c))
                Next

                ' A line the driver traces reaches the open window, which scrolls to it (clsMyTextWriter).
                Dim traced As String = app.Ui(Function()
                                                  Dim unit As Miroria.WirelessChEmulator.SR5500 = CType(MainMod.APIInterface.Fader.Unit(0), Miroria.WirelessChEmulator.SR5500)
                                                  unit.Operation.Listener.WriteLine("TraceWindowProbe")
                                                  Dim trace As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is frmTrace)
                                                  Dim box As RichTextBox = FindBox(trace)
                                                  Return box.Text.Substring(Math.Max(0, box.SelectionStart - 100))
                                              End Function)
                Assert.Contains("TraceWindowProbe", traced)
                app.Ui(Sub()
                           For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) Not TypeOf x Is frmMain AndAlso Not x.IsMdiChild AndAlso Not TypeOf x Is frmViewPlayer).ToList()
                               f.Close()
                           Next
                       End Sub)
                Assert.Empty(app.TakeClosedModals())
            End Using
        End Sub

        <Fact>
        Public Sub AMessageOfSixLinesIsShownSixLinesHigh()
            Using app As New MainApp()
                Dim lines As Double = 0
                app.ModalHandler = Function(f)
                                       Dim message As frmMessage = TryCast(f, frmMessage)
                                       If message IsNot Nothing Then lines = message.lblMessage.Height / message.lblMessage.Font.GetHeight()
                                       Return False
                                   End Function
                app.Ui(Sub() Utilities.MiroriaErrorMessage(-1, String.Join(vbCrLf, {"1", "2", "3", "4", "5", "6"}), True))
                Assert.Equal(6, lines, 1)
            End Using
        End Sub

        Private Shared Function FindBox(ByVal parent As Control) As RichTextBox
            For Each child As Control In parent.Controls
                If TypeOf child Is RichTextBox Then Return CType(child, RichTextBox)
                Dim found As RichTextBox = FindBox(child)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        <Fact>
        Public Sub ANewFileRebuildsTheViewBehindItsProgressBarOnce()
            Using app As New MainApp()
                app.ClickTool("MenuFileNew")
                Assert.Equal(1, app.Ui(Function() Application.OpenForms.OfType(Of frmViewTable)().Count()))
                Assert.Empty(app.TakeClosedModals())
            End Using
        End Sub

        <Fact>
        Public Sub TheToolbarsEntriesShowAndHideTheirBarAndPanels()
            Using app As New MainApp()
                For Each key As String In {"MenuViewToolbarsViews", "MenuViewToolbarsChannels", "MenuViewToolbarsPlaybackControls", "MenuViewToolbarsMain"}
                    app.ClickTool(key)
                Next
                Assert.False(app.Ui(Function() app.Form.pnlView.Visible OrElse app.Form.pnlChannel.Visible OrElse app.Form.pnlPlayer.Visible))
                Assert.False(app.Ui(Function() app.Form.UltraToolbarsManager1.Toolbars("ToolBar").Visible))
                app.ClickTool("MenuViewToolbarsChannels")
                Assert.True(app.Ui(Function() app.Form.pnlChannel.Visible))
                Assert.Empty(app.TakeClosedModals())
            End Using
        End Sub

    End Class

End Namespace
