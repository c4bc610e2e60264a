' Stand-in for the control suite's grid serialization binder, which part 014 passes when it clones value lists:
' it resolves each serialized type by name in the assemblies that are loaded.

Namespace Serialization

    Public Class Binder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim found As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If found IsNot Nothing Then
                Return found
            End If
            For Each loaded As System.Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                found = loaded.GetType(typeName, False)
                If found IsNot Nothing Then
                    Return found
                End If
            Next
            Return Nothing
        End Function

    End Class

End Namespace
