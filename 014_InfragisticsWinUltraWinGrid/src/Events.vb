' Holds the event argument types that grid events hand to handlers for cells, rows, layouts,
' auto-size editing and printing, together with two row and header UI elements, the column filter
' condition logic and small group placement holders. FilterConditionsCollection creates each
' FilterCondition through Add and hooks its change event, so an edit to one condition is reported
' as a change to the whole collection. FilterCondition.Matches reads a row's cell value, coerces
' it and the compare value to comparable types, and hands both to ComparisionPasses. The two print
' argument classes share one LogicalPageLayoutInfo flag, which each constructor sets to a
' different value. Option Compare Text makes the VB Like operator and string comparisons in this
' file case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Drawing.Printing

#Region "CellDataErrorEventArgs"
''' <summary>
''' Arguments for a cell data error; handlers change the three writable flags to decide what happens
''' after the error.
''' </summary>
Public Class CellDataErrorEventArgs
	Inherits EventArgs

	Private _forceExit As Boolean
	Private _stayInEditMode As Boolean
	Private _raiseErrorEvent As Boolean
	Private _restoreOriginalValue As Boolean

	''' <summary>
	''' Defaults are derived from forceExit: forced exit gives StayInEditMode False, otherwise True;
	''' RaiseErrorEvent starts True and RestoreOriginalValue starts False.
	''' </summary>
	Friend Sub New( ByVal forceExit As Boolean )
		Me._forceExit = forceExit


		Me._stayInEditMode = Not forceExit
		Me._raiseErrorEvent = True
		Me._restoreOriginalValue = False
	End Sub

	''' <summary>
	''' Fixed when the arguments are built; only the other flags can be changed by a handler.
	''' </summary>
	Public ReadOnly Property ForceExit() As Boolean
		Get
			Return Me._forceExit
		End Get
	End Property

	Public Property StayInEditMode() As Boolean
		Get
			Return Me._stayInEditMode
		End Get
		Set(ByVal Value As Boolean)
			Me._stayInEditMode = Value
		End Set
	End Property

	Public Property RaiseErrorEvent() As Boolean
		Get
			Return Me._raiseErrorEvent
		End Get
		Set(ByVal Value As Boolean)
			Me._raiseErrorEvent = Value
		End Set
	End Property

	Public Property RestoreOriginalValue() As Boolean
		Get
			Return Me._restoreOriginalValue
		End Get
		Set(ByVal Value As Boolean)
			Me._restoreOriginalValue = Value
		End Set
	End Property

End Class
#End Region ' CellDataErrorEventArgs

#Region "CancelableAutoSizeEditEventArgs"

''' <summary>
''' Cancelable arguments for auto-size editing; the four size properties all start at 0 and handlers
''' may set them.
''' </summary>
Public Class CancelableAutoSizeEditEventArgs
    Inherits CancelEventArgs

    Private aAutoSizeEdit As DefaultableBoolean
    Private nMaxHeight As Integer = 0
    Private nMaxWidth As Integer = 0
    Private nStartHeight As Integer = 0
    Private nStartWidth As Integer = 0

''' <summary>
''' Only the AutoSizeEdit value is taken here; the start and maximum sizes keep their zero defaults
''' until set.
''' </summary>
Public Sub New( ByVal autoSizeEdit As DefaultableBoolean )
Me.aAutoSizeEdit = autoSizeEdit
End Sub

''' <summary>
''' Hidden from editor browsing and marked obsolete as a warning, not an error, so existing callers
''' still compile.
''' </summary>
<EditorBrowsable(EditorBrowsableState.Never), Obsolete("EditControl property is obsolete. Set the Cancel property to true to prevent the cell from performing AutoSizeEdit.", False)> _
Public ReadOnly Property AutoSizeEdit() As DefaultableBoolean
Get
Return Me.aAutoSizeEdit
End Get
End Property

Public Property StartHeight() As Integer
Get
Return Me.nStartHeight
End Get
Set(ByVal value As Integer)
Me.nStartHeight = value
End Set
End Property


Public Property StartWidth() As Integer
Get
Return Me.nStartWidth
End Get
Set(ByVal value As Integer)
Me.nStartWidth = value
End Set
End Property


Public Property MaxHeight() As Integer
Get
Return Me.nMaxHeight
End Get
        Set(ByVal value As Integer)
            Me.nMaxHeight = value
        End Set
    End Property


    Public Property MaxWidth() As Integer
        Get
            Return Me.nMaxWidth
        End Get
        Set(ByVal value As Integer)
            Me.nMaxWidth = value
        End Set
    End Property

End Class
#End Region ' CancelableAutoSizeEditEventArgs


#Region "CancelablePrintEventArgs"
' CancelablePrintEventArgs
' This is the base class for the print events that provide a LogicalPageLayoutInfo.
Public Class CancelablePrintEventArgs
	Inherits CancelEventArgs

	''' <summary>
	''' Base for print events that expose the document and the default logical page layout; both are
	''' fixed once the arguments exist.
	''' </summary>
	Private document As PrintDocument
	Private _defaultLogicalPageLayoutInfo As LogicalPageLayoutInfo

       Public Sub New(ByVal printDocument As PrintDocument, ByVal logicalPageLayoutInfo As LogicalPageLayoutInfo)
           Me.document = printDocument
		Me._defaultLogicalPageLayoutInfo = logicalPageLayoutInfo

		' Clears the shared flag on the layout info; CancelableLogicalPrintPageEventArgs sets the
		' same flag to True, so its value reflects which of the two argument kinds was built last
		' for that object.
		Me._defaultLogicalPageLayoutInfo.InInitializePrintPageEvent = False
	End Sub

	Public ReadOnly Property PrintDocument() As PrintDocument
		Get
			Return Me.document
		End Get
	End Property

	Public ReadOnly Property DefaultLogicalPageLayoutInfo() As LogicalPageLayoutInfo
		Get
			Return Me._defaultLogicalPageLayoutInfo
		End Get
	End Property

End Class

' CancelablePrintPreviewEventArgs
Public Class CancelablePrintPreviewEventArgs
	Inherits CancelablePrintEventArgs

	''' <summary>
	''' Stays Nothing unless a value was passed to the constructor.
	''' </summary>
	Private _printPreviewSettings As PrintPreviewSettings = Nothing

	Public Sub New(ByVal printDocument As PrintDocument, ByVal logicalPageLayoutInfo As LogicalPageLayoutInfo, ByVal printPreviewSettings As PrintPreviewSettings)
		MyBase.New( printDocument, logicalPageLayoutInfo )

		Me._printPreviewSettings = printPreviewSettings
	End Sub


	Public ReadOnly Property PrintPreviewSettings() As PrintPreviewSettings
		Get
			Return Me._printPreviewSettings

		End Get
	End Property

