Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization
Imports Infragistics.Win

#Region "SpecialBoxBase Base Class"
''' <summary>
''' Abstract base class for special boxes on the grid.
''' </summary>
<Serializable(), _
TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public MustInherit Class SpecialBoxBase
	Inherits SubObjectBase

	''' <summary>
	''' Initializes a new instance of the <see cref="SpecialBoxBase"/> class.
	''' </summary>
	''' <param name="layout"><see cref="UltraGridLayout"/> class</param>
	Protected Sub New(ByVal layout As UltraGridLayout)
		' The layout is stored before Reset runs. Reset is overridable, so a derived class's
		' Reset executes here, before that class's own field initializers.
		Me.layoutValue = layout
		Me.Reset()
	End Sub

#Region "Serialization Code"


	''' <summary>
	''' Used for serializing the SpecialBoxBase object.
	''' </summary>
	''' <param name="info"></param>
	''' <param name="context"></param>
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Reset comes first because SerializeSettings writes only non-default values, so any
		' property missing from info must keep its default. The layout is never restored from
		' info; SetLayout has to be called afterwards to bind the appearance collections.
		Me.Reset()

		Dim entry As SerializationEntry

		' loop through the values in the SerializtionInfo object and
		' copy the serialized values into this object
		'
		For Each entry In info
			' Unknown entry names are ignored. This lets a derived constructor read its own
			' entries from the same info.
			Select Case entry.Name
				Case "Tag"

					Me.DeserializeTag(entry)
					Exit Select

				Case "AppearanceHolder"


					' The holder is stored straight into the field, bypassing the Appearance
					' setter, so no property change notification is raised.
					Me.appearanceHolderValue = CType(Utils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)
					Exit Select

				Case "BorderStyle"


					' Goes through the property setter, so an undefined enum value in the
					' stream throws ArgumentException. The fallback is the current value,
					' which Reset has already set.
					Me.BorderStyle = CType(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.borderStyleValue), UIElementBorderStyle)
					Exit Select

				Case "ButtonConnectorStyle"


					Me.ButtonConnectorStyle = CType(Utils.DeserializeProperty(entry, GetType(UIElementBorderStyle), Me.buttonConnectorStyleValue), UIElementBorderStyle)
					Exit Select

				Case "ButtonConnectorColor"


					' The fallback is the reset value, DarkBlue.
					Me.ButtonConnectorColor = CType(Utils.DeserializeProperty(entry, GetType(Color), Me.borderColor), Color)
					Exit Select

				Case "Hidden"


					Me.Hidden = CType(Utils.DeserializeProperty(entry, GetType(Boolean), Me.hiddenValue), Boolean)
					Exit Select

				Case "Prompt"


					Me.Prompt = CType(Utils.DeserializeProperty(entry, GetType(String), Me.promptValue), String)
					Exit Select
			End Select
		Next
	End Sub

	''' <summary>
	''' Writes the settings of the special box into the serialization info.
	''' </summary>
	Friend Sub SerializeSettings(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		' Only values that differ from their defaults are written. The deserialization
		' constructor relies on Reset for everything else.
		If Me.ShouldSerializeBorderStyle() Then
			Utils.SerializeProperty(info, "BorderStyle", Me.BorderStyle)
		End If

		If Me.ShouldSerializeAppearance() Then
			Utils.SerializeProperty(info, "AppearanceHolder", Me.appearanceHolderValue)
		End If

		If Me.ShouldSerializeButtonConnectorStyle() Then
			Utils.SerializeProperty(info, "ButtonConnectorStyle", Me.ButtonConnectorStyle)
		End If

		If Me.ShouldSerializeButtonConnectorColor() Then
			Utils.SerializeProperty(info, "ButtonConnectorColor", Me.ButtonConnectorColor)
		End If

		If Me.ShouldSerializeHidden() Then
			Utils.SerializeProperty(info, "Hidden", Me.hiddenValue)
		End If

		If Me.ShouldSerializePrompt() Then
			Utils.SerializeProperty(info, "Prompt", Me.Prompt)
		End If

		Me.SerializeTag(info)
	End Sub

	''' <summary>
	''' Returns an empty string.
	''' </summary>
	''' <returns></returns>
	Public Overrides Function ToString() As String
		' Since design time serialization serializes special boxes, we want to ensure that
		' the String.Empty is returned.
		'
		Return String.Empty
	End Function

	''' <summary>
	''' Copies nothing unless the General category is requested. Values go through the setters,
	''' so each change raises its own notification.
	''' </summary>
	Friend Overridable Sub CopySettings(ByVal other As SpecialBoxBase, _
		ByVal categories As PropertyCategories)

		If 0 = (categories And PropertyCategories.General) Then
			Return
		End If

		Me.Hidden = other.hiddenValue
		Me.BorderStyle = other.borderStyleValue
		Me.ButtonConnectorStyle = other.buttonConnectorStyleValue
		Me.ButtonConnectorColor = other.borderColor

		' The appearance is cloned so the two boxes never share one holder. If other has no
		' holder, this box keeps its current appearance.
		If Not other.appearanceHolderValue Is Nothing Then
			If Not Me.appearanceHolderValue Is Nothing Then
				RemoveHandler Me.appearanceHolderValue.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If
			Me.appearanceHolderValue = other.appearanceHolderValue.Clone()
			AddHandler Me.appearanceHolderValue.SubObjectPropChanged, Me.SubObjectPropChangeHandler
		End If

		' Reads other's raw field. A Nothing value leaves an unset prompt unchanged, but turns
		' a set prompt into a single space, per the Prompt setter.
		Me.Prompt = other.promptValue

		' Tag is copied only when other's Tag would be serialized.
		If other.ShouldSerializeTag() Then
			Me.tagValue = other.Tag
		End If
	End Sub


#End Region ' Serialization Code

	''' <summary>
	''' Whether the object should be serialized. This is the central method
	''' called by the Ultra Designers AND the codedom when generating the designer
	''' code.
	''' </summary>
	Public Overridable Function ShouldSerialize() As Boolean
		' Returns True as soon as any single property differs from its default.
		Return Me.ShouldSerializeBorderStyle() OrElse Me.ShouldSerializeButtonConnectorColor() OrElse _
			Me.ShouldSerializeButtonConnectorStyle() OrElse Me.ShouldSerializeHidden() OrElse _
			Me.ShouldSerializePrompt() OrElse _
			Me.ShouldSerializeTag() OrElse Me.ShouldSerializeAppearance()
	End Function

	''' <summary>
	''' Resets all the properties of the object to their default values.
	''' </summary>
	Public Overridable Sub Reset()
		Me.ResetBorderStyle()
		Me.ResetButtonConnectorColor()
		Me.ResetButtonConnectorStyle()
		Me.ResetHidden()
		Me.ResetPrompt()
		Me.ResetAppearance()
	End Sub

	''' <summary>
	''' Returns True only when the change came from this box's own root appearance, after
	''' re-raising it as an Appearance change. False leaves the caller to route the notification
	''' itself.
	''' </summary>
	Friend Function HandleAppearancePropChange(ByVal context As PropChangeInfo) As Boolean

		' if the context isn't about the root appearance suppress the ppc
		'
		If Me.HasAppearance AndAlso _
			Me.appearanceHolderValue.RootAppearance Is context.Source Then

			Me.NotifyPropChange(PropertyIds.Appearance, context)

		Else
			Return False
		End If

		Return True
	End Function


