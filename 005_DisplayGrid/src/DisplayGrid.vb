Option Strict Off
Imports System

''' <summary>
''' A grid of text cells that draws itself. Fixed rows and columns keep their place while the
''' other cells scroll. The control keeps a cursor cell and a selected range, moves them with the
''' mouse and the keyboard, and reports both through its events. Cell rectangles are in client
''' pixels of the grid.
''' </summary>
Public Class DisplayGrid
    Inherits System.Windows.Forms.Control

#Region "Structures & Enums"

    ''' <summary>
    ''' ByRange and ByRangeSeparateCells select a range of cursor cells with Shift or a mouse drag.
    ''' ByRange draws the range as one block, ByRangeSeparateCells keeps the grid lines between its
    ''' cells. MultiExtended selects like ByRange. SelectFixedCell selects one cell at a time, fixed
    ''' cells included.
    ''' </summary>
    Public Enum SelectionModes
        ByRange
        ByRangeSeparateCells
        SelectFixedCell
        MultiExtended
    End Enum

    ''' <summary>
    ''' A check-mark graphic shows a box that is checked when the cell text is the first word of a
    ''' pair in CheckBoxVocabulary. The cell then shows CellGraphicText instead of its text.
    ''' </summary>
    Public Enum GraphicTypes
        None
        CheckMarkType
        XCheckMarkType
    End Enum

    Public Structure CellRectangle
        Public Top As Integer
        Public Left As Integer
        Public Width As Integer
        Public Height As Integer
    End Structure

    Public Structure CellBorderColorSettings
        Private s_TopColor, s_BottomColor, s_LeftColor, s_RightColor As Color
        Public Sub New(ByVal cTopColor As Color, ByVal cBottomColor As Color, ByVal cLeftColor As Color, ByVal cRightColor As Color)
            s_TopColor = cTopColor
            s_BottomColor = cBottomColor
            s_LeftColor = cLeftColor
            s_RightColor = cRightColor
        End Sub
        Public Property TopColor() As Color
            Get
                Return s_TopColor
            End Get
            Set(ByVal Value As Color)
                s_TopColor = Value
            End Set
        End Property
        Public Property BottomColor() As Color
            Get
                Return s_BottomColor
            End Get
            Set(ByVal Value As Color)
                s_BottomColor = Value
            End Set
        End Property
        Public Property LeftColor() As Color
            Get
                Return s_LeftColor
            End Get
            Set(ByVal Value As Color)
                s_LeftColor = Value
            End Set
        End Property
        Public Property RightColor() As Color
            Get
                Return s_RightColor
            End Get
            Set(ByVal Value As Color)
                s_RightColor = Value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Empty colours and unset Is3D/Borders mean the grid-wide defaults: fixed or non-fixed
    ''' colours, raised fixed cells, and no border of the cell's own.
    ''' </summary>
    Private Class GridCell
        Public Text As String = ""
        Public Graphic As GraphicTypes = GraphicTypes.None
        Public Indent As Integer
        Public Is3D As Nullable(Of Boolean)
        Public Borders As Nullable(Of CellBorderColorSettings)
        Public Graphic3D As Boolean
        Public GraphicText As String = ""
        Public Hidden As Boolean
        Public WrapText As Boolean
        Public RightToLeft As Boolean
        Public Alignment As StringAlignment = StringAlignment.Center
        Public BackColor As Color = Color.Empty
        Public ForeColor As Color = Color.Empty
    End Class

#End Region

#Region "Variables"

    Private Const BORDER_WIDTH As Integer = 2
    Private Const DEFAULT_ROW_HEIGHT As Integer = 23
    Private Const DEFAULT_COLUMN_WIDTH As Integer = 64
    Private Const SEPARATOR_WIDTH As Integer = 3
    Private Const CHECK_SIZE As Integer = 13

    Private m_Cells(,) As GridCell
    Private m_RowHeight() As Integer
    Private m_ColWidth() As Integer
    Private m_ColHidden() As Boolean
    Private m_NumFixedRows As Integer = 1
    Private m_NumFixedCols As Integer = 1
    Private m_TopmostCursorRow As Integer = 1
    Private m_LeftmostCursorCol As Integer = 1
    Private m_ExpandRowsToFit As Boolean = False
    Private m_SelectionForeColor As Color = Color.White
    Private m_SelectionBackColor As Color = Color.Red
    Private m_NonFixedForeColor As Color = Color.Black
    Private m_NonFixedBackColor As Color = Color.White
    Private m_FixedForeColor As Color = Color.White
    Private m_FixedBackColor As Color = Color.DarkBlue
    Private m_TitleBackColor As Color = SystemColors.Control
    Private m_GridColor As Color = Color.Black
    Private m_ShowHorizSeparator As Boolean = False
    Private m_ShowVertSeparator As Boolean = False
    Private m_SelectionMode As SelectionModes = SelectionModes.ByRange
    Private m_AllowColumnResizing As Boolean = True
    Private m_CheckBoxVocabulary As String = "Yes/No, True/False, Enabled/Disabled, On/Off"

    Private m_CursorRow As Integer
    Private m_CursorCol As Integer
    ''' <summary>
    ''' Two corners of the selection. The first is the cursor cell except after a SelectFixedCell
    ''' click or SetSelectionRegion; Shift and dragging move the second.
    ''' </summary>
    Private m_SelRow1, m_SelCol1, m_SelRow2, m_SelCol2 As Integer
    ''' <summary>
    ''' First scrollable row and column shown.
    ''' </summary>
    Private m_TopRow As Integer
    Private m_LeftCol As Integer

    Private m_MouseDownRow As Integer = -1
    Private m_MouseDownCol As Integer = -1
    Private m_Dragging As Boolean
    Private m_ResizeCol As Integer = -1
    Private m_ResizeStartX As Integer

    ' Layout, filled by calcLayout: cell positions, the width of the line after each column and
    ' row, where the scrollable area starts, and the area inside border, title and scroll bars.
    Private m_X(), m_W(), m_LineW(), m_Y(), m_H(), m_LineH() As Integer
    Private m_ScrollLeft, m_ScrollTop As Integer
    Private m_Inner As Rectangle

    Private WithEvents m_VScroll As System.Windows.Forms.VScrollBar
    Private WithEvents m_HScroll As System.Windows.Forms.HScrollBar

#End Region

#Region "Events"

    Public Event CellActivated(ByVal sender As Object, ByVal e As CellActivateEventArgs)
    Public Event CellsSelected(ByVal sender As Object, ByVal e As CellSelectEventArgs)
    Public Event CellsDeselected(ByVal sender As Object)
    Public Event CursorPositionChanged(ByVal sender As Object, ByVal e As CursorPositionChangedEventArgs)
    Public Event GridScrolled(ByVal sender As Object, ByVal e As GridScrollEventArgs)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Starts as 4 x 4 cells with one fixed row and column, the cursor at (1, 1).
    ''' </summary>
    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint _
            Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        TabStop = True
        m_VScroll = New System.Windows.Forms.VScrollBar
        m_HScroll = New System.Windows.Forms.HScrollBar
        m_VScroll.Visible = False
        m_HScroll.Visible = False
        m_VScroll.TabStop = False
        m_HScroll.TabStop = False
        Controls.Add(m_VScroll)
        Controls.Add(m_HScroll)
        resizeCells(4, 4)
        m_CursorRow = 1
        m_CursorCol = 1
        collapseSelection()
        m_TopRow = m_NumFixedRows
        m_LeftCol = m_NumFixedCols
        layoutChanged()
    End Sub