End Class
#End Region ' CancelablePrintEventArgs

#Region "CancelableLogicalPrintPageEventArgs"
''' <summary>
''' Arguments for printing one logical page; apart from the page number and layout info, every
''' property reads the PrintDocument's current settings on each call instead of taking a copy.
''' </summary>
Public Class CancelableLogicalPrintPageEventArgs
	Inherits CancelEventArgs

	Private _logicalPageNumber As Integer
	Private document As PrintDocument
	Private _logicalPageLayoutInfo As LogicalPageLayoutInfo

       Public Sub New(ByVal printDocument As PrintDocument, ByVal logicalPageLayoutInfo As LogicalPageLayoutInfo, ByVal logicalPageNumber As Integer)
           MyBase.New()

           Me._logicalPageLayoutInfo = logicalPageLayoutInfo
		Me._logicalPageNumber = logicalPageNumber
           Me.document = printDocument

           ' Marks the layout info as being inside the page initialization event;
           ' CancelablePrintEventArgs sets it back to False.
           Me._logicalPageLayoutInfo.InInitializePrintPageEvent = True
       End Sub

	Public ReadOnly Property LogicalPageLayoutInfo() As LogicalPageLayoutInfo
		Get
			Return Me._logicalPageLayoutInfo
		End Get
	End Property

	Public ReadOnly Property LogicalPageNumber() As Integer
		Get
			Return Me._logicalPageNumber
		End Get
	End Property

	''' <summary>
	''' Read from PrinterSettings, so it reports the printer's current collate setting.
	''' </summary>
	Public ReadOnly Property Collate() As Boolean
		Get
			Return Me.document.PrinterSettings.Collate
		End Get
	End Property

       Public ReadOnly Property Copies() As Short
           Get
               Return Me.document.PrinterSettings.Copies
           End Get
       End Property

       Public ReadOnly Property DocumentName() As String
           Get
               Return Me.document.DocumentName
           End Get
       End Property

       ''' <summary>
       ''' Margins, orientation and paper size all come from DefaultPageSettings, not from per-page
       ''' settings.
       ''' </summary>
       Public ReadOnly Property MarginTop() As Integer
           Get
               Return Me.document.DefaultPageSettings.Margins.Top
           End Get
       End Property

       Public ReadOnly Property MarginBottom() As Integer
           Get
               Return Me.document.DefaultPageSettings.Margins.Bottom
           End Get
       End Property

       Public ReadOnly Property MarginLeft() As Integer
           Get
               Return Me.document.DefaultPageSettings.Margins.Left
           End Get
       End Property

       Public ReadOnly Property MarginRight() As Integer
           Get
               Return Me.document.DefaultPageSettings.Margins.Right
           End Get
       End Property

       Public ReadOnly Property Landscape() As Boolean
           Get
               Return Me.document.DefaultPageSettings.Landscape
           End Get
       End Property

       Public ReadOnly Property PrintRange() As PrintRange
           Get
               Return Me.document.PrinterSettings.PrintRange
           End Get
       End Property

       Public ReadOnly Property PaperWidth() As Integer
           Get
               Return Me.document.DefaultPageSettings.PaperSize.Width
           End Get
       End Property


       Public ReadOnly Property PaperHeight() As Integer
           Get
               Return Me.document.DefaultPageSettings.PaperSize.Height
           End Get
       End Property

       ''' <summary>
       ''' Returns whether the printer supports color, which is a printer capability rather than a
       ''' page option.
       ''' </summary>
       Public ReadOnly Property PrintColors() As Boolean
           Get
               Return Me.document.PrinterSettings.SupportsColor
           End Get
       End Property

       Public ReadOnly Property PrinterName() As String
           Get
               Return Me.document.PrinterSettings.PrinterName
           End Get
       End Property

   End Class
#End Region ' CancelableLogicalPrintPageEventArgs

#Region "CellEventArgs"
' CellEventArgs - base class for all cell events
'
Public Class CellEventArgs
Inherits EventArgs

''' <summary>
''' The cell is stored as given; neither this class nor CancelableCellEventArgs checks it for
''' Nothing.
''' </summary>
Private _cell As UltraGridCell

Public Sub New(ByVal cell As UltraGridCell)
Me._cell = cell
End Sub

Public ReadOnly Property Cell() As UltraGridCell
Get
Return Me._cell
End Get
End Property

End Class

#End Region  ' CellEventArgs

#Region "CancelableCellEventArgs"
Public Class CancelableCellEventArgs
	Inherits CancelEventArgs

	Private _cell As UltraGridCell

	Public Sub New(ByVal cell As UltraGridCell)
		MyBase.New()
		Me._cell = cell
	End Sub

	Public ReadOnly Property Cell() As UltraGridCell
		Get
			Return Me._cell
		End Get
	End Property

End Class
#End Region  ' CancelableCellEventArgs

#Region "InitializeLayoutEventArgs"
' InitializeLayoutEventArgs
'
Public Class InitializeLayoutEventArgs
	Inherits EventArgs

	Private _layout As UltraGridLayout

	Public Sub New(ByVal layout As UltraGridLayout)
		' A null layout throws ArgumentNullException, so Layout is never Nothing for a constructed
		' instance.
		If layout Is Nothing Then
               Throw New System.ArgumentNullException(Infragistics.Shared.StringResources.GetString("LE_System.ArgumentNullException_125"))
           End If

		Me._layout = layout
	End Sub

	Public ReadOnly Property Layout() As UltraGridLayout
		Get
			Return Me._layout
		End Get
	End Property

End Class
#End Region ' InitializeLayoutEventArgs

#Region "InitializeRowEventArgs"
' InitializeRowEventArgs
'
Public Class InitializeRowEventArgs
	Inherits EventArgs

	Private _row As UltraGridRow
	Private _reInitialize As Boolean

	Public Sub New(ByVal row As UltraGridRow, ByVal reInitialize As Boolean)
		' A null row throws ArgumentNullException; reInitialize is stored unchanged for handlers
		' to read.
		If row Is Nothing Then
               Throw New System.ArgumentNullException(Infragistics.Shared.StringResources.GetString("LE_System.ArgumentNullException_126"))
           End If

		Me._row = row
		Me._reInitialize = reInitialize
	End Sub

	Public ReadOnly Property Row() As Infragistics.Win.UltraWinGrid.UltraGridRow
		Get
			Return Me._row
		End Get
	End Property

	Public ReadOnly Property ReInitialize() As Boolean
		Get
			Return Me._reInitialize
		End Get
	End Property

End Class

''' <summary>
''' Same shape as InitializeRowEventArgs but typed to group-by rows; a null row throws in the same
''' way.
''' </summary>
Public Class InitializeGroupByRowEventArgs
	Inherits EventArgs

	Private _row As UltraGridGroupByRow
	Private _reInitialize As Boolean

	Public Sub New(ByVal row As UltraGridGroupByRow, ByVal reInitialize As Boolean)
		If row Is Nothing Then
               Throw New System.ArgumentNullException(Infragistics.Shared.StringResources.GetString("LE_System.ArgumentNullException_126"))
           End If

		Me._row = row
		Me._reInitialize = reInitialize
	End Sub

	Public ReadOnly Property Row() As Infragistics.Win.UltraWinGrid.UltraGridGroupByRow
		Get
			Return Me._row
		End Get
	End Property

	Public ReadOnly Property ReInitialize() As Boolean
		Get
			Return Me._reInitialize
		End Get
	End Property

End Class
#End Region ' InitializeRowEventArgs

#Region "ExpansionIndicatorUIElement"
' ExpansionIndicatorUIElement
'
Public Class ExpansionIndicatorUIElement
	Inherits Infragistics.Win.ExpansionIndicatorUIElement

	''' <summary>
	''' Open state is read from the row's Expanded value each time.
	''' </summary>
	Public Overrides ReadOnly Property IsOpen() As Boolean
		Get
			Return Me.Row.Expanded
		End Get
	End Property


	''' <summary>
	''' Constructor.
	''' </summary>
	''' <param name="parent">Parent element.</param>
	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' Flips expansion for the row that owns this indicator.
	''' </summary>
	Protected Overrides Sub Toggle()

		Dim row As UltraGridRow = Me.Row

		' Give the controls on the active cell a chance to update their values
		'
		If Not row.Layout.ActiveCell Is Nothing Then
			' Leaving edit mode first lets the active cell commit its editor value before rows
			' expand or collapse.
			row.Layout.ActiveCell.ExitEditMode()
		End If

		' The new value is based on ShowAsExpanded rather than Expanded, so the toggle follows
		' what the user currently sees.
		row.Expanded = Not row.ShowAsExpanded
	End Sub

	''' <summary>
	''' Expansion is allowed only when the row's band is expandable.
	''' </summary>
	Protected Overrides ReadOnly Property CanExpand() As Boolean
		Get
			Return Me.Row.Band.Expandable
		End Get
	End Property

	''' <summary>
	''' Expandable bands get window colors and others get control colors, so non-expandable
	''' indicators look disabled.
	''' </summary>
	Protected Overrides Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)

		If Me.Row.Band.Expandable = True Then
			appearance.BackColor = SystemColors.Window
			appearance.ForeColor = SystemColors.WindowText
		Else
			appearance.BackColor = SystemColors.Control
			appearance.ForeColor = SystemColors.ControlDark
		End If

		' Inset and Raised connector styles use the system dark control color for the border;
		' every other style uses the layout's connector color.
		Select Case Me.Row.Layout.RowConnectorStyle
			Case RowConnectorStyle.Inset, RowConnectorStyle.Raised
				appearance.BorderColor = SystemColors.ControlDark
			Case Else
				appearance.BorderColor = Me.Row.Layout.RowConnectorColor
		End Select

	End Sub

	' The parent of this element is always a row element, so the row
	' is taken from the parent's context.
	'
	Public ReadOnly Property Row() As UltraGridRow
		Get
			Return CType(Me.Parent.GetContext( GetType(UltraGridRow) ), UltraGridRow)
		End Get
	End Property

