Option Strict Off
Option Explicit On

Imports TestKitCustomControlLib
Imports SR5500CustomControlLib


Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form

#Region "Used for 5500 RF Channel"
	
#End Region


End Class
