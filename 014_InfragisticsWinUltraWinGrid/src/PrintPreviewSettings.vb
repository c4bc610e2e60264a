''' <summary>
''' Class for accessing settings for Print Preview Dialog.
''' </summary>
Public Class PrintPreviewSettings

    ''' <summary>
    ''' The Zoom setting.
    ''' </summary>
    Public Property Zoom() As Double
        Get
            ' -1, the initial value, means no zoom was set. ShowPrintPreview copies Zoom to the
            ' preview control only when it differs from -1.
            Return Me.zoomValue
        End Get

        Set(ByVal Value As Double)
            If Not Value = Me.zoomValue Then
                Me.zoomValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Dialog Height setting.
    ''' </summary>
    Public Property DialogHeight() As Integer
        Get
            ' -1 means unset, and ShowPrintPreview then keeps its default dialog height of 500.
            Return Me.dialogHeightValue
        End Get

        Set(ByVal Value As Integer)
            If Not Me.dialogHeightValue = Value Then
                Me.dialogHeightValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Dialog Width setting.
    ''' </summary>
    Public Property DialogWidth() As Integer
        Get
            ' -1 means unset, and ShowPrintPreview then keeps its default dialog width of 400.
            Return Me.dialogWidthValue
        End Get

        Set(ByVal Value As Integer)
            If Not Me.dialogWidthValue = Value Then
                Me.dialogWidthValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Dialog Top setting.
    ''' </summary>
    Public Property DialogTop() As Integer
        Get
            ' If either DialogTop or DialogLeft is not -1, the preview switches to a manual start
            ' position. A coordinate still at -1 keeps the dialog's own value.
            Return Me.dialogTopValue
        End Get

        Set(ByVal Value As Integer)
            If Not Value = Me.dialogTopValue Then
                Me.dialogTopValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Dialog Left setting.
    ''' </summary>
    Public Property DialogLeft() As Integer
        Get
            Return Me.dialogLeftValue
        End Get

        Set(ByVal Value As Integer)
            If Not Value = Me.dialogLeftValue Then
                Me.dialogLeftValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' GridPrintController.PrintPreviewSettings creates the instance lazily on first access.
    ''' </summary>
    Friend Sub New()
    End Sub

#Region "Private members"

    ''' <summary>
    ''' Every setting starts at -1, the marker that ShowPrintPreview treats as not set.
    ''' </summary>
    Private zoomValue As Double = -1.0
    Private dialogHeightValue As Integer = -1
    Private dialogWidthValue As Integer = -1
    Private dialogLeftValue As Integer = -1
    Private dialogTopValue As Integer = -1

#End Region

End Class
