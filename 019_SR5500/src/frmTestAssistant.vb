Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinListBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.Data.OleDb
Imports System.ComponentModel.Container

Partial Public Class frmTestAssistant
#Region "- Public Interface -"
    Inherits System.Windows.Forms.Form

#End Region

#Region " Windows Form Designer generated code "

#End Region


End Class