End Class
#End Region ' ExpansionIndicatorUIElement

#Region "FilterCondition"
<Serializable()> _
Public Class FilterCondition
	Inherits Infragistics.Shared.SubObjectBase
	Implements System.Runtime.Serialization.ISerializable


	''' <summary>
	''' Owning collection, which supplies Column; Matches and the filter conversion logic depend on
	''' it.
	''' </summary>
	Private _parentCollection As FilterConditionsCollection = Nothing

	''' <summary>
	''' Operator that ComparisionPasses switches on.
	''' </summary>
	Private _comparisionOperator As FilterComparisionOperator
	Private _compareValue As Object = Nothing

	' Regular expression cache.
	'
	Private _cachedRegex As System.Text.RegularExpressions.Regex = Nothing
	''' <summary>
	''' Pattern text of _cachedRegex; the cached Regex is reused only while a new pattern string
	''' equals this one.
	''' </summary>
	Private _cachedRegexSource As String = Nothing

	''' <summary>
	''' The parent is required and the operator must be a defined enum value, otherwise an exception
	''' is thrown before any field is set.
	''' </summary>
	Friend Sub New(ByVal parentCollection As FilterConditionsCollection, _
		ByVal comparisionOperator As FilterComparisionOperator, _
		ByVal compareValue As Object)
           If parentCollection Is Nothing Then
               Throw New ArgumentNullException(Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_43"), Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_328"))
           End If
           'check if we have a valid enum
           If Not [Enum].IsDefined(GetType(FilterComparisionOperator), comparisionOperator) Then
               Throw New InvalidEnumArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_129"), CInt(comparisionOperator), GetType(FilterComparisionOperator))
           End If
           Me._comparisionOperator = comparisionOperator
           Me._compareValue = compareValue
           Me._parentCollection = parentCollection

       End Sub

       ''' <summary>
       ''' Reads entries by name, so their order does not matter and unknown names are skipped; the
       ''' parent collection is not restored here.
       ''' </summary>
       Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
           For Each de As SerializationEntry In info

               Select Case de.Name
                   Case "CompareValue"
                       Me._compareValue = Infragistics.Shared.Serialization.Utils.DeserializeObjectProperty(de)
                   Case "ComparisionOperator"
                       ' The current field value is passed as the fallback when the entry cannot
                       ' be read.
                       Me._comparisionOperator = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(de, GetType(FilterComparisionOperator), Me._comparisionOperator), FilterComparisionOperator)
                   Case "Tag"
                       MyBase.DeserializeTag(de)
               End Select
           Next de
       End Sub

       Public Property ComparisionOperator() As FilterComparisionOperator
           Get
               Return Me._comparisionOperator
           End Get
           Set(ByVal Value As FilterComparisionOperator)
               ' Validation and the change notification run only when the value actually differs,
               ' so setting the same operator is silent.
               If Value <> Me._comparisionOperator Then
                   'check if we have a valid enum
                   If Not [Enum].IsDefined(GetType(FilterComparisionOperator), Value) Then
                       Throw New InvalidEnumArgumentException(Infragistics.Shared.StringResources.GetString("LE_ArgumentException_104"), CInt(Value), GetType(FilterComparisionOperator))
                   End If
                   Me._comparisionOperator = Value

                   Me.NotifyPropChange(PropertyIds.ComparisionOperator)
               End If
           End Set
       End Property

       Public Property CompareValue() As Object
           Get
               Return Me._compareValue
           End Get
           Set(ByVal Value As Object)
               ' Compared by reference, so assigning a different object with an equal value still
               ' raises a notification.
               If Value IsNot Me._compareValue Then
                   Me._compareValue = Value

                   Me.NotifyPropChange(PropertyIds.CompareValue)

               End If
           End Set
       End Property

       Private ReadOnly Property ParentCollection() As FilterConditionsCollection
           Get
               Return Me._parentCollection
           End Get
       End Property

       Friend ReadOnly Property Column() As UltraGridColumn
           Get
               Return Me.ParentCollection.Column
           End Get
       End Property

       ''' <summary>
       ''' Writes the Tag, the operator and the compare value under the names the deserialization
       ''' constructor looks for.
       ''' </summary>
       Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
           info.AssemblyName = Infragistics.Win.AssemblyRef.Name

           MyBase.SerializeTag(info)

           Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "ComparisionOperator", Me.ComparisionOperator)
           Infragistics.Shared.Serialization.Utils.SerializeObjectProperty(info, "CompareValue", Me.CompareValue)
       End Sub

       ''' <summary>
       ''' Copies fields directly, so no property change notifications are raised; the Tag is taken
       ''' only when the source has one to serialize.
       ''' </summary>
       Friend Sub CopyFrom(ByVal filterCondition As FilterCondition)
           If filterCondition.ShouldSerializeTag() Then
               Me.tagValue = filterCondition.tagValue
           End If
           _comparisionOperator = filterCondition._comparisionOperator
           _compareValue = filterCondition._compareValue

           ' Clear the regex cache.
           _cachedRegex = Nothing
           _cachedRegexSource = Nothing
       End Sub

       ' Cache of the last converted compare value.
       '
       Dim lastConvertedItem_ As Object = Nothing, lastConvertedItemType_ As Type = Nothing
       ''' <summary>
       ''' Conversion cache for the compare value, keyed on the exact object reference and the
       ''' column's DataType; lastConvertedItemIsValidConversion_ records whether the conversion
       ''' returned a value.
       ''' </summary>
       Dim lastConvertedItemIsValidConversion_ As Boolean = False
       Dim cachedConvertedNonTextItem_ As Object

       ''' <summary>
       ''' Returns whether the row satisfies this condition, first coercing the row value and the
       ''' compare value to comparable types unless the operator is Match or Like.
       ''' </summary>
       Friend Function Matches(ByVal row As UltraGridRow) As Boolean

           Dim filterColumn As UltraGridColumn = Me.Column
           ' With no column, or a row from another band, the condition does not apply and the row
           ' passes.
           If filterColumn Is Nothing Then
               Return True
           End If

           If filterColumn.Band IsNot row.Band Then
               Return True
           End If

           'GET the value from the given row.
           Dim dataValue As Object = UltraGridBand.GetItem(row, filterColumn)
           ' A column used as the compare value is replaced by that column's value in the same
           ' row, so a condition can compare two cells of one row.
           Dim filterValue As Object = Me.CompareValue

           ' If the compare value is a UltraGridColumn then get that column's value from
           ' this row and compare with this filter condition.
           '
           If Not filterValue Is Nothing AndAlso TypeOf filterValue Is UltraGridColumn Then _
               filterValue = UltraGridBand.GetItem(row, _
               CType(filterValue, UltraGridColumn))

           ' Match and Like skip all coercion because ComparisionPasses works on the string forms
           ' of both values for them.
           If FilterComparisionOperator.Match <> Me.ComparisionOperator AndAlso FilterComparisionOperator.[Like] <> Me.ComparisionOperator Then
               Dim comparesByDisplayText As Boolean = True

               'make the comparison on the item columns owner
               If Not Me.Column.Editor Is Nothing AndAlso Not Me.Column.Editor.ComparesByValue(Me.Column.EditorOwnerInfo, Nothing) Then
                   If Not filterValue Is Nothing AndAlso Not TypeOf filterValue Is DBNull Then filterValue = filterValue.ToString()
                   If Not dataValue Is Nothing AndAlso Not TypeOf dataValue Is DBNull Then dataValue = dataValue.ToString()
                   comparesByDisplayText = False
               End If

               ' Conversion runs only when both values are non-null, neither is DBNull and their
               ' types differ.
               If comparesByDisplayText Then
                   ' If either item is null or both are of the same type, no conversion is needed.
                   '
                   If Not filterValue Is Nothing AndAlso Not dataValue Is Nothing AndAlso _
                       Not TypeOf filterValue Is DBNull AndAlso Not TypeOf dataValue Is DBNull AndAlso _
                       Not filterValue.GetType() Is dataValue.GetType() Then

                       If Not filterValue.GetType() Is Column.DataType Then
                           Dim convertedValuePossible As Object

                           ' On a cache hit with a failed earlier conversion the compare value is
                           ' left unconverted; since the compare value is usually the same stored
                           ' object for every row, each row after the first is a hit.
                           If lastConvertedItemType_ Is Column.DataType AndAlso lastConvertedItem_ Is filterValue Then
                               If lastConvertedItemIsValidConversion_ AndAlso Not cachedConvertedNonTextItem_ Is Nothing Then
                                   filterValue = cachedConvertedNonTextItem_
                               End If
                           Else
                               ' Example: with an Integer column and a compare value of the string
                               ' "5", a non-null result from ConvertValueToDataType replaces "5";
                               ' a Nothing result leaves the string and marks the conversion
                               ' invalid.
                               convertedValuePossible = Column.ConvertValueToDataType(filterValue)

                               lastConvertedItem_ = filterValue
                               lastConvertedItemType_ = Column.DataType
                               lastConvertedItemIsValidConversion_ = convertedValuePossible IsNot Nothing
                               If Not convertedValuePossible Is Nothing Then filterValue = convertedValuePossible
                               ' Holds the converted value, or the original when conversion
                               ' failed, for later rows that reuse the same compare object.
                               cachedConvertedNonTextItem_ = filterValue
                           End If
                       End If

                       ' Convert the data value to the column's data type if the types don't match.
                       If Not dataValue.GetType() Is Column.DataType Then
                           ' The row value is converted on every call, with no cache; a Nothing
                           ' result keeps the original value.
                           Dim convDataValue As Object = Column.ConvertValueToDataType(dataValue)
                           If Not convDataValue Is Nothing Then dataValue = convDataValue
                       End If

                       ' If still they dont match, convert both items to strings and compare.
                       If Not dataValue.GetType() Is filterValue.GetType() Then
                           ' As a last resort both sides are compared as strings, so for example a
                           ' Decimal row value and a Double compare value compare by their text.
                           dataValue = dataValue.ToString()
                           filterValue = filterValue.ToString()
                       End If
                   End If
               End If
           End If

           'do the comparision between the filtervalue and value of the given column
           Dim retValue As Boolean = Me.ComparisionPasses(dataValue, filterValue)


           Return retValue

       End Function

       ''' <summary>
       ''' All ordering operators go through RowsCollection.CompareValues, so filtering and row
       ''' sorting share one comparison rule.
       ''' </summary>
       Private Function RowsCollectionCompare(ByVal value1 As Object, ByVal value2 As Object) As Integer
           Return RowsCollection.CompareValues(value1, value2)
       End Function

       ''' <summary>
       ''' Applies the operator to two already coerced values; an operator with no case leaves the
       ''' initial True, so the row passes.
       ''' </summary>
       Private Function ComparisionPasses(ByVal comparedValue As Object, ByVal filterValue As Object) As Boolean
           Dim retValue As Boolean = True

           Select Case Me.ComparisionOperator
               ' Two Nothing values are equal without calling CompareValues; any other pair is
               ' equal when CompareValues returns 0.
               Case FilterComparisionOperator.Equals

                   ' RowsCollectionCompare takes care of special cases such as DBNull.
                   '
                   retValue = ((comparedValue Is Nothing AndAlso filterValue Is Nothing) OrElse _
                       0 = RowsCollectionCompare(comparedValue, filterValue))


               ' GreaterThan and the three following operators only test the sign of
               ' CompareValues, for example a result of 1 passes GreaterThan and
               ' GreaterThanOrEqualTo.
               Case FilterComparisionOperator.GreaterThan

                   retValue = (RowsCollectionCompare(comparedValue, filterValue) > 0)


               Case FilterComparisionOperator.GreaterThanOrEqualTo

                   retValue = (RowsCollectionCompare(comparedValue, filterValue) >= 0)


               Case FilterComparisionOperator.LessThan

                   retValue = (RowsCollectionCompare(comparedValue, filterValue) < 0)

               Case FilterComparisionOperator.LessThanOrEqualTo

                   retValue = (RowsCollectionCompare(comparedValue, filterValue) <= 0)

               ' Uses the VB Like operator on both string forms; a Nothing on either side fails.
               Case FilterComparisionOperator.[Like]

                   ' Use the sql 'like' logic for the Like comparision operator.
                   '
                   If Not comparedValue Is Nothing AndAlso Not filterValue Is Nothing Then
                       ' Because of Option Compare Text this pattern match ignores case, so "ABC"
                       ' Like "a*" is True.
                       retValue = comparedValue.ToString() Like filterValue.ToString()

                   Else
                       retValue = False
                   End If

               Case FilterComparisionOperator.Match

                   ' Match comparision operator that is analogous to Sql Like operator except that
                   ' it takes regular expressions.
                   '
                   retValue = False

                   ' Either side being Nothing leaves the result False; a Regex object as the
                   ' compare value is used directly.
                   If Not comparedValue Is Nothing AndAlso Not filterValue Is Nothing Then
                       Dim regex As System.Text.RegularExpressions.Regex = TryCast(filterValue, System.Text.RegularExpressions.Regex)
                       If regex Is Nothing Then
                           ' Any other compare value is treated as pattern text and compiled once,
                           ' then served from the cache while the text is unchanged.
                           Dim regexStr As String = filterValue.ToString()
                           If Not regexStr Is Nothing Then
                               If Not Me._cachedRegex Is Nothing AndAlso Not Me._cachedRegexSource Is Nothing AndAlso _
                                   Me._cachedRegexSource.Equals(regexStr) Then
                                   regex = Me._cachedRegex
                               Else
                                   ' Pattern text that is not a valid regular expression makes the
                                   ' Regex constructor throw ArgumentException, which this method
                                   ' lets propagate.
                                   regex = New System.Text.RegularExpressions.Regex(regexStr)
                                   ' Cache the regex.
                                   Me._cachedRegex = regex
                                   Me._cachedRegexSource = regexStr
                               End If
                           End If
                       End If

                       ' IsMatch searches anywhere in the row text unless the pattern itself is
                       ' anchored.
                       If Not regex Is Nothing Then
                           retValue = regex.IsMatch(comparedValue.ToString())
                       End If
                   End If


               Case FilterComparisionOperator.NotEquals

                   ' Exactly one side being Nothing counts as not equal without calling
                   ' CompareValues; otherwise the values differ when CompareValues is non-zero.
                   retValue = ((Nothing Is comparedValue) <> (Nothing Is filterValue) OrElse _
                       0 <> RowsCollectionCompare(comparedValue, filterValue))

           End Select


           Return retValue

       End Function 'ComparisionPasses

   End Class 'FilterCondition
