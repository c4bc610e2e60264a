' Holds one column's key, relative index, bound flag, sort indicator and group-by flag, and lets
' them be saved and restored through .NET serialization. The values are set once, either by the
' Friend constructor or by the deserialization constructor, and are only read afterwards.
' GetObjectData writes each field under a fixed name, and the protected constructor reads the
' stream back by matching those same names.
Option Strict On

#Region "Imports"
Imports System.Runtime.Serialization
Imports System.ComponentModel


#End Region ' Imports

''' <summary>
''' Slightly lighter weight structure to be used by the ColumnSerialized ID class to test the sort order settings and provide a means of serialization.
''' </summary>
<Serializable(), EditorBrowsable(EditorBrowsableState.Never)> _
Public Class SerializedColumnID
	Implements ISerializable

	''' <summary>
	''' None of these fields has a setter, so they stay fixed once either constructor has run.
	''' </summary>
	Private relativeIndexValue As Integer
	Private boundValue As Boolean
	Private sortIndicatorValue As SortIndicator
	Private isGroupByColumnValue As Boolean
	Private keyValue As String

	Friend Sub New(ByVal relativeIndex As Integer, ByVal bound As Boolean, ByVal sortIndicator As SortIndicator, _
	    ByVal isGroupByColumn As Boolean, ByVal key As String)
		Me.relativeIndexValue = relativeIndex
		Me.boundValue = bound
		Me.sortIndicatorValue = sortIndicator
		Me.isGroupByColumnValue = isGroupByColumn
		Me.keyValue = key
	End Sub 'New

	Friend ReadOnly Property RelativeIndex() As Integer
		Get
			Return Me.relativeIndexValue
		End Get
	End Property

	Friend ReadOnly Property Bound() As Boolean
		Get
			Return Me.boundValue
		End Get
	End Property

	Friend ReadOnly Property SortIndicator() As SortIndicator
		Get
			Return Me.sortIndicatorValue
		End Get
	End Property

	Friend ReadOnly Property IsGroupByColumn() As Boolean
		Get
			Return Me.isGroupByColumnValue
		End Get
	End Property

	Friend ReadOnly Property Key() As String
		Get
			Return Me.keyValue
		End Get
	End Property

	#Region "ISerializable Members"

	''' <summary>
	''' Because the method is Private, it is reached only through ISerializable; the five names
	''' written here must match the Case labels in the deserialization constructor, or a round trip
	''' silently drops that value.
	''' </summary>
	Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		' Sets the assembly name that is recorded for this type in the serialized stream.
		info.AssemblyName = "Infragistics.Win.UltraWinGrid"

		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Key", Me.keyValue)
		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "RelativeIndex", Me.relativeIndexValue)
		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "Bound", Me.boundValue)
		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "SortIndicator", Me.sortIndicatorValue)
		Infragistics.Shared.Serialization.Utils.SerializeProperty(info, "IsGroupByColumn", Me.isGroupByColumnValue)
	End Sub

	''' <summary>
	''' Entries may come in any order, and names with no matching Case are skipped. A name missing
	''' from the stream leaves its field at the type default: 0, False, Nothing or the enum's zero
	''' value.
	''' </summary>
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		For Each entry As SerializationEntry In info
			Select Case entry.Name
				Case "Key"
					' The field's current value is passed to DeserializeProperty as its fallback.
					Me.keyValue = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(String), Me.keyValue), String)
					Exit Select
				Case "RelativeIndex"
					Me.relativeIndexValue = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Integer), Me.relativeIndexValue), Integer)
					Exit Select
				Case "Bound"
					Me.boundValue = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Boolean), Me.boundValue), Boolean)
					Exit Select
				Case "SortIndicator"
					Me.sortIndicatorValue = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(SortIndicator), Me.sortIndicatorValue), SortIndicator)
					Exit Select
				Case "IsGroupByColumn"
					Me.isGroupByColumnValue = CType(Infragistics.Shared.Serialization.Utils.DeserializeProperty(entry, GetType(Boolean), Me.isGroupByColumnValue), Boolean)
					Exit Select
			End Select
		Next
	End Sub

	#End Region ' ISerializable Members
End Class 'SerializedColumnID
