''' <summary>
''' Hides or shows a fixed set of grid cells when the text passed to InvokeEffect equals a chosen
''' match text. The constructor sets the match text, the effect and the cells; WhenTextIs and
''' WhichEffect can change the first two later, while Cells is read-only. InvokeEffect does nothing
''' for a null or empty collection or when the text differs. Otherwise Hides sets CellHidden to True
''' for each cell at its Row and Col on that cell's grid, and any other value sets it to False. Hide
''' and Show share the values of Hides and Shows, so they behave the same.
''' </summary>
Public Class ParamTableVisibilityEffect
    Inherits ParamTableEffect
    Public Enum VisibilityEffects
        Hides
        Shows
        Hide = Hides
        Show = Shows
    End Enum
    Private m_When As String
    Private m_Which As VisibilityEffects
    Private m_Cells As ParamTableCellCollection
    Public Sub New(ByVal sWhenTextIs As String, ByVal eWhichEffect As VisibilityEffects, ByVal cCells As ParamTableCellCollection)
        m_When = sWhenTextIs
        m_Which = eWhichEffect
        m_Cells = cCells
    End Sub
    Public Overrides Sub InvokeEffect(ByVal CellText As String)
        If m_Cells Is Nothing Then
            Exit Sub
        End If

        If m_Cells.Count = 0 Then
            Exit Sub
        End If
        If CellText = m_When Then
            Dim i As Integer
            For i = 0 To m_Cells.Count - 1
                If m_Which = VisibilityEffects.Hides Then
                    m_Cells.Item(i).myParamTableGrid.CellHidden(m_Cells.Item(i).Row, m_Cells.Item(i).Col) = True
                Else
                    m_Cells.Item(i).myParamTableGrid.CellHidden(m_Cells.Item(i).Row, m_Cells.Item(i).Col) = False
                End If
            Next
        End If
    End Sub
    Public Property WhenTextIs() As String
        Get
            Return m_When
        End Get
        Set(ByVal Value As String)
            m_When = Value
        End Set
    End Property
    Public Property WhichEffect() As VisibilityEffects
        Get
            Return m_Which
        End Get
        Set(ByVal Value As VisibilityEffects)
            m_Which = Value
        End Set
    End Property
    Public ReadOnly Property Cells() As ParamTableCellCollection
        Get
            Return m_Cells
        End Get
    End Property
End Class