#Region "Dispose Code"

	''' <summary>
	''' Overrides Dispose to release resources.
	''' </summary>
	Protected Overrides Sub OnDispose()

		' The handler is removed before Reset, so anything Reset raises is not routed back
		' into a box that is being disposed.
		If Not Me.appearanceHolderValue Is Nothing Then
			RemoveHandler Me.appearanceHolderValue.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			Me.appearanceHolderValue.Reset()
			Me.appearanceHolderValue = Nothing
		End If

		MyBase.OnDispose()
	End Sub

#End Region ' Dispose Code

#Region "ResolveAppearance"

	''' <summary>
	''' For advanced users, resolves the appearance for this special box
	''' </summary>
	''' <param name="appData">Ref param that gets the resolved appearance</param>
	''' <remarks>
	''' The most advanced scenario for this method is in painting a grid row or cell. An particular
	''' element of the grid is painted using the resolved appearance data from the resolution order
	''' of layout, row, column and cell. The resolved appearance of an element consists of a basic
	''' set of properties with which the element is to be painted. 
	''' <p class="body">Multiple properties are involved in defining the resolved appearance because
	''' a grid element is painted using many different properties such as background color, font and
	''' text halignment. Because more than one property is being resolved, the resolution order cannot be
	''' resolved on a property by property basis. Therefore, the entire set of properties is resolved
	''' as a whole for the element.</p>
	''' </remarks>
	Public Overloads Sub ResolveAppearance(ByRef appData As AppearanceData)
		' Requests the full flag set. ResolveButtonAppearance's one-argument overload passes
		' the same mask.
		Me.ResolveAppearance(appData, CType(77309411327L, AppearancePropFlags))
	End Sub

	''' <summary>
	''' For advanced users, resolves the appearance for this special box
	''' </summary>
	''' <param name="appData">Ref param that gets the resolved appearance</param>
	''' <param name="requestedProps">Flags indicating what the object should resolve for</param>
	''' <remarks>
	''' <p class="body">Because a number of objects can resolve which object in the resolution
	''' order will supply the appearance, ResolveAppearance intelligently determines what object in the
	''' resolution order must supply a given property for the base object to function. Since the ultimate
	''' consumer of an object is often unknown, it is necessary for an appearance based object to accept 
	''' flags which will alter the resolution order.</p>
	''' </remarks>
	Public Overloads Sub ResolveAppearance(ByRef appData As AppearanceData, _
		ByVal requestedProps As AppearancePropFlags)

		Dim context As New AppearanceMergeRequest(GetType(UltraGridLayout), requestedProps)
		' Reading Appearance creates and subscribes an AppearanceHolder if none exists, so
		' resolving has that side effect. Merged values win; the defaults below fill only what
		' is still unset.
		Me.Appearance.MergeData(appData, context.RequestedProps)

		' set bg color to ControlDark if unresolved
		'
		If ((requestedProps And AppearancePropFlags.BackColor) <> 0) AndAlso _
			Not appData.HasPropertyBeenSet(AppearancePropFlags.BackColor) Then

			appData.BackColor = SystemColors.ControlDark
		End If

		' set fore color to Highlight if unresolved
		'
		If ((requestedProps And AppearancePropFlags.ForeColor) <> 0) AndAlso _
			Not appData.HasPropertyBeenSet(AppearancePropFlags.ForeColor) Then

			appData.ForeColor = SystemColors.Highlight
		End If

		' set the text alignments
		'
		appData.TextHAlign = CType(1, HAlign)

		' Like the horizontal alignment above, this is assigned whether or not the appearance
		' already set it.
		appData.TextVAlign = CType(2, VAlign)

		' get rid of all the inheritable properties that don't apply to these
		' special boxes
		context.RequestedProps = context.RequestedProps And Not CType(48L, AppearancePropFlags)

		' have we resolved for everything? If so, get out of here
		'
		If context.RequestedProps = 0 Then
			Return
		End If

		If (context.RequestedProps And CType(65011720L, AppearancePropFlags)) <> 0 Then

			' If there's no font size, scale the grid's font size by 110%
			'
			If 0 = appData.FontData.SizeInPoints Then

				' A font size of 0 means unset. The grid's font size is scaled up by a tenth,
				' so a 10 pt grid font gives 11 pt. Layout and its Grid must be set.
				appData.FontData.SizeInPoints = Me.Layout.Grid.Font.SizeInPoints * 110 / 100
			End If

			context.RequestedProps = context.RequestedProps And Not CType(65011720L, AppearancePropFlags)
		End If

		' let the layout resolve the rest of the appearance
		'
		Me.Layout.ResolveAppearance(appData, context)
	End Sub

