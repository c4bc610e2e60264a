Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization

''' <summary>
''' Summary value ui element.
''' </summary>
''' <remarks>
''' <para class="body">Displays summary value.</para>
''' </remarks>
Public Class SummaryValueUIElement
	Inherits UIElement

	Private _summaryValue As SummaryValue = Nothing

	Friend Sub New(ByVal parent As UIElement, ByVal summaryValue As SummaryValue)
		MyBase.New(parent)

		Me.SetSummaryValue(summaryValue)

	End Sub

	''' <summary>
	''' The constructor goes through here, so SummaryValue is never Nothing on an element.
	''' BorderStyle and PositionChildElements rely on that.
	''' </summary>
	Friend Sub SetSummaryValue(ByVal summaryValue As SummaryValue)
		If summaryValue Is Nothing Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_345"), StringResources.GetString("LE_ArgumentNullException_346"))
		End If

		Me._summaryValue = summaryValue
	End Sub

	Friend ReadOnly Property SummaryValue() As SummaryValue
		Get
			Return Me._summaryValue
		End Get
	End Property

	Private ReadOnly Property Rows() As RowsCollection
		Get
			Return CType(Me.GetContext(GetType(RowsCollection), True), RowsCollection)
		End Get
	End Property

	Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
		If Not Me.SummaryValue Is Nothing Then
			Me.SummaryValue.ResolveAppearance(appearance, requestedProps)
		End If
	End Sub

	Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
		Get
			Return Me.SummaryValue.BorderStyleResolved
		End Get
	End Property

	Protected Overrides Sub PositionChildElements()
		' Only a Lines setting above 1 turns on multiline text.
		Dim textIsMultiline As Boolean = Me.SummaryValue.SummarySettings.Lines > 1
		Const wrapText As Boolean = False

		' An existing text element is reused and the child list rebuilt, so the element always
		' ends with exactly this one child.
		Dim childTextUIElement As TextUIElement = CType(UIElement.ExtractExistingElement(Me.ChildElements, GetType(TextUIElement), True), TextUIElement)

		Me.ChildElements.Clear()

		If childTextUIElement Is Nothing Then
			childTextUIElement = New TextUIElement(Me, Me.SummaryValue.SummaryText)
		Else
			childTextUIElement.Text = Me.SummaryValue.SummaryText
		End If

		childTextUIElement.MultiLine = textIsMultiline
		childTextUIElement.WrapText = wrapText

		childTextUIElement.Rect = Me.RectInsideBorders

		Me.ChildElements.Add(childTextUIElement)

	End Sub

End Class

Public Class SummaryFooterCaptionUIElement
	Inherits UIElement

	Friend Sub New(ByVal parent As UIElement)
		MyBase.New(parent)
	End Sub

	Private ReadOnly Property Rows() As RowsCollection
		Get
			Return CType(Me.GetContext(GetType(RowsCollection), True), RowsCollection)
		End Get
	End Property

	Friend ReadOnly Property SummaryValues() As SummaryValuesCollection
		Get
			Return CType(Me.GetContext(GetType(SummaryValuesCollection), True), SummaryValuesCollection)
		End Get
	End Property

	Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
		If Not Me.SummaryValues Is Nothing Then
			Me.SummaryValues.ResolveSummaryFooterCaptionAppearance(appearance, requestedProps)
		End If
	End Sub

	Public Overrides ReadOnly Property BorderStyle() As Infragistics.Win.UIElementBorderStyle
		Get
			' Needs a RowsCollection in the element's context; the border comes from the band,
			' not from the summary values.
			Return Me.Rows.Band.BorderStyleSummaryFooterCaptionResolved
		End Get
	End Property

	Protected Overrides Sub PositionChildElements()
		Dim childTextUIElement As TextUIElement = CType(UIElement.ExtractExistingElement(Me.ChildElements, GetType(TextUIElement), True), TextUIElement)
		Me.ChildElements.Clear()

		' Without a SummaryValuesCollection in the context the caption is drawn with no text.
		Dim summaryText As String = If(Me.SummaryValues IsNot Nothing, Me.SummaryValues.GetResolvedCaption(), "")

		If childTextUIElement Is Nothing Then
			childTextUIElement = New TextUIElement(Me, summaryText)
		Else
			childTextUIElement.Text = summaryText
		End If

		childTextUIElement.Rect = Me.RectInsideBorders

		Me.ChildElements.Add(childTextUIElement)

	End Sub

End Class

