''' <summary>
''' Typed list of grid cells, which effects use to name the cells they change. Every add, insert,
''' remove or replace is checked so that only ParamTableCell objects get in. Item casts entries back
''' on read.
''' </summary>
Public Class ParamTableCellCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' With no arguments the array is empty, GetUpperBound(0) is -1 and the loop adds nothing.
    ''' Otherwise cells are added in argument order, each one passing through the checks below.
    ''' </summary>
    Public Sub New(ByVal ParamArray Cells() As ParamTableCell)
        For i As Integer = 0 To Cells.GetUpperBound(0)
            MyBase.List.Add(Cells(i))
        Next
    End Sub


    Default Public Property Item(ByVal index As Integer) As ParamTableCell
        Get
            Return CType(MyBase.List(index), ParamTableCell)
        End Get
        Set(ByVal Value As ParamTableCell)
            MyBase.List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As ParamTableCell) As Integer
        Return MyBase.List.Add(value)
    End Function

    Public Function IndexOf(ByVal value As ParamTableCell) As Integer
        Return MyBase.List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ParamTableCell)
        MyBase.List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As ParamTableCell)
        MyBase.List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As ParamTableCell) As Boolean
        Return MyBase.List.Contains(value)
    End Function

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)

        ' The runtime type must be exactly the type looked up by this name. Types are compared by
        ' identity, so an object of a class derived from ParamTableCell is rejected.
        If value.GetType IsNot Type.GetType("ParamTableGrid.ParamTableCell") Then
            Throw New ArgumentException("value must be of type ParamTableGrid.ParamTableCell.", "value")
        End If
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If value.GetType IsNot Type.GetType("ParamTableGrid.ParamTableCell") Then
            Throw New ArgumentException("value must be of type ParamTableGrid.ParamTableCell.", "value")
        End If
    End Sub

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        If newValue.GetType IsNot Type.GetType("ParamTableGrid.ParamTableCell") Then
            Throw New ArgumentException("newValue must be of type ParamTableGrid.ParamTableCell.", "newValue")
        End If
    End Sub

    ''' <summary>
    ''' CollectionBase calls OnValidate before OnInsert, OnRemove and OnSet, so the same test runs
    ''' twice for each operation.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
        If value.GetType IsNot Type.GetType("ParamTableGrid.ParamTableCell") Then
            Throw New ArgumentException("value must be of type ParamTableGrid.ParamTableCell.")
        End If
    End Sub
End Class
