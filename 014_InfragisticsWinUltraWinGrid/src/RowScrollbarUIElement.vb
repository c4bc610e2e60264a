' Wraps the base scrollbar element so it can serve a row scroll region. The constructor only
' passes the parent and scroll info to the base element. BindRegion then stores the region, makes
' it the primary context and resets the scrollbar with the given scroll info.
#Region "using"
Imports Infragistics.Win
Imports System.Windows.Forms
Imports System.ComponentModel

#End Region
#Region "class RowScrollbarUIElement"

Public Class RowScrollbarUIElement
	Inherits Infragistics.Win.UltraWinScrollBar.ScrollBarUIElement

	Private scrollRegion As RowScrollRegion

       Friend Sub New(ByVal parent As UIElement, ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo)
           MyBase.New(parent, scrollInfo)
       End Sub

       Friend Sub BindRegion(ByVal scrollRegion As RowScrollRegion, ByVal scrollInfo As Infragistics.Win.UltraWinScrollBar.ScrollBarInfo)
           Me.scrollRegion = scrollRegion
           MyBase.PrimaryContext = scrollRegion
           MyBase.Reset(scrollInfo)
       End Sub

       ''' <summary>
       ''' Returns Nothing until BindRegion has run.
       ''' </summary>
       Public ReadOnly Property RowScrollRegion() As RowScrollRegion
           Get
               Return Me.scrollRegion
           End Get
       End Property

   End Class

   #End Region
