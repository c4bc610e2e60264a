''' <summary>
''' Holds one grid cell's text, parameter ID, editor kind and position, plus the effects that react
''' to its text. Attaching the cell to a grid through myParamTableGrid makes it ask that grid for
''' its parameter's value at once, so Row, Col and ParamID must already be set by then.
''' InvokeEffects hands a text to each effect in turn, and each effect writes to its target cells
''' through their own grid references.
''' </summary>
Public Class ParamTableCell

    Private m_CellText As String
    Private m_ParamID As String
    Private m_Row As Integer
    Private m_Col As Integer

    Public Enum ParamTableControlTypes
        TextBox = 0
        NumericTextBox = 1
        ComboBox = 2
        TextBoxButton = 3
        NumericTextBoxButton = 4
        ComboBoxButton = 5
        DisplayButton = 6
        DisplayOnly = 7
        ListToggle = 8
        CheckBox = 9
        XCheckBox = 10
        None = 11
        ' The names the table view uses for the same editors.
        StaticText = DisplayOnly
        EditText = TextBox
        DialogBox = ComboBoxButton
        CurrentValueText = DisplayButton
    End Enum

    Private m_ControlType As ParamTableControlTypes
    Public Property ControlType() As ParamTableControlTypes
        Get
            Return m_ControlType
        End Get
        Set(ByVal Value As ParamTableControlTypes)
            m_ControlType = Value
        End Set
    End Property

    Private m_Effects As ParamTableEffectCollection

    Private m_ParamTableGrid As ParamTableGrid
    Friend Property myParamTableGrid() As ParamTableGrid
        Get
            Return m_ParamTableGrid
        End Get
        Set(ByVal Value As ParamTableGrid)
            m_ParamTableGrid = Value
            ' Nothing compares equal to "" in Visual Basic, so a cell with no ParamID attaches
            ' without a request. Any other ID triggers the value request right away, using the
            ' current Row and Col.
            If Me.m_ParamID <> "" Then
                m_ParamTableGrid.raiseParamValueRequested(m_ParamID, m_Row, m_Col, m_CellText)
            End If
        End Set
    End Property

    Friend Property Row() As Integer
        Get
            Return m_Row
        End Get
        Set(ByVal Value As Integer)
            m_Row = Value
        End Set
    End Property

    Friend Property Col() As Integer
        Get
            Return m_Col
        End Get
        Set(ByVal Value As Integer)
            m_Col = Value
        End Set
    End Property

    Public Property CellText() As String
        Get
            Return m_CellText
        End Get
        Set(ByVal Value As String)
            m_CellText = Value
        End Set
    End Property

    Public Property ParamID() As String
        Get
            Return m_ParamID
        End Get
        Set(ByVal Value As String)
            m_ParamID = Value
        End Set
    End Property

    Public ReadOnly Property Effects() As ParamTableEffectCollection
        Get
            Return m_Effects
        End Get
    End Property

    Public ReadOnly Property HasEffects() As Boolean
        Get
            If Not m_Effects Is Nothing Then
                If m_Effects.Count > 0 Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Every effect gets the same text and checks it against its own trigger. Effects run in list
    ''' order, so a later effect sees what an earlier one already wrote to the grid.
    ''' </summary>
    Public Sub InvokeEffects(ByVal CellText As String)
        If Not m_Effects Is Nothing Then
            If m_Effects.Count > 0 Then
                For iEffects As Integer = 0 To m_Effects.Count - 1
                    m_Effects(iEffects).InvokeEffect(CellText)
                Next
            End If
        End If
    End Sub

    Public Sub New(ByVal sCellText As String, _
                   ByVal sParamID As String, _
                   ByVal eControlType As ParamTableControlTypes)
        Me.m_CellText = sCellText
        Me.m_ParamID = sParamID
        Me.m_ControlType = eControlType
        ' The effect list is created only here and Effects has no setter. Callers therefore add to
        ' this one instance, and it is not Nothing for a cell built by this constructor.
        Me.m_Effects = New ParamTableEffectCollection
    End Sub

End Class
