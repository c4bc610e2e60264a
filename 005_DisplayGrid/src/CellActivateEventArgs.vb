' Carries the row and column of an activated grid cell, plus that cell's rectangle, to event
' handlers. A Friend constructor sets every value once, so only code in the same assembly can
' create one, and handlers can only read the values back.
Option Strict Off 
Imports System

Public Class CellActivateEventArgs
	Inherits EventArgs

	'------------------------------------------------------------------------------------

	Dim m_Row As Integer
	Dim m_Col As Integer
	Dim m_CellPos As CellRectangle

	'------------------------------------------------------------------------------------

	Friend Sub New(ByVal iRow As Integer, ByVal iCol As Integer, _
	   ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer)

		' The arguments come in the order left, top, width, height, so New(2, 3, 10, 40, 80, 20)
		' gives Row 2, Col 3, Left 10, Top 40, Width 80 and Height 20.
		m_Row = iRow
		m_Col = iCol
		m_CellPos.Top = iTop
		m_CellPos.Left = iLeft
		m_CellPos.Width = iWidth
		m_CellPos.Height = iHeight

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

	''' <summary>
	''' Hands back the rectangle stored at construction, built from the constructor's last four
	''' arguments.
	''' </summary>
	Public ReadOnly Property CellLocation() As CellRectangle
		Get
			CellLocation = m_CellPos
		End Get
	End Property

	'------------------------------------------------------------------------------------

End Class
