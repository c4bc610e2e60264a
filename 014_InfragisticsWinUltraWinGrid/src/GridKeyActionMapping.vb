#Region " Imports "

Imports System.Windows.Forms
Imports Infragistics.Shared
Imports Infragistics.Win

#End Region '// Imports

''' <summary>
''' Represents a mapping between the Infragistics.Win.UltraWinGrid.UltraGridAction enumeration and another enumeration.
''' </summary>
Public Class GridKeyActionMapping
	Inherits KeyActionMappingBase

	''' <summary>
	''' Initializes a new instance of the <see cref="GridKeyActionMapping"/> class bound to the specified key code.
	''' </summary>
	''' <param name="keyCode">Specifies the key code to which the action applies.</param>
	''' <param name="actionCode">Specifies the action that will be executed when the specified key is pressed.</param>
	''' <param name="stateDisallowed">Specifies the state that must be absent for this action to be performed.</param>
	''' <param name="stateRequired">Specifies the state that must be present for this action to be performed.</param>
	''' <param name="specialKeysDisallowed">Specifies the special keys (Shift, Ctrl, Alt) that must NOT be pressed for this action to be performed.</param>
	''' <param name="specialKeysRequired">Specifies the special keys (Shift, Ctrl, Alt) that must be pressed for this action to be performed.</param>
	Public Sub New(ByVal keyCode As Keys, ByVal actionCode As UltraGridAction, ByVal stateDisallowed As UltraGridState, ByVal stateRequired As UltraGridState, ByVal specialKeysDisallowed As SpecialKeys, ByVal specialKeysRequired As SpecialKeys)
		' The base class keeps states as Long, so the grid enums are widened here and narrowed
		' back by the typed properties below.
		MyBase.New(keyCode, actionCode, CType(stateDisallowed, Long), CType(stateRequired, Long), specialKeysDisallowed, specialKeysRequired)

	End Sub

	''' <summary>
	''' Gets or sets the action that will be executed by this mapping.
	''' </summary>
	Public Shadows Property ActionCode() As UltraGridAction
		Get
			Return CType(MyBase.ActionCode, UltraGridAction)
		End Get
		Set(ByVal value As UltraGridAction)
			' IsDefined accepts only values declared in UltraGridAction. A bitwise combination
			' of declared values is rejected with ArgumentException.
			If Not [Enum].IsDefined(GetType(UltraGridAction), value) Then
				Throw New ArgumentException(StringResources.GetString("LE_ArgumentException_162"))
			End If

			MyBase.ActionCode = value
		End Set
	End Property

	''' <summary>
	''' Specifies the state that must be absent for this action to be performed.
	''' </summary>
	Public Shadows Property StateDisallowed() As UltraGridState
		Get
			' CInt throws OverflowException if the base holds a state outside the Integer
			' range, so only Integer-sized states read back.
			Return CType(CInt(MyBase.StateDisallowed), UltraGridState)
		End Get
		Set(ByVal Value As UltraGridState)
			MyBase.StateDisallowed = CType(Value, Long)
		End Set
	End Property

	''' <summary>
	''' Gets or sets the state that must be present for this action to be performed.
	''' </summary>
	Public Shadows Property StateRequired() As UltraGridState
		Get
			' The same Integer narrowing applies here as in StateDisallowed.
			Return CType(CInt(MyBase.StateRequired), UltraGridState)
		End Get
		Set(ByVal Value As UltraGridState)
			MyBase.StateRequired = CType(Value, Long)
		End Set
	End Property

End Class
