''' <summary>
''' Snapshot of per-channel readings queued for clsPeriodicUpdate, which indexes each list by
''' channel, reading powers as Double and overload as Boolean, plus the DEE loop and state numbers;
''' every list starts empty.
''' </summary>
Public Class PeriodicUpdate
    Inherits Object
    Public InputPower As ArrayList
    Public OutputPower As ArrayList
    Public C_NRatio As ArrayList
    Public IsOverloaded As ArrayList
    Public SetInputPower As ArrayList
    Public SetOutputPower As ArrayList
    Public DEELoopNum As Integer
    Public DEEStateNum As Integer
    Public Sub New()
        MyBase.New()
        InputPower = New ArrayList
        OutputPower = New ArrayList
        C_NRatio = New ArrayList
        IsOverloaded = New ArrayList
        SetInputPower = New ArrayList
        SetOutputPower = New ArrayList
    End Sub
End Class
