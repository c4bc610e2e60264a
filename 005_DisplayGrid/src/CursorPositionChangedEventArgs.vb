' Passes the new cursor row and column to handlers as read-only values set once by a Friend
' constructor.
Option Strict Off 
Imports System

Public Class CursorPositionChangedEventArgs
	Inherits EventArgs

	'------------------------------------------------------------------------------------

	Dim m_Row As Integer
	Dim m_Col As Integer

	'------------------------------------------------------------------------------------

	Friend Sub New(ByVal iRow As Integer, ByVal iCol As Integer)

		' Only the position is stored, so a handler cannot get the earlier position from these
		' arguments.
		m_Row = iRow
		m_Col = iCol

	End Sub

	'------------------------------------------------------------------------------------

	Public ReadOnly Property Row() As Integer
		Get
			Row = m_Row
		End Get
	End Property

	Public ReadOnly Property Col() As Integer
		Get
			Col = m_Col
		End Get
	End Property

	'------------------------------------------------------------------------------------

End Class