''' <summary>
''' Defines how summary information appears in various parts of the control's UI.
''' </summary>
<Serializable()> _
Public Class SummarySettings
	Inherits KeyedSubObjectBase
	Implements ISerializable

#Region "Private Vars"
	Private _summaryType As SummaryType
	Private _parentCollection As SummarySettingsCollection = Nothing
	Private appearanceHolder As AppearanceHolder = Nothing
	Private _hidden As Boolean = False
	Private _displayInGroupBy As Boolean = True
	Private _sourceColumn As UltraGridColumn = Nothing
	Private _customSummaryCalculator As ICustomSummaryCalculator = Nothing
	Private _displayFormat As String = Nothing
	''' <summary>
	''' This default matches ResetSummaryPosition and ShouldSerializeSummaryPosition.
	''' </summary>
	Private _summaryPosition As SummaryPosition = UltraWinGrid.SummaryPosition.UseSummaryPositionColumn
	Private _summaryPositionColumn As UltraGridColumn = Nothing
	Private _lines As Integer = 1
	''' <summary>
	''' This counter only grows; SummaryCalculationsVersion adds it to the collection's counter.
	''' </summary>
	Private versionNumber As Int32 = 0
	Private serializedSourceColumnId As SerializedColumnID = Nothing
	Private serializedSummaryPositionColumnId As SerializedColumnID = Nothing
	Private serializedSourceColumnBandKey As String = Nothing
	''' <summary>
	''' Stays -1 when no band index was read.
	''' </summary>
	Private serializedSourceColumnBandIndex As Integer = -1
#End Region

