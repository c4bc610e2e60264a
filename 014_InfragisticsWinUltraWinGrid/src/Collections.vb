' Holds a band's columns as a keyed, serializable collection, and also holds the combo's display
' host control and its key-to-action mapping types. Columns are added through AddColumn or
' InsertColumn, which hook each column's SubObjectPropChanged so that column changes are forwarded
' as Columns notifications. Bound columns come first and unbound columns trail them, and the
' unbound counters, ClearUnbound and CopyFrom all rely on that order. CopyFrom and ReloadColumns
' behave differently when the band's layout is a display or print layout: they merge into the
' existing columns, or drop only the trailing unbound ones, instead of rebuilding the list.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports Infragistics.Shared

''' <summary>
''' Keyed collection of UltraGridColumn objects owned by one band; it serializes as a Count entry,
''' one entry per column keyed by its index string, and an optional Tag.
''' </summary>
<ListBindable(False), Serializable()> _
Public Class ColumnsCollection
    Inherits KeyedSubObjectsCollectionBase
    Implements ISerializable

    ''' <summary>
    ''' Owning band, passed to every column this collection creates; it is Nothing after
    ''' deserialization until SetBand assigns one.
    ''' </summary>
    Private bandRef As UltraGridBand ' reference to our band
    ''' <summary>
    ''' Reported through InitialCapacity; deserialization can only raise it above 5, never lower it.
    ''' </summary>
    Private initialCapacityValue As Int32 = 5 ' initial capacity for the list

    ' constructor
    '
    Public Sub New(ByVal band As UltraGridBand)

        bandRef = band
    End Sub

    ''' <summary>
    ''' Rebuilds the collection from serialized entries in enumeration order, with no band yet
    ''' attached. Any entry whose type is UltraGridColumn becomes a column whatever its name, so the
    ''' index-string names written by GetObjectData are not parsed.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Me.bandRef = Nothing

        Dim entry As SerializationEntry
        Dim col As UltraGridColumn
        ' get the enumerator
        Dim e As SerializationInfoEnumerator = info.GetEnumerator()

        ' Loop through the SerializationInfo until we run out of
        ' information.
        '
        Do While e.MoveNext()
            entry = e.Current

            If (entry.ObjectType Is GetType(UltraGridColumn)) Then
                ' A column that deserializes to Nothing is skipped rather than added.
                col = DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(UltraGridColumn), Nothing), UltraGridColumn)

                If (Not col Is Nothing) Then
                    Me.AddColumn(col)
                End If
            Else
                ' Entries with other names are ignored.
                Select Case (entry.Name)

                    Case "Count"
                        ' Uses Max so a saved count of 2 keeps capacity 5, while a saved count of
                        ' 12 raises it to 12.
                        Me.initialCapacityValue = Math.Max(Me.initialCapacityValue, DirectCast(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Int32), Me.initialCapacityValue), Int32))

                    Case "Tag"
                        Me.DeserializeTag(entry)

                End Select
            End If
        Loop
    End Sub

#Region "ISerializable Members"

    ''' <summary>
    ''' Explicit interface implementation, so it is reached only through ISerializable and not as a
    ''' public member.
    ''' </summary>
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' Use a version independent assembly name so that the
        ' serialized data is not tied to a specific version.
        '
        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        Dim i As Int32

        ' Count is written first, then columns under the names "0", "1", and so on, matching the
        ' loop in the deserialization constructor.
        Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Count", Me.Count)
        ' Serialize each column object.
        '
        For i = 0 To Me.Count - 1
            Infragistics.Shared.Serialization.Utils.SerializeProperty(info, i.ToString(), Me.Item(i))
        Next

        Me.SerializeTag(info)

    End Sub

#End Region ' ISerializable Members

    ''' <summary>
    ''' Unhooks and disposes each column before clearing the list, so disposed columns cannot raise
    ''' further notifications into this collection.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        Dim column As UltraGridColumn
        Dim e As ColumnEnumerator = Me.GetEnumerator()

        Do While e.MoveNext()

            column = e.Current

            RemoveHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler

            column.Dispose()
        Loop

        MyBase.InternalClear()
    End Sub

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns True when some column other than the given one is not hidden and, if the band has
    ''' groups, also belongs to a group that is not hidden. A column with no group never counts
    ''' while groups exist.
    ''' </summary>
    Friend Function HasOtherVisibleColumn(ByVal column As UltraGridColumn) As Boolean
        Dim i As Int32

        ' Loop through columns comparing each one to the specified
        ' column
        '
        For i = 0 To Me.Count - 1
            ' Reference comparison, so the given column is skipped even if it is not in this
            ' collection.
            If Not Me(i) Is column AndAlso Not Me(i).Hidden Then
                If Not Me.bandRef.HasGroups OrElse (Not Me(i).Group Is Nothing AndAlso Not Me(i).Group.Hidden) Then
                    Return True
                End If
            End If
        Next i

        Return False
    End Function

    Public ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.bandRef
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal index As Int32) As UltraGridColumn
        Get

            Return CType(Me.GetItem(index), UltraGridColumn)
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal key As String) As UltraGridColumn
        Get
            Return CType(Me.GetItem(key), UltraGridColumn)
        End Get
    End Property

    Protected Overrides ReadOnly Property InitialCapacity() As Int32
        Get
            Return Me.initialCapacityValue
        End Get
    End Property

    ''' <summary>
    ''' The getter exposes the base list, while assigning All always throws, so columns can only be
    ''' added through the Add, Insert and AddColumn paths that hook their events.
    ''' </summary>
    Public Overrides Property All() As Object()
        Get
            Return MyBase.All
        End Get
        Set(ByVal value As Object())
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Wraps any column's change in a Columns notification so listeners on the collection see
    ''' changes made inside its columns.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
        ' Propagate the event.
        Me.NotifyPropChange(PropertyIds.Columns, propChange)
    End Sub

    ''' <summary>
    ''' Yields 16 when at least one column resolves to one of the four drop-down styles, otherwise
    ''' 0; for example, three Edit columns and one DropDownList column give 16.
    ''' </summary>
    Friend ReadOnly Property MinHeightRequiredByColumns() As Int32
        Get
            Dim h As Int32 = 0
            Dim column As UltraGridColumn
            Dim i As Int32

            For i = 0 To Me.Count - 1
                column = Me.Item(i)
                Select Case column.StyleResolved

                    Case ColumnStyle.DropDown,
                            ColumnStyle.DropDownList,
                            ColumnStyle.DropDownValidate,
                            ColumnStyle.DropDownCalendar
                        h = Math.Max(16, h)

                End Select
            Next i

            Return h

        End Get
    End Property

    ' add a new column
    '
    Public Function Add() As UltraGridColumn
        ' The column is created for this band and key-less.
        Dim newColumn As New UltraGridColumn(Me.bandRef)

        ' Connect the sub object to receive property change
        ' notifications.
        '
        AddHandler newColumn.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        ' Notify the collection that changes have occured to it.
        '
        Me.NotifyPropChange(PropertyIds.Add)

        Me.AddColumn(newColumn)
        Return newColumn
    End Function

    ' add the specified column
    '
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Function Add(ByVal obj As Object) As Int32
        ' Rejects Nothing, any object that is not an UltraGridColumn, and any column that already
        ' has a band, in that order; the index returned comes from the base InternalAdd.
        If obj Is Nothing Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_113"))
        End If

        Dim column As UltraGridColumn = TryCast(obj, UltraGridColumn)
        If column Is Nothing Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetFormattedString("LER_Exception_316", New Object() {obj.GetType().Name}))
        End If

        If Not column.Band Is Nothing Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_115"))
        End If

        Return Me.AddColumn(column)
    End Function

    Public ReadOnly Property IsFixedSize() As Boolean
        Get
            Return False
        End Get
    End Property

    ' add a column with the specified key
    '
    Public Function Add(ByVal key As String) As UltraGridColumn
        ' Throws on a duplicate key before any column is created, so a failed call leaves the
        ' collection unchanged.
        Me.ValidateKeyDoesNotExist(key)

        Dim newColumn As New UltraGridColumn(Me.bandRef, key)

        ' Connect the sub object to receive property change
        ' notifications.
        '
        AddHandler newColumn.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        ' Notify the collection that changes have occured to it.
        '
        Me.NotifyPropChange(PropertyIds.Add)

        Me.AddColumn(newColumn)
        Return newColumn
    End Function

    ' Also return newly created column
    Public Function Insert(ByVal index As Int32, ByVal key As String) As UltraGridColumn

        ' A Nothing key is allowed here and produces a column without a key; the index is passed
        ' straight to the base InternalInsert.
        Me.ValidateKeyDoesNotExist(key)

        Dim column As UltraGridColumn = Nothing

        If key Is Nothing Then
            column = New UltraGridColumn(Me.bandRef)
        Else
            column = New UltraGridColumn(Me.bandRef, key)
        End If

        ' Connect the sub object to receive property change
        ' notifications.
        '
        AddHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        Me.InsertColumn(index, column)

        Return column

    End Function

    ''' <summary>
    ''' Same as Add(key) but also sets the header caption before the column is added.
    ''' </summary>
    Public Function Add(ByVal key As String, ByVal caption As String) As UltraGridColumn

        Me.ValidateKeyDoesNotExist(key)

        Dim newColumn As New UltraGridColumn(Me.bandRef, key)

        newColumn.Header.Caption = caption

        ' Connect the sub object to receive property change
        ' notifications.
        '
        AddHandler newColumn.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        ' Notify the collection that changes have occured to it.
        '
        Me.NotifyPropChange(PropertyIds.Add)

        Me.AddColumn(newColumn)
        Return newColumn
    End Function

    ''' <summary>
    ''' Hooks the change handler and appends; returns the index reported by InternalAdd.
    ''' </summary>
    Friend Function AddColumn(ByVal column As UltraGridColumn) As Int32
        ' Connect the sub object to receive property change
        ' notifications.
        '
        AddHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        Return MyBase.InternalAdd(column)
    End Function

    ''' <summary>
    ''' Inserts first and hooks afterwards, so if InternalInsert throws for a bad index no handler
    ''' is left attached.
    ''' </summary>
    Friend Sub InsertColumn(ByVal index As Int32, ByVal column As UltraGridColumn)

        MyBase.InternalInsert(index, column)

        AddHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler
    End Sub

    ''' <summary>
    ''' Relies on unbound columns trailing the bound ones: [Bound, Bound, Unbound] gives 3 minus 1,
    ''' which is 2.
    ''' </summary>
    Public ReadOnly Property BoundColumnsCount() As Int32
        Get
            Return Me.Count - Me.UnboundColumnsCount
        End Get
    End Property

    ''' <summary>
    ''' Counts unbound columns from the end and stops at the first bound one, so [B, U, B, U, U]
    ''' gives 2, not 3.
    ''' </summary>
    Public ReadOnly Property UnboundColumnsCount() As Int32
        Get
            Dim unboundCount As Int32 = 0
            Dim i As Int32

            For i = Me.Count - 1 To 0 Step -1
                If Me(i).IsBound Then
                    Exit For
                End If

                unboundCount = unboundCount + 1
            Next i

            Return unboundCount
        End Get
    End Property

    ' remove the column at the specified index
    '
    Public Sub Remove(ByVal index As Int32)
        ' Goes through Remove(Object), so the Nothing check and the bound-column check apply to
        ' index removal as well.
        Me.Remove(Item(index))
    End Sub

    ' remove specified column by key
    '
    Public Sub Remove(ByVal key As String)
        ' Looks up by key, then goes through Remove(Object) with the same checks.
        Me.Remove(Item(key))
    End Sub

    ''' <summary>
    ''' Valid indexes run from 0 to Count minus 1; anything outside throws before lookup, and bound
    ''' columns cannot be removed this way.
    ''' </summary>
    Public Sub RemoveAt(ByVal index As Int32)
        If (index >= Me.Count OrElse index < 0) Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_116"))
        End If

        Dim column As UltraGridColumn = Me.Item(index)

        If (column.IsBound) Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_117"))
        End If

        MyBase.InternalRemoveAt(index)

        If (Not column Is Nothing) Then
            RemoveHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler

            Me.NotifyPropChange(PropertyIds.Remove)
        End If

    End Sub

    ''' <summary>
    ''' Unhooks every column and empties the list without disposing the columns, so they remain
    ''' usable by whoever still holds them.
    ''' </summary>
    Friend Sub DetachAndClear()
        Dim column As UltraGridColumn
        Dim e As ColumnEnumerator = Me.GetEnumerator()

        Do While e.MoveNext()
            column = e.Current

            RemoveHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        Loop

        MyBase.InternalClear()
    End Sub

    ''' <summary>
    ''' Removes trailing unbound columns one at a time from the end until a bound column or an empty
    ''' list is reached. [B, U, B, U, U] becomes [B, U, B], because the unbound column in the middle
    ''' sits before a bound one.
    ''' </summary>
    Public Sub ClearUnbound()
        ' If no items in the collection, return
        '
        If Me.Count < 1 Then
            Return
        End If

        Dim actuallyRemoving As Boolean = False

        ' Start from the end of the collection and remove unbound columns
        '
        Do While Me.Count > 0 AndAlso Not Me(Me.Count - 1).IsBound
            RemoveHandler Me.Item(Me.Count - 1).SubObjectPropChanged, Me.SubObjectPropChangeHandler
            ' The band is notified once per removed column, before that column leaves the list.
            Me.Band.NotifyColumnsChange()

            MyBase.InternalRemove(Me(Me.Count - 1))
            actuallyRemoving = True
        Loop

        ' Notify the collection that changes have occured to it.
        '
        If actuallyRemoving Then
            Me.NotifyPropChange(PropertyIds.ClearUnbound, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Clears the cached draw appearances of every column.
    ''' </summary>
    Friend Sub ResetColumnAppearances()
        Dim i As Int32

        For i = 0 To Me.Count - 1
            Me(i).ClearDrawAppearances()
        Next
    End Sub

    ' GetEnumerator
    Public Shadows Function GetEnumerator() As ColumnEnumerator
        ' Shadows the base enumerator so callers iterating with For Each get UltraGridColumn items
        ' directly.
        Return New ColumnEnumerator(Me)
    End Function

    ''' <summary>
    ''' For each column, resolves the header appearance into a fresh AppearanceData using the fixed
    ''' flag mask, asks the layout for the font height, and keeps the largest value; an empty
    ''' collection gives 0.
    ''' </summary>
    Friend ReadOnly Property MaxHeaderFontHeight() As Int32
        Get
            Dim maxHeight As Int32 = 0
            Dim columnFontHeight As Int32
            Dim i As Int32

            For i = 0 To Me.Count - 1
                columnFontHeight = 0
                Dim headerAppearanceData As New AppearanceData()
                Me.Item(i).Header.ResolveAppearance(headerAppearanceData, CType(65011720L, AppearancePropFlags))
                columnFontHeight = Me.Band.Layout.GetFontHeight(headerAppearanceData)

                maxHeight = Math.Max(columnFontHeight, maxHeight)
            Next i

            Return maxHeight
        End Get
    End Property

    Friend ReadOnly Property MaxHeaderPictureHeight() As Int32
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Does nothing unless the Bands bit is set in propCategory. Display and print layouts keep
    ''' their bound columns and lose only the trailing unbound ones; any other layout disposes and
    ''' drops every column.
    ''' </summary>
    Friend Sub ReloadColumns(ByVal propCategory As PropertyCategories)
        ' Don't process if we are not programatically setting property values
        '
        If 0 = (propCategory And PropertyCategories.Bands) Then
            Return
        End If

        If Me.bandRef.Layout.IsDisplayLayout OrElse Me.bandRef.Layout.IsPrintLayout Then
            ' Remove all the unbound columns.
            '
            Me.ClearUnbound()
            Return
        End If

        ' Disconnect and dispose all the column objects in the collection.
        Dim column As UltraGridColumn

        ' Disposal happens here, so DetachAndClear afterwards only empties the list.
        Dim e As ColumnEnumerator = Me.GetEnumerator()

        Do While e.MoveNext()
            column = e.Current

            RemoveHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            column.Dispose()
        Loop

        ' Similarly remove all the existing columns.
        '
        DetachAndClear()
    End Sub

    ' Sets the column's properties to match the source.
    '
    Friend Sub CopyFrom(ByVal columns As ColumnsCollection, ByVal propCategory As PropertyCategories)
        ' The tag is copied only when the source would serialize it; otherwise the current tag is
        ' kept.
        If (columns.ShouldSerializeTag()) Then
            Me.tagValue = columns.Tag
        End If
        ' If the layout is in display or printing mode, apply the source settings
        ' to the matching existing columns
        '
        If Me.bandRef.Layout.IsDisplayLayout OrElse Me.bandRef.Layout.IsPrintLayout Then
            ' An empty source goes through ReloadColumns, which still removes nothing unless
            ' propCategory includes Bands.
            If columns.Count < 1 Then
                ' If no columns in the source then simply wipe out
                ' all the existing columns
                '
                Me.ReloadColumns(propCategory)
                Return
            End If

            Dim columnExistsInList As Boolean
            Dim newIndex As Int32
            ' Loop through the source columns
            '
            For newIndex = 0 To columns.Count - 1
                columnExistsInList = False

                ' Loop through the existing columns in our list to see
                ' if we should apply new values
                '
                Dim listIndex As Int32
                For listIndex = 0 To Me.Count - 1
                    ' The first existing column that IsSameColumnAs reports as matching receives
                    ' the source's properties, and the search stops there.
                    If (Me(listIndex).IsSameColumnAs(columns(newIndex))) Then
                        Me(listIndex).CopyFrom(columns(newIndex), propCategory)

                        columnExistsInList = True
                        Exit For
                    End If
                Next

                ' Unmatched source columns are added only when unbound, and existing columns
                ' absent from the source are left in place.
                If (Not columnExistsInList AndAlso Not columns(newIndex).IsBound) Then

                    Me.AddColumnCopy(columns(newIndex), propCategory)
                End If
            Next
            Return
        End If

        ' Outside display and print layouts the old columns are detached but not disposed, and
        ' every source column, bound or not, is copied in source order.
        Me.DetachAndClear()
        ' Otherwise, since the layout is not in display or printing mode, add new columns
        ' from the source
        '
        If columns.Count < 1 Then
            Return
        End If

        Dim sourceIndex As Int32
        For sourceIndex = 0 To columns.Count - 1
            Me.AddColumnCopy(columns(sourceIndex), propCategory)
        Next
    End Sub

    ''' <summary>
    ''' Creates a column with the source's key on this band, copies the requested property
    ''' categories into it, then hooks and appends it.
    ''' </summary>
    Friend Sub AddColumnCopy(ByVal column As UltraGridColumn, ByVal propCategory As PropertyCategories)
        Dim destCol As New UltraGridColumn(Me.bandRef, column.Key)

        destCol.CopyFrom(column, propCategory)

        AddHandler destCol.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        Me.AddColumn(destCol)
    End Sub

    ''' <summary>
    ''' Removes without the Nothing and bound-column checks that Remove applies.
    ''' </summary>
    Friend Sub RemoveColumnInternal(ByVal column As UltraGridColumn)
        MyBase.InternalRemove(column)
        Me.NotifyPropChange(PropertyIds.Remove)
    End Sub

    ' remove specified object
    '
    Public Sub Remove(ByVal value As Object)
        ' Rejects Nothing, objects that are not columns, and bound columns before touching the
        ' list.
        If value Is Nothing Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_118"))
        End If

        Dim column As UltraGridColumn = TryCast(value, UltraGridColumn)
        If column Is Nothing Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetFormattedString("LER_Exception_339", New Object() {value.GetType().Name}))
        End If

        If (column.IsBound) Then
            Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_117"))
        End If

        ' disconnect the sub object from property change notifictions
        '
        RemoveHandler column.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        ' The handler is detached before removal, so the removal itself raises no column change
        ' through this collection.
        MyBase.InternalRemove(column)

        ' Notify the collection that changes have occured to it.
        '
        Me.NotifyPropChange(PropertyIds.Remove)
    End Sub

    ''' <summary>
    ''' Reassigns the owner and passes it to every column, with checkForExistingOwner controlling
    ''' the check each column makes in AssignBand.
    ''' </summary>
    Friend Sub SetBand(ByVal value As UltraGridBand, ByVal checkForExistingOwner As Boolean)
        Me.bandRef = value

        Dim i As Int32

        For i = 0 To Me.Count - 1
            Me.Item(i).AssignBand(Me.bandRef, checkForExistingOwner)
        Next i
    End Sub

    ''' <summary>
    ''' Same result as BoundColumnsCount, reached by subtracting the trailing unbound columns from
    ''' Count.
    ''' </summary>
    Friend ReadOnly Property TotalBoundColumns() As Int32
        Get
            Dim totalColumns As Int32 = Me.Count

            Dim i As Int32
            For i = Me.Count - 1 To 0 Step -1
                If Me(i).IsBound Then
                    Exit For
                End If

                totalColumns = totalColumns - 1
            Next i

            Return totalColumns
        End Get
    End Property

    ''' <summary>
    ''' Copies into an empty collection with all categories. In a display or print layout the merge
    ''' branch finds no matches and skips bound columns, so the clone holds only the source's
    ''' unbound columns; otherwise it holds copies of all of them.
    ''' </summary>
    Friend Function CloneColumns() As Object
        Dim col As New ColumnsCollection(Me.bandRef)
        col.CopyFrom(Me, PropertyCategories.All)
        Return col
    End Function

