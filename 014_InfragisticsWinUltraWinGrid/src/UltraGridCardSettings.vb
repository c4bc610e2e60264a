#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Infragistics.Shared
Imports Infragistics.Shared.Serialization


#End Region ' Imports

''' <summary>
''' Used to specify the style of card to use.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
<Serializable()> _
Public Class UltraGridCardSettings
    Inherits Infragistics.Shared.SubObjectBase
    Implements ISerializable

#Region "Private Members"

    ''' <summary>
    ''' Owning band; it may be Nothing, for example after deserialization. While it is Nothing or
    ''' has no layout, CaptionField is stored without column validation and Style changes do not
    ''' rescale Width.
    ''' </summary>
    Private band As UltraGridBand

    ''' <summary>
    ''' Nothing means no caption field was set explicitly; in that case the CaptionField getter may
    ''' fall back to the band's scroll-tip column key.
    ''' </summary>
    Private cardCaptionField As String = Nothing
    Private _allowLabelSizing As Boolean = True
    Private _allowSizing As Boolean = True
    Private _autoFit As Boolean = False
    ''' <summary>
    ''' Default of 1 matches ResetCaptionLines and ShouldSerializeCaptionLines; the setter rejects
    ''' values of 0 or less.
    ''' </summary>
    Private _captionLines As Integer = 1
    Private _labelWidth As Integer = 0
    Private _maxCardAreaRows As Integer = 0
    Private _maxCardAreaCols As Integer = 0
    Private _showCaption As Boolean = True
    Private _cardStyle As CardStyle = CardStyle.MergedLabels
    Private _width As Integer = 0

#End Region ' Private Members

#Region "Constructor"

    ''' <summary>
    ''' The band is assigned before Reset. Because the field initializers already hold the defaults,
    ''' every setter Reset calls sees an equal value and does nothing, so construction raises no
    ''' change notifications.
    ''' </summary>
    Public Sub New(ByVal band As UltraGridBand)
        Me.band = band
        Me.Reset()
    End Sub 'New

#End Region 'Constructor

#Region "Deserialization Constructor"

    Protected Sub New(ByVal info As SerializationInfo, _
        ByVal context As StreamingContext)

        ' Reset runs while band is still unset, so its setters take the unattached paths and
        ' change nothing.
        Me.Reset()

        ' Keeping band Nothing during the load lets CaptionField accept a column key without
        ' validation and stops Style from rescaling Width, so the order of entries in the stream
        ' does not matter.
        Me.band = Nothing

        ' Entries are matched by name; unknown names are ignored, and properties with no entry
        ' keep the defaults set by Reset.
        Dim serEnum As System.Runtime.Serialization.SerializationInfoEnumerator = info.GetEnumerator()

        Do While serEnum.MoveNext()

            Dim entry As SerializationEntry = serEnum.Current

            Select Case entry.Name
                Case "AllowLabelSizing"
                    Me.AllowLabelSizing = DirectCast(Utils.DeserializeProperty(entry, GetType(Boolean), Me.AllowLabelSizing), Boolean)

                Case "AllowSizing"
                    Me.AllowSizing = DirectCast(Utils.DeserializeProperty(entry, GetType(Boolean), Me.AllowSizing), Boolean)

                Case "AutoFit"
                    Me.AutoFit = DirectCast(Utils.DeserializeProperty(entry, GetType(Boolean), Me.AutoFit), Boolean)

                Case "CaptionField"
                    Me.CaptionField = DirectCast(Utils.DeserializeProperty(entry, GetType(String), Me.CaptionField), String)

                Case "CaptionLines"
                    ' Goes through the CaptionLines setter, so a stored value of 0 or less throws
                    ' ArgumentOutOfRangeException here.
                    Me.CaptionLines = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.CaptionLines), Integer)

                Case "LabelWidth"
                    Me.LabelWidth = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.LabelWidth), Integer)

                Case "MaxCardAreaCols"
                    ' The setter rejects negative values, so a negative stored count throws during
                    ' the load; the same applies to MaxCardAreaRows.
                    Me.MaxCardAreaCols = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.MaxCardAreaCols), Integer)

                Case "MaxCardAreaRows"
                    Me.MaxCardAreaRows = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.MaxCardAreaRows), Integer)

                Case "ShowCaption"
                    Me.ShowCaption = DirectCast(Utils.DeserializeProperty(entry, GetType(Boolean), Me.ShowCaption), Boolean)

                Case "Style"
                    ' The Style setter checks Enum.IsDefined, so an undefined stored style raises
                    ' ArgumentException.
                    Me.Style = DirectCast(Utils.DeserializeProperty(entry, GetType(CardStyle), Me.Style), CardStyle)

                Case "Width"
                    Me.Width = DirectCast(Utils.DeserializeProperty(entry, GetType(Integer), Me.Width), Integer)

                Case "Tag"
                    ' Tag is handled by the base class, which pairs with SerializeTag in
                    ' GetObjectData.
                    MyBase.DeserializeTag(entry)

            End Select
        Loop

    End Sub

