' Reports the top row and left column a grid scroll would move to, both fixed at construction. It
' also carries a writable Cancel flag, which is how a handler passes an answer back to the code
' that raised the event.
Option Strict Off 
Imports System

Public Class GridScrollEventArgs
	Inherits EventArgs

	'------------------------------------------------------------------------------------

	Dim m_TopRow As Integer
	Dim m_LeftCol As Integer
	Dim m_Cancel As Boolean

	'------------------------------------------------------------------------------------

	Friend Sub New(ByVal iTopRow As Integer, ByVal iLeftCol As Integer)

		m_TopRow = iTopRow
		m_LeftCol = iLeftCol
		' Cancel starts False, so a handler that never sets it leaves the flag False.
		m_Cancel = False

	End Sub

	'------------------------------------------------------------------------------------

	Public ReadOnly Property TopRow() As Integer
		Get
			TopRow = m_TopRow
		End Get
	End Property

	Public ReadOnly Property LeftCol() As Integer
		Get
			LeftCol = m_LeftCol
		End Get
	End Property

	''' <summary>
	''' Cancel is the only member here a handler can write; TopRow and LeftCol stay read-only.
	''' </summary>
	Public Property Cancel() As Boolean
		Get
			Cancel = m_Cancel
		End Get
		Set(ByVal Value As Boolean)
			m_Cancel = Value
		End Set
	End Property

	'------------------------------------------------------------------------------------

End Class