End Class ' ColumnsCollection


''' <summary>
''' Typed enumerator over a ColumnsCollection that returns each item as an UltraGridColumn.
''' </summary>
Public Class ColumnEnumerator
    Inherits Infragistics.Shared.DisposableObjectEnumeratorBase

    Public Sub New(ByVal columns As ColumnsCollection)
        MyBase.New(columns)
    End Sub

    ' sub class strongly typed Current
    '
    Public Shadows ReadOnly Property Current() As UltraGridColumn
        Get
            ' Reads the base value through the IEnumerator interface, then casts it.
            Return DirectCast(DirectCast(Me, IEnumerator).Current, UltraGridColumn)
        End Get
    End Property

End Class ' ColumnEnumerator


''' <summary>
''' Child control that draws the combo's display layout UI element and passes the layout's cursor to
''' Windows.
''' </summary>
<ToolboxItem(False)> _
Friend Class ComboDisplayHost
    Inherits System.Windows.Forms.Control
    Implements IUltraControlElement

    ' member variables
    '
    Private combo As UltraCombo

    ' constructor
    '
    Friend Sub New(ByVal combo As UltraCombo)
        ' save our parent control reference
        '
        Me.combo = combo

        ' don't erase background on Windows messages (we'll handle it in
        ' OnPaintBackground), prevents flashing
        '
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' The host is redrawn on resize and never takes focus, and it draws straight to the screen
        ' because DoubleBuffer is off.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Selectable, False)
        Me.SetStyle(ControlStyles.DoubleBuffer, False)
        Me.SetStyle(ControlStyles.StandardClick, True)
        Me.SetStyle(ControlStyles.StandardDoubleClick, True)
    End Sub

    ' OnResize
    '
    Protected Overrides Sub OnResize(ByVal eventArgs As System.EventArgs)
        ' When the control is resized, we need to recalculate
        ' the layout and invalidate the scroll regions.
        '
        Me.combo.DisplayLayout.RefreshLayout()
        ' The layout is refreshed before the base OnResize runs, so Resize handlers see updated
        ' scroll regions.
        Me.combo.DisplayLayout.ColScrollRegions.InvalidateColScrollRegions()
        Me.combo.DisplayLayout.RowScrollRegions.InvalidateRowScrollRegions()

        MyBase.OnResize(eventArgs)
    End Sub

    ' OnPaint
    '
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' if the display layout has an element, draw it. We
        ' don't use the event objects rectangle since it is
        ' not reliable
        '
        If Not Me.combo.DisplayLayout.UIElement Is Nothing Then

            ' The drawing flag is set around Draw and cleared in Finally, so an exception while
            ' drawing cannot leave the layout marked as drawing.
            Me.combo.DisplayLayout.SetIsDrawing(True)
            Try

                ' The third argument is True here because DoubleBuffer was turned off in the
                ' constructor.
                Me.combo.DisplayLayout.UIElement.Draw(pe.Graphics, pe.ClipRectangle, Not Me.GetStyle(ControlStyles.DoubleBuffer), Me.combo.AlphaBlendMode)
            Finally
                Me.combo.DisplayLayout.SetIsDrawing(False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Together with AllPaintingInWmPaint, leaving this empty means the background is never erased
    ''' and OnPaint covers the whole area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' overridden so we don't erase the background - do nothing
    End Sub

    ''' <summary>
    ''' A cursor from the layout's resolved appearance takes priority; the stored base cursor is
    ''' returned only when none resolves, or when the combo, layout or element is missing.
    ''' </summary>
    Public Overrides Property Cursor() As System.Windows.Forms.Cursor

        Get
            If Not Me.combo Is Nothing AndAlso Not Me.combo.DisplayLayout Is Nothing AndAlso Not Me.combo.DisplayLayout.UIElement Is Nothing Then

                Dim role As New AppearanceData()
                ' Resolves the layout appearance with the fixed flag mask and reads only its
                ' Cursor.
                Dim request As New AppearanceMergeRequest(GetType(UltraGridLayout), CType(68719476736L, AppearancePropFlags))
                Me.combo.DisplayLayout.ResolveUIElemAppearance(role, request)

                If Not role.Cursor Is Nothing Then
                    Return role.Cursor
                End If
            End If

            Return MyBase.Cursor
        End Get
        Set(ByVal value As System.Windows.Forms.Cursor)
            MyBase.Cursor = value
        End Set

    End Property

    ' MainUIElement
    '
    Private ReadOnly Property MainUIElement() As ControlUIElementBase Implements IUltraControlElement.MainUIElement
        Get
            ' Returns Nothing instead of throwing while the combo or its layout is missing.
            If Me.combo Is Nothing OrElse Me.combo.DisplayLayout Is Nothing Then
                Return Nothing
            End If

            Return Me.combo.DisplayLayout.UIElement
        End Get
    End Property

