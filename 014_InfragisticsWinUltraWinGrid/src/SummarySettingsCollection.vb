#Region "Imports"

Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization

#End Region

#Region "SummarySettingsCollection"

''' <summary>
''' Keyed, serializable list of the summary definitions for one band. IsReadOnly is True, so
''' items change only through Add, Remove, RemoveAt and Clear; each of these bumps the summaries
''' version and raises a property change.
''' </summary>
<Serializable()> _
Public NotInheritable Class SummarySettingsCollection
    Inherits KeyedSubObjectsCollectionBase
    Implements ISerializable

    Private Const NullKey As String = Nothing
    Private parentBand As UltraGridBand = Nothing

    Private summariesVersionCount As Integer = 0
    Private calculationsVersionCount As Integer = 0

#Region "Constructor"

    Friend Sub New(band As UltraGridBand)
        If band Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_104"), StringResources.GetString("LE_ArgumentNullException_319"))
        End If

        Me.parentBand = band
    End Sub

#End Region

#Region "Deserialization Constructor"

    ''' <summary>
    ''' Entries are matched by type, not by name, so gaps in the index-named entries written by
    ''' GetObjectData do no harm. Items come back in stream order, entries that deserialize to
    ''' Nothing are dropped, and only "Tag" among the other entries is read.
    ''' </summary>
    Private Sub New(info As SerializationInfo, context As StreamingContext)
        Dim entry As SerializationEntry
        Dim serializedSettings As SummarySettings

        Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()

        While enumerator.MoveNext()
            entry = enumerator.Current

            If entry.ObjectType Is GetType(SummarySettings) Then
                serializedSettings = DirectCast(Utils.DeserializeProperty(entry, GetType(SummarySettings), Nothing), SummarySettings)

                If serializedSettings IsNot Nothing Then
                    MyBase.InternalAdd(serializedSettings)
                End If
            Else
                Select Case entry.Name
                    Case "Tag"
                        MyBase.DeserializeTag(entry)
                End Select
            End If
        End While
    End Sub

#End Region

#Region "InitialCapacity"

    Protected Overrides ReadOnly Property InitialCapacity() As Integer
        Get
            Return 5
        End Get
    End Property

#End Region

#Region "IsReadOnly"

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "OnSubObjectPropChanged"

    ''' <summary>
    ''' Every sub-object change is re-raised as a Summaries change.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(propChange As PropChangeInfo)
        ' propchange notifications are never suppressed from subobjects.
        '
        MyBase.NotifyPropChange(PropertyIds.Summaries, propChange)
    End Sub

#End Region

#Region "OnDispose"

    Protected Overrides Sub OnDispose()
        ' Clear runs before base disposal so handlers are unhooked and the Clear notification
        ' goes out while the collection is still intact.
        Me.Clear()
        MyBase.OnDispose()
    End Sub

#End Region

#Region "ISerializable.GetObjectData"

    Private Sub GetObjectData(info As SerializationInfo, context As StreamingContext) Implements ISerializable.GetObjectData
        MyBase.SerializeTag(info)

        For i As Integer = 0 To Me.Count - 1
            Dim settings As SummarySettings = Me(i)

            ' Custom summaries are never written, because their calculator is a live object.
            ' Entry names are the item index, so they can have gaps: with a custom summary at
            ' index 1, only "0" and "2" are stored.
            If settings IsNot Nothing AndAlso SummaryType.Custom <> settings.SummaryType Then
                Utils.SerializeProperty(info, i.ToString(), settings)
            End If
        Next i
    End Sub

#End Region

