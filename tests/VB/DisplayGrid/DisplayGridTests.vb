Imports DisplayGrid

Namespace GridControlTests

Public Class DisplayGridTests

    Private ReadOnly m_Events As New List(Of String)

    Private Function NewGrid() As DisplayGrid.DisplayGrid
        Dim grid As New DisplayGrid.DisplayGrid
        grid.Size = New Size(300, 120)
        AddHandler grid.CursorPositionChanged, Sub(s, e) m_Events.Add("cursor " & e.Row & "," & e.Col)
        AddHandler grid.CellsSelected, Sub(s, e) m_Events.Add("selected " & e.Row & "," & e.Col & "-" & e.RowSel & "," & e.ColSel)
        AddHandler grid.CellsDeselected, Sub(s) m_Events.Add("deselected")
        AddHandler grid.GridScrolled, Sub(s, e) m_Events.Add("scrolled " & e.TopRow & "," & e.LeftCol)
        Return grid
    End Function

    <Fact>
    Public Sub ArrowKeysMoveTheCursorAndShiftSelects()
        Using grid As DisplayGrid.DisplayGrid = NewGrid()
            PressKey(grid, Keys.Right)
            PressKey(grid, Keys.Up)
            Assert.Equal({"cursor 1,2"}, m_Events)
            Assert.Equal(1, grid.CursorRow)
            Assert.Equal(2, grid.CursorCol)

            m_Events.Clear()
            PressKey(grid, Keys.Shift Or Keys.Down)
            PressKey(grid, Keys.Shift Or Keys.Left)
            PressKey(grid, Keys.Left)
            Assert.Equal({"selected 1,2-2,2", "selected 1,1-2,2", "deselected", "cursor 1,1"}, m_Events)

            m_Events.Clear()
            grid.ColumnHidden(2) = True
            PressKey(grid, Keys.Right)
            Assert.Equal({"cursor 1,3"}, m_Events)
        End Using
    End Sub

    <Fact>
    Public Sub ACancelledScrollKeepsTheCursorAndTheView()
        Using grid As DisplayGrid.DisplayGrid = NewGrid()
            grid.NumColumns = 10
            Dim cancel As Boolean = True
            AddHandler grid.GridScrolled, Sub(s, e) e.Cancel = cancel
            Dim firstLeft As Integer = grid.CellLocation(1, 1).Left
            For i As Integer = 1 To 9
                PressKey(grid, Keys.Right)
            Next
            Assert.Equal(3, grid.CursorCol)
            Assert.Equal(firstLeft, grid.CellLocation(1, 1).Left)

            cancel = False
            PressKey(grid, Keys.Right)
            Assert.Equal(4, grid.CursorCol)
            Assert.Equal("scrolled 1,2", m_Events(m_Events.Count - 2))
            Dim cursorCell As DisplayGrid.DisplayGrid.CellRectangle = grid.CellLocation()
            Assert.True(cursorCell.Left + cursorCell.Width <= grid.ClientSize.Width)
        End Using
    End Sub

    ''' <summary>
    ''' The options dialog sizes its grid from the column widths and about 25 pixels a row, and
    ''' places buttons in the cells of the last row.
    ''' </summary>
    <Fact>
    Public Sub AGridSizedLikeTheOptionsDialogShowsEveryCell()
        Using grid As DisplayGrid.DisplayGrid = NewGrid()
            grid.NumRows = 10
            grid.NumColumns = 3
            grid.ColumnWidth(0) = 192
            grid.ColumnWidth(1) = 110
            grid.ColumnWidth(2) = 110
            grid.Width = grid.ColumnWidth(0) + 2 * (1 + grid.ColumnWidth(1)) + 4
            grid.Height = 27 + (grid.NumRows - 1) * 25
            Dim last As DisplayGrid.DisplayGrid.CellRectangle = grid.CellLocation(9, 2)
            Assert.True(last.Top + last.Height <= grid.ClientSize.Height - 2)
            Assert.Equal(grid.ClientSize.Width - 2, last.Left + last.Width)
        End Using
    End Sub

End Class

End Namespace
