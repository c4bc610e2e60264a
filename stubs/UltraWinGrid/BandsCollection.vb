' Stand-in for the control suite's grid type BandsCollection, which the repo's part 014 uses but does not hold.
' Only the members that 014's files call, override or implement.

Public Class BandsCollection
    Inherits Infragistics.Shared.KeyedSubObjectsCollectionBase

    Public Sub New(ByVal layout As UltraGridLayout)
        Me.Layout = layout
    End Sub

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

    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridBand
        Get
            Return DirectCast(Me.GetItem(index), UltraGridBand)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal key As String) As UltraGridBand
        Get
            Return DirectCast(Me.GetItem(key), UltraGridBand)
        End Get
    End Property

    Friend Function Add(ByVal band As UltraGridBand) As Integer
        Return Me.InternalAdd(band)
    End Function

    Friend Sub Clear()
        Me.InternalClear()
    End Sub

    ''' <summary>Adds a band below the given band and column (the root band when both are Nothing).</summary>
    Friend Function CreateCHBand(ByVal parentBand As UltraGridBand, ByVal parentColumn As UltraGridColumn, ByVal chapterBands() As UltraGridBand) As UltraGridBand
        Dim band As New UltraGridBand(Me.Layout, parentBand, parentColumn)
        Me.InternalAdd(band)
        Return band
    End Function

    ''' <summary>The bands as an array.</summary>
    Friend Function ToArray() As UltraGridBand()
        Dim bands(Me.Count - 1) As UltraGridBand
        Me.CopyTo(bands, 0)
        Return bands
    End Function

    ''' <summary>Called once loaded bands have been applied; nothing is pending here.</summary>
    Friend Sub qd()
    End Sub

    ''' <summary>Applies bands loaded through a serializer, band by band in order.</summary>
    Friend Sub InitializeFrom(ByVal loaded As BandsSerializer, ByVal categories As PropertyCategories)
        For i As Integer = 0 To Math.Min(loaded.Count, Me.Count) - 1
            Me(i).Tag = loaded(i).Tag
        Next
    End Sub

End Class