#End Region

#Region "Properties"

    Public Property NumRows() As Integer
        Get
            Return m_RowHeight.Length
        End Get
        Set(ByVal Value As Integer)
            resizeCells(Value, NumColumns)
        End Set
    End Property

    Public Property NumColumns() As Integer
        Get
            Return m_ColWidth.Length
        End Get
        Set(ByVal Value As Integer)
            resizeCells(NumRows, Value)
        End Set
    End Property

    Public Property NumFixedRows() As Integer
        Get
            Return m_NumFixedRows
        End Get
        Set(ByVal Value As Integer)
            m_NumFixedRows = Value
            layoutChanged()
        End Set
    End Property

    Public Property NumFixedColumns() As Integer
        Get
            Return m_NumFixedCols
        End Get
        Set(ByVal Value As Integer)
            m_NumFixedCols = Value
            layoutChanged()
        End Set
    End Property

    ''' <summary>
    ''' The cursor never moves above this row or left of LeftmostCursorCol.
    ''' </summary>
    Public Property TopmostCursorRow() As Integer
        Get
            Return m_TopmostCursorRow
        End Get
        Set(ByVal Value As Integer)
            m_TopmostCursorRow = Value
            clampCursor()
        End Set
    End Property

    Public Property LeftmostCursorCol() As Integer
        Get
            Return m_LeftmostCursorCol
        End Get
        Set(ByVal Value As Integer)
            m_LeftmostCursorCol = Value
            clampCursor()
        End Set
    End Property

    ''' <summary>
    ''' When the rows take less height than the grid has, the spare height is shared among them.
    ''' </summary>
    Public Property ExpandRowsToFit() As Boolean
        Get
            Return m_ExpandRowsToFit
        End Get
        Set(ByVal Value As Boolean)
            m_ExpandRowsToFit = Value
            layoutChanged()
        End Set
    End Property

    Public Property SelectionForeColor() As Color
        Get
            Return m_SelectionForeColor
        End Get
        Set(ByVal Value As Color)
            m_SelectionForeColor = Value
            Invalidate()
        End Set
    End Property

    Public Property SelectionBackColor() As Color
        Get
            Return m_SelectionBackColor
        End Get
        Set(ByVal Value As Color)
            m_SelectionBackColor = Value
            Invalidate()
        End Set
    End Property

    Public Property NonFixedForeColor() As Color
        Get
            Return m_NonFixedForeColor
        End Get
        Set(ByVal Value As Color)
            m_NonFixedForeColor = Value
            Invalidate()
        End Set
    End Property

    Public Property NonFixedBackColor() As Color
        Get
            Return m_NonFixedBackColor
        End Get
        Set(ByVal Value As Color)
            m_NonFixedBackColor = Value
            Invalidate()
        End Set
    End Property

    Public Property FixedForeColor() As Color
        Get
            Return m_FixedForeColor
        End Get
        Set(ByVal Value As Color)
            m_FixedForeColor = Value
            Invalidate()
        End Set
    End Property

    Public Property FixedBackColor() As Color
        Get
            Return m_FixedBackColor
        End Get
        Set(ByVal Value As Color)
            m_FixedBackColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The title bar shows the control's Text above the cells; it is left out while Text is empty.
    ''' </summary>
    Public Property TitleBackColor() As Color
        Get
            Return m_TitleBackColor
        End Get
        Set(ByVal Value As Color)
            m_TitleBackColor = Value
            Invalidate()
        End Set
    End Property

    Public Property GridColor() As Color
        Get
            Return m_GridColor
        End Get
        Set(ByVal Value As Color)
            m_GridColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A separator is a wider grid line between the fixed and the scrollable rows (or columns).
    ''' </summary>
    Public Property ShowHorizSeparator() As Boolean
        Get
            Return m_ShowHorizSeparator
        End Get
        Set(ByVal Value As Boolean)
            m_ShowHorizSeparator = Value
            layoutChanged()
        End Set
    End Property

    Public Property ShowVertSeparator() As Boolean
        Get
            Return m_ShowVertSeparator
        End Get
        Set(ByVal Value As Boolean)
            m_ShowVertSeparator = Value
            layoutChanged()
        End Set
    End Property

    Public Property SelectionMode() As SelectionModes
        Get
            Return m_SelectionMode
        End Get
        Set(ByVal Value As SelectionModes)
            m_SelectionMode = Value
            collapseSelection()
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Lets the user drag the right edge of a column within the fixed rows.
    ''' </summary>
    Public Property AllowColumnResizing() As Boolean
        Get
            Return m_AllowColumnResizing
        End Get
        Set(ByVal Value As Boolean)
            m_AllowColumnResizing = Value
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated "checked/unchecked" word pairs; a check-mark cell is checked when its text
    ''' is the first word of a pair, in any case.
    ''' </summary>
    Public Property CheckBoxVocabulary() As String
        Get
            Return m_CheckBoxVocabulary
        End Get
        Set(ByVal Value As String)
            m_CheckBoxVocabulary = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property CursorRow() As Integer
        Get
            Return m_CursorRow
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property CursorCol() As Integer
        Get
            Return m_CursorCol
        End Get
    End Property

    Public Property CellText(ByVal Row As Integer, ByVal Col As Integer) As String
        Get
            Return m_Cells(Row, Col).Text
        End Get
        Set(ByVal Value As String)
            m_Cells(Row, Col).Text = Value
            Invalidate()
        End Set
    End Property

    Public Property CellGraphics(ByVal Row As Integer, ByVal Col As Integer) As GraphicTypes
        Get
            Return m_Cells(Row, Col).Graphic
        End Get
        Set(ByVal Value As GraphicTypes)
            m_Cells(Row, Col).Graphic = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Pixels left free before the cell's text or graphic.
    ''' </summary>
    Public Property CellIndent(ByVal Row As Integer, ByVal Col As Integer) As Integer
        Get
            Return m_Cells(Row, Col).Indent
        End Get
        Set(ByVal Value As Integer)
            m_Cells(Row, Col).Indent = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A 3D cell is drawn raised. Fixed cells are 3D until set otherwise.
    ''' </summary>
    Public Property Cell3D(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Get
            If m_Cells(Row, Col).Is3D.HasValue Then Return m_Cells(Row, Col).Is3D.Value
            Return isFixed(Row, Col)
        End Get
        Set(ByVal Value As Boolean)
            m_Cells(Row, Col).Is3D = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Lines drawn along the inside of the cell's edges. Until set they are the grid colour, and
    ''' only the grid lines between the cells are drawn.
    ''' </summary>
    Public Property CellBorderColors(ByVal Row As Integer, ByVal Col As Integer) As CellBorderColorSettings
        Get
            If m_Cells(Row, Col).Borders.HasValue Then Return m_Cells(Row, Col).Borders.Value
            Return New CellBorderColorSettings(m_GridColor, m_GridColor, m_GridColor, m_GridColor)
        End Get
        Set(ByVal Value As CellBorderColorSettings)
            m_Cells(Row, Col).Borders = Value
            Invalidate()
        End Set
    End Property

    Public Property CellGraphic3D(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Get
            Return m_Cells(Row, Col).Graphic3D
        End Get
        Set(ByVal Value As Boolean)
            m_Cells(Row, Col).Graphic3D = Value
            Invalidate()
        End Set
    End Property

    Public Property CellGraphicText(ByVal Row As Integer, ByVal Col As Integer) As String
        Get
            Return m_Cells(Row, Col).GraphicText
        End Get
        Set(ByVal Value As String)
            m_Cells(Row, Col).GraphicText = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A hidden cell keeps its place and colours but shows no text or graphic.
    ''' </summary>
    Public Property CellHidden(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Get
            Return m_Cells(Row, Col).Hidden
        End Get
        Set(ByVal Value As Boolean)
            m_Cells(Row, Col).Hidden = Value
            Invalidate()
        End Set
    End Property

    Public Property CellWrapText(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Get
            Return m_Cells(Row, Col).WrapText
        End Get
        Set(ByVal Value As Boolean)
            m_Cells(Row, Col).WrapText = Value
            Invalidate()
        End Set
    End Property

    Public Property CellRightToLeft(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Get
            Return m_Cells(Row, Col).RightToLeft
        End Get
        Set(ByVal Value As Boolean)
            m_Cells(Row, Col).RightToLeft = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Horizontal alignment of the text or graphic; cells start centred.
    ''' </summary>
    Public Property CellAlignment(ByVal Row As Integer, ByVal Col As Integer) As StringAlignment
        Get
            Return m_Cells(Row, Col).Alignment
        End Get
        Set(ByVal Value As StringAlignment)
            m_Cells(Row, Col).Alignment = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Until set, the fixed or non-fixed colour that applies to the cell.
    ''' </summary>
    Public Property CellBackColor(ByVal Row As Integer, ByVal Col As Integer) As Color
        Get
            If Not m_Cells(Row, Col).BackColor.IsEmpty Then Return m_Cells(Row, Col).BackColor
            Return If(isFixed(Row, Col), m_FixedBackColor, m_NonFixedBackColor)
        End Get
        Set(ByVal Value As Color)
            m_Cells(Row, Col).BackColor = Value
            Invalidate()
        End Set
    End Property

    Public Property CellForeColor(ByVal Row As Integer, ByVal Col As Integer) As Color
        Get
            If Not m_Cells(Row, Col).ForeColor.IsEmpty Then Return m_Cells(Row, Col).ForeColor
            Return If(isFixed(Row, Col), m_FixedForeColor, m_NonFixedForeColor)
        End Get
        Set(ByVal Value As Color)
            m_Cells(Row, Col).ForeColor = Value
            Invalidate()
        End Set
    End Property

    Public Property RowHeight(ByVal Row As Integer) As Integer
        Get
            Return m_RowHeight(Row)
        End Get
        Set(ByVal Value As Integer)
            m_RowHeight(Row) = Value
            layoutChanged()
        End Set
    End Property

    ''' <summary>
    ''' Width of the cells without the one-pixel grid line after them.
    ''' </summary>
    Public Property ColumnWidth(ByVal Col As Integer) As Integer
        Get
            Return m_ColWidth(Col)
        End Get
        Set(ByVal Value As Integer)
            m_ColWidth(Col) = Value
            layoutChanged()
        End Set
    End Property

    ''' <summary>
    ''' A hidden column takes no space, and the cursor passes over it.
    ''' </summary>
    Public Property ColumnHidden(ByVal Col As Integer) As Boolean
        Get
            Return m_ColHidden(Col)
        End Get
        Set(ByVal Value As Boolean)
            m_ColHidden(Col) = Value
            If Value AndAlso Col = m_CursorCol Then clampCursor()
            layoutChanged()
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Makes the given cell the whole selection, without raising an event.
    ''' </summary>
    Public Sub SetSelectionRegion(ByVal Row As Integer, ByVal Col As Integer)
        m_SelRow1 = Row
        m_SelCol1 = Col
        m_SelRow2 = Row
        m_SelCol2 = Col
        Invalidate()
    End Sub

    ''' <summary>
    ''' The cursor cell's rectangle.
    ''' </summary>
    Public Function CellLocation() As CellRectangle
        Return CellLocation(m_CursorRow, m_CursorCol)
    End Function

    ''' <summary>
    ''' A cell scrolled out of view lies outside the visible area or under the fixed cells.
    ''' </summary>
    Public Function CellLocation(ByVal Row As Integer, ByVal Col As Integer) As CellRectangle
        Dim rect As CellRectangle
        calcLayout()
        rect.Left = m_X(Col)
        rect.Top = m_Y(Row)
        rect.Width = m_W(Col)
        rect.Height = m_H(Row)
        Return rect
    End Function

#End Region

#Region "Private Methods"

    Private Function isFixed(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Return Row < m_NumFixedRows Or Col < m_NumFixedCols
    End Function

    Private Function isCursorCell(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Return Row >= m_TopmostCursorRow And Row < NumRows And Col >= m_LeftmostCursorCol And Col < NumColumns _
            AndAlso Not m_ColHidden(Col)
    End Function

    Private Function isRangeMode() As Boolean
        Return m_SelectionMode <> SelectionModes.SelectFixedCell
    End Function

    Private Function hasRange() As Boolean
        Return m_SelRow1 <> m_SelRow2 Or m_SelCol1 <> m_SelCol2
    End Function

    Private Function isSelected(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Return Row >= Math.Min(m_SelRow1, m_SelRow2) And Row <= Math.Max(m_SelRow1, m_SelRow2) _
            And Col >= Math.Min(m_SelCol1, m_SelCol2) And Col <= Math.Max(m_SelCol1, m_SelCol2)
    End Function

    Private Sub collapseSelection()
        SetSelectionRegion(m_CursorRow, m_CursorCol)
    End Sub

    ''' <summary>
    ''' Keeps existing cells, rows heights and column widths; new ones get the defaults.
    ''' </summary>
    Private Sub resizeCells(ByVal iRows As Integer, ByVal iCols As Integer)
        Dim cells(iRows - 1, iCols - 1) As GridCell
        Dim oldRows As Integer = 0
        Dim oldCols As Integer = 0
        If m_Cells IsNot Nothing Then
            oldRows = m_Cells.GetLength(0)
            oldCols = m_Cells.GetLength(1)
        End If
        For r As Integer = 0 To iRows - 1
            For c As Integer = 0 To iCols - 1
                If r < oldRows And c < oldCols Then
                    cells(r, c) = m_Cells(r, c)
                Else
                    cells(r, c) = New GridCell
                End If
            Next
        Next
        m_Cells = cells
        ReDim Preserve m_RowHeight(iRows - 1)
        ReDim Preserve m_ColWidth(iCols - 1)
        ReDim Preserve m_ColHidden(iCols - 1)
        For r As Integer = oldRows To iRows - 1
            m_RowHeight(r) = DEFAULT_ROW_HEIGHT
        Next
        For c As Integer = oldCols To iCols - 1
            m_ColWidth(c) = DEFAULT_COLUMN_WIDTH
        Next
        clampCursor()
        layoutChanged()
    End Sub

    ''' <summary>
    ''' Brings the cursor back into the cursor area after the grid or its limits changed.
    ''' </summary>
    Private Sub clampCursor()
        Dim r As Integer = Math.Max(0, Math.Min(Math.Max(m_CursorRow, m_TopmostCursorRow), NumRows - 1))
        Dim c As Integer = Math.Max(0, Math.Min(Math.Max(m_CursorCol, m_LeftmostCursorCol), NumColumns - 1))
        If c < NumColumns AndAlso m_ColHidden(c) Then c = nextColumn(c, 1, c)
        If c < NumColumns AndAlso m_ColHidden(c) Then c = nextColumn(c, -1, c)
        If r <> m_CursorRow Or c <> m_CursorCol Or Not isSelected(r, c) Then
            m_CursorRow = r
            m_CursorCol = c
            collapseSelection()
        End If
    End Sub

    ''' <summary>
    ''' The next column in the given direction that is shown and open to the cursor, or
    ''' iDefault when there is none.
    ''' </summary>
    Private Function nextColumn(ByVal Col As Integer, ByVal iStep As Integer, ByVal iDefault As Integer) As Integer
        Dim c As Integer = Col + iStep
        While c >= m_LeftmostCursorCol And c < NumColumns
            If Not m_ColHidden(c) Then Return c
            c += iStep
        End While
        Return iDefault
    End Function

    Private Function titleHeight() As Integer
        If Text = "" Then Return 0
        Return Font.Height + 6
    End Function

    ''' <summary>
    ''' Row heights as drawn: with ExpandRowsToFit the spare height goes to every row, the
    ''' remainder to the last.
    ''' </summary>
    Private Function drawnRowHeights(ByVal iAvail As Integer) As Integer()
        Dim h() As Integer = CType(m_RowHeight.Clone, Integer())
        If m_ExpandRowsToFit And h.Length > 0 Then
            Dim total As Integer = 0
            For r As Integer = 0 To h.Length - 1
                total += h(r) + rowLine(r)
            Next
            If total < iAvail Then
                For r As Integer = 0 To h.Length - 1
                    h(r) += (iAvail - total) \ h.Length
                Next
                h(h.Length - 1) += (iAvail - total) Mod h.Length
            End If
        End If
        Return h
    End Function

    Private Function rowLine(ByVal Row As Integer) As Integer
        If Row = NumRows - 1 Then Return 0
        If m_ShowHorizSeparator And Row = m_NumFixedRows - 1 Then Return SEPARATOR_WIDTH
        Return 1
    End Function

    Private Function colLine(ByVal Col As Integer) As Integer
        If m_ColHidden(Col) Or Col = NumColumns - 1 Then Return 0
        If m_ShowVertSeparator And Col = m_NumFixedCols - 1 Then Return SEPARATOR_WIDTH
        Return 1
    End Function

    ''' <summary>
    ''' Places fixed cells from the top-left corner and scrollable cells from the first one
    ''' shown; cells before it get positions before the scrollable area.
    ''' </summary>
    Private Sub calcLayout()
        Dim nRows As Integer = NumRows
        Dim nCols As Integer = NumColumns
        m_Inner = New Rectangle(BORDER_WIDTH, BORDER_WIDTH + titleHeight(), _
            ClientSize.Width - 2 * BORDER_WIDTH, ClientSize.Height - 2 * BORDER_WIDTH - titleHeight())
        If m_VScroll.Visible Then m_Inner.Width -= m_VScroll.Width
        If m_HScroll.Visible Then m_Inner.Height -= m_HScroll.Height
        ReDim m_X(nCols - 1), m_W(nCols - 1), m_LineW(nCols - 1), m_Y(nRows - 1), m_H(nRows - 1), m_LineH(nRows - 1)
        m_H = drawnRowHeights(m_Inner.Height)
        For c As Integer = 0 To nCols - 1
            m_W(c) = If(m_ColHidden(c), 0, m_ColWidth(c))
            m_LineW(c) = colLine(c)
        Next
        For r As Integer = 0 To nRows - 1
            m_LineH(r) = rowLine(r)
        Next
        m_ScrollLeft = place(m_X, m_W, m_LineW, m_Inner.Left, m_NumFixedCols, m_LeftCol)
        m_ScrollTop = place(m_Y, m_H, m_LineH, m_Inner.Top, m_NumFixedRows, m_TopRow)
    End Sub

    ''' <summary>
    ''' Fills the positions along one axis and returns where the scrollable cells start.
    ''' </summary>
    Private Function place(ByVal pos() As Integer, ByVal size() As Integer, ByVal line() As Integer, _
                           ByVal iStart As Integer, ByVal iFixed As Integer, ByVal iFirst As Integer) As Integer
        Dim p As Integer = iStart
        For i As Integer = 0 To Math.Min(iFixed, pos.Length) - 1
            pos(i) = p
            p += size(i) + line(i)
        Next
        Dim scrollStart As Integer = p
        For i As Integer = iFirst To pos.Length - 1
            pos(i) = p
            p += size(i) + line(i)
        Next
        p = scrollStart
        For i As Integer = Math.Min(iFirst, pos.Length) - 1 To iFixed Step -1
            p -= size(i) + line(i)
            pos(i) = p
        Next
        Return scrollStart
    End Function

    ''' <summary>
    ''' The last scrollable index that can be the first one shown and still leave the end of the
    ''' grid in view.
    ''' </summary>
    Private Function maxFirst(ByVal size() As Integer, ByVal line() As Integer, ByVal iFixed As Integer, ByVal iAvail As Integer) As Integer
        Dim used As Integer = 0
        Dim first As Integer = size.Length
        For i As Integer = size.Length - 1 To iFixed Step -1
            used += size(i) + line(i)
            If used > iAvail And first < size.Length Then Exit For
            first = i
        Next
        Return Math.Max(first, iFixed)
    End Function

    Private Sub layoutChanged()
        updateScrollBars()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Shows a scroll bar where the cells do not fit, keeps the first scrollable row and column
    ''' within reach and places the bars inside the border.
    ''' </summary>
    Private Sub updateScrollBars()
        If m_VScroll Is Nothing Or m_Cells Is Nothing Then Exit Sub
        For pass As Integer = 1 To 2
            calcLayout()
            Dim lastCol As Integer = NumColumns - 1
            Dim lastRow As Integer = NumRows - 1
            Dim needH As Boolean = lastCol >= m_NumFixedCols AndAlso _
                m_X(lastCol) + m_W(lastCol) - m_X(m_NumFixedCols) > m_Inner.Right - m_ScrollLeft
            Dim needV As Boolean = lastRow >= m_NumFixedRows AndAlso _
                m_Y(lastRow) + m_H(lastRow) - m_Y(m_NumFixedRows) > m_Inner.Bottom - m_ScrollTop
            m_HScroll.Visible = needH
            m_VScroll.Visible = needV
        Next
        calcLayout()
        Dim maxTop As Integer = maxFirst(m_H, m_LineH, m_NumFixedRows, m_Inner.Bottom - m_ScrollTop)
        Dim maxLeft As Integer = maxFirst(m_W, m_LineW, m_NumFixedCols, m_Inner.Right - m_ScrollLeft)
        m_TopRow = Math.Max(m_NumFixedRows, Math.Min(m_TopRow, maxTop))
        m_LeftCol = Math.Max(m_NumFixedCols, Math.Min(m_LeftCol, maxLeft))
        setBar(m_VScroll, m_NumFixedRows, maxTop, NumRows, m_TopRow)
        setBar(m_HScroll, m_NumFixedCols, maxLeft, NumColumns, m_LeftCol)
        m_VScroll.SetBounds(ClientSize.Width - BORDER_WIDTH - m_VScroll.Width, BORDER_WIDTH + titleHeight(), _
            m_VScroll.Width, Math.Max(0, ClientSize.Height - 2 * BORDER_WIDTH - titleHeight() - If(m_HScroll.Visible, m_HScroll.Height, 0)))
        m_HScroll.SetBounds(BORDER_WIDTH, ClientSize.Height - BORDER_WIDTH - m_HScroll.Height, _
            Math.Max(0, ClientSize.Width - 2 * BORDER_WIDTH - If(m_VScroll.Visible, m_VScroll.Width, 0)), m_HScroll.Height)
        calcLayout()
    End Sub

    Private Sub setBar(ByVal bar As System.Windows.Forms.ScrollBar, ByVal iMin As Integer, ByVal iMaxFirst As Integer, ByVal iCount As Integer, ByVal iValue As Integer)
        bar.Minimum = iMin
        bar.Maximum = Math.Max(iMin, iCount - 1)
        bar.LargeChange = Math.Max(1, iCount - iMaxFirst)
        bar.SmallChange = 1
        bar.Value = iValue
    End Sub

    ''' <summary>
    ''' Raises GridScrolled before the view moves; a handler that cancels keeps the view as it is.
    ''' </summary>
    Private Function scrollTo(ByVal iTop As Integer, ByVal iLeft As Integer) As Boolean
        calcLayout()
        iTop = Math.Max(m_NumFixedRows, Math.Min(iTop, maxFirst(m_H, m_LineH, m_NumFixedRows, m_Inner.Bottom - m_ScrollTop)))
        iLeft = Math.Max(m_NumFixedCols, Math.Min(iLeft, maxFirst(m_W, m_LineW, m_NumFixedCols, m_Inner.Right - m_ScrollLeft)))
        If iTop = m_TopRow And iLeft = m_LeftCol Then Return True
        Dim e As New GridScrollEventArgs(iTop, iLeft)
        RaiseEvent GridScrolled(Me, e)
        If e.Cancel Then Return False
        m_TopRow = iTop
        m_LeftCol = iLeft
        layoutChanged()
        Return True
    End Function

    ''' <summary>
    ''' Scrolls just enough to show the whole cell, when it lies in the scrollable area.
    ''' </summary>
    Private Function ensureVisible(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        calcLayout()
        Dim iTop As Integer = m_TopRow
        Dim iLeft As Integer = m_LeftCol
        If Row >= m_NumFixedRows Then
            If Row < m_TopRow Then iTop = Row
            Dim y As Integer = m_Y(Row) + m_H(Row)
            While y > m_Inner.Bottom And iTop < Row
                y -= m_H(iTop) + m_LineH(iTop)
                iTop += 1
            End While
        End If
        If Col >= m_NumFixedCols Then
            If Col < m_LeftCol Then iLeft = Col
            Dim x As Integer = m_X(Col) + m_W(Col)
            While x > m_Inner.Right And iLeft < Col
                x -= m_W(iLeft) + m_LineW(iLeft)
                iLeft += 1
            End While
        End If
        Return scrollTo(iTop, iLeft)
    End Function

    ''' <summary>
    ''' Moves the cursor, or with bExtend the far corner of the selection, to a cursor cell.
    ''' A plain move drops the range (CellsDeselected) and reports the new cursor cell; a
    ''' range move reports the range, top-left corner first. Nothing moves when the scroll that
    ''' shows the cell is cancelled.
    ''' </summary>
    Private Sub moveCursor(ByVal Row As Integer, ByVal Col As Integer, ByVal bExtend As Boolean)
        Row = Math.Max(m_TopmostCursorRow, Math.Min(Row, NumRows - 1))
        Col = Math.Max(m_LeftmostCursorCol, Math.Min(Col, NumColumns - 1))
        If Not isCursorCell(Row, Col) Then Exit Sub
        If Not ensureVisible(Row, Col) Then Exit Sub
        If bExtend And isRangeMode() Then
            m_SelRow2 = Row
            m_SelCol2 = Col
            Invalidate()
            raiseSelection()
        Else
            Dim hadRange As Boolean = hasRange()
            Dim moved As Boolean = Row <> m_CursorRow Or Col <> m_CursorCol
            m_CursorRow = Row
            m_CursorCol = Col
            collapseSelection()
            If hadRange Then RaiseEvent CellsDeselected(Me)
            If moved Then RaiseEvent CursorPositionChanged(Me, New CursorPositionChangedEventArgs(Row, Col))
        End If
    End Sub

    Private Sub raiseSelection()
        If hasRange() Or Not isRangeMode() Then
            RaiseEvent CellsSelected(Me, New CellSelectEventArgs(Math.Min(m_SelRow1, m_SelRow2), Math.Min(m_SelCol1, m_SelCol2), _
                Math.Max(m_SelRow1, m_SelRow2), Math.Max(m_SelCol1, m_SelCol2)))
        Else
            RaiseEvent CellsDeselected(Me)
        End If
    End Sub

    ''' <summary>
    ''' The cell under a client point, or False when the point is on no cell.
    ''' </summary>
    Private Function hitTest(ByVal x As Integer, ByVal y As Integer, ByRef Row As Integer, ByRef Col As Integer) As Boolean
        calcLayout()
        If Not m_Inner.Contains(x, y) Then Return False
        Row = -1
        Col = -1
        For r As Integer = 0 To NumRows - 1
            If (r < m_NumFixedRows Or y >= m_ScrollTop) And y >= m_Y(r) And y < m_Y(r) + m_H(r) Then Row = r
        Next
        For c As Integer = 0 To NumColumns - 1
            If (c < m_NumFixedCols Or x >= m_ScrollLeft) And m_W(c) > 0 And x >= m_X(c) And x < m_X(c) + m_W(c) Then Col = c
        Next
        Return Row >= 0 And Col >= 0
    End Function

    ''' <summary>
    ''' The column whose right edge lies under x within the fixed rows, or -1.
    ''' </summary>
    Private Function resizeColumnAt(ByVal x As Integer, ByVal y As Integer) As Integer
        calcLayout()
        If Not m_AllowColumnResizing Or m_NumFixedRows = 0 Or NumRows = 0 Then Return -1
        If y < m_Inner.Top Or y >= Math.Min(m_ScrollTop, m_Inner.Bottom) Then Return -1
        For c As Integer = 0 To NumColumns - 1
            If m_W(c) > 0 And (c < m_NumFixedCols Or m_X(c) >= m_ScrollLeft) And Math.Abs(x - (m_X(c) + m_W(c))) <= 2 Then Return c
        Next
        Return -1
    End Function

    Private Function isChecked(ByVal sText As String) As Boolean
        For Each pair As String In m_CheckBoxVocabulary.Split(","c)
            If String.Compare(pair.Split("/"c)(0).Trim, sText, True) = 0 Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Painting"

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        calcLayout()
        g.Clear(BackColor)
        If titleHeight() > 0 Then
            Dim title As New Rectangle(BORDER_WIDTH, BORDER_WIDTH, ClientSize.Width - 2 * BORDER_WIDTH, titleHeight())
            Using b As New SolidBrush(m_TitleBackColor), fb As New SolidBrush(ForeColor), sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                g.FillRectangle(b, title)
                g.DrawString(Text, Font, fb, CType(title, RectangleF), sf)
            End Using
        End If
        Dim fixedRight As Integer = Math.Min(m_ScrollLeft, m_Inner.Right)
        Dim fixedBottom As Integer = Math.Min(m_ScrollTop, m_Inner.Bottom)
        For r As Integer = 0 To NumRows - 1
            For c As Integer = 0 To NumColumns - 1
                If m_W(c) > 0 And m_H(r) > 0 Then
                    Dim clip As Rectangle = Rectangle.FromLTRB( _
                        If(c < m_NumFixedCols, m_Inner.Left, fixedRight), If(r < m_NumFixedRows, m_Inner.Top, fixedBottom), _
                        If(c < m_NumFixedCols, fixedRight, m_Inner.Right), If(r < m_NumFixedRows, fixedBottom, m_Inner.Bottom))
                    Dim rect As New Rectangle(m_X(c), m_Y(r), m_W(c), m_H(r))
                    If clip.IntersectsWith(New Rectangle(rect.X, rect.Y, rect.Width + m_LineW(c), rect.Height + m_LineH(r))) Then
                        g.SetClip(clip)
                        paintCell(g, r, c, rect)
                    End If
                End If
            Next
        Next
        g.ResetClip()
        ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
    End Sub

    ''' <summary>
    ''' Draws one cell with the grid lines after it. Selected cells take the selection colours
    ''' while the grid has focus or the selection spans several cells; the focused cursor cell
    ''' gets a focus frame.
    ''' </summary>
    Private Sub paintCell(ByVal g As Graphics, ByVal Row As Integer, ByVal Col As Integer, ByVal rect As Rectangle)
        Dim cell As GridCell = m_Cells(Row, Col)
        Dim selected As Boolean = isSelected(Row, Col) And (Focused Or hasRange())
        Dim back As Color = If(selected, m_SelectionBackColor, CellBackColor(Row, Col))
        Dim fore As Color = If(selected, m_SelectionForeColor, CellForeColor(Row, Col))
        Using b As New SolidBrush(m_GridColor)
            If selected And m_SelectionMode = SelectionModes.ByRange Then
                ' ByRange draws the lines inside the range in the selection colour.
                b.Color = m_SelectionBackColor
                If Not isSelected(Row, Col + 1) Then b.Color = m_GridColor
                g.FillRectangle(b, rect.Right, rect.Top, m_LineW(Col), rect.Height + m_LineH(Row))
                b.Color = If(isSelected(Row + 1, Col), m_SelectionBackColor, m_GridColor)
                g.FillRectangle(b, rect.Left, rect.Bottom, rect.Width, m_LineH(Row))
            Else
                g.FillRectangle(b, rect.Left, rect.Top, rect.Width + m_LineW(Col), rect.Height + m_LineH(Row))
            End If
            b.Color = back
            g.FillRectangle(b, rect)
        End Using
        If Cell3D(Row, Col) Then ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedInner)
        If cell.Borders.HasValue Then
            With cell.Borders.Value
                Using p As New Pen(.TopColor)
                    g.DrawLine(p, rect.Left, rect.Top, rect.Right - 1, rect.Top)
                    p.Color = .BottomColor
                    g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                    p.Color = .LeftColor
                    g.DrawLine(p, rect.Left, rect.Top, rect.Left, rect.Bottom - 1)
                    p.Color = .RightColor
                    g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                End Using
            End With
        End If
        If Not cell.Hidden Then
            If cell.Graphic <> GraphicTypes.None Then
                paintGraphic(g, cell, rect, fore)
            Else
                Dim textRect As New RectangleF(rect.Left + 2 + cell.Indent, rect.Top + 1, rect.Width - 4 - cell.Indent, rect.Height - 2)
                Using fb As New SolidBrush(fore), sf As New StringFormat
                    sf.Alignment = cell.Alignment
                    sf.LineAlignment = StringAlignment.Center
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    If Not cell.WrapText Then sf.FormatFlags = StringFormatFlags.NoWrap
                    If cell.RightToLeft Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.DirectionRightToLeft
                    g.DrawString(cell.Text, Font, fb, textRect, sf)
                End Using
            End If
        End If
        If Focused And Row = m_CursorRow And Col = m_CursorCol Then
            ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rect, -2, -2), fore, back)
        End If
    End Sub

    ''' <summary>
    ''' A box, ticked or crossed when the cell text is a "checked" word, followed by the cell's
    ''' graphic text; the pair is placed by the cell's alignment and indent.
    ''' </summary>
    Private Sub paintGraphic(ByVal g As Graphics, ByVal cell As GridCell, ByVal rect As Rectangle, ByVal fore As Color)
        Dim textSize As SizeF = g.MeasureString(cell.GraphicText, Font)
        Dim blockWidth As Integer = CHECK_SIZE + CInt(textSize.Width)
        Dim x As Integer
        Select Case cell.Alignment
            Case StringAlignment.Near
                x = rect.Left + 2 + cell.Indent
            Case StringAlignment.Center
                x = rect.Left + cell.Indent + (rect.Width - cell.Indent - blockWidth) \ 2
            Case Else
                x = rect.Right - 2 - blockWidth
        End Select
        Dim box As New Rectangle(x, rect.Top + (rect.Height - CHECK_SIZE) \ 2, CHECK_SIZE, CHECK_SIZE)
        g.FillRectangle(SystemBrushes.Window, box)
        If cell.Graphic3D Then
            ControlPaint.DrawBorder3D(g, box, Border3DStyle.Sunken)
        Else
            g.DrawRectangle(SystemPens.ControlText, box.Left, box.Top, box.Width - 1, box.Height - 1)
        End If
        If isChecked(cell.Text) Then
            Using p As New Pen(SystemColors.ControlText, 2)
                If cell.Graphic = GraphicTypes.CheckMarkType Then
                    g.DrawLines(p, New Point() {New Point(box.Left + 3, box.Top + 6), New Point(box.Left + 5, box.Top + 9), New Point(box.Left + 10, box.Top + 3)})
                Else
                    g.DrawLine(p, box.Left + 3, box.Top + 3, box.Right - 4, box.Bottom - 4)
                    g.DrawLine(p, box.Left + 3, box.Bottom - 4, box.Right - 4, box.Top + 3)
                End If
            End Using
        End If
        Using fb As New SolidBrush(fore)
            g.DrawString(cell.GraphicText, Font, fb, box.Right, rect.Top + (rect.Height - textSize.Height) / 2)
        End Using
    End Sub

#End Region

#Region "Mouse, keyboard and scroll bars"

    ''' <summary>
    ''' A press takes focus, then starts a column resize on a header edge, or moves the cursor
    ''' (Shift: the selection's far corner) in range modes. In SelectFixedCell mode the pressed
    ''' cell, fixed or not, becomes the selection. A press that cannot take focus, because the
    ''' control holding it refused to give it up, changes nothing.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim r, c As Integer
        m_MouseDownRow = -1
        If e.Button = MouseButtons.Left And (Focus() Or Not CanFocus) Then
            m_ResizeCol = resizeColumnAt(e.X, e.Y)
            If m_ResizeCol >= 0 Then
                m_ResizeStartX = e.X - m_ColWidth(m_ResizeCol)
            ElseIf hitTest(e.X, e.Y, r, c) Then
                If isCursorCell(r, c) Then
                    moveCursor(r, c, (ModifierKeys And Keys.Shift) = Keys.Shift)
                    If r = m_CursorRow And c = m_CursorCol Then
                        m_MouseDownRow = r
                        m_MouseDownCol = c
                    End If
                    m_Dragging = isRangeMode()
                End If
                If Not isRangeMode() Then
                    SetSelectionRegion(r, c)
                    raiseSelection()
                End If
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim r, c As Integer
        If m_ResizeCol >= 0 Then
            ColumnWidth(m_ResizeCol) = Math.Max(0, e.X - m_ResizeStartX)
        ElseIf m_Dragging Then
            If hitTest(e.X, e.Y, r, c) AndAlso isCursorCell(r, c) AndAlso (r <> m_SelRow2 Or c <> m_SelCol2) Then
                m_SelRow2 = r
                m_SelCol2 = c
                m_MouseDownRow = -1
                Invalidate()
            End If
        ElseIf e.Button = MouseButtons.None Then
            Cursor = If(resizeColumnAt(e.X, e.Y) >= 0, Cursors.VSplit, Cursors.Default)
        End If
        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' A drag reports its range; a click that ends on the cell it started on activates it.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim r, c As Integer
        If m_ResizeCol >= 0 Then
            m_ResizeCol = -1
        ElseIf m_Dragging Then
            m_Dragging = False
            If hasRange() Then raiseSelection()
        End If
        If m_MouseDownRow >= 0 AndAlso hitTest(e.X, e.Y, r, c) AndAlso r = m_MouseDownRow And c = m_MouseDownCol Then
            m_MouseDownRow = -1
            calcLayout()
            RaiseEvent CellActivated(Me, New CellActivateEventArgs(r, c, m_X(c), m_Y(r), m_W(c), m_H(r)))
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        scrollTo(m_TopRow - 3 * e.Delta \ 120, m_LeftCol)
        MyBase.OnMouseWheel(e)
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>
    ''' Arrows, Home/End and Page Up/Down move the cursor; with Shift they move the selection's
    ''' far corner instead.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim extend As Boolean = e.Shift And isRangeMode()
        Dim r As Integer = If(extend, m_SelRow2, m_CursorRow)
        Dim c As Integer = If(extend, m_SelCol2, m_CursorCol)
        Dim page As Integer = Math.Max(1, m_VScroll.LargeChange)
        Select Case e.KeyCode
            Case Keys.Up
                r -= 1
            Case Keys.Down
                r += 1
            Case Keys.Left
                c = nextColumn(c, -1, c)
            Case Keys.Right
                c = nextColumn(c, 1, c)
            Case Keys.Home
                c = nextColumn(m_LeftmostCursorCol - 1, 1, c)
            Case Keys.End
                c = nextColumn(NumColumns, -1, c)
            Case Keys.PageUp
                r -= page
            Case Keys.PageDown
                r += page
            Case Else
                MyBase.OnKeyDown(e)
                Exit Sub
        End Select
        e.Handled = True
        moveCursor(r, c, extend)
        MyBase.OnKeyDown(e)
    End Sub

    Private Sub m_VScroll_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles m_VScroll.Scroll
        If Not scrollTo(e.NewValue, m_LeftCol) Then e.NewValue = m_TopRow
    End Sub

    Private Sub m_HScroll_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles m_HScroll.Scroll
        If Not scrollTo(m_TopRow, e.NewValue) Then e.NewValue = m_LeftCol
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        Invalidate()
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        Invalidate()
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        layoutChanged()
        MyBase.OnResize(e)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        layoutChanged()
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        layoutChanged()
        MyBase.OnFontChanged(e)
    End Sub

#End Region

End Class
