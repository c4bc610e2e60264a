#Region "Imports"

Imports System
Imports System.Drawing

Imports Infragistics.Win
#End Region

#Region "UIElements"

Public Class RowSplitterBarUIElement
	Inherits SplitterUIElement

#Region "Member Variables"

	Private m_RowScrollRegion As RowScrollRegion

#End Region 'Member Variables

#Region "Constructor"

	'
	' constructor
	'
	Public Sub New(parent As UIElement)
		MyBase.New(parent, False)

	End Sub 'New

#End Region 'Constructor

#Region "Overridden Properties and Methods"

	Friend Sub SetDescendantsContext(rowScrollRegion As RowScrollRegion)
		Me.m_RowScrollRegion = rowScrollRegion

		' Descendant elements resolve their RowScrollRegion through this context.
		Me.PrimaryContext = rowScrollRegion

	End Sub 'SetDescendantsContext 

	Public ReadOnly Property RowScrollRegion() As RowScrollRegion
		Get
			Return Me.m_RowScrollRegion
		End Get
	End Property 'RowScrollRegion 

	Public Overrides ReadOnly Property BorderStyle() As UIElementBorderStyle
		Get
			Return Me.m_RowScrollRegion.Layout.BorderStyleSplitter
		End Get
	End Property

	Public Overrides Function SupportsUpDownAdjustmentsFromPoint(point As Point) As Boolean

		Dim numRowScrollRegions As Integer = Me.RowScrollRegion.Layout.RowScrollRegions.Count

		Dim sizingRgnIndex As Integer = Me.RowScrollRegion.Index

		' If the scroll region below is fixed sized then disable the resizing of this
		' scroll region since resizing this splitter will resize the region below.
		'
		If Me.RowScrollRegion.SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Fixed AndAlso Me.RowScrollRegion.Layout.RowScrollRegions(sizingRgnIndex + 1).SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Fixed Then
			Return False
		End If

		' Check to make sure there is at least one scroll region below that can be resized.
		'
		Dim i As Integer = sizingRgnIndex + 1
		' Sizing needs a sizable region below this bar and one at or above it. The upward
		' search includes this bar's own region.
		Do While i < numRowScrollRegions
			If Me.RowScrollRegion.Layout.RowScrollRegions(i).SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Sizable Then
				' Check to make sure there is at least one scroll region above which we can resize
				'
				Dim j As Integer = sizingRgnIndex
				Do While j >= 0
					If Me.RowScrollRegion.Layout.RowScrollRegions(j).SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Sizable Then
						Return True
					End If
					j -= 1
				Loop

			End If
			i += 1
		Loop

		Return False
	End Function 'SupportsUpDownAdjustmentsFromPoint

	Public Overrides Sub ApplyAdjustment(delta As Point)

		If delta.Y <> 0 Then
			If Me.m_RowScrollRegion.SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Fixed Then

				Dim sizingRgnIndex As Integer = Me.m_RowScrollRegion.Index
				Dim i As Integer = sizingRgnIndex
				' For a fixed region, regions are resized walking upward until the first
				' sizable one, which is resized last.
				Do While i >= 0
					If Me.m_RowScrollRegion.Layout.RowScrollRegions(i).SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Sizable Then
						Me.m_RowScrollRegion.Layout.RowScrollRegions.ResizeRegion(Me.m_RowScrollRegion.Layout.RowScrollRegions(i), delta.Y)
						Exit Do
					Else
						Me.m_RowScrollRegion.Layout.RowScrollRegions.ResizeRegion(Me.m_RowScrollRegion.Layout.RowScrollRegions(i), delta.Y)
					End If
					i -= 1
				Loop

			Else
				Me.m_RowScrollRegion.Layout.RowScrollRegions.ResizeRegion(Me.m_RowScrollRegion, delta.Y)
			End If

			' If all the regions below are fixed sized (not sizeable) then also
			' resize them.
			'
			Dim j As Integer = Me.m_RowScrollRegion.Index + 1
			' Fixed regions directly below are resized as well, stopping at the first sizable
			' region.
			Do While j < Me.m_RowScrollRegion.Layout.RowScrollRegions.Count
				If Me.m_RowScrollRegion.Layout.RowScrollRegions(j).SizingMode = Infragistics.Win.UltraWinGrid.SizingMode.Sizable Then
					Exit Do
				End If

				Me.m_RowScrollRegion.Layout.RowScrollRegions.ResizeRegion(Me.m_RowScrollRegion.Layout.RowScrollRegions(j), delta.Y)

				j += 1
			Loop
		End If
	End Sub 'ApplyAdjustment

#End Region 'Overridden Properties and Methods

#Region "Event Overrides and Handlers"
	' -----------------------------------------------------------------------------------
	' Overrides the OnMouseDown event
	' -----------------------------------------------------------------------------------
	Protected Overrides Function OnMouseDown(e As System.Windows.Forms.MouseEventArgs, adjustableArea As Boolean, _
	 ByRef captureMouseForElement As UIElement) As Boolean

		' Dismiss the edit operation.
		' 
		If Me.m_RowScrollRegion IsNot Nothing AndAlso Me.m_RowScrollRegion.Layout.ActiveCell IsNot Nothing Then
			' Editing is ended before the base handler starts the drag.
			Me.m_RowScrollRegion.Layout.ActiveCell.ExitEditMode()
		End If

		Return MyBase.OnMouseDown(e, adjustableArea, captureMouseForElement)
	End Function 'OnMouseDown 
#End Region 'Event Overrides and Handlers

End Class 'RowSplitterBarUIElement

#End Region 'UIElements