#End Region ' Deserialization Constructor

#Region "ISerializable.GetObjectData"

    ''' <summary>
    ''' Writes the backing fields rather than the getters, so CaptionField's scroll-tip fallback and
    ''' ShowCaption's Compressed override are never persisted. Only the stored values that differ
    ''' from their defaults are written.
    ''' </summary>
    Private Overloads Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

        info.AssemblyName = "Infragistics.Win.UltraWinGrid"

        If TypeOf context.Context Is PropertyCategories Then
            Dim categories As PropertyCategories = CType(context.Context, PropertyCategories)
        End If

        If Me.ShouldSerializeAllowLabelSizing() Then
            Utils.SerializeProperty(info, "AllowLabelSizing", Me._allowLabelSizing)
        End If

        If Me.ShouldSerializeAllowSizing() Then
            Utils.SerializeProperty(info, "AllowSizing", Me._allowSizing)
        End If

        If Me.ShouldSerializeAutoFit() Then
            Utils.SerializeProperty(info, "AutoFit", Me._autoFit)
        End If

        If Me.ShouldSerializeCaptionField() Then
            Utils.SerializeProperty(info, "CaptionField", Me.cardCaptionField)
        End If

        If Me.ShouldSerializeCaptionLines() Then
            Utils.SerializeProperty(info, "CaptionLines", Me._captionLines)
        End If

        If Me.ShouldSerializeLabelWidth() Then
            Utils.SerializeProperty(info, "LabelWidth", Me._labelWidth)
        End If

        If Me.ShouldSerializeMaxCardAreaCols() Then
            Utils.SerializeProperty(info, "MaxCardAreaCols", Me._maxCardAreaCols)
        End If

        If Me.ShouldSerializeMaxCardAreaRows() Then
            Utils.SerializeProperty(info, "MaxCardAreaRows", Me._maxCardAreaRows)
        End If

        If Me.ShouldSerializeShowCaption() Then
            Utils.SerializeProperty(info, "ShowCaption", Me._showCaption)
        End If

        If Me.ShouldSerializeStyle() Then
            Utils.SerializeProperty(info, "Style", Me._cardStyle)
        End If

        If Me.ShouldSerializeWidth() Then
            Utils.SerializeProperty(info, "Width", Me._width)
        End If

        ' Tag is written last by the base class, and only in the form the base class decides.
        MyBase.SerializeTag(info)
    End Sub


#End Region 'ISerializable.GetObjectData

#Region "Reset Mehods"

    ''' <summary>
    ''' Each reset goes through its property setter, so a value that actually changes raises its
    ''' notification. ResetStyle can also rescale Width when the band is attached.
    ''' </summary>
    Public Sub Reset()
        Me.ResetAllowLabelSizing()
        Me.ResetAllowSizing()
        Me.ResetAutoFit()
        Me.ResetCaptionField()
        Me.ResetCaptionLines()
        Me.ResetLabelWidth()
        Me.ResetMaxCardAreaCols()
        Me.ResetMaxCardAreaRows()
        Me.ResetShowCaption()
        Me.ResetStyle()
        Me.ResetWidth()
    End Sub

    Public Sub ResetWidth()
        Me.Width = 0
    End Sub

    ''' <summary>
    ''' Assigns through the Style setter. If the current style is not MergedLabels, the band is
    ''' attached and Width is nonzero, Width is first reduced by the resolved label width.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Public Sub ResetStyle()
        Me.Style = CardStyle.MergedLabels
    End Sub

    Public Sub ResetShowCaption()
        Me.ShowCaption = True
    End Sub

    Public Sub ResetMaxCardAreaRows()
        Me.MaxCardAreaRows = 0
    End Sub

    Public Sub ResetMaxCardAreaCols()
        Me.MaxCardAreaCols = 0
    End Sub

    Public Sub ResetLabelWidth()
        Me.LabelWidth = 0
    End Sub

    Public Sub ResetCaptionLines()
        Me.CaptionLines = 1
    End Sub

    ''' <summary>
    ''' Nothing passes the setter's validation, so this never throws even when the band is attached
    ''' to a layout.
    ''' </summary>
    Public Sub ResetCaptionField()
        Me.CaptionField = Nothing
    End Sub

    Public Sub ResetAutoFit()
        Me.AutoFit = False
    End Sub

    Public Sub ResetAllowSizing()
        Me.AllowSizing = True
    End Sub

    Public Sub ResetAllowLabelSizing()
        Me.AllowLabelSizing = True
    End Sub

