' SummaryValue caches the result of one SummarySettings aggregated over the rows collection of its
' parent SummaryValuesCollection, recalculating only when needed. Reading Value goes through
' RecalculateValue, which compares two stored version numbers against the settings and the rows
' and calls CalculateValue only when one differs. CalculateValue picks a calculator, then drives
' it through begin, per-row aggregation via the nested SummaryAggregator, and end. SummaryText and
' MeasureText build on Value for display and sizing, and ResolveAppearance merges this object's
' appearance, then the settings' appearance, then the parent collection's.
#Region "Imports"

Imports System.ComponentModel
Imports Infragistics.Shared

#End Region

#Region "SummaryValue"

''' <summary>
''' Defines a value for a summary.
''' </summary>
Public Class SummaryValue
    Inherits SubObjectBase

#Region "Data Members"

    ''' <summary>
    ''' Set once in the constructor and never replaced; ParentRows, ParentCollection and the band
    ''' checks in MeasureText all read through it.
    ''' </summary>
    Private parentValuesCollection As SummaryValuesCollection = Nothing
    Private appearanceHolder As Infragistics.Win.Appearance = Nothing
    Private summarySettingsResolved As SummarySettings = Nothing
    ''' <summary>
    ''' Holds the last result of CalculateValue; it stays in place after InvalidateCachedValue and
    ''' is only replaced on the next RecalculateValue.
    ''' </summary>
    Private cachedValue As Object = Nothing
    ''' <summary>
    ''' Copies of the settings' calculation version and the rows' data-changed version taken at the
    ''' last calculation; the cached value is reused only while both still match.
    ''' </summary>
    Private calculationVersion As Integer = -1
    Private rowsDataChangedVersion As Integer = -1
    ''' <summary>
    ''' Re-entrancy guard: if anything reached during a calculation reads Value again, the inner
    ''' call returns the current cachedValue instead of recursing.
    ''' </summary>
    Private calculatingValue As Boolean = False

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Both arguments are required; a null for either throws ArgumentNullException, so later
    ''' members can use SummarySettings without null checks.
    ''' </summary>
    Friend Sub New(parentCollection As SummaryValuesCollection, summarySettings As SummarySettings)
        If parentCollection Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_43"), StringResources.GetString("LE_ArgumentNullException_358"))
        End If

        If summarySettings Is Nothing Then
            Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_359"), StringResources.GetString("LE_ArgumentNullException_360"))
        End If

        Me.parentValuesCollection = parentCollection
        Me.summarySettingsResolved = summarySettings
    End Sub

#End Region

#Region "Appearance"

    ''' <summary>
    ''' The getter creates an appearance on first read, so code that only needs to know whether one
    ''' exists should use HasAppearance instead.
    ''' </summary>
    Public Property Appearance() As Infragistics.Win.Appearance
        Get
            If Me.appearanceHolder Is Nothing Then
                Me.appearanceHolder = New Infragistics.Win.Appearance()

                AddHandler Me.appearanceHolder.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
            End If

            Return Me.appearanceHolder
        End Get
        Set(value As Infragistics.Win.Appearance)
            ' Assigning the same instance does nothing and raises no notification; otherwise the
            ' old appearance is unhooked so its later changes are no longer forwarded.
            If Me.appearanceHolder IsNot value Then
                ' unhook from the old appearance (if any)
                If Me.appearanceHolder IsNot Nothing Then
                    RemoveHandler Me.appearanceHolder.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                Me.appearanceHolder = value

                ' hook it up to the new object (if any)
                If Me.appearanceHolder IsNot Nothing Then
                    AddHandler Me.appearanceHolder.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
                End If

                MyBase.NotifyPropChange(PropertyIds.Appearance, Nothing)
            End If
        End Set
    End Property

#End Region

#Region "HasAppearance"

    ''' <summary>
    ''' Returns true if this object has an appearance object.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property HasAppearance() As Boolean
        Get
            ' Checks the field directly so that asking does not create an appearance the way the
            ' Appearance getter would.
            Return Not (Nothing Is Me.appearanceHolder)
        End Get
    End Property

#End Region

#Region "ParentRows"

    ''' <summary>
    ''' The rows collection that this value is calculated over.
    ''' </summary>
    Public ReadOnly Property ParentRows() As RowsCollection
        Get
            Return Me.ParentCollection.Rows
        End Get
    End Property

#End Region

