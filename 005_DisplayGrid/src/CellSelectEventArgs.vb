' Describes a cell selection to event handlers as an anchor cell (Row, Col) and a second corner
' (RowSel, ColSel). One constructor takes a single cell and the other takes a range. All four
' values are fixed at construction and can only be read afterwards.
Option Strict Off 
Imports System

Public Class CellSelectEventArgs
	Inherits EventArgs

	'------------------------------------------------------------------------------------

	Dim m_Row As Integer
	Dim m_Col As Integer
	Dim m_RowSel As Integer
	Dim m_ColSel As Integer

	'------------------------------------------------------------------------------------

	Friend Sub New(ByVal iRow As Integer, ByVal iCol As Integer)

		' A single cell becomes a one-cell range, so New(4, 2) gives Row = RowSel = 4 and Col =
		' ColSel = 2.
		m_Row = iRow
		m_Col = iCol
		m_RowSel = iRow
		m_ColSel = iCol

	End Sub

	'------------------------------------------------------------------------------------

	Friend Sub New(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRowSel As Integer, ByVal iColSel As Integer)

		' The corners are stored exactly as passed, with no sorting, so RowSel can be smaller than
		' Row.
		m_Row = iRow
		m_Col = iCol
		m_RowSel = iRowSel
		m_ColSel = iColSel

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

	Public ReadOnly Property RowSel() As Integer
		Get
			RowSel = m_RowSel
		End Get
	End Property

	Public ReadOnly Property ColSel() As Integer
		Get
			ColSel = m_ColSel
		End Get
	End Property

	'------------------------------------------------------------------------------------

End Class
