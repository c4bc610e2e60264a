Imports System.Type
Imports System.Math
Imports TestKitCustomControlLib

Partial Public Class frmIF_RFSetup
    Inherits System.Windows.Forms.Form

End Class
