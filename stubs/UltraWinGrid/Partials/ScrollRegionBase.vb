' Members that part 014's own class ScrollRegionBase uses but its files do not hold.

Imports System.Runtime.Serialization

Partial Class ScrollRegionBase

    Friend Sub New(ByVal collection As ScrollRegionsCollectionBase)
        Me.SetCollection(collection)
    End Sub

    ''' <summary>Reads back the extent that SerializeRegion writes.</summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        For Each entry As SerializationEntry In info
            If entry.Name = "Extent" Then
                Me.Extent = CInt(entry.Value)
            End If
        Next
    End Sub

    Friend Function IsScrollbarShown(ByVal excludeVSBWidth As Boolean) As Boolean
        Return Me.ShowScrollbarResolved(excludeVSBWidth)
    End Function

End Class
