Imports ParamTableGrid

Namespace GridControlTests

Public Class ParamTableGridTests

    Private ReadOnly m_Values As New Dictionary(Of String, String)
    Private ReadOnly m_Changes As New List(Of String)
    ''' <summary>
    ''' What the host accepts; anything else is reported back as not valid.
    ''' </summary>
    Private m_Accept As Func(Of String, Boolean) = Function(s) IsNumeric(s)

    ''' <summary>
    ''' A table like the table view's: a header row, then per path a check box, a numeric text
    ''' cell and a list cell, each bound to a parameter that the host (this class) holds.
    ''' </summary>
    Private Function NewGrid() As ParamTableGrid.ParamTableGrid
        Dim grid As New ParamTableGrid.ParamTableGrid
        grid.Size = New Size(300, 120)
        grid.NumColumns = 3
        grid.NumRows = 3
        AddHandler grid.ParamValueRequested, AddressOf OnValueRequested
        AddHandler grid.ParamValueChanged, AddressOf OnValueChanged
        For r As Integer = 1 To 2
            m_Values("En" & r) = "True"
            m_Values("Freq" & r) = (r * 10).ToString
            m_Values("Mode" & r) = "Fixed"
        Next
        grid.CellData(0, 0) = New ParamTableCell("Path", "", ParamTableCell.ParamTableControlTypes.StaticText)
        grid.CellData(0, 1) = New ParamTableCell("Freq", "", ParamTableCell.ParamTableControlTypes.StaticText)
        grid.CellData(0, 2) = New ParamTableCell("Mode", "", ParamTableCell.ParamTableControlTypes.StaticText)
        grid.LeftmostCursorCol = 0
        For r As Integer = 1 To 2
            grid.CellData(r, 0) = New ParamTableCell("", "En", ParamTableCell.ParamTableControlTypes.CheckBox)
            grid.CellData(r, 1) = New ParamTableCell("", "Freq", ParamTableCell.ParamTableControlTypes.EditText)
            grid.CellData(r, 2) = New ParamTableCell("", "Mode", ParamTableCell.ParamTableControlTypes.ComboBox)
        Next
        Return grid
    End Function

    Private Sub OnValueRequested(ByVal sender As Object, ByVal e As ParamValueRequestedEventArgs)
        For r As Integer = e.Row To e.EndRow
            e.Value(r - e.Row) = m_Values(e.ParmID & r)
        Next
    End Sub

    Private Sub OnValueChanged(ByVal sender As Object, ByVal e As ParamValueChangedEventArgs)
        m_Changes.Add(e.ParmID & " " & e.Row & "-" & e.EndRow & " " & e.NewValue)
        For r As Integer = e.Row To e.EndRow
            If m_Accept(e.NewValue) Then m_Values(e.ParmID & r) = e.NewValue
            e.WasValid(r - e.Row) = m_Accept(e.NewValue)
            e.Value(r - e.Row) = m_Values(e.ParmID & r)
        Next
    End Sub

    <Fact>
    Public Sub ShowsCellDataAndTheHostsValuesInItsCells()
        Using grid As ParamTableGrid.ParamTableGrid = NewGrid()
            Assert.Equal("Freq", grid.CellText(0, 1))
            Assert.Equal("20", grid.CellText(2, 1))
            Assert.Equal("True", grid.CellText(1, 0))
            m_Values("Freq2") = "25"
            grid.RefreshGrid()
            Assert.Equal("25", grid.CellText(2, 1))
        End Using
    End Sub

    <Fact>
    Public Sub EditingACellReportsTheTypedValue()
        Using grid As ParamTableGrid.ParamTableGrid = NewGrid()
            Dim inner As DisplayGrid.DisplayGrid = Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1")
            Dim editor As TextBox = Part(Of TextBox)(grid, "TextBox1")
            ClickCell(inner, 2, 1)
            Assert.True(editor.Visible)
            Assert.Equal("20", editor.Text)
            Assert.Equal(inner.CellLocation(2, 1).Left, editor.Left)

            editor.Text = "55"
            TypeChar(editor, ControlChars.Cr)
            Assert.Equal({"Freq 2-2 55"}, m_Changes)
            Assert.Equal("55", grid.CellText(2, 1))
            Assert.False(editor.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ARejectedValueKeepsTheEditorOpenOnTheOldValue()
        Using grid As ParamTableGrid.ParamTableGrid = NewGrid()
            Dim inner As DisplayGrid.DisplayGrid = Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1")
            Dim editor As TextBox = Part(Of TextBox)(grid, "TextBox1")
            ClickCell(inner, 1, 1)
            editor.Text = "abc"
            TypeChar(editor, ControlChars.Cr)
            Assert.Equal({"Freq 1-1 abc"}, m_Changes)
            Assert.True(editor.Visible)
            Assert.Equal("10", editor.Text)
            Assert.Equal("10", grid.CellText(1, 1))
        End Using
    End Sub

    <Fact>
    Public Sub TypingOverASelectedRangeWritesEveryRow()
        Using grid As ParamTableGrid.ParamTableGrid = NewGrid()
            Dim inner As DisplayGrid.DisplayGrid = Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1")
            Dim editor As TextBox = Part(Of TextBox)(grid, "TextBox1")
            PressKey(inner, Keys.Down)
            PressKey(inner, Keys.Shift Or Keys.Up)
            TypeChar(inner, "7"c)
            Assert.Equal("7", editor.Text)
            TypeChar(editor, ControlChars.Cr)
            Assert.Equal({"Freq 1-2 7"}, m_Changes)
            Assert.Equal("7", grid.CellText(1, 1))
            Assert.Equal("7", grid.CellText(2, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ClickingACheckBoxSendsTheNextListValue()
        Using grid As ParamTableGrid.ParamTableGrid = NewGrid()
            m_Accept = Function(s) True
            AddHandler grid.ParamListRequested, Sub(s, e) e.ListArray = New String() {"True", "False"}
            ClickCell(Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1"), 2, 0)
            Assert.Equal({"En 2-2 False"}, m_Changes)
            Assert.Equal("False", grid.CellText(2, 0))
        End Using
    End Sub

    <Fact>
    Public Sub AListCellWithoutAListFromTheHostThrows()
        Using grid As ParamTableGrid.ParamTableGrid = NewGrid()
            Dim ex As Exception = Assert.Throws(Of Exception)(
                Sub() ClickCell(Part(Of DisplayGrid.DisplayGrid)(grid, "DisplayGrid1"), 1, 2))
            Assert.Contains("no list was provided", ex.Message)
        End Using
    End Sub

    ''' <summary>
    ''' Mono validates every child control, hidden ones too, when a form closes.
    ''' </summary>
    <Fact>
    Public Sub ClosingTheFormSendsNoChange()
        Using f As New Form, grid As ParamTableGrid.ParamTableGrid = NewGrid()
            f.Controls.Add(grid)
            f.Show()
            Application.DoEvents()
            f.Close()
            Application.DoEvents()
            Assert.Empty(m_Changes)
        End Using
    End Sub

End Class

End Namespace
