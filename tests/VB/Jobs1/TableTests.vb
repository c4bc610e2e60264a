Imports SR5500
Imports SR5500.Tests.VB.Remote
Imports SR5500.Tests.VB.GridControlTests.GridInput

Namespace Jobs1
    <Collection("UltraLicense")>
    Public Class TableTests

        Private Shared Function Inner(ByVal grid As ParamTableGrid.ParamTableGrid) As DisplayGrid.DisplayGrid
            Return Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1")
        End Function

        ''' <summary>Types into a text cell of the grid and presses Enter.</summary>
        Private Shared Sub EditCell(ByVal program As Program, ByVal grid As ParamTableGrid.ParamTableGrid, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            program.Run(Sub()
                            ClickCell(Inner(grid), row, col)
                            Dim editor As TextBox = Part(Of TextBox)(grid, "TextBox1")
                            editor.Text = value
                            TypeChar(editor, ControlChars.Cr)
                        End Sub)
        End Sub

        ''' <summary>Picks an entry of a list cell of the grid.</summary>
        Private Shared Sub PickCell(ByVal program As Program, ByVal grid As ParamTableGrid.ParamTableGrid, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            program.Run(Sub()
                            ClickCell(Inner(grid), row, col)
                            Dim list As ComboBox = Part(Of ComboBox)(grid, "ComboBox1")
                            list.DroppedDown = False
                            list.SelectedIndex = list.Items.IndexOf(value)
                            Send(list, "OnSelectionChangeCommitted", EventArgs.Empty)
                        End Sub)
        End Sub

        <Fact>
        Public Sub PathEditsInTheTableReachTheUnit()
            Using unit As New StandIn("127.0.1.13"), program As New Program("127.0.1.13")
                program.Click("MenuExecuteConnect")
                program.CloseMessages()
                Program.WaitFor(Function() program.StatusPanel(7) = "Status: Connected", 30)
                program.ClickAndWait("MenuViewTable")
                Dim view As frmViewTable = program.WaitForForm(Of frmViewTable)()

                EditCell(program, view.GridCh1, 1, 16, "-5")
                Program.WaitFor(Function() Program.Query("127.0.1.13", "chan1:path1:loss?") = "-5", 10)
                EditCell(program, view.GridCh1, 1, 11, "2")
                Assert.Equal("2", program.Run(Function() view.GridCh1.CellText(1, 11)))
                Program.WaitFor(Function() Program.Query("127.0.1.13", "chan1:path1:del?") = "2E-06", 10)
            End Using
        End Sub
    End Class
End Namespace
