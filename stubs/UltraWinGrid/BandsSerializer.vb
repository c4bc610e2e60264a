' Stand-in for the control suite's grid type BandsSerializer, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class BandsSerializer
    Inherits System.Collections.CollectionBase

    Private ReadOnly _layout As UltraGridLayout

    Public Sub New(ByVal layout As UltraGridLayout)
        Me._layout = layout
    End Sub

    Public Function Add(ByVal band As UltraGridBand) As Integer
        Return Me.InnerList.Add(band)
    End Function

    Public Function InitLayout(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridBand
        Get
            Return DirectCast(Me.InnerList(index), UltraGridBand)
        End Get
    End Property

End Class
