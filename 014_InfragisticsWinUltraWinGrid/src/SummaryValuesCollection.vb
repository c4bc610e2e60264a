' Keeps a read-only list of SummaryValue objects, one for each SummarySettings of the band that
' owns the rows collection. It also works out the summary footer's height, appearance and caption
' text. Count, both Item overloads, GetItem and CopyTo first call SyncWithSummaries. That method
' compares a stored version number with the band's summaries version and, when they differ, drops
' values whose settings are gone and inserts values for new settings in settings order. Each added
' value is hooked to the collection's property-change handler, and the removal methods unhook it.
' Footer height adds up caption height, fixed and free-form summary heights and border widths, all
' measured from resolved appearances.
#Region "Imports"
Imports System
Imports System.Text
Imports System.Collections
Imports System.Drawing
Imports System.ComponentModel
Imports Infragistics.Shared
#End Region

Public NotInheritable Class SummaryValuesCollection
    Inherits SubObjectsCollectionBase


#Region "Member Variables"

    ''' <summary>
    ''' Rows collection whose band supplies the summary settings; it is set once in the constructor
    ''' and is not null after it.
    ''' </summary>
    Private _rows As RowsCollection = Nothing
    ''' <summary>
    ''' Summaries version last synchronized to. It starts at 0, so the first read rebuilds the list
    ''' whenever the band's version differs from 0.
    ''' </summary>
    Private _version As Integer = 0

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Summary value collection constructor.
    ''' </summary>
    Friend Sub New(ByVal rows As RowsCollection)
        ' Rows must be present because Band, every sync and every height calculation go through
        ' it.
        If rows Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_342"), _
                StringResources.GetString("LE_ArgumentNullException_361"))
        End If
        Me._rows = rows
    End Sub

#End Region

#Region "Methods (Values accessor and mutator)"

    Protected Overrides ReadOnly Property InitialCapacity() As Integer
        Get
            Return 5
        End Get
    End Property

    ''' <summary>
    ''' Syncs before delegating, so index-based access through the base class sees values for the
    ''' current summaries.
    ''' </summary>
    Public Overrides Function GetItem(ByVal index As Integer) As Object
        Me.SyncWithSummaries()
        Return MyBase.GetItem(index)
    End Function

    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As SummaryValue
        Get
            Me.SyncWithSummaries()
            Return CType(MyBase.GetItem(index), SummaryValue)
        End Get
    End Property

    ''' <summary>
    ''' Looks up the band's settings by key, then the value bound to that exact settings object.
    ''' Returns Nothing when there is no band, and throws ArgumentException when no value matches
    ''' the settings.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal key As String) As SummaryValue
        Get
            If Me.Band Is Nothing Then
                Return Nothing
            End If

            Me.SyncWithSummaries()
            Dim sum As SummarySettings = Me.Band.Summaries(key)
            Dim val As SummaryValue = Me.FindValue(sum)
            If val Is Nothing Then
                Throw New ArgumentException(StringResources.GetString("LER_ArguementException_1"), StringResources.GetString("LER_ArguementException_2"))
            End If
            Return val
        End Get
    End Property

    Public Overloads Sub CopyTo(ByVal array As SummaryValue(), ByVal index As Integer)
        Me.SyncWithSummaries()
        MyBase.CopyTo(array, index)
    End Sub

#End Region

#Region "Base class overrides"

#Region "IsReadOnly"

    ''' <summary>Indicates whether the collection is read only.</summary>
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            ' Reported as read only to callers; the list is changed from inside the class by
            ' SyncWithSummaries and the Friend removal methods.
            Return True
        End Get
    End Property

#End Region

#Region "Count"
    ''' <summary>Returns the count of the objects in the collection.</summary>
    Public Overrides ReadOnly Property Count() As Integer
        Get
            ' Syncing first means a count taken right after summaries are added or removed already
            ' matches them.
            Me.SyncWithSummaries()
            Return MyBase.Count
        End Get
    End Property

#End Region

#End Region

#Region "Internal"

#Region "Properties"

#Region "Rows"
    ''' <summary>
    ''' Collection root 
    ''' </summary>
    Friend ReadOnly Property Rows() As RowsCollection
        Get
            Return Me._rows
        End Get
    End Property