#Region "Constructor"

	Friend Sub New(ByVal parentCollection As SummarySettingsCollection, ByVal summaryType As SummaryType, ByVal customSummaryCalculator As ICustomSummaryCalculator, ByVal sourceColumn As UltraGridColumn, ByVal summaryPosition As SummaryPosition, ByVal summaryPositionColumn As UltraGridColumn)
		Me.Initialize(parentCollection, summaryType, customSummaryCalculator, sourceColumn, summaryPosition, summaryPositionColumn)
	End Sub

	Friend Sub New(ByVal key As String, ByVal parentCollection As SummarySettingsCollection, ByVal summaryType As SummaryType, ByVal customSummaryCalculator As ICustomSummaryCalculator, ByVal sourceColumn As UltraGridColumn, ByVal summaryPosition As SummaryPosition, ByVal summaryPositionColumn As UltraGridColumn)
		MyBase.New(key)
		Me.Initialize(parentCollection, summaryType, customSummaryCalculator, sourceColumn, summaryPosition, summaryPositionColumn)
	End Sub

	''' <summary>
	''' Entries are read by name in any order; unknown names are ignored and missing ones leave
	''' the field defaults. Columns are kept only as serialized ids with the source band's key
	''' and index. No parent collection is set here, so Band reads Nothing on the result.
	''' </summary>
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

		Dim entry As SerializationEntry
		Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()
		While enumerator.MoveNext()
			entry = enumerator.Current
			Select Case entry.Name
				Case "Tag"
					Me.DeserializeTag(entry)
				Case "Key"
					Me.Key = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me.Key), String)
				Case "Hidden"
					Me._hidden = DirectCast(Utils.DeserializeProperty(entry, GetType(Boolean), Me._hidden), Boolean)
				Case "DisplayFormat"
					Me._displayFormat = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me._displayFormat), String)
				Case "Lines"
					Me._lines = DirectCast(Utils.DeserializeProperty(entry, GetType(Int32), Me._lines), Int32)
				Case "SummaryPosition"
					Me._summaryPosition = DirectCast(Utils.DeserializeProperty(entry, GetType(SummaryPosition), Me._summaryPosition), SummaryPosition)
				Case "AppearanceHolder"
					Me.appearanceHolder = DirectCast(Utils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)
				Case "SummaryType"
					Me._summaryType = DirectCast(Utils.DeserializeProperty(entry, GetType(SummaryType), Me._summaryType), SummaryType)
				Case "SourceColumn"
					Me.serializedSourceColumnId = DirectCast(Utils.DeserializeProperty(entry, GetType(SerializedColumnID), Nothing), SerializedColumnID)
				Case "SummaryPositionColumn"
					Me.serializedSummaryPositionColumnId = DirectCast(Utils.DeserializeProperty(entry, GetType(SerializedColumnID), Nothing), SerializedColumnID)
				Case "SourceColumnBandKey"
					Me.serializedSourceColumnBandKey = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me.serializedSourceColumnBandKey), String)
				Case "SourceColumnBandIndex"
					Me.serializedSourceColumnBandIndex = DirectCast(Utils.DeserializeProperty(entry, GetType(Int32), Me.serializedSourceColumnBandIndex), Int32)
				Case "DisplayInGroupBy"
					' DisplayInGroupBy is written only when False, so True is its fallback.
					Me._displayInGroupBy = DirectCast(Utils.DeserializeProperty(entry, GetType(Boolean), True), Boolean)
			End Select
		End While
	End Sub

	''' <summary>
	''' Every argument is validated before any field is assigned, so a throw leaves the object
	''' unchanged.
	''' </summary>
	Friend Sub Initialize(ByVal parentCollection As SummarySettingsCollection, ByVal summaryType As SummaryType, ByVal customSummaryCalculator As ICustomSummaryCalculator, ByVal sourceColumn As UltraGridColumn, ByVal summaryPosition As SummaryPosition, ByVal summaryPositionColumn As UltraGridColumn)
		If parentCollection Is Nothing Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_43"), StringResources.GetString("LE_ArgumentNullException_347"))
		End If

		' IsDefined rejects integers cast to the enum that name no member.
		If Not System.Enum.IsDefined(GetType(SummaryType), summaryType) Then
			Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_348"), CInt(summaryType), GetType(SummaryType))
		End If

		If Not System.Enum.IsDefined(GetType(SummaryPosition), summaryPosition) Then
			Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_349"), CInt(summaryPosition), GetType(SummaryPosition))
		End If

		' If summary type is Custom then the custom summary calculator can't be null.
		If UltraWinGrid.SummaryType.Custom = summaryType AndAlso customSummaryCalculator Is Nothing Then
			Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_350"), StringResources.GetString("LE_ArgumentException_351"))
		End If

		' A source column is required even for Custom summaries.
		If sourceColumn Is Nothing Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_352"), StringResources.GetString("LE_ArgumentNullException_103"))
		End If

		' The source column may come from the collection's band or any ancestor band, so a
		' child band can summarize a parent band's column. The check is skipped when the
		' collection has no band.
		If Not parentCollection.Band Is Nothing AndAlso _
			Not sourceColumn.Band Is parentCollection.Band AndAlso Not sourceColumn.Band.IsAncestorOf(parentCollection.Band) Then
			Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_352"), StringResources.GetString("LE_ArgumentNullException_353"))
		End If

		Me._parentCollection = parentCollection
		Me._summaryType = summaryType
		Me._customSummaryCalculator = customSummaryCalculator
		Me._sourceColumn = sourceColumn
		Me._summaryPosition = summaryPosition
		Me._summaryPositionColumn = summaryPositionColumn
	End Sub

	''' <summary>
	''' Only non-default values are written; SummaryType is the exception and is always saved.
	''' Column references go out as serialized column ids, never as column objects.
	''' </summary>
	Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"
		Me.SerializeTag(info)

		If Me.ShouldSerializeKey() Then
			Utils.SerializeProperty(info, "Key", Me.Key)
		End If

		If Me.ShouldSerializeHidden() Then
			Utils.SerializeProperty(info, "Hidden", Me.Hidden)
		End If

		If Me.ShouldSerializeDisplayFormat() Then
			Utils.SerializeProperty(info, "DisplayFormat", Me.DisplayFormat)
		End If

		If Me.ShouldSerializeLines() Then
			Utils.SerializeProperty(info, "Lines", Me.Lines)
		End If

		If Me.ShouldSerializeSummaryPosition() Then
			Utils.SerializeProperty(info, "SummaryPosition", Me.SummaryPosition)
		End If

		If Me.ShouldSerializeDisplayInGroupBy() Then
			Utils.SerializeProperty(info, "DisplayInGroupBy", Me._displayInGroupBy)
		End If

		If Me.ShouldSerializeAppearance() Then
			Utils.SerializeProperty(info, "AppearanceHolder", Me.appearanceHolder)
		End If

		Utils.SerializeProperty(info, "SummaryType", Me.SummaryType)

		' Writes back the source column id and band key kept from deserialization, so they
		' survive another save of the same instance.
		If Me.serializedSourceColumnId IsNot Nothing AndAlso Me.serializedSourceColumnBandKey IsNot Nothing Then
			Utils.SerializeProperty(info, "SourceColumn", Me.serializedSourceColumnId)
			Utils.SerializeProperty(info, "SourceColumnBandKey", Me.serializedSourceColumnBandKey)

			' The live source column is saved by id only when its band has a non-null key; without
			' a key no SourceColumn entry comes from the live column.
		ElseIf Not Me.SourceColumn Is Nothing AndAlso Not Me.SourceColumn.Band Is Nothing _
			AndAlso Not Me.SourceColumn.Band.Key Is Nothing Then

			Dim id As SerializedColumnID = Me.SourceColumn.Band.SerializedColumnId(Me.SourceColumn)

			If Not id Is Nothing Then

				Utils.SerializeProperty(info, "SourceColumn", id)

				' The bands are not serialized in their entirety,
				' so serialize just the properties needed
				' to look them up upon deserialization.
				'
				Utils.SerializeProperty(info, "SourceColumnBandKey", Me.SourceColumn.Band.Key)
				Utils.SerializeProperty(info, "SourceColumnBandIndex", Me.SourceColumn.Band.Index)
			End If
		End If

		' A position column id kept from deserialization takes precedence. Otherwise the
		' current position column is saved only when it lives in this settings' own band.
		If Not Me.serializedSummaryPositionColumnId Is Nothing Then
			Utils.SerializeProperty(info, "SummaryPositionColumn", Me.serializedSummaryPositionColumnId)
		Else

			If (Me.ShouldSerializeSummaryPositionColumn() AndAlso _
				Me.SummaryPositionColumn.Band Is Me.Band AndAlso Not Me.Band Is Nothing) Then

				Dim columnID As SerializedColumnID

				columnID = Me.Band.SerializedColumnId(Me.SummaryPositionColumn)

				If Not columnID Is Nothing Then
					Utils.SerializeProperty(info, "SummaryPositionColumn", columnID)
				End If

			End If

		End If

	End Sub

#End Region

#Region "SummaryType"
	''' <summary>
	''' Returns or sets the type of calculation to be performed on the summarized column.
	''' </summary>
	''' <remarks><para class="body">Use the <b>SummaryType</b> property to specify the type of calculation to be performed on the summarized column.</para></remarks>
	''' <seealso cref="CustomSummaryCalculator"/>
	Public Property SummaryType() As SummaryType
		Get
			Return Me._summaryType
		End Get

		Set(ByVal value As SummaryType)
			' Assigning the current value is a no-op, so no version bump or notification
			' happens.
			If Me._summaryType <> value Then
				If Not System.Enum.IsDefined(GetType(SummaryType), value) Then
					Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_348"), CInt(value), GetType(SummaryType))
				End If

				Me._summaryType = value

				Me.IncrementCalculationsVersion()

				Me.NotifyPropChange(PropertyIds.SummaryType, Nothing)
			End If
		End Set
	End Property
