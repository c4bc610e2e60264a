''' <summary>
''' Two plain data holders: PDPSample keeps a time delta, a state number and a list of channels, and
''' ChannelSample keeps power, delay and relative path-loss lists, each created empty.
''' </summary>
Friend Class PDPSample
    Inherits Object
    Public TimeDelta As Double
    Public StateNum As Integer
    Public Channel As ArrayList
    Public Sub New()
        MyBase.New()
        Channel = New ArrayList
    End Sub
End Class

Friend Class ChannelSample
    Inherits Object
    Public Power As ArrayList
    Public Delay As ArrayList
    Public RelPathLoss As ArrayList
    Public Sub New()
        MyBase.New()
        Power = New ArrayList
        Delay = New ArrayList
        RelPathLoss = New ArrayList
    End Sub
End Class
