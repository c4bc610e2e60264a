''' <summary>
''' Object that represents layout information for printing a logical page
''' </summary>
Public Class LogicalPageLayoutInfo

#Region "Private Members"

	''' <summary>
	''' A new instance holds this enum's zero value; Reset sets Auto explicitly instead.
	''' </summary>
	Private clippingOverrideValue As Infragistics.Win.UltraWinGrid.ClippingOverride

	Private headerBorderStyle As UIElementBorderStyle = UIElementBorderStyle.Default
	Private footerBorderStyle As UIElementBorderStyle = UIElementBorderStyle.Default
	Private footerText As String = Nothing
	Private headerText As String = Nothing
	Private pageFooterApp As Appearance = Nothing
	Private pageHeaderApp As Appearance = Nothing
	''' <summary>
	''' The heights start at -1, the same value Reset restores; the getters return it as is.
	''' </summary>
	Private footerHeight As Int32 = -1
	Private headerHeight As Int32 = -1
	Private grid As Infragistics.Win.UltraWinGrid.UltraGrid = Nothing

	''' <summary>
	''' Starts at 0, the same value Reset restores.
	''' </summary>
	Private fitWidth As Int32 = 0
	Private inPrintPageEvent As Boolean = False
	Private appearanceChanged As Boolean = False

#End Region 'Private Members

#Region "Constructor"

	Friend Sub New(ByVal grid As UltraGrid)
		Me.grid = grid

	End Sub


	''' <summary>
	''' Copies through the public getters, so a Default border style comes across as None, and a
	''' missing appearance is first created on this instance and then cloned. The print-event
	''' and changed flags are not copied, so the copy starts with both False.
	''' </summary>
	Friend Function CopyLayout() As LogicalPageLayoutInfo
		Dim newObject As LogicalPageLayoutInfo = New LogicalPageLayoutInfo(Me.grid)

		newObject.headerBorderStyle = Me.PageHeaderBorderStyle
		newObject.footerBorderStyle = Me.PageFooterBorderStyle
		newObject.footerText = Me.PageFooter
		newObject.headerText = Me.PageHeader
		newObject.pageFooterApp = DirectCast(Me.PageFooterAppearance.Clone(), Appearance)
		newObject.pageHeaderApp = DirectCast(Me.PageHeaderAppearance.Clone(), Appearance)
		newObject.footerHeight = Me.PageFooterHeight
		newObject.headerHeight = Me.PageHeaderHeight
		newObject.fitWidth = Me.fitWidth
		newObject.clippingOverrideValue = Me.clippingOverrideValue

		Return newObject
	End Function

#End Region 'Constructor

#Region "Friend Properties"

	''' <summary>
	''' Write-only: while True, the FitWidthToPages and ClippingOverride setters throw.
	''' </summary>
	Friend WriteOnly Property InInitializePrintPageEvent() As Boolean
		Set(ByVal Value As Boolean)
			If Value = Me.inPrintPageEvent Then
				Return
			End If

			Me.inPrintPageEvent = Value
		End Set
	End Property

	Friend ReadOnly Property HasAppearanceChanged() As Boolean
		Get
			Return Me.appearanceChanged
		End Get
	End Property

#End Region 'Friend Properties