#End Region

#Region "CustomSummaryCalculator"
	''' <summary>
	''' Returns or sets the calculator used when the summary type is Custom.
	''' </summary>
	Public Property CustomSummaryCalculator() As ICustomSummaryCalculator
		Get
			Return Me._customSummaryCalculator
		End Get
		Set(ByVal value As ICustomSummaryCalculator)
			If Me._customSummaryCalculator IsNot value Then
				Me._customSummaryCalculator = value

				' The calculator only affects results for Custom summaries, so the
				' calculations version is bumped only then. A notification is raised either
				' way.
				If UltraWinGrid.SummaryType.Custom = Me.SummaryType Then
					Me.IncrementCalculationsVersion()
				End If

				Me.NotifyPropChange(PropertyIds.CustomSummaryCalculator, Nothing)
			End If
		End Set
	End Property
#End Region

#Region "SourceColumn"
	''' <summary>
	''' Returns or sets the column whose values are summarized.
	''' </summary>
	Public Property SourceColumn() As UltraGridColumn
		Get
			Return Me._sourceColumn
		End Get
		Set(ByVal value As UltraGridColumn)
			' Nothing is accepted and leaves the summary invalid. A non-null column must come
			' from this band or an ancestor, as in Initialize.
			If Me._sourceColumn IsNot value Then
				If value IsNot Nothing AndAlso Me.Band IsNot Nothing AndAlso _
					value.Band IsNot Me.Band AndAlso Not value.Band.IsAncestorOf(Me.Band) Then
					Throw New ArgumentNullException(StringResources.GetString("LE_ArgumentNullException_352"), StringResources.GetString("LE_ArgumentNullException_353"))
				End If

				Me._sourceColumn = value

				Me.IncrementCalculationsVersion()

				Me.NotifyPropChange(PropertyIds.SourceColumn, Nothing)
			End If
		End Set
	End Property
#End Region