#End Region

#Region "Band"
    Friend ReadOnly Property Band() As UltraGridBand
        Get
            Return Me.Rows.Band
        End Get
    End Property

#End Region

#Region "BorderStyleSummaryCaption"
    Friend ReadOnly Property BorderStyleSummaryCaption() As UIElementBorderStyle
        Get
            Return Me.Band.BorderStyleSummaryFooterCaptionResolved
        End Get
    End Property

#End Region

#Region "BorderStyleSummaryArea"
    Friend ReadOnly Property BorderStyleSummaryArea() As UIElementBorderStyle
        Get
            Return Me.Band.BorderStyleSummaryFooterResolved
        End Get
    End Property

#End Region  'BorderStyleSummaryArea

#End Region  'Properties

#Region "Methods"

#Region "DetachAndClear"
    ''' <summary>
    ''' Clear summary values from the  summary value collection 
    ''' </summary>
    Friend Sub DetachAndClear()
        ' Unhooks the property-change handler from every item before clearing, so dropped values
        ' no longer report changes into this collection.
        Dim list As ArrayList = Me.List
        Dim count As Integer = list.Count

        For i As Integer = 0 To count - 1
            Dim subObject As SubObjectBase = CType(list(i), SubObjectBase)

            If subObject IsNot Nothing Then
                RemoveHandler subObject.SubObjectPropChanged, Me.SubObjectPropChangeHandler
            End If
        Next i

        Me.InternalClear()
    End Sub

#End Region

#Region "RemoveValueAt"
    ''' <summary>
    ''' Removes summary value at the specified location
    ''' </summary>
    Friend Sub RemoveValue(ByVal value As SummaryValue)
        ' The handler is removed before the item leaves the list; IndexOf finds its current
        ' position for the base removal.
        If value IsNot Nothing Then
            RemoveHandler value.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If
        Me.InternalRemove(Me.IndexOf(value))
    End Sub

    Friend Sub RemoveValueAt(ByVal index As Integer)
        ' Reads through MyBase.GetItem rather than the overridden GetItem, so a removal made
        ' during a sync does not start another sync.
        Dim item As SummaryValue = TryCast(MyBase.GetItem(index), SummaryValue)

        If item IsNot Nothing Then
            RemoveHandler item.SubObjectPropChanged, Me.SubObjectPropChangeHandler
        End If

        Me.InternalRemove(CType(item, SubObjectBase))
    End Sub

#End Region

#Region "InsertSummaryValue(s)"
    ''' <summary>
    ''' A null settings object adds nothing. Otherwise a new value bound to this collection and the
    ''' settings is hooked to the change handler and placed at the given index.
    ''' </summary>
    Private Sub InsertSummaryValue(ByVal index As Integer, ByVal summarySetting As SummarySettings)
        If summarySetting Is Nothing Then
            Return
        End If

        Dim item As New SummaryValue(Me, summarySetting)
        AddHandler item.SubObjectPropChanged, Me.SubObjectPropChangeHandler

        Me.InternalInsert(index, CType(item, SubObjectBase))
    End Sub

#End Region

#Region "FindValue"
    ''' <summary>
    ''' Returns the first value whose SummarySettings is the same object as the argument, or Nothing
    ''' when none is.
    ''' </summary>
    Friend Function FindValue(ByVal summarySetting As SummarySettings) As SummaryValue
        ' make sure the collection items are up to date
        Me.SyncWithSummaries()

        Dim list As ArrayList = Me.List
        Dim count As Integer = list.Count

        For i As Integer = 0 To count - 1
            If TypeOf list(i) Is SummaryValue Then
                Dim sv As SummaryValue = CType(list(i), SummaryValue)

                If sv IsNot Nothing AndAlso sv.SummarySettings Is summarySetting Then
                    Return sv
                End If
            End If
        Next i

        Return Nothing
    End Function
#End Region