#End Region 'Reset Mehods

#Region "ShouldSerialize Methods"

    ''' <summary>
    ''' Returns True if any single property or the Tag differs from its default. This lets an owner
    ''' skip writing the whole object when nothing was customized.
    ''' </summary>
    Protected Friend Function ShouldSerialize() As Boolean
        Return Me.ShouldSerializeAllowLabelSizing OrElse _
            Me.ShouldSerializeAllowSizing OrElse _
            Me.ShouldSerializeAutoFit OrElse _
            Me.ShouldSerializeCaptionField OrElse _
            Me.ShouldSerializeCaptionLines OrElse _
            Me.ShouldSerializeLabelWidth OrElse _
            Me.ShouldSerializeMaxCardAreaCols OrElse _
            Me.ShouldSerializeMaxCardAreaRows OrElse _
            Me.ShouldSerializeShowCaption OrElse _
            Me.ShouldSerializeStyle OrElse _
            Me.ShouldSerializeTag OrElse _
            Me.ShouldSerializeWidth
    End Function

    Protected Function ShouldSerializeWidth() As Boolean
        Return Me._width <> 0
    End Function

    Protected Function ShouldSerializeStyle() As Boolean
        Return Me._cardStyle <> CardStyle.MergedLabels
    End Function

    Protected Function ShouldSerializeShowCaption() As Boolean
        Dim defaultVal As Boolean = True
        Return defaultVal <> Me._showCaption
    End Function

    Protected Function ShouldSerializeMaxCardAreaRows() As Boolean
        ' The setter rejects negatives, so testing for greater than 0 is the same as testing for
        ' non-default.
        Return Me._maxCardAreaRows > 0
    End Function

    Protected Function ShouldSerializeMaxCardAreaCols() As Boolean
        Return Me._maxCardAreaCols > 0
    End Function

    Protected Function ShouldSerializeLabelWidth() As Boolean
        Return Me._labelWidth <> 0
    End Function

    Protected Function ShouldSerializeCaptionLines() As Boolean
        ' Values of 0 or less are rejected by the setter, so only values above the default of 1
        ' are written.
        Return Me._captionLines > 1
    End Function

    Protected Function ShouldSerializeAllowSizing() As Boolean
        Dim defaultVal As Boolean = True
        Return defaultVal <> Me._allowSizing
    End Function

    Protected Function ShouldSerializeAllowLabelSizing() As Boolean
        Dim defaultVal As Boolean = True
        Return defaultVal <> Me._allowLabelSizing
    End Function

    Protected Function ShouldSerializeCaptionField() As Boolean
        ' An empty string is treated like Nothing and not written, so after a round trip an empty
        ' caption field comes back as Nothing.
        Return Not (Me.cardCaptionField Is Nothing) AndAlso Me.cardCaptionField.Length > 0
    End Function

#End Region 'ShouldSerialize Methods