#Region "SummarySettings"

    ''' <summary>
    ''' The object that contains the general settings for this summary.
    ''' </summary>
    Public ReadOnly Property SummarySettings() As SummarySettings
        Get
            Return Me.summarySettingsResolved
        End Get
    End Property

#End Region

#Region "Value"

    ''' <summary>
    ''' The calculated summary value.
    ''' </summary>
    Public ReadOnly Property Value() As Object
        Get
            Me.RecalculateValue()

            Return Me.cachedValue
        End Get
    End Property

#End Region

#Region "SummaryText"

    ''' <summary>
    ''' Returns the summary value formatted according to the Column from which the summary was computed.
    ''' </summary>
    Public ReadOnly Property SummaryText() As String
        Get
            ' Reading Value here may trigger a recalculation; SourceColumn must be set, since it
            ' is used without a null check.
            Dim summaryValue As Object = Me.Value

            ' A missing or DBNull result is shown as the column's null text, which is then
            ' formatted like any other value.
            If summaryValue Is Nothing OrElse TypeOf summaryValue Is DBNull Then
                summaryValue = Me.SummarySettings.SourceColumn.NullTextResolved
            End If

            Dim formatProvider As IFormatProvider = Me.SummarySettings.SourceColumn.FormatInfo
            Dim displayFormat As String = Me.SummarySettings.DisplayFormatResolved

            ' With no display format, IFormattable values use the column's format provider, e.g. a
            ' Decimal 1234.5 formats per that provider's culture; other values fall back to
            ' ToString.
            If displayFormat Is Nothing OrElse displayFormat.Length = 0 Then
                If TypeOf summaryValue Is IFormattable Then
                    Return DirectCast(summaryValue, IFormattable).ToString(Nothing, formatProvider)
                End If

                Return summaryValue.ToString()
            End If

            ' The display format is a composite format string with the value as argument 0, e.g.
            ' "Total = {0}" with 12 gives "Total = 12".
            Return String.Format(formatProvider, displayFormat, summaryValue)
        End Get
    End Property

#End Region

#Region "Key"

    ''' <summary>
    ''' Used to identify a SummarySetting in the SummaryValueCollection.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            If Me.SummarySettings Is Nothing Then
                Return ""
            End If

            Return Me.SummarySettings.Key
        End Get
    End Property

#End Region

#Region "OnSubObjectPropChanged"

    ''' <summary>
    ''' Only changes coming from the appearance currently attached are forwarded; HasAppearance is
    ''' tested first so the Appearance getter cannot create one here.
    ''' </summary>
    Protected Overrides Sub OnSubObjectPropChanged(propChange As PropChangeInfo)
        ' if this appearance is being notified by an appearance that is still
        ' associated with our object, notify our associated object
        If Me.HasAppearance AndAlso propChange.Source Is Me.Appearance Then
            MyBase.NotifyPropChange(PropertyIds.SummaryValue, propChange)
        End If
    End Sub

#End Region

#Region "InvalidateCachedValue"

    ''' <summary>
    ''' Moving the stored version one below the value it was last copied from guarantees a mismatch,
    ''' e.g. stored 4 becomes 3 while the settings still report 4, so the next read recalculates.
    ''' </summary>
    Friend Sub InvalidateCachedValue()
        Me.calculationVersion -= 1
    End Sub

#End Region

#Region "ParentCollection"

    Friend ReadOnly Property ParentCollection() As SummaryValuesCollection
        Get
            Return Me.parentValuesCollection
        End Get
    End Property

#End Region

#Region "RecalculateValue"

    ''' <summary>
    ''' With no rows collection the previous cachedValue is left untouched.
    ''' </summary>
    Friend Sub RecalculateValue()
        Dim rows As RowsCollection = Me.ParentRows
        If rows Is Nothing Then
            Return
        End If

        ' The cached value is still valid.
        If Me.SummarySettings.SummaryCalculationsVersion = Me.calculationVersion AndAlso rows.DataChangedVersion = Me.rowsDataChangedVersion Then
            Return
        End If

        ' Reentrant check
        If Me.calculatingValue Then
            Return
        End If
        Me.calculatingValue = True

        Try
            ' The versions are recorded before the calculation runs, so a read arriving during it
            ' already sees matching versions.
            Me.calculationVersion = Me.SummarySettings.SummaryCalculationsVersion
            Me.rowsDataChangedVersion = rows.DataChangedVersion

            Dim previousValue As Object = Me.cachedValue

            Me.cachedValue = Me.CalculateValue(rows, Me.SummarySettings)

            ' SummaryValueChanged is raised only when the layout's grid is an UltraGrid; for any
            ' other grid the value is still recalculated but no event fires.
            Dim grid As UltraGrid = If(rows.Band IsNot Nothing AndAlso rows.Band.Layout IsNot Nothing, TryCast(rows.Band.Layout.Grid, UltraGrid), Nothing)
            If grid IsNot Nothing Then
                ' Only notify the SummaryValueChanged event when the value has changed.
                Dim valueChanged As Boolean = True
                ' Same reference, or same runtime type and Equals, counts as unchanged: a boxed
                ' Decimal 10 replacing another boxed Decimal 10 raises nothing, but an Integer 10
                ' replacing a Decimal 10 does, and so does the first value replacing Nothing.
                If previousValue Is Me.cachedValue Then
                    valueChanged = False
                ElseIf previousValue IsNot Nothing AndAlso Me.cachedValue IsNot Nothing AndAlso _
                    previousValue.GetType() Is Me.cachedValue.GetType() AndAlso previousValue.Equals(Me.cachedValue) Then
                    valueChanged = False
                End If

                If valueChanged Then
                    grid.FireEvent(GridEventIds.SummaryValueChanged, New SummaryValueChangedEventArgs(Me))
                End If
            End If
        Finally
            Me.calculatingValue = False
        End Try
    End Sub