#End Region  ' FilterCondition

#Region "FilterConditionsCollection"
' FilterConditionsCollection
'
' The collection of filter conditions of a ColumnFilter.
'

<Serializable()> _
Public Class FilterConditionsCollection
	Inherits Infragistics.Shared.SubObjectsCollectionBase
	Implements System.Runtime.Serialization.ISerializable


	''' <summary>
	''' Owning column filter, through which the conditions reach their column.
	''' </summary>
	Private _columnFilter As ColumnFilter = Nothing

       ''' <summary>
       ''' A null column filter throws ArgumentNullException.
       ''' </summary>
       Friend Sub New(ByVal columnFilter As ColumnFilter)
           If columnFilter Is Nothing Then
               Throw New ArgumentNullException(Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_130"), Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_329"))
           End If

           Me._columnFilter = columnFilter
       End Sub

       ''' <summary>
       ''' Rebuilds the items from entries whose type is FilterCondition, adding each with
       ''' InternalAdd; other entries are read only for the Tag.
       ''' </summary>
       Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
           For Each de As SerializationEntry In info
               If de.ObjectType Is GetType(FilterCondition) Then
                   Dim item As FilterCondition = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(de, GetType(FilterCondition), Nothing), FilterCondition)
                   If Not item Is Nothing Then MyBase.InternalAdd(item)
               Else
                   Select Case de.Name
                       Case "Tag"
                           MyBase.DeserializeTag(de)
                   End Select
               End If
           Next de
       End Sub

	#Region "Properties"

	Friend ReadOnly Property ColumnFilter() As ColumnFilter
		Get
			Return Me._columnFilter
		End Get
	End Property 'columnFilter

	Friend ReadOnly Property Column() As UltraGridColumn
		Get
			Return Me.ColumnFilter.Column
		End Get
	End Property 'column

	''' <summary>
	''' Starting capacity passed to the base collection.
	''' </summary>
	Protected Overrides ReadOnly Property InitialCapacity() As Integer
		Get
			Return 2
		End Get
	End Property

	''' <summary>
	''' Reported as read-only even though Add, Remove and Clear change the contents.
	''' </summary>
	Public Overrides ReadOnly Property IsReadOnly() As Boolean
		Get
			Return True
		End Get
	End Property 'IsReadOnly

	#End Region ' Properties

	''' <summary>
	''' Any change inside one condition is forwarded as a single FilterConditions change of the
	''' collection.
	''' </summary>
	Protected Overrides Sub OnSubObjectPropChanged(ByVal propChange As Infragistics.Shared.PropChangeInfo)
		Me.NotifyPropChange(PropertyIds.FilterConditions)
	End Sub

	''' <summary>
	''' Each condition is stored under its index as the entry name, for example "0" and "1" for two
	''' conditions.
	''' </summary>
	Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
		info.AssemblyName = Infragistics.Win.AssemblyRef.Name

		MyBase.SerializeTag(info)

		' Serialize each condition
		For i As Integer = 0 To Count - 1
			Infragistics.Shared.Serialization.Utils.SerializeProperty(info, i.ToString(), Me.Item(i))
		Next i

	End Sub

	''' <summary>
	''' Replaces the contents with new conditions built from the source's operators and compare
	''' values; the source's condition objects and their tags are not reused.
	''' </summary>
	Friend Sub CopyFrom(ByVal conditions As FilterConditionsCollection)
		If conditions.ShouldSerializeTag() Then
			Me.tagValue = conditions.tagValue
		End If

		Me.Clear()
		For i As Integer = 0 To conditions.Count - 1
			Me.Add(conditions.Item(i).ComparisionOperator, conditions.Item(i).CompareValue)
		Next i
	End Sub

	''' <summary>
	''' Building the condition checks the operator, so an undefined value throws before anything is
	''' added.
	''' </summary>
	Public Function Add(ByVal comparisionOperator As FilterComparisionOperator, ByVal compareValue As Object) As FilterCondition
		Dim retVal As FilterCondition = New FilterCondition(Me, comparisionOperator, compareValue)

		MyBase.InternalAdd(retVal)

		' Alert our listeners
		AddHandler retVal.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler

		' Notifies after the item is added and hooked, so listeners see it in the collection.
		Me.NotifyPropChange(PropertyIds.Add)

		Return retVal
	End Function

	Public Sub Clear()
		' An empty collection raises no Clear notification.
		If Me.Count > 0 Then
			' Unhook the event handler of each object contained in the collection
			For i As Integer = 0 To Me.Count - 1
				' Each handler is removed first so cleared conditions no longer report changes to
				' this collection.
				Dim target As FilterCondition = Me.Item(i)

				RemoveHandler target.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
			Next i

			' now do the real clear
			MyBase.InternalClear()

			Me.NotifyPropChange(PropertyIds.Clear)
		End If
	End Sub

	''' <summary>
	''' Looks the condition up by index and then removes it by reference through Remove.
	''' </summary>
	Public Sub RemoveAt(ByVal index As Integer)
		Me.Remove(Me.Item(index))
	End Sub

	Public Sub Remove(ByVal filterCondition As FilterCondition)
		' The handler is unhooked only for a contained condition; InternalRemove and the Remove
		' notification run either way.
		If Me.Contains(filterCondition) Then
			RemoveHandler filterCondition.SubObjectPropChanged, MyBase.SubObjectPropChangeHandler
		End If

		MyBase.InternalRemove(filterCondition)

		Me.NotifyPropChange(PropertyIds.Remove)
	End Sub

       Default Public ReadOnly Property Item(ByVal index As Integer) As FilterCondition
           Get
               Return DirectCast(MyBase.GetItem(index), FilterCondition)
           End Get
       End Property

       ''' <summary>
       ''' Typed overload that delegates to the base CopyTo.
       ''' </summary>
       Public Overloads Sub CopyTo(ByVal array As FilterCondition(), ByVal index As Integer)
           MyBase.CopyTo(array, index)
       End Sub

   End Class