#Region "SummaryValueExists"
    ''' <summary>
    ''' Compares by reference, so two distinct settings objects with equal contents do not match.
    ''' </summary>
    Private Function SummaryValueExists(ByVal value As SummaryValue, ByVal summarySettingsColl As SummarySettingsCollection) As Boolean
        For i As Integer = 0 To summarySettingsColl.Count - 1
            If value.SummarySettings Is summarySettingsColl(i) Then
                Return True
            End If

        Next i
        Return False
    End Function

#End Region

#Region "SyncWithSummaries"
    ''' <summary>
    ''' Brings the list in line with the band's summaries, doing nothing while the version is
    ''' unchanged.
    ''' </summary>
    Friend Sub SyncWithSummaries()
        Dim currentVersion As Integer = Me.Band.Summaries.SummariesVersion

        ' if no change, then bail out
        If currentVersion = Me._version Then
            Return
        End If

        ' The version is stored before the rebuild, so the FindValue calls below, which call back
        ' into this method, see an equal version and return at once.
        Me._version = currentVersion

        ' With no summaries on the band, every value is unhooked and the list is emptied.
        If Not Me.Band.HasSummaries Then
            Me.DetachAndClear()
            Return
        End If

        Dim summaryList As SummarySettingsCollection = Me.Band.Summaries
        Dim list As ArrayList = Me.List
        ' remove values whose summary settings no longer exist
        '
        Dim i As Integer = 0
        Do While i < list.Count
            If TypeOf list(i) Is SummaryValue Then
                Dim item As SummaryValue = CType(list(i), SummaryValue)

                If Me.SummaryValueExists(item, summaryList) = False Then
                    Me.RemoveValue(item)
                    ' Steps back one so that the item which slid into slot i is examined on the
                    ' next pass.
                    i -= 1
                End If
            Else
                Me.RemoveValueAt(i)
            End If
            i += 1
        Loop
        ' add values for summary settings not yet in the collection
        '
        For j As Integer = 0 To summaryList.Count - 1
            Dim summarySetting As SummarySettings = summaryList(j)
            Dim item As SummaryValue = Me.FindValue(summarySetting)

            If item Is Nothing Then
                ' Inserting at j keeps values in settings order. For example, with settings A, B,
                ' C and values for A and C present, j = 1 inserts B at index 1, giving A, B, C.
                Me.InsertSummaryValue(j, summarySetting)
            End If
        Next j
    End Sub

#End Region

#Region "GetFooterHeight"
    ''' <summary>
    ''' Zero when no summary is visible in the footer. Otherwise two borders plus caption, fixed and
    ''' free-form heights; for example, border 1, caption 17, fixed 0 and free-form 34 give 2 + 17 +
    ''' 0 + 34 = 53.
    ''' </summary>
    Friend Function GetFooterHeight() As Integer
        If Not Me.Band.Summaries.HasSummaryVisibleInFooter Then
            Return 0
        End If

        Dim captionHeight As Integer = GetCaptionHeight()
        Dim fixedSummaryHeight As Integer = GetFixedTotalHeight()
        Dim freeFormSummaryHeight As Integer = GetFreeFormTotalHeight()
        Dim borderSize As Integer = CInt(If(Me.Band Is Nothing, 2, Me.Band.Layout.GetBorderWidth(Me.Band.BorderStyleSummaryFooterResolved)))
        Return (2 * borderSize + captionHeight + fixedSummaryHeight + freeFormSummaryHeight)
    End Function

#End Region