#End Region

#Region "CalculateValue"

    ''' <summary>
    ''' Returns Nothing for a custom summary without a calculator, for a summary type with no
    ''' calculator, or when the source column's band is neither the summary's band nor a descendant
    ''' of it.
    ''' </summary>
    Private Function CalculateValue(rows As RowsCollection, settings As SummarySettings) As Object
        If SummaryType.Custom = settings.SummaryType AndAlso settings.CustomSummaryCalculator Is Nothing Then
            Return Nothing
        End If

        Dim customSummaryCalculator As ICustomSummaryCalculator = Nothing

        ' Get the calculator
        Select Case settings.SummaryType
            ' Built-in types get a fresh calculator on every calculation, so no running totals
            ' carry over between recalculations; a custom calculator is reused across
            ' calculations.
            Case SummaryType.Average
                customSummaryCalculator = New AverageSummaryCalculator()
            Case SummaryType.Count
                customSummaryCalculator = New RowCountCalculator()
            Case SummaryType.Maximum
                customSummaryCalculator = New MaximumValueCalculator()
            Case SummaryType.Minimum
                customSummaryCalculator = New MinimumValueCalculator()
            Case SummaryType.Sum
                customSummaryCalculator = New DecimalSumCalculator()
            Case SummaryType.Custom
                customSummaryCalculator = settings.CustomSummaryCalculator
            Case Else
                ' No calculator for this summary type, so don't enumerate the rows.
                Return Nothing
        End Select

        ' Make sure the summary's source column's band is the summary's band or one of its descendants.
        If settings.SourceColumn.Band IsNot settings.ParentCollection.Band AndAlso _
            Not settings.SourceColumn.Band.IsDescendantOfBand(settings.ParentCollection.Band) Then
            Return Nothing
        End If

        ' Notify the calculator that we are about to enumerate the rows
        customSummaryCalculator.BeginCustomSummary(settings, rows)

        ' Loop thru all rows and aggregate each row
        rows.AllRowsMatch(settings.SourceColumn.Band, New SummaryAggregator(customSummaryCalculator, settings), True)

        ' Notify the calculator that we are finished and return the end value
        Return customSummaryCalculator.EndCustomSummary(settings, rows)
    End Function

#End Region

#Region "ResolveAppearance"

    ''' <summary>
    ''' Sources are merged in order of precedence: this value's own appearance, then the settings'
    ''' appearance, then the collection-level resolution, which is skipped once propFlags reaches
    ''' zero.
    ''' </summary>
    Public Sub ResolveAppearance(ByRef appData As AppearanceData, ByRef propFlags As AppearancePropFlags)
        If Me.HasAppearance Then
            DirectCast(Me.Appearance, AppearanceBase).MergeData(appData, propFlags)
        End If

        Dim settings As SummarySettings = Me.SummarySettings

        If settings.HasAppearance Then
            settings.Appearance.MergeData(appData, propFlags)
        End If

        If propFlags = 0 Then
            Return
        End If

        If Me.ParentCollection IsNot Nothing Then
            Me.ParentCollection.ResolveSummaryValueAppearance(appData, propFlags)
        End If
    End Sub

#End Region