#End Region ' ResolveAppearance

	''' <summary>
	''' Invalidates the element if exists.
	''' </summary>
	Public Sub Refresh()

		' Requires Layout to be set. Nothing is invalidated when the layout has no UI element
		' yet, or when no element belongs to this box.
		Dim headerArea As UIElement = Me.Layout.UIElement

		If Not headerArea Is Nothing Then

			' Looks up the descendant element whose context is this instance.
			headerArea = headerArea.GetDescendant(GetType(UIElement), Me)

			If Not headerArea Is Nothing Then
				headerArea.Invalidate(True)
			End If
		End If
	End Sub


	''' <summary>
	''' Returns the <b>Cursor</b> object to use when the mouse is positioned over the header element. 
	''' </summary>
	''' <param name="element">HeaderUIElement over which the Cursor appears</param>
	''' <returns></returns>
	''' <remarks>
	''' <p class="body">The cursor associated with the parent element is returned.</p>
	''' </remarks>
	Public Function GetCursor(ByVal element As HeaderUIElement) As Cursor

		' element must not be Nothing and must have a parent. The box itself defines no
		' cursor.
		Return CType(element, UIElement).Parent.Cursor

	End Function

	''' <summary>
	''' used to resolve the appearance for the special box base
	''' based on initial values in appData and the requested props
	''' in flags.  returns the resolved appearance in appData
	''' </summary>
	''' <param name="appData"></param>
	''' <param name="flags"></param>
	Friend Overridable Sub ResolveAppearanceCore(ByRef appData As AppearanceData, _
		ByVal flags As AppearancePropFlags)

		' PromptSize resolves through this overridable hook, so subclasses can change the
		' appearance used to measure the prompt.
		Me.ResolveAppearance(appData, flags)
	End Sub

	Friend ReadOnly Property PromptSize() As Size
		Get
			Dim promptSizeReturn As Size = Size.Empty

			' A blank prompt measures as Size.Empty without resolving any appearance. This
			' includes the single space the setter stores for empty input.
			If Me.Prompt.Trim().Length > 0 Then
				Dim appData As New AppearanceData()
				Me.ResolveAppearanceCore(appData, CType(65011720L, AppearancePropFlags))
				promptSizeReturn = Me.Layout.GetTextSize(appData, Me.Prompt)
			End If

			Return promptSizeReturn
		End Get
	End Property

	''' <summary>
	''' Indicates if the box is hidden by default
	''' </summary>
	Friend Overridable ReadOnly Property DefaultHidden() As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>
	''' Gets or sets the prompt for the special box. This property can be used to add descriptive notes to
	''' the user.
	''' </summary>
	<LocalizedDescription("LD_SpecialBoxBase_P_Prompt"), LocalizedCategory("LC_Display"), Localizable(True)> _
	Public Property Prompt() As String
		Get
			' An unset prompt falls back to DefaultPrompt. Only Nothing or an empty string
			' count as unset.
			If (Me.promptValue Is Nothing) OrElse (Me.promptValue.Length < 1) Then
				Return Me.DefaultPrompt
			End If

			Return Me.promptValue
		End Get

		Set(ByVal Value As String)

			If Not String.Equals(Me.promptValue, Value) Then

				' Empty or Nothing input is stored as one space, not as Nothing. The getter
				' then keeps returning a blank instead of reverting to DefaultPrompt, and
				' ShouldSerializePrompt persists the blank. ResetPrompt restores the default.
				If (Value Is Nothing) OrElse (Value.Length < 1) Then
					Me.promptValue = " "
				Else
					Me.promptValue = Value
				End If

				Me.NotifyPropChange(PropertyIds.Prompt)
			End If
		End Set
	End Property

	Friend MustOverride ReadOnly Property DefaultPrompt() As String

	Private promptValue As String = Nothing

	''' <summary>
	''' Returns true if <see cref="Prompt"/> property has been modified
	''' </summary>
	Protected Function ShouldSerializePrompt() As Boolean
		' Any stored value counts, including the single space kept for a cleared prompt.
		Return (Not Me.promptValue Is Nothing) AndAlso (Me.promptValue.Length > 0)
	End Function

	''' <summary>
	''' Resets the Prompt property to its default value.
	''' </summary>
	Public Sub ResetPrompt()
		' Nothing, not an empty string, is the unset marker that the getter and
		' ShouldSerializePrompt look for.
		Me.promptValue = Nothing
		Me.NotifyPropChange(PropertyIds.Prompt)
	End Sub

	''' <summary>
	''' Gets the UltraGridLayout
	''' </summary>
	Friend ReadOnly Property Layout() As UltraGridLayout
		Get
			Return Me.layoutValue
		End Get
	End Property

	''' <summary>
	''' Sets the UltraGridLayout and updates the appearance collection.
	''' </summary>
	Friend Sub SetLayout(ByVal newLayout As UltraGridLayout)
		' Rebinds any existing appearance holders to the new layout's Appearances collection.
		Me.layoutValue = newLayout
		Me.UpdateAppearanceCollection()
	End Sub

	Friend Overridable Sub UpdateAppearanceCollection()
		' Does nothing until both a layout and a holder exist. The Appearance property binds a
		' holder that is created later.
		If Not Me.layoutValue Is Nothing AndAlso Not Me.appearanceHolderValue Is Nothing Then
			Me.appearanceHolderValue.Collection = Me.layoutValue.Appearances
		End If
	End Sub

	''' <summary>
	''' <p class="body">Hidden=true hides the object. </p>
	''' </summary>
	<LocalizedCategory("LC_Display"), LocalizedDescription("LD_SpecialBoxBase_P_Hidden")> _
	Public Property Hidden() As Boolean
		Get
			Return Me.hiddenValue
		End Get

		Set(ByVal Value As Boolean)
			If Me.hiddenValue <> Value Then
				Me.hiddenValue = Value
				Me.NotifyPropChange(PropertyIds.Hidden, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns true if the property has been set by the user to a non-default value, 
	''' false if it is currently the default value.
	''' </summary>
	''' <returns>True if modified.</returns>
	Protected Function ShouldSerializeHidden() As Boolean
		' The field initializer True matches DefaultHidden, so a new box writes no Hidden
		' value.
		Return Me.hiddenValue <> Me.DefaultHidden
	End Function

	''' <summary>
	''' Resets the Hidden property to its default value.
	''' </summary>
	Public Sub ResetHidden()
		Me.Hidden = Me.DefaultHidden
	End Sub


	''' <summary>
	''' <p class="body">This property determines whether the special box is depicted in a visibly outlined rectangle.</p>
	''' </summary>
	<LocalizedCategory("LC_Display"), LocalizedDescription("LD_SpecialBoxBase_P_BorderStyle")> _
	Public Property BorderStyle() As UIElementBorderStyle
		Get
			Return Me.borderStyleValue
		End Get

		Set(ByVal Value As UIElementBorderStyle)
			If Not Value = Me.borderStyleValue Then
				' The value is validated only when it changes. An undefined value throws
				' ArgumentException and leaves the old value in place.
				If Not [Enum].IsDefined(GetType(UIElementBorderStyle), Value) Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_163"))
				End If

				Me.borderStyleValue = Value

				Me.NotifyPropChange(PropertyIds.BorderStyle, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns a value indicating whether the BorderStyle property has been 
	''' set and needs to be serialized.
	''' </summary>
	Protected Function ShouldSerializeBorderStyle() As Boolean
		Return Me.borderStyleValue <> UIElementBorderStyle.Default
	End Function

	''' <summary>
	''' Resets the BorderStyle property back to it's default value of 
	''' UIElementBorderStyle.Default
	''' </summary>
	Public Sub ResetBorderStyle()
		Me.BorderStyle = UIElementBorderStyle.Default
	End Sub

	''' <summary>
	''' <p class="body">This property determines the style of the button connector of the special box.</p>
	''' </summary>
	<LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_SpecialBoxBase_P_ButtonConnectorStyle")> _
	Public Property ButtonConnectorStyle() As UIElementBorderStyle
		Get
			Return Me.buttonConnectorStyleValue
		End Get

		Set(ByVal Value As UIElementBorderStyle)
			If Not Value = Me.buttonConnectorStyleValue Then
				If Not [Enum].IsDefined(GetType(UIElementBorderStyle), Value) Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_268"))
				End If

				Me.buttonConnectorStyleValue = Value

				Me.NotifyPropChange(PropertyIds.ButtonConnectorStyle, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns a value indicating whether the ButtonConnectorStyle property has been 
	''' set and needs to be serialized.
	''' </summary>
	Protected Function ShouldSerializeButtonConnectorStyle() As Boolean
		Return Me.buttonConnectorStyleValue <> UIElementBorderStyle.Default
	End Function

	''' <summary>
	''' Resets the ButtonConnectorStyle property back to it's default value of 
	''' UIElementBorderStyle.Default
	''' </summary>
	Public Sub ResetButtonConnectorStyle()
		' Writes the field directly, so unlike ResetBorderStyle no property change
		' notification is raised.
		Me.buttonConnectorStyleValue = UIElementBorderStyle.Default
	End Sub

	''' <summary>
	''' <p class="body">This property is used to set or return the color for the button connector of the special box.</p>
	''' </summary>
	<LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_SpecialBoxBase_P_ButtonConnectorColor")> _
	Public Property ButtonConnectorColor() As Color
		Get
			Return Me.borderColor
		End Get

		Set(ByVal Value As Color)
			If Not Value = Me.borderColor Then
				Me.borderColor = Value

				Me.NotifyPropChange(PropertyIds.ButtonConnectorColor, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns a value indicating whether the ButtonConnectorColor property has been 
	''' set and needs to be serialized.
	''' </summary>
	Protected Function ShouldSerializeButtonConnectorColor() As Boolean
		' DarkBlue is the value ResetButtonConnectorColor sets. Reset in the constructors
		' replaces the field's initial Color.Empty.
		Return Me.borderColor <> Color.DarkBlue
	End Function

	''' <summary>
	''' Resets the ButtonConnectorColor property back to it's default value of DarkBlue
	''' </summary>
	Public Sub ResetButtonConnectorColor()
		Me.ButtonConnectorColor = Color.DarkBlue
	End Sub

	''' <summary>
	''' Used to define the appearance of the special box.
	''' </summary>
	<LocalizedDescription("LD_SpecialBoxBase_P_Appearance"), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
	LocalizedCategory("LC_Appearance")> _
	Public Property Appearance() As AppearanceBase
		Get
			' Reading the property lazily creates the holder and subscribes to its changes;
			' use HasAppearance to test without that side effect. The holder is rebound to the
			' layout's Appearances on every read.
			If Me.appearanceHolderValue Is Nothing Then
				Me.appearanceHolderValue = New AppearanceHolder
				AddHandler Me.appearanceHolderValue.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If

			If Not Me.Layout Is Nothing Then
				Me.appearanceHolderValue.Collection = Me.layoutValue.Appearances
			End If

			Return Me.appearanceHolderValue.Appearance
		End Get

		Set(ByVal Value As AppearanceBase)
			' Skips the update only when this exact appearance instance is already assigned.
			If Nothing Is Me.appearanceHolderValue OrElse Not Me.appearanceHolderValue.HasAppearance OrElse Me.appearanceHolderValue.Appearance IsNot Value Then
				If Nothing Is Me.appearanceHolderValue Then
					Me.appearanceHolderValue = New AppearanceHolder
					AddHandler Me.appearanceHolderValue.SubObjectPropChanged, Me.SubObjectPropChangeHandler
				End If

				If Not Me.Layout Is Nothing Then
					Me.appearanceHolderValue.Collection = Me.layoutValue.Appearances
				End If

				Me.appearanceHolderValue.Appearance = Value
				Me.NotifyPropChange(PropertyIds.Appearance, Nothing)
			End If
		End Set
	End Property

	Protected Function ShouldSerializeAppearance() As Boolean
		Return Me.HasAppearance AndAlso Me.appearanceHolderValue.ShouldSerialize()
	End Function

	''' <summary>
	''' Indicates whether the special box has an appearance.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property HasAppearance() As Boolean
		Get
			Return Not (Me.appearanceHolderValue Is Nothing) AndAlso Me.appearanceHolderValue.HasAppearance
		End Get
	End Property

	''' <summary>
	'''	Removes the appearance object from the object.
	''' </summary>
	''' <seealso cref="HasAppearance"/>
	Public Sub ResetAppearance()
		' Does nothing when there is no appearance. The holder is kept and stays subscribed.
		If Me.HasAppearance Then
			Me.appearanceHolderValue.Reset()

			Me.NotifyPropChange(PropertyIds.Appearance)
		End If
	End Sub

#Region "Private  Variables and Properties"

	Private hiddenValue As Boolean = True
	Private appearanceHolderValue As AppearanceHolder = Nothing
	Private borderColor As Color
	Private borderStyleValue As UIElementBorderStyle
	Private buttonConnectorStyleValue As UIElementBorderStyle
	Private layoutValue As UltraGridLayout = Nothing

#End Region

End Class

#End Region ' SpecialBoxBase Base Class

#Region "AddNewBox Class"
''' <summary>
''' Used in the <see cref="UltraGrid">UltraGrid's</see> <b>DisplayLayout</b> to create a special box that is displayed just under the outermost band.
''' </summary>
<Serializable(), _
	TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public NotInheritable Class AddNewBox
	Inherits SpecialBoxBase
	Implements ISerializable
	Public Sub New(ByVal layout As UltraGridLayout)
		MyBase.New(layout)

		' The base constructor's call to the overridable Reset ran before this class's field
		' initializers, which then reassigned buttonStyleValue and buttonAppearanceHolder.
		' Calling Reset again here leaves every property at its default.
		Me.Reset()
	End Sub

#Region "Serialization Code"


	''' <summary>
	''' Used for serializing an AddNewBox object. 
	''' </summary>
	''' <param name="info"></param>
	''' <param name="context"></param>
	Private Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' The base constructor has already run Reset and read the shared entries. This loop
		' picks up only the AddNewBox entries from the same info.
		MyBase.New(info, context)

		For Each entry As SerializationEntry In info

			Select Case entry.Name

				Case "Style"

					Me.Style = CType(Utils.DeserializeProperty(entry, GetType(AddNewBoxStyle), Me.Style), AddNewBoxStyle)

				Case "ButtonStyle"

					Me.ButtonStyle = CType(Utils.DeserializeProperty(entry, GetType(UIElementButtonStyle), Me.buttonStyleValue), UIElementButtonStyle)

				Case "ButtonAppearanceHolder"

					' Stored directly in the field. UpdateAppearanceCollection binds it to a
					' layout's Appearances once SetLayout is called.
					Me.buttonAppearanceHolder = CType(Utils.DeserializeProperty(entry, GetType(AppearanceHolder), Nothing), AppearanceHolder)

			End Select

		Next

	End Sub

	''' <summary>
	''' Used for serializing an AddNewBox object. 
	''' </summary>
	''' <param name="info"></param>
	''' <param name="context"></param>
	Private Sub System_Runtime_Serialization_ISerializable_GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		' set the grid class to be serialized
		' 
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"
		' Writes the shared SpecialBoxBase values first. The AddNewBox values follow in the
		' same info.
		Me.SerializeSettings(info, context)

		If Me.ShouldSerializeButtonAppearance() Then
			Utils.SerializeProperty(info, "ButtonAppearanceHolder", Me.buttonAppearanceHolder)
		End If

		If Me.ShouldSerializeStyle() Then
			Utils.SerializeProperty(info, "Style", Me.Style)
		End If

		If Me.ShouldSerializeButtonStyle() Then
			Utils.SerializeProperty(info, "ButtonStyle", Me.ButtonStyle)
		End If
	End Sub


#End Region ' Serialization Code


	Friend Overrides Sub CopySettings(ByVal other As SpecialBoxBase, ByVal categories As PropertyCategories)
		MyBase.CopySettings(other, categories)

		' If this is a clone operation then see if we should copy the style 
		' since it's potentialy of runtime interest.
		'
		If 0 = (categories And PropertyCategories.General) Then
			Return
		End If

		If TypeOf other Is AddNewBox Then
			' Style is set through its setter, which validates the enum value.
			Me.Style = CType(other, AddNewBox).styleValue
		End If

		' ButtonStyle is copied only when other also has a button appearance holder. The
		' holder is cloned so the two boxes don't share it.
		If TypeOf other Is AddNewBox AndAlso Not CType(other, AddNewBox).buttonAppearanceHolder Is Nothing Then
			If Not Me.buttonAppearanceHolder Is Nothing Then
				RemoveHandler Me.buttonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If
			Me.buttonAppearanceHolder = CType(other, AddNewBox).buttonAppearanceHolder.Clone()
			AddHandler Me.buttonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			Me.ButtonStyle = CType(other, AddNewBox).buttonStyleValue
		End If
	End Sub

#Region "ShouldSerialize and Reset"

	''' <summary>
	''' Returns true if any of the properties need to be serialized, false 
	''' if all properties are currently their default value.
	''' </summary>
	''' <returns></returns>
	Public Overrides Function ShouldSerialize() As Boolean
		Return MyBase.ShouldSerialize() OrElse Me.ShouldSerializeStyle() OrElse Me.ShouldSerializeButtonAppearance() OrElse Me.ShouldSerializeButtonStyle()

	End Function

	Public Overrides Sub Reset()
		MyBase.Reset()

		Me.ResetStyle()
		Me.ResetButtonAppearance()
		Me.ResetButtonStyle()

	End Sub
#End Region ' ShouldSerialize and Reset

	Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As PropChangeInfo)

		' Changes from the box's root appearance are raised as Appearance by
		' HandleAppearancePropChange. Changes from the button's root appearance are raised as
		' ButtonAppearance. Every other sub-object change is forwarded under the AddNewBox id.
		If Me.HandleAppearancePropChange(propChange) Then
			Return
		End If


		' context is about the root appearance of buttonAppearance, so do just that
		'
		If Me.HasButtonAppearance AndAlso Me.buttonAppearanceHolder.RootAppearance Is propChange.Source Then
			Me.NotifyPropChange(PropertyIds.ButtonAppearance, propChange)
			Return
		End If

		' the context of the ppc is not about the root sub appearance object of
		' this object, just pass the notification along
		'
		Me.NotifyPropChange(PropertyIds.AddNewBox, propChange)
	End Sub

#Region "Dispose Code"


	''' <summary>
	''' Overrides Dispose to release resources.
	''' </summary>
	Protected Overrides Sub OnDispose()


		' Uses the same unhook-then-reset order as the base class, here for the button holder.
		If Not Me.buttonAppearanceHolder Is Nothing Then
			RemoveHandler Me.buttonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			Me.buttonAppearanceHolder.Reset()
			Me.buttonAppearanceHolder = Nothing
		End If

		MyBase.OnDispose()

	End Sub
#End Region ' Dispose Code

#Region "ResolveAppearance"

	Friend Overrides Sub UpdateAppearanceCollection()
		MyBase.UpdateAppearanceCollection()
		' Extends the base binding to the button appearance holder. Nothing happens without a
		' layout or a holder.
		If Not Me.Layout Is Nothing Then
			If Not Me.buttonAppearanceHolder Is Nothing Then
				Me.buttonAppearanceHolder.Collection = Me.Layout.Appearances
			End If
		End If
	End Sub

#End Region ' ResolveAppearance

#Region "AddNewBox Style"
	''' <summary>
	''' <p class="body">Used to determine how the AddNewBox will be displayed. </p>
	''' </summary>
	<LocalizedDescription("LD_AddNewBox_P_Style"), LocalizedCategory("LC_Display")> _
	Public Property Style() As AddNewBoxStyle
		Get
			Return Me.styleValue
		End Get
		Set(ByVal Value As AddNewBoxStyle)
			' Validation runs only when the value changes. An undefined value throws
			' ArgumentException.
			If Me.styleValue <> Value Then
				If Not [Enum].IsDefined(GetType(AddNewBoxStyle), Value) Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_0"))
				End If
				Me.styleValue = Value

				Me.NotifyPropChange(PropertyIds.AddNewBoxStyle, Nothing)


			End If
			Me.styleValue = Value
		End Set
	End Property
	''' <summary>
	''' Indicates if the style has been modified from its default value.
	''' </summary>
	''' <returns></returns>
	Public Function ShouldSerializeStyle() As Boolean
		' Full is the default that ResetStyle restores.
		Return Me.styleValue <> AddNewBoxStyle.Full
	End Function
	''' <summary>
	''' Restores the style to its default value.
	''' </summary>
	Public Sub ResetStyle()
		Me.Style = AddNewBoxStyle.Full
	End Sub
#End Region ' AddNewBox Style

#Region "DefaultPrompt"

	''' <summary>
	''' Indicates the initial value for <see cref="SpecialBoxBase.Prompt"/>
	''' </summary>
	Friend Overrides ReadOnly Property DefaultPrompt() As String
		Get
			Return StringResources.GetString("AddNewBoxDefaultPrompt")
		End Get
	End Property

#End Region ' DefaultPrompt

#Region "ButtonAppearance"

	''' <summary>
	''' Indicates whether the button of the AddNewBox has an appearance.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property HasButtonAppearance() As Boolean
		Get
			Return Not (Me.buttonAppearanceHolder Is Nothing) AndAlso Me.buttonAppearanceHolder.HasAppearance
		End Get
	End Property
	''' <summary>
	''' Used to define the AppearanceBase object to be used when the button is displayed.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content), LocalizedCategory("LC_Appearance"), LocalizedDescription("LD_AddNewBox_P_ButtonAppearance")> _
	Public Property ButtonAppearance() As AppearanceBase
		Get
			' Uses the same lazy creation, subscription and rebinding as Appearance. Use
			' HasButtonAppearance to test without creating a holder.
			If Me.buttonAppearanceHolder Is Nothing Then
				Me.buttonAppearanceHolder = New AppearanceHolder
				AddHandler Me.buttonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
			End If

			If Not Me.Layout Is Nothing Then
				Me.buttonAppearanceHolder.Collection = Me.Layout.Appearances
			End If

			Return Me.buttonAppearanceHolder.Appearance
		End Get

		Set(ByVal Value As AppearanceBase)
			' Skips the update only when this exact appearance instance is already assigned.
			If Nothing Is Me.buttonAppearanceHolder OrElse Not Me.buttonAppearanceHolder.HasAppearance OrElse Me.buttonAppearanceHolder.Appearance IsNot Value Then
				If Nothing Is Me.buttonAppearanceHolder Then
					Me.buttonAppearanceHolder = New AppearanceHolder
					AddHandler Me.buttonAppearanceHolder.SubObjectPropChanged, Me.SubObjectPropChangeHandler
				End If

				If Not Me.Layout Is Nothing Then
					Me.buttonAppearanceHolder.Collection = Me.Layout.Appearances
				End If

				Me.buttonAppearanceHolder.Appearance = Value
				Me.NotifyPropChange(PropertyIds.ButtonAppearance, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' Resets the button appearance.
	''' </summary>
	''' <seealso cref="HasButtonAppearance"/>
	Public Sub ResetButtonAppearance()
		' Resets the holder's appearance but keeps the holder and its subscription. No
		' notification is raised here.
		If Not Me.buttonAppearanceHolder Is Nothing Then
			Me.buttonAppearanceHolder.Reset()
		End If
	End Sub

	''' <summary>
	''' Indicates whether the property should persist into code.
	''' </summary>
	''' <returns>Returns whether the property should persist into code.</returns>
	Public Function ShouldSerializeButtonAppearance() As Boolean

		Return Me.HasButtonAppearance AndAlso Me.buttonAppearanceHolder.ShouldSerialize()

	End Function


#End Region ' ButtonAppearance

#Region "ButtonStyle"
	''' <summary>
	''' <p class="body">Sets the style for the button displayed on the AddNewBox.</p>
	''' </summary>
	<LocalizedDescription("LD_AddNewBox_P_ButtonStyle"), LocalizedCategory("LC_Display")> _
	Public Property ButtonStyle() As UIElementButtonStyle
		Get
			Return Me.buttonStyleValue
		End Get

		Set(ByVal Value As UIElementButtonStyle)
			If Value <> Me.buttonStyleValue Then
				If Not [Enum].IsDefined(GetType(UIElementButtonStyle), Value) Then
					Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_1"))
				End If

				Me.buttonStyleValue = Value
				Me.NotifyPropChange(PropertyIds.ButtonStyle, Nothing)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns a value indicating whether the ButtonStyle property has been set 
	''' and needs to be serialized.
	''' </summary>
	''' <returns></returns>
	Public Function ShouldSerializeButtonStyle() As Boolean
		Return Me.buttonStyleValue <> UIElementButtonStyle.Default
	End Function

	''' <summary>
	''' Resets the ButtonStyle property back to it's default value.
	''' </summary>
	Public Sub ResetButtonStyle()
		' Writes the field directly, without validation or notification.
		Me.buttonStyleValue = UIElementButtonStyle.Default
	End Sub


	Friend ReadOnly Property ButtonStyleResolved() As UIElementButtonStyle
		Get

			' An explicit style is returned as set. Default resolves to a fixed style.
			If Not Me.ButtonStyle = UIElementButtonStyle.Default Then
				Return Me.ButtonStyle
			End If
			Return CType(1, UIElementButtonStyle)

		End Get
	End Property


	Friend ReadOnly Property ButtonHeight() As Integer
		Get
			' the height is the same regardless of what the string is, but this
			' code will choose a more accurate height if the characters contain
			' any descenders, which could add to the height
			'
			Return Me.GetButtonSize("hgWy").Height
		End Get
	End Property


	Friend Function GetButtonSize(ByVal stringValue As String) As Size
		Dim result_size As Size = Size.Empty
		Dim appData As New AppearanceData()
		' Resolves the button appearance with the same mask PromptSize uses before measuring.
		Me.ResolveButtonAppearance(appData, CType(65011720L, AppearancePropFlags))

		' An empty string is replaced by a fixed sample text, so there is still something to
		' measure. stringValue must not be Nothing, since Length is read.
		If stringValue.Length > 0 Then

			result_size = Me.Layout.GetTextSize(appData, stringValue)
		Else
			result_size = Me.Layout.GetTextSize(appData, "WWWWy")
		End If

		Return result_size
	End Function


	Friend Function GetButtonWidth(ByVal stringValue As String) As Integer

		Return Me.GetButtonSize(stringValue).Width

	End Function

#End Region


#Region "ResolveButtonAppearance"

	''' <summary>
	''' For advanced users, resolves the appearance for the button of this object
	''' </summary>
	''' <param name="appData">Ref param that gets the resolved appearance</param>
	''' <remarks>
	''' The most advanced scenario for this method is in painting a grid row or cell. An particular
	''' element of the grid is painted using the resolved appearance data from the resolution order
	''' of layout, row, column and cell. The resolved appearance of an element consists of a basic
	''' set of properties with which the element is to be painted. 
	''' </remarks>
	Public Overloads Sub ResolveButtonAppearance(ByRef appData As AppearanceData)
		' Requests the full flag set, the same mask the one-argument ResolveAppearance passes.
		Me.ResolveButtonAppearance(appData, CType(77309411327L, AppearancePropFlags))
	End Sub

	''' <summary>
	''' For advanced users, resolves the appearance for the button of this object
	''' </summary>
	''' <param name="appData">Ref param that gets the resolved appearance</param>
	''' <param name="requestedProps">Flags indicating what the object should resolve for</param>
	''' <remarks>
	''' <p class="body">Because a number of objects can resolve which object in the resolution
	''' order will supply the appearance, ResolveAppearance intelligently determines what object in the
	''' resolution order must supply a given property for the base object to function. Since the ultimate
	''' consumer of an object is often unknown, it is necessary for an appearance based object to accept 
	''' flags which will alter the resolution order.</p>
	''' </remarks>
	Public Overloads Sub ResolveButtonAppearance(ByRef appData As AppearanceData, _
		ByVal requestedProps As AppearancePropFlags)

		Dim context As New AppearanceMergeRequest( _
			GetType(SpecialBoxBase), requestedProps)

		' Get this object's appearance and merge in any unresolved props.
		'
		If Not Me.buttonAppearanceHolder Is Nothing Then
			' The field is checked first, so resolving here never creates a button holder.
			' ResolveAppearance, by contrast, creates one through its Appearance read.
			Me.ButtonAppearance.MergeData(appData, context.RequestedProps)
		End If

		' If the context wants the properties that are used to paint the
		' button, set the back color to control if it's unresolved
		'
		If ((requestedProps And AppearancePropFlags.BackColor) <> 0) AndAlso _
			Not appData.HasPropertyBeenSet(AppearancePropFlags.BackColor) Then

			appData.BackColor = SystemColors.Control
		End If

		' The image alignment and image background style defaults apply only when they are
		' requested and still unset.
		If ((requestedProps And AppearancePropFlags.ImageHAlign) <> 0) AndAlso _
			Not appData.HasPropertyBeenSet(AppearancePropFlags.ImageHAlign) Then

			appData.ImageHAlign = CType(1, HAlign)
		End If

		If ((requestedProps And AppearancePropFlags.ImageVAlign) <> 0) AndAlso _
			Not appData.HasPropertyBeenSet(AppearancePropFlags.ImageVAlign) Then

			appData.ImageVAlign = CType(2, VAlign)
		End If

		If ((requestedProps And AppearancePropFlags.ImageBackgroundStyle) <> 0) AndAlso _
			Not appData.HasPropertyBeenSet(AppearancePropFlags.ImageBackgroundStyle) Then

			appData.ImageBackgroundStyle = CType(1, ImageBackgroundStyle)
		End If

		' keep only the flags that the layout resolves for the button
		'
		context.RequestedProps = context.RequestedProps And CType(65011722L, AppearancePropFlags)

		' let the layout resolve the rest of the appearance
		'
		Me.Layout.ResolveAppearance(appData, context)
	End Sub

#End Region ' ResolveButtonAppearance

	''' <summary>
	''' Matches the base default, so a new AddNewBox starts hidden.
	''' </summary>
	Friend Overrides ReadOnly Property DefaultHidden() As Boolean
		Get
			Return True
		End Get
	End Property


#Region "Private Variables And Properties"

	''' <summary>
	''' Has no initializer. Reset in the constructors sets it to Full.
	''' </summary>
	Private styleValue As AddNewBoxStyle
	Private buttonStyleValue As UIElementButtonStyle = UIElementButtonStyle.Default

	Private buttonAppearanceHolder As AppearanceHolder = Nothing

#End Region



#Region " Constants "



	Friend Shared ReadOnly ButtonInnerMargin As Integer = 8
	Friend Shared ReadOnly ButtonBorderWidth As Integer = 4
	Friend Shared ReadOnly ButtonOuterMargin As Integer = 8
	Friend Shared ReadOnly ButtonFocusInset As Integer = 2
	Friend Shared ReadOnly ButtonMinWidth As Integer = 10
	Friend Shared ReadOnly ButtonMinHeight As Integer = 10

	Friend Shared ReadOnly ButtonGapSize As Integer = 6
	Friend Shared ReadOnly ButtonArrowSize As Integer = 3

#End Region

End Class

#End Region ' AddNewBox Class

#Region "PromptTextProvider Class"

''' <summary>
''' Supplies the prompt text for an element. It starts from the resource default, not from any
''' box's Prompt; setting Text replaces it.
''' </summary>
Friend Class PromptTextProvider
	Inherits TextProviderBase

	Friend Sub New(ByVal element As UIElement)
		MyBase.New(element)

		Me.prompt = StringResources.GetString("AddNewBoxDefaultPrompt")
	End Sub

	Protected prompt As String

	Friend Property Text() As String
		Get
			Return Me.prompt
		End Get
		Set(ByVal Value As String)
			Me.prompt = Value
		End Set
	End Property
	''' <summary>
	''' The element argument is ignored, so every element gets the same text.
	''' </summary>
	Public Overrides Function GetText(ByVal element As DependentTextUIElement) As String
		Return Me.prompt
	End Function
End Class 'PromptTextProvider

#End Region ' PromptTextProvider Class