#Region "GetSummaryItemHeight"
    ''' <summary>
    ''' Height of one text line in the appearance's font, or 0 when no grid can be reached through
    ''' the band's layout.
    ''' </summary>
    Private Function GetTextHeight(ByVal appearance As AppearanceData) As Integer
        Dim grid As UltraGridBase = Nothing

        If (Me.Band IsNot Nothing) AndAlso (Me.Band.Layout IsNot Nothing) Then
            grid = Me.Band.Layout.Grid
        End If

        If grid Is Nothing Then
            Return 0
        End If

        Dim gridfont As Font = grid.Font
        ' A font created from the appearance, if any, replaces the grid font and is disposed after
        ' measuring.
        Dim usefont As Font = appearance.CreateFont(gridfont)

        If usefont IsNot Nothing Then
            gridfont = usefont
        End If

        Dim graphics As Graphics = If((grid IsNot Nothing), DrawUtility.CreateReferenceGraphics(grid), Nothing)
        ' A sample with tall and descending letters is measured and rounded up; without a
        ' reference graphics object the font's own height is used.
        Dim height As Integer = If((graphics IsNot Nothing), Size.Ceiling(graphics.MeasureString("ghW", gridfont)).Height, gridfont.Height)

        If usefont IsNot Nothing Then
            usefont.Dispose()
        End If

        usefont = Nothing

        If graphics IsNot Nothing Then
            graphics.Dispose()
        End If

        graphics = Nothing
        Return height
    End Function

    Private Function GetSummaryItemHeight() As Integer
        Dim ad As New AppearanceData()
        ' Uses the same flag mask as GetCaptionHeight; the resolve call fills the appearance used
        ' for measuring.
        Dim flags As AppearancePropFlags = CType(65011720L, AppearancePropFlags)
        Me.ResolveSummaryValueAppearance(ad, flags)
        Return GetTextHeight(ad)
    End Function

    Private Function GetNumMaxSummaryLines(ByVal arFreeFormSettings As ArrayList) As Integer
        ' height of one line
        Dim retHeight As Integer = GetSummaryItemHeight()
        Dim maxNumLines As Integer = 0
        Dim i As Integer
        Dim ss As SummarySettings

        For i = 0 To arFreeFormSettings.Count - 1
            ss = TryCast(arFreeFormSettings(i), SummarySettings)

            If ss IsNot Nothing Then
                maxNumLines = Math.Max(maxNumLines, ss.Lines)
            End If
        Next i

        ' No settings with a positive line count means the group takes no height.
        If maxNumLines <= 0 Then
            Return 0
        End If

        Dim lineHeight As Integer = maxNumLines * retHeight

        If Me.Band.Layout IsNot Nothing Then
            Dim borderSize As UIElementBorderStyle = Me.Band.BorderStyleSummaryValueResolved
            ' get border height and multiply by 2 for top and bottom borders
            Dim bandBorderHeight As Integer = Me.Band.Layout.GetBorderWidth(borderSize)
            lineHeight += (2 * bandBorderHeight)
        End If

        Return lineHeight
    End Function

#End Region

#Region "GetFixedSummaryHeight"
    ''' <summary>
    ''' Height of the fixed summaries for one alignment index, or 0 when there are none;
    ''' GetFixedTotalHeight stops on that 0.
    ''' </summary>
    Friend Function GetFixedSummaryHeight(ByVal alignment As Integer) As Integer
        If (Not Me.Band.HasSummaries) Then
            Return 0
        End If

        Dim settingsColl As SummarySettingsCollection = Me.Band.Summaries

        If (Not settingsColl.HasFixedSummaries) Then
            Return 0
        End If

        Dim arFixedSettings As New ArrayList()
        settingsColl.CollectFixedSummaries(alignment, arFixedSettings)

        If arFixedSettings.Count <= 0 Then
            Return 0
        End If

        Return GetNumMaxSummaryLines(arFixedSettings)
    End Function

#End Region

#Region "GetFreeFormSummaryHeight"
    ''' <summary>
    ''' Free-form counterpart of GetFixedSummaryHeight; GetFreeFormTotalHeight stops on its 0.
    ''' </summary>
    Friend Function GetFreeFormSummaryHeight(ByVal alignment As Integer) As Integer
        If (Not Me.Band.HasSummaries) Then
            Return 0
        End If

        Dim settingsColl As SummarySettingsCollection = Me.Band.Summaries

        If (Not settingsColl.HasFreeFormSummaries) Then
            Return 0
        End If

        Dim arFreeFormSettings As New ArrayList()
        settingsColl.CollectFreeFormSummaries(alignment, arFreeFormSettings)

        If arFreeFormSettings.Count <= 0 Then
            Return 0
        End If

        Return GetNumMaxSummaryLines(arFreeFormSettings)
    End Function

#End Region

#Region "GetFreeFormTotalHeight"
    ''' <summary>
    ''' Sums free-form heights for alignment 0, 1, 2 and so on, stopping at the first index that
    ''' yields 0. For example, 20 at index 0, 34 at index 1 and 0 at index 2 give 54, and no later
    ''' index is visited.
    ''' </summary>
    Friend Function GetFreeFormTotalHeight() As Integer
        If (Not Me.Band.HasSummaries) Then
            Return 0
        End If

        Dim settingsColl As SummarySettingsCollection = Me.Band.Summaries

        If (Not settingsColl.HasFreeFormSummaries) Then
            Return 0
        End If

        Dim sumaryValueAreaHeight As Integer = 0
        Dim i As Integer = 0
        Do While True
            Dim summaryHeight As Integer = Me.GetFreeFormSummaryHeight(i)
            If summaryHeight <= 0 Then
                Exit Do
            End If
            sumaryValueAreaHeight += summaryHeight
            i += 1
        Loop

        Return sumaryValueAreaHeight
    End Function