#Region "DisplayFormat"

	''' <summary>
	''' Returns or sets a format string that can enclose fixed text and can also specify how the value of summary should be rendered as a string.
	''' </summary>
	''' <remarks>
	''' <p class="body">
	''' If you don't specify a DisplayFormat, the default is the name of the summary type followed by " = {0}", where {0} is replaced by the summary value.
	''' </p>
	''' </remarks>
	''' <seealso cref="DisplayFormatResolved"/>
	Public Property DisplayFormat() As String
		Get
			Return Me._displayFormat
		End Get
		Set(ByVal Value As String)
			' Unlike SummaryType and SourceColumn, a format change raises a notification
			' without bumping the calculations version.
			If Not String.Equals(Me._displayFormat, Value) Then
				Dim changed As Boolean = True

				If Not Me._displayFormat Is Nothing AndAlso Not Value Is Nothing Then
					changed = Not Me._displayFormat.Equals(Value)
				End If

				Me._displayFormat = Value

				' update all the summary values
				If changed Then
					Me.NotifyPropChange(PropertyIds.DisplayFormat, Nothing)
				End If
			End If
		End Set
	End Property

#End Region

#Region "Lines"

	''' <summary>
	''' Returns or sets the number of lines a label can accomodate.
	''' </summary>
	''' <remarks>
	''' <p class="body">Use the <b>Lines</b> property to specify a number of lines a label needs to accomodate. This property works in conjunction with <see cref="DisplayFormat"/> property.</p>
	''' </remarks>
	Public Property Lines() As Integer
		Get
			Return Me._lines
		End Get
		Set(ByVal Value As Integer)
			' The accepted range is 1 through 9; zero, negatives and 10 or more throw.
			If Value < 1 OrElse Value >= 10 Then
				Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_354"), Value, StringResources.GetString("LE_ArgumentOutOfRangeException_355"))
			End If

			If Me._lines <> Value Then
				Me._lines = Value

				Me.NotifyPropChange(PropertyIds.Lines)
			End If
		End Set
	End Property

#End Region

#Region "DisplayInGroupBy"

	''' <summary>
	''' Returns or sets whether summaries based on these settings are displayed in group by rows.
	''' </summary>
	Public Property DisplayInGroupBy() As Boolean
		Get
			Return Me._displayInGroupBy
		End Get
		Set(ByVal value As Boolean)
			If Me._displayInGroupBy <> value Then
				Me._displayInGroupBy = value

				Me.NotifyPropChange(PropertyIds.DisplayInGroupBy, Nothing)
			End If
		End Set
	End Property

#End Region

#Region "SummaryPosition"

	''' <summary>
	''' Returns or sets a value which determines the position of summary on a band.
	''' </summary>
	Public Property SummaryPosition() As SummaryPosition
		Get
			Return Me._summaryPosition
		End Get
		Set(ByVal Value As SummaryPosition)
			If Me._summaryPosition <> Value Then
				If Not System.Enum.IsDefined(GetType(SummaryPosition), Value) Then
					Throw New InvalidEnumArgumentException(StringResources.GetString("LE_ArgumentException_349"), CInt(Value), GetType(SummaryPosition))
				End If

				Me._summaryPosition = Value

				Me.NotifyPropChange(PropertyIds.SummaryPosition, Nothing)
			End If
		End Set
	End Property

#End Region

#Region "SummaryPositionColumn"
	''' <summary>
	''' Returns or sets the column in which summaries based on these settings are displayed.
	''' </summary>
	''' <remarks>
	''' <p class="body">
	''' By default the SummaryPositionColumn is a null reference in which case the <see cref="SourceColumn"/> is 
	''' used for summary positioning purposes when it belongs to the same band.
	''' </p>
	''' </remarks>
	''' <seealso cref="SummaryPosition"/>
	''' <seealso cref="SourceColumn"/>
	Public Property SummaryPositionColumn() As UltraGridColumn
		Get
			Return Me._summaryPositionColumn
		End Get
		Set(ByVal Value As UltraGridColumn)
			If Me._summaryPositionColumn IsNot Value Then
				' A non-null column must be in this settings' band. Nothing restores the
				' fallback to the source column.
				If Nothing IsNot Value AndAlso Not Me.Band.Columns.Contains(Value) Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_356"), StringResources.GetString("LE_ArgumentException_357"))
				End If

				Me._summaryPositionColumn = Value

				Me.NotifyPropChange(PropertyIds.SummaryPositionColumn, Nothing)
			End If
		End Set
	End Property

#End Region

