''' <summary>
''' Recolors a fixed set of cells in their grids when the text passed to InvokeEffect equals
''' WhenTextIs. Nothing is undone for other texts, so a color stays until other code or another
''' effect changes it. A Nothing or empty Cells list leaves every cell as it was.
''' </summary>
Public NotInheritable Class ParamTableColorEffect
    Inherits ParamTableEffect

    Private m_When As String

    Public Enum ColorForeBackSelection
        ForeColor = 0
        BackColor = 1
        ''' <summary>
        ''' ForeColorSelect is another name for ForeColor (0), so it takes the foreground branch in
        ''' InvokeEffect.
        ''' </summary>
        ForeColorSelect = ForeColor
    End Enum
    Private m_Which As ColorForeBackSelection

    Private m_Color As System.Drawing.Color
    Private m_Cells As ParamTableCellCollection

    Public Sub New(ByVal sWhenTextIs As String, _
                   ByVal eWhichColor As ColorForeBackSelection, _
                   ByVal cColor As System.Drawing.Color, _
                   ByVal cCells As ParamTableCellCollection)

        Me.m_When = sWhenTextIs
        Me.m_Which = eWhichColor
        Me.m_Color = cColor
        Me.m_Cells = cCells
    End Sub

    Public Overrides Sub InvokeEffect(ByVal CellText As String)
        If CellText = m_When AndAlso Not m_Cells Is Nothing AndAlso m_Cells.Count > 0 Then
            For index As Integer = 0 To m_Cells.Count - 1
                ' Only BackColor selects the background. Every other value, including a number
                ' outside the enum, sets the foreground color.
                If m_Which = ColorForeBackSelection.BackColor Then
                    m_Cells(index).myParamTableGrid.CellBackColor(m_Cells(index).Row, m_Cells(index).Col) = m_Color
                Else
                    m_Cells(index).myParamTableGrid.CellForeColor(m_Cells(index).Row, m_Cells(index).Col) = m_Color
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

    Public Property WhichColor() As ColorForeBackSelection
        Get
            Return m_Which
        End Get
        Set(ByVal Value As ColorForeBackSelection)
            m_Which = Value
        End Set
    End Property

    Public Property Color() As System.Drawing.Color
        Get
            Return m_Color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Color = Value
        End Set
    End Property

    Public ReadOnly Property Cells() As ParamTableCellCollection
        Get
            Return m_Cells
        End Get
    End Property
End Class
