' Supplies a property descriptor that exposes a band's row list objects as one property, and a
' typed enumerator over row collections. GetValue returns the component itself. SetValue writes
' the value into the band's list at the row's ListIndex, then clears the row's cached list object
' so the new item is read next time. Read-only state comes from the band.
#Region "using"

Imports System
Imports Infragistics.Win
Imports System.Windows.Forms
Imports System.Collections
Imports System.ComponentModel


#End Region

#Region "class BandPropertyDescriptor"

Friend Class BandPropertyDescriptor
	Inherits PropertyDescriptor

	Private rowType As Type = Nothing
	Private ownerBand As UltraGridBand = Nothing

	Friend Sub New(ByVal type As Type, ByVal band As UltraGridBand, ByVal name As String)
		' No attributes are passed, and the same type is used as both the property type and the
		' component type.
		MyBase.New(name, Nothing)
		Me.rowType = type
		Me.ownerBand = band
	End Sub

	Public Overrides ReadOnly Property IsReadOnly() As Boolean
		Get
			Return Me.ownerBand.IsReadOnly
		End Get
	End Property

	Public Overrides ReadOnly Property PropertyType() As Type
		Get
			Return Me.rowType
		End Get
	End Property

	Public Overrides ReadOnly Property ComponentType() As Type
		Get
			Return Me.rowType
		End Get
	End Property

	Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
		Return False
	End Function

	Public Overrides Function GetValue(ByVal component As Object) As Object
		Return component
	End Function

	''' <summary>
	''' This does nothing, which matches CanResetValue always returning False.
	''' </summary>
	Public Overrides Sub ResetValue(ByVal component As Object)
	End Sub

	Public Overrides Sub SetValue(ByVal rowObject As Object, ByVal value As Object)
		' DirectCast throws InvalidCastException if rowObject is not an UltraGridRow.
		Dim row As UltraGridRow = DirectCast(rowObject, UltraGridRow)
		Me.ownerBand.List(row.ListIndex) = value
		row.ClearCachedListObject()
	End Sub

	Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
		Return True
	End Function
End Class

#End Region

#Region "class RowEnumerator"

Public Class RowEnumerator
	Inherits Infragistics.Shared.DisposableObjectEnumeratorBase 

	Public Sub New(ByVal rows As RowsCollection)
		MyBase.New(rows)
	End Sub

	Public Sub New(ByVal rows As SelectedRowsCollection)
		MyBase.New(rows)
	End Sub

	Public Shadows ReadOnly Property Current() As UltraGridRow
		Get
			' Reads the base enumerator's item through IEnumerator and casts it, so any item that
			' is not a row throws.
			Return DirectCast(DirectCast(Me, IEnumerator).Current, UltraGridRow)
		End Get

	End Property

End Class

#End Region