End Class

#Region "ComboKeyActionMappings Class"

''' <summary>
''' Key mapping typed for the combo: combo states are widened to Long via CLng for the base class
''' and cast back when read.
''' </summary>
Public Class ComboKeyActionMapping
    Inherits KeyActionMappingBase

    Public Sub New(ByVal keyCode As System.Windows.Forms.Keys, ByVal actionCode As UltraComboAction, ByVal stateDisallowed As UltraComboState, ByVal stateRequired As UltraComboState, ByVal specialKeysDisallowed As SpecialKeys, ByVal specialKeysRequired As SpecialKeys)
        MyBase.New(keyCode, actionCode, CLng(stateDisallowed), CLng(stateRequired), specialKeysDisallowed, specialKeysRequired)

    End Sub

    Public Shadows Property ActionCode() As UltraComboAction
        Get
            Return DirectCast(MyBase.ActionCode, UltraComboAction)
        End Get
        Set(ByVal Value As UltraComboAction)
            ' Only defined action values are accepted; the state setters below do no such check,
            ' so Or-combined state flags are allowed there.
            If Not System.Enum.IsDefined(GetType(UltraComboAction), Value) Then
                Throw New ArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_120"))
            End If

            MyBase.ActionCode = Value
        End Set
    End Property

    Public Shadows Property StateDisallowed() As UltraComboState
        Get
            Return CType(MyBase.StateDisallowed, UltraComboState)
        End Get
        Set(ByVal Value As UltraComboState)
            MyBase.StateDisallowed = CLng(Value)
        End Set
    End Property

    Public Shadows Property StateRequired() As UltraComboState
        Get
            Return CType(MyBase.StateRequired, UltraComboState)
        End Get
        Set(ByVal Value As UltraComboState)
            MyBase.StateRequired = CLng(Value)
        End Set
    End Property

