''' <summary>
''' When the text given to InvokeEffect equals WhenTextIs, turns every cell in Cells into a copy of
''' the ChangeCellTo template: its text, editor kind and parameter ID. Each target reaches its grid
''' through its own myParamTableGrid, so the targets must be attached to a grid before the effect
''' fires.
''' </summary>
Public Class ParamTableChangeCellEffect
    Inherits ParamTableEffect

    Private m_When As String
    Private m_Cell As ParamTableCell
    Private m_Cells As ParamTableCellCollection

    Public Sub New(ByVal sWhenTextIs As String, _
                   ByVal objChangeCellTo As ParamTableCell, _
                   ByVal cCells As ParamTableCellCollection)
        Me.m_When = sWhenTextIs
        Me.m_Cell = objChangeCellTo
        Me.m_Cells = cCells
    End Sub

    Public Overrides Sub InvokeEffect(ByVal CellText As String)
        If CellText = m_When AndAlso _
            Not m_Cells Is Nothing AndAlso _
            m_Cells.Count > 0 AndAlso _
            Not m_Cell Is Nothing Then

            For index As Integer = 0 To m_Cells.Count - 1
                ' The value request is raised before ParamID is copied, using the template's ID
                ' with the target's row and column. A template with no ID skips the request.
                If m_Cell.ParamID <> "" Then
                    m_Cells(index).myParamTableGrid.raiseParamValueRequested(m_Cell.ParamID, m_Cells(index).Row, m_Cells(index).Col, m_Cell.CellText)
                End If
                m_Cells(index).CellText = m_Cell.CellText
                ' Both the cell object and the grid's displayed text are updated here, so the two
                ' agree afterward.
                m_Cells(index).myParamTableGrid.CellText(m_Cells(index).Row, m_Cells(index).Col) = m_Cell.CellText
                m_Cells(index).ControlType = m_Cell.ControlType
                m_Cells(index).ParamID = m_Cell.ParamID
            Next
        End If
    End Sub

    Public Property ChangeCellTo() As ParamTableCell
        Get
            Return m_Cell
        End Get
        Set(ByVal Value As ParamTableCell)
            m_Cell = Value
        End Set
    End Property

    Public Property WhenTextIs() As String
        Get
            Return m_When
        End Get
        Set(ByVal Value As String)
            m_When = Value
        End Set
    End Property

    Public ReadOnly Property Cells() As ParamTableCellCollection
        Get
            Return m_Cells
        End Get
    End Property

End Class