#Region "Hidden"

	''' <summary>
	''' Returns or sets whether summaries based on these settings are hidden.
	''' </summary>
	''' <remarks>
	''' <p class="body">
	''' Returns true when the <see cref="SummaryPosition"/> is UseSummaryPositionColumn and the 
	''' <see cref="SummaryPositionColumnResolved"/> is missing or hidden.
	''' </p>
	''' </remarks>
	Public Property Hidden() As Boolean
		Get
			' In UseSummaryPositionColumn mode a missing or hidden position column forces
			' Hidden to True whatever the stored flag says. The setter only changes the stored
			' flag.
			If UltraWinGrid.SummaryPosition.UseSummaryPositionColumn = Me.SummaryPosition Then
				If Me.SummaryPositionColumnResolved Is Nothing OrElse Me.SummaryPositionColumnResolved.Hidden Then
					Return True
				End If
			End If

			Return Me._hidden
		End Get
		Set(ByVal value As Boolean)
			If value <> Me._hidden Then
				Me._hidden = value

				Me.NotifyPropChange(PropertyIds.Hidden, Nothing)
			End If
		End Set
	End Property

#End Region

#Region "Appearance Related"

	''' <summary>
	''' Returns or sets an object that defines display properties for the summary value.
	''' </summary>
	<LocalizedCategory("LC_Appearance")> _
	Public Property Appearance() As AppearanceBase
		Get
			' The holder is created on first read and its change events hooked, so later
			' appearance edits reach OnSubObjectPropChanged.
			If (Me.appearanceHolder Is Nothing) Then
				Me.appearanceHolder = New AppearanceHolder()
				AddHandler Me.appearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If

			' Set the collection if it has changed since the last time
			If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then
				Me.appearanceHolder.Collection = Me.Band.Layout.Appearances
			End If

			Return Me.appearanceHolder.Appearance
		End Get

		Set(ByVal Value As AppearanceBase)
			' Proceeds when there is no holder, the holder has no appearance yet, or a
			' different object is assigned. Assigning the current appearance again does
			' nothing.
			If (Me.appearanceHolder Is Nothing OrElse _
				Not Me.appearanceHolder.HasAppearance OrElse _
				Value IsNot Me.appearanceHolder.Appearance) Then

				' create a new AppearanceHolder if necessary
				If (Me.appearanceHolder Is Nothing) Then
					Me.appearanceHolder = New AppearanceHolder()
					AddHandler Me.appearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
				End If

				' Set the collection if it has changed since the last time
				If Not Me.Band Is Nothing AndAlso Not Me.Band.Layout Is Nothing Then
					Me.appearanceHolder.Collection = Me.Band.Layout.Appearances
				End If

				Me.appearanceHolder.Appearance = Value

				Me.NotifyPropChange(PropertyIds.Appearance)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns true if an <see cref="Appearance"/> object has been created. Otherwise false. 
	''' </summary>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property HasAppearance() As Boolean
		Get
			Return (Me.appearanceHolder IsNot Nothing AndAlso Me.appearanceHolder.HasAppearance)
		End Get
	End Property

#End Region

#Region "Reset Methods"

	''' <summary>
	''' Resets the DisplayInGroupBy to its default value which is true.
	''' </summary>
	Public Sub ResetDisplayInGroupBy()
		Me.DisplayInGroupBy = True
	End Sub

	''' <summary>
	''' Resets Hidden to its default value which is false.
	''' </summary>
	Public Sub ResetHidden()
		' This only clears the stored flag; Hidden can still read True while the resolved
		' position column is missing or hidden.
		Me.Hidden = False
	End Sub

	''' <summary>
	''' Resets the Appearance to its default value.
	''' </summary>
	Public Sub ResetAppearance()
		If Me.HasAppearance Then
			Me.appearanceHolder.Reset()
			Me.NotifyPropChange(PropertyIds.Appearance)
		End If
	End Sub

	''' <summary>
	''' Resets SummaryPositionColumn to its default value which is a null reference.
	''' </summary>
	''' <seealso cref="SummaryPositionColumn"/>
	Public Sub ResetSummaryPositionColumn()
		Me.SummaryPositionColumn = Nothing
	End Sub

	''' <summary>
	''' Resets SummaryPosition to its default value which is UseSummaryPositionColumn.
	''' </summary>
	Public Sub ResetSummaryPosition()
		Me.SummaryPosition = UltraWinGrid.SummaryPosition.UseSummaryPositionColumn
	End Sub

	''' <summary>
	''' Resets DisplayFormat to its default value which is a null reference.
	''' </summary>
	'''<remarks><para class="body">The resolved format string can be obtained from <see cref="DisplayFormatResolved"/>.</para></remarks>
	Public Sub ResetDisplayFormat()
		Me.DisplayFormat = Nothing
	End Sub

	''' <summary>
	''' Resets Lines to its default value which is 1.
	''' </summary>
	Public Sub ResetLines()
		Me.Lines = 1
	End Sub

	''' <summary>
	''' Refreshes this summary settings and all summaries based on this settings.
	''' </summary>
	Public Sub Refresh()
		' The version is bumped before the update so the update sees the new version. Band
		' must be set; a band without a layout skips the update.
		Me.IncrementCalculationsVersion()

		' Update all the summary values
		If Not Me.Band.Layout Is Nothing Then
			Me.Band.Layout.InternalUpdateSummaries()
		End If
	End Sub

#End Region

#Region "SerializationMethods"

	Protected Friend Function ShouldSerializeDisplayFormat() As Boolean
		Return Not (Nothing Is Me._displayFormat)
	End Function

	''' <summary>
	''' Lines defaults to 1, so only other values are saved.
	''' </summary>
	Protected Friend Function ShouldSerializeLines() As Boolean
		Return Not (1 = Me._lines)
	End Function

	Public Function ShouldSerializeHidden() As Boolean
		Return Me._hidden
	End Function

	Public Function ShouldSerializeAppearance() As Boolean
		Return Me.HasAppearance AndAlso Me.Appearance.ShouldSerialize()
	End Function

	Public Function ShouldSerializeSummaryPositionColumn() As Boolean
		Return Not (Nothing Is Me.SummaryPositionColumn)
	End Function

	''' <summary>
	''' Determines whether the SummaryPosition should be serialized.
	''' </summary>
	''' <returns>Returns True if the SummaryPosition value should be persisted.</returns>
	Public Function ShouldSerializeSummaryPosition() As Boolean
		' UseSummaryPositionColumn is the default, so only other positions are saved.
		Return Not (UltraWinGrid.SummaryPosition.UseSummaryPositionColumn = Me.SummaryPosition)
	End Function

	''' <summary>
	''' Determines whether the DisplayInGroupBy should be serialized.
	''' </summary>
	''' <returns>Returns True if the DisplayInGroupBy value should be persisted.</returns>
	Protected Function ShouldSerializeDisplayInGroupBy() As Boolean
		' Saved only when False, because True is the default.
		Return Not Me._displayInGroupBy
	End Function

	Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)
		' Only changes coming from this object's appearance are forwarded, wrapped as a
		' SummarySettings change.
		If Me.HasAppearance AndAlso propChange.Source Is Me.Appearance Then
			Me.NotifyPropChange(PropertyIds.SummarySettings, propChange)
		End If
	End Sub