#End Region

#Region "GetFixedTotalHeight"
    ''' <summary>
    ''' Same walk as GetFreeFormTotalHeight, over the fixed summaries.
    ''' </summary>
    Friend Function GetFixedTotalHeight() As Integer
        If (Not Me.Band.HasSummaries) Then
            Return 0
        End If

        Dim settingsColl As SummarySettingsCollection = Me.Band.Summaries

        If (Not settingsColl.HasFixedSummaries) Then
            Return 0
        End If

        Dim sumaryValueAreaHeight As Integer = 0
        Dim i As Integer = 0
        Do While True
            Dim summaryHeight As Integer = Me.GetFixedSummaryHeight(i)
            If summaryHeight <= 0 Then
                Exit Do
            End If
            sumaryValueAreaHeight += summaryHeight
            i += 1
        Loop

        Return sumaryValueAreaHeight
    End Function

#End Region

#Region "GetCaptionHeight"
    ''' <summary>
    ''' Zero when there is no band or the caption is hidden. Otherwise the resolved caption text
    ''' height plus top and bottom borders, e.g. 15 + 2 × 1 = 17.
    ''' </summary>
    Friend Function GetCaptionHeight() As Integer
        If (Me.Band Is Nothing) OrElse Not Me.Band.SummaryFooterCaptionVisibleResolved Then
            Return 0
        End If

        Dim borderSize As Integer = Me.Band.Layout.GetBorderWidth(Me.Band.BorderStyleSummaryFooterCaptionResolved)

        ' Get the font height from the resolved appearance data.
        '
        Dim appData As New AppearanceData()
        Dim flags As AppearancePropFlags = CType(65011720L, AppearancePropFlags)
        Me.ResolveSummaryFooterCaptionAppearance(appData, flags)
        Return 2 * borderSize + GetTextHeight(appData)
    End Function

#End Region

#Region "InvalidateForBand"
    ''' <summary>
    ''' Invalidates the cached value of each summary whose source column belongs to the scrolled
    ''' band or to an ancestor of it, and returns True if any was invalidated. It walks the list as
    ''' it stands, without syncing.
    ''' </summary>
    Friend Function InvalidateForBand(ByVal scrolledBand As UltraGridBand) As Boolean
        Dim retVal As Boolean = False

        For i As Integer = 0 To Me.List.Count - 1
            Dim val As SummaryValue = TryCast(Me.List(i), SummaryValue)
            Dim sourceBand As UltraGridBand = If((val IsNot Nothing AndAlso val.SummarySettings IsNot Nothing AndAlso val.SummarySettings.SourceColumn IsNot Nothing), val.SummarySettings.SourceColumn.Band, Nothing)

            If sourceBand Is Nothing Then
                Continue For
            End If

            If sourceBand Is scrolledBand OrElse sourceBand.IsAncestorOf(scrolledBand) Then
                val.InvalidateCachedValue()
                retVal = True
            End If

        Next i

        Return retVal
    End Function

#End Region

