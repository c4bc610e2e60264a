' Carries one appearance request: the consumer type, the AppearancePropFlags still wanted, and
' twelve boolean flags that all start cleared. GridPrintController.MergeAppearance builds one for
' UltraGridLayout and merges the given appearance first. It passes the request to
' PrintLayout.ResolvePrintAppearances only if RequestedProps is still nonzero.
Imports Infragistics.Win

' helper class used to store requested print appearance properties
Friend Structure AppearanceMergeRequest

    Private objectType_ As Type

    ' member variables
    Public ResolveFlag1 As Boolean
    Public ResolveFlag2 As Boolean
    Public ResolveFlag3 As Boolean
    Public ResolveFlag4 As Boolean
    Public ResolveFlag5 As Boolean
    Public ResolveFlag6 As Boolean
    Public ResolveFlag7 As Boolean
    Public ResolveFlag8 As Boolean
    Public ResolveFlag9 As Boolean
    Public ResolveFlag10 As Boolean
    Public ResolveFlag11 As Boolean
    Public ResolveFlag12 As Boolean

    ''' <summary>
    ''' MergeAppearance reads this after the merge, and a value of zero ends the request early.
    ''' </summary>
    Public RequestedProps As AppearancePropFlags

    Public Sub New(ByVal consumerType As Type, ByVal requestedProps As AppearancePropFlags)

        Me.objectType_ = consumerType
        Me.RequestedProps = requestedProps

        Me.ResolveFlag1 = False
        Me.ResolveFlag2 = False
        Me.ResolveFlag3 = False
        Me.ResolveFlag4 = False
        Me.ResolveFlag5 = False
        Me.ResolveFlag6 = False
        Me.ResolveFlag7 = False
        Me.ResolveFlag8 = False
        Me.ResolveFlag9 = False
        Me.ResolveFlag10 = False
        Me.ResolveFlag11 = False
        Me.ResolveFlag12 = False

    End Sub

    Public ReadOnly Property ObjectType() As Type
        Get
            Return Me.objectType_
        End Get
    End Property

End Structure