#End Region

#Region "SummaryPositionColumnResolved"
	''' <summary>
	''' Returns the column which displays the summary value in fixed mode.
	''' </summary>
	''' <returns>Summary position column or null if none.</returns>
	Friend ReadOnly Property SummaryPositionColumnResolved() As UltraGridColumn
		Get
			' An explicit position column counts only while the band still contains it.
			' Otherwise the source column is used, but only when it belongs to this band, so a
			' source column from an ancestor band resolves to Nothing. Band must be non-null
			' here.
			If Not Me.SummaryPositionColumn Is Nothing AndAlso Me.Band.Columns.Contains(Me.SummaryPositionColumn) Then
				Return Me.SummaryPositionColumn
			End If

			If Me.SourceColumn IsNot Nothing AndAlso Me.Band Is Me.SourceColumn.Band Then
				Return Me.SourceColumn
			End If

			Return Nothing
		End Get
	End Property
#End Region

#Region "Band"
	''' <summary>
	''' Band that these settings belong to.
	''' </summary>
	Friend ReadOnly Property Band() As UltraGridBand
		Get
			If Me.ParentCollection Is Nothing Then
				Return Nothing
			End If

			Return Me.ParentCollection.Band
		End Get
	End Property
#End Region

#Region "Other Properties and Methods"

	Friend ReadOnly Property SummaryCalculationsVersion() As Int32
		Get
			' The effective version is the collection's counter plus this object's own, so
			' bumping either changes the result. For example, collection 4 and own 2 give 6,
			' and one IncrementCalculationsVersion makes it 7. With no parent collection only
			' the own counter counts.
			Return If(Me.ParentCollection IsNot Nothing, Me.ParentCollection.SummaryCalculationsVersion, 0) + Me.versionNumber
		End Get
	End Property

	''' <summary>
	''' Only Minimum skips null values; every other type keeps them.
	''' </summary>
	Friend ReadOnly Property IgnoreNulls() As Boolean
		Get
			Select Case Me.SummaryType
				Case UltraWinGrid.SummaryType.Minimum
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Valid requires three things: a resolved position column with a non-negative Index in
	''' position-column mode, a source column with a non-negative Index, and a calculator when
	''' the type is Custom.
	''' </summary>
	Friend ReadOnly Property IsValid() As Boolean
		Get
			If UltraWinGrid.SummaryPosition.UseSummaryPositionColumn = Me.SummaryPosition Then
				If Me.SummaryPositionColumnResolved Is Nothing OrElse Me.SummaryPositionColumnResolved.Index < 0 Then
					Return False
				End If
			End If

			If Me.SourceColumn Is Nothing OrElse Me.SourceColumn.Index < 0 Then
				Return False
			End If

			If UltraWinGrid.SummaryType.Custom = Me.SummaryType AndAlso Me.CustomSummaryCalculator Is Nothing Then
				Return False
			End If

			Return True
		End Get
	End Property

	''' <summary>
	''' Fixed and free-form are exclusive, and an invalid summary is neither.
	''' </summary>
	Friend ReadOnly Property IsFixedSummary() As Boolean
		Get
			Return UltraWinGrid.SummaryPosition.UseSummaryPositionColumn = Me.SummaryPosition AndAlso Me.IsValid
		End Get
	End Property

	Friend ReadOnly Property IsFreeFormSummary() As Boolean
		Get
			Return UltraWinGrid.SummaryPosition.UseSummaryPositionColumn <> Me.SummaryPosition AndAlso Me.IsValid
		End Get
	End Property

	Private Function GetDefaultSummaryTypeNaming(ByVal summaryType As SummaryType) As String
		Select Case Me.SummaryType
			Case UltraWinGrid.SummaryType.Average
				Return StringResources.GetString("SummaryTypeAverage")
			Case UltraWinGrid.SummaryType.Count
				Return StringResources.GetString("SummaryTypeCount")
			Case UltraWinGrid.SummaryType.Custom
				Return StringResources.GetString("SummaryTypeCustom")
			Case UltraWinGrid.SummaryType.Maximum
				Return StringResources.GetString("SummaryTypeMaximum")
			Case UltraWinGrid.SummaryType.Minimum
				Return StringResources.GetString("SummaryTypeMinimum")
			Case UltraWinGrid.SummaryType.Sum
				Return StringResources.GetString("SummaryTypeSum")
			Case Else
				Return ""
		End Select
	End Function

	''' <summary>
	''' Returns the resolved format string for the summary value.
	''' </summary>
	''' <seealso cref="DisplayFormat"/>
	Friend ReadOnly Property DisplayFormatResolved() As String
		Get
			Dim displayFormat As String = Me.DisplayFormat

			' Any non-null format, even an empty one, is used as is.
			If displayFormat IsNot Nothing Then
				Return displayFormat
			End If

			' With no explicit format the default is the localized type name, or the literal
			' "Summary" for Custom, followed by " = {0}". For example, a Custom summary
			' resolves to "Summary = {0}".
			displayFormat = If(UltraWinGrid.SummaryType.Custom <> Me.SummaryType, Me.GetDefaultSummaryTypeNaming(Me.SummaryType), "Summary") & " = {0}"

			Return displayFormat
		End Get
	End Property

	Friend ReadOnly Property InternalSerializedSourceColumnID() As SerializedColumnID
		Get
			Return Me.serializedSourceColumnId
		End Get
	End Property

	Friend ReadOnly Property InternalSerializedSummaryPositionColumnId() As SerializedColumnID
		Get
			Return Me.serializedSummaryPositionColumnId
		End Get
	End Property

	Friend ReadOnly Property InternalSerializedSourceColumnBandKey() As String
		Get
			Return Me.serializedSourceColumnBandKey
		End Get
	End Property

	Friend ReadOnly Property InternalSerializedSourceColumnBandIndex() As Integer
		Get
			Return Me.serializedSourceColumnBandIndex
		End Get
	End Property

	Friend Sub IncrementCalculationsVersion()
		Me.versionNumber += 1
	End Sub

	Friend ReadOnly Property ParentCollection() As SummarySettingsCollection
		Get
			Return Me._parentCollection
		End Get
	End Property

	''' <summary>
	''' Copies display and calculation-type settings only. Key, source column, position column
	''' and custom calculator stay as they are on this object. Tag is copied only when the
	''' source would serialize it.
	''' </summary>
	Friend Sub CopyFrom(ByVal src As SummarySettings)
		If src.ShouldSerializeTag() Then
			Me.tagValue = src.tagValue
		End If

		Me._hidden = src._hidden
		Me._displayFormat = src._displayFormat
		Me._lines = src._lines
		Me._summaryType = src._summaryType
		Me._summaryPosition = src._summaryPosition
		Me._displayInGroupBy = src._displayInGroupBy

		If Not src.appearanceHolder Is Nothing AndAlso src.appearanceHolder.HasAppearance Then
			' access the holder first to ensure that it's created
			Dim ah As AppearanceBase = Me.Appearance
			' then copy from the src
			Me.appearanceHolder.InitializeFrom(src.appearanceHolder)
		Else
			' An existing appearance is cleared so the copy matches a source that has none.
			If Not Me.appearanceHolder Is Nothing AndAlso Me.appearanceHolder.HasAppearance Then
				Me.appearanceHolder.Reset()
			End If
		End If
	End Sub

#End Region

End Class
