Imports System.Resources

Partial Class frmTestAssistant
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
End Class
