Imports SR5500
Imports SR5500.Tests.VB.Remote
Imports SR5500.Tests.VB.GridControlTests.GridInput

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class TableTests

        ''' <summary>Moves the grid's cursor to the cell with the arrow keys and activates it with a click.</summary>
        Private Shared Sub Activate(ByVal grid As ParamTableGrid.ParamTableGrid, ByVal row As Integer, ByVal col As Integer)
            Dim cells As DisplayGrid.DisplayGrid = Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1")
            cells.Focus()
            For i As Integer = 0 To 50
                If cells.CursorRow < row Then
                    PressKey(cells, Keys.Down)
                ElseIf cells.CursorRow > row Then
                    PressKey(cells, Keys.Up)
                ElseIf cells.CursorCol < col Then
                    PressKey(cells, Keys.Right)
                ElseIf cells.CursorCol > col Then
                    PressKey(cells, Keys.Left)
                End If
            Next
            Assert.Equal(row & "," & col, cells.CursorRow & "," & cells.CursorCol)
            ClickCell(cells, row, col)
        End Sub

        ''' <summary>Types into a text cell of the grid and presses Enter.</summary>
        Private Shared Sub EditCell(ByVal program As Program, ByVal grid As ParamTableGrid.ParamTableGrid, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            program.Post(Sub()
                             Activate(grid, row, col)
                             Dim editor As TextBox = Part(Of TextBox)(grid, "TextBox1")
                             editor.Text = value
                             TypeChar(editor, ControlChars.Cr)
                         End Sub)
        End Sub

        ''' <summary>Picks an entry of a list cell of the grid.</summary>
        Private Shared Sub PickCell(ByVal program As Program, ByVal grid As ParamTableGrid.ParamTableGrid, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            program.Post(Sub()
                             Activate(grid, row, col)
                             Dim list As ComboBox = Part(Of ComboBox)(grid, "ComboBox1")
                             list.DroppedDown = False
                             list.SelectedIndex = list.Items.IndexOf(value)
                             Send(list, "OnSelectionChangeCommitted", EventArgs.Empty)
                         End Sub)
        End Sub

        <Fact>
        Public Sub PathEditsInTheTableReachTheUnit()
            Using unit As New StandIn("127.0.1.13"), program As New Program("127.0.1.13")
                program.Connect()
                program.ClickAndWait("MenuViewTable")
                Dim view As frmViewTable = program.WaitForForm(Of frmViewTable)()

                EditCell(program, view.GridCh1, 1, 16, "5")
                program.AssertNoMessage()
                Program.WaitFor(Function() unit.Query("chan1:path1:loss?") = "5", 10)
                EditCell(program, view.GridCh1, 1, 11, "2")
                Program.WaitFor(Function() unit.Query("chan1:path1:del?") = "2E-06", 10)
                PickCell(program, view.GridCh1, 1, 10, "Sliding Delay")
                program.AssertNoMessage()
                Program.WaitFor(Function() unit.Query("chan1:path1:dmod?") <> "0", 10)
                EditCell(program, view.GridCh1, 1, 13, "3")
                program.AssertNoMessage()
                Assert.Equal("3.0000", program.Run(Function() view.GridCh1.CellText(1, 13)))
                PickCell(program, view.GridCh1, 1, 17, "Yes")
                EditCell(program, view.GridCh1, 1, 19, "4")
                program.AssertNoMessage()
                Assert.Equal("Yes", MainMod.APIInterface.PathParameter("PathLNEnabled", 0, 0, 0))
                Assert.Equal(4.0, CDbl(MainMod.APIInterface.PathParameter("PathLNStdDev", 0, 0, 0)))
            End Using
        End Sub

        <Fact>
        Public Sub ThePathModulationTypeIsChosenInTheTable()
            Using unit As New StandIn("127.0.1.55"), program As New Program("127.0.1.55")
                program.Connect()
                program.ClickAndWait("MenuViewTable")
                Dim view As frmViewTable = program.WaitForForm(Of frmViewTable)()

                Assert.True(program.Run(Function() view.GridCh1.CellHidden(2, 8)))
                PickCell(program, view.GridCh1, 2, 1, "Rician")
                program.AssertNoMessage()
                Assert.Equal("Rician", MainMod.APIInterface.PathParameter("PathStatus", 1, 0, 0))
                Assert.False(program.Run(Function() view.GridCh1.CellHidden(2, 8)))
                Program.WaitFor(Function() unit.Query("chan1:path2:mod?") = "3", 10)
            End Using
        End Sub

        <Fact>
        Public Sub TableDialogsAndTheSummaryViewSetTheChannel()
            Using unit As New StandIn("127.0.1.14"), program As New Program("127.0.1.14")
                program.Connect()
                program.ClickAndWait("MenuViewTable")
                Dim view As frmViewTable = program.WaitForForm(Of frmViewTable)()

                program.Post(Sub()
                                 Activate(view.GridCh1, 1, 1)
                                 Part(Of Button)(view.GridCh1, "Button1").PerformClick()
                             End Sub)
                Dim modParams As frmTableModParms = program.WaitForForm(Of frmTableModParms)()
                program.Post(Sub()
                                 modParams.txtDoppler.Text = "50"
                                 modParams.cmdOK.PerformClick()
                             End Sub)
                program.AssertNoMessage()
                Assert.Equal(50.0, CDbl(MainMod.APIInterface.PathParameter("PathFadingDoppFreq", 0, 0, 0)))

                PickCell(program, view.GridCh1, 1, 10, "Birth Death")
                program.AssertNoMessage()
                Assert.True(program.Run(Function() view.cmdBirthDeathCh1.Visible))
                program.Post(Sub() view.cmdBirthDeathCh1.PerformClick())
                Dim bins As frmBirthDeathBins = program.WaitForForm(Of frmBirthDeathBins)()
                program.Post(Sub() bins.cmdBDWizard.PerformClick())
                Dim wizard As frmBirthDeathWizard = program.WaitForForm(Of frmBirthDeathWizard)()
                program.Post(Sub()
                                 wizard.txtNumBins.Text = "4"
                                 wizard.txtInitialDelay.Text = "1"
                                 wizard.txtDelayRes.Text = "0.5"
                                 wizard.cmdOK.PerformClick()
                             End Sub)
                Program.WaitFor(Function() program.Run(Function() bins.txtNumBins.Text) = "4", 10)
                program.Post(Sub() bins.cmdOK.PerformClick())
                program.AssertNoMessage()
                Assert.Equal("4", MainMod.APIInterface.ChannelParameter("ChanBDActiveBins", 0, 0))

                program.Click("MenuToolsTableFormat")
                Dim options As frmTableOpts = program.WaitForForm(Of frmTableOpts)()
                program.Post(Sub()
                                 options.cmdShowAll.PerformClick()
                                 options.cmdOK.PerformClick()
                             End Sub)
                program.AssertNoMessage()
                For Each grouping As clsTableConfiguration.TableGroupings In [Enum].GetValues(GetType(clsTableConfiguration.TableGroupings))
                    Assert.False(MainMod.TableConfig(grouping), grouping.ToString)
                Next

                program.ClickAndWait("MenuViewSummaryMode")
                program.WaitForForm(Of frmViewTableSummary)()
                program.AssertNoMessage()
            End Using
        End Sub
    End Class
End Namespace