#Region "ResolveSummaryValueAppearance"
    ''' <summary>
    ''' Fills the appearance in stages: the band's SummaryValueAppearance slot, then the layout's
    ''' override appearance, then a cell context, then the band without a slot, then the footer
    ''' context. propFlags is refreshed from RequestedProps after each stage, and the method stops
    ''' once it reaches 0.
    ''' </summary>
    Public Sub ResolveSummaryValueAppearance(ByRef appData As AppearanceData, ByRef propFlags As AppearancePropFlags)
        If (Not Me.Rows Is Nothing) AndAlso (Not Me.Rows.Band Is Nothing) Then
            Dim rowsBand As UltraGridBand = Me.Rows.Band

            Dim convertedPropFlags As New AppearanceMergeRequest(GetType(SummaryValueUIElement), propFlags)

            rowsBand.ResolveAppearance(appData, convertedPropFlags, UltraGridOverride.AppearanceSlot.SummaryValueAppearance)
            propFlags = convertedPropFlags.RequestedProps

            If 0 = propFlags Then
                Return
            End If

            rowsBand.Layout.MergeOverrideAppearance(appData, convertedPropFlags, UltraGridOverride.AppearanceSlot.SummaryValueAppearance)
            propFlags = convertedPropFlags.RequestedProps

            ' If no more unresolved then return...
            If 0 = propFlags Then
                Return
            End If

            ' Get cell flags before resolving from the band...
            Dim cellUnresolvedAppearanceFlags As AppearancePropFlags = propFlags And CType(7L, AppearancePropFlags)

            ' Flags inside the 7 mask are resolved in an UltraGridCell context. When the lowest
            ' bit is set, the resolved back color is then passed through AdjustColor with 20.
            If 0 <> cellUnresolvedAppearanceFlags Then
                Dim cellInheritAppearanceFlags As AppearancePropFlags = cellUnresolvedAppearanceFlags
                Dim requestAll As Boolean = (1L = (CLng(cellUnresolvedAppearanceFlags) And 1L))

                Dim resultPropFlags As New AppearanceMergeRequest(GetType(UltraGridCell), cellUnresolvedAppearanceFlags)
                rowsBand.ResolveAppearance(appData, resultPropFlags)
                cellUnresolvedAppearanceFlags = resultPropFlags.RequestedProps

                If requestAll Then
                    appData.BackColor = UltraGridLayout.AdjustColor(appData.BackColor, 20)
                End If

                ' Clears from propFlags the flags that the cell step resolved. For example, with
                ' cell flags 3 going in and 1 still unresolved, 3 Xor 1 = 2, and Xor with
                ' propFlags clears bit 2.
                propFlags = propFlags Xor (cellInheritAppearanceFlags Xor cellUnresolvedAppearanceFlags)
            End If

            If 0 = propFlags Then
                Return
            End If

            ' Remaining flags are tried on the band in the SummaryValueUIElement context without a
            ' slot, then below in the SummaryFooterUIElement context.
            convertedPropFlags.RequestedProps = propFlags
            rowsBand.ResolveAppearance(appData, convertedPropFlags)
            propFlags = convertedPropFlags.RequestedProps

            If 0 = propFlags Then
                Return
            End If

            convertedPropFlags = New AppearanceMergeRequest(GetType(SummaryFooterUIElement), propFlags)

            Me.Rows.Band.ResolveAppearance(appData, convertedPropFlags)
            propFlags = convertedPropFlags.RequestedProps

        End If
    End Sub

    ''' <summary>
    ''' Resolves in the SummaryFooterUIElement context; nothing happens without a band.
    ''' </summary>
    Public Sub ResolveSummaryFooterAppearance(ByRef appData As AppearanceData, ByRef propFlags As AppearancePropFlags)
        If (Not Me.Band Is Nothing) Then
            ' set up the context
            Dim convertedPropFlags As New AppearanceMergeRequest(GetType(SummaryFooterUIElement), propFlags)

            Me.Band.ResolveAppearance(appData, convertedPropFlags)
        End If
    End Sub

    ''' <summary>
    ''' Resolves in the SummaryFooterCaptionUIElement context; GetCaptionHeight measures with this
    ''' result.
    ''' </summary>
    Public Sub ResolveSummaryFooterCaptionAppearance(ByRef appData As AppearanceData, ByRef propFlags As AppearancePropFlags)
        If (Not Me.Band Is Nothing) Then
            ' set up the context
            Dim convertedPropFlags As New AppearanceMergeRequest(GetType(SummaryFooterCaptionUIElement), propFlags)

            Me.Band.ResolveAppearance(appData, convertedPropFlags)
        End If
    End Sub

#End Region

#Region "ResolveSummaryFooterCaption"
    ''' <summary>
    '''  Resolves a single token of the footer caption text.
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns>Returns the string to be displayed in UI.</returns>
    Friend Function ResolveFieldToken(ByVal text As String) As String
        ' "BANDHEADER" gives the band header caption, else the band key, else an empty string.
        ' "SCROLLTIPFIELD" uses the parent band's scroll tip column, and any other text is tried
        ' as a column key of the parent band.
        Dim ownerBand As UltraGridBand = Me.Band
        Dim summaryColumn As UltraGridColumn = Nothing

        If text.Equals("BANDHEADER") Then
            Dim bandText As String = If((ownerBand.Header.Caption IsNot Nothing), ownerBand.Header.Caption, ownerBand.Key)
            Return If((bandText Is Nothing), "", bandText)
        Else
            Dim parentBand As UltraGridBand = ownerBand.ParentBand

            If text.Equals("SCROLLTIPFIELD") Then
                summaryColumn = If((parentBand IsNot Nothing), parentBand.ScrollTipCol, Nothing)
            ElseIf (parentBand IsNot Nothing) AndAlso (parentBand.Columns IsNot Nothing) AndAlso parentBand.Columns.Exists(text) Then
                summaryColumn = parentBand.Columns(text)
            End If

            If (summaryColumn IsNot Nothing) AndAlso (Me.Rows IsNot Nothing) Then
                ' Cell text is read from the parent row of the top-level rows collection; a null
                ' text falls back to the column's NullTextResolved.
                Dim cellText As String = Me.Rows.TopLevelRowsCollection.ParentRow.GetCellText(summaryColumn)
                Return If((cellText Is Nothing), summaryColumn.NullTextResolved, cellText)
            End If

            ' Text that names no column comes back as is, without its brackets.
            Return text
        End If
    End Function


    ''' <summary>
    '''  This method gets the footer caption string to be displayed in UI.
    ''' </summary>
    Friend Function GetResolvedCaption() As String
        ' Replaces each bracketed token with ResolveFieldToken's result. For example, "Totals for
        ' [BANDHEADER]" on a band captioned "Orders" gives "Totals for Orders"; a caption with no
        ' brackets is returned unchanged.
        Dim summaryFooterCaption As String = Me.Band.SummaryFooterCaption
        Dim currentPosition As Integer = 0
        Dim sb As New StringBuilder(10 + summaryFooterCaption.Length)

        Do While currentPosition < summaryFooterCaption.Length
            Dim textToBeAppended As String = Nothing
            Dim startPos As Integer = summaryFooterCaption.IndexOf("["c, currentPosition)
            Dim endPos As Integer = -1

            If startPos >= 0 Then
                endPos = summaryFooterCaption.IndexOf("]"c, 1 + startPos)
                ' A '[' with no later ']' leaves textToBeAppended as Nothing and ends the scan;
                ' the rest is appended verbatim after the loop.
                If endPos > 0 Then
                    textToBeAppended = Me.ResolveFieldToken(summaryFooterCaption.Substring(1 + startPos, endPos - startPos - 1))
                End If

            End If

            If textToBeAppended Is Nothing Then
                Exit Do
            End If

            If sb Is Nothing Then
                sb = New StringBuilder(summaryFooterCaption.Length + textToBeAppended.Length)
            End If

            ' Copies the literal text between the previous position and '[', then the resolved
            ' token; scanning resumes just after ']'.
            sb.Append(summaryFooterCaption, currentPosition, startPos - currentPosition)
            sb.Append(textToBeAppended)
            currentPosition = 1 + endPos
        Loop

        If sb IsNot Nothing Then
            If currentPosition < summaryFooterCaption.Length Then
                sb.Append(summaryFooterCaption, currentPosition, summaryFooterCaption.Length - currentPosition)
            End If

            Return sb.ToString()
        End If

        Return summaryFooterCaption
    End Function

#End Region

#End Region

#End Region

End Class