#Region "Properties..."

    <LocalizedCategory("LC_Appearance")> _
    <LocalizedDescription("LD_UltraGridCardSettings_P_CaptionField")> _
    Public Property CaptionField() As String
        Get
            ' The fallback applies only when no field was stored, the style is Compressed and a
            ' band exists. In that case the key of the band's scroll-tip column is returned, if it
            ' has one; otherwise the stored value, possibly Nothing, is returned.
            If Me.cardCaptionField Is Nothing AndAlso _
                Me.Style = CardStyle.Compressed AndAlso _
                Not (Me.band Is Nothing) Then
                Dim co As UltraGridColumn = Me.band.ScrollTipCol

                If Not (co Is Nothing) Then
                    Return co.Key
                End If
            End If

            Return Me.cardCaptionField
        End Get
        Set(ByVal Value As String)
            ' Shared String.Equals treats Nothing and an empty string as different, so changing
            ' Nothing to an empty string still goes through the code below.
            If Not String.Equals(Me.cardCaptionField, Value) Then
                ' In the unattached path the value is stored without validation and without a
                ' change notification.
                If Me.band Is Nothing OrElse Me.band.Layout Is Nothing Then
                    ' Use local variable if the band is not hooked up to 
                    ' the layout
                    Me.cardCaptionField = Value
                Else
                    ' Nothing or an empty string clears the field without a column lookup. Any
                    ' other value must name an existing column of the band.
                    Try
                        ' don't validate a null or empty string
                        If Value Is Nothing OrElse _
                            Value.Length < 1 OrElse _
                            Me.band.Columns.Exists(Value) Then
                            Me.cardCaptionField = Value
                            Me.NotifyPropChange(PropertyIds.CaptionField)
                        Else
                            Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_315", New Object() {Value}))
                        End If
                    Catch
                        ' Any exception raised inside the Try block, including the one thrown just
                        ' above, is replaced by an ArgumentException built from the same resource
                        ' and value.
                        Throw New ArgumentException(StringResources.GetFormattedString("LER_Exception_315", New Object() {Value}))
                    End Try
                End If
            End If
        End Set
    End Property

    <LocalizedDescription("LD_UltraGridCardSettings_P_AllowLabelSizing")> _
    <LocalizedCategory("LC_Behavior")> _
    Public Property AllowLabelSizing() As Boolean
        Get
            Return Me._allowLabelSizing
        End Get
        Set(ByVal Value As Boolean)
            ' The field and notification change only on a real change; the same pattern appears in
            ' every simple setter below.
            If Value <> Me._allowLabelSizing Then
                Me._allowLabelSizing = Value
                Me.NotifyPropChange(PropertyIds.AllowLabelSizing)
            End If
        End Set
    End Property

    <LocalizedCategory("LC_Behavior")> _
    <LocalizedDescription("LD_UltraGridCardSettings_P_AllowSizing")> _
    Public Property AllowSizing() As Boolean
        Get
            Return Me._allowSizing
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Me._allowSizing Then
                Me._allowSizing = Value
                Me.NotifyPropChange(PropertyIds.AllowSizing)
            End If
        End Set
    End Property

    <LocalizedCategory("LC_Behavior")> _
    <LocalizedDescription("LD_UltraGridCardSettings_P_AutoFit")> _
    Public Property AutoFit() As Boolean
        Get
            Return Me._autoFit
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Me._autoFit Then
                Me._autoFit = Value
                Me.NotifyPropChange(PropertyIds.AutoFit)
            End If

        End Set
    End Property

    <LocalizedCategory("LC_Appearance")> _
    <LocalizedDescription("LD_UltraGridCardSettings_P_CaptionLines")> _
    Public Property CaptionLines() As Integer
        Get
            Return Me._captionLines
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me._captionLines Then
                ' The range check runs only after the inequality test, so assigning the current
                ' value never throws. Zero and negative line counts are rejected.
                If Value <= 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_24"), StringResources.GetString("LE_ArgumentOutOfRangeException_306"))
                End If
                Me._captionLines = Value
                Me.NotifyPropChange(PropertyIds.CaptionLines)
            End If
        End Set
    End Property

    <LocalizedDescription("LD_UltraGridCardSettings_P_LabelWidth")> _
    <LocalizedCategory("LC_Appearance")> _
    Public Property LabelWidth() As Integer
        Get
            Return Me._labelWidth
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me._labelWidth Then
                ' No range check is made here, so any integer, including a negative one, is
                ' stored.
                Me._labelWidth = Value
                Me.NotifyPropChange(PropertyIds.LabelWidth)
            End If
        End Set
    End Property

    <LocalizedCategory("LC_Appearance")> _
    <LocalizedDescription("LD_UltraGridCardSettings_P_MaxCardAreaRows")> _
    Public Property MaxCardAreaRows() As Integer
        Get
            Return Me._maxCardAreaRows
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me._maxCardAreaRows Then
                ' Zero, the default, is accepted; only negative counts are rejected.
                If Value < 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_26"), StringResources.GetString("LE_ArgumentOutOfRangeException_307"))
                End If
                Me._maxCardAreaRows = Value
                Me.NotifyPropChange(PropertyIds.MaxCardAreaRows)
            End If
        End Set
    End Property

    <LocalizedDescription("LD_UltraGridCardSettings_P_MaxCardAreaCols")> _
    <LocalizedCategory("LC_Appearance")> _
    Public Property MaxCardAreaCols() As Integer
        Get
            Return Me._maxCardAreaCols
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me._maxCardAreaCols Then
                If Value < 0 Then
                    Throw New ArgumentOutOfRangeException(StringResources.GetString("LE_ArgumentOutOfRangeException_28"), StringResources.GetString("LE_ArgumentOutOfRangeException_308"))
                End If
                Me._maxCardAreaCols = Value
                Me.NotifyPropChange(PropertyIds.MaxCardAreaCols)
            End If
        End Set
    End Property

    <LocalizedDescription("LD_UltraGridCardSettings_P_ShowCaption")> _
    <LocalizedCategory("LC_Appearance")> _
    Public Property ShowCaption() As Boolean
        Get
            ' The Compressed style forces the caption to show whatever is stored. The setter still
            ' keeps its own value, which takes effect again once the style changes.
            If CardStyle.Compressed = Me.Style Then
                Return True
            End If

            Return Me._showCaption
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Me._showCaption Then
                Me._showCaption = Value
                Me.NotifyPropChange(PropertyIds.ShowCaption)
            End If
        End Set
    End Property

    <LocalizedDescription("LD_UltraGridCardSettings_P_Width")> _
    <LocalizedCategory("LC_Appearance")> _
    Public Property Width() As Integer
        Get
            Return Me._width
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me._width Then
                ' No range check is made. A nonzero value here also drives the width rescaling in
                ' the Style setter.
                Me._width = Value
                Me.NotifyPropChange(PropertyIds.Width)
            End If
        End Set
    End Property

    <LocalizedCategory("LC_Behavior")> _
    <LocalizedDescription("LD_UltraGridCardSettings_P_Style")> _
    Public Property Style() As CardStyle
        Get
            Return Me._cardStyle
        End Get
        Set(ByVal Value As CardStyle)
            ' is it a legal value?
            '
            If [Enum].IsDefined(GetType(CardStyle), Value) = False Then
                ' Validation runs before the equality test, so an undefined value throws even if
                ' it would otherwise be a no-op.
                Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_86"))
            End If

            If Me._cardStyle <> Value Then
                ' Whenever we change the style we need to account for the differences 
                ' in how the card style of the field impacts how the width is calculated.
                ' Specifically the width applies only to the data area when using labels 
                ' but it includes the label size when there are no labels.
                ' 
                If Not Me.band Is Nothing AndAlso Not Me.band.Layout Is Nothing Then
                    ' Example: with the style MergedLabels, CardWidthResolved 200 and
                    ' CardLabelWidthResolved 80, switching away sets Width to 280, and switching
                    ' back sets it to 200. Switching between two other styles leaves Width
                    ' unchanged. The band values are read while _cardStyle still holds the old
                    ' style, and the Width setter raises its own notification before the style
                    ' notification.
                    If Me._width <> 0 Then
                        If CardStyle.MergedLabels = Me.Style Then
                            ' switching to no labels so add

                            Me.Width = Me.band.CardWidthResolved + Me.band.CardLabelWidthResolved
                        ElseIf CardStyle.MergedLabels = Value Then
                            ' switching from labels to none, subtract
                            Me.Width = Me.band.CardWidthResolved - Me.band.CardLabelWidthResolved
                        End If
                    End If
                End If

                Me._cardStyle = Value
                ' Raised after the field is updated, so listeners see the new style together with
                ' any Width already adjusted.
                Me.NotifyPropChange(PropertyIds.CardStyle, Nothing)
            End If
        End Set
    End Property

