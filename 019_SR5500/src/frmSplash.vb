' Declares the splash form class, which adds no members to Form.
Option Strict Off
Option Explicit On

Public Class frmSplash
	Inherits System.Windows.Forms.Form
End Class
