''' <summary>
''' Typed list of the effects held by a cell, built on CollectionBase. Every add, insert, remove and
''' replace passes through the type checks below before the list changes. Item casts each entry back
''' to ParamTableEffect on read.
''' </summary>
Public Class ParamTableEffectCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()

    End Sub

    Default Public Property Item(ByVal index As Integer) As ParamTableEffect
        Get
            Return CType(List(index), ParamTableEffect)
        End Get
        Set(ByVal Value As ParamTableEffect)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As ParamTableEffect) As Integer
        Return List.Add(value)
    End Function

    Public Function IndexOf(ByVal value As ParamTableEffect) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ParamTableEffect)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As ParamTableEffect)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As ParamTableEffect) As Boolean
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' Accepts a value only when its runtime type is exactly one of the five types named here;
    ''' types are compared by identity and inheritance is not followed. For example, a
    ''' ParamTableColorEffect makes the second test False, so the whole And is False and nothing is
    ''' thrown. Any other class derived from ParamTableEffect makes all five tests True and is
    ''' rejected, despite the wording of the message.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        ' And, unlike AndAlso, evaluates all five lookups even after one test is already False.
        If Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableColorEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableRefreshEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableVisibilityEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableChangeCellEffect") Then

            Throw New ArgumentException("Value must be derived from ParamTableGrid.ParamTableEffect.", "value")
        End If
    End Sub

    ''' <summary>
    ''' Removal checks the type too, so passing an object of another type throws instead of being
    ''' ignored.
    ''' </summary>
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableColorEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableRefreshEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableVisibilityEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableChangeCellEffect") Then

            Throw New ArgumentException("Value must be derived from ParamTableGrid.ParamTableEffect.", "value")
        End If
    End Sub

    ''' <summary>
    ''' A replacement through Item is checked on the new value only; the old value is not examined.
    ''' </summary>
    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        If Not newValue.GetType Is Type.GetType("ParamTableGrid.ParamTableEffect") And _
           Not newValue.GetType Is Type.GetType("ParamTableGrid.ParamTableColorEffect") And _
           Not newValue.GetType Is Type.GetType("ParamTableGrid.ParamTableRefreshEffect") And _
           Not newValue.GetType Is Type.GetType("ParamTableGrid.ParamTableVisibilityEffect") And _
           Not newValue.GetType Is Type.GetType("ParamTableGrid.ParamTableChangeCellEffect") Then

            Throw New ArgumentException("newValue must be derived ParamTableGrid.ParamTableEffect.", "newValue")
        End If
    End Sub

    ''' <summary>
    ''' OnValidate runs first for each operation above, so a wrong type is rejected here before the
    ''' more specific hooks are reached.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
        If Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableColorEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableRefreshEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableVisibilityEffect") And _
           Not value.GetType Is Type.GetType("ParamTableGrid.ParamTableChangeCellEffect") Then
            Throw New ArgumentException("Value must be derived from ParamTableGrid.ParamTableEffect.")
        End If
    End Sub
End Class
