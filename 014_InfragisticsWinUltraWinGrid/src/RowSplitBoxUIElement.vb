Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

#Region "UIElements"

''' <summary>
''' Element that provides an area for the user to click and drag to split each window.
''' </summary>
Public Class RowSplitBoxUIElement
	Inherits SplitterUIElement

#Region "Member Variables"

	Private m_ScrollRegions As RowScrollRegionsCollection

#End Region 'Member Variables

#Region "Constructor"

	Friend Sub New(parent As UIElement, rowScrollRegions As RowScrollRegionsCollection)
		MyBase.New(parent, False)
		Me.m_ScrollRegions = rowScrollRegions

	End Sub 'New

#End Region 'Constructor

#Region "Public Overridden Properties"

	' these properties need to be implemented by the subclass to provide the
	' correct border sides for the element based on other items in the UI that
	' appear near it.
	' 
	Public Overrides ReadOnly Property BorderSides() As Border3DSide
		Get
			Return Border3DSide.All
		End Get
	End Property

#End Region 'Public Overridden Properties

#Region "Public Overridden Methods"

	Public Overrides Sub ApplyAdjustment(ByVal delta As Point)
		' A split happens only when the drag goes past the box's own height.
		If delta.Y > Me.Rect.Height Then
			' Offset the delta to make it in terms of client coords.
			'
			delta.Offset(Me.Rect.Left, Me.Rect.Top)
			Me.m_ScrollRegions.SplitAt(delta)
		End If
	End Sub 'ApplyAdjustment 

#End Region 'Public Overridden Methods

#Region "Protected Overridden Methods"

	Protected Overrides Function OnMouseDown(e As System.Windows.Forms.MouseEventArgs, adjustableArea As Boolean, _
	 ByRef captureMouseForElement As UIElement) As Boolean

		Dim ret As Boolean = MyBase.OnMouseDown(e, adjustableArea, captureMouseForElement)

		' Dismiss the edit operation.
		' 
		If Not Me.m_ScrollRegions Is Nothing AndAlso Not Me.m_ScrollRegions.Layout.ActiveCell Is Nothing _
		 Then
			' Any cell edit is ended when the split drag starts.
			Me.m_ScrollRegions.Layout.ActiveCell.ExitEditMode()
		End If

		Return ret
	End Function 'OnMouseDown 

#End Region 'Protected Overridden Methods

End Class 'RowSplitBoxUIElement

#End Region 'UIElements