#Region "Item"

    ''' <summary>
    ''' Retrieves the SummarySettings object located at the specified index.
    ''' </summary>
    ''' <param name="index">The index of the item to retrieve.</param>
    ''' <value>Returns an instance of SummarySettings.</value>
    Default Public ReadOnly Property Item(index As Integer) As SummarySettings
        Get
            Return DirectCast(MyBase.GetItem(index), SummarySettings)
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the SummarySettings object with the specified string index.
    ''' </summary>
    ''' <value>Returns an instance of SummarySettings. If the collection does not contain
    ''' an item with the specified string, a null reference (Nothing in VB) is returned.</value>
    Default Public ReadOnly Property Item(key As String) As SummarySettings
        Get
            Return DirectCast(MyBase.GetItem(key), SummarySettings)
        End Get
    End Property

#End Region

#Region "Add"

    ''' <summary>
    ''' Adds a new SummarySettings instance to the end of the collection.
    ''' </summary>
    ''' <param name="key">The string index by which this summary settings object can be refered to in the collection.</param>
    ''' <param name="summaryType">Specifies the summary to be performed as a SummaryType enumerated value.</param>
    ''' <param name="sourceColumn">The UltraGridColumn that the summary will be calculated from.</param>
    ''' <param name="summaryPosition">SummaryPosition enum value that specifies where the summary value should be displayed</param>
    ''' <returns>Returns a reference to the new SummarySettings instance.</returns>
    Public Function Add(key As String, summaryType As SummaryType, sourceColumn As UltraGridColumn, summaryPosition As SummaryPosition) As SummarySettings
        ' The key, the custom calculator and the position column are all Nothing here.
        Return Me.Add(key, summaryType, CType(Nothing, ICustomSummaryCalculator), sourceColumn, summaryPosition, CType(Nothing, UltraGridColumn))
    End Function

    ''' <summary>
    ''' Adds a new SummarySettings instance to the end of the collection.
    ''' </summary>
    ''' <param name="summaryType">Specifies the summary to be performed as a SummaryType enumerated value.</param>
    ''' <param name="sourceColumn">The UltraGridColumn that the summary will be calculated from.</param>
    ''' <param name="summaryPosition">SummaryPosition enum value that specifies where the summary value should be displayed</param>
    ''' <returns>Returns a reference to the new SummarySettings instance.</returns>
    Public Function Add(summaryType As SummaryType, sourceColumn As UltraGridColumn, summaryPosition As SummaryPosition) As SummarySettings
        Return Me.Add(CType(Nothing, String), summaryType, sourceColumn, summaryPosition)
    End Function

    ''' <summary>
    ''' Adds a new SummarySettings instance to the end of the collection.
    ''' </summary>
    ''' <param name="key">The string index by which this summary settings object can be refered to in the collection.</param>
    ''' <param name="summaryType">Specifies the summary to be performed as a SummaryType enumerated value.</param>
    ''' <param name="sourceColumn">The UltraGridColumn that the summary will be calculated from.</param>
    ''' <returns>Returns a reference to the new SummarySettings instance.</returns>
    Public Function Add(key As String, summaryType As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
        Return Me.Add(key, summaryType, sourceColumn, SummaryPosition.UseSummaryPositionColumn)
    End Function

    ''' <summary>
    ''' Adds a new SummarySettings instance to the end of the collection.
    ''' </summary>
    ''' <param name="summaryType">Specifies the summary to be performed as a SummaryType enumerated value.</param>
    ''' <param name="sourceColumn">The UltraGridColumn that the summary will be calculated from.</param>
    ''' <returns>Returns a reference to the new SummarySettings instance.</returns>
    Public Function Add(summaryType As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
        Return Me.Add(CType(Nothing, String), summaryType, sourceColumn)
    End Function

    ''' <summary>
    ''' Adds a new SummarySettings instance to the end of the collection.
    ''' </summary>
    ''' <param name="key">The string index by which this summary settings object can be refered to in the collection.</param>
    ''' <param name="summaryType">Specifies the summary to be performed as a SummaryType enumerated value.</param>
    ''' <param name="customSummaryCalculator">The custom summary calculator.</param>
    ''' <param name="sourceColumn">The UltraGridColumn that the summary will be calculated from.</param>
    ''' <param name="summaryPosition">SummaryPosition enum value that specifies where the summary value should be displayed</param>
    ''' <param name="summaryPositionColumn">The UltraGridColumn that the summary will be displayed at.</param>
    ''' <returns>Returns a reference to the new SummarySettings instance.</returns>
    Public Function Add(key As String, summaryType As SummaryType, customSummaryCalculator As ICustomSummaryCalculator, sourceColumn As UltraGridColumn, summaryPosition As SummaryPosition, summaryPositionColumn As UltraGridColumn) As SummarySettings
        ' Order matters: the handler is hooked before the item is added, and the version is
        ' bumped before the notification, so Add listeners see the new item and the new
        ' version.
        Dim newSummarySettings As SummarySettings = New SummarySettings(key, Me, summaryType, customSummaryCalculator, sourceColumn, summaryPosition, summaryPositionColumn)

        AddHandler newSummarySettings.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

        MyBase.InternalAdd(newSummarySettings)

        Me.IncrementSummariesVersion()

        MyBase.NotifyPropChange(PropertyIds.Add)

        Return newSummarySettings
    End Function

    ''' <summary>
    ''' Adds a new SummarySettings instance to the end of the collection.
    ''' </summary>
    ''' <param name="summaryType">Specifies the summary to be performed as a SummaryType enumerated value.</param>
    ''' <param name="customSummaryCalculator">The custom summary calculator.</param>
    ''' <param name="sourceColumn">The UltraGridColumn that the summary will be calculated from.</param>
    ''' <param name="summaryPosition">SummaryPosition enum value that specifies where the summary value should be displayed</param>
    ''' <param name="summaryPositionColumn">The UltraGridColumn that the summary will be displayed at.</param>
    ''' <returns>Returns a reference to the new SummarySettings instance.</returns>
    Public Function Add(summaryType As SummaryType, customSummaryCalculator As ICustomSummaryCalculator, sourceColumn As UltraGridColumn, summaryPosition As SummaryPosition, summaryPositionColumn As UltraGridColumn) As SummarySettings
        Return Me.Add("", summaryType, customSummaryCalculator, sourceColumn, summaryPosition, summaryPositionColumn)
    End Function

#End Region

#Region "Remove"

    ''' <summary>
    ''' Removes the SummarySettings object from the collection and releases its storage.
    ''' </summary>
    ''' <param name="summarySettings">The SummarySettings object that will be removed from the collection.</param>
    Public Sub Remove(summarySettings As SummarySettings)
        ' The handler is unhooked first so that the removed item's later property changes no
        ' longer bubble up through this collection.
        RemoveHandler summarySettings.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

        MyBase.InternalRemove(summarySettings)

        Me.IncrementSummariesVersion()

        MyBase.NotifyPropChange(PropertyIds.Remove)
    End Sub

    ''' <summary>
    ''' Removes the SummarySettings object at the specified index from the collection and releases its storage.
    ''' </summary>
    ''' <param name="index">The index of the item to be removed from the collection.</param>
    Public Sub RemoveAt(index As Integer)
        Dim summarySettings As SummarySettings = Me(index)

        ' RemoveAt goes through Remove so the unhook, version bump and notification happen
        ' exactly once.
        Me.Remove(summarySettings)
    End Sub

    ''' <summary>
    ''' Removes all SummarySettings objects from the collection.
    ''' </summary>
    Public Sub Clear()
        ' Every item is unhooked before the base list is emptied. The version bump and Clear
        ' notification happen even when the collection was already empty.
        For i As Integer = 0 To Me.Count - 1
            Dim summarySettings As SummarySettings = Me(i)

            If summarySettings IsNot Nothing Then
                RemoveHandler summarySettings.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If
        Next i

        MyBase.InternalClear()

        Me.IncrementSummariesVersion()

        MyBase.NotifyPropChange(PropertyIds.Clear)
    End Sub

#End Region

#Region "Version Counters"

    Friend Sub IncrementSummariesVersion()
        Me.summariesVersionCount += 1
    End Sub

    Friend Sub IncrementCalculationsVersion()
        Me.calculationsVersionCount += 1
    End Sub

#End Region

#Region "Fixed Summaries"

    Friend Function HasFixedSummaryAt(index As Integer) As Boolean
        Dim summaries As ArrayList = New ArrayList()
        Me.CollectFixedSummaries(index, summaries)

        Return summaries.Count > 0
    End Function

    ''' <summary>
    ''' The index is a zero-based level within each position column, counted in collection order
    ''' over visible, valid fixed summaries. Example: A and C target column X and B targets Y;
    ''' index 0 yields A and B, index 1 yields C.
    ''' </summary>
    Friend Sub CollectFixedSummaries(index As Integer, summaries As ArrayList)
        ' The caller's list is reused, so anything left in it from an earlier call is
        ' discarded first.
        summaries.Clear()

        If Me.HasFixedSummaries Then
            Dim colLevels As Hashtable = New Hashtable(Me.Count)

            For i As Integer = 0 To Me.Count - 1
                Dim summarySettings As SummarySettings = Me(i)

                If Not summarySettings.Hidden AndAlso summarySettings.IsValid Then
                    Dim column As UltraGridColumn = summarySettings.SummaryPositionColumnResolved

                    If column IsNot Nothing AndAlso summarySettings.IsFixedSummary Then
                        If Not colLevels.Contains(column) Then
                            colLevels(column) = 1
                        Else
                            colLevels(column) = 1 + CInt(colLevels(column))
                        End If

                        If index = CInt(colLevels(column)) - 1 Then
                            summaries.Add(summarySettings)
                        End If
                    End If
                End If
            Next i
        End If
    End Sub

#End Region

#Region "Free Form Summaries"

    Friend Function HasFreeFormSummaryAt(index As Integer) As Boolean
        Dim summaries As ArrayList = New ArrayList()
        Me.CollectFreeFormSummaries(index, summaries)

        Return summaries.Count > 0
    End Function

    ''' <summary>
    ''' Same level counting as CollectFixedSummaries, but keyed by the SummaryPosition value
    ''' instead of a column. Example: A and C are Left and B is Right; index 0 yields A and B,
    ''' index 1 yields C.
    ''' </summary>
    Friend Sub CollectFreeFormSummaries(index As Integer, summaries As ArrayList)
        summaries.Clear()

        If Me.HasFreeFormSummaries Then
            Dim colLevels As Hashtable = New Hashtable(Me.Count)

            For i As Integer = 0 To Me.Count - 1
                Dim summarySettings As SummarySettings = Me(i)

                If Not summarySettings.Hidden AndAlso summarySettings.IsValid AndAlso summarySettings.IsFreeFormSummary Then
                    If Not colLevels.Contains(summarySettings.SummaryPosition) Then
                        colLevels(summarySettings.SummaryPosition) = 1
                    Else
                        colLevels(summarySettings.SummaryPosition) = 1 + CInt(colLevels(summarySettings.SummaryPosition))
                    End If

                    If index = CInt(colLevels(summarySettings.SummaryPosition)) - 1 Then
                        summaries.Add(summarySettings)
                    End If
                End If
            Next i
        End If
    End Sub

#End Region

#Region "FindSummary"

    ''' <summary>
    ''' Returns the first match in collection order. The column is compared by reference, so
    ''' Nothing matches only settings that have no source column. With limitToFixed set, only
    ''' UseSummaryPositionColumn summaries are considered.
    ''' </summary>
    Friend Function FindSummary(column As UltraGridColumn, summaryType As SummaryType, limitToFixed As Boolean) As SummarySettings
        For i As Integer = 0 To Me.Count - 1
            Dim summarySettings As SummarySettings = Me(i)

            If Not limitToFixed OrElse SummaryPosition.UseSummaryPositionColumn = summarySettings.SummaryPosition Then
                If column Is summarySettings.SourceColumn AndAlso summaryType = summarySettings.SummaryType Then
                    Return summarySettings
                End If
            End If
        Next i

        Return Nothing
    End Function

#End Region

#Region "Band Summaries"

    ''' <summary>
    ''' Returns true if there are visible summary settings whose source column belongs to the given band.
    ''' </summary>
    Friend Function HasSummariesForBand(band As UltraGridBand) As Boolean
        ' Only summaries whose source column is directly in the given band count here, unlike
        ' ResetSummariesForBand, which also accepts bands passing IsDescendantOfBand.
        For i As Integer = 0 To Me.Count - 1
            Dim settings As SummarySettings = Me(i)

            If Not settings.Hidden AndAlso _
                settings.IsValid AndAlso _
                settings.SourceColumn IsNot Nothing AndAlso _
                settings.SourceColumn.Band Is band Then
                Return True
            End If
        Next i

        Return False
    End Function

    ''' <summary>
    ''' Invalidates the calculations of the summaries whose source column belongs to the given band or one of its descendants.
    ''' </summary>
    Friend Function ResetSummariesForBand(band As UltraGridBand) As Boolean
        ' Hidden and invalid summaries are reset as well. Returns True if at least one
        ' summary's calculation version was bumped.
        Dim result As Boolean = False

        For i As Integer = 0 To Me.Count - 1
            Dim settings As SummarySettings = Me(i)
            Dim sourceBand As UltraGridBand = If(settings.SourceColumn IsNot Nothing, settings.SourceColumn.Band, Nothing)

            If sourceBand Is band OrElse (sourceBand IsNot Nothing AndAlso sourceBand.IsDescendantOfBand(band)) Then
                settings.IncrementCalculationsVersion()
                result = True
            End If
        Next i

        Return result
    End Function

#End Region

#Region "CopyFrom"

    ''' <summary>
    ''' Rebuilds this collection from previousState by rebinding each summary to a column of
    ''' this band's layout. Summaries whose band, column or position column cannot be found are
    ''' dropped without notice.
    ''' </summary>
    Friend Sub CopyFrom(previousState As SummarySettingsCollection, changedProps As PropertyCategories)
        If (PropertyCategories.Summaries And changedProps) = 0 Then
            Return
        End If

        ' Clearing comes before the band and layout check, so a missing layout leaves the
        ' collection empty instead of keeping stale items.
        Me.Clear()

        If Me.Band Is Nothing OrElse Me.Band.Layout Is Nothing Then
            Return
        End If

        For i As Integer = 0 To previousState.Count - 1
            Dim previousSummary As SummarySettings = previousState(i)

            Dim exists As Boolean = False
            Dim column As UltraGridColumn = previousSummary.SourceColumn
            Dim colKey As String = If(column IsNot Nothing, column.Key, Nothing)
            Dim bandKey As String = If(column IsNot Nothing AndAlso column.Band IsNot Nothing, column.Band.Key, Nothing)

            ' This falls back to the serialized band key and column ID only when the live
            ' source column gives no band key.
            If bandKey Is Nothing AndAlso previousSummary.InternalSerializedSourceColumnID IsNot Nothing AndAlso previousSummary.InternalSerializedSourceColumnBandKey IsNot Nothing Then
                bandKey = previousSummary.InternalSerializedSourceColumnBandKey
                colKey = previousSummary.InternalSerializedSourceColumnID.Key
            End If

            Dim newBand As UltraGridBand
            If bandKey IsNot Nothing AndAlso colKey IsNot Nothing Then
                newBand = Nothing

                If Me.Band.Layout.Bands.Exists(bandKey) Then
                    newBand = Me.Band.Layout.Bands(bandKey)
                ElseIf bandKey Is Nothing OrElse bandKey.Length <= 0 Then
                    newBand = Me.Band.Layout.Bands(0)
                End If

                If newBand IsNot Nothing AndAlso newBand.Columns.Exists(colKey) Then
                    ' A negative serialized band index means any band index is accepted.
                    ' Otherwise the band found by key must also sit at that index.
                    If previousSummary.InternalSerializedSourceColumnBandIndex < 0 OrElse newBand.Index = previousSummary.InternalSerializedSourceColumnBandIndex Then
                        column = newBand.Columns(colKey)

                        If column.Band IsNot Nothing Then
                            ' The source column must belong to this band or pass IsDescendantOfBand(Me.Band),
                            ' the same rule CalculateValue enforces.
                            If column.Band Is Me.Band OrElse column.Band.IsDescendantOfBand(Me.Band) Then
                                exists = True
                            End If
                        End If
                    End If
                End If
            End If

            Dim positionColumn As UltraGridColumn = previousSummary.SummaryPositionColumn

            If positionColumn Is Nothing AndAlso previousSummary.InternalSerializedSummaryPositionColumnId IsNot Nothing Then
                positionColumn = Me.Band.kq(previousSummary.InternalSerializedSummaryPositionColumnId)
            End If

            ' A position column is accepted only if a column with its key exists in this band;
            ' it is then replaced by that column. Otherwise the whole summary is dropped.
            If exists AndAlso positionColumn IsNot Nothing Then
                If Me.Band.Columns.Exists(positionColumn.Key) Then
                    positionColumn = Me.Band.Columns(positionColumn.Key)
                Else
                    exists = False
                End If
            End If

            If exists Then
                ' Re-adding goes through Add, so each restored summary raises its own Add
                ' notification and version bump. CopyFrom then carries over the remaining
                ' settings.
                Dim summary As SummarySettings = Me.Add(previousSummary.Key, previousSummary.SummaryType, previousSummary.CustomSummaryCalculator, column, previousSummary.SummaryPosition, positionColumn)
                summary.CopyFrom(previousSummary)
            End If
        Next i
    End Sub

#End Region

#Region "HasFixedSummaries"

    Friend ReadOnly Property HasFixedSummaries() As Boolean
        Get
            For i As Integer = 0 To Me.Count - 1
                Dim summarySettings As SummarySettings = Me(i)

                ' A fixed summary counts only when its position column resolves. A summary
                ' positioned by column with no resolvable column shows nowhere.
                If Not summarySettings.Hidden AndAlso summarySettings.IsValid AndAlso SummaryPosition.UseSummaryPositionColumn = summarySettings.SummaryPosition AndAlso summarySettings.SummaryPositionColumnResolved IsNot Nothing Then
                    Return True
                End If
            Next i

            Return False
        End Get
    End Property

#End Region

#Region "HasFreeFormSummaries"

    Friend ReadOnly Property HasFreeFormSummaries() As Boolean
        Get
            For i As Integer = 0 To Me.Count - 1
                Dim summarySettings As SummarySettings = Me(i)

                ' Any position other than UseSummaryPositionColumn is free form; no column is
                ' required.
                If Not summarySettings.Hidden AndAlso summarySettings.IsValid AndAlso SummaryPosition.UseSummaryPositionColumn <> summarySettings.SummaryPosition Then
                    Return True
                End If
            Next i

            Return False
        End Get
    End Property

#End Region

#Region "HasSummaryVisibleInFooter"

    Friend ReadOnly Property HasSummaryVisibleInFooter() As Boolean
        Get
            Return HasFixedSummaries OrElse HasFreeFormSummaries
        End Get
    End Property

#End Region

#Region "Band"

    Friend ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.parentBand
        End Get
    End Property

#End Region

#Region "Versions"

    ''' <summary>
    ''' Both counters only ever increase. Consumers detect a change by comparing against a value
    ''' they stored earlier.
    ''' </summary>
    Friend ReadOnly Property SummariesVersion() As Integer
        Get
            Return Me.summariesVersionCount
        End Get
    End Property

    Friend ReadOnly Property SummaryCalculationsVersion() As Integer
        Get
            Return Me.calculationsVersionCount
        End Get
    End Property

#End Region

End Class

#End Region