End Class ' ComboKeyActionMapping

''' <summary>
''' Key-to-action table for the combo. Each entry fires only when every required state bit is
''' present and no disallowed state bit is present.
''' </summary>
Public Class ComboKeyActionMappings
    Inherits KeyActionMappingsBase

    ' constructor
    '
    Public Sub New()
        ' must be set to the size list will ultimately grow to avoid
        ' memory leaks
        MyBase.New(75)
    End Sub

    ''' <summary>
    ''' Clears the list, then loads 12 mappings with no special-key limits. For example, Up gives
    ''' PrevRow when a Row state is present and FirstRow when it is not.
    ''' </summary>
    Friend Sub LoadBaseMappings()
        Dim defaultActionMappings() As ComboKeyActionMapping = New ComboKeyActionMapping() {
    New ComboKeyActionMapping(Keys.Up, UltraComboAction.PrevRow, UltraComboState.None, UltraComboState.Row, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Down, UltraComboAction.NextRow, UltraComboState.None, UltraComboState.Row, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Up, UltraComboAction.FirstRow, UltraComboState.Row, UltraComboState.None, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Right, UltraComboAction.FirstRow, UltraComboState.Row Or UltraComboState.HasEdit, UltraComboState.None, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Home, UltraComboAction.FirstRow, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.End, UltraComboAction.LastRow, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Right, UltraComboAction.NextRow, UltraComboState.HasEdit, UltraComboState.Row, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Left, UltraComboAction.PrevRow, UltraComboState.HasEdit, UltraComboState.Row, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.PageUp, UltraComboAction.PageUp, UltraComboState.None, UltraComboState.Row, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.PageDown, UltraComboAction.PageDown, UltraComboState.None, UltraComboState.Row, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Escape, UltraComboAction.CloseDropdown, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.None, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.F4, UltraComboAction.ToggleDropdown, UltraComboState.None, UltraComboState.None, SpecialKeys.None, SpecialKeys.None)}

        ' Cleared here, so calling LoadBaseMappings again never duplicates entries.
        Me.Clear()

        Dim i As Integer
        For i = 0 To defaultActionMappings.Length - 1
            Me.Add(defaultActionMappings(i))
        Next
    End Sub

    ' Creates the default mappings by looping through an array of
    ' default mappings and adding each entry.
    '
    Public Overrides Sub LoadDefaultMappings()
        ' Most entries disallow Alt, and Home and End disallow Alt and Ctrl. The last two require
        ' Alt, so Alt+Up and Alt+Down toggle the dropdown while plain Up and Down move between
        ' rows. There are 17 entries in all.
        Dim defaultActionMappings() As ComboKeyActionMapping = New ComboKeyActionMapping() {
    New ComboKeyActionMapping(Keys.Up, UltraComboAction.PrevRow, UltraComboState.None, UltraComboState.Row, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Down, UltraComboAction.NextRow, UltraComboState.None, UltraComboState.Row, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Up, UltraComboAction.FirstRow, UltraComboState.Row, UltraComboState.None, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Down, UltraComboAction.FirstRow, UltraComboState.Row, UltraComboState.None, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Right, UltraComboAction.FirstRow, UltraComboState.Row Or UltraComboState.HasEdit, UltraComboState.None, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Left, UltraComboAction.FirstRow, UltraComboState.Row Or UltraComboState.HasEdit, UltraComboState.None, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Home, UltraComboAction.FirstRow, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.Alt Or SpecialKeys.Ctrl, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.End, UltraComboAction.LastRow, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.Alt Or SpecialKeys.Ctrl, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Right, UltraComboAction.NextRow, UltraComboState.HasEdit, UltraComboState.Row, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Left, UltraComboAction.PrevRow, UltraComboState.HasEdit, UltraComboState.Row, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.PageUp, UltraComboAction.PageUp, UltraComboState.None, UltraComboState.Row, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.PageDown, UltraComboAction.PageDown, UltraComboState.None, UltraComboState.Row, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Escape, UltraComboAction.CloseDropdown, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Enter, UltraComboAction.CloseDropdown, UltraComboState.None, UltraComboState.IsDroppedDown, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.F4, UltraComboAction.ToggleDropdown, UltraComboState.None, UltraComboState.None, SpecialKeys.Alt, SpecialKeys.None),
    New ComboKeyActionMapping(Keys.Up, UltraComboAction.ToggleDropdown, UltraComboState.None, UltraComboState.None, SpecialKeys.None, SpecialKeys.Alt),
    New ComboKeyActionMapping(Keys.Down, UltraComboAction.ToggleDropdown, UltraComboState.None, UltraComboState.None, SpecialKeys.None, SpecialKeys.Alt)}

        ' No Clear here, so the list is appended to and any entries already present stay.
        Dim i As Integer
        For i = 0 To defaultActionMappings.Length - 1
            Me.Add(defaultActionMappings(i))
        Next
    End Sub

    ''' <summary>
    ''' Indexer
    ''' </summary>
    ''' <param name="index"></param>
    ''' <value>The <see cref="ComboKeyActionMapping"/> to assign to the index</value>
    ''' <returns>The <see cref="ComboKeyActionMapping"/> at the index. </returns>
    '''
    Default Public Shadows Property Item(ByVal index As Integer) As ComboKeyActionMapping
        Get
            ' Reads and writes both run VerifyMappingsAreLoaded first, as GetEnumerator,
            ' IsActionAllowed and CopyTo do.
            Me.VerifyMappingsAreLoaded()
            Return DirectCast(Me.GetItem(index), ComboKeyActionMapping)
        End Get
        Set(ByVal Value As ComboKeyActionMapping)
            Me.VerifyMappingsAreLoaded()
            ' Writes straight to the underlying list, replacing the entry at that index.
            Me.List(index) = Value
        End Set
    End Property

    ' ComboActionMappings.Enumerator
    '
    Public Shadows Function GetEnumerator() As ComboKeyActionMappingEnumerator
        Me.VerifyMappingsAreLoaded()
        Return New ComboKeyActionMappingEnumerator(Me)
    End Function

    ' IsActionAllowed
    '
    Public Function IsActionAllowed(ByVal actionCode As UltraComboAction, ByVal currentState As UltraComboState) As Boolean
        ' Returns True if any mapping for the action matches the state, whatever key it is bound
        ' to. For NextRow with state Row Or HasEdit, the Down entry requires Row and disallows
        ' nothing, so (state And Row) equals Row and (state And None) equals 0, giving True.
        Me.VerifyMappingsAreLoaded()
        Dim i As Integer

        For i = 0 To Me.Count - 1

            If Me.Item(i).ActionCode = actionCode AndAlso (currentState And Me.Item(i).StateRequired) = Me.Item(i).StateRequired AndAlso (currentState And Me.Item(i).StateDisallowed) = 0 Then

                Return True
            End If
        Next i
        Return False
    End Function

    ' CopyTo
    '
    Public Overloads Sub CopyTo(ByVal array As ComboKeyActionMapping(), ByVal index As Integer)
        ' Makes sure the mappings are loaded before copying, so the array receives the full table.
        Me.VerifyMappingsAreLoaded()
        MyBase.CopyTo(array, index)
    End Sub

#Region "ComboKeyActionMappingEnumerator Class"

    ''' <summary>
    ''' Typed enumerator that returns each item as a ComboKeyActionMapping.
    ''' </summary>
    Public Class ComboKeyActionMappingEnumerator
        Inherits Infragistics.Shared.DisposableObjectEnumeratorBase

        ' constructor
        '
        Public Sub New(ByVal mappings As ComboKeyActionMappings)
            MyBase.New(mappings)
        End Sub

        ' sub class strongly typed Current
        '
        Public Shadows ReadOnly Property Current() As ComboKeyActionMapping
            Get
                ' Reads the base value through the IEnumerator interface, then casts it.
                Return DirectCast(DirectCast(Me, IEnumerator).Current, ComboKeyActionMapping)
            End Get
        End Property

    End Class

#End Region ' ComboKeyActionMappingEnumerator Class

End Class

#End Region ' ComboKeyActionMappings Class
