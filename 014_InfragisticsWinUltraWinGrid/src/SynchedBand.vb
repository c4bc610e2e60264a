' Pairs a grid band with the synched band above it, so callers can walk upward through linked
' bands.
#Region "Using directives"

Imports System.ComponentModel
Imports Infragistics.Shared

#End Region

Friend Class SynchedBand

	Private _band As UltraGridBand = Nothing
	''' <summary>
	''' Nothing when the constructor receives Nothing, which ends the upward chain.
	''' </summary>
	Private _synchedBandAbove As SynchedBand = Nothing

	Public Sub New(ByVal band As UltraGridBand, ByVal synchedBandAbove As SynchedBand)
		_band = band
		_synchedBandAbove = synchedBandAbove
	End Sub

	Public ReadOnly Property Band() As UltraGridBand
		Get
			Return Me._band
		End Get
	End Property

	Public ReadOnly Property synchedBandAbove() As SynchedBand
		Get
			Return Me._synchedBandAbove
		End Get
	End Property

End Class