#End Region ' Properties

#Region "Friend Properties and Methods..."

    ''' <summary>
    ''' Attaches the band without a notification and without revalidating a caption field stored
    ''' while unattached.
    ''' </summary>
    Friend Sub SetBand(ByVal b As UltraGridBand)
        Me.band = b
    End Sub

    ''' <summary>
    ''' Copies the backing fields directly. This bypasses setter validation, change notifications
    ''' and the Style width rescaling. Tag is copied only when the source's Tag would be serialized;
    ''' otherwise the destination keeps its own Tag.
    ''' </summary>
    Friend Sub CopySettings(ByVal srcObj As UltraGridCardSettings, ByVal propertyCategories As PropertyCategories)
        Me._allowLabelSizing = srcObj._allowLabelSizing
        Me._allowSizing = srcObj._allowSizing
        Me._autoFit = srcObj._autoFit
        Me.cardCaptionField = srcObj.cardCaptionField
        Me._captionLines = srcObj._captionLines
        Me._labelWidth = srcObj._labelWidth
        Me._maxCardAreaCols = srcObj._maxCardAreaCols
        Me._maxCardAreaRows = srcObj._maxCardAreaRows
        Me._showCaption = srcObj._showCaption
        Me._cardStyle = srcObj._cardStyle
        Me._width = srcObj._width

        If srcObj.ShouldSerializeTag() Then
            Me.tagValue = srcObj.Tag
        End If
    End Sub

    ''' <summary>
    ''' With the ExpandableObjectConverter applied to the class, this empty text is what a property
    ''' grid shows on the collapsed row.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Empty
    End Function

#End Region ' Friend Properties and Methods
End Class 'UltraGridCardSettings
