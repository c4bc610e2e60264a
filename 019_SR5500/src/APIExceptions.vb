''' <summary>
''' The errors that APIInterface and APIConv throw when a parameter value is refused. Each one
''' carries the text that the catch blocks in APIInterface show to the user.
''' </summary>
Public Class ValueNotNumericException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

Public Class ReadOnlyParameterException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

Public Class WriteOnlyParameterException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

Public Class StringToEnumConversionException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

Public Class ParameterOutOfRangeException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

Public Class InvalidValueFormatException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

Public Class CoupledParameterException
    Inherits Exception
    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class