#Region "BorderStyleResolved"

    ''' <summary>
    ''' Returns a valid border style.
    ''' </summary>
    Friend ReadOnly Property BorderStyleResolved() As UIElementBorderStyle
        Get
            ' The border style comes from the band of the rows this value is calculated over, not
            ' from the settings.
            Return Me.ParentRows.Band.BorderStyleSummaryValueResolved
        End Get
    End Property

#End Region

#Region "MeasureText"

    ''' <summary>
    ''' Returns Size.Empty when there is no grid or graphics, though SummaryText, and so a possible
    ''' recalculation, has already been evaluated by then.
    ''' </summary>
    Friend Function MeasureText(graphics As Graphics) As Size
        Dim summaryString As String = Me.SummaryText

        Dim grid As UltraGridBase = If(Me.ParentCollection.Band IsNot Nothing AndAlso Me.ParentCollection.Band.Layout.Grid IsNot Nothing, Me.ParentCollection.Band.Layout.Grid, Nothing)

        If grid Is Nothing Then
            Return Size.Empty
        End If

        If graphics Is Nothing Then
            Return Size.Empty
        End If

        ' Lines greater than 1 allow wrapping; 1 or less forces a single unwrapped line.
        Dim lineCount As Integer = Me.SummarySettings.Lines
        Dim format As StringFormat = New StringFormat()

        If lineCount > 1 Then
            ' If we want to wordwrap, don't set NoWrap style
            format.FormatFlags = format.FormatFlags And Not StringFormatFlags.NoWrap
        Else
            format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
        End If

        format.FormatFlags = format.FormatFlags Or StringFormatFlags.FitBlackBox Or StringFormatFlags.MeasureTrailingSpaces

        Dim appData As AppearanceData = New AppearanceData()
        ' Only the appearance properties selected by this flag set are resolved; the font is then
        ' built from the result with the grid's font as the base.
        Dim flags As AppearancePropFlags = CType(&H3E00008L, AppearancePropFlags)

        Me.ResolveAppearance(appData, flags)

        Dim defaultFont As Font = grid.Font
        Dim newFont As Font = appData.CreateFont(defaultFont)

        If newFont IsNot Nothing Then
            defaultFont = newFont
        End If

        Dim textSize As Size = graphics.MeasureString(summaryString, defaultFont, PointF.Empty, format).ToSize()

        ' Add one pixel so that word wrapped text doesn't get truncated when drawn.
        textSize.Width += 1

        ' Only the font created from the resolved appearance is disposed; the grid's own font is
        ' left alone.
        If newFont IsNot Nothing Then
            newFont.Dispose()
        End If

        newFont = Nothing

        If format IsNot Nothing Then
            format.Dispose()
        End If

        format = Nothing

        Return textSize
    End Function

#End Region

#Region "SummaryAggregator"

    ''' <summary>
    ''' Adapter that lets RowsCollection.AllRowsMatch feed each row to the calculator; it is used
    ''' for its side effect, not to select rows.
    ''' </summary>
    Private Class SummaryAggregator
        Implements RowsCollection.IRowMatcher

        Private settings As SummarySettings = Nothing
        Private calculator As ICustomSummaryCalculator = Nothing

        Friend Sub New(summaryCalculator As ICustomSummaryCalculator, summarySettings As SummarySettings)
            Me.settings = summarySettings
            Me.calculator = summaryCalculator
        End Sub

        ''' <summary>
        ''' Only rows whose exact runtime type is UltraGridRow are aggregated; instances of derived
        ''' row types are passed over.
        ''' </summary>
        Private Function AggregateRow(row As UltraGridRow) As Boolean Implements RowsCollection.IRowMatcher.IsRowContained
            If GetType(UltraGridRow) Is row.GetType() Then
                ' The row's own Hidden flag counts too, so a hidden row is excluded even when
                ' every ancestor is visible.
                Dim parentIsHidden As Boolean = row.Hidden

                Dim parentRow As UltraGridRow = row.ParentRow

                ' The walk climbs ancestors while their band is the summary's band or passes
                ' IsDescendantOfBand. A hidden row within that range excludes the row; ancestors above that
                ' range are not checked.
                While parentRow IsNot Nothing
                    If parentRow.Band IsNot Me.settings.Band AndAlso Not parentRow.Band.IsDescendantOfBand(Me.settings.Band) Then
                        Exit While
                    End If

                    If parentRow.Hidden Then
                        parentIsHidden = True
                        Exit While
                    End If

                    parentRow = parentRow.ParentRow
                End While

                If Not parentIsHidden Then
                    ' Calculate the summary
                    Me.calculator.AggregateCustomSummary(Me.settings, row)
                End If
            End If

            ' Returns True for every row, aggregated or not.
            Return True
        End Function
    End Class

#End Region

End Class

#End Region
