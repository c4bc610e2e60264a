' Members that part 014's own class ColScrollRegion uses but its files do not hold.

Partial Class ColScrollRegion

    Friend Function Accepts(ByVal targetingVisibleCells As Boolean) As Boolean
        Return Not Me.Hidden
    End Function

    ''' <summary>Whether a drag at the point has left the region sideways, and by how many pixels.</summary>
    Friend Function ShouldScroll(ByVal pt As Point, ByRef offset As Integer) As Boolean
        If pt.X < Me.Origin Then
            offset = pt.X - Me.Origin
        ElseIf pt.X > Me.Origin + Me.Extent Then
            offset = pt.X - (Me.Origin + Me.Extent)
        Else
            offset = 0
        End If
        Return offset <> 0
    End Function

    Friend Sub Scroll(ByVal pt As Point, ByVal offset As Integer)
        Me.ScrollInternal(If(offset < 0, ScrollEventType.SmallDecrement, ScrollEventType.SmallIncrement), Math.Abs(offset))
    End Sub

    Friend Sub SynchWithScrollbar()
        Me.ApplyScrollState()
    End Sub

End Class