#End Region ' FilterConditionsCollection

#Region "FilterDropDownButtonUIElement"
   ' FilterDropDownButtonUIElement
'
Public Class FilterDropDownButtonUIElement
	Inherits UIElement


	''' <summary>
	''' Button in a column header that opens the filter drop-down; its border shows hover and
	''' dropped-down states and its image shows whether a filter is active.
	''' </summary>
	Public Sub New(ByVal parent As UIElement)
		MyBase.New(parent)
	End Sub

	''' <summary>
	''' Header found through the element context, searching up through ancestors; it can be Nothing.
	''' </summary>
	Private ReadOnly Property Header() As HeaderBase
		Get
               Return DirectCast(Me.GetContext(GetType(HeaderBase), True), HeaderBase)
		End Get
	End Property


	''' <summary>
	''' Recomputed on each paint from the current mouse position and drop-down state instead of
	''' being stored.
	''' </summary>
	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			Dim header As HeaderBase = Me.Header
			Dim grid As UltraGrid = Nothing
			If Not header Is Nothing Then
				grid = TryCast(header.Band.Layout.Grid, UltraGrid)
			End If

			' No grid or design mode gives no border.
			If grid Is Nothing OrElse grid.DesignMode Then
				Return UIElementBorderStyle.None
			End If

			Dim mouseHover As Boolean = False
			Dim hasDropdown As Boolean = False
			Dim headerUI As ColumnHeader.FilterOwner

			If grid.HasFilterDropDown Then
				headerUI = TryCast(grid.FilterDropDown.Owner, ColumnHeader.FilterOwner)
				' The drop-down counts only when it is open and its owner is this element's
				' header, so an open list on another column does not change this button.
				hasDropdown = Not headerUI Is Nothing AndAlso CType(grid.FilterDropDown, IValueList).IsDroppedDown AndAlso headerUI.ColumnHeader Is header
			End If

			Dim s As UIElementBorderStyle = UIElementBorderStyle.None
			' The screen mouse position is converted to the control's coordinates before hit
			' testing.
			Dim mousePosition As Point = Me.Control.PointToClient(System.Windows.Forms.Control.MousePosition)

			If Me.PointInElement(mousePosition) Then
				mouseHover = True
			End If

			' An open drop-down takes priority over hover: open gives InsetSoft, hover alone gives
			' RaisedSoft, otherwise None.
			If hasDropdown Then
				s = UIElementBorderStyle.InsetSoft
			ElseIf mouseHover Then
				s = UIElementBorderStyle.RaisedSoft
			End If

			Return s

		End Get
	End Property

	''' <summary>
	''' Draws the filter image centered in the button, shrinking it to fit and recoloring the
	''' layout's built-in resource images to the header colors.
	''' </summary>
	Protected Overrides Sub DrawForeground(ByRef drawParams As UIElementDrawParams)
		Dim header As HeaderBase = Me.Header
		If header Is Nothing Then
			Return
		End If

		Dim layout As UltraGridLayout = header.Band.Layout
		If layout Is Nothing Then
			Return
		End If

		Dim r As System.Drawing.Rectangle = Me.Rect
		' Deflate by the border width.
		Dim inflate As Integer = layout.GetBorderWidth(UIElementBorderStyle.RaisedSoft)
		' Inflating by a negative width shrinks each side, so the image stays inside the border.
		r.Inflate(-inflate, -inflate)
		Dim colHeader As ColumnHeader = TryCast(header, ColumnHeader)
		Dim filtered As Boolean = False
		Dim [is] As System.Drawing.Image
		
		' If filtered, show the filtered image.
		If Not colHeader Is Nothing Then
			' The active-filter check uses the rows collection from the context, so the same
			' column can show different images in different row collections.
			Dim rows As RowsCollection = DirectCast(Me.GetContext(GetType(RowsCollection), True), RowsCollection)
			
			If colHeader.HasActiveColumnFilter(rows) Then
				filtered = True
			End If
		End If

		' Use the image defined on the Layout
		'
		If filtered Then
			[is] = layout.FilterDropDownButtonImageActive
		Else
			[is] = layout.FilterDropDownButtonImage
		End If

		' Don't draw anything if the image is null.
		If [is] Is Nothing Then
			Return
		End If

		Dim isWidth As Integer = [is].Width
		Dim isHeight As Integer = [is].Height

		' Only oversized images are scaled, keeping their aspect ratio; smaller images are drawn
		' at their own size.
		If isWidth > r.Width OrElse isHeight > r.Height Then
			' Example: a 16x8 image in an 11x11 area gives ratio min(11/16, 11/8) = 0.6875, so
			' 11x5 after truncation.
			Dim ratio As Double = System.Math.Min(CType(r.Width, Double) / isWidth, CType(r.Height, Double) / isHeight)
			isWidth = CInt(Fix(ratio * isWidth))
			isHeight = CInt(Fix(ratio * isHeight))
		End If

		' Centers with integer division; continuing the example, the 11x5 image is offset 0 across
		' and (11 - 5) \ 2 = 3 down.
		Dim isRect As System.Drawing.Rectangle = New System.Drawing.Rectangle(r.X + (r.Width - isWidth) \ 2, r.Y + (r.Height - isHeight) \ 2, isWidth, isHeight)

		' If the image is from the resource, then convert it to the foreground color
		' of the element's appearance.
		'
		If Object.ReferenceEquals([is], layout.FilterDropDownButtonImageFromResource) OrElse Object.ReferenceEquals([is], layout.FilterDropDownButtonImageFromResourceActive) Then
			' Colors left unset by the header's resolved appearance fall back to system colors so
			' every remap has a color.
			Dim appearance As AppearanceData = New AppearanceData
			Dim flags As AppearancePropFlags = AppearancePropFlags.BackColor Or AppearancePropFlags.ForeColor Or AppearancePropFlags.BackColorDisabled Or AppearancePropFlags.ForeColorDisabled

			colHeader.ResolveAppearance(appearance, flags)

			If Not appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) Then
				appearance.BackColor = SystemColors.Control
			End If

			If Not appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor) Then
				appearance.ForeColor = SystemColors.WindowText
			End If

			If Not appearance.HasPropertyBeenSet(AppearancePropFlags.BackColorDisabled) Then
				appearance.BackColorDisabled = SystemColors.Control
			End If

			If Not appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColorDisabled) Then
				appearance.ForeColorDisabled = SystemColors.WindowText
			End If

			' Get the forecolor and shades of the color.
			'
			Dim ia As System.Drawing.Imaging.ImageAttributes = New System.Drawing.Imaging.ImageAttributes
			' The map has one entry for the active image, which only remaps black, and four
			' entries for the normal image, which also remaps its gray tones.
			Dim cm As System.Drawing.Imaging.ColorMap()
			Dim index As Integer = 0
			Dim colorMap As System.Drawing.Imaging.ColorMap

			' set up the color map
			' 
			cm = New System.Drawing.Imaging.ColorMap((If((filtered), 1, 4)) - 1) {}

			' Represent the color of the text.
			colorMap = New System.Drawing.Imaging.ColorMap

			' Black pixels of the resource image take the header's fore color.
			colorMap.OldColor = Color.FromArgb(0, 0, 0)
			colorMap.NewColor = appearance.ForeColor
			cm(index) = colorMap
			index += 1

			If Not filtered Then
				' Represent the shadow.
				colorMap = New System.Drawing.Imaging.ColorMap
				colorMap.OldColor = Color.FromArgb(120, 120, 120)
				' The gray shades are derived from the fore color by the layout's darken helper,
				' and the lightest one from the back color.
				colorMap.NewColor = Infragistics.Win.UltraWinGrid.UltraGridLayout.DarkenColor(appearance.ForeColor, 120)
				cm(index) = colorMap
				index += 1

				' Represent the highlight.
				colorMap = New System.Drawing.Imaging.ColorMap
				colorMap.OldColor = Color.FromArgb(220, 220, 220)
				colorMap.NewColor = Infragistics.Win.UltraWinGrid.UltraGridLayout.DarkenColor(appearance.ForeColor, 220)
				cm(index) = colorMap
				index += 1

				' Represent the between color.
				colorMap = New System.Drawing.Imaging.ColorMap
				colorMap.OldColor = Color.FromArgb(240, 240, 240)
				colorMap.NewColor = Infragistics.Win.UltraWinGrid.UltraGridLayout.AdjustColor(appearance.BackColor, 20)
				cm(index) = colorMap
				index += 1
			End If

			' Set transparent color.
			ia.SetColorKey((Color.FromArgb(255, 255, 255)), (Color.FromArgb(255, 255, 255)))
			
			' Set colormap.
			ia.SetRemapTable(cm)
			' The color key makes white pixels transparent while the remap table swaps the listed
			' colors during this one draw.
			drawParams.DrawImage([is], isRect, New Rectangle(Point.Empty, isRect.Size), ia)
			' The ImageAttributes is disposed right after drawing, and the method returns so the
			' image is not drawn a second time.
			If Not ia Is Nothing Then ia.Dispose()
			ia = Nothing

			Return
		End If

		' Draw the Glyph image.
		drawParams.DrawImage([is], isRect, New Rectangle(Point.Empty, isRect.Size), Nothing)
	End Sub

	''' <summary>
	''' Empty overrides so this element paints no back color, background image or focus rectangle;
	''' only the border and image appear.
	''' </summary>
	Protected Overrides Sub DrawBackColor(ByRef drawParams As UIElementDrawParams)
	End Sub


	Protected Overrides Sub DrawImageBackground(ByRef drawParams As UIElementDrawParams)

	End Sub


	Protected Overrides Sub DrawFocus(ByRef drawParams As UIElementDrawParams)

	End Sub


	''' <summary>
	''' Entering and leaving repaint the element so BorderStyle is re-evaluated for the hover state.
	''' </summary>
	Protected Overrides Sub OnMouseEnter()
		MyBase.OnMouseEnter()

		Me.Invalidate()
	End Sub

	Protected Overrides Sub OnMouseLeave()
		MyBase.OnMouseLeave()

		Me.Invalidate()
	End Sub


	''' <summary>
	''' Handles a press on the button; it returns True on every path, so the press is always
	''' reported as handled.
	''' </summary>
	Protected Overrides Function OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal adjustableArea As Boolean, ByRef captureMouseForElement As Infragistics.Win.UIElement) As Boolean

		Dim header As HeaderBase = Me.Header

		' If the active cell is in edit mode and ExitEditMode returns True, the press ends here
		' and the header is not told about the click.
		If Not header Is Nothing AndAlso Not header.Band.Layout.ActiveCell Is Nothing AndAlso header.Band.Layout.ActiveCell.IsInEditMode AndAlso header.Band.Layout.ActiveCell.ExitEditMode() Then
			Return True
		End If

		' A disabled button skips the header notification but still takes the press.
		If Me.Enabled Then
			If header Is Nothing Then
				Return True
			End If

			' Whether Ctrl is held is passed with the header element, so the header can tell a
			' plain click from a Ctrl click.
			Dim headerElement As HeaderUIElement = DirectCast(Me.GetAncestor(GetType(HeaderUIElement)), HeaderUIElement)
			If Not headerElement Is Nothing Then
				' Pass along whether the CTRL modifier key is currently pressed down.
				' 
				header.SetUIElementState(headerElement, (Keys.Control And System.Windows.Forms.Control.ModifierKeys) = Keys.Control)
			End If
		End If
			' Always capture the mouse down for the button.
		captureMouseForElement = Nothing
		' Repainting updates the border to the pressed or dropped-down look.
		Me.Invalidate()

		Return True
	End Function


	''' <summary>
	''' Shared and not ReadOnly, so an assignment anywhere changes it for every caller.
	''' </summary>
	Friend Shared DefaultButtonSize As Integer = 13
End Class
#End Region ' FilterDropDownButtonUIElement

''' <summary>
''' Plain holder of public fields describing a group's visible position and level range.
''' </summary>
Friend Class GroupLayoutState

    Public _posChangedHandler As PosChanged
    Public _group As UltraGridGroup
    Public _firstVisiblePos As Integer
    Public _lastVisiblePos As Integer
    Public _firstLevel As Integer
    Public _lastLevel As Integer

End Class

#Region "GroupPlacement"
' Group placement info
'
Friend Class GroupPlacement
	' visible position
	Private _visiblePos As Short

	''' <summary>
	''' Level and visible position are Short, so callers must keep them within the Short range.
	''' </summary>
	Private _level As Short
	Private _group As UltraGridGroup

	''' <summary>
	''' A new placement starts at position 0, level 0 and no group.
	''' </summary>
	Public Sub New()
		_visiblePos = 0
		_level = 0
		_group = Nothing
	End Sub

       Public Property Group() As UltraGridGroup
           Get
               Return _group
           End Get
           Set(ByVal Value As UltraGridGroup)
               _group = Value
           End Set
       End Property

       Public Property VisiblePos() As Short
           Get
               Return _visiblePos
           End Get
           Set(ByVal Value As Short)
               _visiblePos = Value
           End Set
       End Property

       Public Property Level() As Short
           Get
               Return _level
           End Get
           Set(ByVal Value As Short)
               _level = Value
           End Set
       End Property
   End Class 'GroupPlacement
#End Region 'GroupPlacement