#Region "Public Properties"


	''' <summary>
	''' Indicates the number of pages the width of the grid layout is fit to
	''' </summary>
	Public Property FitWidthToPages() As Int32
		Get
			Return Me.fitWidth
		End Get
		Set(ByVal Value As Int32)
			' Checked before the equality test, so even assigning the current value throws
			' during the event.
			If Me.inPrintPageEvent Then
				Throw New ArgumentException(Infragistics.[Shared].StringResources.GetString("LE_ArgumentException_190"))
			End If

			If Me.fitWidth = Value Then
				Return
			End If

			Me.fitWidth = Value

		End Set
	End Property

	''' <summary>
	''' Indicates whether or not clipping should take place during the printing of the grid
	''' </summary>
	Public Property ClippingOverride() As Infragistics.Win.UltraWinGrid.ClippingOverride
		Get
			Return Me.clippingOverrideValue
		End Get
		Set(ByVal Value As Infragistics.Win.UltraWinGrid.ClippingOverride)
			If Me.inPrintPageEvent Then
				Throw New ArgumentException(Infragistics.[Shared].StringResources.GetString("LE_ArgumentException_191"))
			End If

			' Rejects integers cast to the enum that match no declared member.
			If Not System.Enum.IsDefined(GetType(Infragistics.Win.UltraWinGrid.ClippingOverride), Value) Then
				Throw New ArgumentException(Infragistics.[Shared].StringResources.GetString("LE_ArgumentException_192"))
			End If

			Me.clippingOverrideValue = Value

		End Set
	End Property

	''' <summary>
	''' Indicates the border style of the grid's page header
	''' </summary>
	Public Property PageHeaderBorderStyle() As UIElementBorderStyle
		Get
			' Default is stored but reported as None, so a caller that sets Default reads back
			' None.
			If Me.headerBorderStyle = UIElementBorderStyle.Default Then
				Return UIElementBorderStyle.None
			End If

			Return Me.headerBorderStyle
		End Get
		Set(ByVal Value As UIElementBorderStyle)
               ' Validation only runs when the value differs from the stored one.
               If Value <> Me.headerBorderStyle Then

                   If Not System.Enum.IsDefined(GetType(UIElementBorderStyle), Value) Then
                       Throw New ArgumentException(Infragistics.[Shared].StringResources.GetString("LE_ArgumentException_163"))
                   End If

                   Me.headerBorderStyle = Value

               End If
		End Set
	End Property

	''' <summary>
	''' Indicates the border style of the grid's page footer
	''' </summary>
	Public Property PageFooterBorderStyle() As UIElementBorderStyle
		Get
			If Me.footerBorderStyle = UIElementBorderStyle.Default Then
				Return UIElementBorderStyle.None
			End If

			Return Me.footerBorderStyle
		End Get
		Set(ByVal Value As UIElementBorderStyle)
			If Value <> Me.footerBorderStyle Then

				If Not System.Enum.IsDefined(GetType(UIElementBorderStyle), Value) Then
					Throw New ArgumentException(Infragistics.[Shared].StringResources.GetString("LE_ArgumentException_163"))
				End If

				Me.footerBorderStyle = Value

			End If
		End Set
	End Property

	''' <summary>
	''' Indicates the text of the grid's page footer
	''' </summary>
	Public Property PageFooter() As String
		Get
			Return Me.footerText
		End Get
		Set(ByVal Value As String)
			' The shared String.Equals accepts Nothing on either side.
			If Not String.Equals(Me.footerText, Value) Then
				Me.footerText = Value

			End If
		End Set
	End Property

	''' <summary>
	''' Indicates the text of the grid's page header
	''' </summary>
	Public Property PageHeader() As String
		Get
			Return Me.headerText
		End Get
		Set(ByVal Value As String)
			If Not String.Equals(Me.headerText, Value) Then
				Me.headerText = Value

			End If
		End Set
	End Property

	''' <summary>
	''' Represents the height of the grid's page footer
	''' </summary>
	Public Property PageFooterHeight() As Int32
		Get
			Return Me.footerHeight
		End Get
		Set(ByVal Value As Int32)
			If Me.footerHeight <> Value Then
				Me.footerHeight = Value

			End If
		End Set
	End Property

	''' <summary>
	''' Represents the height of the grid's page header
	''' </summary>
	Public Property PageHeaderHeight() As Int32
		Get
			Return Me.headerHeight
		End Get
		Set(ByVal Value As Int32)
			If Me.headerHeight <> Value Then
				Me.headerHeight = Value

			End If
		End Set
	End Property

	''' <summary>
	''' Returns or sets the appearance object to be used for the grid's PageFooter
	''' </summary>
	Public Property PageFooterAppearance() As Appearance
		Get
			' Created on first read, with a handler that sets HasAppearanceChanged when any
			' sub-property changes.
			If Me.pageFooterApp Is Nothing Then
				Me.pageFooterApp = New Appearance()

				AddHandler Me.pageFooterApp.SubObjectPropChanged, AddressOf Me.OnSubObjectPropChanged
			End If

			Return Me.pageFooterApp
		End Get
		Set(ByVal Value As Appearance)
			' An appearance assigned here is stored as given; this setter attaches no handler
			' to it.
			If Not Value Is Me.pageFooterApp Then
				Me.pageFooterApp = Value

			End If
		End Set
	End Property

	''' <summary>
	''' Returns or sets the appearance object to be used for the grid's PageHeader
	''' </summary>
	Public Property PageHeaderAppearance() As Appearance
		Get
			If Me.pageHeaderApp Is Nothing Then
				Me.pageHeaderApp = New Appearance()

				AddHandler Me.pageHeaderApp.SubObjectPropChanged, AddressOf Me.OnSubObjectPropChanged
			End If

			Return Me.pageHeaderApp
		End Get
		Set(ByVal Value As Appearance)
			If Not Value Is Me.pageHeaderApp Then
				Me.pageHeaderApp = Value

			End If
		End Set
	End Property


#End Region 'Public Properties

#Region "Friend Methods"

	''' <summary>
	''' Drops both appearance references, so the next getter read creates fresh ones with new
	''' handlers.
	''' </summary>
	Friend Sub Reset()
		Me.headerBorderStyle = UIElementBorderStyle.Default
		Me.footerBorderStyle = UIElementBorderStyle.Default
		Me.footerText = Nothing
		Me.headerText = Nothing
		Me.pageFooterApp = Nothing
		Me.pageHeaderApp = Nothing
		Me.footerHeight = -1
		Me.headerHeight = -1
		Me.fitWidth = 0
		Me.inPrintPageEvent = False
		Me.appearanceChanged = False
		Me.clippingOverrideValue = Infragistics.Win.UltraWinGrid.ClippingOverride.Auto
	End Sub

#End Region 'Friend Methods

#Region "Private Methods"

	''' <summary>
	''' Either appearance raising a change sets the flag; only Reset clears it.
	''' </summary>
	Private Sub OnSubObjectPropChanged(ByVal propChange As Infragistics.[Shared].PropChangeInfo)
		Me.appearanceChanged = True
	End Sub


#End Region 'Private Methods

End Class
