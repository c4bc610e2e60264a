' Stand-in for the control suite's grid type BandsCollection, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class BandsCollection
    Inherits Infragistics.Shared.KeyedSubObjectsCollectionBase

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function DirtyBandMetrics() As Object
        Return Nothing
    End Function
    Public Function DirtyOrigins() As Object
        Return Nothing
    End Function
    Public Function EndDraw() As Object
        Return Nothing
    End Function
    Public Function GetTotalRelativeWidth() As Object
        Return Nothing
    End Function
    Public Function InitLayout(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function InvalidateItemAllRegions() As Object
        Return Nothing
    End Function
    Public Property Layout As UltraGridLayout
    Public Function ResetSynchronizedColLists() As Object
        Return Nothing
    End Function
    Public Function SetLayout(Optional ByVal a0 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function pw(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function px() As Object
        Return Nothing
    End Function
    Public Function py() As Object
        Return Nothing
    End Function
    Public Function qd() As Object
        Return Nothing
    End Function
    Public Function qe(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing) As Object
        Return Nothing
    End Function
    Public Function CreateCHBand(Optional ByVal a0 As Object = Nothing, Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing) As Object
        Return Nothing
    End Function
End Class
