''' <summary>
''' Writes cell values back into their grids when invoked, and does not use the text argument. For
''' each cell in the collection given at construction, an empty ParamID means the cell's stored
''' CellText is written to its grid at its Row and Col. Otherwise raiseParamValueRequested is passed
''' the ParamID, Row, Col and a string, and that string is stored on the cell and shown in the grid.
''' A null or empty collection does nothing.
''' </summary>
Public NotInheritable Class ParamTableRefreshEffect
    Inherits ParamTableEffect
    Public Enum EffectSelection
        Refreshes
        Hides
        Shows
        Disables
        Enables
    End Enum
    Private m_Which As EffectSelection
    Private m_Cells As ParamTableCellCollection
    Public Sub New(ByVal cCells As ParamTableCellCollection)
        m_Cells = cCells
    End Sub
    Public Overrides Sub InvokeEffect(ByVal CellText As String)
        If m_Cells Is Nothing Then
            Exit Sub
        End If
        If m_Cells.Count = 0 Then
            Exit Sub
        End If
        Dim s As String
        Dim i As Integer
        For i = 0 To m_Cells.Count - 1
            If m_Cells.Item(i).ParamID = "" Then
                m_Cells.Item(i).myParamTableGrid.CellText(m_Cells.Item(i).Row, m_Cells.Item(i).Col) = m_Cells.Item(i).CellText
            Else
                m_Cells.Item(i).myParamTableGrid.raiseParamValueRequested(m_Cells.Item(i).ParamID, m_Cells.Item(i).Row, m_Cells.Item(i).Col, s)
                m_Cells.Item(i).CellText = s
                m_Cells.Item(i).myParamTableGrid.CellText(m_Cells.Item(i).Row, m_Cells.Item(i).Col) = s
            End If
        Next
    End Sub
    Public ReadOnly Property Cells() As ParamTableCellCollection
        Get
            Return m_Cells
        End Get
    End Property
End Class
